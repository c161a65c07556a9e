Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports System.ComponentModel

<Microsoft.Practices.CompositeUI.SmartParts.SmartPart()> _
<Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> _
Public Class ARFE2Popup
    Inherits Infrastructure.Layout.BaseClass_Simple_Popup
    Implements IARFE2Popup

    Private _presenter As ARFE2PopupPresenter = Nothing

#Region "Designer Variables"
    Private Enum E2GridColumn
        SeqNr = 0
        Category = 1
        Subcategory = 2
        UPCPLU = 3
        Units = 4
        ClmAmt = 5
        PaidAmt = 6
        MRC = 7
        AdjAmt = 8
        ItemDsc = 9
    End Enum
#End Region

#Region "Private Variables"
    Private _dataBind As Boolean
    Private _vendorAdjCreated As Boolean
    Private _ascending As Boolean = False
    Private _clickeditems As New System.Collections.ArrayList()
#End Region

#Region "Properties"
    <Microsoft.Practices.ObjectBuilder.CreateNew()> _
    Public WriteOnly Property Presenter() As ARFE2PopupPresenter
        Set(ByVal value As ARFE2PopupPresenter)
            _presenter = value
            ' The presenter is created through ObjectBuilder and linked back to this view here.
            _presenter.View = Me
        End Set
    End Property

    Public Property CurrentD4() As cARFD4 Implements IARFE2Popup.CurrentD4
        Get
            Return _presenter.CurrentD4
        End Get
        Set(ByVal value As cARFD4)
            _presenter.CurrentD4 = value
        End Set
    End Property


#End Region

