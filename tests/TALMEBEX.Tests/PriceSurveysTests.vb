Imports System.Xml.Linq
Imports System.Windows.Forms
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.VendorManagementProxyService
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.SystemParameterController.Services
Imports TALMEBEX.VendorManagement.PriceSurveys
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports BO = TALMEBEX.Services.VendorManagement.BusinessObjects

''' <summary>
''' The price-survey screens (part 007) as the shell opens them from its tree, on the seed data:
''' survey lists, survey setup and printing, recording a vendor's prices, calculating the results
''' and applying them as peer-group prices; then the rules those jobs rest on.
''' </summary>
Public Class PriceSurveysTests

    ''' <summary>
    ''' Keys of records in the seed data each program's server starts from. The tests compare them
    ''' with Equals against bound items, and Choose passes them to a drop-down as its SelectedValue.
    ''' </summary>
    Private Shared ReadOnly StandardList As New Guid("86000000-0000-0000-0000-000000000001")
    Private Shared ReadOnly AnnualSurvey As New Guid("86200000-0000-0000-0000-000000000001")
    Private Shared ReadOnly SpotSurvey As New Guid("86200000-0000-0000-0000-000000000002")
    ''' <summary>
    ''' A survey vendor row of the annual survey. The rules test stores a corn-flakes price under
    ''' this ID as SV_ID, so the price counts for that vendor in the results.
    ''' </summary>
    Private Shared ReadOnly AnnualVendor102 As New Guid("86300000-0000-0000-0000-000000000002")
    Private Shared ReadOnly MilkCategory As New Guid("30000000-0000-0000-0000-000000000001")
    Private Shared ReadOnly CheeseCategory As New Guid("30000000-0000-0000-0000-000000000002")
    Private Shared ReadOnly LowfatMilk As New Guid("33000000-0000-0000-0000-000000000004")
    Private Shared ReadOnly Cheddar As New Guid("33000000-0000-0000-0000-000000000007")
    Private Shared ReadOnly Mozzarella As New Guid("33000000-0000-0000-0000-000000000008")
    Private Shared ReadOnly CornFlakes As New Guid("33000000-0000-0000-0000-000000000011")
    Private Shared ReadOnly FrozenJuice As New Guid("33000000-0000-0000-0000-000000000014")
    ''' <summary>
    ''' Results rows and applied prices are found by the pair of a container (PCon_ID) and a peer
    ''' group (PG_ID).
    ''' </summary>
    Private Shared ReadOnly CerealContainer As New Guid("32000000-0000-0000-0000-000000000007")
    Private Shared ReadOnly CheeseContainer As New Guid("32000000-0000-0000-0000-000000000005")
    Private Shared ReadOnly PeerGroup2 As New Guid("20000000-0000-0000-0000-000000000002")
    Private Shared ReadOnly StatewidePeerGroup As New Guid("20000000-0000-0000-0000-000000000009")
    Private Shared ReadOnly NewCastleAgency As New Guid("10000000-0000-0000-0000-000000000002")

#Region " Jobs "

    <Fact>
    Public Sub ASurveyListIsAddedFilteredEditedAndDeleted()
        ' Each test builds its own program, shell and server from the seed, so saves made here do
        ' not reach other tests. Dispose hides the shell and removes any parameter folders it
        ' made.
        Using app As New PriceSurveyProgram()
            Dim view As Form = app.Open("nodeSurveyList")
            Navigate(view, "Add")
            SetText(view, "txtName", "Dairy check list")
            ' Choosing the cheese category limits the detail grid to its two foods. The IDs are
            ' sorted before comparing, so the grid's own row order does not matter.
            Choose(view, "cboCategory", CheeseCategory)
            Assert.Equal({Cheddar, Mozzarella}, GridItems(Of cSurveyListDetail)(view, "grdDetail").Select(Function(d) d.DP_ID).OrderBy(Function(id) id))
            ' Select All ticks every food the filter shows, so the new list holds exactly those
            ' two, as the stored list confirms.
            Press(view, "btnSelectAll")
            Assert.True(app.Save())
            Assert.Equal({Cheddar, Mozzarella}, app.StoredList("Dairy check list").SurveyListDetailList.Select(Function(d) d.DP_ID).OrderBy(Function(id) id))

            ' A category chosen in browse keeps the list's foods aside; an edit changes them too.
            Choose(view, "cboCategory", CheeseCategory)
            ' Mozzarella is unticked under one category and low-fat milk ticked under another. The
            ' list keeps ticks made under an earlier filter, so the expected result mixes foods of
            ' both categories.
            Navigate(view, "Edit")
            TickInclude(view, "grdDetail", Function(d As cSurveyListDetail) d.DP_ID.Equals(Mozzarella))
            Choose(view, "cboCategory", MilkCategory)
            TickInclude(view, "grdDetail", Function(d As cSurveyListDetail) d.DP_ID.Equals(LowfatMilk))
            ' Moving to the next list and back checks that the edits survive a change of position
            ' before the save.
            Navigate(view, ">")
            Navigate(view, "<")
            ' This last filter choice must show the foods of both categories, since the assertion
            ' expects low-fat milk and Cheddar together.
            Choose(view, "cboCategory", Guid.Empty)
            Assert.Equal({LowfatMilk, Cheddar}, GridItems(Of cSurveyListDetail)(view, "grdDetail").Select(Function(d) d.DP_ID).OrderBy(Function(id) id))
            Assert.True(app.Save())
            Assert.Equal({LowfatMilk, Cheddar}, app.StoredList("Dairy check list").SurveyListDetailList.Select(Function(d) d.DP_ID).OrderBy(Function(id) id))

            ' Yes confirms the delete prompt. The list leaves the server only with the save that
            ' follows; after it, StoredList returns Nothing through SingleOrDefault.
            Using boxes As New MessageBoxAnswers(DialogResult.Yes)
                Navigate(view, "Delete")
                Assert.Contains("delete this Survey List", boxes.Texts.Single())
            End Using
            Assert.True(app.Save())
            Assert.Null(app.StoredList("Dairy check list"))
        End Using
    End Sub

    <Fact>
    Public Sub ASurveyIsSetUpWithTheVendorsOfTheUsersAgencies()
        Using app As New PriceSurveyProgram()
            Dim view As Form = app.Open("nodeSetupSurvey")
            Navigate(view, "Add")
            ' Potential vendors: active or pending, with a peer group, in the user's agencies (1 and 2).
            Assert.Equal({10001, 10002, 10003}, GridItems(Of cSurveyVendor)(view, "grdVendor").Select(Function(v) v.FFVendorID).OrderBy(Function(n) n))
            SetText(view, "txtName", "Winter survey")
            PickDate(view, "dtmDueDate", Date.Today.AddDays(20))
            Choose(view, "cboSurveyList", StandardList)
            ' The agency filter lists the user's agencies (a blank entry first).
            Dim agencies As System.Collections.IList = DirectCast(FindControl(view, "cboFilterByAgency"), WICComboBox).MyList
            Assert.Equal({Guid.Empty, New Guid("10000000-0000-0000-0000-000000000001"), NewCastleAgency}, agencies.Cast(Of TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cLocalAgency)().Select(Function(a) a.ID))
            ' With the filter on the second agency only vendor 10002 is shown, so Select All ticks
            ' that one vendor alone.
            Choose(view, "cboFilterByAgency", NewCastleAgency)
            Assert.Equal({10002}, GridItems(Of cSurveyVendor)(view, "grdVendor").Select(Function(v) v.FFVendorID))
            Press(view, "btnSelectAll")
            ' On the first, blank filter entry, 10001 is visible again and ticked by its own
            ' click. With 10002 from Select All this gives the two stored survey vendors; 10003
            ' stays out.
            Choose(view, "cboFilterByAgency", Guid.Empty)
            TickInclude(view, "grdVendor", Function(v As cSurveyVendor) v.FFVendorID = 10001)
            Assert.True(app.Save())

            Dim saved As BO.PriceSurvey = app.StoredSurvey("Winter survey")
            Assert.Equal(StandardList, saved.SL_ID)
            ' Only the date part is compared. The picker was given a midnight date, and the stored
            ' value is read back as a full date and time.
            Assert.Equal(Date.Today.AddDays(20), saved.DueDt.Value.Date)
            Assert.Equal(2, saved.SurveyVendorList.Length)
        End Using
    End Sub

    <Fact>
    Public Sub SurveyFormsArePrintedForTheIncludedVendorsWithTheirAgencysReturnAddress()
        Using app As New PriceSurveyProgram()
            Dim view As Form = app.Open("nodeSetupSurvey")
            ' The survey's key in the default hyphenated text form. It is compared as exact text
            ' with the @priceSurveyGuid line of each report request.
            Dim spot As String = SpotSurvey.ToString()
            ' A snapshot of the request files already present, so the reports counted below are
            ' only those this print wrote.
            Dim before As HashSet(Of String) = app.ReportFiles()

            Press(view, "btnPrintAll")
            ' The included vendor of the user's agencies gets the survey (55) and the price entry
            ' form (57); the state's address is the return address.
            Dim surveys = app.Reports(55, spot, before)
            ' Print All writes a survey request for 10001 alone, the only vendor the spot survey
            ' includes at this point.
            Assert.Equal({"10001"}, surveys.Select(Function(r) r("@vendorFFids")))
            Assert.All(surveys, Sub(r) Assert.Equal("Pat Morgan, Vendor Manager", r("@returnName")))
            Assert.Equal(1, app.Reports(57, spot, before).Count)

            ' A vendor not included may not be printed alone.
            Navigate(view, "Edit")
            SelectRow(view, "grdVendor", Function(v As cSurveyVendor) v.FFVendorID = 10002)
            Using boxes As New MessageBoxAnswers(DialogResult.OK)
                ' The private click handler is called through reflection, as the button would call
                ' it, so the check runs on a vendor that is not included.
                InvokeHandler(view, "OnPrintSingle_Click")
                Assert.Equal("May only print vendor that is included.", boxes.Texts.Single())
            End Using

            ' Return to the local agency: the vendor's own agency (not the user's) signs the form.
            ' Print Single saves these changes first, and prints the vendor chosen.
            TickInclude(view, "grdVendor", Function(v As cSurveyVendor) v.FFVendorID = 10002)
            ' SetChecked writes the box's binding at once, so the flag is in the survey before
            ' Print Single saves it.
            SetChecked(view, "chkReturnToLocalAgency", True)
            ' The row is selected after the tick because Print Single prints the current row's
            ' vendor.
            SelectRow(view, "grdVendor", Function(v As cSurveyVendor) v.FFVendorID = 10002)
            ' A new snapshot, so the earlier Print All requests are not counted again.
            before = app.ReportFiles()
            Press(view, "btnPrintSingle")
            Dim printed As Dictionary(Of String, String) = app.Reports(55, spot, before).Single()
            Assert.Equal("10002", printed("@vendorFFids"))
            Assert.Equal("Luis Romero", printed("@returnName"))
            Assert.Equal("1200 Market Street", printed("@returnAddrLine1"))

            ' A blank form is printed without a vendor's prices.
            before = app.ReportFiles()
            Press(view, "btnPrintBlank")
            ' Exactly one new request of report 57 is expected, and its @IncludeVendor line reads
            ' False for the blank form.
            Assert.Equal("False", app.Reports(57, spot, before).Single()("@IncludeVendor"))
        End Using
    End Sub

    <Fact>
    Public Sub AVendorsReturnIsRecordedInThePricePopup()
        Using app As New PriceSurveyProgram()
            Dim view As Form = app.Open("nodeRecordSurvey")
            ' Eight prices for the eight foods of the popup's grid, taken in row order;
            ' RecordPrices dequeues one per row.
            RecordPrices(view, 10001, {"3.89", "4.79", "2.89", "3.95", "3.35", "3.29", "3.59", "3.15"})
            Dim vendor As cSurveyVendor = GridItems(Of cSurveyVendor)(view, "grdVendor").Single(Function(v) v.FFVendorID = 10001)
            Assert.Equal("Yes", vendor.IsEnteredString)
            ' The entered count follows the vendor's Yes at once, before any save.
            Assert.Equal("1", FindControl(view, "lblEnteredCount").Text)
            Assert.True(app.Save())

            Dim stored As BO.SurveyVendor = app.StoredSurvey("Spot check survey").SurveyVendorList.Single(Function(v) v.Vend_ID.Equals(New Guid("82000000-0000-0000-0000-000000000001")))
            ' Received yesterday and completed today, matching the two dates RecordPrices picks in
            ' the popup.
            Assert.Equal(Date.Today.AddDays(-1), stored.ReceivedDt.Value.Date)
            Assert.Equal(Date.Today, stored.Completeddt.Value.Date)
            Assert.Equal(8, app.Server.GetSurveyProduct(stored.ID).SurveyProductList.Length)
            ' The first price typed lands on this food, so the popup's first row is this food's.
            Assert.Equal(3.89D, app.Server.GetSurveyProduct(stored.ID).SurveyProductList.Single(Function(p) p.DP_ID.Equals(New Guid("33000000-0000-0000-0000-000000000010"))).PriceAmt.Value)
        End Using
    End Sub

    <Fact>
    Public Sub CalculatingASurveyOpensItsResultsPerContainerAndPeerGroup()
        Using app As New PriceSurveyProgram()
            ' Opens Record Survey with the delivery method given and the default AVG type, selects
            ' the annual survey and presses Calculate; the screen shown next is returned.
            Dim results As Form = app.Calculate(AnnualSurvey, "FI")
            Assert.IsType(Of ApplyResults)(results)
            Dim rows = GridItems(Of cSurveyResultsDetail)(results, "grdDetail")
            ' 8 containers priced by peer group 1 (one vendor), 2 (two vendors) and statewide 9 (all three).
            Assert.Equal(24, rows.Count)
            Dim cereal2 As cSurveyResultsDetail = rows.Single(Function(d) d.PCon_ID.Equals(CerealContainer) AndAlso d.PG_ID.Equals(PeerGroup2))
            Assert.Equal(2, cereal2.AverageSample)
            Assert.Equal(3.89D, cereal2.AvgPriceAmt.Value)
            Dim cerealState As cSurveyResultsDetail = rows.Single(Function(d) d.PCon_ID.Equals(CerealContainer) AndAlso d.PG_ID.Equals(StatewidePeerGroup))
            Assert.Equal(3, cerealState.AverageSample)
            ' Worked: two vendors averaging 3.89 sum to 7.78. A statewide average of 3.82333 over
            ' three vendors means a sum of 11.47, so the third vendor's cereal price is 3.69.
            Assert.Equal(3.82333D, Decimal.Round(cerealState.AvgPriceAmt.Value, 5))
        End Using
    End Sub

    <Fact>
    Public Sub AppliedResultsBecomePeerGroupPricesFromTheEffectiveDate()
        Using app As New PriceSurveyProgram()
            Dim results As Form = app.Calculate(AnnualSurvey, "FI")
            Dim effective As Date = Date.Today.AddDays(10)
            ' Include All comes first, so all 24 rows are applied, as the count of applied prices
            ' shows.
            Press(results, "btnIncludeAll")
            Dim grid As DataGridView = DirectCast(FindControl(results, "grdDetail"), DataGridView)
            Dim cheese2 As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) DirectCast(r.DataBoundItem, cSurveyResultsDetail).PCon_ID.Equals(CheeseContainer) AndAlso DirectCast(r.DataBoundItem, cSurveyResultsDetail).PG_ID.Equals(PeerGroup2))
            ' The override replaces the calculated price for cheese in peer group 2 only. Cereal
            ' in the same group keeps its calculated 3.89.
            TypeInto(grid, cheese2.Cells("grdOverridePrice"), "5.15")
            PickDate(results, "dtmEffectiveDt", effective)
            ' Yes answers the confirmation. The save that follows turns Apply Prices off again.
            Using boxes As New MessageBoxAnswers(DialogResult.Yes)
                Press(results, "btnApplyPrices")
                Assert.Equal("Apply the calculated prices?", boxes.Texts.Single())
            End Using
            ' Saved: the results are shown read-only again.
            Assert.False(FindControl(results, "btnApplyPrices").Enabled)

            ' Applied prices are picked out by their effective date. Because effective is a
            ' midnight date, comparing Date parts matches the date picked.
            Dim applied = app.Server.GetPriceSurvey().ContainerPeerGroupList.Where(Function(c) c.EffectiveDt.Date = effective).ToList()
            Assert.Equal(24, applied.Count)
            Assert.Equal(5.15D, applied.Single(Function(c) c.PCon_ID.Equals(CheeseContainer) AndAlso c.PG_ID.Equals(PeerGroup2)).PriceAmt)
            Assert.Equal(3.89D, applied.Single(Function(c) c.PCon_ID.Equals(CerealContainer) AndAlso c.PG_ID.Equals(PeerGroup2)).PriceAmt)
        End Using
    End Sub

    <Fact>
    Public Sub TheResultsGridTakesTheKeysWhenClickedAfterAnApplyPricesBox()
        Using app As New PriceSurveyProgram()
            Dim results As Form = app.Calculate(AnnualSurvey, "FI")
            ' Without an effective date the apply is refused with a box. After that box, a click
            ' must still give the grid the focus.
            Using boxes As New MessageBoxAnswers(DialogResult.OK)
                Press(results, "btnApplyPrices")
                Assert.Equal("Effective Date must have a value for this operation.", boxes.Texts.Single())
            End Using
            ' A click in an override price gives the grid the focus, where the keys typed go.
            Dim grid As DataGridView = DirectCast(FindControl(results, "grdDetail"), DataGridView)
            ' The override-price cell of the first row, in the grid's client coordinates.
            Dim price As Drawing.Rectangle = grid.GetCellDisplayRectangle(grid.Columns("grdOverridePrice").Index, 0, False)
            ' OnMouseDown is protected, so it is called through reflection with a left click 5
            ' pixels inside the cell, as a real click would reach the grid.
            GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, New Object() {New MouseEventArgs(MouseButtons.Left, 1, price.X + 5, price.Y + 5, 0)})
            Assert.True(grid.ContainsFocus)
        End Using
    End Sub

    <Fact>
    Public Sub AnOverridePriceOnlyPassedThroughLetsTheUserMoveOn()
        Using app As New PriceSurveyProgram()
            Dim results As Form = app.Calculate(AnnualSurvey, "FI")
            Dim grid As DataGridView = DirectCast(FindControl(results, "grdDetail"), DataGridView)
            ' TypeInto commits 4.99 and ends the edit.
            TypeInto(grid, grid.Rows(0).Cells("grdOverridePrice"), "4.99")
            ' The editor shows "$4.99000", which is not parsed as a price; nothing was changed.
            grid.CurrentCell = grid.Rows(0).Cells("grdOverridePrice")
            grid.BeginEdit(True)
            ' Setting CurrentCell ends the open edit before moving. The assertion shows that an
            ' edit which changed nothing does not hold the user in the price cell.
            grid.CurrentCell = grid.Rows(0).Cells("grdInclude")
            Assert.Equal("grdInclude", grid.CurrentCell.OwningColumn.Name)
        End Using
    End Sub

#End Region

#Region " Rules "

    <Fact>
    Public Sub ResultsTakeUnitPricesAndTheAverageOrMaximumAndAStandardDeviationPerGroup()
        Using app As New PriceSurveyProgram()
            ' Corn flakes come in boxes of 1.5 cereal containers: 5.40 is 3.60 a container.
            app.Server.SavePriceSurvey(New BO.PriceSurveyDatasetEntity With {
                .SurveyListList = {New BO.SurveyList With {.ID = StandardList, .SurveyListDetailList = {New BO.SurveyListDetail With {.ID = Guid.NewGuid(), .SL_ID = StandardList, .DP_ID = CornFlakes}}}},
                .SurveyProductList = {New BO.SurveyProduct With {.ID = Guid.NewGuid(), .SV_ID = AnnualVendor102, .DP_ID = CornFlakes, .PriceAmt = 5.4D}}})

            ' Calculated with the default AVG type; the cereal row of peer group 2 now has three
            ' samples.
            Dim average As cSurveyResultsDetail = CerealOfPeerGroup2(app.Calculate(AnnualSurvey, "FI"))
            ' 3.79, 3.60 and 3.99.
            Assert.Equal(3, average.AverageSample)
            ' Worked: (3.79 + 3.60 + 3.99) / 3 = 11.38 / 3 = 3.793333, rounded to 3.79333.
            Assert.Equal(3.79333D, Decimal.Round(average.AvgPriceAmt.Value, 5))
            ' Worked: the squared deviations from 3.79333 are about 0.00001, 0.03738 and 0.03868,
            ' summing to 0.07607. Divided by the 3 samples and rooted this gives 0.15923; dividing
            ' by 2 instead would give 0.19502.
            Assert.Equal(0.15923D, Decimal.Round(average.StandardDeviation.Value, 5))
        End Using
        ' A fresh program starts from the seed again, without the corn-flakes price, so the
        ' maximum is taken over the two original cereal prices.
        Using app As New PriceSurveyProgram()
            Dim maximum As cSurveyResultsDetail = CerealOfPeerGroup2(app.Calculate(AnnualSurvey, "FI", "MAX"))
            Assert.Equal(3.99D, maximum.AvgPriceAmt.Value)
            ' The results screen is the first visible control of the main workspace, as Current
            ' would return it.
            Dim results As Form = DirectCast(app.Shell.MainWorkspace.Controls.Cast(Of Control)().First(Function(c) c.Visible), Form)
            Dim alone As cSurveyResultsDetail = GridItems(Of cSurveyResultsDetail)(results, "grdDetail").First(Function(d) d.AverageSample = 1)
            ' A group priced by a single vendor has a standard deviation of zero.
            Assert.Equal(0D, alone.StandardDeviation.Value)
        End Using
    End Sub

    <Fact>
    Public Sub SurveysAndListsAreValidatedBeforeTheyAreSaved()
        Using app As New PriceSurveyProgram()
            ' A list with a food no longer sold may not be used by a survey.
            Dim oldList As Guid = Guid.NewGuid()
            ' A list built directly on the server and marked new. It holds only frozen juice,
            ' which the validation message below reports as no longer active.
            app.Server.SavePriceSurvey(New BO.PriceSurveyDatasetEntity With {
                .SurveyListList = {New BO.SurveyList With {.ID = oldList, .Name = "Old juice list", .isNew = True, .SurveyListDetailList = {New BO.SurveyListDetail With {.ID = Guid.NewGuid(), .SL_ID = oldList, .DP_ID = FrozenJuice}}}}})
            Dim view As Form = app.Open("nodeSetupSurvey")
            Navigate(view, "Add")
            ' Add alone raises these three messages in this order. With the parameters Open leaves
            ' in place, the price type is not among them.
            Assert.Equal({"Survey Name is required.", "Due Date is required.", "Survey List is required."}, app.Messages())
            SetText(view, "txtName", "Juice survey")
            PickDate(view, "dtmDueDate", Date.Today.AddDays(5))
            Choose(view, "cboSurveyList", oldList)
            ' Select All ticks the vendors. The list check is reported with the other messages,
            ' and the save is refused.
            Press(view, "btnSelectAll")
            Assert.Contains("The survey list holds foods that are no longer active.", app.Messages())
            Using boxes As New MessageBoxAnswers(DialogResult.OK)
                Assert.False(app.Save())
            End Using
            ' Nothing reached the server.
            Assert.Null(app.StoredSurvey("Juice survey"))
        End Using
        Using app As New PriceSurveyProgram()
            ' A list needs a name and at least one food.
            Dim view As Form = app.Open("nodeSurveyList")
            Navigate(view, "Add")
            ' Both messages are shown as soon as Add gives an empty list.
            Assert.Equal({"Survey List Name is required.", "UPC Detail Products is required."}, app.Messages())
        End Using
        Using app As New PriceSurveyProgram()
            ' Without EBT food delivery the price type is required as well.
            Dim view As Form = app.OpenWithParameters("nodeSetupSurvey", "FI", "AVG")
            Navigate(view, "Add")
            Assert.Contains("Survey Price Type is required.", app.Messages())
        End Using
    End Sub

    <Fact>
    Public Sub ASurveyWithRecordedResponsesCanBeNeitherEditedNorDeleted()
        Using app As New PriceSurveyProgram()
            Dim view As Form = app.Open("nodeSetupSurvey")
            Dim navigator As NavigatorUserControl = NavigatorOf(view)
            ' The first survey listed has no returns, so Edit is offered.
            Assert.True(NavigatorItem(view, "Edit").Enabled)
            Navigate(view, ">")
            ' One step forward lands on the annual survey, whose recorded responses turn Edit and
            ' Delete off.
            Assert.Equal(AnnualSurvey, DirectCast(navigator.BindingSource.Current, cPriceSurvey).ID)
            Assert.False(NavigatorItem(view, "Edit").Enabled)
            Assert.False(NavigatorItem(view, "Delete").Enabled)

            ' Back on a survey without returns, both are offered again.
            Navigate(view, "<")
            Assert.True(NavigatorItem(view, "Edit").Enabled)
            Assert.True(NavigatorItem(view, "Delete").Enabled)

            ' A list used by a survey may not be edited either.
            view = app.Open("nodeSurveyList")
            navigator = NavigatorOf(view)
            ' The position is set on the binding source directly, and Pump lets the screen react
            ' to the move before the navigator is checked.
            navigator.BindingSource.Position = navigator.BindingSource.IndexOf(navigator.BindingSource.Cast(Of cSurveyList)().Single(Function(l) l.ID.Equals(StandardList)))
            Pump()
            Assert.False(NavigatorItem(view, "Edit").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ASurveyWithRecordedResponsesStaysLockedAfterASaveAndAfterAnotherSurveyIsDeleted()
        Using app As New PriceSurveyProgram()
            Dim view As Form = app.Open("nodeSetupSurvey")
            Dim navigator As NavigatorUserControl = NavigatorOf(view)
            Navigate(view, ">")
            ' OK answers any box the save shows. After the save, the annual survey's Edit and
            ' Delete must stay off.
            Using boxes As New MessageBoxAnswers(DialogResult.OK)
                Assert.True(app.Save())
            End Using
            Assert.False(NavigatorItem(view, "Edit").Enabled)
            Assert.False(NavigatorItem(view, "Delete").Enabled)

            ' A survey added from there and saved has no returns: both are offered.
            Navigate(view, "Add")
            SetText(view, "txtName", "Winter survey")
            PickDate(view, "dtmDueDate", Date.Today.AddDays(20))
            Choose(view, "cboSurveyList", StandardList)
            Press(view, "btnSelectAll")
            Assert.True(app.Save())
            Assert.True(NavigatorItem(view, "Edit").Enabled)
            Assert.True(NavigatorItem(view, "Delete").Enabled)

            ' The spot survey is made current and deleted. The binding source then falls on the
            ' annual survey, which must still be locked.
            navigator.BindingSource.Position = navigator.BindingSource.IndexOf(navigator.BindingSource.Cast(Of cPriceSurvey)().Single(Function(s) s.ID.Equals(SpotSurvey)))
            Using boxes As New MessageBoxAnswers(DialogResult.Yes)
                Navigate(view, "Delete")
            End Using
            Assert.Equal(AnnualSurvey, DirectCast(navigator.BindingSource.Current, cPriceSurvey).ID)
            Assert.False(NavigatorItem(view, "Edit").Enabled)
            Assert.False(NavigatorItem(view, "Delete").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TheDueDateLeftWithTheFocusOnAMoveToBrowseModeTakesNoKeys()
        Using app As New PriceSurveyProgram()
            Dim view As Form = app.Open("nodeSetupSurvey")
            Dim box As Control = FindControl(view, "dtmDueDate")
            ' Edit, then focus the due date, then move: the move puts the screen in browse mode
            ' while the picker keeps the focus.
            Navigate(view, "Edit")
            box.Focus()
            Navigate(view, ">")
            Dim survey As cPriceSurvey = DirectCast(NavigatorOf(view).BindingSource.Current, cPriceSurvey)
            Dim dueDate As Nullable(Of Date) = survey.DueDt
            ' TestHelpers is named so that this class's own Press, which clicks a button by name,
            ' is not picked. The keys go to the picker as keystrokes.
            TestHelpers.Press(box, Keys.Up)
            TestHelpers.Press(box, Keys.Delete)
            ' Neither key may change the survey's due date.
            Assert.Equal(dueDate, survey.DueDt)
        End Using
    End Sub

    <Fact>
    Public Sub TheSurveyPickedAfterOneHandedOverStaysCurrentWhenAVendorsPopupCloses()
        Using app As New PriceSurveyProgram()
            ' The annual survey is chosen, another screen is opened, and Record Survey is opened
            ' again. The choice must carry over to the reopened screen.
            Dim navigator As NavigatorUserControl = NavigatorOf(app.Open("nodeRecordSurvey"))
            navigator.BindingSource.Position = navigator.BindingSource.IndexOf(navigator.BindingSource.Cast(Of cPriceSurvey)().Single(Function(s) s.ID.Equals(AnnualSurvey)))
            Pump()
            app.Open("nodeSurveyList")
            Dim view As Form = app.Open("nodeRecordSurvey")
            navigator = NavigatorOf(view)
            Assert.Equal(AnnualSurvey, DirectCast(navigator.BindingSource.Current, cPriceSurvey).ID)

            navigator.BindingSource.Position = navigator.BindingSource.IndexOf(navigator.BindingSource.Cast(Of cPriceSurvey)().Single(Function(s) s.ID.Equals(SpotSurvey)))
            Pump()
            ' The actor is set up before the link is clicked, because the click opens a modal
            ' popup and returns only after the popup closes. The actor's timer runs inside the
            ' popup's message loop and presses Close.
            Using popup As New PopupActor(Sub(dialog As Form) Press(dialog, "btnClose"))
                ClickLink(view, "grdVendor", "grdName", Function(v As cSurveyVendor) v.FFVendorID = 10001)
                Assert.True(popup.Done)
            End Using
            ' Closing the popup must leave the spot survey current, not the survey chosen before.
            Assert.Equal(SpotSurvey, DirectCast(navigator.BindingSource.Current, cPriceSurvey).ID)
        End Using
    End Sub

    <Fact>
    Public Sub CalculateIsOfferedAgainWhenASurveyIsOpenedAfterItsRecordedPricesAreSaved()
        Using app As New PriceSurveyProgram()
            Dim view As Form = app.OpenWithParameters("nodeRecordSurvey", "FI", "AVG")
            ' All eight prices are 3.49, then the survey is saved. Calculate must be offered both
            ' before the save and after Record Survey is reopened on the same survey.
            RecordPrices(view, 10001, Enumerable.Repeat("3.49", 8))
            Assert.True(FindControl(view, "btnCalculate").Enabled)
            Assert.True(app.Save())

            app.Open("nodeSurveyList")
            view = app.Open("nodeRecordSurvey")
            Assert.Equal(SpotSurvey, DirectCast(NavigatorOf(view).BindingSource.Current, cPriceSurvey).ID)
            Assert.True(FindControl(view, "btnCalculate").Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Space on a list's Include box that the mouse wheel scrolled out of view brings the box back
    ''' into view before it ticks it.
    ''' </summary>
    <Fact>
    Public Sub SpaceOnAnIncludeBoxScrolledAwayBringsItBackBeforeTickingIt()
        Using app As New PriceSurveyProgram()
            Dim view As Form = app.Open("nodeSurveyList")
            ' Edit mode, so the Include boxes take keys.
            Navigate(view, "Edit")
            Dim grid As DataGridView = DirectCast(FindControl(view, "grdDetail"), DataGridView)
            grid.Focus()
            ' The corn-flakes row is made current; three notches of the wheel then scroll it out
            ' of view.
            grid.CurrentCell = RowOf(grid, Function(d As cSurveyListDetail) d.DP_ID.Equals(CornFlakes)).Cells("grdInclude")
            For notch As Integer = 1 To 3
                TurnTheWheelDown(grid)
            Next
            ' A display rectangle of height zero means the current cell is not shown.
            Assert.Equal(0, grid.GetCellDisplayRectangle(grid.CurrentCell.ColumnIndex, grid.CurrentCell.RowIndex, False).Height)
            ' Space must both scroll the row back fully inside the client area and tick the box.
            TestHelpers.Press(grid, Keys.Space)
            Dim shown As Drawing.Rectangle = grid.GetCellDisplayRectangle(grid.CurrentCell.ColumnIndex, grid.CurrentCell.RowIndex, False)
            Assert.True(shown.Height > 0 AndAlso grid.ClientRectangle.Contains(shown))
            Assert.True(CBool(grid.CurrentCell.Value))
        End Using
    End Sub

    ''' <summary>
    ''' After a vendor's popup saved the survey on Print and closed, Record Survey lists every vendor
    ''' of the survey shown, also while the other surveys' lists are still being built.
    ''' </summary>
    <Fact>
    Public Sub TheSurveysVendorsAreListedWhenAVendorsPopupClosesAfterItsPrintSavedTheSurvey()
        Using app As New PriceSurveyProgram()
            Dim view As Form = app.Open("nodeRecordSurvey")
            Dim navigator As NavigatorUserControl = NavigatorOf(view)
            ' The annual survey is current before the popup opens.
            navigator.BindingSource.Position = navigator.BindingSource.IndexOf(navigator.BindingSource.Cast(Of cPriceSurvey)().Single(Function(s) s.ID.Equals(AnnualSurvey)))
            Pump()
            ' The lists built in the background are built only once the popup has closed, as on a
            ' busy machine.
            Dim background As New HeldTasks()
            ' The popup's work sets two dates, prints (which saves the survey first) and closes.
            Using popup As New PopupActor(
                Sub(dialog As Form)
                    PickDate(dialog, "dtmReceivedDate", Date.Today.AddDays(-2))
                    PickDate(dialog, "dtmEnteredDate", Date.Today.AddDays(-1))
                    Try
                        Press(dialog, "btnPrint")
                    Catch ex As Drawing.Printing.InvalidPrinterException
                        ' No printer here; the survey was saved before the report was printed.
                    End Try
                    Press(dialog, "btnClose")
                End Sub)
                ' The click runs as a task of HeldTasks, so tasks queued to the current scheduler
                ' while it runs are held instead of run.
                background.Run(Sub() ClickLink(view, "grdVendor", "grdName", Function(v As cSurveyVendor) v.FFVendorID = 10003))
                Assert.True(popup.Done)
            End Using
            ' All three vendors must be listed even though the held work has not run yet.
            Assert.Equal({10001, 10002, 10003}, GridItems(Of cSurveyVendor)(view, "grdVendor").Select(Function(v) v.FFVendorID).OrderBy(Function(id) id))
            ' The held tasks run at the end, so none is left pending when the program is disposed.
            background.RunHeld()
        End Using
    End Sub

#End Region

#Region " Driving the screens "

    ''' <summary>
    ''' The cereal-container row of peer group 2 in a results screen. Single throws unless the pair
    ''' occurs exactly once.
    ''' </summary>
    Private Shared Function CerealOfPeerGroup2(ByVal results As Form) As cSurveyResultsDetail
        Return GridItems(Of cSurveyResultsDetail)(results, "grdDetail").Single(Function(d) d.PCon_ID.Equals(CerealContainer) AndAlso d.PG_ID.Equals(PeerGroup2))
    End Function

    ''' <summary>
    ''' Five DoEvents passes. Messages posted while one pass runs are handled by the next, and a
    ''' single pass would leave them waiting.
    ''' </summary>
    Private Shared Sub Pump()
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Searches all nested controls. Single throws unless exactly one control has the name.
    ''' </summary>
    Private Shared Function FindControl(ByVal view As Control, ByVal name As String) As Control
        Return view.Controls.Find(name, True).Single()
    End Function

    ''' <summary>
    ''' Only the view's direct children are searched, and the first navigator found is used.
    ''' </summary>
    Private Shared Function NavigatorOf(ByVal view As Control) As NavigatorUserControl
        Return view.Controls.OfType(Of NavigatorUserControl)().First()
    End Function

    ''' <summary>
    ''' Any tool-strip item with the text matches, not only buttons. First throws if none does.
    ''' </summary>
    Private Shared Function NavigatorItem(ByVal view As Control, ByVal text As String) As ToolStripItem
        Return NavigatorOf(view).baseNavigator.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = text)
    End Function

    ''' <summary>Clicks a button of the screen's navigator.</summary>
    Private Shared Sub Navigate(ByVal view As Control, ByVal text As String)
        ' Pump after the click, so the screen's response is processed before the test reads it.
        NavigatorItem(view, text).PerformClick()
        Pump()
    End Sub

    Private Shared Sub Press(ByVal view As Control, ByVal name As String)
        ' Button.PerformClick raises Click only when the button can be selected and the active
        ' control validates. Pressing a disabled button has no effect.
        DirectCast(FindControl(view, name), Button).PerformClick()
        Pump()
    End Sub

    ''' <summary>
    ''' Records a vendor's prices in its popup, one for each food in turn, received yesterday and
    ''' entered today.
    ''' </summary>
    Private Shared Sub RecordPrices(ByVal view As Form, ByVal ffVendorId As Integer, ByVal prices As IEnumerable(Of String))
        ' One price per popup row, in order. Dequeue throws if fewer prices are given than the
        ' popup has rows.
        Dim queued As New Queue(Of String)(prices)
        ' Created before the link is clicked, because the click opens the modal popup and
        ' ClickLink returns only once the work has closed it.
        Using popup As New PopupActor(
            Sub(dialog As Form)
                Dim grid As DataGridView = DirectCast(FindControl(dialog, "grdSurveyProduct"), DataGridView)
                For Each row As DataGridViewRow In grid.Rows
                    TypeInto(grid, row.Cells("grdPrice"), queued.Dequeue())
                Next
                PickDate(dialog, "dtmReceivedDate", Date.Today.AddDays(-1))
                PickDate(dialog, "dtmEnteredDate", Date.Today)
                Press(dialog, "btnClose")
            End Sub)
            ClickLink(view, "grdVendor", "grdName", Function(v As cSurveyVendor) v.FFVendorID = ffVendorId)
            ' Done shows the popup was found and worked. Without this check, a popup that never
            ' opened would go unnoticed.
            Assert.True(popup.Done)
        End Using
    End Sub

    ''' <summary>Runs a handler of the view as its control's event would.</summary>
    Private Shared Sub InvokeHandler(ByVal view As Control, ByVal handler As String)
        ' The handler is looked up by name among non-public instance methods and called with the
        ' view as sender. GetMethod returns Nothing for an unknown name, so Invoke then fails.
        view.GetType().GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(view, New Object() {view, EventArgs.Empty})
        Pump()
    End Sub

    ''' <summary>Types into a text box and leaves it, so its binding writes the text.</summary>
    Private Shared Sub SetText(ByVal view As Control, ByVal name As String, ByVal text As String)
        Dim box As Control = FindControl(view, name)
        ' Setting Text does not update the bound record, because a binding writes on validation by
        ' default. WriteValue pushes each binding's value now, as leaving the box would.
        box.Text = text
        For Each b As Binding In box.DataBindings
            b.WriteValue()
        Next
        Pump()
    End Sub

    Private Shared Sub SetChecked(ByVal view As Control, ByVal name As String, ByVal value As Boolean)
        Dim box As CheckBox = DirectCast(FindControl(view, name), CheckBox)
        ' Unlike SetText, no Pump follows here; the caller's next step pumps.
        box.Checked = value
        For Each b As Binding In box.DataBindings
            b.WriteValue()
        Next
    End Sub

    ''' <summary>Picks an entry of a drop-down as the user does (the selection is committed).</summary>
    Private Shared Sub Choose(ByVal view As Control, ByVal name As String, ByVal value As Guid)
        Dim combo As ComboBox = DirectCast(FindControl(view, name), ComboBox)
        ' Assigning SelectedValue does not raise SelectionChangeCommitted, which a combo box
        ' raises only for a user's pick. The protected OnSelectionChangeCommitted is invoked
        ' through reflection to raise it as a pick would.
        combo.SelectedValue = value
        For Each b As Binding In combo.DataBindings
            b.WriteValue()
        Next
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(combo, New Object() {EventArgs.Empty})
        Pump()
    End Sub

    ''' <summary>Picks a date in a date picker's calendar.</summary>
    Private Shared Sub PickDate(ByVal view As Control, ByVal name As String, ByVal value As Date)
        Dim picker As DateTimePicker = DirectCast(FindControl(view, name), DateTimePicker)
        ' Setting Value raises ValueChanged only when the date differs from the current one. Pump
        ' lets the screen handle the event.
        picker.Value = value
        Pump()
    End Sub

    Private Shared Function GridItems(Of T)(ByVal view As Control, ByVal name As String) As List(Of T)
        Dim grid As DataGridView = DirectCast(FindControl(view, name), DataGridView)
        ' Each row's bound item cast to T, in the grid's row order; a row without a bound item
        ' gives Nothing.
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) DirectCast(r.DataBoundItem, T)).ToList()
    End Function

    Private Shared Function RowOf(Of T)(ByVal grid As DataGridView, ByVal match As Func(Of T, Boolean)) As DataGridViewRow
        ' First throws if no row matches.
        Return grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) match(DirectCast(r.DataBoundItem, T)))
    End Function

    Private Shared Sub SelectRow(Of T)(ByVal view As Control, ByVal name As String, ByVal match As Func(Of T, Boolean))
        Dim grid As DataGridView = DirectCast(FindControl(view, name), DataGridView)
        ' The row's first cell becomes current, which also makes that row the current record.
        grid.CurrentCell = RowOf(grid, match).Cells(0)
        Pump()
    End Sub

    ''' <summary>Clicks the Include check box of the row.</summary>
    Private Shared Sub TickInclude(Of T)(ByVal view As Control, ByVal name As String, ByVal match As Func(Of T, Boolean))
        Dim grid As DataGridView = DirectCast(FindControl(view, name), DataGridView)
        Dim cell As DataGridViewCell = RowOf(grid, match).Cells("grdInclude")
        ' The cell is made current before the content click, so the grid's handlers see the row
        ' being ticked as current.
        grid.CurrentCell = cell
        ClickContent(grid, cell)
    End Sub

    Private Shared Sub ClickLink(Of T)(ByVal view As Control, ByVal name As String, ByVal column As String, ByVal match As Func(Of T, Boolean))
        Dim grid As DataGridView = DirectCast(FindControl(view, name), DataGridView)
        Dim cell As DataGridViewCell = RowOf(grid, match).Cells(column)
        grid.CurrentCell = cell
        ClickContent(grid, cell)
    End Sub

    Private Shared Sub ClickContent(ByVal grid As DataGridView, ByVal cell As DataGridViewCell)
        ' OnCellContentClick is protected. Calling it through reflection raises CellContentClick
        ' for the cell without needing screen coordinates.
        GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, New Object() {New DataGridViewCellEventArgs(cell.ColumnIndex, cell.RowIndex)})
        Pump()
    End Sub

    ''' <summary>Types a value into a grid cell and ends the edit.</summary>
    Private Shared Sub TypeInto(ByVal grid As DataGridView, ByVal cell As DataGridViewCell, ByVal text As String)
        grid.CurrentCell = cell
        ' BeginEdit(True) selects all of the editor's text, the new text replaces it, and EndEdit
        ' parses and commits it to the cell.
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        grid.EndEdit()
        Pump()
    End Sub

#End Region

#Region " The program "

    ''' <summary>
    ''' The program as the shell starts it, window shown; each one has its own server with the
    ''' seed data.
    ''' </summary>
    Private NotInheritable Class PriceSurveyProgram
        Implements IDisposable

        ''' <summary>
        ''' The root work item the shell is started with; services and event topics are reached
        ''' through it.
        ''' </summary>
        Public ReadOnly Root As New WorkItem()
        Public ReadOnly Shell As TALMEBEX.Shell.ShellForm
        ''' <summary>
        ''' Once added to Root.Items, it keeps the last message list the screens sent on
        ''' ShowMessages.
        ''' </summary>
        Private ReadOnly _messages As New MessageListener()
        ''' <summary>
        ''' Temporary parameter folders made by OpenWithParameters, deleted on Dispose.
        ''' </summary>
        Private ReadOnly _folders As New List(Of String)

        Public Sub New()
            Shell = TALMEBEX.Shell.Program.Start(Root)
            ' Adding the listener to the work item's items lets the event broker wire its
            ' EventSubscription. This happens before any screen opens, so the first messages are
            ' caught.
            Root.Items.Add(_messages)
            ' The shell is shown so its controls get handles, and focus and visibility behave as
            ' they do for a user. Pump lets the first layout settle.
            Shell.Show()
            Pump()
        End Sub

        Public ReadOnly Property Server As VendorManagementServer
            Get
                ' The proxy service is cast to the in-process server, so tests can read and write
                ' its data directly.
                Return DirectCast(Root.Services.Get(Of IVendorManagementProxyService)(True), VendorManagementServer)
            End Get
        End Property

        ''' <summary>Clicks the tree node and returns the screen shown.</summary>
        Public Function Open(ByVal nodeName As String) As Form
            Dim tree As TreeView = DirectCast(Shell.Controls.Find("tvNavigation", True).Single(), TreeView)
            Dim node As TreeNode = tree.Nodes.Find(nodeName, True).Single()
            ' OpenNode is given the node's name and tag, as a tree click passes them.
            Shell.OpenNode(node, New NodeClickInfo(node.Name, CStr(node.Tag)))
            Pump()
            Return Current()
        End Function

        Public Function Current() As Form
            ' The first visible control of the main workspace is taken as the screen shown. The
            ' cast fails if it is not a Form.
            Return DirectCast(Shell.MainWorkspace.Controls.Cast(Of Control)().First(Function(c) c.Visible), Form)
        End Function

        ''' <summary>
        ''' Opens a screen as its node does, in a work item whose system parameters say that food
        ''' benefits are delivered as deliveryMethod and survey prices calculated as calcType.
        ''' </summary>
        Public Function OpenWithParameters(ByVal nodeName As String, ByVal deliveryMethod As String, ByVal calcType As String) As Form
            ' Each call gets its own folder, so two parameter sets in one test never overwrite
            ' each other.
            Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "pricesurveys" & Guid.NewGuid().ToString("N"))
            IO.Directory.CreateDirectory(folder)
            _folders.Add(folder)
            ' The program's parameters.xml beside the test binaries is copied with two values
            ' changed; all other parameters stay as they are.
            Dim parameters As XDocument = XDocument.Load(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "parameters.xml"))
            For Each parameter As XElement In parameters.Root.Elements("parameter")
                ' Both parameters hold their value in the character attribute.
                Select Case CStr(parameter.Attribute("name"))
                    Case "System.FoodBenefitDeliveryMethod"
                        parameter.SetAttributeValue("character", deliveryMethod)
                    Case "Vendor.PriceSurveyStateCalcType"
                        parameter.SetAttributeValue("character", calcType)
                End Select
            Next
            parameters.Save(IO.Path.Combine(folder, "parameters.xml"))

            ' The parameters are given to the work item of the price-survey screens, and the node is
            ' opened again so that its screen is built with them.
            Dim first As Form = Open(nodeName)
            ' The screen's presenter is read from its private _presenter field, and then its
            ' WorkItem property, to reach the work item of the price-survey screens.
            Dim presenter As Object = first.GetType().GetField("_presenter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(first)
            Dim screens As WorkItem = DirectCast(presenter.GetType().GetProperty("WorkItem").GetValue(presenter, Nothing), WorkItem)
            ' The new service reads the parameter file from the new folder.
            screens.Services.Add(Of ISystemParameterService)(New SystemParameterService(folder))
            ' The node is opened again so the screen is built with the new parameters; that second
            ' screen is returned.
            Return Open(nodeName)
        End Function

        ''' <summary>
        ''' Calculates the survey's results on the record survey screen and returns the results
        ''' screen that follows.
        ''' </summary>
        Public Function Calculate(ByVal surveyId As Guid, ByVal deliveryMethod As String, Optional ByVal calcType As String = "AVG") As Form
            Dim view As Form = OpenWithParameters("nodeRecordSurvey", deliveryMethod, calcType)
            Dim navigator As NavigatorUserControl = NavigatorOf(view)
            ' The survey is made current through the binding source, and Pump lets the screen load
            ' it before Calculate is pressed.
            navigator.BindingSource.Position = navigator.BindingSource.IndexOf(navigator.BindingSource.Cast(Of cPriceSurvey)().Single(Function(s) s.ID.Equals(surveyId)))
            Pump()
            Press(view, "btnCalculate")
            Return Current()
        End Function

        ''' <summary>Saves the open screen as the shell's Save does; True when it was saved.</summary>
        Public Function Save() As Boolean
            Dim e As New EventArgs(Of Boolean)(False)
            ' The shell is the sender. e.Data starts False and becomes True only if a subscriber
            ' sets it after saving, so a refused save returns False.
            Root.EventTopics("Save").Fire(Shell, e, Root, PublicationScope.Global)
            Pump()
            Return e.Data
        End Function

        ''' <summary>The messages of the last validation the screen showed, with their numbers.</summary>
        Public Function Messages() As List(Of String)
            ' The list is replaced on every ShowMessages, so it holds only the latest validation.
            Return _messages.Texts
        End Function

        Public Function StoredList(ByVal name As String) As BO.SurveyList
            ' Read fresh from the server on each call. Returns Nothing when no list has the name,
            ' and SingleOrDefault throws if two do.
            Return Server.GetPriceSurvey().SurveyListList.SingleOrDefault(Function(l) l.Name = name)
        End Function

        Public Function StoredSurvey(ByVal name As String) As BO.PriceSurvey
            Return Server.GetPriceSurvey().PriceSurveyList.SingleOrDefault(Function(s) s.Name = name)
        End Function

        ''' <summary>The report requests written so far (the report server writes one file each).</summary>
        Public Function ReportFiles() As HashSet(Of String)
            ' The folder comes from TALMEBEX_OUTPUT_DIR when that is set, otherwise from Output
            ' under the test binaries' folder.
            Dim folder As String = Environment.GetEnvironmentVariable("TALMEBEX_OUTPUT_DIR")
            If String.IsNullOrEmpty(folder) Then folder = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Output")
            ' Created so that GetFiles does not fail before any report has been written.
            IO.Directory.CreateDirectory(folder)
            ' Full paths of the request files, kept as a set for the membership test in Reports.
            Return New HashSet(Of String)(IO.Directory.GetFiles(folder, "Report*.txt"))
        End Function

        ''' <summary>The requests of report reportId for the survey made since the files given were written.</summary>
        Public Function Reports(ByVal reportId As Integer, ByVal surveyId As String, ByVal earlier As HashSet(Of String)) As List(Of Dictionary(Of String, String))
            Dim found As New List(Of Dictionary(Of String, String))
            For Each file As String In ReportFiles()
                ' Files already in earlier are skipped. The underscore keeps report numbers apart:
                ' report 55 uses the prefix Report55_, which a Report557_ file does not share.
                If earlier.Contains(file) OrElse Not IO.Path.GetFileName(file).StartsWith(String.Format("Report{0}_", reportId)) Then Continue For
                Dim values As New Dictionary(Of String, String)
                For Each line As String In IO.File.ReadAllLines(file)
                    ' Each line splits at the first " = " only, so a value containing " = " stays
                    ' whole. Lines without it are ignored, and a repeated name keeps its last
                    ' value.
                    Dim parts As String() = line.Split(New String() {" = "}, 2, StringSplitOptions.None)
                    If parts.Length = 2 Then values(parts(0)) = parts(1)
                Next
                ' Only requests for the given survey are kept, compared as exact text.
                If values.ContainsKey("@priceSurveyGuid") AndAlso values("@priceSurveyGuid") = surveyId Then found.Add(values)
            Next
            Return found
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Hide raises no closing events, so no save prompt appears. Each folder is then
            ' deleted with its files, and an IOException, such as one from a file still open, is
            ' ignored.
            Shell.Hide()
            For Each folder As String In _folders
                Try
                    IO.Directory.Delete(folder, True)
                Catch ex As IO.IOException
                End Try
            Next
        End Sub

    End Class

    ''' <summary>Keeps the messages the screens send to the shell's message list.</summary>
    Public Class MessageListener

        ''' <summary>
        ''' Starts empty and is replaced, not cleared, on each message event.
        ''' </summary>
        Public Texts As New List(Of String)

        ''' <summary>
        ''' Wired by the event broker to the ShowMessages topic once the listener is in a work
        ''' item's items.
        ''' </summary>
        <EventSubscription("ShowMessages")> _
        Public Sub OnShowMessages(ByVal sender As Object, ByVal e As EventArgs(Of TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage)))
            ' No data means no messages; otherwise the list holds each message's PublicErrorDc
            ' text in the order sent.
            Texts = If(e.Data Is Nothing, New List(Of String), e.Data.Select(Function(m) m.PublicErrorDc).ToList())
        End Sub

    End Class

    ''' <summary>
    ''' Works the popup window the screen opens (a modal dialog) once it is shown.
    ''' </summary>
    Private NotInheritable Class PopupActor
        Implements IDisposable

        ''' <summary>
        ''' Set once the popup is found, so later ticks do nothing and the test can check that the
        ''' popup was worked.
        ''' </summary>
        Public Done As Boolean
        Private ReadOnly _work As Action(Of Form)
        Private ReadOnly _timer As New Timer()

        Public Sub New(ByVal work As Action(Of Form))
            _work = work
            ' Polls every 100 ms. A Windows Forms timer ticks on the UI thread, also inside a
            ' modal dialog's message loop, which is how it reaches a popup that blocks the test.
            _timer.Interval = 100
            AddHandler _timer.Tick, AddressOf OnTick
            _timer.Start()
        End Sub

        Private Sub OnTick(ByVal sender As Object, ByVal e As EventArgs)
            If Done Then Return
            ' A copy of OpenForms is walked, because the work can open or close forms while the
            ' loop runs.
            For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
                ' Only a shown modal dialog that directly holds a RecordSurveyPopUp matches.
                If dialog.Modal AndAlso dialog.Visible AndAlso dialog.Controls.OfType(Of RecordSurveyPopUp)().Any() Then
                    ' Done is set and the timer stopped before the work runs. The work pumps
                    ' messages, and a tick during it would otherwise start the work a second time.
                    Done = True
                    _timer.Stop()
                    _work(dialog)
                    Exit For
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Stop()
            _timer.Dispose()
        End Sub

    End Class

    ''' <summary>
    ''' Runs work as the scheduler of the tasks it starts, and holds those back until RunHeld, as a
    ''' thread pool busy elsewhere would.
    ''' </summary>
    Private NotInheritable Class HeldTasks
        Inherits Threading.Tasks.TaskScheduler

        ''' <summary>
        ''' Tasks queued to this scheduler, kept until RunHeld.
        ''' </summary>
        Private ReadOnly _held As New List(Of Threading.Tasks.Task)

        Public Sub Run(ByVal work As Action)
            ' RunSynchronously on this scheduler runs the work inline on the calling thread, with
            ' this scheduler as TaskScheduler.Current. Tasks the work starts on the current
            ' scheduler therefore reach QueueTask and are held.
            Dim task As New Threading.Tasks.Task(work)
            task.RunSynchronously(Me)
            task.Wait()
        End Sub

        Public Sub RunHeld()
            ' A copy is walked because a held task may queue more when it runs; those run only on
            ' a later RunHeld.
            For Each task As Threading.Tasks.Task In _held.ToList()
                TryExecuteTask(task)
            Next
        End Sub

        Protected Overrides Sub QueueTask(ByVal task As Threading.Tasks.Task)
            _held.Add(task)
        End Sub

        Protected Overrides Function TryExecuteTaskInline(ByVal task As Threading.Tasks.Task, ByVal taskWasPreviouslyQueued As Boolean) As Boolean
            ' Only the Run call itself executes inline. A task that was already queued is refused,
            ' so waiting on a held task cannot run it before RunHeld.
            Return Not taskWasPreviouslyQueued AndAlso TryExecuteTask(task)
        End Function

        Protected Overrides Function GetScheduledTasks() As IEnumerable(Of Threading.Tasks.Task)
            ' Reports the held tasks when a debugger asks the scheduler for them.
            Return _held
        End Function

    End Class

#End Region

End Class
