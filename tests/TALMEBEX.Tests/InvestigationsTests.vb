Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.CacheConfigController.Interface.Services
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.Investigations
Imports TALMEBEX.VMViewModule

''' <summary>
''' The investigations part's screens (investigations with their civil money penalty, compliance
''' buys, inventory audits) as the shell opens them from their nodes, on the seed vendor 10001:
''' an ongoing investigation (high risk, with a linked risk, a compliance buy and an inventory
''' audit) and a completed random one with a civil money penalty of 750 of which 500 is paid.
''' </summary>
Public Class InvestigationsTests

    ''' <summary>
    ''' Fixed ID of vendor 10001's ongoing investigation in the seed; the screens open on it first,
    ''' so most methods here expect it to be the current investigation at the start.
    ''' </summary>
    Private Shared ReadOnly OngoingId As New Guid("82800000-0000-0000-0000-000000000001")
    ''' <summary>
    ''' Fixed ID of the completed random investigation, the one that carries the civil money penalty
    ''' of 750 with 500 paid.
    ''' </summary>
    Private Shared ReadOnly CompletedId As New Guid("82800000-0000-0000-0000-000000000002")

    ''' <summary>
    ''' Closing the ongoing investigation with a WIC sanction: the save is refused and the server
    ''' keeps the old values until both the WIC sanction and the closed date are given.
    ''' </summary>
    <Fact>
    Public Sub AnInvestigationIsSavedOnlyOnceItsSanctionAndClosedDateAreGiven()
        ' Each method builds its own ProgramFixture, so changes saved by one never reach another.
        Dim program As New ProgramFixture()
        ' The topics must be listening before the screen opens, or the messages it sends while
        ' loading and validating are lost.
        Dim topics As ScreenTopics = ScreenTopics.Listen(program)
        ' Loading the vendor through the data service is what puts its investigations, risks and
        ' activities in the client objects that the screen binds to.
        Dim vendor As cVendor = program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As Investigation = host.Open(Of Investigation)("nodeInvestigationDetails", "Investigations")
            Dim investigation As cVendorInvestigation = view.CurrentInvestigation
            Assert.Equal(OngoingId, investigation.ID)
            ' The activity grid lists the ongoing investigation's compliance buy and inventory
            ' audit, hence 2 rows.
            Assert.Equal(2, Find(Of DataGridView)(view, "grdActivity").Rows.Count)

            ' Puts the screen in Edit, as the Edit button does; without this the changes below
            ' would be made on a read-only screen.
            Invoke(view, "OnEditItemClick")
            ' Codes are padded with trailing spaces to their stored width, which is why the server
            ' values below are compared after Trim.
            investigation.InvestigativeStatusCd = "C   "
            investigation.ResultingSanctionCdDisplay = "WIC "
            Assert.True(investigation.WICSanctionEnabled)
            ' Validation collects every broken rule in one pass, so both messages reach the topics
            ' from a single call.
            Assert.False(Validate(view, investigation))
            Assert.Contains("WIC Sanction is required.", topics.Texts)
            Assert.Contains("Investigation Closed Date is required when Investigation Status is Complete.", topics.Texts)

            ' The refused save shows one box, answered OK, whose text holds the messages; Single
            ' fails if the save shows more or fewer boxes.
            Using boxes As New MessageBoxAnswers(DialogResult.OK)
                Assert.False(host.Save())
                Assert.Contains("WIC Sanction is required.", boxes.Texts.Single())
            End Using
            ' A refused save sends nothing, so the server still holds an empty resulting sanction.
            Assert.Equal(String.Empty, ServerInvestigation(program, OngoingId).ResultingSanctionCd.Trim())

            investigation.WICSanctionCdDisplay = "DQ1 "
            investigation.ClosedDt = Date.Today
            ' With the sanction and the closed date both set, the same two rules pass.
            Assert.True(Validate(view, investigation))
            Using boxes As New MessageBoxAnswers()
                Assert.True(host.Save())
                Assert.Empty(boxes.Texts)
            End Using
        End Using
        ' Read after the host is disposed, from the server and not from the client objects, so it
        ' shows only what the save persisted.
        Dim saved = ServerInvestigation(program, OngoingId)
        Assert.Equal("C", saved.InvestigativeStatusCd.Trim())
        Assert.Equal("WIC", saved.ResultingSanctionCd.Trim())
        Assert.Equal("DQ1", saved.WICSanctionCd.Trim())
        Assert.Equal(Date.Today, saved.ClosedDt.Value.Date)
    End Sub

    ''' <summary>
    ''' Three validation rules checked one after another on the same objects, each broken, confirmed
    ''' by its message, and then made good again before the next.
    ''' </summary>
    <Fact>
    Public Sub InvestigationRulesRefuseASecondOnTheSameDayACompletedOneWithoutRiskAndAMissingSnapSanction()
        Dim program As New ProgramFixture()
        Dim topics As ScreenTopics = ScreenTopics.Listen(program)
        Dim vendor As cVendor = program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As Investigation = host.Open(Of Investigation)("nodeInvestigationDetails", "Investigations")
            ' Taken from the vendor's list and not from the view, so each investigation can be
            ' validated whichever one is current.
            Dim ongoing As cVendorInvestigation = vendor.cVendorInvestigationList.Single(Function(i) i.ID = OngoingId)
            Dim completed As cVendorInvestigation = vendor.cVendorInvestigationList.Single(Function(i) i.ID = CompletedId)
            ' The seeded completed investigation starts out valid, so each later refusal comes
            ' from the change made just before it.
            Assert.True(Validate(view, completed))

            ' 9006: two investigations recorded on the same day (whatever the time).
            completed.RecordedDt = ongoing.RecordedDt.Date.AddHours(15)
            ' Any time on the same date breaks the rule, here 15:00 on the ongoing investigation's
            ' day.
            Assert.False(Validate(view, completed))
            Assert.Contains("Investigation Date must be unique.", topics.Texts)
            ' Moved 300 days back so the uniqueness rule no longer interferes with the checks that
            ' follow.
            completed.RecordedDt = ongoing.RecordedDt.AddDays(-300)

            ' 20017: a completed investigation needs a linked risk, unless it was a random one.
            ongoing.InvestigativeStatusCd = "C   "
            ongoing.ResultingSanctionCdDisplay = "NONE"
            ongoing.ClosedDt = Date.Today
            ' With its linked risk still in place, a completed ongoing investigation with sanction
            ' NONE and a closed date passes.
            Assert.True(Validate(view, ongoing))
            ' Removing the only risk that points at the ongoing investigation leaves it without a
            ' high-risk record.
            vendor.cVendorRiskList.Single(Function(r) r.VInv_ID.HasValue AndAlso r.VInv_ID.Value = OngoingId).VInv_ID = Nothing
            Assert.False(Validate(view, ongoing))
            Assert.Contains("A completed investigation must have a high-risk record.", topics.Texts)
            ' RAND marks the investigation as random, which exempts it from the linked-risk rule.
            ongoing.ReasonCd = "RAND"
            Assert.True(Validate(view, ongoing))

            ' 9001: a SNAP resulting sanction needs the SNAP sanction.
            ongoing.ResultingSanctionCdDisplay = "SNAP"
            ongoing.SNAPSanctionCd = String.Empty
            Assert.False(Validate(view, ongoing))
            Assert.Contains("SNAP Sanction is required.", topics.Texts)
            ongoing.SNAPSanctionCd = "DQ6M"
            ' Any SNAP sanction code satisfies the rule; DQ6M is one that is in the code list.
            Assert.True(Validate(view, ongoing))
        End Using
    End Sub

    ''' <summary>
    ''' Deleting the ongoing investigation unlinks its risk in the client at once; the save then
    ''' removes the investigation on the server.
    ''' </summary>
    <Fact>
    Public Sub DeletingAnInvestigationUnlinksItsRisksAndTheSaveRemovesIt()
        Dim program As New ProgramFixture()
        Dim vendor As cVendor = program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As Investigation = host.Open(Of Investigation)("nodeInvestigationDetails", "Investigations")
            ' The risk linked to the ongoing investigation is kept so its state can be checked
            ' after the delete.
            Dim risk As cVendorRisk = vendor.cVendorRiskList.Single(Function(r) r.VInv_ID.HasValue AndAlso r.VInv_ID.Value = OngoingId)
            Using boxes As New MessageBoxAnswers(DialogResult.Yes)
                ' The delete asks for confirmation, answered Yes; DeleteItem returns whether the
                ' item was removed.
                Assert.True(CBool(Invoke(view, "DeleteItem")))
            End Using
            ' The completed investigation, shown in its place, has no risks.
            Assert.Equal(CompletedId, view.CurrentInvestigation.ID)
            ' The risk binding source now follows the completed investigation, which has no risks.
            Assert.Equal(0, DirectCast(GetField(view, "bsRisk"), BindingSource).Count)
            Assert.False(risk.VInv_ID.HasValue)
            ' Once unlinked, the risk no longer shows the status of an investigation.
            Assert.Equal(String.Empty, risk.InvestigationStatusDisplay)
            Using boxes As New MessageBoxAnswers()
                Assert.True(host.Save())
            End Using
        End Using
        ' Read from the server after the host is disposed, so it reflects the save.
        Dim saved = program.Server.GetVendor(program.VendorId(10001)).VendorList(0)
        Assert.DoesNotContain(saved.VendorInvestigationList, Function(i) i.ID = OngoingId)
        ' The risk is looked up on the server by its seeded ID; its link to the investigation was
        ' saved as empty.
        Assert.False(saved.VendorRiskList.Single(Function(r) r.ID = New Guid("829a0000-0000-0000-0000-000000000001")).VInv_ID.HasValue)
    End Sub

    ''' <summary>
    ''' A vendor with no investigations opens the screen with none current; Add makes the new one
    ''' current.
    ''' </summary>
    <Fact>
    Public Sub AVendorsFirstInvestigationIsTheCurrentOneOnceAdded()
        Dim program As New ProgramFixture()
        ' Vendor 10002 is loaded only for its effect on the data service, which makes it the
        ' vendor the screen opens on.
        program.DataService.GetVendor(program.VendorId(10002))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As Investigation = host.Open(Of Investigation)("nodeInvestigationDetails", "Investigations")
            Assert.Null(view.CurrentInvestigation)
            ' The navigator's own Add handler, called as the Add button would raise it.
            Invoke(GetNavigator(view), "OnAddClick", Nothing, EventArgs.Empty)
            Assert.True(view.CurrentInvestigation.isNew)
        End Using
    End Sub

    ''' <summary>
    ''' Picking Ongoing after Complete empties the closed date, so the date-order message goes away
    ''' and the investigation saves as ongoing.
    ''' </summary>
    <Fact>
    Public Sub AStatusPickedThatEmptiesTheClosedDateTakesItsMessageAwayAndIsSaved()
        Dim program As New ProgramFixture()
        Dim topics As ScreenTopics = ScreenTopics.Listen(program)
        program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As Investigation = host.Open(Of Investigation)("nodeInvestigationDetails", "Investigations")
            Dim investigation As cVendorInvestigation = view.CurrentInvestigation
            Dim status As WICComboBox = Find(Of WICComboBox)(view, "cboStatus")
            ' A status picked in the list, as the mouse picks it; the messages kept are those shown
            ' once the screen has handled the pick.
            Dim pick = Sub(code As String)
                           ' The focus is needed because the screen acts on a pick only while the
                           ' combo box has it, as with the mouse.
                           status.Focus()
                           ' Matched on the trimmed code, because the code list pads its codes.
                           status.SelectedItem = status.Items.Cast(Of cCode)().Single(Function(c) c.AssignedCd.Trim() = code)
                           ' Cleared just before the handler runs, so Texts holds only what the
                           ' screen sends for this pick.
                           topics.Texts.Clear()
                           ' Setting SelectedItem in code does not raise SelectionChangeCommitted
                           ' in Windows Forms, so the handler the mouse would trigger is called
                           ' directly.
                           Invoke(status, "OnSelectionChangeCommitted", EventArgs.Empty)
                       End Sub
            ' The status can only be changed in Edit.
            NavigatorClick(GetNavigator(view), "Edit")
            pick("C")
            ' A day two days before the investigation, picked in the Closed Date's calendar.
            Find(Of DateTimePicker)(view, "dtmClosed").Value = investigation.RecordedDt.AddDays(-2)
            Assert.Contains("Investigation Closed Date must be on or after Investigation Date.", topics.Texts)

            ' Ongoing: the screen's handler of the pick empties the Closed Date, and its message goes.
            pick("O")
            Assert.Null(investigation.ClosedDt)
            Assert.DoesNotContain("Investigation Closed Date must be on or after Investigation Date.", topics.Texts)
            ' With the last message gone, the navigator is enabled again; while a message stands
            ' it stays disabled.
            Assert.True(GetNavigator(view).EnableNavigation)
            Using boxes As New MessageBoxAnswers()
                Assert.True(host.Save())
                Assert.Empty(boxes.Texts)
            End Using
        End Using
        ' The server holds Ongoing with no closed date, so the save carried the emptied date.
        Dim saved = ServerInvestigation(program, OngoingId)
        Assert.Equal("O", saved.InvestigativeStatusCd.Trim())
        Assert.Null(saved.ClosedDt)
    End Sub

    ''' <summary>
    ''' Arrow keys change the status without a commit event from the list, yet the screen must still
    ''' empty the closed date when the status goes back to Ongoing.
    ''' </summary>
    <Fact>
    Public Sub AStatusChangedWithTheArrowKeysIsHandledAsAPickFromTheList()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As Investigation = host.Open(Of Investigation)("nodeInvestigationDetails", "Investigations")
            Dim investigation As cVendorInvestigation = view.CurrentInvestigation
            Dim status As WICComboBox = Find(Of WICComboBox)(view, "cboStatus")
            ' In Edit so the combo box takes the keys.
            NavigatorClick(GetNavigator(view), "Edit")
            status.Focus()
            ' Down moves to the next status in the list; the status starts at Ongoing.
            Press(status, Keys.Down)
            ' A closed date equal to the investigation date is valid for the status picked with
            ' Down.
            Find(Of DateTimePicker)(view, "dtmClosed").Value = investigation.RecordedDt
            status.Focus()
            ' Up goes back to Ongoing, the status the assertion below expects.
            Press(status, Keys.Up)
            ' Ongoing again: the screen's handler of the change empties the Closed Date.
            Assert.Equal("O", investigation.InvestigativeStatusCd.Trim())
            Assert.Null(investigation.ClosedDt)
        End Using
    End Sub

    ''' <summary>
    ''' Outside Edit the status combo box is read-only: Alt+Down must neither drop its list nor
    ''' change its value.
    ''' </summary>
    <Fact>
    Public Sub AReadOnlyStatusNeitherOpensNorChangesWithAltDown()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As Investigation = host.Open(Of Investigation)("nodeInvestigationDetails", "Investigations")
            Dim status As WICComboBox = Find(Of WICComboBox)(view, "cboStatus")
            ' The bound value before the key, kept to compare after it.
            Dim shown As Object = status.SelectedValue
            status.Focus()
            ' Alt+Down is the standard key that drops a combo box's list.
            Press(status, Keys.Down Or Keys.Alt)
            Assert.False(status.DroppedDown)
            Assert.Equal(shown, status.SelectedValue)
        End Using
    End Sub

    ''' <summary>
    ''' A date entered through the navigator's pen is validated at once, so a date that clashes
    ''' refuses the save.
    ''' </summary>
    <Fact>
    Public Sub AnInvestigationDateEnteredWithTheNavigatorsPenIsCheckedAtOnce()
        Dim program As New ProgramFixture()
        Dim vendor As cVendor = program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As Investigation = host.Open(Of Investigation)("nodeInvestigationDetails", "Investigations")
            Dim navigator As NavigatorUserControl = GetNavigator(view)
            ' Opens the navigator's date picker, sets the day and presses Enter, the three steps
            ' by which the user commits a date.
            Dim pen = Sub(day As Date)
                          Invoke(navigator, "OnPenClick", Nothing, EventArgs.Empty)
                          ' The picker is a private field of the navigator, reached through the
                          ' base-type walk in GetMember.
                          DirectCast(GetField(navigator, "_datePicker"), DateTimePicker).Value = day
                          Invoke(navigator, "OnDatePickerKeyDown", Nothing, New KeyEventArgs(Keys.Enter))
                      End Sub
            Invoke(view, "OnEditItemClick")
            ' The completed investigation's own date, which breaks the uniqueness rule for the
            ' ongoing one.
            pen(vendor.cVendorInvestigationList.Single(Function(i) i.ID = CompletedId).RecordedDt.Date)
            Using boxes As New MessageBoxAnswers(DialogResult.OK)
                ' The save is refused with one box carrying the uniqueness message.
                Assert.False(host.Save())
                Assert.Contains("Investigation Date must be unique.", boxes.Texts.Single())
            End Using
            ' Ten days ago matches no other investigation of the vendor, so the save goes through.
            pen(Date.Today.AddDays(-10))
            Using boxes As New MessageBoxAnswers()
                Assert.True(host.Save())
                Assert.Empty(boxes.Texts)
            End Using
        End Using
        ' The pen's date is what the server stored as the investigation's recorded date.
        Assert.Equal(Date.Today.AddDays(-10), ServerInvestigation(program, OngoingId).RecordedDt.Date)
    End Sub

    ''' <summary>
    ''' Text typed in the comments box and not yet left when the navigator moves belongs to the
    ''' investigation being left, not the one moved to.
    ''' </summary>
    <Fact>
    Public Sub ACommentTypedWhenTheNavigatorMovesStaysWithItsInvestigation()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As Investigation = host.Open(Of Investigation)("nodeInvestigationDetails", "Investigations")
            Dim ongoing As cVendorInvestigation = view.CurrentInvestigation
            NavigatorClick(GetNavigator(view), "Edit")
            Dim comments As TextBox = Find(Of TextBox)(view, "txtComments")
            ' With the box focused, the text has not been written to the investigation when the
            ' navigator is clicked.
            comments.Focus()
            comments.Text = "Typed before the move"
            NavigatorClick(GetNavigator(view), ">")
            ' The move did happen: another investigation is now current.
            Assert.NotSame(ongoing, view.CurrentInvestigation)
            ' The typed text went to the investigation that was current while it was typed.
            Assert.Equal("Typed before the move", ongoing.Comments)
        End Using
    End Sub

    ''' <summary>
    ''' In Edit, picking an entry in the navigator's list moves the screen to that investigation.
    ''' </summary>
    <Fact>
    Public Sub AnInvestigationPickedInTheNavigatorsListInEditBecomesTheCurrentOne()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As Investigation = host.Open(Of Investigation)("nodeInvestigationDetails", "Investigations")
            Dim navigator As NavigatorUserControl = GetNavigator(view)
            NavigatorClick(navigator, "Edit")
            ' Index 1 is the second investigation in the navigator's list, the completed one.
            navigator.cboNavigator.ComboBox.SelectedIndex = 1
            Assert.Equal(CompletedId, view.CurrentInvestigation.ID)
        End Using
    End Sub

    ''' <summary>
    ''' A date typed character by character into the pen's picker, then committed with Enter,
    ''' becomes the investigation's date.
    ''' </summary>
    <Fact>
    Public Sub ADateTypedAfterTheNavigatorsPenIsClickedIsTheInvestigationsDate()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As Investigation = host.Open(Of Investigation)("nodeInvestigationDetails", "Investigations")
            Dim navigator As NavigatorUserControl = GetNavigator(view)
            Invoke(view, "OnEditItemClick")
            Invoke(navigator, "OnPenClick", Nothing, EventArgs.Empty)
            Dim picker As Control = DirectCast(GetField(navigator, "_datePicker"), Control)
            Dim day As Date = Date.Today.AddDays(-12)
            ' Typed in M/d/yyyy with the invariant culture, so the characters do not depend on the
            ' machine's date settings.
            TypeChars(picker, day.ToString("M/d/yyyy", Globalization.CultureInfo.InvariantCulture))
            Invoke(navigator, "OnDatePickerKeyDown", Nothing, New KeyEventArgs(Keys.Enter))
            ' Only the date part is compared, because the recorded date can carry a time.
            Assert.Equal(day, view.CurrentInvestigation.RecordedDt.Date)
        End Using
    End Sub

    ''' <summary>
    ''' Computes the CMP assessment from the months entered, caps it at the maximum, clears it when
    ''' waived, and chains each payment's balance from the one before.
    ''' </summary>
    <Fact>
    Public Sub CmpAssessmentIsComputedFromTheRedemptionsCappedAtTheMaximumAndItsBalanceChains()
        Dim program As New ProgramFixture()
        Dim vendor As cVendor = program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As Investigation = host.Open(Of Investigation)("nodeInvestigationDetails", "Investigations")
            Invoke(view, "OnEditItemClick")
            Dim investigation As cVendorInvestigation = view.CurrentInvestigation
            ' A resulting sanction of C enables the CMP fields; without it the months box would
            ' not compute.
            investigation.ResultingSanctionCdDisplay = "C   "
            Assert.True(investigation.CmpDataEnabled)
            Dim months As TextBox = Find(Of TextBox)(view, "txtMonths")

            ' Average of the last 6 months' redemptions (18250.40, 19110.75, 17640.10: 18333.75)
            ' x 50% x 1 month.
            months.Text = "1"
            ' The Leave handler is what computes the assessment from the months.
            Invoke(view, "txtMonths_Leave", view, EventArgs.Empty)
            ' 55001.25 / 3 = 18333.75, x 0.5 x 1 month = 9166.875; the model keeps all three
            ' decimals.
            Assert.Equal(9166.875D, investigation.CMPAssessmentAmt.Value)

            ' Six months would be 55001.25: the maximum (10000) is assessed, with a notice.
            months.Text = "6"
            Using boxes As New MessageBoxAnswers(DialogResult.OK)
                ' 18333.75 x 0.5 x 6 = 55001.25, above 10000, so the handler shows the notice box,
                ' answered OK.
                Invoke(view, "txtMonths_Leave", view, EventArgs.Empty)
                Assert.Contains("Calculated assessement exceeded allowed maximum amount.", boxes.Texts.Single())
            End Using
            ' The assessed amount is the maximum itself, not the computed one.
            Assert.Equal(10000D, investigation.CMPAssessmentAmt.Value)

            ' A waived penalty has no amount.
            investigation.CMPWaiverIn = True
            months.Text = "3"
            Invoke(view, "txtMonths_Leave", view, EventArgs.Empty)
            ' With the waiver set, Leave leaves the assessment without a value even though 3
            ' months are given.
            Assert.False(investigation.CMPAssessmentAmt.HasValue)
        End Using

        ' The completed one: 750 assessed, 500 of the first installment paid; a second installment
        ' starts from the 250 left.
        Dim completed As cVendorInvestigation = vendor.cVendorInvestigationList.Single(Function(i) i.ID = CompletedId)
        ' The second installment: 250 due, 100 of it paid today.
        completed.cCivilMoneyPenaltyList.Add(New cCivilMoneyPenalty(True, completed) With {.DueAmt = 250D, .PaidAmt = 100D, .PaidDt = Date.Today})
        ' Each balance is the previous balance less this payment: first 750 - 500 = 250, then 250
        ' - 100 = 150.
        completed.ComputeBalance()
        Assert.Equal(New Decimal() {250D, 150D}, completed.cCivilMoneyPenaltyList.Select(Function(p) p.BalanceDue).ToArray())
        ' 500 + 100 paid in total.
        Assert.Equal(600D, completed.CmpTotalPaid.Value)
        ' The balance due is the last installment's balance, 150.
        Assert.Equal(150D, completed.CmpBalanceDue.Value)
    End Sub

    ''' <summary>
    ''' Months typed in the box give the new assessment when the user tabs away, and the amount
    ''' shown is the one saved.
    ''' </summary>
    <Fact>
    Public Sub TheAmountTheMonthsGiveIsShownWhenTheMonthsAreLeftAndIsSaved()
        Dim program As New ProgramFixture()
        Dim vendor As cVendor = program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As Investigation = EditCompletedInvestigation(host, vendor)
            Dim months As TextBox = Find(Of TextBox)(view, "txtMonths")
            Dim amount As TextBox = Find(Of TextBox)(view, "txtAssessedAmount")
            ' The completed investigation's 750, formatted as currency.
            Assert.Equal("$750.00", amount.Text)

            ' The user puts 1 month in place of the 6, leaves the box for the amount, then leaves that.
            months.Focus()
            months.Text = "1"
            amount.Focus()
            ' DoEvents lets the focus change and its Leave handler run before the amount is read.
            Application.DoEvents()
            ' 9166.875 from one month, shown rounded to cents.
            Assert.Equal("$9,166.88", amount.Text)
            ' Leaving the amount box writes the shown amount back to the investigation.
            Find(Of TextBox)(view, "txtComments").Focus()
            Application.DoEvents()
            Using boxes As New MessageBoxAnswers()
                Assert.True(host.Save())
                Assert.Empty(boxes.Texts)
            End Using
        End Using
        ' The server holds 9166.88, the shown amount rounded to cents, not the unrounded 9166.875
        ' of the direct computation.
        Assert.Equal(9166.88D, ServerInvestigation(program, CompletedId).CMPAssessmentAmt.Value)
    End Sub

    ''' <summary>
    ''' The CMP Details popup: a new row disables Close until it has a due date, printing the
    ''' invoice saves the vendor first, and the report asks for the new installment.
    ''' </summary>
    <Fact>
    Public Sub CmpDetailsTakeAPaymentRowPrintTheInvoiceAfterSavingAndCloseOnlyWhenValid()
        Dim program As New ProgramFixture()
        Dim topics As ScreenTopics = ScreenTopics.Listen(program)
        ' The popup's state is recorded inside the action and checked after it closes, because an
        ' assertion failing inside the modal loop would not end the method cleanly.
        Dim closeEnabled As New List(Of Boolean)
        Dim rowsSeen As Integer = 0
        InCmpDetails(program,
            Sub(cmp)
                Dim grid As DataGridView = Find(Of DataGridView)(cmp, "grdCivilMoneyPenalty")
                Dim close As Button = Find(Of Button)(cmp, "btnClose")
                ' The completed investigation has one payment when the popup opens.
                rowsSeen = grid.Rows.Count
                closeEnabled.Add(close.Enabled)
                ' The new row has no due date yet, so the popup becomes invalid and disables
                ' Close.
                Find(Of Button)(cmp, "btnAddRow").PerformClick()
                closeEnabled.Add(close.Enabled)
                GiveTheNewPaymentItsDue(cmp, grid)
                closeEnabled.Add(close.Enabled)
                ' Printing asks a question, answered Yes; the vendor is saved before the report is
                ' requested.
                Using boxes As New MessageBoxAnswers(DialogResult.Yes)
                    Find(Of Button)(cmp, "btnPrintVendorInvoice").PerformClick()
                End Using
                ' Close ends the modal loop and lets the link handler that opened the popup
                ' return.
                close.PerformClick()
            End Sub)
        Assert.Equal(1, rowsSeen)
        ' Valid on opening; a new row without due date refuses the close until it has one.
        Assert.Equal(New Boolean() {True, False, True}, closeEnabled.ToArray())
        ' The vendor was saved before printing, and report 54 asked for the new installment.
        Dim saved = program.Server.GetVendor(program.VendorId(10001)).VendorList(0).VendorInvestigationList.Single(Function(i) i.ID = CompletedId)
        ' The server has both installments, the seeded one and the new one, which shows the save
        ' happened before printing.
        Assert.Equal(2, saved.CivilMoneyPenaltyList.Length)
        ' The report request is found in the status texts, and its parameters are read from the
        ' file it names.
        Dim report As String = ReportRequested(topics, 54)
        ' The invoice is for the new installment's 250, not the whole penalty.
        Assert.Contains("@amount = 250", report)
        Assert.Contains("@vendorName = FreshWay Market #101", report)
        Assert.Contains("@description = Civil money penalty in lieu of disqualification", report)
    End Sub

    ''' <summary>
    ''' CMP Details' Remove Row follows the current payment: off for the paid one, on for an unpaid
    ''' one, also for a paid one that takes the place of a removed one and when the row is checked
    ''' again.
    ''' </summary>
    <Fact>
    Public Sub CmpDetailsRemoveRowFollowsTheCurrentPaymentAlsoAfterARemoval()
        ' Trace: new unpaid row current, on; seeded paid row 0, off; new unpaid row 1, on; after
        ' its removal the paid row 2 takes its place, off; after the reset it is still off.
        Dim program As New ProgramFixture()
        Dim removable As New List(Of Boolean)
        InCmpDetails(program,
            Sub(cmp)
                Dim grid As DataGridView = Find(Of DataGridView)(cmp, "grdCivilMoneyPenalty")
                Dim remove As Button = Find(Of Button)(cmp, "btnRemoveRow")
                ' Adding a row and giving it its due makes it current and valid.
                Find(Of Button)(cmp, "btnAddRow").PerformClick()
                GiveTheNewPaymentItsDue(cmp, grid)
                removable.Add(remove.Enabled)
                Find(Of Button)(cmp, "btnAddRow").PerformClick()
                GiveTheNewPaymentItsDue(cmp, grid)
                ' The second new row is marked paid, so there are now two paid payments around one
                ' unpaid one.
                Dim paid As cCivilMoneyPenalty = DirectCast(grid.CurrentRow.DataBoundItem, cCivilMoneyPenalty)
                paid.PaidAmt = 500D
                paid.PaidDt = Date.Today
                ' Column 1 of row 0, the seeded payment, which is paid.
                grid.CurrentCell = grid(1, 0)
                removable.Add(remove.Enabled)
                ' Row 1, the first new payment, which is unpaid.
                grid.CurrentCell = grid(1, 1)
                removable.Add(remove.Enabled)
                Using boxes As New MessageBoxAnswers(DialogResult.Yes)
                    ' Removal asks for confirmation, answered Yes; afterwards the row that slides
                    ' into row 1 is the paid one.
                    remove.PerformClick()
                End Using
                removable.Add(remove.Enabled)
                ' Resetting the current item refreshes the bindings; Remove Row must stay off for
                ' the paid payment.
                DirectCast(GetField(cmp, "bsCivilMoneyPenalty"), BindingSource).ResetCurrentItem()
                removable.Add(remove.Enabled)
                Find(Of Button)(cmp, "btnClose").PerformClick()
            End Sub)
        Assert.Equal(New Boolean() {True, False, True, False, False}, removable.ToArray())
    End Sub

    ''' <summary>
    ''' CMP Details' Remove Row, greyed by the dialog when the paid payment becomes current after a
    ''' removal, leaves the keys to the grid.
    ''' </summary>
    <Fact>
    Public Sub CmpDetailsRemoveRowGreyedOnThePaidPaymentLeavesTheKeysToTheGrid()
        ' Set inside the action and checked after the popup has closed.
        Dim program As New ProgramFixture()
        Dim gridFocused As Boolean
        InCmpDetails(program,
            Sub(cmp)
                Dim remove As Button = Find(Of Button)(cmp, "btnRemoveRow")
                Find(Of Button)(cmp, "btnAddRow").PerformClick()
                GiveTheNewPaymentItsDue(cmp, Find(Of DataGridView)(cmp, "grdCivilMoneyPenalty"))
                ' Focused before the click, so that after the removal the focus would sit on a
                ' button that is now disabled.
                remove.Focus()
                Using boxes As New MessageBoxAnswers(DialogResult.Yes)
                    ' Removing the new unpaid row leaves the seeded paid one current.
                    remove.PerformClick()
                End Using
                Assert.False(remove.Enabled)
                ' The dialog hands the focus to the grid when it greys the button.
                gridFocused = Find(Of DataGridView)(cmp, "grdCivilMoneyPenalty").Focused
                Find(Of Button)(cmp, "btnClose").PerformClick()
            End Sub)
        Assert.True(gridFocused)
    End Sub

    ''' <summary>
    ''' Investigation Details on the vendor's completed investigation (a civil money penalty, one
    ''' payment paid), in Edit.
    ''' </summary>
    Private Shared Function EditCompletedInvestigation(ByVal host As ScreenHost, ByVal vendor As cVendor) As Investigation
        ' The screen opens on the ongoing investigation, so the position is moved before Edit.
        Dim view As Investigation = host.Open(Of Investigation)("nodeInvestigationDetails", "Investigations")
        ' The investigations' binding source, though the variable is named navigator.
        Dim navigator As BindingSource = DirectCast(GetField(view, "bsInvestigation"), BindingSource)
        ' IndexOf finds the seeded object itself, as the binding source holds the vendor's list
        ' objects.
        navigator.Position = navigator.IndexOf(vendor.cVendorInvestigationList.Single(Function(i) i.ID = CompletedId))
        ' Edit is entered after the move, so the completed investigation is the one being edited.
        Invoke(view, "OnEditItemClick")
        Return view
    End Function

    ''' <summary>
    ''' Vendor 10001's completed investigation in Edit, with its CMP Details link clicked: the
    ''' action is given the popup.
    ''' </summary>
    Private Shared Sub InCmpDetails(ByVal program As ProgramFixture, ByVal action As Action(Of CivilMoneyPenalty))
        ' A window workspace named ModalWindows must be in the root work item for the CMP Details
        ' popup to be shown.
        program.Root.Workspaces.Add(New WindowWorkspace(), "ModalWindows")
        Dim vendor As cVendor = program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As Investigation = EditCompletedInvestigation(host, vendor)
            ' The watcher must exist before the click, because the click does not return until the
            ' popup closes.
            Using popup As New WhileShown(Of CivilMoneyPenalty)(action)
                ' The link handler shows the popup modally; the watcher's timer runs the action
                ' inside that modal loop.
                Invoke(view, "OnCMPDetailsLinkClicked", view, New LinkLabelLinkClickedEventArgs(Nothing))
                ' Done proves the popup was shown and the action ran; each action ends by clicking
                ' Close.
                Assert.True(popup.Done)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The payment added to CMP Details gets a due date and a due amount of 250, as entered.
    ''' </summary>
    Private Shared Sub GiveTheNewPaymentItsDue(ByVal cmp As CivilMoneyPenalty, ByVal grid As DataGridView)
        ' The new row is the current one just after Add Row.
        Dim payment As cCivilMoneyPenalty = DirectCast(grid.CurrentRow.DataBoundItem, cCivilMoneyPenalty)
        ' Given through the Display property, as the grid's date cell would give it.
        payment.DueDtDisplay = Date.Today.AddDays(30)
        payment.DueAmt = 250D
        ' Resetting the current item makes the grid and the dialog's button states see the new
        ' values.
        DirectCast(GetField(cmp, "bsCivilMoneyPenalty"), BindingSource).ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Two compliance buy rules: a second buy on the same date is refused, and a food benefit
    ''' number with no redemption at this vendor is refused.
    ''' </summary>
    <Fact>
    Public Sub ComplianceBuyRulesRefuseASecondBuyOnTheSameDayAndAnUnknownFoodBenefitNumber()
        Dim program As New ProgramFixture()
        Dim topics As ScreenTopics = ScreenTopics.Listen(program)
        Dim vendor As cVendor = program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As ComplianceBuy = host.Open(Of ComplianceBuy)("nodeComplianceActivity", "Compliance Buy")
            ' The view's presenter, reached through a private field, is where the buy rules live.
            Dim presenter As ComplianceBuyPresenter = DirectCast(GetField(view, "_presenter"), ComplianceBuyPresenter)
            Dim investigation As cVendorInvestigation = vendor.cVendorInvestigationList.Single(Function(i) i.ID = OngoingId)
            ' The ongoing investigation has exactly one compliance buy in the seed.
            Dim buy As cVendorInvestActivity = investigation.cComplianceBuyList.Single()
            ' One day after the buy's date, in the same MM/dd/yyyy format the display property
            ' takes; Date.Parse reads the date with the current culture.
            Dim nextDay As String = Date.Parse(buy.BuyDisplayDate).AddDays(1).ToString("MM/dd/yyyy")
            ' With no transaction given, ValidateBuy validates the buy itself as the current
            ' object.
            Assert.True(ValidateBuy(presenter, investigation, buy, Nothing))

            ' 9006: a second buy on the same day is refused.
            Dim second As New cVendorInvestActivity(True, investigation.ID, presenter.Codes(eCodeType.ComplianceChecklist, True, False))
            ' Added to the investigation's list first, so the uniqueness rule compares it with the
            ' existing buy.
            investigation.cVendorInvestActivityList.Add(second)
            second.BuyDisplayDate = buy.BuyDisplayDate
            Assert.False(ValidateBuy(presenter, investigation, second, Nothing))
            Assert.Contains("Compliance Buy Date must be unique.", topics.Texts)
            second.BuyDisplayDate = nextDay
            ' On the next day the second buy passes.
            Assert.True(ValidateBuy(presenter, investigation, second, Nothing))
            ' One checklist entry per code passed to the constructor.
            Assert.Equal(5, second.cComplianceBuyChecklistList.Count)

            ' A food benefit number is taken with the redemption found for it at this vendor; a
            ' number redeemed elsewhere is refused (20007).
            Dim known As New cVendorInvestFI(True, second.ID) With {.TransactionNr = "60000101", .IsEBT = False}
            ' The redemption found for this vendor and number is copied onto the transaction,
            ' which then counts as valid.
            known.SetRedemptionValues(program.DataService.GetFiTransactionRedemption(vendor.ID, known.TransactionNr))
            Assert.True(known.IsValidTransactionNumber.Value)
            ' With a transaction given, the transaction is validated as the current object.
            Assert.True(ValidateBuy(presenter, investigation, second, known))
            Dim unknown As New cVendorInvestFI(True, second.ID) With {.TransactionNr = "69999999", .IsEBT = False}
            ' No redemption at this vendor is found for this number, so the transaction stays
            ' invalid.
            unknown.SetRedemptionValues(program.DataService.GetFiTransactionRedemption(vendor.ID, unknown.TransactionNr))
            Assert.False(ValidateBuy(presenter, investigation, second, unknown))
            Assert.Contains("Food Benefit # is not a valid food benefit number.", topics.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub TheD4SearchPopupFillsTheTransactionWithTheLinePickedOrReportsThatNoneMatch()
        ' The D4 search popup: picking its single line links the transaction to it, a card with no
        ' lines only reports so, and clearing the date in Edit unlinks the line.
        Dim program As New ProgramFixture()
        Dim topics As ScreenTopics = ScreenTopics.Listen(program)
        ' The popup is shown modally and needs the ModalWindows workspace.
        program.Root.Workspaces.Add(New WindowWorkspace(), "ModalWindows")
        Dim vendor As cVendor = program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As ComplianceBuy = host.Open(Of ComplianceBuy)("nodeComplianceActivity", "Compliance Buy")
            Dim presenter As ComplianceBuyPresenter = DirectCast(GetField(view, "_presenter"), ComplianceBuyPresenter)
            Dim transaction As cVendorInvestFI = DirectCast(view, IComplianceBuy).CurrentTransaction
            ' The transaction starts linked to this seeded line.
            Assert.Equal(New Guid("82a10000-0000-0000-0000-000000000001"), transaction.ARFD4_ID.Value)
            Dim listed As New List(Of String)

            ' The same card six days ago: one line (file ARF0410119), picked in the popup.
            Using popup As New WhileShown(Of ARFD4SearchPopUp)(
                Sub(d4)
                    Dim grid As DataGridView = Find(Of DataGridView)(d4, "grdD4")
                    listed.AddRange(grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("colARFFileName").Value)))
                    Find(Of Button)(d4, "btnSelect").PerformClick()
                End Sub)
                ' Searched for this card around six days ago at 11:00; the line found is that
                ' day's.
                Invoke(presenter, "SearchARFD4Popup", vendor.ID, "60105600-00000001", Date.Today.AddDays(-6).AddHours(11))
                Assert.True(popup.Done)
            End Using
            Assert.Equal(New String() {"ARF0410119"}, listed.ToArray())
            ' The transaction is now linked to the line picked.
            Assert.Equal(New Guid("82a10000-0000-0000-0000-000000000003"), transaction.ARFD4_ID.Value)
            ' The claimed amount comes from the linked line.
            Assert.Equal(10.37D, transaction.ARFD4.ClaimedAmt)
            ' The transaction's date becomes the line's date, without the 11:00 searched with.
            Assert.Equal(Date.Today.AddDays(-6), transaction.DisplayDate.Value)

            ' A card with no line in the window: the screen is told so and no popup opens.
            Invoke(presenter, "SearchARFD4Popup", vendor.ID, "60105600-00000009", Date.Today.AddDays(-6))
            ' The screen reports that nothing matched as a message.
            Assert.Equal("No PAN records were found for this transaction.", topics.Texts.Last())
            ' The link from the earlier pick is untouched.
            Assert.Equal(New Guid("82a10000-0000-0000-0000-000000000003"), transaction.ARFD4_ID.Value)

            ' A date deleted in Edit unlinks the line, as a changed date does.
            NavigatorClick(GetNavigator(view), "Edit")
            Dim transactions As DataGridView = Find(Of DataGridView)(view, "grdTransaction")
            ' The EBT date cell of the transaction's first row.
            transactions.CurrentCell = transactions.Rows(0).Cells("colEBTDate")
            transactions.BeginEdit(True)
            ' Delete in the date's editor clears the value.
            Press(transactions.EditingControl, Keys.Delete)
            transactions.EndEdit()
            ' An empty Guid, not Nothing, marks the transaction as unlinked.
            Assert.Equal(Guid.Empty, transaction.ARFD4_ID.Value)
        End Using
    End Sub

    ''' <summary>
    ''' A new compliance buy with a passed checklist item and a violation whose type brings 3
    ''' sanction points is saved under the ongoing investigation.
    ''' </summary>
    <Fact>
    Public Sub AComplianceBuyWithAViolationAndItsPointsIsAddedToAnOngoingInvestigationAndSaved()
        Dim program As New ProgramFixture()
        Dim vendor As cVendor = program.DataService.GetVendor(program.VendorId(10001))
        Dim newBuyId As Guid
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As ComplianceBuy = host.Open(Of ComplianceBuy)("nodeComplianceActivity", "Compliance Buy")
            ' Add is enabled because the current investigation is ongoing.
            Assert.True(GetNavigator(view).NavigatorAddIsEnabled)
            Invoke(GetNavigator(view), "OnAddClick", Nothing, EventArgs.Empty)
            Dim buy As cVendorInvestActivity = DirectCast(view, IComplianceBuy).CurrentComplianceBuy
            ' The new buy's ID, kept to find it on the server after the host is gone.
            newBuyId = buy.ID
            buy.BuyDisplayDate = Date.Today.ToString("MM/dd/yyyy")
            buy.OutcomeCd = "PASS"
            ' The first checklist entry checked; the checklist has 5 entries.
            buy.cComplianceBuyChecklistList(0).ChecklistIn = True

            Find(Of Button)(view, "btnAddViolation").PerformClick()
            Dim violations As BindingSource = DirectCast(GetField(view, "bsViolation"), BindingSource)
            ' Add Violation makes its new violation current.
            Dim violation As cVendorInvActViolation = DirectCast(violations.Current, cVendorInvActViolation)
            Assert.True(violation.isNew)
            violation.ViolationDtDisplay = Date.Today
            ' The type picked in the grid brings its sanction points.
            Dim grid As DataGridView = Find(Of DataGridView)(view, "grdViolation")
            ' The new violation's row, found through the binding source's index of it.
            grid.CurrentCell = grid.Rows(violations.IndexOf(violation)).Cells("colViolationType")
            grid.BeginEdit(False)
            ' The violation type is picked through the grid's combo box editor, as the user would
            ' pick it.
            DirectCast(grid.EditingControl, ComboBox).SelectedValue = New Guid("70000000-0000-0000-0000-000000000002")
            grid.EndEdit()
            ' DoEvents lets the grid's value change reach the violation before the check below.
            Application.DoEvents()
            Assert.Equal(New Guid("70000000-0000-0000-0000-000000000002"), violation.VVio_ID)
            ' The sanction points come from the type picked.
            Assert.Equal(3, CInt(violation.SanctionPts))

            Using boxes As New MessageBoxAnswers()
                ' The save's result is kept so that any box texts show before done is checked.
                Dim done As Boolean = host.Save()
                Assert.Empty(boxes.Texts)
                Assert.True(done)
            End Using
        End Using
        Dim saved = program.Server.GetVendor(vendor.ID).VendorList(0).VendorInvestigationList.Single(Function(i) i.ID = OngoingId) _
            .VendorInvestActivityList.Single(Function(a) a.ID = newBuyId)
        ' A compliance buy is saved with activity type COMP.
        Assert.Equal("COMP", saved.ActivityTypeCd.Trim())
        Assert.Equal(3, CInt(saved.VendorInvActViolationList.Single().SanctionPts))
        ' All 5 checklist entries are saved with the buy.
        Assert.Equal(5, saved.ComplianceBuyChecklistList.Length)
    End Sub

    ''' <summary>
    ''' Going from an investigation with no buys back to one with a buy shows the buy and its
    ''' transactions, even when the transaction's outcome code is no longer active.
    ''' </summary>
    <Fact>
    Public Sub MovingFromAnInvestigationWithoutBuysToOneWithABuyShowsTheBuyAndItsTransactions()
        Dim program As New ProgramFixture()
        Dim vendor As cVendor = program.DataService.GetVendor(program.VendorId(10001))
        ' The completed investigation is left with no activities at all.
        vendor.cVendorInvestigationList.Single(Function(i) i.ID = CompletedId).cVendorInvestActivityList.Clear()
        ' The outcome stored on the buy's transaction, FAIL, is no longer active.
        Dim codes As Object = program.Root.Services.Get(Of TALMEBEX.CodeController.Interface.Services.ICodeService)()
        ' Loads code table 37 so the service's private cache holds it before its entry is changed.
        Invoke(codes, "GetCodeList", 37)
        DirectCast(GetField(codes, "_tables"), Dictionary(Of Integer, List(Of cCode)))(37).Single(Function(c) c.AssignedCd = "FAIL").Status = "I"
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As IComplianceBuy = host.Open(Of ComplianceBuy)("nodeComplianceActivity", "Compliance Buy")
            Dim investigations As Object = GetField(view, "bngPrimary")
            Dim buy As cVendorInvestActivity = view.CurrentComplianceBuy
            ' The investigations navigator is a private field of the view; its Next handler moves
            ' to the completed investigation.
            Invoke(investigations, "OnNextClick", Nothing, EventArgs.Empty)
            Assert.Equal(CompletedId, view.CurrentInvestigation.ID)
            Assert.Null(view.CurrentComplianceBuy)
            ' With no buy current, the checklist shows nothing.
            Assert.Equal(0, Find(Of CheckedListBox)(DirectCast(view, Control), "chkList").Items.Count)

            ' Back on the ongoing investigation, its buy is current and the buy's lists follow it.
            Invoke(investigations, "OnPreviousClick", Nothing, EventArgs.Empty)
            Assert.Equal(OngoingId, view.CurrentInvestigation.ID)
            ' The same buy object comes back, not a copy.
            Assert.Same(buy, view.CurrentComplianceBuy)
            Assert.Equal(buy.cVendorInvestFIList.Count, Find(Of DataGridView)(DirectCast(view, Control), "grdTransaction").Rows.Count)
            ' The transaction's outcome, FAIL, is still shown by its description although the code
            ' is now inactive.
            Assert.Equal("Violation found", Find(Of DataGridView)(DirectCast(view, Control), "grdTransaction").Rows(0).Cells("colOutcome").FormattedValue)
        End Using
    End Sub

    ''' <summary>
    ''' A day clicked in the calendar that F4 opens from the navigator's date picker becomes the
    ''' buy's date.
    ''' </summary>
    <Fact>
    Public Sub ADayPickedInTheCalendarOfTheNavigatorsDateIsTheBuysDate()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As ComplianceBuy = host.Open(Of ComplianceBuy)("nodeComplianceActivity", "Compliance Buy")
            Dim buy As cVendorInvestActivity = DirectCast(view, IComplianceBuy).CurrentComplianceBuy
            Dim buttons As ToolStripItemCollection = view.NavigatorControl.baseNavigator.Items
            ' Edit first, then Date, which shows the navigator's date picker on the tool strip.
            buttons.OfType(Of ToolStripButton)().Single(Function(b) b.Text = "Edit").PerformClick()
            buttons.OfType(Of ToolStripButton)().Single(Function(b) b.Text = "Date").PerformClick()
            ' DoEvents lets the picker be created and shown before it is looked up.
            Application.DoEvents()
            ' F4 opens the calendar on the buy's date; another day of its month is clicked.
            Dim picker As DateTimePicker = buttons.OfType(Of ToolStripControlHost)().Select(Function(h) h.Control).OfType(Of DateTimePicker)().Single()
            ' One day earlier, or one day later when the date is the 1st, so the day clicked is in
            ' the month the calendar opens on.
            Dim day As Date = buy.BuyDt.Value.Date.AddDays(If(buy.BuyDt.Value.Day = 1, 1, -1))
            Invoke(picker, "OnKeyDown", New KeyEventArgs(Keys.F4))
            ' The calendar is read from a private field of the date picker, by reflection on the
            ' DateTimePicker type itself.
            Dim calendar As MonthCalendar = DirectCast(GetType(DateTimePicker).GetField("month_calendar", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(picker), MonthCalendar)
            ' Every pixel of the calendar is hit-tested until one lands on the wanted date; the
            ' first such point is clicked.
            Dim spot As Drawing.Point = (From y In Enumerable.Range(0, calendar.Height) From x In Enumerable.Range(0, calendar.Width)
                                         Let hit = calendar.HitTest(x, y) Where hit.HitArea = MonthCalendar.HitArea.Date AndAlso hit.Time.Date = day
                                         Select New Drawing.Point(x, y)).First()
            ' A mouse down and up on the same point make one left click.
            Invoke(calendar, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, spot.X, spot.Y, 0))
            Invoke(calendar, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, spot.X, spot.Y, 0))
            Assert.Equal(day, buy.BuyDt.Value.Date)
        End Using
    End Sub

    ''' <summary>
    ''' An action's expected end typed before its start makes the screen invalid, so the navigator's
    ''' Next leaves the investigation in place and navigation disabled.
    ''' </summary>
    <Fact>
    Public Sub AnActionsEndTypedBeforeItsStartKeepsTheInvestigationWhenTheNavigatorIsClicked()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As ComplianceBuy = host.Open(Of ComplianceBuy)("nodeComplianceActivity", "Compliance Buy")
            ' The investigations navigator of the compliance buy screen, not the buys' own
            ' navigator.
            Dim investigations As NavigatorUserControl = DirectCast(GetField(view, "bngPrimary"), NavigatorUserControl)
            NavigatorClick(view.NavigatorControl, "Edit")
            Dim actions As DataGridView = Find(Of DataGridView)(view, "grdAction")
            ' The expected end of the first action.
            actions.CurrentCell = actions.Rows(0).Cells("colExpectedEnd")
            actions.BeginEdit(False)
            ' Two years ago falls before the action's start.
            DirectCast(actions.EditingControl, WICDateTimePicker).NullableValue = Date.Today.AddYears(-2)
            ' Next is called while the date editor is still open, so the screen must take the
            ' typed value before deciding.
            Invoke(investigations, "OnNextClick", Nothing, EventArgs.Empty)
            Assert.Equal(OngoingId, DirectCast(view, IComplianceBuy).CurrentInvestigation.ID)
            ' Navigation stays disabled while the message stands.
            Assert.False(investigations.EnableNavigation)
        End Using
    End Sub

    ''' <summary>
    ''' Left in a transaction, whose first columns and its Trace are hidden, moves to the previous
    ''' cell shown and leaves the grid where it is: from the Claim Amt clicked to Time, PAN still the
    ''' first column shown, and from Exp Amt past the Trace to the Terminal.
    ''' </summary>
    <Fact>
    Public Sub LeftInATransactionMovesToThePreviousCellShownAndLeavesTheGridWhereItIs()
        ' Two left moves are checked: one over hidden columns without scrolling, and one past the
        ' hidden Trace.
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As ComplianceBuy = host.Open(Of ComplianceBuy)("nodeComplianceActivity", "Compliance Buy")
            Dim transactions As DataGridView = Find(Of DataGridView)(view, "grdTransaction")
            ' The grid needs the focus for the keys to reach it.
            transactions.Focus()
            ' The Claim Amt cell of the first row as shown on screen.
            Dim claim As Drawing.Rectangle = transactions.GetCellDisplayRectangle(transactions.Columns("colClaimAmt").Index, 0, False)
            ' A mouse down and up in the cell, as a click, makes it current.
            For Each name As String In {"OnMouseDown", "OnMouseUp"}
                Invoke(transactions, name, New MouseEventArgs(MouseButtons.Left, 1, claim.X + 5, claim.Y + 5, 0))
            Next
            ' Left from Claim Amt skips any hidden column on its way.
            Press(transactions, Keys.Left)
            Assert.Equal("colTime", transactions.CurrentCell.OwningColumn.Name)
            ' The point just past the row and column headers lies in the first column shown; it is
            ' still PAN, so the grid has not scrolled.
            Dim firstShown As DataGridView.HitTestInfo = transactions.HitTest(transactions.RowHeadersWidth + 1, transactions.ColumnHeadersHeight + 1)
            Assert.Equal("colPAN", transactions.Columns(firstShown.ColumnIndex).Name)
            transactions.CurrentCell = transactions.Rows(0).Cells("colExpAmt")
            ' Left from Exp Amt skips the hidden Trace.
            Press(transactions, Keys.Left)
            Assert.Equal("colTerminal", transactions.CurrentCell.OwningColumn.Name)
        End Using
    End Sub

    ''' <summary>
    ''' Home from a violation's last cell, which scrolled the grid, shows the Date's editor in its
    ''' cell, so the keys change a date that is seen.
    ''' </summary>
    <Fact>
    Public Sub HomeFromAViolationsLastCellShowsTheDateEditorInItsCell()
        ' Home from the last cell must scroll the grid back so that the Date's editor sits over
        ' its cell.
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As ComplianceBuy = host.Open(Of ComplianceBuy)("nodeComplianceActivity", "Compliance Buy")
            NavigatorClick(view.NavigatorControl, "Edit")
            Dim violations As DataGridView = Find(Of DataGridView)(view, "grdViolation")
            violations.Focus()
            ' Non Notification is the violation's last column; making it current scrolls the grid.
            violations.CurrentCell = violations.Rows(0).Cells("colNonNotification")
            Press(violations, Keys.Home)
            ' The editor is where the first cell is shown, so what is typed is seen in the Date
            ' cell.
            Assert.Equal(violations.GetCellDisplayRectangle(0, 0, False).Location, violations.EditingControl.Location)
        End Using
    End Sub

    ''' <summary>
    ''' After a violation's Date was edited and left with Escape, End reaches a check box that the
    ''' keys leave again: Home goes back to the Date, and Add Row from the box makes its new row
    ''' current and checks it, so the empty row is not saved.
    ''' </summary>
    <Fact>
    Public Sub AfterADateEditTheKeysLeaveAViolationsCheckBoxAndAddRowChecksTheNewRow()
        ' After Escape on a Date, End reaches the check box, Home goes back to the Date, and Add
        ' Row from the box adds a new row that becomes current.
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As ComplianceBuy = host.Open(Of ComplianceBuy)("nodeComplianceActivity", "Compliance Buy")
            NavigatorClick(view.NavigatorControl, "Edit")
            Dim violations As WICDataGridView = Find(Of WICDataGridView)(view, "grdViolation")
            violations.Focus()
            ' The Date cell of the first violation.
            violations.CurrentCell = violations.Rows(0).Cells(0)
            ' Escape ends the Date's edit without keeping it.
            Press(violations, Keys.Escape)
            Press(violations, Keys.End)
            Assert.Equal("colNonNotification", violations.CurrentCell.OwningColumn.Name)
            Press(violations, Keys.Home)
            ' Home is back on the first cell of the first row.
            Assert.Equal(New Drawing.Point(0, 0), violations.CurrentCellAddress)
            Press(violations, Keys.Escape)
            Press(violations, Keys.End)
            ' Add Row pressed with the check box current.
            violations.AddRowButton.PerformClick()
            ' The new row, index 1, is current.
            Assert.Equal(1, violations.CurrentCellAddress.Y)
            ' Add Row stays disabled while the new empty row is invalid.
            Assert.False(violations.AddRowButton.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Opening on an investigation with no buys and then moving to one with a buy must still fill
    ''' the buy's grids.
    ''' </summary>
    <Fact>
    Public Sub ABuysListsShowItsRowsAfterAnInvestigationWithoutBuysWasShownFirst()
        Dim program As New ProgramFixture()
        Dim vendor As cVendor = program.DataService.GetVendor(program.VendorId(10001))
        ' The ongoing investigation, the one the screen opens on, is left with no activities.
        vendor.cVendorInvestigationList.Single(Function(i) i.ID = OngoingId).cVendorInvestActivityList.Clear()
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As IComplianceBuy = host.Open(Of ComplianceBuy)("nodeComplianceActivity", "Compliance Buy")
            Invoke(GetField(view, "bngPrimary"), "OnNextClick", Nothing, EventArgs.Empty)
            Assert.Equal(CompletedId, view.CurrentInvestigation.ID)
            ' The completed investigation's violation is shown with its type description in the
            ' second column.
            Assert.Equal("Unauthorized food substitution", Find(Of DataGridView)(DirectCast(view, Control), "grdViolation").Rows(0).Cells(1).FormattedValue)
        End Using
    End Sub

    ''' <summary>
    ''' The inventory audit shows each food line's totals, and a new audit added to the ongoing
    ''' investigation is saved.
    ''' </summary>
    <Fact>
    Public Sub AnInventoryAuditShowsItsFoodTotalsAndANewOneIsSaved()
        Dim program As New ProgramFixture()
        Dim vendor As cVendor = program.DataService.GetVendor(program.VendorId(10001))
        Dim newAuditId As Guid
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As InventoryAudit = host.Open(Of InventoryAudit)("nodeInventoryAudit", "Inventory Audit")
            Dim food As DataGridView = Find(Of DataGridView)(view, "grdFood")
            ' Begin + invoice - (sold + WIC sold); total cost at the shelf price; WIC cost.
            Assert.Equal(New String() {"12", "10", "8"}, food.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("grdTotalQuantity").FormattedValue)).ToArray())
            ' Total quantity times the shelf price: 12 x 3.49 = 41.88, 10 x 4.99 = 49.9, 8 x 3.79
            ' = 30.32.
            Assert.Equal(New Decimal() {41.88D, 49.9D, 30.32D}, food.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CDec(r.Cells("grdTotalCost").Value)).ToArray())
            Assert.Equal(104.7D, CDec(food.Rows(0).Cells("grdWicCost").Value))

            ' The navigator's Add handler adds a new audit under the current investigation.
            Invoke(GetNavigator(view), "OnAddClick", Nothing, EventArgs.Empty)
            ' The new audit is the activities' binding source's current item.
            Dim audit As cVendorInvestActivity = DirectCast(DirectCast(GetField(view, "bsActivity"), BindingSource).Current, cVendorInvestActivity)
            newAuditId = audit.ID
            ' An audit activity, not a compliance buy.
            Assert.True(audit.IsAudit)
            audit.AuditStartDt = Date.Today.AddDays(-2)
            audit.AuditEndDt = Date.Today
            audit.OutcomeCd = "PASS"
            ' The screen's own validation passes with a start, an end and an outcome.
            Assert.True(CBool(Invoke(view, "ValidateData", audit)))
            Using boxes As New MessageBoxAnswers()
                Assert.True(host.Save())
                Assert.Empty(boxes.Texts)
            End Using
        End Using
        Dim saved = program.Server.GetVendor(vendor.ID).VendorList(0).VendorInvestigationList.Single(Function(i) i.ID = OngoingId) _
            .VendorInvestActivityList.Single(Function(a) a.ID = newAuditId)
        ' An audit is saved with activity type AUDT.
        Assert.Equal("AUDT", saved.ActivityTypeCd.Trim())
        Assert.Equal(Date.Today.AddDays(-2), saved.AuditStartDt.Value.Date)
    End Sub

    ''' <summary>
    ''' A food line added and left empty for another row keeps the save refused, with its messages.
    ''' </summary>
    <Fact>
    Public Sub AnEmptyFoodLineLeftForAnotherRowKeepsTheAuditFromBeingSaved()
        InEditedAudit(
            Sub(host, view)
                ' Add Food adds a new food line, which becomes current.
                Find(Of Button)(view, "btnAddFood").PerformClick()
                ' DoEvents lets the grid show the new line and its state.
                Application.DoEvents()
                Dim food As DataGridView = Find(Of DataGridView)(view, "grdFood")
                ' Moving the current cell to the first row leaves the new line empty behind.
                food.CurrentCell = food.Rows(0).Cells("colCategory")
                food.BeginEdit(False)
                food.EndEdit()
                ' The refused save shows one box, answered OK.
                Using boxes As New MessageBoxAnswers(DialogResult.OK)
                    Assert.False(host.Save())
                    ' The empty line's UPC/PLU message is among those shown.
                    Assert.Contains("UPC/PLU is required.", boxes.Texts.Single())
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' Add Row, greyed by the new food line's messages, hands the focus to the grid, so the next
    ''' keys act on the new line and not on the screen's other fields.
    ''' </summary>
    <Fact>
    Public Sub AddRowGreyedByItsNewLineLeavesTheKeysToTheGrid()
        InEditedAudit(
            Sub(host, view)
                ' Add Row is focused before its click, so the focus would stay on a button that
                ' becomes disabled.
                Dim add As Button = Find(Of Button)(view, "btnAddFood")
                add.Focus()
                add.PerformClick()
                Application.DoEvents()
                Assert.False(add.Enabled)
                ' The grid has the focus after Add Row is greyed.
                Assert.True(Find(Of DataGridView)(view, "grdFood").Focused)
            End Sub)
    End Sub

    <Fact>
    Public Sub AUpcPickedInTheAuditIsKeptWhenTheNextCellIsClicked()
        InEditedAudit(
            Sub(host, view)
                ' The food grid of the audit being edited.
                Dim food As DataGridView = Find(Of DataGridView)(view, "grdFood")
                food.CurrentCell = food.Rows(0).Cells("ColUPCPLU")
                food.BeginEdit(False)
                Dim storeBrandMilk As New Guid("33000000-0000-0000-0000-000000000002")
                ' The UPC picked through the cell's combo box editor.
                DirectCast(food.EditingControl, ComboBox).SelectedValue = storeBrandMilk
                ' The click in the next cell makes it current, so the keys typed next go to it.
                Dim quantity As Drawing.Rectangle = food.GetCellDisplayRectangle(food.Columns("grdBeginQuantity").Index, 0, False)
                ' A mouse down on the Begin Quantity cell of the same row ends the UPC edit.
                Invoke(food, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, quantity.X + 5, quantity.Y + 5, 0))
                ' The cell clicked becomes current.
                Assert.Equal("grdBeginQuantity", food.CurrentCell.OwningColumn.Name)
                ' The picked UPC was written to the food line and not lost with the editor.
                Assert.Equal(storeBrandMilk, DirectCast(food.Rows(0).DataBoundItem, cVendorInvestFood).DP_ID)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheInventoryAuditIsRefusedWhileTheFoodDataIsNotAvailable()
        ' While the food cache reports no data, the inventory audit refuses to load and opens with
        ' a read-only grid.
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            ' The module's work item (where its screens are built) holds the food cache not loaded.
            Dim investigation As Investigation = host.Open(Of Investigation)("nodeInvestigationDetails", "Investigations")
            Dim moduleWorkItem As WorkItem = DirectCast(GetField(investigation, "_presenter"), InvestigationPresenter).WorkItem
            ' The stub added to the module's work item replaces the cache service the screens look
            ' up there.
            moduleWorkItem.Services.Add(Of ICacheConfigService)(New FoodNotLoaded())
            Using boxes As New MessageBoxAnswers(DialogResult.OK)
                ' Opening the audit shows one box, answered OK, before the open returns.
                Dim view As InventoryAudit = host.Open(Of InventoryAudit)("nodeInventoryAudit", "Inventory Audit")
                Assert.Equal("Food data is still loading. Please try again in a moment.", boxes.Texts.Single())
                ' The food grid is read-only, so nothing can be entered.
                Assert.True(Find(Of DataGridView)(view, "grdFood").ReadOnly)
                ' The vendor binding source has no data source, so no vendor data was bound.
                Assert.Null(DirectCast(GetField(view, "bsVendor"), BindingSource).DataSource)
            End Using
        End Using
    End Sub

#Region " Helpers "

    ''' <summary>
    ''' Calls the presenter's Validate with the investigation in both argument positions; the
    ''' presenter sends the messages it finds to the topics.
    ''' </summary>
    Private Shared Function Validate(ByVal view As Investigation, ByVal investigation As cVendorInvestigation) As Boolean
        ' The presenter is a private field of the view, and Validate is called by name.
        Return CBool(Invoke(GetField(view, "_presenter"), "Validate", investigation, investigation))
    End Function

    ''' <summary>
    ''' Validates a buy through the presenter; the current object is the transaction when one is
    ''' given, otherwise the buy.
    ''' </summary>
    Private Shared Function ValidateBuy(ByVal presenter As ComplianceBuyPresenter, ByVal investigation As cVendorInvestigation, ByVal buy As cVendorInvestActivity, ByVal transaction As cVendorInvestFI) As Boolean
        Dim current As cWICBusinessObject = If(transaction Is Nothing, CType(buy, cWICBusinessObject), transaction)
        ' The two Nothing arguments leave the presenter's other optional objects empty.
        Return CBool(Invoke(presenter, "Validate", investigation, buy, Nothing, Nothing, transaction, current))
    End Function

    ''' <summary>
    ''' Reads vendor 10001's investigation as the server holds it, so saved values can be compared
    ''' with what the screen had.
    ''' </summary>
    Private Shared Function ServerInvestigation(ByVal program As ProgramFixture, ByVal id As Guid) As Global.TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestigation
        ' Single throws if the investigation is not on the server, which is what the methods that
        ' call this after a save rely on.
        Return program.Server.GetVendor(program.VendorId(10001)).VendorList(0).VendorInvestigationList.Single(Function(i) i.ID = id)
    End Function

    ''' <summary>
    ''' Vendor 10001's Inventory Audits in Edit: the action is given the host and the screen.
    ''' </summary>
    Private Shared Sub InEditedAudit(ByVal action As Action(Of ScreenHost, InventoryAudit))
        ' A fresh program for each call, so the audits start from the seed.
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(program.VendorId(10001))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 750))
            Dim view As InventoryAudit = host.Open(Of InventoryAudit)("nodeInventoryAudit", "Inventory Audit")
            ' Edit through the navigator's handler, so the audit screen's grids accept changes.
            Invoke(GetNavigator(view), "OnEditClick", Nothing, EventArgs.Empty)
            ' The host is still open while the action runs and is disposed after it.
            action(host, view)
        End Using
    End Sub

    ''' <summary>
    ''' NavigatorControl can be a field or a property, so it is found through GetMember.
    ''' </summary>
    Private Shared Function GetNavigator(ByVal view As Control) As NavigatorUserControl
        Return DirectCast(GetMember(view, "NavigatorControl"), NavigatorUserControl)
    End Function

    ''' <summary>
    ''' Clicks the navigator's tool strip button with this text; Single throws if no button, or more
    ''' than one, has it.
    ''' </summary>
    Private Shared Sub NavigatorClick(ByVal navigator As NavigatorUserControl, ByVal text As String)
        navigator.baseNavigator.Items.OfType(Of ToolStripButton)().Single(Function(b) b.Text = text).PerformClick()
    End Sub

    ''' <summary>
    ''' Searches the control's children at every depth; Single throws when the name is missing or
    ''' found twice, and DirectCast when the type is wrong.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal view As Control, ByVal name As String) As T
        Return DirectCast(view.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>
    ''' Same lookup as GetMember; the name only says a field is expected.
    ''' </summary>
    Private Shared Function GetField(ByVal target As Object, ByVal name As String) As Object
        Return GetMember(target, name)
    End Function

    ''' <summary>
    ''' A field or a property of any access level, found on the object's type or on any base type.
    ''' </summary>
    Private Shared Function GetMember(ByVal target As Object, ByVal name As String) As Object
        ' DeclaredOnly with the walk below means each level is searched on its own; a type's
        ' private members are not returned through a derived type, so the base types must be
        ' searched one by one.
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly
        Dim type As Type = target.GetType()
        While type IsNot Nothing
            Dim field As FieldInfo = type.GetField(name, flags)
            ' A field wins over a property of the same name on the same level.
            If field IsNot Nothing Then Return field.GetValue(target)
            Dim member As PropertyInfo = type.GetProperty(name, flags)
            If member IsNot Nothing Then Return member.GetValue(target, Nothing)
            type = type.BaseType
        End While
        ' The runtime type's name is given, so the missing member is reported against the object
        ' actually passed.
        Throw New MissingMemberException(target.GetType().Name, name)
    End Function

    ''' <summary>
    ''' Calls a member of the view or presenter as the screen does (handlers and Friend members).
    ''' </summary>
    Private Shared Function Invoke(ByVal target As Object, ByVal name As String, ByVal ParamArray args As Object()) As Object
        ' Methods of the runtime type are found at any access level, but private methods of its
        ' base types are not returned.
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        ' The first method with this name and argument count is taken; overloads with the same
        ' count are told apart only by that order.
        Dim method As MethodInfo = target.GetType().GetMethods(flags).First(Function(m) m.Name = name AndAlso m.GetParameters().Length = args.Length)
        ' An exception thrown inside the method reaches the caller wrapped in a
        ' TargetInvocationException.
        Dim result As Object = method.Invoke(target, args)
        ' Messages posted by the call, such as focus changes and deferred updates, are handled
        ' before the result is returned.
        Application.DoEvents()
        Return result
    End Function

    ''' <summary>
    ''' Finds the path of the file of the last request for this report and returns its content.
    ''' </summary>
    Private Shared Function ReportRequested(ByVal topics As ScreenTopics, ByVal report As Integer) As String
        Dim prefix As String = String.Format("Report {0} requested: ", report)
        ' The status text is the prefix followed by the file path; Last throws if this report was
        ' never requested.
        Dim status As String = topics.Status.Last(Function(s) s.StartsWith(prefix))
        Return File.ReadAllText(status.Substring(prefix.Length))
    End Function

    ''' <summary>
    ''' What the screens send to the shell: message texts and status texts.
    ''' </summary>
    Public Class ScreenTopics

        ''' <summary>
        ''' Each message's public text from every ShowMessages topic, in the order received.
        ''' </summary>
        Public ReadOnly Texts As New List(Of String)
        ''' <summary>
        ''' Every StatusUpdate text in the order received.
        ''' </summary>
        Public ReadOnly Status As New List(Of String)

        ''' <summary>
        ''' Adding the object to the root work item registers its EventSubscription methods with the
        ''' event broker.
        ''' </summary>
        Public Shared Function Listen(ByVal program As ProgramFixture) As ScreenTopics
            Dim topics As New ScreenTopics()
            program.Root.Items.Add(topics)
            Return topics
        End Function

        <EventSubscription("ShowMessages")> _
        Public Sub OnShowMessages(ByVal sender As Object, ByVal e As EventArgs(Of ClientList(Of cErrorMessage)))
            ' A ShowMessages without data is ignored; each message of the list adds its public
            ' text.
            If e.Data IsNot Nothing Then Texts.AddRange(e.Data.Select(Function(m) m.PublicErrorDc))
        End Sub

        <EventSubscription("StatusUpdate")> _
        Public Sub OnStatusUpdate(ByVal sender As Object, ByVal e As EventArgs(Of String))
            ' Status texts are kept whole; ReportRequested parses them.
            Status.Add(e.Data)
        End Sub

    End Class

    ''' <summary>
    ''' Runs the action once on the popup of type TView shown modally while it is in use (as the
    ''' user would work in it); Done tells whether it was shown.
    ''' </summary>
    Private Class WhileShown(Of TView As Control)
        Implements IDisposable

        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread, also inside a modal dialog's message loop,
        ''' so it can act while the call that showed the popup is still blocked.
        ''' </summary>
        Private ReadOnly _timer As New Timer()
        Private ReadOnly _action As Action(Of TView)
        ''' <summary>
        ''' Public so the caller can check after the modal call whether the popup was ever found.
        ''' </summary>
        Public Done As Boolean

        Public Sub New(ByVal action As Action(Of TView))
            _action = action
            ' Checked every 100 ms until the popup is shown.
            _timer.Interval = 100
            AddHandler _timer.Tick, AddressOf OnTick
            _timer.Start()
        End Sub

        Private Sub OnTick(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Done is set before the action runs, so a tick raised inside the action's own message
            ' handling does not run it again.
            If Done Then Return
            ' The open forms are copied first, because the action can close a form and change the
            ' collection being walked.
            For Each window As Form In Application.OpenForms.Cast(Of Form)().ToList()
                ' Only the form's direct controls are searched, so the popup must be placed
                ' straight on its window.
                Dim popup As TView = window.Controls.OfType(Of TView)().FirstOrDefault()
                ' A popup that exists but is not yet visible is skipped until a later tick.
                If popup IsNot Nothing AndAlso popup.Visible Then
                    Done = True
                    ' Stopped before the action, which may pump messages and would otherwise let
                    ' further ticks come in.
                    _timer.Stop()
                    _action(popup)
                    Return
                End If
            Next
        End Sub

        ''' <summary>
        ''' Stops the timer whether or not the popup was found, so it does not tick after its method
        ''' has ended.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Stop()
            _timer.Dispose()
        End Sub

    End Class

    ''' <summary>
    ''' The cache of the food data before it has loaded.
    ''' </summary>
    Private Class FoodNotLoaded
        Implements ICacheConfigService

        ''' <summary>
        ''' Reports every table as unavailable, whatever the table asked for.
        ''' </summary>
        Public Function IsDataAvailable(ByVal table As eCacheConfigTable) As Boolean Implements ICacheConfigService.IsDataAvailable
            Return False
        End Function

        ''' <summary>
        ''' Does nothing, as there is no owner to update.
        ''' </summary>
        Public Sub UpdateOwner() Implements ICacheConfigService.UpdateOwner
        End Sub

    End Class

#End Region

End Class