#Region "Life Cycle"
    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    ''' <remarks>This sets the Popup TopLevel to false</remarks>


    Public Sub New()
        InitializeComponent()
        ' The popup is hosted inside a parent form rather than shown as its own window.
        Me.TopLevel = False
    End Sub

    ''' <summary>
    ''' OnLoad event
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks>Calls the presenter onViewReady() function and sets the parent form control box to false.</remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        grdE2Records.SetGridStyle()
        MyBase.OnLoad(e)
        ' With the parent's control box hidden, the popup is closed through Create Adjust or
        ' Cancel.
        Me.ParentForm.ControlBox = False
        _presenter.OnViewReady()

    End Sub


    ''' <summary>
    ''' Called after control is shown
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        ' A null result is handled like a non-online case, and the full layout is kept.
        If _presenter.IsOnlineEBT().HasValue = True Then
            If _presenter.IsOnlineEBT.Value = True Then
                lblARFFileName.Text = "Daily Activity"
                lblTraceNumber.Visible = False
                lblTraceNumberValue.Visible = False

                ' on-line cases are summary cases - no vendor adjustments involved
                ' The Adj column is hidden, not removed: the handlers and FormatView still read it.
                ColAdj.Visible = False
                grdE2Records.Columns.Remove(colItemDscAmt)

                Dim col As New DataGridViewTextBoxColumn()
                col.DataPropertyName = "DisplayRequiredUnits"
                ' The style is copied so Req Units aligns like Units.
                Dim currentColumn As DataGridViewColumn = grdE2Records.Columns("colPurchasedUnits")
                col.DefaultCellStyle = currentColumn.DefaultCellStyle
                col.HeaderText = "Req Units"
                col.Name = "colRequiredUnits"
                col.ReadOnly = True
                colPurchasedUnits.Resizable = DataGridViewTriState.True
                col.SortMode = DataGridViewColumnSortMode.Programmatic
                col.Width = 50
                ' Req Units goes just before Units.
                grdE2Records.Columns.Insert(colPurchasedUnits.Index, col)

                grpVendorAdjustment.Visible = False
            End If
        End If

    End Sub

    Public Sub BindData() Implements IARFE2Popup.BindData
        _dataBind = False
        lblARFFileNameValue.Text = CurrentD4.ARFFileName
        lblPANValue.Text = CurrentD4.DisplayCardNr
        lblLocalTxnDtTimeValue.Text = CurrentD4.DisplayLocalTxnDtTime
        lblMRCValue.Text = CurrentD4.MRCCd + " " + CurrentD4.MRCCodeDescription
        lblClaimAmtValue.Text = CurrentD4.DisplayClaimedAmt
        lblDiscountAmtValue.Text = CurrentD4.DisplayDiscountAmt
        lblPaidAmtValue.Text = CurrentD4.DisplayPaidAmt
        lblTraceNumberValue.Text = CurrentD4.DisplayTraceNr
        lblRecSeqNrValue.Text = CurrentD4.DisplayRecSeqNr

        'these are AUTO RECON record types so X993VersionCd should never be blank - do not venture in to the not possible
        If Not String.IsNullOrEmpty(CurrentD4.X993VersionCd) AndAlso CurrentD4.X993VersionCd.Trim() = "02" Then
            ' For version "02" the item discount column is hidden, and Adj Amt fills the freed
            ' width.
            colItemDscAmt.Visible = False
            colAdjAmt.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            colAdjAmt.MinimumWidth = 75 ' default an e2 width
        End If

        ' Rows start in original sequence order. The grid's row indexes follow this list order.
        CurrentD4.cARFE2List.SortList("OrigAddSeqNr", ListSortDirection.Ascending)
        For Each e2 As cARFE2 In CurrentD4.cARFE2List
            e2.DisplayFoodCategoryDescription = _presenter.FormattedFoodCategoryDescription(e2.CategoryNr)
            e2.DisplayFoodSubcategoryDescription = _presenter.FormattedFoodSubcategoryDescription(e2.SubCategoryNr, e2.CategoryNr)
            e2.MRCCodeDescription = _presenter.ClaimErrorCodeText(e2.MRCCd, "ARE2", CurrentD4.X993VersionCd, String.Empty)
        Next
        bsE2.DataSource = _presenter.CurrentD4
        grdE2Records.DataSource = bsE2

        bsVendorAdjustment.DataSource = _presenter.CurrentD4.VendorARFD4List

        ' clear control binding 
        txtDescription.DataBindings.Clear()
        cboMRCCode.DataBindings.Clear()
        txtMemo.DataBindings.Clear()
        txtCommentValue.DataBindings.Clear()
        txtAmountValue.DataBindings.Clear()

        lblModifiedUser.DataBindings.Clear()
        lblModifiedDate.DataBindings.Clear()

        ' Add control binding
        cboMRCCode.DisplayMember = "ErrorCodeDescription"
        cboMRCCode.ValueMember = "CodeValue"
        ' Display and value members are set before the data source, so the list binds once with
        ' both in place.
        cboMRCCode.DataSource = _presenter.ClaimErrorCodeList


        txtDescription.DataBindings.Add(New Infrastructure.Control.WicBinding("Text", bsVendorAdjustment, "Description", True))
        cboMRCCode.DataBindings.Add(New Infrastructure.Control.WicBinding("NullableValue", bsVendorAdjustment, "MRCCd", True))
        txtMemo.DataBindings.Add(New Infrastructure.Control.WicBinding("Text", bsVendorAdjustment, "Memo", True))
        txtCommentValue.DataBindings.Add(New Infrastructure.Control.WicBinding("Text", bsVendorAdjustment, "Comment", True))
        ' Values are written back on validation. Example: 1234.5 displays as "$1,234.50".
        txtAmountValue.DataBindings.Add(New Infrastructure.Control.WicBinding("Text", bsVendorAdjustment, "AdjAmount", True, DataSourceUpdateMode.OnValidation, Nothing, "$#,##0.#0"))

        lblModifiedUser.DataBindings.Add(New Infrastructure.Control.WicBinding("Text", bsVendorAdjustment, "ModifiedUserName", True))
        lblModifiedDate.DataBindings.Add(New Infrastructure.Control.WicBinding("Text", bsVendorAdjustment, "LocalModifiedDate", True))

        FormatView()
        _dataBind = True
    End Sub

    Public Sub PrepareToClose() Implements IARFE2Popup.PrepareToClose
        If bsE2 IsNot Nothing Then
            ' List change events stop before the references are dropped. The handlers test for
            ' Nothing, so late notifications during closing do nothing.
            bsE2.RaiseListChangedEvents = False
            bsE2 = Nothing
        End If
        If bsVendorAdjustment IsNot Nothing Then
            bsVendorAdjustment.RaiseListChangedEvents = False
            bsVendorAdjustment = Nothing
        End If
    End Sub
#End Region

#Region "Public Method"
    Public Sub displayError(ByVal errorMessage As String) Implements IARFE2Popup.displayError
        lblBaseStatus.Text = errorMessage
    End Sub
#End Region

#Region "Grid - Event Handling"

    Private Sub grdSearchResults_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdE2Records.ColumnHeaderMouseClick
        Dim currentColumn As Integer = 0
        Dim dataProperty As String = String.Empty
        Dim _SortingDirection As Integer

        If grdE2Records.RowCount > 0 Then
            ' Clicking the header of the Adj check box column does not sort.
            If e.ColumnIndex = ColAdj.Index Then
            Else
                currentColumn = e.ColumnIndex
                dataProperty = grdE2Records.Columns(currentColumn).DataPropertyName
                Dim colname As String = grdE2Records.Columns(currentColumn).DataPropertyName
                ' Every clicked column is recorded. Only the last two entries matter: the
                ' direction flips only when the same column is clicked twice in a row.
                _clickeditems.Add(colname)

                Dim count As Integer
            count = _clickeditems.Count

            ' Direction 0 is ascending and 1 is descending. Example: Clm Amt clicked once sorts
            ' ascending, twice descending, three times ascending. Clicking another column in
            ' between starts again at ascending.
            If count >= 2 Then
                ' Checking adjacent items for same column

                If _clickeditems(count - 2).ToString <> colname Then
                    _SortingDirection = 0
                Else


                    '' Same column
                    If _ascending Then
                        _SortingDirection = 1
                        '' Descending
                    Else
                        _SortingDirection = 0
                        '' Ascending
                    End If

                End If

            Else
                _SortingDirection = 0
                '-----------------------------IS IT FIRST ITEM IN THE LIST
            End If


                Dim strSort As String = grdE2Records.Columns(e.ColumnIndex).DataPropertyName.Trim

                'Sort the linked list by column name
                CurrentD4.cARFE2List.SortList(strSort, _SortingDirection)
                ' This records the direction just applied, so the next click on the same column
                ' reverses it.
                _ascending = If(_SortingDirection = 0, True, False)

                'Bind data and paint
                bsE2.ResetBindings(False)
                ' The rows are made again, so each gets its lock again, as BindData gives it.
                FormatView()


                'draw glyph
                grdE2Records.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = _SortingDirection + 1
                ' The glyph is set to direction + 1, so 0 shows the ascending arrow and 1 the
                ' descending arrow.
                grdE2Records.Refresh()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Finish enabling/disabling fields
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>This event must always be executed entirely (except when e.RowIndex < 0), all steps are independend</remarks>
    Private Sub grdE2Records_CellClick(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdE2Records.CellClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        ' Find which record are we handling
        Dim currentE2Record As cARFE2 = CurrentD4.cARFE2List(e.RowIndex)


        ' remember that this method gets executed when column header is being clicked!
        If _dataBind AndAlso e.ColumnIndex > 0 Then
            ' When all instances of an E2 record exists under more than one cASEVendorPayable
            ' records of the same vendor, only one of the E2s should appear checked and it
            ' should not be allowed to change - otherwise the occurences could have different
            ' values for IncludeVenAJ flag
            If Not _presenter.IncludedVendAdjE2 Is Nothing _
                 AndAlso _presenter.IncludedVendAdjE2.Contains(currentE2Record) Then
                grdE2Records.Rows(e.RowIndex).Cells(ColAdj.Name).ReadOnly = True
            Else
                ' A record with MRC "0000" can never be checked.
                grdE2Records.Rows(e.RowIndex).Cells(ColAdj.Name).ReadOnly = _
                    (currentE2Record.MRCCd = "0000")
            End If
        End If

        ' Any clicked cell shows the row's MRC description as its tooltip.
        grdE2Records.CurrentCell.ToolTipText = currentE2Record.MRCCodeDescription

    End Sub

    ''' <summary>
    ''' Sets Tooltip Text for control
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdE2Records_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles grdE2Records.CellFormatting
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        If e.ColumnIndex = colMRC.Index Then
            ' bsE2 is bound to CurrentD4 with DataMember "cARFE2List", so its items are cARFE2
            ' records in grid order.
            Dim E2record As cARFE2 = CType(bsE2.Item(e.RowIndex()), cARFE2)
            If E2record IsNot Nothing Then
                grdE2Records.Rows(e.RowIndex()).Cells(e.ColumnIndex()).ToolTipText = E2record.MRCCodeDescription
            End If
        End If

    End Sub


    ''' <summary>
    ''' Adds the current item to the included E2 records when it is checked for adjustment
    ''' and its claimed amount differs from its paid amount; otherwise removes it.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdE2Records_CellValueChanged(ByVal sender As Object, _
       ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdE2Records.CellValueChanged
        ' _dataBind is False while BindData runs, so value changes caused by binding never add to
        ' or remove from IncludedE2Records.
        If _dataBind AndAlso _
           Not CurrentD4 Is Nothing AndAlso _
           e.RowIndex >= 0 AndAlso _
           e.ColumnIndex = ColAdj.Index Then

            ' The grid row index is used directly as a list index. This holds because sorting
            ' reorders cARFE2List itself and then rebinds. A sorted view over the list would break
            ' this mapping.
            Dim prevClickedE2Record As cARFE2 = CurrentD4.cARFE2List(e.RowIndex)

            'Binding source enforces one-way integrity
            If ((prevClickedE2Record.IncludeVenAdjIn.HasValue AndAlso _
                                                prevClickedE2Record.IncludeVenAdjIn.Value) AndAlso _
                                                (prevClickedE2Record.ClaimedAmt <> prevClickedE2Record.PaidAmt)) = True Then

                ' Records are keyed by ID, so checking the same record again adds no duplicate.
                ' Only a checked record whose claimed and paid amounts differ is included.
                If Not _presenter.IncludedE2Records.ContainsKey(prevClickedE2Record.ID) Then
                    _presenter.IncludedE2Records.Add(prevClickedE2Record.ID, prevClickedE2Record)
                End If
            Else
                ' The are few valid conditions to get you here, so do whatever is always appropriate here
                'checked being false has valid pass through here as well
                If _presenter.IncludedE2Records.ContainsKey(prevClickedE2Record.ID) Then
                    _presenter.IncludedE2Records.Remove(prevClickedE2Record.ID)
                End If
                ' The controls are reformatted only on removal. When the count reaches 0,
                ' FormatControls also discards the work-area adjustment.
                FormatControls(_presenter.IncludedE2Records.Count > 0)

            End If

            ' Set State of the button calc adjust
            btnCalcAdjust.Enabled = _presenter.IncludedE2Records.Count > 0
            ' Set state of the button create adjustments
            If _presenter.IncludedE2Records.Count = 0 Then
                btnCreateAdjust.Enabled = False
            End If

            If (Not bsVendorAdjustment Is Nothing AndAlso _
                Not bsVendorAdjustment.Current Is Nothing) _
                = True Then
                ' Once an adjustment exists, its amount is recomputed after every change to the
                ' Adj column.
                CalculateAdjustment()
            End If

        End If
    End Sub

#End Region

#Region "Vendor Adjustment Work Area"

    Private Sub bsVendorAdjustment_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsVendorAdjustment.AddingNew
        ' AddNew takes its object from the presenter, and the new adjustment lands in
        ' VendorARFD4List.
        e.NewObject = _presenter.CreateVendorAdj()
    End Sub

    ''' <summary>
    ''' Enable/Disable the Create Adjustment button.
    ''' The create button that allows the user to create (auto create the
    ''' vendor adj work area) is enabled when Adj amount <> 0 and valid Adj amount
    ''' and all the mandatory fields are entered. 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bsVendorAdjustment_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsVendorAdjustment.CurrentChanged
        ' The binding source is Nothing after PrepareToClose, so each handler checks before use.
        If _presenter IsNot Nothing AndAlso bsVendorAdjustment IsNot Nothing AndAlso bsVendorAdjustment.Current IsNot Nothing Then
            Dim vendorAdj As cVendorAdjustment = DirectCast(bsVendorAdjustment.Current, cVendorAdjustment)
            Dim toggle As Boolean = _presenter.validate(vendorAdj)
            btnCreateAdjust.Enabled = toggle
        End If
    End Sub

    ''' <summary>
    ''' Set the state of the create button on data change.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bsVendorAdjustment_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsVendorAdjustment.ListChanged
        If _presenter IsNot Nothing AndAlso bsVendorAdjustment IsNot Nothing AndAlso bsVendorAdjustment.Current IsNot Nothing Then
            ' Only edits to the current adjustment trigger validation again; adds and resets do
            ' not.
            If e.ListChangedType = ListChangedType.ItemChanged Then
                Dim vendorAdj As cVendorAdjustment = DirectCast(bsVendorAdjustment.Current, cVendorAdjustment)
                Dim toggle As Boolean = _presenter.validate(vendorAdj)
                btnCreateAdjust.Enabled = toggle
            End If
        End If
    End Sub

    Private Sub btnCalcAdjust_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCalcAdjust.Click
        ' Only one adjustment is added per popup. The flag is cleared in FormatControls when no
        ' records remain included.
        If Not _vendorAdjCreated Then
            bsVendorAdjustment.AddNew()
            _vendorAdjCreated = True
        End If
        CalculateAdjustment()
        FormatControls(True)
        txtDescription.Focus()
    End Sub


    ''' <summary>
    ''' Handle the create adjust button - binding source is
    ''' handling addition of vendor adj to the parent.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCreateAdjust_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCreateAdjust.Click
        Dim rsrVendor As cRSRVendor = _presenter.DataService.VendorRSR
        ' The Contains check keeps the same adjustment from being added to the vendor list twice.
        If bsVendorAdjustment IsNot Nothing AndAlso _
            bsVendorAdjustment.Current IsNot Nothing AndAlso _
            rsrVendor.cVendorAdjustmentList.Contains(DirectCast(bsVendorAdjustment.Current, cVendorAdjustment)) = False Then

            ' make sure that the vendor adjustment - claim error code and adjustment amount are correct.
            If _presenter.validate(DirectCast(bsVendorAdjustment.Current, cVendorAdjustment)) = True Then
                rsrVendor.cVendorAdjustmentList.Add(DirectCast(bsVendorAdjustment.Current, cVendorAdjustment))
                ' The view closes only after validation passes and the adjustment has been added.
                _presenter.OnCloseView()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Reset the state of the View - When it cancels, it loses all the actions.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' In case the vendor clicks over E2 and takes no action or modifies things and
        'saves the action before a case was submitted
        Dim changesMade As Boolean = False

        ' If the users clicks and then unclicks the log is not sufficient. 
        'One must remove changes at time when it was done or it is a standard logic 
        ' When one checks just one for this type of action. Otherwise the user has
        'to brush up on his standard knowledge.
        'Remove the vendor adjustments created by the user
        ' and the changes made to the data at hand.
        Dim adjustment As cVendorAdjustment
        If CurrentD4.VendorARFD4List.Count > 0 Then
            ' At most one adjustment is ever added here, so index 0 is the only one that may have
            ' reached the vendor list.
            adjustment = CurrentD4.VendorARFD4List(0)
            CurrentD4.VendorARFD4List.Clear()
            ' The list does not report its changes; the source must learn that it is empty.
            bsVendorAdjustment.ResetBindings(False)
            changesMade = True
            If _presenter.DataService.VendorRSR.cVendorAdjustmentList.Contains(adjustment) Then
                _presenter.DataService.VendorRSR.cVendorAdjustmentList.Remove(adjustment)
            End If
        End If


        ' Handling of checking fields.
        If (grdE2Records.RowCount >= 0) Then
            For Each i As DataGridViewRow In grdE2Records.Rows
                Dim currentE2Record As cARFE2 = CurrentD4.cARFE2List(i.Index)
                ' A flag is reset to Nothing when the record is in IncludedE2Records, or when it
                ' is checked with equal claimed and paid amounts. All other records keep their
                ' flag.
                If Not _presenter.IncludedE2Records.ContainsKey(currentE2Record.ID) _
                   AndAlso (Not currentE2Record.IncludeVenAdjIn.HasValue OrElse _
                           (Not currentE2Record.IncludeVenAdjIn.Value OrElse _
                                 currentE2Record.ClaimedAmt <> currentE2Record.PaidAmt)) Then
                    Continue For
                End If

                currentE2Record.IncludeVenAdjIn = Nothing
                changesMade = True
            Next
        End If

        ' Rebinding forces the state of the grid regarding the submited changes.
        If changesMade = True Then
            ' Rebinding reapplies the read-only state of each row from the reset flags.
            BindData()
        End If

        _presenter.OnCloseView()
    End Sub

    ''' <summary>
    ''' Format the view to its original state
    ''' </summary>
    ''' <remarks>Used to synch the state of the vendor adj control and the rest of the view</remarks>
    Private Sub FormatView()
        'Format the control to accomodate the current security settings and current state
        Dim unitAccess As Infrastructure.Interface.IUnitAccess = Nothing
        unitAccess = _presenter.GetAccess("Auto Recon")

        If unitAccess IsNot Nothing AndAlso unitAccess.CanEdit Then
            If CurrentD4 IsNot Nothing Then
                ' Under Mono a cell of a read-only column cannot be edited whatever the cell says, so
                ' the column is opened and each row's check box is locked or opened below.
                ColAdj.ReadOnly = False
                For Each i As DataGridViewRow In grdE2Records.Rows
                    ' A row is checkable only when its MRC is not "0000" and claimed minus paid is
                    ' above 0. Example: claimed 5.00 and paid 5.00 gives 0, so the box stays
                    ' locked.
                    Dim currentE2Record As cARFE2 = CurrentD4.cARFE2List(i.Index)
                    ' Is the check box value not-nullable?
                    If currentE2Record.IncludeVenAdjIn.HasValue Then
                        'Yes, disable the check box
                        If currentE2Record.IncludeVenAdjIn.Value AndAlso Not _presenter.IncludedE2Records.ContainsKey(currentE2Record.ID) Then
                            ' A record already flagged True locks its whole row, not just the
                            ' check box; one ticked in this visit stays open.
                            i.ReadOnly = True
                            Continue For
                        End If
                    End If
                    'Disable the value if its mrc is approved or if the claimed and paid aint is 0
                    i.Cells(ColAdj.Name).ReadOnly = _
                                    ((currentE2Record.MRCCd = "0000") OrElse _
                                    ((currentE2Record.ClaimedAmt - currentE2Record.PaidAmt) <= 0))

                Next
            End If
        Else
            ' Without edit rights on "Auto Recon", nothing in the grid can change.
            grdE2Records.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Calculate the adjustment amount
    ''' </summary>
    ''' <remarks>The method will set the low level adjustment to set</remarks>
    Private Sub CalculateAdjustment()
        Dim adjustment As cVendorAdjustment = DirectCast(bsVendorAdjustment.Current, cVendorAdjustment)
        Dim delta As Decimal
        Dim errorCode As String
        Dim mixedCodes As Boolean = False

        ' why double testing if we can't even pass here when adjustment is NULL
        ' for IncludedE2Records == 0, CalculateAdj is set to same routine as we used
        ' for clearing list - why do that twice - no problem to test IncludedE2Record
        ' again - no double test
        ' Explanation: to calculate up related adjustment
        ' Delta is the only thing that can be trapped for calculation
        ' when there are some numeric fields that can be typified in incorrect
        ' input locations.
        ' checks like this are defensive code
        If Not adjustment Is Nothing AndAlso _presenter.IncludedE2Records.Count > 0 Then

            delta = 0
            errorCode = String.Empty
            ' Example: included items claimed 10.00 and paid 7.50, and claimed 4.00 and paid 3.00,
            ' give delta = 2.50 + 1.00 = 3.50.
            For Each tmp_key As Guid In _presenter.IncludedE2Records.Keys
                Dim tmp_cARFE2 As cARFE2 = _presenter.IncludedE2Records(tmp_key)
                delta = delta + (tmp_cARFE2.ClaimedAmt - tmp_cARFE2.PaidAmt)

                ' if there is a difference in MRC, list empty string for MRC - this shouldn't
                ' happen - if E2 is included then MRC is Disapprove and requires error code
                ' may have defensive coding gone significantly mad if this is done twice
                ' the second time it is done, a problem is being masked.  Good luck with that.
                If Not mixedCodes AndAlso (String.IsNullOrEmpty(errorCode) OrElse errorCode = tmp_cARFE2.MRCCd) Then
                    errorCode = tmp_cARFE2.MRCCd
                Else
                    errorCode = String.Empty
                    mixedCodes = True
                End If
            Next

            ' A code is filled in only when none is set and the lookup finds it in the code list,
            ' so a code the user picked is never overwritten.
            If String.IsNullOrEmpty(adjustment.MRCCd) _
                  AndAlso _presenter.ClaimErrorCodeList.Count > 0 Then
                Dim currentErrorCode As cClaimErrorCodeReadonly = Nothing
                Dim prop As System.Collections.Hashtable = New System.Collections.Hashtable
                prop.Add("CodeValue", errorCode)
                _presenter.ClaimErrorCodeList.FindFirstInTheList(prop, currentErrorCode)
                If Not currentErrorCode Is Nothing Then
                    adjustment.MRCCd = errorCode
                End If
            End If

            ' The amount is always replaced by the computed delta, which discards any amount typed
            ' into the work area.
            adjustment.AdjAmount = delta
            ' Rebinding pushes the new code and amount into the work-area text boxes.
            bsVendorAdjustment.ResetBindings(False)
        End If
    End Sub

    Private Sub FormatControls(ByVal value As Boolean)
        txtDescription.ReadOnly = Not value
        txtDescription.TabStop = value
        cboMRCCode.ReadOnly = Not value
        cboMRCCode.TabStop = value
        txtMemo.ReadOnly = Not value
        txtMemo.TabStop = value
        txtCommentValue.ReadOnly = Not value
        txtCommentValue.TabStop = value
        txtAmountValue.ReadOnly = Not value
        txtAmountValue.TabStop = value
        extBase.SetRequired(lblDescription, value)
        extBase.SetRequired(lblAmount, value)

        ' When no records remain included, the work-area adjustment is discarded so the next Calc
        ' Adjust creates a fresh one.
        If _presenter.IncludedE2Records.Count = 0 Then
            CurrentD4.VendorARFD4List.Clear()
            bsVendorAdjustment.ResetBindings(False)
            _vendorAdjCreated = False
        End If
    End Sub

#End Region

End Class
