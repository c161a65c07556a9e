Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.Oversight
Imports TALMEBEX.VMViewModule

''' <summary>
''' The vendor oversight screens (collections, risks, feedback, routine monitoring) as the shell
''' opens them from their nodes, on vendor 10001 loaded as the search loads it, driven through their
''' navigators, buttons and grids on the server's seed data.
''' </summary>
Public Class OversightTests

    Private Shared ReadOnly FreshWay101 As New Guid("82000000-0000-0000-0000-000000000001")
    Private Shared ReadOnly OngoingInvestigation As New Guid("82800000-0000-0000-0000-000000000001")
    Private Shared ReadOnly ClosedInvestigation As New Guid("82800000-0000-0000-0000-000000000002")
    Private Shared ReadOnly Overcharging As New Guid("70000000-0000-0000-0000-000000000001")
    Private Shared ReadOnly RepeatedComplaints As New Guid("71000000-0000-0000-0000-000000000003")
    Private Shared ReadOnly D4OfCard2 As New Guid("82a10000-0000-0000-0000-000000000002")

#Region "Jobs"

    ''' <summary>
    ''' Follows one collection entry through its whole life. Add raises all three required-field
    ''' messages at once, and filling the three controls clears them. Save stores the entry on the
    ''' server, Edit changes its amount, and Delete confirmed with Yes leaves the two seed entries
    ''' again.
    ''' </summary>
    <Fact>
    Public Sub CollectionEntriesAreAddedEditedAndDeletedAndSavedWithTheVendor()
        ' Each test builds its own ProgramFixture and loads the vendor itself, so no test relies
        ' on state left by another test running in the same class.
        Dim program As New ProgramFixture()
        ' The listener is added before the screen opens, so every ShowMessages publication from
        ' then on is caught. Each publication replaces Messages, so the texts checked are always
        ' the latest list, not a running total.
        Dim topics As ShellTopics = ShellTopics.Listen(program)
        ' Loads the vendor into the client data service before the host opens. The screen opened
        ' next reads the vendor from there.
        program.DataService.GetVendor(FreshWay101)
        ' The screens opened through the host live inside this Using block and go away with it at
        ' End Using.
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            ' Opens the screen as the shell does from its navigation node, found by node name and
            ' caption.
            Dim view As Collections = host.Open(Of Collections)("nodeCollections", "Collections")
            Dim entries As BindingSource = view.NavigatorControl.BindingSource
            ' The seed vendor has two collection entries. This count is the baseline that the
            ' final delete must return to.
            Assert.Equal(2, entries.Count)

            ' NavigatorClick presses the toolbar button with this text and pumps messages. When it
            ' returns, the new record is current and has already been validated once.
            NavigatorClick(view, "Add")
            Assert.True(DirectCast(entries.Current, cVendor798IncomeTracking).isNew)
            ' Texts turns the last published list into its texts, in order. A blank new entry
            ' fails exactly these three checks, in this order.
            Assert.Equal(New String() {"798 Line is required.", "Description is required.", "Amount is required."}, Texts(topics))
            ' The code is selected by value, with its trailing space. The stored code is compared
            ' after Trim, so padding does not affect the check.
            Enter(Find(Of WICComboBox)(view, "cbo798Line"), "L21 ")
            Enter(Find(Of TextBox)(view, "txtDescription"), "Recovered overcharge")
            Enter(Find(Of TextBox)(view, "txtAmount"), "125.50")
            ' With all three fields set, the latest published list is empty, which means every
            ' required check now passes.
            Assert.Empty(topics.Messages)
            ' Save returns True only when a handler of the shell's Save topic reported success.
            Assert.True(Save(program))
            ' The entry is read back from the server, not from the client copy, so this proves the
            ' save reached storage. Single also fails if the entry was stored twice.
            Dim stored = StoredVendor(program).Vendor798IncomeTrackingList.Single(Function(c) c.Description = "Recovered overcharge")
            Assert.Equal(125.5D, stored.Amount)
            Assert.Equal("L21", stored.LineCd.Trim())

            ' The saved entry stays current; it is edited and then deleted.
            Assert.Equal(stored.ID, DirectCast(entries.Current, cVendor798IncomeTracking).ID)
            ' Edit puts the saved entry, which is still current, back into editing before its
            ' amount is changed.
            NavigatorClick(view, "Edit")
            Enter(Find(Of TextBox)(view, "txtAmount"), "130")
            Assert.True(Save(program))
            ' The entry is matched by ID, so this shows the update changed the existing row
            ' instead of adding a new one.
            Assert.Equal(130D, StoredVendor(program).Vendor798IncomeTrackingList.Single(Function(c) c.ID = stored.ID).Amount)

            ' The confirmation box is answered with Yes and its text is recorded, so Delete runs
            ' without a user.
            Using boxes As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.Yes)
                NavigatorClick(view, "Delete")
                Assert.Equal("Are you sure you want to delete this Vendor Collections?", boxes.Texts.Single())
            End Using
            ' Delete only marks the entry. The server loses it when Save runs, which brings the
            ' count back to the two seed entries.
            Assert.True(Save(program))
            Assert.Equal(2, StoredVendor(program).Vendor798IncomeTrackingList.Length)
        End Using
    End Sub

    ''' <summary>
    ''' Adds a risk in the grid and links it to an investigation. The investigation's status and
    ''' closed date then show on the row. The risk is saved, then removed with a confirmation and
    ''' saved again.
    ''' </summary>
    <Fact>
    Public Sub RisksAreAddedLinkedToAnInvestigationRemovedAndSaved()
        Dim program As New ProgramFixture()
        Dim topics As ShellTopics = ShellTopics.Listen(program)
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As Risk = host.Open(Of Risk)("nodeRisk", "Risk")
            Dim grid As WICDataGridView = Find(Of WICDataGridView)(view, "grdRisk")
            ' The seed vendor has two risks. The first one is linked to an investigation whose
            ' status is shown as Ongoing.
            Assert.Equal(2, grid.Rows.Count)
            Assert.Equal("Ongoing", RiskOf(grid, 0).InvestigationStatusDisplay)

            ' The Add button makes the new row current, so its record is read through CurrentRow
            ' right after the click.
            Click(view, "btnAddRisk")
            Dim added As cVendorRisk = RiskOf(grid, grid.CurrentRow.Index)
            Assert.True(added.isNew)
            ' A blank risk fails three required checks, reported together in this order.
            Assert.Equal(New String() {"Effective Date is required.", "Risk End Date is required.", "Risk Type is required."}, Texts(topics))
            ' Another risk cannot be added while this one is incomplete.
            Assert.False(Find(Of Button)(view, "btnAddRisk").Enabled)
            ' The values are set on the record, not typed into cells. Revalidate further down has
            ' the grid report the change so the row is checked again.
            added.EffectiveDtDisplay = Date.Today
            added.EndDtDisplay = Date.Today.AddYears(1)
            added.VRT_ID = RepeatedComplaints
            ' The investigation is picked in the grid: its status and closed date are shown.
            PickInGrid(grid, grid.CurrentRow.Index, "grdInvestigationId", ClosedInvestigation)
            ' Both values come from the picked investigation. Its closed date is 300 days before
            ' today, so the expected text is built from today in the MM/dd/yyyy format the display
            ' uses.
            Assert.Equal("Completed", added.InvestigationStatusDisplay)
            Assert.Equal(Date.Today.AddDays(-300).ToString("MM/dd/yyyy"), added.InvestigationClosedDisplay)
            ' The record was changed outside the grid. ResetItem makes the binding report the
            ' change, the row's checks run again, and the three messages clear.
            Revalidate(grid, grid.CurrentRow.Index)
            Assert.Empty(topics.Messages)
            Assert.True(Save(program))
            ' The stored risk is found by the ID the new record was given. VInv_ID is nullable, so
            ' .Value throws if the link was not saved.
            Dim stored = StoredVendor(program).VendorRiskList.Single(Function(r) r.ID = added.ID)
            Assert.Equal(ClosedInvestigation, stored.VInv_ID.Value)
            Assert.Equal(RepeatedComplaints, stored.VRT_ID)

            ' The added risk's grid index is found by ID instead of being assumed to be the last
            ' row. Its first cell is made current so that Remove Row acts on it.
            grid.CurrentCell = grid.Rows(Enumerable.Range(0, grid.Rows.Count).Single(Function(i) RiskOf(grid, i).ID = added.ID)).Cells(0)
            Using boxes As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.Yes)
                Click(view, "btnRemoveRisk")
                Assert.Equal("Are you sure you want to delete this Risk?", boxes.Texts.Single())
            End Using
            Assert.True(Save(program))
            ' After the removal is saved, only the two seed risks remain on the server.
            Assert.Equal(2, StoredVendor(program).VendorRiskList.Length)
        End Using
    End Sub

    ''' <summary>
    ''' Adds a feedback record with one violation row and one action row. The rows are saved
    ''' together with the record in a single Save, then the record is deleted.
    ''' </summary>
    <Fact>
    Public Sub FeedbackWithViolationAndActionRowsIsAddedSavedAndDeleted()
        Dim program As New ProgramFixture()
        Dim topics As ShellTopics = ShellTopics.Listen(program)
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As Feedback = host.Open(Of Feedback)("nodeFeedback", "Feedback")
            Dim records As BindingSource = view.NavigatorControl.BindingSource
            ' The seed vendor has one feedback record. Outside edit mode, the row buttons of the
            ' child grids are disabled.
            Assert.Equal(1, records.Count)
            ' Without edit mode the rows cannot be added.
            Assert.False(Find(Of Button)(view, "btnAddViolation").Enabled)

            ' Add puts the new record into editing. Feedback Type is the only required field on
            ' the record itself.
            NavigatorClick(view, "Add")
            Dim added As cVendorFeedback = DirectCast(records.Current, cVendorFeedback)
            Assert.Equal(New String() {"Feedback Type is required."}, Texts(topics))
            Enter(Find(Of WICComboBox)(view, "cboType"), "OVCH")
            Enter(Find(Of TextBox)(view, "txtComments"), "Charged above the shelf price")

            Dim violations As WICDataGridView = Find(Of WICDataGridView)(view, "grdViolation")
            Click(view, "btnAddViolation")
            Dim violation As cVendorFeedbackViolation = DirectCast(violations.CurrentRow.DataBoundItem, cVendorFeedbackViolation)
            violation.ViolationDtDisplay = Date.Today
            ' Choosing the Overcharging type fills the violation's SanctionPts from the type: 5
            ' for this seed type.
            PickInGrid(violations, violations.CurrentRow.Index, "grdViolationType", Overcharging)
            Assert.Equal(5S, violation.SanctionPts)

            Dim actions As WICDataGridView = Find(Of WICDataGridView)(view, "grdAction")
            Click(view, "btnAddAction")
            Dim action As cVendorFeedbackAction = DirectCast(actions.CurrentRow.DataBoundItem, cVendorFeedbackAction)
            action.StartDtDisplay = Date.Today
            action.ExpectedEndDtDisplay = Date.Today.AddDays(30)
            action.ActionCd = "WARN"
            ' The action's dates and code were set on the record. Revalidate reports the change so
            ' the action row's required messages clear.
            Revalidate(actions, actions.CurrentRow.Index)
            Assert.Empty(topics.Messages)
            Assert.True(Save(program))
            ' The stored record has exactly one violation and one action, saved with their parent
            ' in the same call.
            Dim stored = StoredVendor(program).VendorFeedbackList.Single(Function(f) f.ID = added.ID)
            Assert.Equal("OVCH", stored.ComplaintTypeCd.Trim())
            Assert.Equal(5S, stored.VendorFeedbackViolationList.Single().SanctionPts)
            Assert.Equal("WARN", stored.VendorFeedbackActionList.Single().ActionCd.Trim())

            Using boxes As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.Yes)
                NavigatorClick(view, "Delete")
                ' The delete is confirmed with Yes. After Save the server is back to the single
                ' seed record.
                Assert.Equal("Are you sure you want to delete this Vendor Feedback?", boxes.Texts.Single())
            End Using
            Assert.True(Save(program))
            Assert.Equal(1, StoredVendor(program).VendorFeedbackList.Length)
        End Using
    End Sub

    ''' <summary>
    ''' Text typed into a bound box, or into a grid cell editor, that has not been committed before
    ''' the navigator moves still reaches the record it was typed for, not the record moved to.
    ''' </summary>
    <Fact>
    Public Sub WhatIsBeingEnteredStaysWithItsRecordWhenTheNavigatorMoves()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As Feedback = host.Open(Of Feedback)("nodeFeedback", "Feedback")
            Dim records As BindingSource = view.NavigatorControl.BindingSource
            ' A second feedback record with no violations is added and saved first. This gives the
            ' navigator somewhere to move away from the seed record.
            NavigatorClick(view, "Add")
            Enter(Find(Of WICComboBox)(view, "cboType"), "OVCH")
            Assert.True(Save(program))
            ' The seed record is the only one with exactly one violation. The one just added has
            ' none, which the last assertion relies on.
            Dim seed As cVendorFeedback = records.Cast(Of cVendorFeedback)().Single(Function(f) f.cVendorFeedbackViolationList.Count = 1)
            ' Selecting in the navigator combo moves the BindingSource. DoEvents lets the screen
            ' rebind before Edit is clicked.
            view.NavigatorControl.cboNavigator.SelectedIndex = records.IndexOf(seed)
            Application.DoEvents()

            ' Edit: a comment, then a violation's details, typed and not left before a move.
            Dim away As String = If(records.IndexOf(seed) = 0, ">", "<")
            ' The variable away holds the arrow that leaves the seed: ">" when the seed is first
            ' and "<" otherwise. The moves below therefore work whatever order the two records are
            ' in.
            NavigatorClick(view, "Edit")
            Dim comments As TextBox = Find(Of TextBox)(view, "txtComments")
            ' The box is focused and given text but never left, so nothing has been written
            ' through its binding when the move happens.
            comments.Focus()
            comments.Text = "Typed before the move"
            ' The move is the only thing that can commit the text. The assertions show it was
            ' written to seed, and the record moved to is a different one.
            NavigatorClick(view, away)
            Assert.NotSame(seed, records.Current)
            Assert.Equal("Typed before the move", seed.Comment)

            ' The opposite arrow returns to the seed, and Edit is clicked again before the
            ' violation grid is edited.
            NavigatorClick(view, If(away = ">", "<", ">"))
            NavigatorClick(view, "Edit")
            Dim violations As WICDataGridView = Find(Of WICDataGridView)(view, "grdViolation")
            violations.Focus()
            violations.CurrentCell = violations.Rows(0).Cells("grdDetails")
            ' The details cell editor is opened and given text, and the edit is never ended. Only
            ' the navigator move can commit it.
            violations.BeginEdit(True)
            violations.EditingControl.Text = "Details typed before the move"
            NavigatorClick(view, away)
            ' The details land on the seed's violation, and the record moved to still has no
            ' violations. The uncommitted edit did not follow the grid to the new current record.
            Assert.Equal("Details typed before the move", seed.cVendorFeedbackViolationList(0).Details)
            Assert.Empty(DirectCast(records.Current, cVendorFeedback).cVendorFeedbackViolationList)
        End Using
    End Sub

    ''' <summary>
    ''' On vendor 10002, a violation row added to a new feedback record takes a date chosen in the
    ''' grid's date editor once the edit ends.
    ''' </summary>
    <Fact>
    Public Sub AVendorsFirstFeedbackTakesTheDateEnteredInAViolationRow()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(program.VendorId(10002))
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As Feedback = host.Open(Of Feedback)("nodeFeedback", "Feedback")
            NavigatorClick(view, "Add")
            Click(view, "btnAddViolation")
            Dim violations As WICDataGridView = Find(Of WICDataGridView)(view, "grdViolation")
            violations.CurrentCell = violations.Rows(0).Cells("grdViolationDate")
            violations.BeginEdit(False)
            ' The editor is the grid's date picker. NullableValue is set as a pick in its calendar
            ' would set it, then EndEdit commits it to the row's record.
            DirectCast(violations.EditingControl, GridDatePickerControl).NullableValue = Date.Today
            violations.EndEdit()
            Assert.Equal(Of Date?)(Date.Today, DirectCast(violations.Rows(0).DataBoundItem, cVendorFeedbackViolation).ViolationDtDisplay)
        End Using
    End Sub

    ''' <summary>
    ''' Edits the seed violation's date cell by typing, not by setting a value, so the date must
    ''' come from the editor's own handling of the keys.
    ''' </summary>
    <Fact>
    Public Sub ADateTypedIntoAViolationsDateCellIsTheViolationsDate()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As Feedback = host.Open(Of Feedback)("nodeFeedback", "Feedback")
            NavigatorClick(view, "Edit")
            Dim violations As WICDataGridView = Find(Of WICDataGridView)(view, "grdViolation")
            violations.CurrentCell = violations.Rows(0).Cells("grdViolationDate")
            violations.BeginEdit(False)
            ' The characters go to the editor one by one. EndEdit then commits whatever date the
            ' editor built from them.
            TypeChars(violations.EditingControl, "11/20/2026")
            violations.EndEdit()
            Assert.Equal(Of Date?)(New Date(2026, 11, 20), DirectCast(violations.Rows(0).DataBoundItem, cVendorFeedbackViolation).ViolationDtDisplay)
        End Using
    End Sub

    ''' <summary>
    ''' A new violation row gets its date first. Its type is then chosen in the open combo editor
    ''' and Tab is pressed, so the type is committed and the points cell becomes current.
    ''' </summary>
    <Fact>
    Public Sub TabAfterTheFirstTypePickedInANewViolationRowGoesOnToTheNextCell()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As Feedback = host.Open(Of Feedback)("nodeFeedback", "Feedback")
            NavigatorClick(view, "Edit")
            Click(view, "btnAddViolation")
            Dim violations As WICDataGridView = Find(Of WICDataGridView)(view, "grdViolation")
            Dim violation As cVendorFeedbackViolation = DirectCast(violations.CurrentRow.DataBoundItem, cVendorFeedbackViolation)
            violation.ViolationDtDisplay = Date.Today
            violations.Focus()
            violations.CurrentCell = violations.CurrentRow.Cells("grdViolationType")
            violations.EditingControl.Focus()
            DirectCast(violations.EditingControl, ComboBox).SelectedValue = Overcharging
            ' ProcessDataGridViewKey is the grid's non-public key handler, reached through the
            ' reflection helper Invoke. Tab goes through the same path the grid uses for a key
            ' from the keyboard.
            Invoke(violations, "ProcessDataGridViewKey", New KeyEventArgs(Keys.Tab))
            Application.DoEvents()
            ' The points follow the type that Tab committed. The current column is the points
            ' column, and focus stayed inside the grid instead of passing to another control.
            Assert.Equal(5S, violation.SanctionPts)
            Assert.Equal(violations.Columns("grdPoints").Index, violations.CurrentCellAddress.X)
            Assert.True(violations.ContainsFocus)
        End Using
    End Sub

    ''' <summary>
    ''' While the type list is dropped down, the arrow, End, Home and paging keys belong to the
    ''' list. The grid's current cell must stay on the type cell of row 0.
    ''' </summary>
    <Fact>
    Public Sub UpDownEndHomeAndPageKeysInAViolationTypesOpenListChangeOnlyThatRow()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As Feedback = host.Open(Of Feedback)("nodeFeedback", "Feedback")
            NavigatorClick(view, "Edit")
            Click(view, "btnAddViolation")
            Dim violations As WICDataGridView = Find(Of WICDataGridView)(view, "grdViolation")
            violations.Focus()
            violations.CurrentCell = violations.Rows(0).Cells("grdViolationType")
            violations.BeginEdit(False)
            Dim list As ComboBox = DirectCast(violations.EditingControl, ComboBox)
            ' The list is opened and its starting index noted, so the effect of the keys can be
            ' measured against it.
            list.DroppedDown = True
            Dim shown As Integer = list.SelectedIndex
            ' A Down that reached the grid would move to the next row. The address is unchanged,
            ' so the list handled the key.
            Press(violations, Keys.Down)
            Assert.Equal(New Drawing.Point(violations.Columns("grdViolationType").Index, 0), violations.CurrentCellAddress)
            ' Worked through: the first Down gives shown + 1, this Down gives shown + 2, and Up
            ' gives shown + 1. The list stays open through all of it.
            Press(violations, Keys.Down)
            Press(violations, Keys.Up)
            Assert.True(list.DroppedDown)
            Assert.Equal(shown + 1, list.SelectedIndex)
            ' End selects the last item, index Count - 1.
            Press(violations, Keys.End)
            Assert.Equal(list.Items.Count - 1, list.SelectedIndex)
            ' Home, PageDown and PageUp are pressed in turn. They may change the selection, but
            ' never the row or the column.
            For Each key As Keys In {Keys.Home, Keys.PageDown, Keys.PageUp}
                Press(violations, key)
            Next
            Assert.Equal(New Drawing.Point(violations.Columns("grdViolationType").Index, 0), violations.CurrentCellAddress)
            Assert.True(list.DroppedDown)
            list.DroppedDown = False
        End Using
    End Sub

    ''' <summary>
    ''' A comment typed into a visit stays with that visit when Add is clicked.
    ''' </summary>
    <Fact>
    Public Sub ACommentTypedBeforeAddStaysWithItsVisit()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As RoutineMonitoring = host.Open(Of RoutineMonitoring)("nodeRoutineMonitoring", "Routine Monitoring")
            ' The visit current when the screen opens is kept, to check later that the typed text
            ' went to it and not to the record Add creates.
            Dim visit As cVendorRoutineMonitoring = DirectCast(view.NavigatorControl.BindingSource.Current, cVendorRoutineMonitoring)
            NavigatorClick(view, "Edit")
            Dim comments As TextBox = Find(Of TextBox)(view, "txtComments")
            comments.Focus()
            ' The caret goes to the end, so the typed text is appended. "Stock of eggs below
            ' minimum" followed by " - third" gives the expected comment.
            comments.SelectionStart = comments.TextLength
            TypeChars(comments, " - third")
            ' Add is pressed while the box still has focus and its binding has not written
            ' anything. The text must still reach the visit it was typed in.
            NavigatorClick(view, "Add")
            Assert.Equal("Stock of eggs below minimum - third", visit.Comments)
        End Using
    End Sub

    ''' <summary>
    ''' A new action row that fails its checks stays current when another row is clicked or Up is
    ''' pressed, so its messages stay and Save is refused, saying why.
    ''' </summary>
    <Fact>
    Public Sub AnActionRowThatFailsItsChecksIsKeptAndNotSaved()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As RoutineMonitoring = host.Open(Of RoutineMonitoring)("nodeRoutineMonitoring", "Routine Monitoring")
            NavigatorClick(view, "Edit")
            ' The new action row becomes row 1, after the seed row 0. A mouse-down on row 0 and
            ' then Up both try to leave it.
            Click(view, "btnAddAction")
            Dim actions As WICDataGridView = Find(Of WICDataGridView)(view, "grdAction")
            actions.Focus()
            MouseDownOnCell(actions, "grdActualEnd", 0)
            Press(actions, Keys.Up)
            ' Row 1, which fails its checks, is still current after both attempts.
            Assert.Equal(1, actions.CurrentCellAddress.Y)
            ' OK answers the refusal box and its text is collected. The first reason in the text
            ' is the new row's missing Start Date.
            Using boxes As New MessageBoxAnswers(DialogResult.OK)
                Assert.False(Save(program))
                Assert.StartsWith("Start Date is required.", boxes.Texts.Single())
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' A risk's Effective Date typed after its End Date, and not yet written, is written and
    ''' checked when another row is clicked: the row stays current and Save is refused (9022).
    ''' </summary>
    <Fact>
    Public Sub ARiskDateBeingEnteredIsCheckedBeforeAnotherRowIsMadeCurrent()
        ' Row 1's Effective Date editor is open. The typed date has not been written when the
        ' mouse-down on row 0's End Date cell tries to move the current row away.
        InRisksDate(1,
            Sub(program, grid)
                TypeChars(grid.EditingControl, "09/15/2026")
                MouseDownOnCell(grid, "grdRiskEndDate", 0)
                ' The date was written and checked on the move, and the failing row stayed
                ' current.
                Assert.Equal(1, grid.CurrentCellAddress.Y)
                Using boxes As New MessageBoxAnswers(DialogResult.OK)
                    Assert.False(Save(program))
                    Assert.StartsWith("Risk End Date must be on or after Effective Date.", boxes.Texts.Single())
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' After Escape in a risk's date editor the grid keeps the keys, F4 opening no calendar for the
    ''' hidden editor, and Alt+Down in the editor opens its calendar.
    ''' </summary>
    <Fact>
    Public Sub AfterEscapeInARisksDateTheGridKeepsTheKeysAndAltDownOpensTheCalendar()
        InRisksDate(0,
            Sub(program, grid)
                ' The picker's drop-down calendar is kept in a non-public field of DateTimePicker.
                ' It is read by reflection so its visibility can be checked.
                Dim calendar As Control = DirectCast(GetType(DateTimePicker).GetField("month_calendar", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(grid.EditingControl), Control)
                ' Escape closes the editor. F4 then reaches the grid and must not open the hidden
                ' editor's calendar.
                Press(grid, Keys.Escape)
                Press(grid, Keys.F4)
                Assert.False(calendar.Visible)
                Assert.True(grid.Focused)
                ' Down moves the current cell from row 0 to row 1, which shows the grid, not the
                ' hidden editor, handles the keys.
                Press(grid, Keys.Down)
                Assert.Equal(1, grid.CurrentCellAddress.Y)
                ' The editor is opened again on row 1. Alt+Down sent to the grid reaches the
                ' editor and drops its calendar down.
                grid.BeginEdit(False)
                Press(grid, Keys.Alt Or Keys.Down)
                Assert.True(calendar.Visible)
                ' The calendar is hidden again before the host is disposed.
                calendar.Hide()
            End Sub)
    End Sub

    ''' <summary>
    ''' A letter typed in a risk's date editor presses no button by its underlined letter: "r" is
    ''' not Remove Row.
    ''' </summary>
    <Fact>
    Public Sub ALetterInARisksDateEditorPressesNoButton()
        InRisksDate(0,
            Sub(program, grid)
                ' No is the answer, so nothing would be deleted if Remove Row's confirmation were
                ' raised. The empty list of texts shows that no box appeared at all.
                Using boxes As New MessageBoxAnswers(DialogResult.No)
                    Press(grid, Keys.R)
                    Assert.Empty(boxes.Texts)
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' Adds a monitoring visit with a ticked checklist item, a violation, an action, a looked-up
    ''' transaction and a manual transaction. It saves them together, then removes a transaction and
    ''' saves again.
    ''' </summary>
    <Fact>
    Public Sub RoutineMonitoringVisitWithChecklistViolationActionAndBuyTransactionsIsSaved()
        Dim program As New ProgramFixture()
        Dim topics As ShellTopics = ShellTopics.Listen(program)
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As RoutineMonitoring = host.Open(Of RoutineMonitoring)("nodeRoutineMonitoring", "Routine Monitoring")
            Dim visits As BindingSource = view.NavigatorControl.BindingSource
            ' The seed vendor has one visit. Its seed transaction shows the merchant code and the
            ' colPoscc value taken from the D4 record found for it.
            Assert.Equal(1, visits.Count)
            ' The seed transaction's D4 is found among the vendor's files.
            Dim transactions As WICDataGridView = Find(Of WICDataGridView)(view, "grdTransactionManual")
            Assert.Equal("0000", TransactionOf(transactions, 0).MRCCd)
            Assert.Equal("00", transactions.Rows(0).Cells("colPoscc").Value)

            NavigatorClick(view, "Add")
            Dim visit As cVendorRoutineMonitoring = DirectCast(visits.Current, cVendorRoutineMonitoring)
            ' A new visit already has checklist items when it is created. Ticking the first item
            ' is checked on the server after Save.
            Assert.True(visit.isNew)
            Assert.NotEmpty(visit.cRoutineMonitoringChecklistList)
            visit.cRoutineMonitoringChecklistList(0).ChecklistIn = True
            Enter(Find(Of TextBox)(view, "txtComments"), "Unannounced visit")

            Dim violations As WICDataGridView = Find(Of WICDataGridView)(view, "grdViolation")
            Click(view, "btnAddViolation")
            Dim violation As cRoutineMonitoringViolation = DirectCast(violations.CurrentRow.DataBoundItem, cRoutineMonitoringViolation)
            violation.ViolationDtDisplay = Date.Today
            PickInGrid(violations, violations.CurrentRow.Index, "grdViolationType", Overcharging)
            Assert.Equal(5S, violation.SanctionPts)

            Dim actions As WICDataGridView = Find(Of WICDataGridView)(view, "grdAction")
            Click(view, "btnAddAction")
            Dim action As cRoutineMonitoringAction = DirectCast(actions.CurrentRow.DataBoundItem, cRoutineMonitoringAction)
            action.StartDtDisplay = Date.Today
            action.ExpectedEndDtDisplay = Date.Today.AddDays(14)
            ' No Revalidate is run for the action row. Its fields are all set before Save checks
            ' the visit.
            action.ActionCd = "FOLW"

            ' A transaction looked up on the card's D4 records: the D4 search popup offers the
            ' one found and the chosen D4 fills the row; its E2 lines open in the E2 popup.
            Click(view, "btnAddTransaction")
            ' The lookup row gets the PAN and the date 13 days back for which the D4 search finds
            ' D4OfCard2, as asserted below.
            Dim lookedUp As cRoutineMonitoringBuyTransaction = TransactionOf(transactions, transactions.CurrentRow.Index)
            lookedUp.DisplayPAN = "6010560000000002"
            lookedUp.DisplayDate = Date.Today.AddDays(-13)
            ' One handler per popup, given in the order the links are clicked below. The first
            ' works the D4 search popup, the second the E2 popup. Each message box is answered
            ' with OK.
            Using modals As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.OK,
                Sub(popup)
                    ' The search offers exactly one D4, and Select puts it on the row.
                    Assert.Equal(1, Find(Of DataGridView)(popup, "grdD4").Rows.Count)
                    Click(popup, "btnSelect")
                End Sub,
                Sub(popup)
                    Assert.IsType(Of TALMEBEX.AutoReconFiles.ARFE2Popup)(popup)
                    Click(popup, "btnCancel")
                End Sub)
                ' Clicking the D4 link fills the row from the chosen record: its id, merchant code
                ' "0002" and terminal "T02". No validation message remains.
                ClickCell(transactions, "colD4Link", transactions.CurrentRow.Index)
                Assert.Equal(D4OfCard2, lookedUp.ARFD4_ID.Value)
                Assert.Equal("0002", lookedUp.MRCCd)
                Assert.Equal("T02", lookedUp.Terminal)
                Assert.Empty(topics.Messages)
                ' The E2 link opens the E2 popup for the chosen D4. Check runs after both links
                ' were clicked.
                ClickCell(transactions, "colE2Link", transactions.CurrentRow.Index)
                modals.Check()
            End Using

            ' A manual transaction: ticking Manual clears the row and opens its time and amounts.
            Click(view, "btnAddTransaction")
            Dim row As Integer = transactions.CurrentRow.Index
            Dim manual As cRoutineMonitoringBuyTransaction = TransactionOf(transactions, row)
            ' Before Manual is ticked, the claim amount is read-only, because a looked-up row
            ' takes its amounts from its records.
            Assert.True(transactions.Rows(row).Cells("colclaimAmt").ReadOnly)
            ' Ticking Manual clears the lookup fields and unlocks the amounts of this row only.
            ' Row 0, a looked-up row, keeps its claim amount read-only.
            ClickCell(transactions, "chkManual", row)
            Assert.True(manual.ManualIn.Value)
            Assert.False(transactions.Rows(row).Cells("colclaimAmt").ReadOnly)
            Assert.True(transactions.Rows(0).Cells("colclaimAmt").ReadOnly)
            manual.DisplayPAN = "6010560000000009"
            manual.DisplayDate = Date.Today
            manual.DisplayClaimedAmt = "5.25"
            manual.DisplayPaidAmt = "5.25"
            ' The values were set on the record, so the row is revalidated before the empty
            ' message list is checked.
            Revalidate(transactions, row)
            Assert.Empty(topics.Messages)
            Assert.True(Save(program))

            Dim stored = StoredVendor(program).VendorRoutineMonitoringList.Single(Function(v) v.ID = visit.ID)
            Assert.Equal("Unannounced visit", stored.Comments)
            Assert.Equal(5S, stored.RoutineMonitoringViolationList.Single().SanctionPts)
            Assert.Equal("FOLW", stored.RoutineMonitoringActionList.Single().ActionCd.Trim())
            ' The ManualIn filters show exactly one looked-up and one manual transaction were
            ' stored. The looked-up one keeps its D4 link.
            Assert.Equal(D4OfCard2, stored.RoutineMonitoringBuyTransactionList.Single(Function(t) Not t.ManualIn.Value).ARFD4_ID.Value)
            Dim storedManual = stored.RoutineMonitoringBuyTransactionList.Single(Function(t) t.ManualIn.Value)
            ' The 16-digit PAN typed as text is stored as a decimal number in CardNr.
            Assert.Equal(6010560000000009D, storedManual.CardNr.Value)
            Assert.Equal(5.25D, storedManual.ClaimAmt.Value)
            Assert.Contains(stored.RoutineMonitoringChecklistList, Function(c) c.ChecklistIn.GetValueOrDefault())

            ' A transaction is removed, after a confirmation.
            NavigatorClick(view, "Edit")
            ' The first row of the new visit's transaction grid is made current and removed with a
            ' confirmation. After Save one transaction is left on the visit.
            transactions.CurrentCell = transactions.Rows(0).Cells("colPan")
            Using boxes As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.Yes)
                Click(view, "btnRemoveTransaction")
                Assert.Equal("Are you sure you want to delete this Buy Transaction?", boxes.Texts.Single())
            End Using
            Assert.True(Save(program))
            Assert.Single(StoredVendor(program).VendorRoutineMonitoringList.Single(Function(v) v.ID = visit.ID).RoutineMonitoringBuyTransactionList)
        End Using
    End Sub

    <Fact>
    Public Sub ATimeCellPassedThroughWithoutAChangeLeavesTheTransactionWithoutADate()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            ' The time cell of a new manual row is left for the claim amount cell without any
            ' change. No date may be written, so DisplayDate stays empty.
            Dim transactions As WICDataGridView = EditNewTransactionsTime(host)
            Dim row As Integer = transactions.CurrentCell.RowIndex
            transactions.CurrentCell = transactions.Rows(row).Cells("colclaimAmt")
            Assert.False(TransactionOf(transactions, row).DisplayDate.HasValue)
        End Using
    End Sub

    <Fact>
    Public Sub UpInATimeCellChangesTheTimeAndTheCellStaysCurrent()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim transactions As WICDataGridView = EditNewTransactionsTime(host)
            Dim row As Integer = transactions.CurrentCell.RowIndex
            ' The new row is not the first row. An Up that moved rows would therefore change the
            ' current row, and the assertion below would catch it.
            Assert.True(row > 0)
            Dim picker As GridDatePickerControl = DirectCast(transactions.EditingControl, GridDatePickerControl)
            ' A time of mid-day: the picker shows the time of day, whose hour Up would not step past 11 PM.
            picker.NullableValue = Date.Today.AddHours(15)
            ' Up steps the time shown in the editor. The current cell stays on the time column of
            ' the same row, and the value differs from the one noted.
            Dim shown As Date? = picker.NullableValue
            Press(transactions, Keys.Up)
            Assert.Equal(New Drawing.Point(transactions.Columns("colTime").Index, row), transactions.CurrentCellAddress)
            Assert.NotEqual(shown, picker.NullableValue)
        End Using
    End Sub

    <Fact>
    Public Sub AnAmountCellPassedThroughWithoutAChangeKeepsTheAmount()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As RoutineMonitoring = host.Open(Of RoutineMonitoring)("nodeRoutineMonitoring", "Routine Monitoring")
            Dim transactions As WICDataGridView = Find(Of WICDataGridView)(view, "grdTransactionManual")
            ' A manual row is needed because only then are the amount cells editable.
            Dim row As Integer = AddManualTransaction(view, transactions)
            ' Set as 5.40. Passing through the cell editor with no change makes the display
            ' "$5.40", and the value is kept.
            TransactionOf(transactions, row).DisplayClaimedAmt = "5.40"
            transactions.Focus()
            transactions.CurrentCell = transactions.Rows(row).Cells("colclaimAmt")
            transactions.BeginEdit(True)
            transactions.CurrentCell = transactions.Rows(row).Cells("colpaidAmt")
            Assert.Equal("$5.40", TransactionOf(transactions, row).DisplayClaimedAmt)
            ' A digit typed after the dollar amount shown is kept with it.
            transactions.CurrentCell = transactions.Rows(row).Cells("colclaimAmt")
            transactions.BeginEdit(False)
            Dim editor As TextBox = DirectCast(transactions.EditingControl, TextBox)
            ' Worked through: the caret is after "$5.40", so typing 5 gives "$5.405". Leaving the
            ' cell parses it as 5.405, so the dollar sign shown does not stop the digit from being
            ' kept.
            editor.SelectionStart = editor.Text.Length
            TypeChars(editor, "5")
            transactions.CurrentCell = transactions.Rows(row).Cells("colpaidAmt")
            Assert.Equal(5.405D, TransactionOf(transactions, row).ClaimAmt)
        End Using
    End Sub

    <Fact>
    Public Sub SASanctionTickedWhileTheActionsDateIsEditedIsSaved()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As RoutineMonitoring = host.Open(Of RoutineMonitoring)("nodeRoutineMonitoring", "Routine Monitoring")
            NavigatorClick(view, "Edit")
            ' The action's SA Sanction box is ticked while its expected end date's editor is open.
            Dim actions As WICDataGridView = Find(Of WICDataGridView)(view, "grdAction")
            ' The expected end date editor of the seed action is opened, so a date picker is the
            ' active editing control.
            actions.CurrentCell = actions.Rows(0).Cells("grdExpectedEnd")
            actions.BeginEdit(False)
            Assert.IsType(Of GridDatePickerControl)(actions.EditingControl)
            ' The click that closes the editor's drop-down calendar reaches the grid only as a mouse-up
            ' over the box (the calendar took the mouse-down): the box shows no tick.
            Dim box As DataGridViewCell = actions.Rows(0).Cells("grdSASanction")
            Dim bounds As Drawing.Rectangle = actions.GetCellDisplayRectangle(box.ColumnIndex, 0, False)
            ' OnMouseClick is raised with no mouse-down before it, at the middle of the box's
            ' cell. That is how the click arrives when the calendar took the mouse-down.
            Invoke(actions, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, bounds.X + bounds.Width \ 2, bounds.Y + bounds.Height \ 2, 0))
            ' EditingCellFormattedValue is the box's shown state. It is still False, so the lone
            ' mouse-up did not tick it.
            Assert.False(CBool(DirectCast(box, IDataGridViewEditingCell).EditingCellFormattedValue))

            ' A real content click ticks the box. The vendor is loaded again from the server, and
            ' the one action on the one visit has the flag set.
            ClickCell(actions, "grdSASanction", 0)
            Assert.True(Save(program))
            program.DataService.GetVendor(FreshWay101)
            Assert.True(program.DataService.Vendor.cVendorRoutineMonitoringList.Single().cRoutineMonitoringActionList.Single().SASanctionsIn.Value)
        End Using
    End Sub

    <Fact>
    Public Sub FoodWaiverLinkShowsTheVendorsWaiversEditableOnlyWhileTheVisitIsEdited()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As RoutineMonitoring = host.Open(Of RoutineMonitoring)("nodeRoutineMonitoring", "Routine Monitoring")
            ' The link group is visible on the seed vendor even outside edit mode.
            Assert.True(Find(Of GroupBox)(view, "grpLink").Visible)

            ' Outside edit mode the popup lists the vendor's single seed waiver read-only, and Add
            ' Row is hidden.
            Using modals As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.OK,
                Sub(popup)
                    Dim waivers As DataGridView = Find(Of DataGridView)(popup, "grdFoodWaiver")
                    Assert.Equal("Minimum stock of soy beverage waived during remodel", waivers.Rows.Cast(Of DataGridViewRow)().Single().Cells("colComment").Value)
                    Assert.True(waivers.ReadOnly)
                    Assert.False(Find(Of Button)(popup, "btnAddRow").Visible)
                    Click(popup, "btnClose")
                End Sub)
                ClickLink(view, "lnkFoodWaiver")
                modals.Check()
            End Using

            NavigatorClick(view, "Edit")
            Dim added As cFoodWaiver = Nothing
            Using modals As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.OK,
                Sub(popup)
                    Dim waivers As DataGridView = Find(Of DataGridView)(popup, "grdFoodWaiver")
                    ' In edit mode the waiver grid is editable and Add Row is available.
                    Assert.False(waivers.ReadOnly)
                    Click(popup, "btnAddRow")
                    added = DirectCast(waivers.CurrentRow.DataBoundItem, cFoodWaiver)
                    ' The popup stays open while a waiver breaks its rules.
                    Click(popup, "btnClose")
                    Assert.Equal("Begin Date is required.", Find(Of Label)(popup, "lblBaseStatus").Text)
                    Assert.False(popup.IsDisposed)
                    added.WaiverType = "PRIC"
                    added.BeginDtDisplay = Date.Today
                    added.Comment = "Price list posted late"
                    ' With type, begin date and comment filled, Close is accepted.
                    Click(popup, "btnClose")
                End Sub)
                ClickLink(view, "lnkFoodWaiver")
                modals.Check()
            End Using
            ' The new waiver was given the vendor's id, which links it to the vendor being edited.
            Assert.Equal(FreshWay101, added.Vend_ID)
            Assert.True(Save(program))
            ' The waiver is saved together with the vendor. It is matched by comment and by
            ' trimmed type.
            Assert.Contains(StoredVendor(program).FoodWaiverList, Function(w) w.Comment = "Price list posted late" AndAlso w.WaiverType.Trim() = "PRIC")
        End Using
    End Sub

