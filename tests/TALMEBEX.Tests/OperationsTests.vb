Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VendorOperations
Imports TALMEBEX.VMViewModule

''' <summary>
''' The vendor operations screen as the shell opens it from its node, on a vendor loaded as the
''' search loads it, driven through its navigator and controls on the server's seed data.
''' </summary>
Public Class OperationsTests

    ''' <summary>
    ''' Seed vendor whose owner and chain both have bank data on file, as the ACH test shows with
    ''' account numbers 5500000001 and 4400177301.
    ''' </summary>
    Private Shared ReadOnly FreshWay101 As New Guid("82000000-0000-0000-0000-000000000001")
    ''' <summary>
    ''' Seed vendor whose owner has no bank data on file and which belongs to no chain, so choosing
    ''' either of those ACH sources must fail validation.
    ''' </summary>
    Private Shared ReadOnly SunriseGrocery As New Guid("82000000-0000-0000-0000-000000000004")

    <Fact>
    Public Sub OperationsAreBrowsedNewestFirstAndARecordAddedFromTheCurrentOneIsSavedAndDeleted()
        Dim program As New ProgramFixture()
        ' Listening starts before the screen opens, so the messages published on Add are caught.
        Dim topics As ShellTopics = ShellTopics.Listen(program)
        ' The screen shows whichever vendor the data service loaded last, so the vendor is loaded
        ' before the node is opened.
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800))
            Dim view As Operations = host.Open(Of Operations)("nodeOperations", "Operations")

            ' The current record is the newest one, shown in full; being past, it is read-only.
            Assert.Equal(Date.Today.AddDays(-200), view.CurrentOperation.RecordedDt.Date)
            ' Codes are fixed-width and padded with spaces, so the expected value keeps its
            ' trailing blanks; a trimmed "C" would not match.
            Assert.Equal("C   ", Find(Of WICComboBox)(view, "cboACHDataToUse").SelectedValue)
            Assert.Equal("DE", Find(Of WICComboBox)(view, "cboBusinessState").SelectedValue)
            ' With the ACH source "C   " the account box shows the chain's account, the same
            ' number the ACH test reads back after choosing the chain.
            Assert.Equal("4400177301", Find(Of TextBox)(view, "txtAccountNumber").Text)
            ' The current record is dated 200 days back, so both Edit and Delete stay off.
            Assert.False(view.NavigatorControl.NavigatorEditIsEnabled)
            Assert.False(view.NavigatorControl.NavigatorDeleteIsEnabled)

            ' Add copies the current record; what it does not copy is asked for.
            NavigatorClick(view, "Add")
            ' Add replaces the current record with the new copy, so this reference is the unsaved
            ' record, not the one shown before.
            Dim added As cVendorOperations = view.CurrentOperation
            Assert.True(added.isNew)
            Assert.Equal(Date.Today, added.RecordedDt.Date)
            ' The business year start is carried over from the copied record, 230 days back, while
            ' the effective date becomes today.
            Assert.Equal(Date.Today.AddDays(-230), added.BusinessYearStartDt.Value.Date)
            ' Both messages arrive at once, in this order, as soon as Add runs; the arrays are
            ' compared position by position.
            Assert.Equal(New String() {"Food Delivery Method is required.", "Retail Category is required."}, Texts(topics))

            Enter(Find(Of WICComboBox)(view, "cboFoodDelivery"), "EBT ")
            Enter(Find(Of WICComboBox)(view, "cboRetailCategory"), "SMGR")
            Enter(Find(Of ToggleCheckBox)(view, "chk24Hours"), True)
            ' Each ShowMessages publication replaces the list, so an empty list means the last
            ' check after these entries found nothing wrong.
            Assert.Empty(topics.Messages)
            Assert.True(added.AllDayIn)
            ' Ticking 24 hours leaves the day's begin time unset rather than filling it in.
            Assert.False(added.SundayBeginTime.HasValue)

            Assert.True(Save(program))
            ' The server is read directly, so this is what the save stored, not what the client
            ' holds.
            Dim stored = program.Server.GetVendor(FreshWay101).VendorList(0).VendorOperationsList
            ' Three is the two seed records plus the new one; after the delete below the count
            ' drops back to two.
            Assert.Equal(3, stored.Length)
            ' The stored list is newest first, so index 0 is today's record.
            Assert.Equal(Date.Today, stored(0).RecordedDt.Date)
            ' Trimmed because stored codes keep their padding to four characters.
            Assert.Equal("SMGR", stored(0).RetailCategoryCd.Trim())
            ' The license number was never entered by the test; it comes from the record Add
            ' copied.
            Assert.Equal("BL-1000101", stored(0).LicenseNr)
            Assert.True(stored(0).AllDayIn)

            ' The saved record stays current and, dated today, may still be edited or deleted.
            Assert.Equal(added.ID, view.CurrentOperation.ID)
            ' A record dated today may still be deleted, unlike the past one it was copied from.
            Assert.True(view.NavigatorControl.NavigatorDeleteIsEnabled)
            ' Yes answers the delete confirmation; the texts of every box shown are collected for
            ' the check below.
            Using boxes As New MessageBoxAnswers(DialogResult.Yes)
                NavigatorClick(view, "Delete")
                Assert.Equal("Are you sure you want to delete this Vendor Operations record?", boxes.Texts.Single())
            End Using
            ' With the new record gone, the record dated 200 days back is current again and is
            ' locked once more.
            Assert.Equal(Date.Today.AddDays(-200), view.CurrentOperation.RecordedDt.Date)
            Assert.False(view.NavigatorControl.NavigatorDeleteIsEnabled)
            ' The delete only reaches the server with a second save.
            Assert.True(Save(program))
            Assert.Equal(2, program.Server.GetVendor(FreshWay101).VendorList(0).VendorOperationsList.Length)
        End Using
    End Sub

    <Fact>
    Public Sub EachRuleOfTheOperationsShowsItsMessageAndStopsTheSave()
        Dim program As New ProgramFixture()
        Dim topics As ShellTopics = ShellTopics.Listen(program)
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800))
            Dim view As Operations = host.Open(Of Operations)("nodeOperations", "Operations")
            NavigatorClick(view, "Add")
            Dim op As cVendorOperations = view.CurrentOperation
            ' After Add, index 0 of the vendor's list is still the record dated 200 days back,
            ' which the first mend below restores.
            Dim older As cVendorOperations = view.CurrentVendor.cVendorOperationsList(0)
            ' The two fields Add leaves empty are filled so that the record starts valid and each
            ' rule below is the only one broken.
            op.FoodDeliveryMethodCd = "EBT "
            op.RetailCategoryCd = "SUPR"
            Dim presenter As OperationsPresenter = PresenterOf(view)
            ' Each AssertRule depends on this clean start, because it expects exactly one message.
            Assert.True(presenter.Validate())

            ' The screen's own rules.
            AssertRule(program, presenter, topics, "Another operations record already has this Effective Date.", _
                       Sub() older.RecordedDt = Date.Now, Sub() older.RecordedDt = Date.Today.AddDays(-200))
            ' Yesterday breaks the rule; the mend uses Date.Now so the date is today again.
            AssertRule(program, presenter, topics, "Effective Date must be on or after today.", _
                       Sub() op.RecordedDt = Date.Now.AddDays(-1), Sub() op.RecordedDt = Date.Now)
            ' The mend restores the record's own ID, which passes because it is already this
            ' vendor's.
            AssertRule(program, presenter, topics, "This Food Stamp ID is already used by another vendor.", _
                       Sub() op.FoodStampID = "1000102", Sub() op.FoodStampID = "1000101")
            ' FreshWay Market #101 is not marked as a farmer, so the farmer store type code is
            ' refused while the grocery code is accepted.
            AssertRule(program, presenter, topics, "The farmer store type needs FreshWay Market #101 to be marked as a farmer.", _
                       Sub() op.TipStoreTypeCd = "F   ", Sub() op.TipStoreTypeCd = "GROC")
            ' A value of a single blank counts as missing, like Nothing on the next rule.
            AssertRule(program, presenter, topics, "Food Delivery Method is required.", _
                       Sub() op.FoodDeliveryMethodCd = " ", Sub() op.FoodDeliveryMethodCd = "EBT ")
            AssertRule(program, presenter, topics, "Retail Category is required.", _
                       Sub() op.RetailCategoryCd = Nothing, Sub() op.RetailCategoryCd = "SUPR")
            ' Each mend leaves its change in place: Online Vendor stays ticked with the cashier
            ' option for the rules that follow.
            AssertRule(program, presenter, topics, "Online Ordering Options is required.", _
                       Sub() op.OnlineVendorIn = True, Sub() op.OOOCashierIn = True)
            ' Ticking the internet option on top of the cashier option asks for a contractor;
            ' naming one mends the record.
            AssertRule(program, presenter, topics, "Contractor Name is required.", _
                       Sub() op.OOOInternetIn = True, Sub() op.ContractorNm = "Acme Delivery")

            ' The record's rules.
            AssertRule(program, presenter, topics, "TIP Vendor Type is required.", _
                       Sub() op.TipStoreTypeCd = Nothing, Sub() op.TipStoreTypeCd = "GROC")
            ' Five characters break the seven-character rule; the mend restores the
            ' seven-character ID.
            AssertRule(program, presenter, topics, "Food Stamp ID must be 7 characters.", _
                       Sub() op.FoodStampID = "10001", Sub() op.FoodStampID = "1000101")
            ' A day before the start breaks the rule; a year after it passes.
            AssertRule(program, presenter, topics, "Business year end date cannot be before Business year start date.", _
                       Sub() op.BusinessYearEndDt = op.BusinessYearStartDt.Value.AddDays(-1), Sub() op.BusinessYearEndDt = op.BusinessYearStartDt.Value.AddYears(1))
            ' This relies on the new record carrying a Sunday begin time copied from the older
            ' record; breaking and mending both offset from it.
            AssertRule(program, presenter, topics, "Sunday End Time cannot be before Sunday Begin Time.", _
                       Sub() op.SundayEndTime = op.SundayBeginTime.Value.AddHours(-1), Sub() op.SundayEndTime = op.SundayBeginTime.Value.AddHours(12))
            ' Eight digits fail the length rule before the check digit is ever examined.
            AssertRule(program, presenter, topics, "The Routing Number length must be 9 digits.", _
                       Sub() UseOwnBank(op, "03110009"), Sub() UseOwnBank(op, "031100092"))
            ' With the ABA weights 3, 7, 1 the first eight digits 0,3,1,1,0,0,0,9 sum to
            ' 0+21+1+3+0+0+0+63 = 88, so the check digit must be (10 − 8) mod 10 = 2, not 3.
            AssertRule(program, presenter, topics, "Routing number 031100093 is not valid; the check digit should be 2.", _
                       Sub() UseOwnBank(op, "031100093"), Sub() UseOwnBank(op, "031100092"))
        End Using
    End Sub

    <Fact>
    Public Sub AchDataOfTheOwnerOrTheChainIsShownAndTakenOnlyWhenTheirBankDataIsOnFile()
        Dim program As New ProgramFixture()
        Dim topics As ShellTopics = ShellTopics.Listen(program)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800))
            program.DataService.GetVendor(FreshWay101)
            ' The new record gets its two required fields, so only the ACH choice can make
            ' validation fail.
            Dim view As Operations = AddCompleteRecord(host)
            Dim presenter As OperationsPresenter = PresenterOf(view)
            Dim account As TextBox = Find(Of TextBox)(view, "txtAccountNumber")

            ' "O   " takes the owner's account, and the box is locked because the value is not the
            ' vendor's own.
            ChooseAchData(view, "O   ")
            Assert.Equal("5500000001", account.Text)
            Assert.False(account.Enabled)
            Assert.True(presenter.Validate())
            ChooseAchData(view, "C   ")
            Assert.Equal("4400177301", account.Text)
            Assert.True(presenter.Validate())
            ' "V   " means the vendor's own bank data, so the account box becomes editable.
            ChooseAchData(view, "V   ")
            Assert.True(account.Enabled)

            ' The owner of this vendor has no bank data on file, and it belongs to no chain.
            program.DataService.GetVendor(SunriseGrocery)
            ' The screen is opened again so that it shows the newly loaded vendor, with a fresh
            ' complete record added.
            view = AddCompleteRecord(host)
            presenter = PresenterOf(view)
            ChooseAchData(view, "O   ")
            ' Validation fails with exactly one message, naming the source whose bank data is
            ' missing.
            Assert.False(presenter.Validate())
            Assert.Equal("The Owner's bank information is not on file.", Texts(topics).Single())
            ChooseAchData(view, "C   ")
            Assert.False(presenter.Validate())
            Assert.Equal("The Chain's bank information is not on file.", Texts(topics).Single())
        End Using
    End Sub

    <Fact>
    Public Sub LeavingTheScreenAfterSavingANewRecordWithAClosedDayAsksNothing()
        Dim program As New ProgramFixture()
        ' The fixture maps the number to a seed vendor's id; this vendor has a closed day that can
        ' be saved without prompts.
        program.DataService.GetVendor(program.VendorId(10003))
        Using host As New ScreenHost(program, Nothing, New Drawing.Size(1100, 800))
            Dim view As Operations = AddCompleteRecord(host)
            ' Unticking Sunday makes the new record carry a closed day.
            Enter(Find(Of ToggleCheckBox)(view, "chkSunday"), False)
            Assert.True(Save(program))
            ' The closed day survives the save on the record the screen still shows.
            Assert.False(view.CurrentOperation.SundayIn)
            ' This host makes each node a unit of work of its own: leaving it asks about changes not saved.
            Using boxes As New MessageBoxAnswers(DialogResult.No)
                ' Opening another node leaves Operations; with nothing unsaved, no prompt should
                ' appear, and No would be the answer if one did.
                host.Open(Of Form)("nodeVendorDemographics", "Demographics")
                Assert.Empty(boxes.Texts)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AControlLeftAfterItsNewRecordWasDeletedLeavesTheRecordShownAsItWas()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(program.VendorId(10003))
        Using host As New ScreenHost(program, Nothing, New Drawing.Size(1100, 800))
            Dim view As Operations = AddCompleteRecord(host)
            ' Choosing "V   " enables the vendor's own bank fields, including the account type
            ' box.
            ChooseAchData(view, "V   ")
            Dim accountType As WICComboBox = Find(Of WICComboBox)(view, "cboAccountType")
            ' The account type box takes focus and gets a value, so it is the control that will be
            ' left after the delete.
            accountType.Focus()
            accountType.SelectedIndex = accountType.Items.Count - 1
            Application.DoEvents()
            ' Yes confirms deletion of the unsaved new record.
            Using boxes As New MessageBoxAnswers(DialogResult.Yes)
                NavigatorClick(view, "Delete")
            End Using
            ' The record shown now takes its bank data from its owner; leaving the account type box
            ' must not write the owner's type into the record itself.
            Dim shown As cVendorOperations = view.CurrentOperation
            ' After the delete the screen shows a saved record, whose bank data comes from its
            ' owner.
            Assert.False(shown.isNew)
            ' Moving focus away makes the account type box finish its edit against whatever record
            ' is now shown.
            Find(Of TextBox)(view, "txtEBTLanes").Focus()
            Application.DoEvents()
            ' The record's own account type stays blank; the owner's type is only displayed.
            Assert.True(String.IsNullOrWhiteSpace(shown.ACHAcctTypeCd))
        End Using
    End Sub

    <Fact>
    Public Sub DeletingAnUnsavedRecordThatShowsMessagesLeavesTheRecordShownFreeToLeaveAndAddTo()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800))
            Dim view As Operations = host.Open(Of Operations)("nodeOperations", "Operations")
            NavigatorClick(view, "Add")
            ' While a new record is unsaved, moving to other records is blocked.
            Assert.False(view.NavigatorControl.EnableNavigation)
            Using boxes As New MessageBoxAnswers(DialogResult.Yes)
                NavigatorClick(view, "Delete")
            End Using
            ' Deleting the unsaved record brings back a saved one.
            Assert.False(view.CurrentOperation.isNew)
            Assert.True(view.NavigatorControl.EnableNavigation)
            ' Add is offered again, so a new record can be started right after the delete.
            Assert.True(view.NavigatorControl.baseNavigator.Items.OfType(Of ToolStripButton)().Single(Function(b) b.Text = "Add").Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' The screen clears the online order options when Online Vendor is unticked, reading the box's
    ''' new value in the record; ticking it keeps an option ticked before.
    ''' </summary>
    <Fact>
    Public Sub TickingOnlineVendorKeepsAnOrderOptionAndUntickingItClearsThem()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(program.VendorId(10002))
        Using host As New ScreenHost(program, Nothing, New Drawing.Size(1100, 800))
            Dim view As Operations = AddCompleteRecord(host)
            ' An order option is ticked first so there is something for the Online Vendor box to
            ' keep or clear.
            Enter(Find(Of ToggleCheckBox)(view, "chkCashier"), True)
            ' A click on the box sets its CheckState.
            Dim online As ToggleCheckBox = Find(Of ToggleCheckBox)(view, "chkOnline")
            online.CheckState = CheckState.Checked
            ' Ticking Online Vendor keeps the cashier option as it was.
            Assert.Equal(True, view.CurrentOperation.OOOCashierIn)
            online.CheckState = CheckState.Unchecked
            ' Unticking clears the option to Nothing rather than False.
            Assert.Null(view.CurrentOperation.OOOCashierIn)
        End Using
    End Sub

    <Fact>
    Public Sub TickingTwentyFourHoursStoresEveryDayTicked()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(program.VendorId(10002))
        Using host As New ScreenHost(program, Nothing, New Drawing.Size(1100, 800))
            Dim view As Operations = AddCompleteRecord(host)
            ' Clicks set the boxes' CheckState; the screen then sets each day's Checked.
            Find(Of ToggleCheckBox)(view, "chkMonday").CheckState = CheckState.Unchecked
            Find(Of ToggleCheckBox)(view, "chk24Hours").CheckState = CheckState.Checked
            Dim added As cVendorOperations = view.CurrentOperation
            ' The days are listed Sunday through Saturday and must all be ticked.
            Assert.Equal(Enumerable.Repeat(True, 7), {added.SundayIn, added.MondayIn, added.TuesdayIn, added.WednesdayIn, added.ThursdayIn, added.FridayIn, added.SaturdayIn})
            ' The week written by ticking 24 hours must pass validation and save.
            Assert.True(Save(program))
        End Using
    End Sub

    <Fact>
    Public Sub UntickingTwentyFourHoursClearsTheWeekAndSavesWithEveryDayOff()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, Nothing, New Drawing.Size(1100, 800))
            Dim view As Operations = AddCompleteRecord(host)
            Dim allDay As ToggleCheckBox = Find(Of ToggleCheckBox)(view, "chk24Hours")
            ' Ticking and then unticking 24 hours goes through both handlers, and the second one
            ' clears every day.
            allDay.CheckState = CheckState.Checked
            allDay.CheckState = CheckState.Unchecked
            Dim added As cVendorOperations = view.CurrentOperation
            Assert.Equal(Enumerable.Repeat(False, 7), {added.SundayIn, added.MondayIn, added.TuesdayIn, added.WednesdayIn, added.ThursdayIn, added.FridayIn, added.SaturdayIn})
            ' OK answers any message box the save shows for a week with every day off; its text is
            ' not checked.
            Using boxes As New MessageBoxAnswers(DialogResult.OK)
                Assert.True(Save(program))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SameEachDayStaysTickedAndCopiesSundaysHoursToEveryDay()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, Nothing, New Drawing.Size(1100, 800))
            Dim view As Operations = AddCompleteRecord(host)
            Dim sameEachDay As ToggleCheckBox = Find(Of ToggleCheckBox)(view, "chkSameEachDay")
            ' Only the CheckState is set, as a click would set it.
            sameEachDay.CheckState = CheckState.Checked
            Dim added As cVendorOperations = view.CurrentOperation
            ' The box stays ticked after the screen copies the hours.
            Assert.True(sameEachDay.Checked)
            ' Saturday's begin hour of 8 comes from Sunday's hours.
            Assert.Equal(8, added.SaturdayBeginTime.Value.Hour)
            Assert.Equal(added.SundayEndTime.Value, added.MondayEndTime.Value)
            Assert.True(Save(program))
        End Using
    End Sub

