Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.SystemParameterController.Services
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports Recon = TALMEBEX.AutoReconFiles
Imports TALMEBEX.VMViewModule

''' <summary>
''' The auto-recon part (006): the auto-recon files / daily activity screen opened on the RSR
''' window the search loads, its E2 details popup and its file adjustment popup, on the server's
''' seed (vendor 10001: file ARF0410112 without an adjustment, whose D4 line 2 has one E2 line
''' claimed 5.99 and paid 4.10; file ARF0410119 with an adjustment).
''' </summary>
Public Class AutoReconFilesTests

    Private Const FileWithoutAdjustment As String = "ARF0410112"
    Private Const FileWithAdjustment As String = "ARF0410119"

    <Fact>
    Public Sub AutoReconFilesShowTheWindowsFilesAndSaveTheD4LinesFlaggedForAdjustment()
        ' Auto-recon files are only shown when the EBT delivery method parameter is Offline, so
        ' every auto-recon test starts from this fixture; the daily activity test uses Online
        ' instead.
        Dim program As ProgramFixture = Offline(New ProgramFixture())
        ' The vendor's Guid is kept so that, after the reload below, the test can check the RSR
        ' still belongs to the same vendor.
        Dim id As Guid = LoadRSR(program, 10001)
        Using host As New ScreenHost(program, "RSR", New Drawing.Size(1200, 800), True)
            Dim view As Recon.AutoReconFiles = host.Open(Of Recon.AutoReconFiles)("NodeAutoReconFiles", "Auto Recon")
            Dim files As BindingSource = view.NavigatorControl.BindingSource
            Dim d4 As DataGridView = Find(Of DataGridView)(view, "grdD4Records")

            ' The file names are sorted before comparing, so the order in which the binding source
            ' lists the files does not matter; both seed files must be in the loaded window.
            Assert.Equal(New String() {FileWithoutAdjustment, FileWithAdjustment}, files.Cast(Of cARF)().Select(Function(f) f.FileNm).OrderBy(Function(n) n).ToArray())
            MoveTo(files, FileWithAdjustment)
            ' Institutions are shown by number and name; the file's adjustment is shown and locks it.
            Assert.Equal("12300000002 First State Bank", Find(Of Label)(view, "lblAcqInstIdValue").Text)
            ' Every D5 line of the file shows its originating institution in the same
            ' number-and-name form as the header label.
            Assert.All(Current(files).cARFD5List, Sub(d5) Assert.Equal("12300000002 First State Bank", d5.DisplayOrigAcqInstID))
            Assert.Equal("Yes", Find(Of Label)(view, "lblAdjcreated").Text)
            Assert.Equal("$1.89 CR", Find(Of Label)(view, "lblAmountValue").Text)
            ' A file that already has an adjustment is locked, so the navigator's Edit button is
            ' disabled on it.
            Assert.False(NavigatorButton(view, "Edit").Enabled)

            MoveTo(files, FileWithoutAdjustment)
            Assert.Equal("No", Find(Of Label)(view, "lblAdjcreated").Text)
            ' With no adjustment the amount label is blank rather than showing a zero amount.
            Assert.Equal(String.Empty, Find(Of Label)(view, "lblAmountValue").Text)
            ' The detail link stays disabled until at least one D4 line of the file is flagged, as
            ' the assertion after the tick shows.
            Assert.False(Find(Of LinkLabel)(view, "lnlDetail").Enabled)
            NavigatorButton(view, "Edit").PerformClick()
            ' Row 1 is the file's second D4 line; Tick commits the check box, so the flag reaches
            ' the cARFD4 record the grid is bound to.
            Tick(d4, 1)
            Assert.True(Current(files).cARFD4List(1).IncludeVenAdjIn.Value)
            Assert.True(Find(Of LinkLabel)(view, "lnlDetail").Enabled)

            ' Save returns the Data flag of the Save event, which starts False, so True means a
            ' handler reported success.
            Assert.True(Save(program))
        End Using

        ' Reloading the same window replaces the in-memory RSR with what the data service holds,
        ' so the checks below read the saved state rather than the edited objects.
        LoadRSR(program, 10001)
        Dim saved As cARF = program.DataService.VendorRSR.cARFList.Single(Function(f) f.FileNm = FileWithoutAdjustment)
        ' Ordering by RecSeqNr maps the grid's row 1 to the second sequence number: only that line
        ' is expected to be flagged, and a missing flag counts as False.
        Assert.Equal(New Boolean() {False, True}, saved.cARFD4List.OrderBy(Function(d) d.RecSeqNr).Select(Function(d) d.IncludeVenAdjIn.GetValueOrDefault()).ToArray())
        Assert.Equal(id, program.DataService.VendorRSR.ID)
    End Sub

    <Fact>
    Public Sub DailyActivityShowsTheFilesWithoutTheAdjustmentColumnsAndItsE2LinesStayUsable()
        ' Online delivery makes the same view the daily activity screen, which the assertions
        ' below expect to lack the adjustment controls.
        Dim program As ProgramFixture = WithEBTDeliveryMethod(New ProgramFixture(), "Online")
        LoadRSR(program, 10001)
        Using host As New ScreenHost(program, "RSR", New Drawing.Size(1200, 800), True)
            Dim view As Recon.AutoReconFiles = host.Open(Of Recon.AutoReconFiles)("nodeDailyActivity", "Daily Activity")
            Dim d4 As DataGridView = Find(Of DataGridView)(view, "grdD4Records")
            Dim d5 As DataGridView = Find(Of DataGridView)(view, "grdD5Records")
            ' The D4 grid has no Adj column at all here, and the D5 grid's columns shift so that
            ' date/time and user sit at positions 5 and 6.
            Assert.False(d4.Columns.Contains("ColAdj"))
            Assert.Equal(New String() {"colTxnDtTm", "colUser"}, {d5.Columns(5).Name, d5.Columns(6).Name})
            Assert.False(Find(Of GroupBox)(view, "grpVendorAdj").Visible)

            MoveTo(view.NavigatorControl.BindingSource, FileWithoutAdjustment)
            ' Message boxes are answered with OK, and the lambda runs against the popup that the
            ' D4 click opens, so its asserts run while that popup is shown.
            Using modals As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.OK,
                Sub(popup)
                    Dim e2 As DataGridView = Find(Of DataGridView)(popup, "grdE2Records")
                    Assert.False(e2.Columns("ColAdj").Visible)
                    ' Hiding the Adj column leaves required units directly before purchased units.
                    Assert.Equal(e2.Columns("colPurchasedUnits").Index - 1, e2.Columns("colRequiredUnits").Index)
                    Assert.False(Find(Of GroupBox)(popup, "grpVendorAdjustment").Visible)
                    ' Clicking a line and a header reads the hidden Adj column.
                    Invoke(e2, "OnCellClick", New DataGridViewCellEventArgs(e2.Columns("colCategory").Index, 0))
                    ' Row index -1 marks a header click; the header click must sort the grid
                    ' without failing on the hidden Adj column, and the sort glyph afterwards
                    ' shows ascending order.
                    Invoke(e2, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(e2.Columns("colCategory").Index, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
                    Assert.Equal(SortOrder.Ascending, e2.Columns("colCategory").HeaderCell.SortGlyphDirection)
                    Find(Of Button)(popup, "btnCancel").PerformClick()
                End Sub)
                ' A content click on column 0 of the D4 grid's second row opens the E2 popup for
                ' that D4 line.
                ClickCell(d4, 0, 1)
                modals.Check()
                ' No message box text may have been shown while the popup was opened and
                ' cancelled.
                Assert.Empty(modals.Texts)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub E2LinesOfAD4MakeAVendorAdjustmentThatIsSavedForTheRSRVendor()
        Dim program As ProgramFixture = Offline(New ProgramFixture())
        ' A vendor opened before stays loaded beside the RSR vendor.
        program.DataService.GetVendor(program.VendorId(10002))
        Dim id As Guid = LoadRSR(program, 10001)
        Using host As New ScreenHost(program, "RSR", New Drawing.Size(1200, 800), True)
            Dim view As Recon.AutoReconFiles = host.Open(Of Recon.AutoReconFiles)("NodeAutoReconFiles", "Auto Recon")
            MoveTo(view.NavigatorControl.BindingSource, FileWithoutAdjustment)
            Using modals As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.OK,
                Sub(popup)
                    Dim e2 As DataGridView = Find(Of DataGridView)(popup, "grdE2Records")
                    ' Row 0 is the D4's only E2 line in the seed: claimed 5.99, paid 4.10.
                    Tick(e2, 0)
                    Click(popup, "btnCalcAdjust")
                    ' Calculating puts a work adjustment on the D4's VendorARFD4List; Single fails
                    ' if the calculation made none or more than one.
                    Dim adjustment As cVendorAdjustment = DirectCast(popup, Recon.ARFE2Popup).CurrentD4.VendorARFD4List.Single()
                    ' 5.99 claimed minus 4.10 paid gives 1.89 for the one ticked line.
                    Assert.Equal(1.89D, adjustment.AdjAmount.Value)
                    Enter(Find(Of TextBox)(popup, "txtMemo"), "Price above the limit")
                    Click(popup, "btnCreateAdjust")
                End Sub)
                ClickCell(Find(Of DataGridView)(view, "grdD4Records"), 0, 1)
                modals.Check()
                ' Creating the adjustment saves everything and reports exactly this one message,
                ' so the test fires no separate Save.
                Assert.Equal(New String() {"Vendor Adjustment record generated and all data saved"}, modals.Texts.ToArray())
            End Using
        End Using

        LoadRSR(program, 10001)
        ' The generated description names the file and the D4 sequence number, which is how the
        ' new record is picked out after the reload.
        Dim made As cVendorAdjustment = program.DataService.VendorRSR.cVendorAdjustmentList.Single(Function(a) a.Description = "Created from " & FileWithoutAdjustment & " D4 Seq Nr 2")
        ' Vend_ID is the RSR vendor's Guid (10001), not the other vendor loaded earlier.
        Assert.Equal(id, made.Vend_ID)
        Assert.Equal(1.89D, made.AdjAmount.Value)
        Assert.Equal("Price above the limit", made.Memo)
        Dim line As cARFE2 = program.DataService.VendorRSR.cARFList.Single(Function(f) f.FileNm = FileWithoutAdjustment).cARFD4List.Single(Function(d) d.RecSeqNr = 2).cARFE2List.Single()
        ' The E2 line used for the adjustment is stored with its IncludeVenAdjIn flag set.
        Assert.True(line.IncludeVenAdjIn.Value)
    End Sub

    <Fact>
    Public Sub AfterTheE2LinesAreSortedALineAlreadyInAnAdjustmentStaysLockedAndALineTickedStaysOpen()
        Dim program As ProgramFixture = Offline(New ProgramFixture())
        LoadRSR(program, 10001)
        Dim d4 As cARFD4 = program.DataService.VendorRSR.cARFList.Single(Function(f) f.FileNm = FileWithoutAdjustment).cARFD4List.Single(Function(d) d.RecSeqNr = 2)
        Dim adjusted As cARFE2 = d4.cARFE2List.Single()
        ' Setting the flag directly stands for an E2 line that already belongs to an adjustment.
        adjusted.IncludeVenAdjIn = True
        ' A second line, claimed 4 and paid 3, gives the popup a line that can still be ticked.
        Dim ticked As New cARFE2 With {.ID = Guid.NewGuid(), .ARFD4_ID = d4.ID, .OrigAddSeqNr = 2, .ClaimedAmt = 4D, .PaidAmt = 3D, .MRCCd = "0002"}
        d4.cARFE2List.Add(ticked)
        Using host As New ScreenHost(program, "RSR", New Drawing.Size(1200, 800), True)
            Dim view As Recon.AutoReconFiles = host.Open(Of Recon.AutoReconFiles)("NodeAutoReconFiles", "Auto Recon")
            MoveTo(view.NavigatorControl.BindingSource, FileWithoutAdjustment)
            Using modals As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.OK,
                Sub(popup)
                    Dim e2 As DataGridView = Find(Of DataGridView)(popup, "grdE2Records")
                    ' The new line is ticked before the sort, so the asserts below can check that
                    ' the tick still tracks the same record after the rows are reordered.
                    Tick(e2, d4.cARFE2List.IndexOf(ticked))
                    ' A header click sorts the rows by claimed amount (5.99 and 4), reordering the
                    ' two lines.
                    Invoke(e2, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(e2.Columns("colClaimAmt").Index, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
                    Tick(e2, d4.cARFE2List.IndexOf(adjusted))
                    ' Clicking the already-adjusted line does not clear its flag; it stays locked.
                    Assert.True(adjusted.IncludeVenAdjIn.Value)
                    Tick(e2, d4.cARFE2List.IndexOf(ticked))
                    ' Clicking the ticked line again clears it, which shows it stayed editable
                    ' after the sort.
                    Assert.False(ticked.IncludeVenAdjIn.GetValueOrDefault())
                    ' With no line ticked for this work, calculation is disabled even though the
                    ' adjusted line keeps its flag.
                    Assert.False(Find(Of Button)(popup, "btnCalcAdjust").Enabled)
                    Click(popup, "btnCancel")
                End Sub)
                ClickCell(Find(Of DataGridView)(view, "grdD4Records"), 0, 1)
                modals.Check()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LookingAtAD4sE2LinesLeavesNothingToSaveWhenTheScreenIsLeft()
        Dim program As ProgramFixture = Offline(New ProgramFixture())
        LoadRSR(program, 10001)
        Using host As New ScreenHost(program, "RSR", New Drawing.Size(1200, 800), True)
            Dim view As Recon.AutoReconFiles = host.Open(Of Recon.AutoReconFiles)("NodeAutoReconFiles", "Auto Recon")
            ' Every popup that opens is simply cancelled.
            Using modals As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.OK, Sub(popup) Click(popup, "btnCancel"))
                ClickCell(Find(Of DataGridView)(view, "grdD4Records"), 0, 0)
                ' NextUnitOfWork tells the closing handler where the user is going, as navigating
                ' to the vendor search would.
                program.Root.State("NextUnitOfWork") = "nodeVendorSearch"
                Dim closing As New EventArgs(Of Boolean)(True)
                ' CloseYourView is fired with Data True, so a handler that vetoes the close, or
                ' asks to save pending changes, would show up in the asserts below.
                program.Root.EventTopics("CloseYourView").Fire(Nothing, closing, program.Root, PublicationScope.Global)
                modals.Check()
                Assert.Empty(modals.Texts)
                ' Data is still True and no message was shown: only looking at the E2 lines left
                ' no pending change that would block leaving.
                Assert.True(closing.Data)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub E2AdjustmentTakesTheTickedLinesAndNeedsAnAmountAndADescriptionAndCancelUndoesIt()
        Dim program As ProgramFixture = Offline(New ProgramFixture())
        LoadRSR(program, 10001)
        Dim rsr As cRSRVendor = program.DataService.VendorRSR
        ' The adjustment count before the popups, compared after each cancel to prove that nothing
        ' was added.
        Dim adjustments As Integer = rsr.cVendorAdjustmentList.Count
        Dim d4 As cARFD4 = rsr.cARFList.Single(Function(f) f.FileNm = FileWithoutAdjustment).cARFD4List.Single(Function(d) d.RecSeqNr = 2)
        ' Two more lines on the D4: one over-claimed, one approved.
        d4.cARFE2List.Add(New cARFE2 With {.ID = Guid.NewGuid(), .ARFD4_ID = d4.ID, .OrigAddSeqNr = 2, .ClaimedAmt = 4D, .PaidAmt = 3D, .MRCCd = "0002"})
        ' Claimed equals paid on this line, so it has nothing to adjust; the assert below expects
        ' its Adj cell to be read-only.
        d4.cARFE2List.Add(New cARFE2 With {.ID = Guid.NewGuid(), .ARFD4_ID = d4.ID, .OrigAddSeqNr = 3, .ClaimedAmt = 2D, .PaidAmt = 2D, .MRCCd = "0000"})
        Using host As New ScreenHost(program, "RSR", New Drawing.Size(1200, 800), True)
            Dim view As Recon.AutoReconFiles = host.Open(Of Recon.AutoReconFiles)("NodeAutoReconFiles", "Auto Recon")
            MoveTo(view.NavigatorControl.BindingSource, FileWithoutAdjustment)
            Using modals As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.OK,
                Sub(popup)
                    Dim e2 As DataGridView = Find(Of DataGridView)(popup, "grdE2Records")
                    Dim lines As ClientList(Of cARFE2) = DirectCast(popup, Recon.ARFE2Popup).CurrentD4.cARFE2List
                    Dim work As ClientList(Of cVendorAdjustment) = DirectCast(popup, Recon.ARFE2Popup).CurrentD4.VendorARFD4List
                    ' An approved line cannot be ticked.
                    Assert.True(e2.Rows(2).Cells("ColAdj").ReadOnly)
                    Tick(e2, 0)
                    Tick(e2, 1)
                    Click(popup, "btnCalcAdjust")
                    ' Both ticked lines are summed: (5.99 − 4.10) + (4 − 3) = 1.89 + 1.00 = 2.89.
                    Assert.Equal(2.89D, work.Single().AdjAmount.Value)
                    Tick(e2, 1)
                    ' Unticking the second line recalculates the same work adjustment back to 1.89
                    ' rather than adding another one.
                    Assert.Equal(1.89D, work.Single().AdjAmount.Value)
                    ' A zero amount is rejected with the same required message as an empty one.
                    Enter(Find(Of TextBox)(popup, "txtAmountValue"), "0")
                    Click(popup, "btnCreateAdjust")
                    Assert.Equal("9001 Adjustment Amount is required.", popup.Controls("lblBaseStatus").Text)
                    Enter(Find(Of TextBox)(popup, "txtAmountValue"), "1.50")
                    ' A description of only spaces counts as missing.
                    Enter(Find(Of TextBox)(popup, "txtDescription"), "   ")
                    Click(popup, "btnCreateAdjust")
                    Assert.Equal("9001 Description is required.", popup.Controls("lblBaseStatus").Text)
                    ' Neither failed create added an adjustment to the RSR.
                    Assert.Equal(adjustments, rsr.cVendorAdjustmentList.Count)
                    Click(popup, "btnCancel")
                    ' Cancel empties the work list and resets the ticked line's flag to no value
                    ' at all, not just to False.
                    Assert.Empty(work)
                    Assert.False(lines(0).IncludeVenAdjIn.HasValue)
                End Sub,
                Sub(popup)
                    ' With no line left ticked the work area is dropped.
                    Dim e2 As DataGridView = Find(Of DataGridView)(popup, "grdE2Records")
                    Tick(e2, 0)
                    Click(popup, "btnCalcAdjust")
                    ' Unticking the only ticked line removes the work adjustment without a cancel,
                    ' and calculation is disabled again.
                    Tick(e2, 0)
                    Assert.Empty(DirectCast(popup, Recon.ARFE2Popup).CurrentD4.VendorARFD4List)
                    Assert.False(Find(Of Button)(popup, "btnCalcAdjust").Enabled)
                    Click(popup, "btnCancel")
                End Sub,
                Sub(popup)
                    ' Opened read-only (as from an investigation), no line can be ticked.
                    Dim e2 As DataGridView = Find(Of DataGridView)(popup, "grdE2Records")
                    Tick(e2, 0)
                    ' In read-only mode the click leaves the record's flag unset and calculation
                    ' stays disabled.
                    Assert.False(DirectCast(popup, Recon.ARFE2Popup).CurrentD4.cARFE2List(0).IncludeVenAdjIn.GetValueOrDefault())
                    Assert.False(Find(Of Button)(popup, "btnCalcAdjust").Enabled)
                    Click(popup, "btnCancel")
                End Sub)
                ' The two clicks open the first two popups in turn; the third popup comes from the
                ' ARFE2PopupRO event fired with its read-only flag set to True.
                ClickCell(Find(Of DataGridView)(view, "grdD4Records"), 0, 1)
                ClickCell(Find(Of DataGridView)(view, "grdD4Records"), 0, 1)
                program.Root.EventTopics("ARFE2PopupRO").Fire(Nothing, New EventArgs(Of cARFD4, Boolean)(d4, True), program.Root, PublicationScope.Global)
                modals.Check()
                Assert.Empty(modals.Texts)
            End Using
        End Using
        ' After all three popups the RSR has the same adjustment count, and no work adjustment is
        ' left on the D4.
        Assert.Equal(adjustments, rsr.cVendorAdjustmentList.Count)
        Assert.Empty(d4.VendorARFD4List)
    End Sub

    <Fact>
    Public Sub FileAdjustmentTakesTheFlaggedD4LinesIsValidatedAndIsShownReadOnlyOnceMade()
        Dim program As ProgramFixture = Offline(New ProgramFixture())
        Dim id As Guid = LoadRSR(program, 10001)
        Using host As New ScreenHost(program, "RSR", New Drawing.Size(1200, 800), True)
            Dim view As Recon.AutoReconFiles = host.Open(Of Recon.AutoReconFiles)("NodeAutoReconFiles", "Auto Recon")
            Dim files As BindingSource = view.NavigatorControl.BindingSource
            MoveTo(files, FileWithoutAdjustment)
            ' Edit must be on for the D4 Adj box to take a tick.
            NavigatorButton(view, "Edit").PerformClick()
            Tick(Find(Of DataGridView)(view, "grdD4Records"), 1)
            ' The flagged line's code is one of the adjustment codes.
            Current(files).cARFD4List(1).MRCCd = "0101"
            Using modals As MessageBoxAnswers = MessageBoxAnswers.WithPopups(DialogResult.OK,
                Sub(popup)
                    ' Closed without creating it, the adjustment is dropped.
                    Dim adjustment As cVendorAdjustment = DirectCast(popup, Recon.VendorARFAdjPopup).CurrentArf.VendorAdjList.Single()
                    Assert.Equal(1.89D, adjustment.CalculatedAmount.Value)
                    Assert.Equal(1.89D, adjustment.AdjAmount.Value)
                    Assert.Equal("0101", adjustment.MRCCd)
                    Assert.Equal("Created from " & FileWithoutAdjustment, adjustment.Description)
                    Click(popup, "btnClose")
                End Sub,
                Sub(popup)
                    ' An empty amount is rejected with the same message as a zero one in the E2
                    ' popup.
                    Enter(Find(Of TextBox)(popup, "txtAmountValue"), String.Empty)
                    Click(popup, "btnCreateAdjust")
                    Assert.Equal("9001 Adjustment Amount is required.", popup.Controls("lblBaseStatus").Text)
                    Enter(Find(Of TextBox)(popup, "txtAmountValue"), "1.89")
                    Enter(Find(Of TextBox)(popup, "txtDescription"), String.Empty)
                    Click(popup, "btnCreateAdjust")
                    Assert.Equal("9001 Description is required.", popup.Controls("lblBaseStatus").Text)
                    Enter(Find(Of TextBox)(popup, "txtDescription"), "Price corrections of " & FileWithoutAdjustment)
                    Click(popup, "btnCreateAdjust")
                End Sub,
                Sub(popup)
                    ' A file that already has an adjustment shows it read-only, with create
                    ' disabled.
                    Assert.False(Find(Of Button)(popup, "btnCreateAdjust").Enabled)
                    Assert.True(Find(Of TextBox)(popup, "txtAmountValue").ReadOnly)
                    Assert.True(Find(Of TextBox)(popup, "txtDescription").ReadOnly)
                    Click(popup, "btnClose")
                End Sub)
                ClickLink(view, "lnlDetail")
                ' Closing the first popup without creating dropped the adjustment: the file has no
                ' link to one and its list is empty.
                Assert.False(Current(files).VendorAdj_ID.HasValue)
                Assert.Empty(Current(files).VendorAdjList)
                ClickLink(view, "lnlDetail")
                ' The second popup's create sets the file's adjustment label to Yes; the third
                ' link click opens it read-only.
                Assert.Equal("Yes", Find(Of Label)(view, "lblAdjcreated").Text)
                ClickLink(view, "lnlDetail")
                modals.Check()
            End Using
        End Using

        ' No Save is fired in this test, so the reload shows that creating the adjustment stored
        ' it.
        LoadRSR(program, 10001)
        Dim file As cARF = program.DataService.VendorRSR.cARFList.Single(Function(f) f.FileNm = FileWithoutAdjustment)
        ' The file's VendorAdj_ID points to the stored adjustment; Value fails if the link was not
        ' saved.
        Dim made As cVendorAdjustment = program.DataService.VendorRSR.cVendorAdjustmentList.Single(Function(a) a.ID = file.VendorAdj_ID.Value)
        Assert.Equal("Price corrections of " & FileWithoutAdjustment, made.Description)
        Assert.Equal(1.89D, made.AdjAmount.Value)
        Assert.Equal(id, made.Vend_ID)
    End Sub

    ''' <summary>
    ''' A D4 line's Adj box scrolled out of view sideways, by the arrows of the grid's horizontal
    ''' scroll bar, comes back into view before a key acts on it: Space ticks it where it is seen,
    ''' and Left from the PAN moves to it and shows it.
    ''' </summary>
    <Fact>
    Public Sub AnAdjBoxScrolledAwaySidewaysComesBackBeforeAKeyActsOnIt()
        Dim program As ProgramFixture = Offline(New ProgramFixture())
        LoadRSR(program, 10001)
        Using host As New ScreenHost(program, "RSR", New Drawing.Size(1200, 800), True)
            Dim view As Recon.AutoReconFiles = host.Open(Of Recon.AutoReconFiles)("NodeAutoReconFiles", "Auto Recon")
            MoveTo(view.NavigatorControl.BindingSource, FileWithoutAdjustment)
            NavigatorButton(view, "Edit").PerformClick()
            Dim d4 As DataGridView = Find(Of DataGridView)(view, "grdD4Records")
            ' The index of the Adj column, used both to select the cell and to measure whether it
            ' is in view.
            Dim adj As Integer = d4.Columns("ColAdj").Index
            d4.Focus()
            d4.CurrentCell = d4.Rows(0).Cells(adj)
            ScrollToTheRight(d4)
            ' A display rectangle of zero width means the Adj cell is fully scrolled out of the
            ' visible area.
            Assert.Equal(0, d4.GetCellDisplayRectangle(adj, 0, False).Width)
            TestHelpers.Press(d4, Keys.Space)
            ' After Space the cell has width again, so the grid scrolled it back before ticking,
            ' and the cell's value is now True.
            Assert.True(d4.GetCellDisplayRectangle(adj, 0, False).Width > 0)
            Assert.True(CBool(d4.CurrentCell.Value))

            ' The column right after Adj is the PAN; Left from it must both move to Adj and bring
            ' it back into view.
            d4.CurrentCell = d4.Rows(0).Cells(adj + 1)
            ScrollToTheRight(d4)
            TestHelpers.Press(d4, Keys.Left)
            Assert.Equal(adj, d4.CurrentCellAddress.X)
            Assert.True(d4.GetCellDisplayRectangle(adj, 0, False).Width > 0)
        End Using
    End Sub

#Region " Helpers "

    ''' <summary>
    ''' Sets the delivery method to offline EBT (auto-recon files) for the data module.
    ''' </summary>
    Private Shared Function Offline(ByVal program As ProgramFixture) As ProgramFixture
        ' The parameter value "Offline" is written into a copy of the parameters file, so each
        ' call reads its own setting.
        Return WithEBTDeliveryMethod(program, "Offline")
    End Function

    ''' <summary>
    ''' The data module reads the system parameters from a copy of the data file in which the EBT
    ''' delivery method is the one given.
    ''' </summary>
    Private Shared Function WithEBTDeliveryMethod(ByVal program As ProgramFixture, ByVal method As String) As ProgramFixture
        ' The folder name includes the method, so Offline and Online fixtures write separate
        ' copies and do not overwrite each other's file.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "AutoReconFilesTests" & method)
        Directory.CreateDirectory(folder)
        Dim parameters As XDocument = XDocument.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "parameters.xml"))
        ' Single fails if the parameters file lacks the delivery method parameter or has it twice;
        ' the value lives in the "character" attribute.
        parameters.Root.Elements("parameter").Single(Function(p) CStr(p.Attribute("name")) = "EBT.EBTDeliveryMethod").SetAttributeValue("character", method)
        parameters.Save(Path.Combine(folder, "parameters.xml"))
        ' A new SystemParameterService reads from the temp folder, so only this fixture sees the
        ' changed value.
        program.DataService.SystemParameterService = New SystemParameterService(folder)
        Return program
    End Function

    ''' <summary>
    ''' Loads the RSR window of the last month for the vendor, as the search does.
    ''' </summary>
    Private Shared Function LoadRSR(ByVal program As ProgramFixture, ByVal ffVendorId As Integer) As Guid
        Dim id As Guid = program.VendorId(ffVendorId)
        ' The window runs from 30 days ago at midnight to the last millisecond of today: run on
        ' the 15th, it goes from the 15th of the previous month at 00:00 to the 15th at
        ' 23:59:59.999.
        Dim startDate As Date = Date.Today.AddDays(-30)
        Dim endDate As Date = Date.Today.AddDays(1).AddMilliseconds(-1)
        ' The dates go into the root state as well as into the query, so the screens opened later
        ' see the same window.
        program.Root.State("StartDate") = startDate
        program.Root.State("EndDate") = endDate
        program.DataService.GetVendorRSR(id, startDate, endDate)
        Return id
    End Function

    Private Shared Function Save(ByVal program As ProgramFixture) As Boolean
        ' Data starts False; a Save handler reports success by setting it, and DoEvents lets any
        ' queued UI work finish before it is read.
        Dim e As New EventArgs(Of Boolean)(False)
        program.Root.EventTopics("Save").Fire(Nothing, e, program.Root, PublicationScope.Global)
        Application.DoEvents()
        Return e.Data
    End Function

    Private Shared Function Current(ByVal files As BindingSource) As cARF
        Return DirectCast(files.Current, cARF)
    End Function

    Private Shared Sub MoveTo(ByVal files As BindingSource, ByVal fileName As String)
        ' Single fails if the file name is absent or appears more than once; DoEvents lets the
        ' screen rebind its controls to the new current file.
        files.Position = files.IndexOf(files.Cast(Of cARF)().Single(Function(f) f.FileNm = fileName))
        Application.DoEvents()
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal view As Control, ByVal name As String) As T
        ' The search covers nested controls; Single fails on a missing or duplicated name, and the
        ' cast fails if the control is of another type.
        Return DirectCast(view.Controls.Find(name, True).Single(), T)
    End Function

    Private Shared Function NavigatorButton(ByVal view As BaseClass_Navigator_Form, ByVal text As String) As ToolStripItem
        ' Navigator items are matched by their shown text, the first match wins, and First fails
        ' if no item has that text.
        Return view.NavigatorControl.baseNavigator.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = text)
    End Function

    Private Shared Sub Click(ByVal view As Control, ByVal buttonName As String)
        Find(Of Button)(view, buttonName).PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Sub ClickLink(ByVal view As Control, ByVal linkName As String)
        ' OnClick is raised through reflection, so the link's handlers run without a real mouse
        ' click.
        Invoke(Find(Of LinkLabel)(view, linkName), "OnClick", System.EventArgs.Empty)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A click on the content of the grid's cell (a link or a check box).
    ''' </summary>
    Private Shared Sub ClickCell(ByVal grid As DataGridView, ByVal column As Integer, ByVal row As Integer)
        ' Making the cell current first matches a real click, which selects the cell before the
        ' grid raises the content click.
        grid.CurrentCell = grid.Rows(row).Cells(column)
        Invoke(grid, "OnCellContentClick", New DataGridViewCellEventArgs(column, row))
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Clicks the row's Adj check box and leaves the cell, so the grid writes the tick to the record.
    ''' </summary>
    Private Shared Sub Tick(ByVal grid As DataGridView, ByVal row As Integer)
        ClickCell(grid, grid.Columns("ColAdj").Index, row)
        ' EndEdit commits the check box's new value to the bound record; without it the tick would
        ' stay in the cell's edit state.
        grid.EndEdit()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sets the text box's text and writes it to the record, as leaving the box does.
    ''' </summary>
    Private Shared Sub Enter(ByVal box As TextBox, ByVal text As String)
        box.Text = text
        ' WriteValue pushes the text into each bound property immediately, since setting Text
        ' alone would wait for the box to lose focus.
        For Each binding As Binding In box.DataBindings
            binding.WriteValue()
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Clicks on the right arrow of the grid's horizontal scroll bar, to its end.
    ''' </summary>
    Private Shared Sub ScrollToTheRight(ByVal grid As DataGridView)
        ' Single fails unless the grid owns exactly one horizontal scroll bar.
        Dim bar As HScrollBar = grid.Controls.OfType(Of HScrollBar)().Single()
        ' Each SmallIncrement acts like one click on the right arrow; the test then checks that
        ' six clicks have moved the Adj column out of view.
        For click As Integer = 1 To 6
            GetType(ScrollBar).GetMethod("SmallIncrement", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar, Nothing)
        Next
        Application.DoEvents()
    End Sub

    Private Shared Sub Invoke(ByVal target As Control, ByVal method As String, ByVal e As System.EventArgs)
        ' Protected methods such as OnCellClick are found by reflection; the parameter check picks
        ' the overload whose argument type accepts the given event args, and First fails if there
        ' is none.
        Dim info As MethodInfo = target.GetType().GetMethods(BindingFlags.NonPublic Or BindingFlags.Instance).First(Function(m) m.Name = method AndAlso m.GetParameters().Length = 1 AndAlso m.GetParameters()(0).ParameterType.IsInstanceOfType(e))
        info.Invoke(target, New Object() {e})
    End Sub

#End Region

End Class