#End Region

#Region "Rules"

    ''' <summary>
    ''' A new food waiver is checked at once and stays current until it is completed or removed,
    ''' so Remove Row takes it and not the saved waiver.
    ''' </summary>
    <Fact>
    Public Sub ANewFoodWaiverIsCheckedAtOnceAndIsWhatRemoveRowTakes()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As RoutineMonitoring = host.Open(Of RoutineMonitoring)("nodeRoutineMonitoring", "Routine Monitoring")
            NavigatorClick(view, "Edit")
            Using modals As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.OK,
                Sub(popup)
                    Dim waivers As DataGridView = Find(Of DataGridView)(popup, "grdFoodWaiver")
                    ' The new waiver is checked as soon as it is added, and its missing begin date
                    ' is reported at once.
                    Click(popup, "btnAddRow")
                    Assert.Equal("Begin Date is required.", Find(Of Label)(popup, "lblBaseStatus").Text)
                    waivers.Focus()
                    ' Up from the new row, row 1, is refused and the row stays current. Remove Row
                    ' therefore takes the new waiver, not the seed one.
                    Press(waivers, Keys.Up)
                    Assert.Equal(1, waivers.CurrentCellAddress.Y)
                    Using New MessageBoxAnswers(DialogResult.Yes)
                        Click(popup, "btnRemoveRow")
                    End Using
                    Click(popup, "btnClose")
                End Sub)
                ClickLink(view, "lnkFoodWaiver")
                modals.Check()
            End Using
            ' The check is made on the client data service. The seed waiver with type STCK is the
            ' only one left there.
            Assert.Equal("STCK", program.DataService.Vendor.cFoodWaiverList.Single().WaiverType.Trim())
        End Using
    End Sub

    <Fact>
    Public Sub ReceivedAmountAndReceivedDateAreRequiredTogether()
        Dim program As New ProgramFixture()
        Dim topics As ShellTopics = ShellTopics.Listen(program)
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            ' The screen opens on the seed entry "Overcharge claim", which is then edited.
            Dim view As Collections = host.Open(Of Collections)("nodeCollections", "Collections")
            Dim entry As cVendor798IncomeTracking = DirectCast(view.NavigatorControl.BindingSource.Current, cVendor798IncomeTracking)
            Assert.Equal("Overcharge claim", entry.Description)
            NavigatorClick(view, "Edit")

            ' An amount without a date gives one message. The date label gets the asterisk that
            ' marks it required, and navigation is disabled while the entry is invalid.
            Enter(Find(Of TextBox)(view, "txtReceivedAmount"), "84.35")
            Assert.Equal(New String() {"Received Date is required when Received Amount is entered."}, Texts(topics))
            Assert.Equal("*Received Date", Find(Of Label)(view, "lblReceivedDate").Text)
            Assert.False(view.NavigatorControl.EnableNavigation)

            ' Adding the date clears the message and enables navigation again.
            Enter(Find(Of WICDateTimePicker)(view, "dtmReceivedDate"), Date.Today)
            Assert.Empty(topics.Messages)
            Assert.True(view.NavigatorControl.EnableNavigation)

            ' Clearing the amount reverses the rule. Now the amount is required, and the asterisk
            ' moves from the date label to the amount label.
            Enter(Find(Of TextBox)(view, "txtReceivedAmount"), "")
            Assert.Equal(New String() {"Received Amount is required when Received Date is entered."}, Texts(topics))
            Assert.Equal("*Received Amount", Find(Of Label)(view, "lblReceivedAmount").Text)
            Assert.Equal("Received Date", Find(Of Label)(view, "lblReceivedDate").Text)
            ' Save is refused while the rule is broken, and the refusal box repeats the message.
            Using boxes As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.OK)
                Assert.False(Save(program))
                Assert.Contains("Received Amount is required when Received Date is entered.", boxes.Texts.Single())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TheReceivedDateBoxIsPaintedEmptyForAnEntryWithoutOne()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As Collections = host.Open(Of Collections)("nodeCollections", "Collections")
            Dim received As WICDateTimePicker = Find(Of WICDateTimePicker)(view, "dtmReceivedDate")
            ' The entry at index 1 has a received date. The entry at index 0 does not.
            view.NavigatorControl.cboNavigator.SelectedIndex = 1
            Application.DoEvents()
            Assert.True(received.NullableValue.HasValue)

            ' Invalidated is raised when the picker asks to be repainted. Moving to the entry
            ' without a date must clear the value and request a repaint, so the old date is not
            ' left drawn.
            Dim painted As Boolean = False
            AddHandler received.Invalidated, Sub(sender, e) painted = True
            view.NavigatorControl.cboNavigator.SelectedIndex = 0
            Application.DoEvents()
            Assert.False(received.NullableValue.HasValue)
            Assert.True(painted)
        End Using
    End Sub

    <Fact>
    Public Sub ViolationPointsFollowTheTypeAndViolationAndActionDatesMustBeInOrder()
        Dim program As New ProgramFixture()
        Dim topics As ShellTopics = ShellTopics.Listen(program)
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As RoutineMonitoring = host.Open(Of RoutineMonitoring)("nodeRoutineMonitoring", "Routine Monitoring")
            NavigatorClick(view, "Edit")
            Dim violations As WICDataGridView = Find(Of WICDataGridView)(view, "grdViolation")
            Dim violation As cRoutineMonitoringViolation = DirectCast(violations.Rows(0).DataBoundItem, cRoutineMonitoringViolation)
            ' The seed violation starts with 2 points.
            Assert.Equal(2S, violation.SanctionPts)

            ' Points come from the type chosen; clearing the type keeps them.
            PickInGrid(violations, 0, "grdViolationType", Overcharging)
            ' The points follow the type picked: 5 for Overcharging. They are kept when the type
            ' is cleared, and the type is picked again before the dates are tested.
            Assert.Equal(5S, violation.SanctionPts)
            PickInGrid(violations, 0, "grdViolationType", Guid.Empty)
            Assert.Equal(5S, violation.SanctionPts)
            PickInGrid(violations, 0, "grdViolationType", Overcharging)

            ' A points end date one day before the violation date fails, and the same day passes.
            ' The rule includes the violation date itself.
            violation.PtsEndDtDisplay = violation.ViolationDt.AddDays(-1)
            Revalidate(violations, 0)
            Assert.Equal(New String() {"Sanc Pts End Dt must be on or after Violation Date."}, Texts(topics))
            violation.PtsEndDtDisplay = violation.ViolationDt
            Revalidate(violations, 0)
            Assert.Empty(topics.Messages)

            Dim actions As WICDataGridView = Find(Of WICDataGridView)(view, "grdAction")
            Dim action As cRoutineMonitoringAction = DirectCast(actions.Rows(0).DataBoundItem, cRoutineMonitoringAction)
            ' The expected end date one day before the start date fails. Setting it equal to the
            ' start date clears that message.
            action.ExpectedEndDtDisplay = action.StartDtDisplay.Value.AddDays(-1)
            Revalidate(actions, 0)
            Assert.Equal(New String() {"Expected End Date must be on or after Start Date."}, Texts(topics))
            action.ExpectedEndDtDisplay = action.StartDtDisplay
            ' ActualEndDt is set one day before the start date, giving the second date rule's
            ' message on its own.
            action.ActualEndDt = action.StartDtDisplay.Value.AddDays(-1)
            Revalidate(actions, 0)
            Assert.Equal(New String() {"Actual End Date must be on or after Start Date."}, Texts(topics))
            ' Navigation stays disabled, and Save is refused with the same message.
            Assert.False(view.NavigatorControl.EnableNavigation)
            Using boxes As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.OK)
                Assert.False(Save(program))
                Assert.Contains("Actual End Date must be on or after Start Date.", boxes.Texts.Single())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub D4AndE2LookupsThatFindNothingSayWhy()
        Dim program As New ProgramFixture()
        Dim topics As ShellTopics = ShellTopics.Listen(program)
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As RoutineMonitoring = host.Open(Of RoutineMonitoring)("nodeRoutineMonitoring", "Routine Monitoring")
            NavigatorClick(view, "Edit")
            Dim transactions As WICDataGridView = Find(Of WICDataGridView)(view, "grdTransactionManual")

            ' No D4 of this card on that day: no popup, the reasons are shown.
            Click(view, "btnAddTransaction")
            ' The transaction is given the same card's PAN, but with a date 100 days back, for
            ' which no D4 is found.
            Dim row As Integer = transactions.CurrentRow.Index
            Dim transaction As cRoutineMonitoringBuyTransaction = TransactionOf(transactions, row)
            transaction.DisplayPAN = "6010560000000002"
            transaction.DisplayDate = Date.Today.AddDays(-100)
            Using modals As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.OK)
                ClickCell(transactions, "colD4Link", row)
                modals.Check()
            End Using
            ' No popup opens. Two messages are published: the lookup's own message and the
            ' still-missing required D4. The row gets no D4 id.
            Assert.Equal(New String() {"No PAN records were found for this transaction.", "D4 is required."}, Texts(topics))
            Assert.False(transaction.ARFD4_ID.HasValue)

            ' A D4 without E2 lines: no popup either.
            Dim seeded As cRoutineMonitoringBuyTransaction = TransactionOf(transactions, 0)
            ' The seed D4's E2 list is emptied in memory, which gives a D4 with no E2 lines for
            ' the E2 link.
            seeded.ARFD4.cARFE2List.Clear()
            Using modals As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.OK)
                ClickCell(transactions, "colE2Link", 0)
                modals.Check()
            End Using
            ' No popup opens for the empty list, and the reason is published on its own.
            Assert.Equal(New String() {"No E2 records were found for this transaction."}, Texts(topics))
        End Using
    End Sub

    <Fact>
    Public Sub APanOfTwelveDigitsIsCompletedByTypingItsLastFour()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As RoutineMonitoring = host.Open(Of RoutineMonitoring)("nodeRoutineMonitoring", "Routine Monitoring")
            Dim transactions As WICDataGridView = Find(Of WICDataGridView)(view, "grdTransactionManual")
            Dim row As Integer = AddManualTransaction(view, transactions)
            ' Twelve digits are set, leaving four to be typed in the editor.
            TransactionOf(transactions, row).DisplayPAN = "601056000000"

            ' F2, End, and four digits typed: the dash shown is not one of the 16 digits.
            transactions.Focus()
            transactions.CurrentCell = transactions.Rows(row).Cells("colPan")
            transactions.BeginEdit(False)
            Dim editor As TextBox = DirectCast(transactions.EditingControl, TextBox)
            ' The caret is put at the end of the shown text, as End would put it.
            editor.Select(editor.TextLength, 0)
            ' Each digit goes through the editor's OnKeyPress. Digits the handler does not handle
            ' are inserted as the keyboard's default would insert them.
            For Each digit As Char In "0009"
                Dim key As New KeyPressEventArgs(digit)
                Invoke(editor, "OnKeyPress", key)
                If Not key.Handled Then editor.SelectedText = digit
            Next
            ' Worked through: "601056000000" plus "0009" is 16 digits, shown as four, a dash, then
            ' twelve. The dash is display only and did not use up one of the 16 digits.
            Assert.Equal("6010-560000000009", editor.Text)
        End Using
    End Sub

