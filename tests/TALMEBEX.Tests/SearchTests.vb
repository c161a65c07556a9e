Imports System.Data
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.Search
Imports TALMEBEX.VendorManagement.Search.Interface
Imports TALMEBEX.VendorManagement.Search.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule

''' <summary>
''' The search part's screens (vendor search, vendor list, alerts) as the shell opens them from
''' their nodes, driven through their controls, on the server's seed data.
''' </summary>
Public Class SearchTests

    ''' <summary>
    ''' Opens the search screen, searches by name, then follows the grid's two link columns and
    ''' clears. Each step checks the screen's effect on the shared data module service and the shell
    ''' jumps recorded by ShellTopics.
    ''' </summary>
    <Fact>
    Public Sub SearchFindsTheVendorsAndOpensTheChosenOneOrItsRSR()
        Dim program As New ProgramFixture()
        ' Listening before the screen opens means the topics object is already in the root work
        ' item when the screen raises its first event.
        Dim topics As ShellTopics = ShellTopics.Listen(program)
        Using host As New ScreenHost(program, Nothing, New Drawing.Size(1000, 700))
            Dim view As Basic = host.Open(Of Basic)("nodeVendorSearch", "Vendor Search")
            Dim grid As DataGridView = Find(Of DataGridView)(view, "grdSearchResults")
            ' The test reads the root's Criteria service, the object the screen's bindings write
            ' to, so it can check what Clear leaves behind.
            Dim criteria As Criteria = program.Root.Services.Get(Of Criteria)(True)
            ' Captured before any entry so that Clear can be checked against the default status
            ' list rather than against an empty one.
            Dim activeStatus As String = criteria.StatusCodeIDs

            Enter(Find(Of TextBox)(view, "txtVendorName"), "freshway")
            Click(view, "btnSearch")

            ' Active vendors only (the default status), by vendor number descending.
            Assert.Equal(New Integer() {10002, 10001}, VendorNumbers(grid))
            Assert.Equal("2 vendor(s) matched the criteria.", Find(Of Label)(view, "lblResultsString").Text)
            Assert.True(Find(Of Button)(view, "btnList").Enabled)

            ' With the rows ordered {10002, 10001}, row 1 is vendor 10001.
            ClickCell(grid, "grdVendorID", 1)
            Assert.Equal(10001, program.DataService.Vendor.FFVendorID)
            Assert.Equal("nodeVendorDemographics", topics.Jumps.Last().NodeName)
            Assert.Equal(program.VendorId(10001), topics.Jumps.Last().Value)

            ' Row 0 is vendor 10002. The expected node is chosen with the same IsOnlineEBT test
            ' the jump depends on, so the assertion holds either way. A missing answer counts as
            ' False and gives NodeAutoReconFiles.
            ClickCell(grid, "colRSR", 0)
            Assert.Equal(program.VendorId(10002), program.DataService.VendorRSR.ID)
            Assert.Equal(If(program.DataService.IsOnlineEBT().GetValueOrDefault(), "nodeDailyActivity", "NodeAutoReconFiles"), topics.Jumps.Last().NodeName)

            Click(view, "btnClear")
            Assert.Equal(String.Empty, criteria.VendorName)
            Assert.Equal(activeStatus, criteria.StatusCodeIDs)
            ' After Clear the grid is unbound rather than bound to an empty list, and the List
            ' button is disabled again.
            Assert.Null(grid.DataSource)
            Assert.False(Find(Of Button)(view, "btnList").Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' OnShowMessages replaces Messages with each published list, so each Single() here checks only
    ''' the latest search's one message, not an accumulation.
    ''' </summary>
    <Fact>
    Public Sub SearchRefusesUnpairedStatusAndAsOfDateAndEmptyCriteriaAndReportsNoMatch()
        Dim program As New ProgramFixture()
        Dim topics As ShellTopics = ShellTopics.Listen(program)
        Using host As New ScreenHost(program, Nothing, New Drawing.Size(1000, 700))
            Dim view As Basic = host.Open(Of Basic)("nodeVendorSearch", "Vendor Search")
            Dim grid As DataGridView = Find(Of DataGridView)(view, "grdSearchResults")
            Dim status As WICCheckBoxComboBox = Find(Of WICCheckBoxComboBox)(view, "cboStatus")
            Dim asOf As WICDateTimePicker = Find(Of WICDateTimePicker)(view, "dtmStatusAsof")

            ' The status box still holds its default status, so clearing only the as-of date
            ' leaves the status without its date.
            Enter(asOf, Nothing)
            Click(view, "btnSearch")
            Assert.Equal("Status as of is required when Status is entered.", topics.Messages.Single().PublicErrorDc)
            Assert.Null(grid.DataSource)

            ' An empty string unticks every status, so now only the date is set.
            Enter(status, String.Empty)
            Enter(asOf, Date.Today)
            Click(view, "btnSearch")
            Assert.Equal("Status is required when Status as of is entered.", topics.Messages.Single().PublicErrorDc)

            Enter(asOf, Nothing)
            Click(view, "btnSearch")
            ' Both fields are empty and nothing else is entered, which is the empty-criteria case.
            Assert.Equal("Enter at least one search value, such as Name.", topics.Messages.Single().PublicErrorDc)
            Assert.Null(grid.DataSource)

            ' Any one value will do, whatever the vendors' status.
            Enter(Find(Of TextBox)(view, "txtVendorID"), "10005")
            Click(view, "btnSearch")
            ' The previous list held one message and is only ever replaced, so Empty means the
            ' successful search published an empty message list.
            Assert.Empty(topics.Messages)
            ' 10005 is found even though the vendor list refuses it as not active, because no
            ' status filter remains.
            Assert.Equal(New Integer() {10005}, VendorNumbers(grid))

            Enter(Find(Of TextBox)(view, "txtVendorID"), "99999")
            Click(view, "btnSearch")
            Assert.Equal("No records match the search values.", topics.Messages.Single().PublicErrorDc)
            ' The count label still updates to zero when nothing matches.
            Assert.Equal("0 vendor(s) matched the criteria.", Find(Of Label)(view, "lblResultsString").Text)
        End Using
    End Sub

    <Fact>
    Public Sub AStatusTickedInTheListIsSearchedForWhenTheListIsClosedByAClickElsewhere()
        Dim program As New ProgramFixture()
        Using host As New ScreenHost(program, Nothing, New Drawing.Size(1000, 700))
            Dim view As Basic = host.Open(Of Basic)("nodeVendorSearch", "Vendor Search")
            Enter(Find(Of TextBox)(view, "txtCity"), "Wilmington")
            Dim status As WICCheckBoxComboBox = Find(Of WICCheckBoxComboBox)(view, "cboStatus")
            ' The box needs focus so that the later focus move away from it behaves like a user
            ' leaving it.
            status.Focus()
            ' OnDropDown is protected on ComboBox, so it is reached through reflection to open the
            ' list as a user's click would.
            GetType(ComboBox).GetMethod("OnDropDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(status, New Object() {EventArgs.Empty})
            ' The box's checked list is a non-public property named _list, read by reflection so
            ' an item can be ticked directly.
            Dim list As CheckedListBox = DirectCast(GetType(WICCheckBoxComboBox).GetProperty("_list", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(status), CheckedListBox)
            ' Ticking the item inside the list, rather than setting SelectedValues, means the
            ' value only reaches the criteria through the box's own closing path.
            list.SetItemChecked(list.Items.IndexOf("Disqualified"), True)
            ' Mono moves the focus to the box clicked before it closes the list.
            Find(Of TextBox)(view, "txtZipCode").Focus()
            ' FireAppClicked is non-public and static on ToolStripManager. Invoking it raises the
            ' application-wide click that the open list takes as a click elsewhere.
            GetType(ToolStripManager).GetMethod("FireAppClicked", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
            Click(view, "btnSearch")
            ' The default status and the ticked one both take part, so vendors of either status in
            ' that city are listed, by vendor number descending.
            Assert.Equal(New Integer() {10006, 10002}, VendorNumbers(Find(Of DataGridView)(view, "grdSearchResults")))
        End Using
    End Sub

    <Fact>
    Public Sub StatusAsOfCalendarShowsTheDaysOfTheMonth()
        Dim program As New ProgramFixture()
        Using host As New ScreenHost(program, Nothing, New Drawing.Size(1000, 700))
            Dim view As Basic = host.Open(Of Basic)("nodeVendorSearch", "Vendor Search")
            Dim asOf As WICDateTimePicker = Find(Of WICDateTimePicker)(view, "dtmStatusAsof")
            ' A click on the box's button drops its calendar down below it.
            Dim button As New MouseEventArgs(MouseButtons.Left, 1, asOf.Width - 8, asOf.Height \ 2, 0)
            ' OnMouseDown is protected on Control. The point is 8 pixels inside the right edge at
            ' mid height, where the box's button sits.
            GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(asOf, New Object() {button})
            ' Lets the dropped calendar create and paint itself before the screen is copied.
            Application.DoEvents()

            ' Under its title the calendar shows the day names and the weeks of day numbers in dark
            ' text, not only the line between them.
            Using image As New Drawing.Bitmap(120, 80)
                Using screen As Drawing.Graphics = Drawing.Graphics.FromImage(image)
                    ' Copies a 120 by 80 area starting 15 pixels in and 30 pixels below the box's
                    ' bottom edge, which skips the calendar's title.
                    screen.CopyFromScreen(asOf.PointToScreen(New Drawing.Point(15, asOf.Height + 30)), Drawing.Point.Empty, image.Size)
                End Using
                ' Counts the image rows holding at least one pixel with brightness under 0.3. For
                ' example, a separator line alone would give only a row or two of the 80.
                Dim darkRows As Integer = Enumerable.Range(0, image.Height).Count(Function(y) Enumerable.Range(0, image.Width).Any(Function(x) image.GetPixel(x, y).GetBrightness() < 0.3))
                ' More than 20 dark rows means the day names and day numbers were drawn, not just
                ' the line.
                Assert.True(darkRows > 20, darkRows & " rows of the calendar hold dark pixels.")
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub HeaderClicksSortTheSearchAndTheSortIsKeptWhenTheScreenIsOpenedAgain()
        Dim program As New ProgramFixture()
        ShellTopics.Listen(program)
        Using host As New ScreenHost(program, Nothing, New Drawing.Size(1000, 700))
            Dim view As Basic = host.Open(Of Basic)("nodeVendorSearch", "Vendor Search")
            Dim grid As DataGridView = Find(Of DataGridView)(view, "grdSearchResults")
            ' No values are entered, so only the default status filters, giving the three active
            ' vendors.
            Click(view, "btnSearch")
            Assert.Equal(New Integer() {10003, 10002, 10001}, VendorNumbers(grid))

            ' A new column starts descending; a second click on it turns it ascending.
            ClickHeader(view, grid, "grdVendorName")
            ' The first click on a new column sorts it descending by name.
            Assert.Equal(New Integer() {10002, 10001, 10003}, VendorNumbers(grid))
            ClickHeader(view, grid, "grdVendorName")
            ' The second click on the same column reverses the name order exactly.
            Assert.Equal(New Integer() {10003, 10001, 10002}, VendorNumbers(grid))
            ' Switching to City starts descending again, regardless of the Name column's last
            ' direction.
            ClickHeader(view, grid, "grdCity")
            Assert.Equal(New Integer() {10002, 10001, 10003}, VendorNumbers(grid))
            Assert.Equal(SortOrder.Descending, grid.Columns("grdCity").HeaderCell.SortGlyphDirection)

            ' Coming back to the screen runs the search again in the order chosen.
            Dim again As Basic = host.Open(Of Basic)("nodeVendorSearch", "Vendor Search")
            ' A fresh view instance shows the City order, so the chosen sort is kept outside the
            ' view and the search is rerun with it.
            Assert.Equal(New Integer() {10002, 10001, 10003}, VendorNumbers(Find(Of DataGridView)(again, "grdSearchResults")))
        End Using
    End Sub

    <Fact>
    Public Sub ListAndStateListRequestTheirReportsWithTheSearchCriteria()
        Dim program As New ProgramFixture()
        Dim topics As ShellTopics = ShellTopics.Listen(program)
        Using host As New ScreenHost(program, Nothing, New Drawing.Size(1000, 700))
            Dim view As Basic = host.Open(Of Basic)("nodeVendorSearch", "Vendor Search")
            Enter(Find(Of TextBox)(view, "txtCity"), "Newark")
            Click(view, "btnSearch")

            Click(view, "btnList")
            ' ReportRequested takes the last status text, checks it names report 58, and reads the
            ' file the rest of that text names.
            Dim list As String = ReportRequested(topics, 58)
            Assert.Contains("@city = Newark", list)
            Assert.Contains("@SortOrder = i", list)
            ' The status codes sent are the criteria's current list, here still the default.
            Assert.Contains("@vendorStatusCodes = " & program.Root.Services.Get(Of Criteria)(True).StatusCodeIDs, list)

            Click(view, "btnStateList")
            ' The state list sends the same criteria under report 59.
            Assert.Contains("@city = Newark", ReportRequested(topics, 59))
        End Using
    End Sub

    <Fact>
    Public Sub VendorListShowsTheActiveVendorsAndOpensOneByLinkOrTypedNumber()
        Dim program As New ProgramFixture()
        Dim topics As ShellTopics = ShellTopics.Listen(program)
        Using host As New ScreenHost(program, Nothing, New Drawing.Size(1000, 700))
            ' The vendor list loads in the background, so the grid is empty until WaitFor has
            ' pumped messages long enough.
            Dim view As VendorList = host.Open(Of VendorList)("nodeVendorList", "VM Store List")
            Dim grid As DataGridView = Find(Of DataGridView)(view, "grdSearchResults")
            WaitFor(Function() grid.Rows.Count > 0)
            ' The expected IDs are the three active seed vendors, in the order the grid must list
            ' them.
            Dim active As Guid() = {program.VendorId(10001), program.VendorId(10002), program.VendorId(10003)}
            Assert.Equal(active, ListedIds(grid))

            ' Refresh reads the list again instead of showing the one kept.
            Dim kept As Object = program.Root.State("ListSearch")
            Click(view, "btnRefresh")
            ' Waits until the rows are back and the state holds a different object than the one
            ' kept before Refresh.
            WaitFor(Function() grid.Rows.Count > 0 AndAlso program.Root.State("ListSearch") IsNot kept)
            Assert.Equal(active, ListedIds(grid))

            ' Row 1 of the {10001, 10002, 10003} list is vendor 10002.
            ClickCell(grid, "grdVendorID", 1)
            Assert.Equal(10002, program.DataService.Vendor.FFVendorID)
            Assert.Equal("nodeVendorDemographics", topics.Jumps.Last().NodeName)

            ' Setting Text directly is enough here because Load reads the box itself, with no
            ' binding to write through.
            Find(Of TextBox)(view, "txtVendorID").Text = "10003"
            Click(view, "btnLoad")
            Assert.Equal(10003, program.DataService.Vendor.FFVendorID)

            ' A vendor that is not active is not opened.
            Find(Of TextBox)(view, "txtVendorID").Text = "10005"
            ' MessageBoxAnswers answers every box with OK and records its text, so the refusal can
            ' be checked without a window blocking the test.
            Using boxes As MessageBoxAnswers = MessageBoxAnswers.Always(DialogResult.OK)
                Click(view, "btnLoad")
                Assert.Equal(New String() {"Vendor does not exist"}, boxes.Texts.ToArray())
            End Using
            ' The refused load leaves the previously opened vendor, 10003, in place.
            Assert.Equal(10003, program.DataService.Vendor.FFVendorID)
        End Using
    End Sub

    <Fact>
    Public Sub VendorListShowsEachVendorsRSRLinkWhichOpensItsRSR()
        Dim program As New ProgramFixture()
        Dim topics As ShellTopics = ShellTopics.Listen(program)
        Using host As New ScreenHost(program, Nothing, New Drawing.Size(1000, 700))
            Dim view As VendorList = host.Open(Of VendorList)("nodeVendorList", "VM Store List")
            Dim grid As DataGridView = Find(Of DataGridView)(view, "grdSearchResults")
            WaitFor(Function() grid.Rows.Count > 0)
            Assert.True(grid.Columns("colRSR").Visible)
            ' Each of the three rows shows the same link text in the RSR column.
            Assert.Equal(New String() {"RSR", "RSR", "RSR"}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("colRSR").FormattedValue)).ToArray())

            ' Row 1 is vendor 10002, whose RSR opens.
            ClickCell(grid, "colRSR", 1)
            Assert.Equal(program.VendorId(10002), program.DataService.VendorRSR.ID)
            Assert.Equal(If(program.DataService.IsOnlineEBT().GetValueOrDefault(), "nodeDailyActivity", "NodeAutoReconFiles"), topics.Jumps.Last().NodeName)
        End Using
    End Sub

    <Fact>
    Public Sub AlertsShowTheServersTotalsAndAlertsAndOpenTheAlertedVendor()
        Dim program As New ProgramFixture()
        Dim topics As ShellTopics = ShellTopics.Listen(program)
        Using host As New ScreenHost(program, Nothing, New Drawing.Size(1000, 700))
            Dim view As Alerts = host.Open(Of Alerts)("nodeAlerts", "Alerts")
            ' The totals grid is bound to a DataTable whose rows pair a description with a count.
            Dim totals As DataTable = DirectCast(Find(Of DataGridView)(view, "grdFederalFiscalYearTotals").DataSource, DataTable)
            Assert.Equal(New String() {"Active Vendors On October 1st : ", "Routine Monitoring : ", "Closed Investigations/Audits : ",
                                       "On-going Investigations/Audits : ", "Total Investigations/Audits : "},
                         totals.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("FFYearTotalsDescription"))).ToArray())
            ' Counts are compared as strings through CStr, so the column's type does not matter.
            Assert.Equal(New String() {"3", "1", "1", "2", "3"}, totals.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Count"))).ToArray())

            Dim status As DataGridView = Find(Of DataGridView)(view, "grdStatus")
            ' The status alerts grid is bound to a ClientList of the alerts, in the order 10002
            ' then 10004.
            Assert.Equal(New Integer() {10002, 10004}, DirectCast(status.DataSource, ClientList(Of cVendorStatusAlerts)).Select(Function(a) a.FFVendorID).ToArray())
            Assert.Contains("10002 FreshWay Market #102", Find(Of WICLinkRichTextBox)(view, "txtAlerts").Text)

            ' Row 1 of the status alerts is vendor 10004.
            ClickCell(status, "grdVendorIDLink", 1)
            Assert.Equal(10004, program.DataService.Vendor.FFVendorID)
            Assert.Equal("nodeVendorDemographics", topics.Jumps.Last().NodeName)

            Click(view, "btnRefresh")
            ' After Refresh the grid still holds the same two alerts, and the last status text is
            ' Ready.
            Assert.Equal(2, status.Rows.Count)
            Assert.Equal("Ready", topics.Status.Last())
        End Using
    End Sub

    <Fact>
    Public Sub EachAlertOpensItsVendorAndTheScreenOfItsRecord()
        Dim program As New ProgramFixture()
        Dim topics As ShellTopics = ShellTopics.Listen(program)
        Using host As New ScreenHost(program, Nothing, New Drawing.Size(1000, 700))
            Dim view As Alerts = host.Open(Of Alerts)("nodeAlerts", "Alerts")
            Dim data = program.DataService
            ' The node of each alert type and the data module's id the alert sets (Nothing for none).
            Dim targets As New Dictionary(Of String, Tuple(Of String, Func(Of Guid)))
            targets.Add("ApplicationMilestone", Tuple.Create(Of String, Func(Of Guid))("nodeApplicationMilestones", Function() data.ApplicationID))
            targets.Add("Feedback", Tuple.Create(Of String, Func(Of Guid))("nodeFeedback", Function() data.FeedbackID))
            targets.Add("Referred feedback", Tuple.Create(Of String, Func(Of Guid))("nodeFeedback", Function() data.FeedbackID))
            targets.Add("Investigation", Tuple.Create(Of String, Func(Of Guid))("nodeInvestigationDetails", Function() data.InvestigationID))
            targets.Add("CMPUnpaid", Tuple.Create(Of String, Func(Of Guid))("nodeInvestigationDetails", Function() data.InvestigationID))
            targets.Add("Underpaid", Tuple.Create(Of String, Func(Of Guid))("nodeInvestigationDetails", Function() data.InvestigationID))
            targets.Add("Referred audit", Tuple.Create(Of String, Func(Of Guid))("nodeInventoryAudit", Function() data.InventoryAuditID))
            targets.Add("Referred buy test", Tuple.Create(Of String, Func(Of Guid))("nodeComplianceActivity", Function() data.ComplianceBuyID))
            targets.Add("Referred monitoring", Tuple.Create(Of String, Func(Of Guid))("nodeRoutineMonitoring", Function() data.RoutineMonitoringID))
            targets.Add("Training planned", Tuple.Create(Of String, Func(Of Guid))("nodeVendorTraining", Function() data.VendorTrainingID))
            targets.Add("Training overdue", Tuple.Create(Of String, Func(Of Guid))("nodeVendorTraining", Function() data.VendorTrainingID))
            ' A Nothing entry means only the node and vendor are checked for that alert type.
            targets.Add("Sanctions", Tuple.Create(Of String, Func(Of Guid))("nodeViolationSummary", Nothing))
            targets.Add("Violations", Tuple.Create(Of String, Func(Of Guid))("nodeViolationSummary", Nothing))

            ' The test takes the alerts from the data service and builds each link from them
            ' itself, so every alert is exercised.
            Dim alerts As ClientList(Of cVendorDateAlerts) = data.GetVendorDateAlerts()
            Assert.NotEmpty(alerts)
            For Each alert As cVendorDateAlerts In alerts
                ' Any alert type missing from the table fails here, naming the type.
                Assert.True(targets.ContainsKey(alert.Type), alert.Type)
                Dim jumps As Integer = topics.Jumps.Count
                ClickAlert(view, alert, LinkType.DateLink)
                ' Each click must raise exactly one jump.
                Assert.Equal(jumps + 1, topics.Jumps.Count)
                Assert.Equal(targets(alert.Type).Item1, topics.Jumps.Last().NodeName)
                Assert.Equal(alert.VendorID.Value, data.Vendor.ID)
                If targets(alert.Type).Item2 IsNot Nothing Then
                    ' The Func is invoked only now, after the click set the module's ID.
                    Assert.Equal(alert.LinkID.Value, targets(alert.Type).Item2.Invoke())
                End If
                If alert.Type = "Referred audit" OrElse alert.Type = "Referred buy test" Then
                    ' For these two types Var3 carries a Guid in text form, and the click also
                    ' sets the investigation ID from it.
                    Assert.Equal(New Guid(alert.Var3), data.InvestigationID)
                End If
            Next

            ' The store's own link opens the vendor.
            ClickAlert(view, alerts(0), LinkType.VendorLink)
            ' The vendor link jumps to demographics for the first alert's vendor.
            Assert.Equal("nodeVendorDemographics", topics.Jumps.Last().NodeName)
            Assert.Equal(alerts(0).VendorID.Value, data.Vendor.ID)
        End Using
    End Sub

#Region " Driving the screens "

    ''' <summary>
    ''' Searches every nested control. Single throws when the name matches none or more than one, so
    ''' a renamed control fails loudly.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal view As Control, ByVal name As String) As T
        Return DirectCast(view.Controls.Find(name, True).Single(), T)
    End Function

    Private Shared Sub Click(ByVal view As Control, ByVal buttonName As String)
        ' PerformClick runs the button's handler, and DoEvents then runs whatever the handler
        ' queued on the message loop.
        Find(Of Button)(view, buttonName).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sets the control's value and leaves it, so its binding writes the value to the criteria.
    ''' </summary>
    Private Shared Sub Enter(ByVal control As Control, ByVal value As Object)
        ' Each control type takes its value through its own property: a nullable date, a delimited
        ' status string, or plain text.
        If TypeOf control Is WICDateTimePicker Then
            DirectCast(control, WICDateTimePicker).NullableValue = CType(value, Nullable(Of Date))
        ElseIf TypeOf control Is WICCheckBoxComboBox Then
            DirectCast(control, WICCheckBoxComboBox).SelectedValues = CStr(value)
        Else
            control.Text = CStr(value)
        End If
        ' Focus never actually leaves the control, so each binding is told to write its value to
        ' the criteria explicitly.
        For Each binding As Binding In control.DataBindings
            binding.WriteValue()
        Next
    End Sub

    ''' <summary>
    ''' A click on the link in the grid's cell.
    ''' </summary>
    Private Shared Sub ClickCell(ByVal grid As DataGridView, ByVal columnName As String, ByVal row As Integer)
        ' Setting CurrentCell first makes the clicked row current, in case the handler reads the
        ' current row rather than the event's.
        Dim column As Integer = grid.Columns(columnName).Index
        grid.CurrentCell = grid.Rows(row).Cells(column)
        ' OnCellContentClick is protected on DataGridView, so reflection raises the same event a
        ' click on the cell's link would.
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {New DataGridViewCellEventArgs(column, row)})
        Application.DoEvents()
    End Sub

    Private Shared Sub ClickHeader(ByVal view As Basic, ByVal grid As DataGridView, ByVal columnName As String)
        ' Row index -1 marks a header cell. The view's own sort handler is called directly with a
        ' left click at 5, 5.
        view.Grd_Header_Sort(grid, New DataGridViewCellMouseEventArgs(grid.Columns(columnName).Index, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A click on the alert's link in the date alerts text.
    ''' </summary>
    Private Shared Sub ClickAlert(ByVal view As Alerts, ByVal alert As cVendorDateAlerts, ByVal type As LinkType)
        Dim text As WICLinkRichTextBox = Find(Of WICLinkRichTextBox)(view, "txtAlerts")
        ' The link data carries the alert itself and the link type, as a click in the text would
        ' deliver it.
        Dim link As New WICLinkRichTextBox.LinkData()
        link.HyperLinkData = alert
        link.Type = type
        ' The HyperLinkClicked event's backing delegate is private, read by reflection, and
        ' invoked with every handler attached to it.
        Dim handlers As [Delegate] = DirectCast(GetType(WICLinkRichTextBox).GetField("HyperLinkClickedEvent", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(text), [Delegate])
        handlers.DynamicInvoke(text, New HyperLinkClickedEventargs(link))
    End Sub

    Private Shared Function VendorNumbers(ByVal grid As DataGridView) As Integer()
        ' Reads each row's bound search record in display order, so the result also checks the
        ' sort.
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) DirectCast(r.DataBoundItem, cSearchVendorDataset).FFVendorID).ToArray()
    End Function

    Private Shared Function ListedIds(ByVal grid As DataGridView) As Guid()
        ' The vendor list grid is bound through a DataView, so each row's item is a DataRowView
        ' with an ID column.
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CType(DirectCast(r.DataBoundItem, DataRowView)("ID"), Guid)).ToArray()
    End Function

    ''' <summary>
    ''' The text of the report request the last status line names.
    ''' </summary>
    Private Shared Function ReportRequested(ByVal topics As ShellTopics, ByVal report As Integer) As String
        ' For report 58 the expected status is "Report 58 requested: " followed by the path of the
        ' request's text file.
        Dim prefix As String = String.Format("Report {0} requested: ", report)
        Dim status As String = topics.Status.Last()
        ' Fails before reading a file if the last status is not this report's request.
        Assert.StartsWith(prefix, status)
        Return File.ReadAllText(status.Substring(prefix.Length))
    End Function

    ''' <summary>
    ''' Lets the screen's background work finish (up to ten seconds).
    ''' </summary>
    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        ' The deadline is ten seconds from now. Polling every 20 milliseconds gives about 500
        ' checks before giving up.
        Dim until As Date = Date.Now.AddSeconds(10)
        While Not condition() AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        ' Checked once more after the loop, so a timeout fails the test rather than letting it
        ' continue.
        Assert.True(condition())
    End Sub

    ''' <summary>
    ''' What the screens send to the shell: jumps, messages and status texts.
    ''' </summary>
    Public Class ShellTopics

        ''' <summary>
        ''' Jumps and Status keep every event in arrival order, so tests read the latest with
        ''' Last().
        ''' </summary>
        Public ReadOnly Jumps As New List(Of NodeClickInfo)
        Public ReadOnly Status As New List(Of String)
        ''' <summary>
        ''' Not read-only, because each ShowMessages event replaces the whole list.
        ''' </summary>
        Public Messages As New ClientList(Of cErrorMessage)

        Public Shared Function Listen(ByVal program As ProgramFixture) As ShellTopics
            Dim topics As New ShellTopics()
            ' Adding the object to the root's items lets the event broker connect its subscription
            ' methods to the screens' publications.
            program.Root.Items.Add(topics)
            Return topics
        End Function

        <EventSubscription("SimulateNodeClick")> _
        Public Sub OnSimulateNodeClick(ByVal sender As Object, ByVal e As System.EventArgs)
            ' The plain EventArgs is converted to the node click arguments to keep the target node
            ' and value.
            Jumps.Add(NodeClickEventArgs.Convert(e).NodeClickInfo)
        End Sub

        <EventSubscription("ShowMessages")> _
        Public Sub OnShowMessages(ByVal sender As Object, ByVal e As EventArgs(Of ClientList(Of cErrorMessage)))
            ' Replaces rather than appends, so Messages holds only the latest published batch.
            Messages = e.Data
        End Sub

        <EventSubscription("StatusUpdate")> _
        Public Sub OnStatusUpdate(ByVal sender As Object, ByVal e As EventArgs(Of String))
            ' Each status text is appended, so ReportRequested and the Ready check see the newest
            ' last.
            Status.Add(e.Data)
        End Sub

    End Class

#End Region

End Class
