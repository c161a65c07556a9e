' Lets the user edit the civil money penalty payment rows of one vendor investigation in a popup,
' and print a vendor invoice for the selected row. Three binding sources are chained: vendor list,
' then the investigation list, then the penalty rows. The grid, the description box, the 798-line
' combo and the assessment labels all bind to this chain, while the presenter supplies data,
' validation, delete confirmation, saving and reports. A shared _Validating flag stops the add,
' remove and list-changed handlers from starting validation inside each other. ValidateData
' decides whether Close, Print Vendor Invoice and the workspace's CanClose are enabled. Printing
' builds a parameter table from the vendor's preferred address and contact and the current row's
' due amount.
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Layout
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities

''' <summary>
''' Popup view behind ICivilMoneyPenalty; the presenter calls BindAll, PrepareControls and
''' PrepareToClose through that interface, and the form calls back into the presenter for all data
''' work.
''' </summary>
Public Class CivilMoneyPenalty
    Inherits BaseClass_Simple_Popup
    Implements ICivilMoneyPenalty

    ''' <summary>
    ''' Assigned by the Presenter property setter, which also points the presenter's View back at
    ''' this form.
    ''' </summary>
    Private _presenter As CivilMoneyPenaltyPresenter
    ''' <summary>
    ''' Recorded by MakeReadOnly and read by OnShown, so the Remove button stays disabled in
    ''' read-only mode.
    ''' </summary>
    Private _bReadOnly As Boolean = False
    ''' <summary>
    ''' Read once when the form is constructed; its CanAdd, CanEdit and CanDelete drive grid
    ''' security and whether Remove is enabled.
    ''' </summary>
    Private ua As Infrastructure.Interface.IUnitAccess = Constants.Presenter.UnitAccess

    Public Sub New()
        MyBase.New()

        ' A form with TopLevel False can be placed inside another control, which is how this popup
        ' is hosted.
        Me.TopLevel = False
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' A new row is added only when the current row validates, so the user cannot leave an invalid
    ''' row behind and start another.
    ''' </summary>
    Private Sub AddClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddRow.Click

        ' _Validating is already set when a validation pass is running, so a click during that
        ' pass is ignored.
        If _Validating Then
            Exit Sub
        End If

        ' Set before AddNew so that the ListChanged events raised while the row is added do not
        ' start a second validation.
        _Validating = True

        If ValidateData(CurrentCivilMoneyPenalty) Then
            ' AddNew raises AddingNew, and AddingCivilMoneyPenalty supplies the object; the new
            ' row becomes the current row.
            bsCivilMoneyPenalty.AddNew()
            ' Puts focus in the first column of the new row and opens it for editing, so typing
            ' goes straight into the row.
            grdCivilMoneyPenalty.CurrentCell = grdCivilMoneyPenalty(0, grdCivilMoneyPenalty.CurrentRow.Index)
            grdCivilMoneyPenalty.BeginEdit(True)
            PopulateLatestLabels(Me.GetLastModifiedValues())
            grdCivilMoneyPenalty.EndEdit()
            ' PaidAmtDisplay is copied from PaidAmt after every successful validation, here and in
            ' OnCivilMoneyPenaltyListChanged.
            CurrentCivilMoneyPenalty.PaidAmtDisplay = CurrentCivilMoneyPenalty.PaidAmt
        End If

        _Validating = False

    End Sub

    ''' <summary>
    ''' Supplies the object for bsCivilMoneyPenalty.AddNew: a cCivilMoneyPenalty built with True and
    ''' the current investigation.
    ''' </summary>
    Private Sub AddingCivilMoneyPenalty(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsCivilMoneyPenalty.AddingNew
        e.NewObject = New cCivilMoneyPenalty(True, Me.CurrentInvestigation)
    End Sub

    ''' <summary>
    ''' Only the vendor source is rebound, because bsInvestigation and bsCivilMoneyPenalty take
    ''' their data from bsVendor and follow it.
    ''' </summary>
    Private Sub BindAll() Implements ICivilMoneyPenalty.BindAll
        Me.bsVendor.DataSource = _presenter.DataService.Data
    End Sub

    Private Sub BindAll(ByVal investigationID As Guid) Implements ICivilMoneyPenalty.BindAll
        Me.BindAll()
        ' After rebinding, the presenter moves bsInvestigation to the investigation with the given
        ' ID.
        Me.ShowApplication(investigationID)
    End Sub

    ''' <summary>
    ''' List-change events are switched off before each source is released, so handlers such as
    ''' OnCivilMoneyPenaltyListChanged are not raised while the form is torn down. After this call
    ''' the Current properties cannot be used.
    ''' </summary>
    Private Sub PrepareToClose() Implements ICivilMoneyPenalty.PrepareToClose

        If bsCivilMoneyPenalty IsNot Nothing Then
            bsCivilMoneyPenalty.RaiseListChangedEvents = False
            bsCivilMoneyPenalty = Nothing
        End If

        If bsInvestigation IsNot Nothing Then
            bsInvestigation.RaiseListChangedEvents = False
            bsInvestigation = Nothing
        End If

        If bsVendor IsNot Nothing Then
            bsVendor.RaiseListChangedEvents = False
            bsVendor = Nothing
        End If

    End Sub

    Private Sub ShowApplication(ByVal investigationID As Guid)
        _presenter.MakeCurrent(Me.bsInvestigation, investigationID)
    End Sub


    ''' <summary>
    ''' Returns Nothing when the penalty list is empty, because BindingSource.Current is then
    ''' Nothing; callers such as getAmount and ValidateData check for this.
    ''' </summary>
    Private ReadOnly Property CurrentCivilMoneyPenalty() As cCivilMoneyPenalty
        Get
            Return DirectCast(bsCivilMoneyPenalty.Current, cCivilMoneyPenalty)
        End Get
    End Property

    Private ReadOnly Property CurrentInvestigation() As cVendorInvestigation
        Get
            Return DirectCast(bsInvestigation.Current, cVendorInvestigation)
        End Get
    End Property

    Private ReadOnly Property CurrentVendor() As cVendor
        Get
            Return DirectCast(bsVendor.Current, cVendor)
        End Get
    End Property

    ''' <summary>
    ''' Finds the penalty row with the latest LocalModifiedDt and returns a Hashtable with "User"
    ''' and "Date" keys. The strict greater-than keeps the first of equal dates: rows dated 5 by B
    ''' and 5 by C give user B. With no rows, both values are empty strings.
    ''' </summary>
    Private Function GetLastModifiedValues() As IDictionary

        Dim latestUser As String = String.Empty
        Dim latestDate As DateTime = Date.MinValue

        For Each item As cCivilMoneyPenalty In CurrentInvestigation.cCivilMoneyPenaltyList
            If item.LocalModifiedDt > latestDate Then
                latestDate = item.LocalModifiedDt
                latestUser = item.ModifiedUserName
            End If
        Next

        ' Turns a Nothing user name into an empty string, so PopulateLatestLabels can call
        ' ToString on it.
        If String.IsNullOrEmpty(latestUser) Then latestUser = String.Empty

        Dim latestValues As New Hashtable()
        latestValues.Add("User", latestUser)
        ' Date.MinValue marks that no row had a later date, and then the label is left blank.
        If latestDate > Date.MinValue Then
            latestValues.Add("Date", latestDate.ToString("MM/dd/yyyy"))
        Else
            latestValues.Add("Date", String.Empty)
        End If

        Return latestValues

    End Function

    Private Sub OnCloseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing is handed to the presenter's OnCloseView.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        _presenter.OnCloseView()
    End Sub

    ''' <summary>
    ''' Each time a grid cell opens its editor, the current row is validated first. For the due and
    ''' paid amount columns, extbase then limits the text box to numeric input with an integer
    ''' length of 5.
    ''' </summary>
    Private Sub OnCivilMoneyPenaltyCellShowControl(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdCivilMoneyPenalty.EditingControlShowing
        Me.ValidateData(Me.CurrentCivilMoneyPenalty)

        Dim colIndex As Integer = Me.grdCivilMoneyPenalty.CurrentCell.ColumnIndex
        If colIndex = grdAmountDue.Index OrElse colIndex = grdAmountPaid.Index Then
            extbase.SetValueType(CType(e.Control, TextBox), AcceptedType.Numeric)
            extbase.SetIntegerLength(CType(e.Control, TextBox), CByte(5))
        End If
    End Sub

    ''' <summary>
    ''' Shared re-entrancy guard, set by AddClick, RemoveClick and both ListChanged handlers while
    ''' they validate.
    ''' </summary>
    Private _Validating As Boolean
    Private Sub OnCivilMoneyPenaltyListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsCivilMoneyPenalty.ListChanged

        ' Only edits to an existing row start validation; adds, deletes and resets are left to
        ' AddClick and RemoveClick.
        If _Validating OrElse e.ListChangedType <> System.ComponentModel.ListChangedType.ItemChanged Then
            Exit Sub
        End If

        _Validating = True
        If ValidateData(Me.CurrentCivilMoneyPenalty) Then
            Me.CurrentCivilMoneyPenalty.PaidAmtDisplay = Me.CurrentCivilMoneyPenalty.PaidAmt
        End If
        _Validating = False

    End Sub

    ''' <summary>
    ''' Validates the investigation (description, 798 line) when its item is added or changed,
    ''' unless another validation pass is already running.
    ''' </summary>
    Private Sub OnCurrentInvestigationChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsInvestigation.ListChanged

        If e.ListChangedType <> System.ComponentModel.ListChangedType.ItemAdded _
            AndAlso e.ListChangedType <> System.ComponentModel.ListChangedType.ItemChanged Then
            Exit Sub
        End If

        If _Validating Then
            Exit Sub
        End If

        _Validating = True
        ValidateData(Me.CurrentInvestigation)
        _Validating = False

    End Sub

    ''' <summary>
    ''' Toggles every editable control together; the required-field markers on the 798-line and
    ''' description labels are shown only when editing is allowed. grdBalanceDue stays read-only in
    ''' both states.
    ''' </summary>
    Private Sub MakeReadOnly(ByVal value As Boolean)
        btnAddRow.Enabled = Not value
        btnAddRow.TabStop = Not value

        btnRemoveRow.Enabled = Not value
        btnRemoveRow.TabStop = Not value

        cbo798Line.ReadOnly = value
        cbo798Line.TabStop = Not value
        extbase.SetRequired(lbl798Line, Not value)

        txtDescription.ReadOnly = value
        txtDescription.TabStop = Not value
        extbase.SetRequired(lblDescription, Not value)

        grdCivilMoneyPenalty.ReadOnly = value
        grdCivilMoneyPenalty.TabStop = Not value

        grdBalanceDue.ReadOnly = True

        _bReadOnly = value
    End Sub

    ''' <summary>
    ''' The presenter's OnViewReady runs before the base OnLoad. In read-only mode no validation is
    ''' run and the workspace is allowed to close at once; otherwise an initial validation sets the
    ''' Close, Print and CanClose state.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ParentForm.ControlBox = False
        _presenter.OnViewReady()
        MyBase.OnLoad(e)

        If Constants.Presenter.IsReadOnly Then
            MakeReadOnly(True)
            _presenter.MyWorkspace.CanClose = True
        Else
            ValidateData(Me.CurrentInvestigation)
        End If

    End Sub

    ''' <summary>
    ''' Remove is enabled only when rows exist, the form is editable, the user can both edit and
    ''' delete, and the current row has neither a paid amount nor a paid date. The Count check comes
    ''' first, so a Nothing current row is never dereferenced.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        Dim currentCMP As cCivilMoneyPenalty = DirectCast(bsCivilMoneyPenalty.Current, cCivilMoneyPenalty)
        btnRemoveRow.Enabled = (bsCivilMoneyPenalty.Count > 0) AndAlso _
            (Not _bReadOnly AndAlso ua.CanEdit AndAlso ua.CanDelete) AndAlso _
            (Not currentCMP.PaidAmt.HasValue AndAlso Not currentCMP.PaidDt.HasValue)

    End Sub

    ''' <summary>
    ''' Expects the "Date" and "User" keys built by GetLastModifiedValues; a missing key gives
    ''' Nothing and ToString would then fail.
    ''' </summary>
    Private Sub PopulateLatestLabels(ByVal values As Hashtable)
        lblModifiedDate.Text = values("Date").ToString()
        lblModifiedUser.Text = values("User").ToString()
    End Sub

    ''' <summary>
    ''' Sets up master-detail: each child source takes the parent source as DataSource and a list
    ''' property as DataMember, so moving the current vendor or investigation changes the rows
    ''' shown.
    ''' </summary>
    Private Sub PrepareBindingSources()

        bsVendor.DataMember = "cVendorList"
        bsInvestigation.DataMember = "cVendorInvestigationList"
        bsCivilMoneyPenalty.DataMember = "CivilMoneyPenalties"

        bsVendor.DataSource = _presenter.DataService.Data
        bsInvestigation.DataSource = bsVendor
        bsCivilMoneyPenalty.DataSource = bsInvestigation

    End Sub

    Private Sub PrepareCbo798Line()
        ' The two lists differ only in the first argument to Vendor798LineCodes; the combo shows
        ' LongDc and stores AssignedCd.
        cbo798Line.MyList = _presenter.Vendor798LineCodes(False, True)
        cbo798Line.MyActiveList = _presenter.Vendor798LineCodes(True, True)
        cbo798Line.DisplayMember = "LongDc"
        cbo798Line.ValueMember = "AssignedCd"
        ' The line picked is written to CMP798LineCd when the combo is left, as in the other combos.
        cbo798Line.DataBindings.Add(New Infrastructure.Control.WicBinding("SelectedValue", CType(Me.bsInvestigation, Object), "CMP798LineCd", False, DataSourceUpdateMode.OnValidation))
    End Sub

    Private Sub PrepareControlBindings()
        ' The description is two-way; the assessment date and amount are display-only (Never). For
        ' example, an amount of 1234.5 shows as $1,234.50.
        txtDescription.DataBindings.Add(New Infrastructure.Control.WicBinding("Text", CType(Me.bsInvestigation, Object), "CMPDescription"))
        lblAssessmentDateData.DataBindings.Add(New Infrastructure.Control.WicBinding("Text", CType(Me.bsInvestigation, Object), "CMPAssessmentDt", True, DataSourceUpdateMode.Never, Nothing, "M/d/yyyy"))
        lblAssessmentAmountData.DataBindings.Add(New Infrastructure.Control.WicBinding("Text", CType(Me.bsInvestigation, Object), "CMPAssessmentAmt", True, DataSourceUpdateMode.Never, Nothing, "$#,###,###,##0.00"))
    End Sub


    ''' <summary>
    ''' Binding sources must be set up before the combo, control and grid bindings that use them.
    ''' The labels come last because GetLastModifiedValues reads the current investigation from
    ''' bsInvestigation.
    ''' </summary>
    Private Sub PrepareControls() Implements ICivilMoneyPenalty.PrepareControls
        PrepareBindingSources()
        PrepareCbo798Line()
        PrepareControlBindings()
        Me.PrepareGrid()
        PopulateLatestLabels(Me.GetLastModifiedValues())
    End Sub

    ''' <summary>
    ''' Users cannot add or delete rows through the grid directly; rows change only through the Add
    ''' and Remove buttons handed to the grid here.
    ''' </summary>
    Private Sub PrepareGrid()

        Me.grdCivilMoneyPenalty.DataSource = Me.bsCivilMoneyPenalty
        grdCivilMoneyPenalty.AllowUserToAddRows = False
        grdCivilMoneyPenalty.AllowUserToDeleteRows = False
        grdCivilMoneyPenalty.AddRowButton = btnAddRow
        grdCivilMoneyPenalty.RemoveRowButton = btnRemoveRow
        grdCivilMoneyPenalty.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2

        With Me.grdDueDate
            ' The due-date column binds DueDtDisplay, while the paid-date column binds PaidDt
            ' directly.
            .DataPropertyName = "DueDtDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True
        End With

        With Me.grdAmountDue
            .DataPropertyName = "DueAmt"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .CellTemplate.Style.Format = "c"
            ' Limits amount input to 8 characters, alongside the 5-digit integer limit set when
            ' the editor is shown.
            .MaxInputLength = 8
        End With

        With Me.grdPaidDate
            .DataPropertyName = "PaidDt"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True
        End With

        With Me.grdAmountPaid
            .DataPropertyName = "PaidAmt"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .CellTemplate.Style.Format = "c"
            .MaxInputLength = 8
        End With

        With Me.grdBalanceDue
            .DataPropertyName = "BalanceDue"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .CellTemplate.Style.Format = "c"
            .ReadOnly = True
        End With

        ' Grid permissions come from the unit-access flags read when the form was built.
        grdCivilMoneyPenalty.SetSecurity(ua.CanAdd, ua.CanEdit, ua.CanDelete)
        grdCivilMoneyPenalty.SetGridStyle()


    End Sub

    ''' <summary>
    ''' ObjectBuilder creates a new presenter for each form through CreateNew; the setter links the
    ''' two objects both ways.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As CivilMoneyPenaltyPresenter
        Set(ByVal value As CivilMoneyPenaltyPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

    ''' <summary>
    ''' The row is added to the investigation's deleted list before it leaves the binding source, so
    ''' the deletion is still recorded. RowValid is reset because the removed row's errors no longer
    ''' apply, and then the row that becomes current is validated.
    ''' </summary>
    Private Sub RemoveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveRow.Click
        If CurrentInvestigation.cCivilMoneyPenaltyList.Count > 0 AndAlso _presenter.GetDeleteConfirmation("CMP Payment Detail") Then
            _Validating = True

            CurrentInvestigation.cCivilMoneyPenaltyDeletedList.Add(CurrentCivilMoneyPenalty)
            bsCivilMoneyPenalty.Remove(CurrentCivilMoneyPenalty)
            Me.grdCivilMoneyPenalty.RowValid = True
            ValidateData(CurrentCivilMoneyPenalty)

            PopulateLatestLabels(Me.GetLastModifiedValues())
            _Validating = False
        End If
    End Sub

    ''' <summary>
    ''' The presenter picks the grid row and parent investigation to check. When the object passed
    ''' in is that row, the grid's RowValid stores the result; otherwise the stored RowValid is
    ''' ANDed in, so a bad row still blocks closing. For example, a valid investigation with
    ''' RowValid False gives False.
    ''' </summary>
    Private Function ValidateData(ByVal currentObject As cWICBusinessObject) As Boolean

        Dim validated As Boolean
        Dim child As cCivilMoneyPenalty = _presenter.GetChildToValidate(Of cCivilMoneyPenalty)(currentObject, Me.grdCivilMoneyPenalty)
        validated = _presenter.Validate(_presenter.GetParentToValidate(Of cVendorInvestigation)(currentObject, CurrentInvestigation), _
        child, currentObject)

        If currentObject Is child Then
            Me.grdCivilMoneyPenalty.RowValid = validated
        Else
            validated = validated And Me.grdCivilMoneyPenalty.RowValid
        End If

        ' The status label shows the presenter's first error text, or is cleared when there are no
        ' errors.
        If _presenter.HasValidationErrors() Then
            Me.lblBaseStatus.Text = _presenter.FirstErrorText
        Else
            Me.lblBaseStatus.Text = String.Empty
        End If

        ' Close and CanClose need both a passing result and no error text; Print needs a current
        ' row with a due amount above zero.
        Me.btnClose.Enabled = validated And String.IsNullOrEmpty(_presenter.FirstErrorText)
        Me.btnPrintVendorInvoice.Enabled = (Me.CurrentCivilMoneyPenalty IsNot Nothing _
                                            AndAlso Me.CurrentCivilMoneyPenalty.DueAmt.HasValue _
                                            AndAlso Me.CurrentCivilMoneyPenalty.DueAmt.Value > 0)
        _presenter.MyWorkspace.CanClose = validated And _
            String.IsNullOrEmpty(_presenter.FirstErrorText)
        Return validated
    End Function

    ''' <summary>
    ''' The current row's id and column are saved before SaveBeforePrint and used afterwards to find
    ''' and reselect the same row by id. If the user declines to save, nothing is printed.
    ''' </summary>
    Private Sub OnPrintVendorInvoice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintVendorInvoice.Click
        Dim currentRow As DataGridViewRow = Nothing
        Dim currentCol As Integer
        Dim currentID As Guid

        If Me.grdCivilMoneyPenalty.CurrentRow IsNot Nothing Then
            currentRow = Me.grdCivilMoneyPenalty.CurrentRow
            currentCol = Me.grdCivilMoneyPenalty.CurrentCell.ColumnIndex
            currentID = CType(currentRow.DataBoundItem.id, Guid)
        End If

        If Not SaveBeforePrint() Then Exit Sub

        If currentRow IsNot Nothing Then
            For Each row As DataGridViewRow In Me.grdCivilMoneyPenalty.Rows
                If CType(row.DataBoundItem.id, Guid) = currentID Then
                    Me.grdCivilMoneyPenalty.CurrentCell = row.Cells(currentCol)
                    Exit For
                End If
            Next
        End If

        ' Report parameters come from the current vendor, its preferred address and contact, the
        ' current row's due amount and the investigation.
        Dim params As New Hashtable
        Dim addr As Address = Me.getAddress()
        params.Add("@vendorName", getVendorName())
        params.Add("@addressLine1", addr.Line1)
        params.Add("@addressLine2", addr.Line2)
        params.Add("@suiteApartmentPOBox", addr.SuiteApartmentPOBox)
        params.Add("@cityStateZip", addr.CityStateZip)
        params.Add("@amount", getAmount())
        params.Add("@auditDate", getAuditDate())
        params.Add("@contactName", getContactName())
        params.Add("@description", getDescription())
        params.Add("@ffVendorID", getFFVendorID())

        _presenter.GenerateReport(54, params)

    End Sub

    ''' <summary>
    ''' Asks only when the vendor reports unsaved changes. No returns False, and Yes returns the
    ''' result of the presenter's DoSave.
    ''' </summary>
    Private Function SaveBeforePrint() As Boolean

        Dim allDataSaved As Boolean = True

        If CurrentVendor.CheckIfSaveNeeded Then
            If MessageBox.Show("Vendor information has been modified and needs to be saved before printing.  Do you want to save?", "Print Vendor Invoice", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No _
            Then
                allDataSaved = False
            Else
                allDataSaved = _presenter.DoSave()
            End If
        End If

        Return allDataSaved

    End Function

    Private Function getVendorName() As String
        Return CurrentVendor.StoreName
    End Function

    ''' <summary>
    ''' Plain holder filled by getAddress; every field starts empty, so an Address with no match
    ''' still gives empty strings.
    ''' </summary>
    Private Class Address
        Public Line1 As String = String.Empty
        Public Line2 As String = String.Empty
        Public SuiteApartmentPOBox As String = String.Empty
        Public CityStateZip As String = String.Empty
        Public AddressUseCd As String = String.Empty
        Public AddressTypeCd As String = String.Empty

    End Class

    ''' <summary>
    ''' Returns Line1 of the preferred address, or an empty string.
    ''' </summary>
    Private Function getAddressLine1() As String
        Dim addressLine1 As String = String.Empty

        If Not String.IsNullOrEmpty(getAddress().Line1) Then
            addressLine1 = getAddress().Line1
        End If

        Return addressLine1
    End Function

    ''' <summary>
    ''' Returns Line2 of the preferred address, or an empty string.
    ''' </summary>
    Private Function getAddressLine2() As String
        Dim addressLine2 As String = String.Empty

        If Not String.IsNullOrEmpty(getAddress().Line2) Then
            addressLine2 = getAddress().Line2
        End If

        Return addressLine2
    End Function

    ''' <summary>
    ''' Returns the formatted city, state and ZIP line of the preferred address, or an empty string.
    ''' </summary>
    Private Function getCityStateZip() As String
        Dim cityStateZip As String = String.Empty

        If Not String.IsNullOrEmpty(getAddress().CityStateZip) Then
            cityStateZip = getAddress().CityStateZip
        End If
        Return cityStateZip
    End Function

    ''' <summary>
    ''' The contact depends on the preferred address's use code. "V" looks in the vendor's contacts
    ''' for contact type P with the same address type, then type P with P, then the first contact.
    ''' "C" and "O" look in the chain or owner contacts loaded by the presenter. Any other code, or
    ''' no match, gives an empty string.
    ''' </summary>
    Private Function getContactName() As String
        Dim contactName As String = String.Empty
        Dim vendorAddr As Address = Nothing

        vendorAddr = getAddress()

        If vendorAddr IsNot Nothing Then
            Select Case vendorAddr.AddressUseCd.Trim()
                Case "V"

                    Dim parms As New Hashtable()
                    Dim contact As cVendorContact
                    Select Case vendorAddr.AddressTypeCd.Trim()
                        Case "M"
                            parms.Add("AddressTypeCd", "M")
                            parms.Add("ContactTypeCd", "P")
                        Case "P"
                            parms.Add("AddressTypeCd", "P")
                            parms.Add("ContactTypeCd", "P")
                    End Select

                    contact = Nothing
                    CurrentVendor.cVendorContactList.FindFirstInTheList(parms, contact)

                    If contact Is Nothing Then
                        parms.Clear()
                        parms.Add("AddressTypeCd", "P")
                        parms.Add("ContactTypeCd", "P")
                        CurrentVendor.cVendorContactList.FindFirstInTheList(parms, contact)
                        If contact Is Nothing AndAlso CurrentVendor.cVendorContactList.Count > 0 Then
                            contact = CurrentVendor.cVendorContactList.Item(0)
                        End If
                    End If

                    If contact IsNot Nothing Then
                        contactName = contact.FirstName & " " & contact.LastName
                    End If

                Case "C"
                    Dim chain As TALMEBEX.VendorManagementController.Interface.BusinessEntities.cVendorChainReadOnly
                    chain = Nothing
                    If CurrentVendor.Chain_ID.HasValue Then chain = _presenter.GetVendorchain(CurrentVendor.Chain_ID.Value)

                    If chain IsNot Nothing Then

                        Dim chainContact As cChainContactReadOnly = Nothing
                        Dim params As New Hashtable()
                        params.Add("AddressTypeCd", vendorAddr.AddressTypeCd)
                        params.Add("ContactTypeCd", "P")

                        chainContact = Nothing
                        chain.cChainContactReadOnlyList.FindFirstInTheList(params, chainContact)

                        If chainContact IsNot Nothing Then
                            contactName = chainContact.FirstName & " " & chainContact.LastName
                        End If

                    End If

                Case "O"

                    Dim owner As TALMEBEX.VendorManagementController.Interface.BusinessEntities.cVendorOwnerReadOnly
                    owner = Nothing
                    If CurrentVendor.VOwn_ID.HasValue Then owner = _presenter.GetVendorOwner(CurrentVendor.VOwn_ID.Value)

                    If owner IsNot Nothing Then

                        Dim ownerContact As cOwnerContactReadOnly = Nothing
                        Dim params As New Hashtable()
                        params.Add("AddressTypeCd", vendorAddr.AddressTypeCd)
                        params.Add("ContactTypeCd", "P")

                        ownerContact = Nothing
                        owner.cOwnerContactReadOnlyList.FindFirstInTheList(params, ownerContact)

                        If ownerContact IsNot Nothing Then
                            contactName = ownerContact.FirstName & " " & ownerContact.LastName
                        End If

                    End If

            End Select
        End If

        Return contactName
    End Function

    ''' <summary>
    ''' Returns the investigation's CMP description, or an empty string.
    ''' </summary>
    Private Function getDescription() As String
        Dim description As String = String.Empty

        If Not String.IsNullOrEmpty(CurrentInvestigation.CMPDescription) Then
            description = CurrentInvestigation.CMPDescription
        End If

        Return description

    End Function

    ''' <summary>
    ''' Picks the vendor address with type M, then type P, then the first address in the list; with
    ''' no addresses it returns an all-empty Address.
    ''' </summary>
    Private Function getAddress() As Address
        Dim vendorAddr As New Address()


        Dim params As New Hashtable()
        params.Add("AddressTypeCd", "M")

        Dim addr As cVendorAddress = Nothing

        CurrentVendor.cVendorAddressList.FindFirstInTheList(params, addr)

        If addr Is Nothing Then
            params("AddressTypeCd") = "P"
            CurrentVendor.cVendorAddressList.FindFirstInTheList(params, addr)
            If addr Is Nothing AndAlso CurrentVendor.cVendorAddressList.Count > 0 Then
                addr = CurrentVendor.cVendorAddressList.Item(0)
            End If
        End If

        If addr Is Nothing Then
            Return vendorAddr
        End If

        ' For use codes C and O, the chain or owner address for the same type is loaded before the
        ' display properties below are read.
        If addr.AddressUseCd.Trim() = "C" Then
            If CurrentVendor.Chain_ID.HasValue AndAlso CurrentVendor.Chain_ID.Value <> Guid.Empty Then
                addr.ChainAddress = _presenter.GetChainAddress(CurrentVendor.Chain_ID.Value, addr.AddressTypeCd)
            End If
        End If

        If addr.AddressUseCd.Trim() = "O" Then
            If CurrentVendor.VOwn_ID.HasValue AndAlso CurrentVendor.VOwn_ID.Value <> Guid.Empty Then
                addr.OwnerAddress = _presenter.GetOwnerAddress(CurrentVendor.VOwn_ID.Value, addr.AddressTypeCd)
            End If

        End If

        With addr
            vendorAddr.Line1 = .StreetAddrLine1Display

            If String.IsNullOrEmpty(vendorAddr.Line1) Then
                vendorAddr.Line1 = String.Empty
            End If

            vendorAddr.Line2 = .StreetAddrLine2Display

            If String.IsNullOrEmpty(vendorAddr.Line2) Then
                vendorAddr.Line2 = String.Empty
            End If

            ' A P.O. box takes priority over a suite when both are present.
            If Not String.IsNullOrEmpty(.POBoxDisplay) Then
                vendorAddr.SuiteApartmentPOBox = "P.O. Box " & .POBoxDisplay
            ElseIf Not String.IsNullOrEmpty(.SuiteDisplay) Then
                vendorAddr.SuiteApartmentPOBox = "Suite " & .SuiteDisplay
            End If

            If String.IsNullOrEmpty(vendorAddr.SuiteApartmentPOBox) Then
                vendorAddr.SuiteApartmentPOBox = String.Empty
            End If

            Dim city As String = String.Empty

            If Not String.IsNullOrEmpty(.CityDisplay) Then
                city = .CityDisplay & ", "
            End If

            ' With Springfield, IL, 62701 and 1234 this gives "Springfield, IL 62701-1234"; with
            ' no city it gives "IL 62701".
            If String.IsNullOrEmpty(.ZipPlus4Display) Then
                vendorAddr.CityStateZip = String.Format("{0}{1} {2}", city, .StateDisplay, .ZipCodeDisplay)
            Else
                vendorAddr.CityStateZip = String.Format("{0}{1} {2}-{3}", city, .StateDisplay, .ZipCodeDisplay, .ZipPlus4Display)
            End If

            If String.IsNullOrEmpty(vendorAddr.CityStateZip) Then
                vendorAddr.CityStateZip = String.Empty
            End If

            If Not String.IsNullOrEmpty(.AddressUseCd) Then
                vendorAddr.AddressUseCd = .AddressUseCd
            End If

            If Not String.IsNullOrEmpty(.AddressTypeCd) Then
                vendorAddr.AddressTypeCd = .AddressTypeCd
            End If

        End With

        Return vendorAddr
    End Function

    ''' <summary>
    ''' The current row's due amount as text, or Nothing when no row is current.
    ''' </summary>
    Private Function getAmount() As String
        If CurrentCivilMoneyPenalty IsNot Nothing Then
            Return MyConvert.Nullable(Of Decimal)(Me.CurrentCivilMoneyPenalty.DueAmt).ToString()
        Else
            Return Nothing
        End If


    End Function

    ''' <summary>
    ''' The investigation's recorded date in MM/dd/yyyy form.
    ''' </summary>
    Private Function getAuditDate() As String
        Return CurrentInvestigation.RecordedDt.ToString("MM/dd/yyyy")
    End Function

    Private Function getFFVendorID() As String
        Return CurrentVendor.FFVendorID.ToString()
    End Function

    ''' <summary>
    ''' Handles both RowEnter and RowLeave, and only ever disables Remove, for a row that has both a
    ''' paid date after MinValue and a paid amount. The index check skips row indexes beyond the
    ''' binding source's count.
    ''' </summary>
    Private Sub grdCivilMoneyPenalty_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCivilMoneyPenalty.RowLeave, grdCivilMoneyPenalty.RowEnter
        If Not Me.bsCivilMoneyPenalty Is Nothing AndAlso e.RowIndex < Me.bsCivilMoneyPenalty.Count Then
            Dim cmpPayment As cCivilMoneyPenalty = CType(Me.bsCivilMoneyPenalty(e.RowIndex), cCivilMoneyPenalty)
            If Not cmpPayment Is Nothing AndAlso cmpPayment.PaidDate > Date.MinValue Then
                If cmpPayment.PaidAmt.HasValue Then
                    btnRemoveRow.Enabled = False
                End If
            End If
        End If
    End Sub

End Class