#End Region

#Region "Helpers"

    ''' <summary>
    ''' Reads the vendor from the server rather than the client data service, so the assertions see
    ''' what Save stored. VendorList(0) is the single vendor returned for the id.
    ''' </summary>
    Private Shared Function StoredVendor(ByVal program As ProgramFixture) As TALMEBEX.Services.VendorManagement.BusinessObjects.Vendor
        Return program.Server.GetVendor(FreshWay101).VendorList(0)
    End Function

    ''' <summary>
    ''' Returns the record behind a grid row. The cast fails the test if the grid is bound to
    ''' another type.
    ''' </summary>
    Private Shared Function RiskOf(ByVal grid As DataGridView, ByVal row As Integer) As cVendorRisk
        Return DirectCast(grid.Rows(row).DataBoundItem, cVendorRisk)
    End Function

    Private Shared Function TransactionOf(ByVal grid As DataGridView, ByVal row As Integer) As cRoutineMonitoringBuyTransaction
        Return DirectCast(grid.Rows(row).DataBoundItem, cRoutineMonitoringBuyTransaction)
    End Function

    ''' <summary>
    ''' Searches all nested controls by name. Single fails the test when there is no match or more
    ''' than one, and the cast fails it when the type is wrong.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal view As Control, ByVal name As String) As T
        Return DirectCast(view.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>
    ''' Finds the toolbar button by its text, such as Add, Edit, Delete, "&lt;" or "&gt;". Single
    ''' fails on a missing text. DoEvents then runs any work the click posted to the message queue.
    ''' </summary>
    Private Shared Sub NavigatorClick(ByVal view As BaseClass_Navigator_Form, ByVal text As String)
        view.NavigatorControl.baseNavigator.Items.OfType(Of ToolStripButton)().Single(Function(b) b.Text = text).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Clicks the button found by name, then pumps messages so posted work has finished before the
    ''' next step.
    ''' </summary>
    Private Shared Sub Click(ByVal view As Control, ByVal buttonName As String)
        Find(Of Button)(view, buttonName).PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Sub ClickLink(ByVal view As Control, ByVal linkName As String)
        ' LinkLabel has no public click method, so its non-public OnLinkClicked is raised with the
        ' label's first link.
        Invoke(Find(Of LinkLabel)(view, linkName), "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Find(Of LinkLabel)(view, linkName).Links(0)))
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Edit, then a transaction row added and ticked Manual; returns the row.
    ''' </summary>
    Private Shared Function AddManualTransaction(ByVal view As RoutineMonitoring, ByVal transactions As WICDataGridView) As Integer
        ' Edit comes first, because the transaction buttons and cells are used only while the
        ' visit is edited. Ticking Manual makes the amount and time cells editable.
        NavigatorClick(view, "Edit")
        Click(view, "btnAddTransaction")
        Dim row As Integer = transactions.CurrentRow.Index
        ClickCell(transactions, "chkManual", row)
        Return row
    End Function

    ''' <summary>
    ''' Opens Routine Monitoring, adds a manual transaction and starts editing its Time cell.
    ''' </summary>
    Private Shared Function EditNewTransactionsTime(ByVal host As ScreenHost) As WICDataGridView
        Dim view As RoutineMonitoring = host.Open(Of RoutineMonitoring)("nodeRoutineMonitoring", "Routine Monitoring")
        Dim transactions As WICDataGridView = Find(Of WICDataGridView)(view, "grdTransactionManual")
        Dim row As Integer = AddManualTransaction(view, transactions)
        ' The grid is focused before the Time cell is made current, so BeginEdit opens the editor
        ' in a focused grid. True selects all of its text.
        transactions.Focus()
        transactions.CurrentCell = transactions.Rows(row).Cells("colTime")
        transactions.BeginEdit(True)
        Return transactions
    End Function

    ''' <summary>
    ''' Risk opened on vendor 10001, with the Effective Date of the risk in the row being edited.
    ''' </summary>
    Private Shared Sub InRisksDate(ByVal row As Integer, ByVal test As Action(Of ProgramFixture, WICDataGridView))
        ' Each risk date test gets a fresh fixture and host. The delegate runs while the Effective
        ' Date editor is open on the given row, and the host is disposed when the delegate
        ' returns.
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(FreshWay101)
        Using host As New ScreenHost(program, "Vendors", New Drawing.Size(1100, 800), True)
            Dim view As Risk = host.Open(Of Risk)("nodeRisk", "Risk")
            Dim grid As WICDataGridView = Find(Of WICDataGridView)(view, "grdRisk")
            grid.Focus()
            grid.CurrentCell = grid.Rows(row).Cells("grdEffectiveDate")
            grid.BeginEdit(False)
            test(program, grid)
        End Using
    End Sub

    ''' <summary>
    ''' A click on the content of the grid's cell (a link or a check box).
    ''' </summary>
    Private Shared Sub ClickCell(ByVal grid As DataGridView, ByVal columnName As String, ByVal row As Integer)
        Dim column As Integer = grid.Columns(columnName).Index
        ' The clicked cell is made current first, so the content-click handler sees the same cell
        ' as current. OnCellContentClick is what a click on a link or check box raises.
        grid.CurrentCell = grid.Rows(row).Cells(column)
        Invoke(grid, "OnCellContentClick", New DataGridViewCellEventArgs(column, row))
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A left mouse-down on the grid's cell, as a click begins.
    ''' </summary>
    Private Shared Sub MouseDownOnCell(ByVal grid As DataGridView, ByVal columnName As String, ByVal row As Integer)
        ' Five pixels inside the cell's top-left corner. Only the mouse-down is raised, so the
        ' grid's own handling decides whether the current row may change.
        Dim cell As Drawing.Rectangle = grid.GetCellDisplayRectangle(grid.Columns(columnName).Index, row, False)
        Invoke(grid, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, cell.X + 5, cell.Y + 5, 0))
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The value chosen in a drop-down cell, as the grid writes it to the row's record when the
    ''' edit of the cell ends; the current cell is the drop-down's (a grid that edits on entering a
    ''' cell stays on a text cell of the row).
    ''' </summary>
    Private Shared Sub PickInGrid(ByVal grid As DataGridView, ByVal row As Integer, ByVal columnName As String, ByVal value As Object)
        Dim column As DataGridViewColumn = grid.Columns(columnName)
        ' In an EditOnEnter grid, making the drop-down cell current would open its editor and
        ' overwrite the value set below. The first visible text column of the row is made current
        ' instead.
        If grid.EditMode = DataGridViewEditMode.EditOnEnter Then
            grid.CurrentCell = grid.Rows(row).Cells(grid.Columns.OfType(Of DataGridViewTextBoxColumn)().First(Function(c) c.Visible).Index)
        Else
            grid.CurrentCell = grid.Rows(row).Cells(column.Index)
        End If
        Dim record As Object = grid.Rows(row).DataBoundItem
        ' The value is written to the record through the bound property named by the column. The
        ' grid's cell-end-edit handling then runs, as when a pick is committed.
        System.ComponentModel.TypeDescriptor.GetProperties(record)(column.DataPropertyName).SetValue(record, value)
        Invoke(grid, "OnCellEndEdit", New DataGridViewCellEventArgs(column.Index, row))
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The row as changed in the grid: the grid reports the change of its record.
    ''' </summary>
    Private Shared Sub Revalidate(ByVal grid As DataGridView, ByVal row As Integer)
        ' The row's first cell is made current, then ResetItem reports that the record at this
        ' index changed. Bound cells refresh and the row's checks run again.
        grid.CurrentCell = grid.Rows(row).Cells(0)
        DirectCast(grid.DataSource, BindingSource).ResetItem(row)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sets the control's value and leaves it, so its binding writes the value to the record.
    ''' </summary>
    Private Shared Sub Enter(ByVal control As Control, ByVal value As Object)
        ' The value is set in the way each kind of control takes it: NullableValue for the date
        ' picker, SelectedValue for a combo, and Text for anything else.
        If TypeOf control Is WICDateTimePicker Then
            DirectCast(control, WICDateTimePicker).NullableValue = CDate(value)
        ElseIf TypeOf control Is ComboBox Then
            DirectCast(control, ComboBox).SelectedValue = value
        Else
            control.Text = CStr(value)
        End If
        ' Each binding is written explicitly, as leaving the control would write it. The record
        ' holds the value before the messages are checked.
        For Each binding As Binding In control.DataBindings
            binding.WriteValue()
        Next
        Application.DoEvents()
    End Sub

    Private Shared Sub Invoke(ByVal target As Control, ByVal method As String, ByVal e As System.EventArgs)
        ' Takes the first non-public instance method with this name whose single parameter accepts
        ' e. Searching the runtime type also finds protected overrides in the derived grid
        ' classes.
        Dim info As MethodInfo = target.GetType().GetMethods(BindingFlags.NonPublic Or BindingFlags.Instance).First(Function(m) m.Name = method AndAlso m.GetParameters().Length = 1 AndAlso m.GetParameters()(0).ParameterType.IsInstanceOfType(e))
        info.Invoke(target, New Object() {e})
    End Sub

    ''' <summary>
    ''' The shell's Save; True when the screen saved.
    ''' </summary>
    Private Shared Function Save(ByVal program As ProgramFixture) As Boolean
        ' Data starts False. A handler of the Save topic sets it when the screen saved, so the
        ' result is also False if nobody handles the topic.
        Dim e As New EventArgs(Of Boolean)(False)
        program.Root.EventTopics("Save").Fire(Nothing, e, program.Root, PublicationScope.Global)
        Application.DoEvents()
        Return e.Data
    End Function

    Private Shared Function Texts(ByVal topics As ShellTopics) As String()
        ' Only the public text of each message is kept, in publication order, so the tests can
        ' compare against plain string arrays.
        Return topics.Messages.Select(Function(m) m.PublicErrorDc).ToArray()
    End Function

    ''' <summary>
    ''' The messages the screens send to the shell's message list.
    ''' </summary>
    Public Class ShellTopics

        ''' <summary>
        ''' Starts empty and is replaced on each publication. It holds the last list the screens
        ''' sent, not every message ever sent.
        ''' </summary>
        Public Messages As New ClientList(Of cErrorMessage)

        Public Shared Function Listen(ByVal program As ProgramFixture) As ShellTopics
            Dim topics As New ShellTopics()
            ' Adding the listener to the root work item's Items lets the event broker wire its
            ' EventSubscription. Messages published before this call are not seen.
            program.Root.Items.Add(topics)
            Return topics
        End Function

        <EventSubscription("ShowMessages")> _
        Public Sub OnShowMessages(ByVal sender As Object, ByVal e As EventArgs(Of ClientList(Of cErrorMessage)))
            ' The published list itself is kept, so it reflects the list as the screen sent it.
            Messages = e.Data
        End Sub

    End Class

#End Region

End Class
