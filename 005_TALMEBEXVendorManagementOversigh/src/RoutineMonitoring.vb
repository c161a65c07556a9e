' Drives a vendor's routine monitoring screen, where each monitoring record carries a checklist,
' comments, a compliance flag and three child grids for violations, actions and buy transactions.
' The presenter must be injected through the Presenter property first, since nearly every member
' calls it. PrepareControls then chains the binding sources vendor to monitoring to the child
' lists, so moving the navigator swaps every grid and the checklist to the current record. List
' changes and grid edits go through ValidateData, which asks the presenter to validate the whole
' record and blocks navigation while any errors remain. SetSecurity stores permission flags on the
' shared Constants.Presenter, and MakeReadOnly reads them to decide which grids may ever be
' edited.
Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.Infrastructure.Layout
Imports System.ComponentModel
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.CompositeUI
Imports EnterpriseValidation = Microsoft.Practices.EnterpriseLibrary.Validation
Imports SystemParameterController.Interface
Imports TALMEBEX.Infrastructure.Interface
Imports VendorManagement.DataModule.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.VendorManagement.Model

Partial Public Class RoutineMonitoring
    Inherits BaseClass_Navigator_Form
    Implements IRoutineMonitoring

#Region "Fields"
    Private _presenter As RoutineMonitoringPresenter
    Private _bDataBound As Boolean = False
    ''' <summary>
    ''' Violation type of the current row, captured when its combo editor opens, so the end-edit
    ''' handler can tell whether the user picked a different type.
    ''' </summary>
    Private _violationTypeID As Guid = Guid.Empty
    Private _displayPAN As String = String.Empty
    Private _displayDate As Date
    ''' <summary>
    ''' Last value passed to MakeReadOnly; the view starts read-only.
    ''' </summary>
    Private _bReadOnly As Boolean = True
    Private _prevRowIndex As Integer
    ''' <summary>
    ''' Index of the transaction row that last failed validation; -1 until a failure is recorded.
    ''' </summary>
    Private _prevRowError As Integer = -1

#End Region
#Region "Constructors"
    Public Sub New()
        MyBase.New()

        ' The form is hosted inside another container rather than shown as its own top-level
        ' window.
        Me.TopLevel = False

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' These transaction-grid handlers are attached by hand instead of with Handles clauses, so
        ' they exist only once the designer controls are created.
        AddHandler btnRemoveTransaction.Click, AddressOf btnRemoveRow_Click
        AddHandler bsTransaction.ListChanged, AddressOf bsTransaction_ListChanged
        AddHandler grdTransactionManual.EditingControlShowing, AddressOf grdTransaction_EditingControlShowing
        AddHandler grdTransactionManual.CellContentClick, AddressOf grdTransaction_CellContentClick
        AddHandler grdTransactionManual.CellContentDoubleClick, AddressOf grdTransactionManual_CellContentDoubleClick

    End Sub