#Region " Helpers "

    ''' <summary>
    ''' Opens the screen on the loaded vendor and adds a record with the fields Add leaves empty.
    ''' </summary>
    Private Shared Function AddCompleteRecord(ByVal host As ScreenHost) As Operations
        ' Every caller gets the screen's view with a new record already valid on its required
        ' fields.
        Dim view As Operations = host.Open(Of Operations)("nodeOperations", "Operations")
        NavigatorClick(view, "Add")
        Enter(Find(Of WICComboBox)(view, "cboFoodDelivery"), "EBT ")
        Enter(Find(Of WICComboBox)(view, "cboRetailCategory"), "SUPR")
        Return view
    End Function

    ''' <summary>
    ''' Breaks the record, checks that validation shows the rule's message alone and that the save
    ''' is refused with it, then mends the record again.
    ''' </summary>
    Private Shared Sub AssertRule(ByVal program As ProgramFixture, ByVal presenter As OperationsPresenter, ByVal topics As ShellTopics, _
                                  ByVal message As String, ByVal break As Action, ByVal mend As Action)
        ' The break must leave exactly one rule failing, because Single below throws on any other
        ' count.
        break()
        Assert.False(presenter.Validate())
        Assert.Equal(message, Texts(topics).Single())
        ' The save must be refused and show a box; Contains allows that box to wrap the rule's
        ' text in more words.
        Using boxes As New MessageBoxAnswers(DialogResult.OK)
            Assert.False(Save(program))
            Assert.Contains(message, boxes.Texts.Single())
        End Using
        ' The mend must make the record valid again so the next rule starts from a clean record.
        mend()
        Assert.True(presenter.Validate())
    End Sub

    ''' <summary>
    ''' Every own-bank field is filled, so the routing number is the only thing a rule can object
    ''' to.
    ''' </summary>
    Private Shared Sub UseOwnBank(ByVal op As cVendorOperations, ByVal routingNumber As String)
        op.ACHDataCd = "V   "
        op.ACHBankName = "First State Bank"
        op.ACHAccountNumber = "1010101010"
        op.ACHAcctTypeCd = "C   "
        op.ACHRoutingNumber = routingNumber
    End Sub

    ''' <summary>
    ''' The user picks the ACH data source in its list.
    ''' </summary>
    Private Shared Sub ChooseAchData(ByVal view As Operations, ByVal code As String)
        Dim combo As WICComboBox = Find(Of WICComboBox)(view, "cboACHDataToUse")
        ' Focus goes to the box first, as it would when a user picks from the list; DoEvents then
        ' runs what the change queued before the caller reads the screen.
        combo.Focus()
        combo.SelectedValue = code
        Application.DoEvents()
    End Sub

    Private Shared Function PresenterOf(ByVal view As Operations) As OperationsPresenter
        ' GetField returns Nothing if the private field is renamed, and GetValue then fails with a
        ' NullReferenceException.
        Return DirectCast(GetType(Operations).GetField("_presenter", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(view), OperationsPresenter)
    End Function

    Private Shared Function Find(Of T As Control)(ByVal view As Control, ByVal name As String) As T
        ' The search covers every nested control; Single fails on a missing or duplicated name,
        ' and the cast fails if the control is of another type.
        Return DirectCast(view.Controls.Find(name, True).Single(), T)
    End Function

    Private Shared Sub NavigatorClick(ByVal view As Operations, ByVal text As String)
        ' The button is found by its caption, and pending messages are processed so the click's
        ' effects are visible on return.
        view.NavigatorControl.baseNavigator.Items.OfType(Of ToolStripButton)().Single(Function(b) b.Text = text).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sets the control's value and leaves it, so its binding writes the value to the record.
    ''' </summary>
    Private Shared Sub Enter(ByVal control As Control, ByVal value As Object)
        ' Any control other than a ToggleCheckBox must be a ComboBox; any other control would fail
        ' the cast.
        If TypeOf control Is ToggleCheckBox Then
            DirectCast(control, ToggleCheckBox).Checked = CBool(value)
        Else
            DirectCast(control, ComboBox).SelectedValue = value
        End If
        ' WriteValue pushes the value to the record at once instead of waiting for focus to leave
        ' the control.
        For Each binding As Binding In control.DataBindings
            binding.WriteValue()
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The shell's Save; True when the screen saved.
    ''' </summary>
    Private Shared Function Save(ByVal program As ProgramFixture) As Boolean
        ' Data starts False and stays False unless a save handler sets it, so an unanswered or
        ' refused save reads as False.
        Dim e As New EventArgs(Of Boolean)(False)
        ' The topic is fired from the root work item in global scope, so the screen's subscriber
        ' gets it wherever it sits.
        program.Root.EventTopics("Save").Fire(Nothing, e, program.Root, PublicationScope.Global)
        Application.DoEvents()
        Return e.Data
    End Function

    Private Shared Function Texts(ByVal topics As ShellTopics) As String()
        ' Only each message's public text is kept, in the order the screen sent them.
        Return topics.Messages.Select(Function(m) m.PublicErrorDc).ToArray()
    End Function

    ''' <summary>
    ''' The messages the screen sends to the shell's message list.
    ''' </summary>
    Public Class ShellTopics

        ''' <summary>
        ''' The list starts empty and is replaced, not appended to, on each publication, so it
        ''' always holds the latest batch.
        ''' </summary>
        Public Messages As New ClientList(Of cErrorMessage)

        Public Shared Function Listen(ByVal program As ProgramFixture) As ShellTopics
            Dim topics As New ShellTopics()
            ' Adding the object to the root's items lets the event broker connect its ShowMessages
            ' subscription.
            program.Root.Items.Add(topics)
            Return topics
        End Function

        <EventSubscription("ShowMessages")> _
        Public Sub OnShowMessages(ByVal sender As Object, ByVal e As EventArgs(Of ClientList(Of cErrorMessage)))
            ' The incoming list replaces the old one, so a check that finds nothing empties the
            ' messages.
            Messages = e.Data
        End Sub

    End Class

#End Region

End Class