#End Region
#Region "IPresenterG3 Members"

    ''' <summary>
    ''' Asks the presenter to load related records first, then rebinds the vendor source to the
    ''' presenter's data and points the navigator at the monitoring list.
    ''' </summary>
    Private Sub BindAll() Implements IRoutineMonitoring.BindAll

        _presenter.FindtheRelatedD4Records()
        bsVendor.DataSource = _presenter.DataService.Data

        NavigatorControl.BindingSource = bsMonitoring

    End Sub

    ''' <summary>
    ''' Rebinds as above, then moves the monitoring source to the record whose ID matches the given
    ''' GUID.
    ''' </summary>
    Private Sub BindAll(ByVal mainViewedGuid As Guid) Implements IRoutineMonitoring.BindAll

        BindAll()
        _presenter.MakeCurrent(bsMonitoring, mainViewedGuid)

    End Sub

    Private Sub OnMonitoringListCurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsMonitoring.CurrentChanged
        'whenever the monitoring record changes, rebind the checklist

        BindChecklist()

    End Sub

    ''' <summary>
    ''' Starts from an empty list so the checklist control is cleared when no monitoring record is
    ''' current, and sorts by SortOrder ascending before binding.
    ''' </summary>
    Private Sub BindChecklist()

        Dim checkList As New ClientList(Of cRoutineMonitoringChecklist)
        If CurrentRoutineMonitoring IsNot Nothing Then
            checkList = CurrentRoutineMonitoring.cRoutineMonitoringChecklistList
        End If

        checkList.SortList("SortOrder", ListSortDirection.Ascending)
        chkList.DataSource = checkList

    End Sub

    Private ReadOnly Property CurrentAction() As cRoutineMonitoringAction Implements IRoutineMonitoring.CurrentAction
        Get
            Return CType(bsAction.Current, cRoutineMonitoringAction)
        End Get
    End Property

    ''' <summary>
    ''' Returns Guid.Empty, the default for an unassigned Guid, when no monitoring record is
    ''' current.
    ''' </summary>
    Private Function CurrentMainViewedGuid() As Guid Implements IRoutineMonitoring.CurrentMainViewedGuid

        Dim mainViewedGuid As Guid
        If CurrentRoutineMonitoring IsNot Nothing Then
            mainViewedGuid = CurrentRoutineMonitoring.ID
        End If
        Return mainViewedGuid

    End Function

    Private ReadOnly Property CurrentRoutineMonitoring() As cVendorRoutineMonitoring Implements IRoutineMonitoring.CurrentRoutineMonitoring
        Get
            Return CType(bsMonitoring.Current, TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorRoutineMonitoring)
        End Get
    End Property

    Private ReadOnly Property CurrentBuyTransaction() As cRoutineMonitoringBuyTransaction Implements IRoutineMonitoring.CurrentBuyTransaction
        Get
            Return CType(bsTransaction.Current, cRoutineMonitoringBuyTransaction)
        End Get
    End Property

    Private ReadOnly Property CurrentVendor() As cVendor Implements IRoutineMonitoring.CurrentVendor
        Get
            Return CType(bsVendor.Current, cVendor)
        End Get
    End Property

    Private ReadOnly Property CurrentViolation() As cRoutineMonitoringViolation Implements IRoutineMonitoring.CurrentViolation
        Get
            Return CType(bsViolation.Current, cRoutineMonitoringViolation)
        End Get
    End Property

    ''' <summary>
    ''' Applies the read-only state to the editable controls. The violation and action grids honour
    ''' it only when SetSecurity granted execute rights; otherwise they are locked regardless of the
    ''' value passed.
    ''' </summary>
    Protected Overrides Sub MakeReadOnly(ByVal value As Boolean)

        chkInCompliance.ReadOnly = value
        chkInCompliance.TabStop = Not value

        chkList.ReadOnly = value
        chkList.TabStop = Not value

        txtComments.ReadOnly = value
        txtComments.TabStop = Not value
        If Constants.Presenter.ViolationsCanExecute Then
            grdViolation.ReadOnly = value
            grdViolation.TabStop = Not value
        Else
            grdViolation.ReadOnly = True
            grdViolation.TabStop = False
        End If
        If Constants.Presenter.ActionsCanExecute Then
            grdAction.ReadOnly = value
            grdAction.TabStop = Not value
        Else
            grdAction.ReadOnly = True
            grdAction.TabStop = False
        End If

        grdTransactionManual.ReadOnly = value
        grdTransactionManual.TabStop = Not value

        ' These columns and the manual checkbox are locked in both modes.
        colMrc.ReadOnly = True
        colPoscc.ReadOnly = True
        colTerminal.ReadOnly = True
        colTrace.ReadOnly = True
        colD4Link.ReadOnly = True
        colE2Link.ReadOnly = True
        chkManual.ReadOnly = True

        ' In edit mode, per-row editability of the time and amount columns is recomputed from each
        ' row's manual flag; in read-only mode they are simply locked.
        If value = False Then
            DataBindGridValues()
        Else
            colTime.ReadOnly = True
            colclaimAmt.ReadOnly = True
            colpaidAmt.ReadOnly = True
            colDiscAmt.ReadOnly = True
            colExpAmt.ReadOnly = True
        End If

        ' The points column is always read-only because its value is copied from the chosen
        ' violation type.
        grdPoints.ReadOnly = True
        _bReadOnly = value

    End Sub

    ''' <summary>
    ''' Reopens the transaction grid for editing but keeps the time and amount columns locked;
    ''' called after a transaction row is added.
    ''' </summary>
    Public Sub DisableGridColumns()
        If grdTransactionManual IsNot Nothing Then
            grdTransactionManual.ReadOnly = False
            colTime.ReadOnly = True
            colclaimAmt.ReadOnly = True
            colpaidAmt.ReadOnly = True
            colDiscAmt.ReadOnly = True
            colExpAmt.ReadOnly = True
            grdTransactionManual.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Disables the add and remove buttons of all three child grids while leaving the grids
    ''' themselves in their current state.
    ''' </summary>
    Private Sub DisableGridButtonsOnly() Implements IRoutineMonitoring.DisableGridButtonsOnly

        btnAddAction.Enabled = False
        btnRemoveAction.Enabled = False

        btnAddViolation.Enabled = False
        btnRemoveViolation.Enabled = False

        btnAddTransaction.Enabled = False
        btnRemoveTransaction.Enabled = False

    End Sub

    Private Sub OnActionListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsAction.ListChanged
        ' Events raised before the presenter and navigator are wired up are ignored, and only
        ' edits and additions trigger validation; removals are validated by the remove handler.
        If _enableValidate AndAlso _presenter IsNot Nothing AndAlso NavigatorControl.BindingSource IsNot Nothing Then
            If e.ListChangedType = ListChangedType.ItemChanged Or e.ListChangedType = ListChangedType.ItemAdded Then
                ValidateData(CurrentAction)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the row before its editor appears, and when the edited cell is the action type
    ''' column, fills the combo editor with the presenter's action codes.
    ''' </summary>
    Private Sub OnActionShowControl(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdAction.EditingControlShowing
        ValidateData(CurrentAction)
        If grdAction.CurrentCell.ColumnIndex = grdActionType.Index Then
            _presenter.OnShowGridCboColumn(Of TALMEBEX.CodeController.Interface.BusinessEntities.cCode)(e.Control, _presenter.VendorActionCodes(True, True))
        End If

    End Sub

    ''' <summary>
    ''' Adds an action, puts column 0 of the new row into edit mode and then commits it. Selecting
    ''' the cell can move the current row, so the selection and edit are repeated once when the row
    ''' index no longer matches the one read after AddNew.
    ''' </summary>
    Private Sub OnAddActionClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddAction.Click
        bsAction.AddNew()
        Dim row As Integer = grdAction.CurrentRow.Index
        grdAction.CurrentCell = grdAction(0, row)
        grdAction.BeginEdit(False)
        If row <> grdAction.CurrentRow.Index Then
            grdAction.CurrentCell = grdAction(0, row)
            grdAction.BeginEdit(False)

        End If
        grdAction.EndEdit()
    End Sub

    Private Sub OnAddingAction(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsAction.AddingNew
        ' New actions are tied to the current monitoring record's ID, so one must be current when
        ' Add is pressed.
        e.NewObject = New cRoutineMonitoringAction(True, CurrentRoutineMonitoring.ID)

    End Sub

    Private Sub OnAddingRoutineMonitoring(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsMonitoring.AddingNew

        ' A new monitoring record is created for the current vendor and receives the presenter's
        ' checklist codes so its checklist is filled from the start.
        e.NewObject = New cVendorRoutineMonitoring(True, CurrentVendor.ID, _presenter.RoutineMonitoringCheckListCodes(True, False))
        ' When permitted, adding child rows is enabled and removing is disabled for the new
        ' record.
        If Constants.Presenter.ViolationsCanExecute Then
            grdViolation.AddRowButton.Enabled = True
            grdViolation.RemoveRowButton.Enabled = False
        End If
        If Constants.Presenter.ActionsCanExecute Then
            grdAction.AddRowButton.Enabled = True
            grdAction.RemoveRowButton.Enabled = False
        End If
        chkInCompliance.Focus()

    End Sub

    Private Sub OnAddingViolation(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsViolation.AddingNew
        ' New violations are tied to the current monitoring record's ID.
        e.NewObject = New cRoutineMonitoringViolation(True, CurrentRoutineMonitoring.ID)

    End Sub

    ''' <summary>
    ''' Same add, select, retry and commit sequence as the action grid, applied to the violation
    ''' grid.
    ''' </summary>
    Private Sub OnAddViolationClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddViolation.Click
        bsViolation.AddNew()

        Dim row As Integer = grdViolation.CurrentRow.Index
        grdViolation.CurrentCell = grdViolation(0, row)
        grdViolation.BeginEdit(False)
        If row <> grdViolation.CurrentRow.Index Then
            grdViolation.CurrentCell = grdViolation(0, row)
            grdViolation.BeginEdit(False)

        End If
        grdViolation.EndEdit()
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

        ' The shared access object is released only if the close actually goes ahead.
        If e.Cancel = False Then
            Constants.Presenter.UnitAccess = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Returns the user's confirmation answer. A record that was already saved is queued on the
    ''' vendor's deleted list before it is removed; a new, never-saved record is simply dropped from
    ''' the binding source.
    ''' </summary>
    Protected Overrides Function DeleteItem() As Boolean

        Dim bProcess As Boolean = _presenter.GetDeleteConfirmation("Routine Monitoring")

        If bProcess AndAlso CurrentRoutineMonitoring IsNot Nothing Then

            If Not CurrentRoutineMonitoring.isNew Then

                CurrentVendor.cVendorRoutineMonitoringDeletedList.Add(CurrentRoutineMonitoring)

            End If

            bsMonitoring.RemoveCurrent()

            ' After removal, pending messages are cleared and every grid is marked valid, so
            ' errors from the removed record cannot keep navigation blocked.
            _presenter.ClearAllMessages()
            grdAction.RowValid = True
            grdViolation.RowValid = True
            grdTransactionManual.RowValid = True
        End If
        Return bProcess

    End Function

    Protected Overrides Sub OnEditItemClick()
        MyBase.OnEditItemClick()
        chkInCompliance.Focus()
        ' Validating immediately on entering edit mode shows any errors the record already has.
        ValidateData(CurrentRoutineMonitoring)

    End Sub

    Private Sub OnFoodWaiverLinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFoodWaiver.LinkClicked

        ' The waiver opens in the same mode as this form, taken from the comments box's read-only
        ' state.
        Constants.Presenter.IsReadOnly = txtComments.ReadOnly
        _presenter.OpenFoodWaiver()

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' The presenter is told the view is ready before the base class load runs.
        _presenter.OnViewReady()
        MyBase.OnLoad(e)

        Dim BPQStatusInd As Nullable(Of Boolean)

        ' is this an online store
        BPQStatusInd = _presenter.DataService.IsOnlineEBT()
        ' A Nullable comparison with True counts only a known True, which hides the point-of-sale
        ' and trace columns for an online store.
        If (BPQStatusInd = True) Then
            colPoscc.Visible = False
            colTrace.Visible = False
        ElseIf (_presenter.DataService.IsOnlineEBT() = False OrElse BPQStatusInd Is Nothing) Then
            ' is this a food dealer
            If Not _presenter.DataService.IsEbtFoodDelivery() AndAlso BPQStatusInd Is Nothing = False Then
                grdTransactionManual.Visible = False
                btnAddTransaction.Visible = False
                btnRemoveTransaction.Visible = False
                lblTrans.Visible = False
            End If
        End If
        ' A monitoring ID left on the data service is a one-time request to open on that record;
        ' it is reset to Guid.Empty afterwards so later loads do not jump back to it.
        If Not _presenter.DataService.RoutineMonitoringID.Equals(Guid.Empty) Then

            _presenter.MakeCurrent(bsMonitoring, _presenter.DataService.RoutineMonitoringID)
            _presenter.DataService.RoutineMonitoringID = Guid.Empty

        End If


    End Sub

    Private Sub OnMonitoringListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsMonitoring.ListChanged

        ' Any change to the monitoring list revalidates the current record, including adds and
        ' removals.
        If _enableValidate Then
            ValidateData(CurrentRoutineMonitoring)
        End If

    End Sub

    Private Sub OnRemoveActionClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveAction.Click

        ' The action is queued on the monitoring record's deleted list before it leaves the
        ' binding source, then the grid is marked valid and the record is revalidated.
        If CurrentRoutineMonitoring.cRoutineMonitoringActionList.Count > 0 AndAlso _presenter.GetDeleteConfirmation("Action") Then

            CurrentRoutineMonitoring.cRoutineMonitoringActionDeletedList.Add(CurrentAction)
            bsAction.Remove(CurrentAction)
            grdAction.RowValid = True
            ValidateData(CurrentAction)

        End If
    End Sub

    Private Sub OnRemoveViolationClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveViolation.Click

        ' Same removal sequence as actions: queue on the deleted list, remove, reset the grid's
        ' row state and revalidate.
        If CurrentRoutineMonitoring.cRoutineMonitoringViolationList.Count > 0 AndAlso _presenter.GetDeleteConfirmation("Violation") Then

            CurrentRoutineMonitoring.cRoutineMonitoringViolationDeletedList.Add(CurrentViolation)

            bsViolation.Remove(CurrentViolation)
            grdViolation.RowValid = True
            ValidateData(CurrentViolation)

        End If
    End Sub

    Private Sub OnViolationEndCellEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdViolation.CellEndEdit

        ' Compares the type chosen now with the one captured when the editor opened. Example:
        ' changing a row from type A to type B copies B's sanction points into the row;
        ' reselecting A or clearing the type leaves the points unchanged.
        If e.ColumnIndex = grdViolationType.Index Then

            If CurrentViolation.VVio_ID = _violationTypeID Then
                'no change
            ElseIf CurrentViolation.VVio_ID.Equals(Guid.Empty) Then
                'leave the sanctions pts alone
            Else
                CurrentViolation.SanctionPts = _presenter.GetVendorViolation(CurrentViolation.VVio_ID).SanctionPts
                ' Full revalidation reruns the checks on the whole record, not just this row.
                _presenter.Validate() 'This is to make sure if there is overlapping vio in actions, errors are reset
            End If

        End If

    End Sub

    Private Sub OnViolationListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsViolation.ListChanged
        If _enableValidate Then
            If _presenter IsNot Nothing AndAlso NavigatorControl.BindingSource IsNot Nothing Then
                If e.ListChangedType = ListChangedType.ItemChanged Or e.ListChangedType = ListChangedType.ItemAdded Then
                    ValidateData(CurrentViolation)
                End If
            End If
        End If
    End Sub

    Private Sub OnViolationShowControl(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdViolation.EditingControlShowing

        ' Validates before editing; the type column gets a combo of violation types, and plain
        ' text cells are limited to text input.
        ValidateData(CurrentViolation)
        If grdViolation.CurrentCell.ColumnIndex = grdViolationType.Index Then
            _violationTypeID = CurrentViolation.VVio_ID
            _presenter.OnShowGridCboColumn(Of TALMEBEX.VendorManagementController.Interface.BusinessEntities.cVendorViolationType)(e.Control, _presenter.VendorViolationList(True, True))

        ElseIf TypeOf (grdViolation.EditingControl) Is TextBox Then
            extBase.SetValueType(CType(grdViolation.EditingControl, TextBox), AcceptedType.Text)
        End If

    End Sub

    ''' <summary>
    ''' The grid is bound to the action source, and rows can only be added or removed through the
    ''' linked buttons, which the grid itself manages.
    ''' </summary>
    Private Sub PrepareActionGrid()
        grdAction.DataSource = bsAction
        grdAction.AllowUserToAddRows = False
        grdAction.AllowUserToDeleteRows = False
        grdAction.AddRowButton = btnAddAction
        grdAction.RemoveRowButton = btnRemoveAction

        PrepareActionGridTypeCbo()

        With grdStartDate
            .DataPropertyName = "StartDtDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Date columns bind to display properties and may be left empty; grid validation
            ' reports missing values.
            .CanBeNull = True 'Once again this will be handled by the Grid Validation
        End With

        With grdExpectedEnd
            .DataPropertyName = "ExpectedEndDtDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True 'Once again this will be handled by the Grid Validation
        End With

        With grdActualEnd
            .DataPropertyName = "ActualEndDt"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True 'Once again this will be handled by the Grid Validation
        End With

        ' The type column stores the code's AssignedCd and shows its LongDc, as set in
        ' PrepareActionGridTypeCbo.
        With grdActionType
            .DataPropertyName = "ActionCd"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
        End With

        With grdSASanction
            .DataPropertyName = "SASanctionsIn"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        With grdRefToFsDate
            .DataPropertyName = "RefFSDtDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True 'Once again this will be handled by the Grid Validation
        End With

        With grdAlertMe
            .DataPropertyName = "TicklerIn"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        End With

        grdAction.SetGridStyle()

    End Sub

    ''' <summary>
    ''' The column lists the presenter's action codes; the editing combo receives a different set in
    ''' OnActionShowControl.
    ''' </summary>
    Private Sub PrepareActionGridTypeCbo()
        With grdActionType
            .DataSource = _presenter.VendorActionCodes(False, True)
            .DisplayMember = "LongDc"
            .ValueMember = "AssignedCd"
        End With

    End Sub

    Private Sub PrepareBindingSources()

        'bind the Gui to the appropriate bindingsources
        ' The designer's type data source does not resolve the data members on this runtime, so
        ' the sources start unbound and get their data below.
        bsMonitoring.DataSource = Nothing
        ' DataMember is set while each source is still unbound, and data is attached afterwards in
        ' parent-first order.
        bsVendor.DataSource = Nothing
        bsVendor.DataMember = "cVendorList"
        bsMonitoring.DataMember = "cVendorRoutineMonitoringList"
        bsViolation.DataMember = "cRoutineMonitoringViolationList"
        bsAction.DataMember = "cRoutineMonitoringActionList"
        bsTransaction.DataMember = "cRoutineMonitoringBuyTransactionList"

        bsVendor.DataSource = _presenter.DataService.Data
        ' Each child source takes the monitoring source as its data source, so its list follows
        ' the current monitoring record; moving the navigator switches the violation, action and
        ' transaction lists together.
        bsMonitoring.DataSource = bsVendor
        bsViolation.DataSource = bsMonitoring
        bsAction.DataSource = bsMonitoring
        bsTransaction.DataSource = bsMonitoring

    End Sub

    ''' <summary>
    ''' Each checklist item shows DisplayName and stores its check state in ChecklistIn; TriState is
    ''' off, so items are only checked or unchecked.
    ''' </summary>
    Private Sub PrepareChecklist()

        chkList.DisplayMember = "DisplayName"
        chkList.ValueMember = "ChecklistCd"
        chkList.CheckBoxValueMember = "ChecklistIn"
        chkList.TriState = False
        chkList.CheckBoxed = True

    End Sub

    Private Sub PrepareControlBindings()

        ' Binding Selected lets the three-state box store a null ComplianceIn.
        Me.chkInCompliance.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Selected", Me.bsMonitoring, "ComplianceIn"))
        ' Comments are bound to the current monitoring record through the same binding source as
        ' the navigator.
        Me.txtComments.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsMonitoring, "Comments"))

    End Sub

    ''' <summary>
    ''' Binding sources must exist before the navigator, checklist, control bindings and grids are
    ''' bound to them; the view then starts read-only and shows the waiver link only when the
    ''' presenter reports one exists.
    ''' </summary>
    Private Sub PrepareControls() Implements IRoutineMonitoring.PrepareControls

        PrepareBindingSources()
        PrepareNavigator()
        PrepareChecklist()
        PrepareControlBindings()
        PrepareViolationGrid()
        PrepareActionGrid()
        PrepareTransactionGrid()
        MakeReadOnly(True)
        grpLink.Visible = _presenter.HasFoodWaiverLink()

    End Sub

    ''' <summary>
    ''' List-change events are switched off before each source is released, so validation handlers
    ''' stop firing while the form is torn down. Child sources are released before the monitoring
    ''' source, and the vendor source last.
    ''' </summary>
    Private Sub PrepareToClose() Implements IRoutineMonitoring.PrepareToClose
        If bsViolation IsNot Nothing Then
            bsViolation.RaiseListChangedEvents = False
            bsViolation = Nothing
        End If

        If bsAction IsNot Nothing Then
            bsAction.RaiseListChangedEvents = False
            bsAction = Nothing
        End If

        If bsTransaction IsNot Nothing Then
            bsTransaction.RaiseListChangedEvents = False
            bsTransaction = Nothing
        End If

        If bsMonitoring IsNot Nothing Then
            bsMonitoring.RaiseListChangedEvents = False
            bsMonitoring = Nothing
        End If

        If bsVendor IsNot Nothing Then
            bsVendor.RaiseListChangedEvents = False
            bsVendor = Nothing
        End If
    End Sub

    Private Sub PrepareNavigator()

        ' The navigator lists monitoring records by DisplayDate and uses RecordedDt as the value.
        baseNavigatorUserControl.DisplayMember = "DisplayDate"
        baseNavigatorUserControl.ValueMember = "RecordedDt"
        baseNavigatorUserControl.BindingSource = bsMonitoring

    End Sub

    ''' <summary>
    ''' Mirrors the action grid setup: bound to the violation source, with rows added and removed
    ''' only through the linked buttons.
    ''' </summary>
    Private Sub PrepareViolationGrid()
        grdViolation.DataSource = bsViolation
        grdViolation.AllowUserToAddRows = False
        grdViolation.AllowUserToDeleteRows = False
        grdViolation.AddRowButton = btnAddViolation
        grdViolation.RemoveRowButton = btnRemoveViolation

        PrepareViolationGridTypeCbo()

        With grdViolationDate
            .DataPropertyName = "ViolationDtDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True 'Once again this will be handled by the Grid Validation
        End With

        ' The type column stores the violation type's ID, which OnViolationEndCellEdit compares
        ' against the captured type.
        With grdViolationType
            .DataPropertyName = "VVio_ID"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
        End With

        With grdPoints
            .DataPropertyName = "SanctionPtsDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With

        With grdSanctionsEndDate
            .DataPropertyName = "PtsEndDtDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True 'Once again this will be handled by the Grid Validation
        End With

        With grdDetails
            .DataPropertyName = "Details"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' Details are limited to 80 characters in the grid editor.
            .MaxInputLength = 80
        End With

        grdViolation.SetGridStyle()

    End Sub
    ''' <summary>
    ''' Only the source, button links and style are set here; column editability is managed by
    ''' MakeReadOnly, DisableGridColumns and DataBindGridValues.
    ''' </summary>
    Private Sub PrepareTransactionGrid()
        grdTransactionManual.DataSource = bsTransaction
        grdTransactionManual.AllowUserToAddRows = False
        grdTransactionManual.AllowUserToDeleteRows = False
        grdTransactionManual.AddRowButton = btnAddTransaction
        grdTransactionManual.RemoveRowButton = btnRemoveTransaction

        grdTransactionManual.SetGridStyle()

    End Sub

    Private Sub PrepareViolationGridTypeCbo()

        With grdViolationType
            .DataSource = _presenter.VendorViolationList(False, True)
            .DisplayMember = "Name"
            .ValueMember = "ID"
        End With

    End Sub

    ''' <summary>
    ''' The attribute has ObjectBuilder create a new presenter and inject it here; the setter links
    ''' the presenter back to this view, which every other member depends on.
    ''' </summary>
    <Microsoft.Practices.ObjectBuilder.CreateNew()> _
    Public WriteOnly Property Presenter() As RoutineMonitoringPresenter
        Set(ByVal value As RoutineMonitoringPresenter)

            _presenter = value
            _presenter.View = Me
        End Set
    End Property

    Public Sub SetFocus() Implements IRoutineMonitoring.SetFocus
        Me.txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Looks up three permissions for the current vendor's LA_ID: general add, edit and delete for
    ''' this view, and execute rights for actions and for violations. A missing access object denies
    ''' that permission. The base class runs last so it sees the flags set here.
    ''' </summary>
    Protected Overrides Sub SetSecurity()

        Dim access As IUnitAccess

        access = _presenter.GetAccess(ViewName, CurrentVendor.LA_ID)
        If access IsNot Nothing Then
            _canAdd = access.CanAdd
            _canEdit = access.CanEdit
            _canDelete = access.CanDelete
        Else
            _canAdd = False
            _canEdit = False
            _canDelete = False
        End If
        ' The general access object is kept on the shared presenter until OnClosing clears it.
        Constants.Presenter.UnitAccess = access

        access = _presenter.GetAccess("VM", "RM Actions", CurrentVendor.LA_ID)
        If access IsNot Nothing Then
            Constants.Presenter.ActionsCanExecute = access.CanExecute
        Else
            Constants.Presenter.ActionsCanExecute = False
        End If

        access = _presenter.GetAccess("VM", "RM Violations", CurrentVendor.LA_ID)
        If access IsNot Nothing Then
            Constants.Presenter.ViolationsCanExecute = access.CanExecute
        Else
            Constants.Presenter.ViolationsCanExecute = False
        End If

        MyBase.SetSecurity()

    End Sub

    ''' <summary>
    ''' Picks the violation, action and transaction to check for the given object from each grid,
    ''' validates them together with the monitoring record, and returns the result. Only the grid
    ''' whose row was passed in has its row state updated.
    ''' </summary>
    Private Function ValidateData(ByVal currentObject As TALMEBEX.Infrastructure.Interface.BusinessEntities.cWICBusinessObject) As Boolean


        ' look for a problem with any of the grids
        Dim violation As TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cRoutineMonitoringViolation
        Dim action As TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cRoutineMonitoringAction
        Dim transaction As TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cRoutineMonitoringBuyTransaction

        violation = _presenter.GetChildToValidate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cRoutineMonitoringViolation)(currentObject, grdViolation)
        action = _presenter.GetChildToValidate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cRoutineMonitoringAction)(currentObject, grdAction)
        transaction = _presenter.GetChildToValidate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cRoutineMonitoringBuyTransaction)(currentObject, grdTransactionManual)

        Dim success As Boolean = _presenter.Validate(CurrentRoutineMonitoring, violation, action, transaction, currentObject)

        If currentObject Is violation Then grdViolation.RowValid = success
        If currentObject Is action Then grdAction.RowValid = success
        If currentObject Is transaction Then
            grdTransactionManual.RowValid = success
            ' The failing transaction row's index is kept in _prevRowError.
            If Not success AndAlso grdTransactionManual.CurrentRow IsNot Nothing Then
                _prevRowError = grdTransactionManual.CurrentRow.Index
            End If
        End If

        ' Navigation stays disabled while the presenter holds any validation error, not only
        ' errors from this call.
        NavigatorControl.EnableNavigation = Not _presenter.HasValidationErrors()
        Return success

    End Function

    ''' <summary>
    ''' Detaches the grids from their sources during a save; EndSave must follow to reattach them to
    ''' the same sources.
    ''' </summary>
    Public Sub PrepareToSave() Implements IRoutineMonitoring.PrepareToSave

        grdAction.DataSource = Nothing
        grdViolation.DataSource = Nothing
        grdTransactionManual.DataSource = Nothing

    End Sub

    Public Sub EndSave() Implements IRoutineMonitoring.EndSave

        grdAction.DataSource = bsAction
        grdViolation.DataSource = bsViolation
        grdTransactionManual.DataSource = bsTransaction

    End Sub


    ''' <summary>
    ''' Focus leaves the grid before the row is added. The new row's PAN cell gets the same select,
    ''' retry and commit sequence as the other grids, then the time and amount columns are locked.
    ''' </summary>
    Private Sub btnAddRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTransaction.Click
        SetFocus()
        bsTransaction.AddNew()
        Dim row As Integer = grdTransactionManual.CurrentRow.Index
        grdTransactionManual.CurrentCell = grdTransactionManual(colPan.Index, row)
        grdTransactionManual.BeginEdit(False)
        If row <> grdTransactionManual.CurrentRow.Index Then
            grdTransactionManual.CurrentCell = grdTransactionManual(colPan.Index, row)
            grdTransactionManual.BeginEdit(False)

        End If
        grdTransactionManual.EndEdit()
        If grdTransactionManual.CurrentCell IsNot Nothing Then
            DisableGridColumns()
        End If
    End Sub

    Private Sub bsTransaction_AddingNew(ByVal sender As System.Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsTransaction.AddingNew
        ' New transactions are tied to the current monitoring record's ID.
        e.NewObject = New cRoutineMonitoringBuyTransaction(True, CurrentRoutineMonitoring.ID)
    End Sub

    Private Sub OnD4LinkClick()
        If grdTransactionManual.CurrentRow IsNot Nothing AndAlso TypeOf (grdTransactionManual.CurrentRow.DataBoundItem) Is cRoutineMonitoringBuyTransaction Then
            Dim TransactionRow As cRoutineMonitoringBuyTransaction = CType(grdTransactionManual.CurrentRow.DataBoundItem, cRoutineMonitoringBuyTransaction)
            ' The search runs only when the row has a non-blank PAN and a date, and it is keyed by
            ' the current vendor's ID; the cursor shows waiting while the presenter runs it.
            If String.IsNullOrWhiteSpace(TransactionRow.DisplayPAN) = False AndAlso TransactionRow.DisplayDate.HasValue Then
                Cursor = Cursors.WaitCursor
                _presenter.SearchARFD4Popup(CurrentVendor.ID, TransactionRow.DisplayPAN, TransactionRow.DisplayDate.Value)
                Cursor = Cursors.Default
            End If

        End If
    End Sub

    ''' <summary>
    ''' Passes the whole transaction row to the presenter, showing a wait cursor meanwhile.
    ''' </summary>
    Private Sub OnE2LinkClick()
        If grdTransactionManual.CurrentRow IsNot Nothing AndAlso TypeOf (grdTransactionManual.CurrentRow.DataBoundItem) Is cRoutineMonitoringBuyTransaction Then
            Dim TransactionRow As cRoutineMonitoringBuyTransaction = CType(grdTransactionManual.CurrentRow.DataBoundItem, cRoutineMonitoringBuyTransaction)
            Cursor = Cursors.WaitCursor
            _presenter.DisplayARFE2Details(TransactionRow)
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub grdTransaction_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTransactionManual.CellEndEdit

        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 AndAlso _enableValidate Then
            _presenter.DataService.IsEbtFoodDelivery()
        End If

    End Sub

    ''' <summary>
    ''' Sets the manual checkbox's editability on each row. Saved rows are always locked; new rows
    ''' are open when isvalid is True. Otherwise only the current row stays open. Example: three new
    ''' rows, isvalid False and the second row current leaves only the second row's checkbox
    ''' editable.
    ''' </summary>
    Public Sub SetManualCheckColumnForAllRows(ByVal isvalid As Boolean)

        If grdTransactionManual.DataSource IsNot Nothing Then

            If grdTransactionManual.Rows.Count > 0 Then

                For Each dgvRow As DataGridViewRow In grdTransactionManual.Rows

                    Dim TransactionRow As cRoutineMonitoringBuyTransaction = CType(dgvRow.DataBoundItem, cRoutineMonitoringBuyTransaction)

                    If TransactionRow IsNot Nothing Then

                        If DirectCast(TransactionRow, TALMEBEX.Infrastructure.Interface.BusinessEntities.cWICBusinessObject).isNew Then
                            If isvalid = True Then
                                dgvRow.Cells("chkManual").ReadOnly = False
                            Else
                                If grdTransactionManual.CurrentRow.Equals(dgvRow) = False Then
                                    dgvRow.Cells("chkManual").ReadOnly = True
                                Else
                                    dgvRow.Cells("chkManual").ReadOnly = False
                                End If
                            End If
                        Else
                            dgvRow.Cells("chkManual").ReadOnly = True
                        End If
                    End If
                Next

            End If
        End If

    End Sub

    Private Sub grdTransaction_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTransactionManual.CellValueChanged

        ' Changes in the MRC column refresh that cell's tooltip from the row's MRCDescription;
        ' header events with row index -1 are skipped.
        If e.ColumnIndex = colMrc.Index Then
            If e.RowIndex > -1 Then
                grdTransactionManual.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = CType(grdTransactionManual.Rows(e.RowIndex).DataBoundItem, cRoutineMonitoringBuyTransaction).MRCDescription
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reapplies each transaction row's manual state by calling OnClickManualIn with the row's
    ''' ManualIn flag, so column editability matches the data when the view enters edit mode.
    ''' </summary>
    Public Sub DataBindGridValues()
        If grdTransactionManual.DataSource IsNot Nothing Then

            If grdTransactionManual.Rows.Count > 0 Then

                For Each dgvRow As DataGridViewRow In grdTransactionManual.Rows

                    Dim TransactionRow As cRoutineMonitoringBuyTransaction = CType(dgvRow.DataBoundItem, cRoutineMonitoringBuyTransaction)
                    If TransactionRow IsNot Nothing Then

                        If TransactionRow.ManualIn = True Then
                            OnClickManualIn(True, dgvRow, False)

                        Else
                            OnClickManualIn(False, dgvRow, False)

                        End If

                    End If
                Next

            End If
        End If
    End Sub
#End Region


End Class
