' Shows one vendor's feedback records on a Windows Forms view, with child grids for the violations
' and actions of the selected feedback. All bound data flows through chained BindingSources
' (vendor, then feedback, then violation and action) rooted at the presenter's DataService.Data.
' The presenter is injected through Presenter, and PrepareControls needs it because it reads the
' presenter's code lists. SetSecurity writes ActionsCanExecute and ViolationsCanExecute on
' Constants.Presenter, and MakeReadOnly and OnAddingNewFeedback read them, so security must be set
' first. Each edit goes through ValidateData, and PrepareToSave must be paired with EndSave around
' a save.
Imports TALMEBEX.VMViewModule.Constants
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.ObjectBuilder

Public Class Feedback
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Navigator_Form
    Implements IFeedback

#Region "   M e m b e r     V a r i a b l e s"

    ''' <summary>
    ''' Almost every member dereferences this presenter without a null check, so it must be injected
    ''' before the form loads or any binding event fires.
    ''' </summary>
    Private _presenter As FeedbackPresenter
    ''' <summary>
    ''' The violation type ID captured when the type combo editor opens, compared in
    ''' OnViolationEndCellEdit to tell whether the user actually picked a different type.
    ''' </summary>
    Private _violationTypeID As Guid = Guid.Empty

#End Region

#Region "   C o n s t r u c t o r"

    Public Sub New()
        MyBase.New()

        ' Turning TopLevel off lets the form be placed inside another container control instead of
        ' opening as its own window.
        TopLevel = False

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region "   P r o p e r t i e s"

    ''' <summary>
    ''' ObjectBuilder's CreateNew attribute builds a new FeedbackPresenter and passes it to this
    ''' setter, which also points the presenter's View back at this form so the presenter can call
    ''' the IFeedback members.
    ''' </summary>
    <CreateNew()> _
     Public WriteOnly Property Presenter() As FeedbackPresenter
        Set(ByVal value As FeedbackPresenter)
            _presenter = value

            _presenter.View = CType(Me, IFeedback)
        End Set
    End Property

#End Region

#Region "IFeedback Members"

    ''' <summary>
    ''' Only the root vendor source is rebound here; the feedback, violation and action sources
    ''' follow it because PrepareBindingSources chained them to it.
    ''' </summary>
    Public Sub BindAll() Implements IFeedback.BindAll

        bsVendor.DataSource = _presenter.DataService.Data
        MyBase.NavigatorControl.BindingSource = bsFeedback

    End Sub

    ''' <summary>
    ''' After rebinding, the presenter moves bsFeedback to the record with the given ID, so the same
    ''' feedback stays in view after a reload.
    ''' </summary>
    Private Sub BindAll1(ByVal mainViewedGuid As Guid) Implements IFeedback.BindAll
        BindAll()
        _presenter.MakeCurrent(bsFeedback, mainViewedGuid)

    End Sub

    ''' <summary>
    ''' List-change events are switched off before each source is dropped, so teardown does not fire
    ''' the ListChanged handlers that validate; the order runs from the child sources up to the root
    ''' vendor source.
    ''' </summary>
    Private Sub PrepareToClose() Implements IFeedback.PrepareToClose

        If Not bsViolation Is Nothing Then
            bsViolation.RaiseListChangedEvents = False
            bsViolation = Nothing
        End If

        If Not bsAction Is Nothing Then
            bsAction.RaiseListChangedEvents = False
            bsAction = Nothing
        End If

        If Not Me.bsFeedback Is Nothing Then
            bsFeedback.RaiseListChangedEvents = False
            bsFeedback = Nothing
        End If

        If Not Me.bsVendor Is Nothing Then
            bsVendor.RaiseListChangedEvents = False
            bsVendor = Nothing
        End If

    End Sub

    ''' <summary>
    ''' The value is typed as Object, so callers cast it again; it is Nothing when bsAction has no
    ''' current row.
    ''' </summary>
    Private ReadOnly Property CurrentAction() As Object
        Get
            Return CType(bsAction.Current, cVendorFeedbackAction)
        End Get
    End Property

    Private ReadOnly Property CurrentFeedback() As cVendorFeedback
        Get
            Return CType(bsFeedback.Current, cVendorFeedback)
        End Get
    End Property

    ''' <summary>
    ''' The function's default value means the result is Guid.Empty when no feedback is current.
    ''' </summary>
    Private Function CurrentMainViewedGuid() As System.Guid Implements IFeedback.CurrentMainViewedGuid
        If CurrentFeedback IsNot Nothing Then
            CurrentMainViewedGuid = CurrentFeedback.ID
        End If
    End Function

    Private ReadOnly Property CurrentVendor() As cVendor
        Get
            Return CType(bsVendor.Current, cVendor)
        End Get
    End Property

    Private ReadOnly Property CurrentViolation() As cVendorFeedbackViolation
        Get
            Return CType(bsViolation.Current, cVendorFeedbackViolation)
        End Get
    End Property

    ''' <summary>
    ''' Value True locks the fields and False unlocks them; the Type label shows as required only
    ''' while editable. Each grid follows value only when its permission flag is set, and otherwise
    ''' stays read-only: with ViolationsCanExecute False and value False, the form is editable but
    ''' grdViolation stays locked.
    ''' </summary>
    Protected Overrides Sub MakeReadOnly(ByVal value As Boolean) Implements IFeedback.MakeReadOnly
        extbase.SetRequired(lblType, Not value)
        cboType.ReadOnly = value
        cboType.TabStop = Not value
        cboSource.ReadOnly = value
        cboSource.TabStop = Not value
        dtmClosedDate.ReadOnly = value
        dtmClosedDate.TabStop = Not value
        chkAlertMe.Enabled = Not value
        chkAlertMe.TabStop = Not value
        txtComments.ReadOnly = value
        txtComments.TabStop = Not value
        If TALMEBEX.VMViewModule.Constants.Presenter.ViolationsCanExecute Then
            grdViolation.ReadOnly = value
            grdViolation.TabStop = Not value
        Else
            grdViolation.ReadOnly = True
            grdViolation.TabStop = False
        End If
        If TALMEBEX.VMViewModule.Constants.Presenter.ActionsCanExecute Then
            grdAction.ReadOnly = value
            grdAction.TabStop = Not value
        Else
            grdAction.ReadOnly = True
            grdAction.TabStop = False
        End If

        MyBase.NavigatorControl.PenEnabled = Not value

        ' Points are never typed in; OnViolationEndCellEdit copies them from the chosen violation
        ' type, so this column stays read-only whatever value is.
        grdPoints.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Only the four add and remove buttons are disabled; the fields and grids keep their current
    ''' read-only state.
    ''' </summary>
    Private Sub DisableGridButtonsOnly() Implements IFeedback.DisableGridButtonsOnly

        btnAddAction.Enabled = False
        btnRemoveAction.Enabled = False
        btnAddViolation.Enabled = False
        btnRemoveViolation.Enabled = False

    End Sub

    Private Sub OnActionAdd(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsAction.AddingNew
        ' The new action is created already linked to the current feedback's ID, so a feedback
        ' must be current before any action is added.
        e.NewObject = New cVendorFeedbackAction(True, CurrentFeedback.ID)
    End Sub

    ''' <summary>
    ''' After AddNew, the first cell of the new row is selected and put into edit so the grid takes
    ''' up the row. If BeginEdit moved the current row away from that index, the same cell is
    ''' selected and edited again, and EndEdit then commits it.
    ''' </summary>
    Private Sub OnActionAddClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddAction.Click
        bsAction.AddNew()
        Dim lRowIndex As Integer = grdAction.CurrentRow.Index
        grdAction.CurrentCell = grdAction(0, lRowIndex)
        grdAction.BeginEdit(False)
        If lRowIndex <> grdAction.CurrentRow.Index Then
            grdAction.CurrentCell = grdAction(0, lRowIndex)
            grdAction.BeginEdit(False)
        End If
        grdAction.EndEdit()
    End Sub

    Private Sub OnActionListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsAction.ListChanged
        ' Only item edits and additions are validated, and only while validation is enabled and
        ' both the presenter and the navigator binding exist, so events raised during setup or
        ' teardown do nothing.
        If _enableValidate _
            AndAlso Not _presenter Is Nothing _
          AndAlso Not Me.NavigatorControl.BindingSource Is Nothing _
      AndAlso ((e.ListChangedType = ComponentModel.ListChangedType.ItemChanged Or _
        e.ListChangedType = ComponentModel.ListChangedType.ItemAdded) _
            ) Then
            ValidateData(CType(CurrentAction, cVendorFeedbackAction))
        End If

    End Sub

    Private Sub OnActionRemoveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveAction.Click

        ' Removal needs at least one action in the list. The confirmed action is kept in the
        ' feedback's deleted-action list before it leaves the binding source. Its grid row is then
        ' marked valid, and whatever row is current after the removal is validated; that row may
        ' be Nothing.
        If CurrentFeedback.cVendorFeedbackActionList.Count > 0 Then
            If _presenter.GetDeleteConfirmation("Action") Then
                CurrentFeedback.cVendorFeedbackActionDeletedList.Add(CType(CurrentAction, cVendorFeedbackAction))
                Me.bsAction.Remove(CurrentAction)
                grdAction.RowValid = True
                ValidateData(CType(CurrentAction, cVendorFeedbackAction))
            End If
        End If

    End Sub

    Private Sub OnActionShowControl(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdAction.EditingControlShowing
        ' The current row is validated before the editor appears. For the type column, the
        ' editor's choices come from VendorActionCodes(True, True), while the column itself was
        ' filled from VendorActionCodes(False, True), so the two lists can differ.
        ValidateData(CType(CurrentAction, cVendorFeedbackAction))

        If grdAction.CurrentCell.ColumnIndex = grdActionType.Index Then
            _presenter.OnShowGridCboColumn(e.Control, _presenter.VendorActionCodes(True, True))

        End If

    End Sub

    Private Sub OnAddingNewFeedback(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsFeedback.AddingNew

        ' The new feedback is linked to the current vendor and validated at once, so its
        ' required-field errors show immediately. Each grid's add button is enabled and its remove
        ' button disabled, since a new feedback has no children yet, and only when the matching
        ' permission flag allows it.
        e.NewObject = New cVendorFeedback(True, CurrentVendor.ID)
        ValidateData(CType(e.NewObject, cVendorFeedback))

        If TALMEBEX.VMViewModule.Constants.Presenter.ViolationsCanExecute Then
            grdViolation.AddRowButton.Enabled = True
            grdViolation.RemoveRowButton.Enabled = False
        End If

        If TALMEBEX.VMViewModule.Constants.Presenter.ActionsCanExecute Then
            grdAction.AddRowButton.Enabled = True
            grdAction.RemoveRowButton.Enabled = False
        End If

        cboType.Focus()

    End Sub

    Protected Overrides Function DeleteItem() As Boolean

        ' The function returns the user's confirmation. Only feedback that is not new goes into
        ' the vendor's deleted list; a new, unsaved record is just removed from the binding
        ' source.
        DeleteItem = _presenter.GetDeleteConfirmation("Vendor Feedback")

        If DeleteItem Then
            If Not CurrentFeedback Is Nothing Then
                If Not CurrentFeedback.isNew Then
                    CurrentVendor.cVendorFeedbackDeletedList.Add(CurrentFeedback)
                End If

                bsFeedback.RemoveCurrent()

                ' The grids are reset to valid because the rows they were flagging belonged to the
                ' removed feedback.
                _presenter.ClearAllMessages()
                grdAction.RowValid = True
                grdViolation.RowValid = True

            End If

        End If

    End Function

    Protected Overrides Sub OnEditItemClick()

        MyBase.OnEditItemClick()

        cboType.Focus()

        ' Validating right after edit mode starts shows any errors on the current record as soon
        ' as editing begins.
        ValidateData(CurrentFeedback)

    End Sub

    Private Sub OnFeedbackListCurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsFeedback.CurrentItemChanged
        ' _enableValidate is not declared in this class; when it is off, moving between feedback
        ' records skips validation.
        If _enableValidate Then
            ValidateData(CurrentFeedback)
        End If
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' The presenter is told the view is ready before the base OnLoad runs.
        Me._presenter.OnViewReady()

        MyBase.OnLoad(e)

        ' A pending FeedbackID selects that record once and is then cleared. For example, a
        ' FeedbackID of X positions bsFeedback on X and resets it to Guid.Empty, so later loads do
        ' not jump back to X.
        If Not _presenter.DataService.FeedbackID.Equals(Guid.Empty) Then
            _presenter.MakeCurrent(bsFeedback, _presenter.DataService.FeedbackID)
            _presenter.DataService.FeedbackID = Guid.Empty
        End If

    End Sub

    Private Sub OnViolationAdd(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsViolation.AddingNew

        ' As with actions, each new violation carries the current feedback's ID, so a feedback
        ' must be current.
        e.NewObject = New cVendorFeedbackViolation(True, CurrentFeedback.ID)

    End Sub

    Private Sub OnViolationAddClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddViolation.Click
        ' This uses the same select, edit and retry sequence as OnActionAddClick, so a new
        ' violation row is committed to the grid even if BeginEdit moves the current row.
        bsViolation.AddNew()
        Dim lRowIndex As Integer = grdViolation.CurrentRow.Index
        grdViolation.CurrentCell = grdViolation(0, lRowIndex)
        grdViolation.BeginEdit(False)
        If lRowIndex <> grdViolation.CurrentRow.Index Then
            grdViolation.CurrentCell = grdViolation(0, lRowIndex)
            grdViolation.BeginEdit(False)
        End If
        grdViolation.EndEdit()
    End Sub

    Private Sub OnViolationListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsViolation.ListChanged
        ' The same guard as OnActionListChanged: only item changes and additions are validated,
        ' and only once the presenter and the navigator binding exist.
        If _enableValidate _
            AndAlso Not _presenter Is Nothing _
          AndAlso Not Me.NavigatorControl.BindingSource Is Nothing _
      AndAlso ((e.ListChangedType = ComponentModel.ListChangedType.ItemChanged Or _
        e.ListChangedType = ComponentModel.ListChangedType.ItemAdded) _
            ) Then
            ValidateData(CType(CurrentViolation, cVendorFeedbackViolation))
        End If

    End Sub

    Private Sub OnViolationRemoveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveViolation.Click

        ' The confirmed violation is kept in the feedback's deleted-violation list before it
        ' leaves the binding source; the row that becomes current afterwards is then validated.
        If CurrentFeedback.cVendorFeedbackViolationList.Count > 0 Then
            If _presenter.GetDeleteConfirmation("Violation") Then
                CurrentFeedback.cVendorFeedbackViolationDeletedList.Add(CType(CurrentViolation, cVendorFeedbackViolation))
                Me.bsViolation.Remove(CurrentViolation)
                grdViolation.RowValid = True
                ValidateData(CType(CurrentViolation, cVendorFeedbackViolation))
            End If
        End If

    End Sub

    Private Sub OnViolationEndCellEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdViolation.CellEndEdit

        ' Points are refreshed only when the type column was edited and its ID differs from the
        ' one captured when editing began. A cleared type (Guid.Empty) leaves the points alone.
        ' For example, changing the type from A to B copies B's SanctionPts, while re-picking A
        ' changes nothing.
        If e.ColumnIndex = grdViolationType.Index AndAlso CurrentViolation.VVio_ID <> _violationTypeID Then
            If Not CurrentViolation.VVio_ID.Equals(Guid.Empty) Then
                CurrentViolation.SanctionPts = _presenter.GetVendorViolation(CurrentViolation.VVio_ID).SanctionPts
                ValidateData(CType(CurrentViolation, cVendorFeedbackViolation))
            End If
        End If

    End Sub

    Private Sub OnViolationShowControl(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdViolation.EditingControlShowing
        ValidateData(CType(CurrentViolation, cVendorFeedbackViolation))

        If grdViolation.CurrentCell.ColumnIndex = grdViolationType.Index Then
            ' The type ID is captured here so that CellEndEdit can detect a real change; text
            ' editors in the other columns are set to accept string values.
            _violationTypeID = CurrentViolation.VVio_ID
            _presenter.OnShowGridCboColumn(e.Control, _presenter.VendorViolationList(True, True))
        ElseIf TypeOf grdViolation.EditingControl Is TextBox Then
            extbase.SetValueType(CType(grdViolation.EditingControl, TextBox), Infrastructure.Control.AcceptedType.String)
        End If
    End Sub

    Private Sub PrepareActionGrid()

        grdAction.DataSource = bsAction

        ' Users cannot add or delete rows directly in the grid; rows come only from the linked
        ' buttons, through the AddingNew handlers.
        grdAction.AllowUserToAddRows = False
        grdAction.AllowUserToDeleteRows = False

        grdAction.AddRowButton = btnAddAction
        grdAction.RemoveRowButton = btnRemoveAction

        PrepareActionGridTypeCbo()

        ' Date columns marked CanBeNull accept empty cells.
        With grdStartDate
            .DataPropertyName = "StartDtDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True
        End With

        With grdExpectedEnd
            .DataPropertyName = "ExpectedEndDtDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True
        End With

        With grdActualEnd
            .DataPropertyName = "ActualEndDt"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True
        End With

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
            .CanBeNull = True
        End With

        With grdAlertMe
            .DataPropertyName = "TicklerIn"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        grdAction.SetGridStyle()
    End Sub

    Private Sub PrepareActionGridTypeCbo()

        With grdActionType
            ' The column list is built with VendorActionCodes(False, True); each cell stores
            ' AssignedCd and shows LongDc.
            .DataSource = _presenter.VendorActionCodes(False, True)
            .DisplayMember = "LongDc"
            .ValueMember = "AssignedCd"
        End With

    End Sub

    Private Sub PrepareBindingSources()

        ' Each child source reads a named list from its parent source's current item: moving to
        ' another vendor swaps the feedback list, and moving to another feedback swaps both the
        ' violation and action lists.
        bsVendor.DataMember = "cVendorList"
        bsFeedback.DataMember = "cVendorFeedbackList"
        bsViolation.DataMember = "cVendorFeedbackViolationList"
        bsAction.DataMember = "cVendorFeedbackActionList"

        bsVendor.DataSource = _presenter.DataService.Data
        bsFeedback.DataSource = bsVendor
        bsViolation.DataSource = bsFeedback
        bsAction.DataSource = bsFeedback

    End Sub

    Private Sub PrepareCboSource()

        ' MyList and MyActiveList come from the same call with different first arguments; the
        ' selected value binds to ComplaintSourceCd of the current feedback.
        cboSource.MyList = _presenter.VendorComplaintSourceCodes(False, True)
        cboSource.MyActiveList = _presenter.VendorComplaintSourceCodes(True, True)
        cboSource.DisplayMember = "LongDc"
        cboSource.ValueMember = "AssignedCd"
        cboSource.DataBindings.Add(New Infrastructure.Control.WicBinding("SelectedValue", bsFeedback, "ComplaintSourceCd"))

    End Sub

    Private Sub PrepareCboType()

        ' Filled the same way as cboSource, but from the complaint type codes, and bound to
        ' ComplaintTypeCd.
        cboType.MyList = _presenter.VendorComplaintTypeCodes(False, True)
        cboType.MyActiveList = _presenter.VendorComplaintTypeCodes(True, True)
        cboType.DisplayMember = "LongDc"
        cboType.ValueMember = "AssignedCd"
        cboType.DataBindings.Add(New Infrastructure.Control.WicBinding("SelectedValue", bsFeedback, "ComplaintTypeCd"))

    End Sub

    Private Sub PrepareControlBindings()

        ' The closed date binding uses DataSourceUpdateMode.Never, so changes in the picker are
        ' not written back to ClosedDtDisplay through this binding.
        dtmClosedDate.DataBindings.Add(New Infrastructure.Control.WicBinding("NullableValue", bsFeedback, "ClosedDtDisplay", True, DataSourceUpdateMode.Never))
        ' wicDatePicker bindings should NEVER be set to DataSourceUpdateMode.OnPropertyChanged. Use .OnValidation instead.
        txtComments.DataBindings.Add(New Infrastructure.Control.WicBinding("Text", bsFeedback, "Comment"))
        chkAlertMe.DataBindings.Add(New Infrastructure.Control.WicBinding("Checked", bsFeedback, "TicklerIn"))

    End Sub

    Public Sub PrepareControls() Implements IFeedback.PrepareControls

        ' The binding sources are prepared first because the navigator, combo and grid bindings
        ' all refer to them, and the form finishes locked through MakeReadOnly(True).
        PrepareBindingSources()
        PrepareNavigator()
        PrepareCboSource()
        PrepareCboType()
        PrepareControlBindings()
        PrepareViolationGrid()
        PrepareActionGrid()

        MakeReadOnly(True)

    End Sub

    Private Sub PrepareNavigator()

        ' The navigator steps through feedback records, listing each by DisplayDate with
        ' RecordedDt as its value; the pen starts disabled until MakeReadOnly changes it.
        MyBase.NavigatorControl.BindingSource = bsFeedback
        MyBase.NavigatorControl.DisplayMember = "DisplayDate"
        MyBase.NavigatorControl.ValueMember = "RecordedDt"

        MyBase.NavigatorControl.PenEnabled = False

    End Sub

    Private Sub PrepareViolationGrid()

        grdViolation.DataSource = bsViolation

        ' As with actions, rows are added and removed only through the linked buttons.
        grdViolation.AllowUserToAddRows = False
        grdViolation.AllowUserToDeleteRows = False

        grdViolation.AddRowButton = btnAddViolation
        grdViolation.RemoveRowButton = btnRemoveViolation

        PrepareViolationGridTypeCbo()

        With grdViolationDate
            .DataPropertyName = "ViolationDtDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True
        End With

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
            .CanBeNull = True
        End With

        ' Violation details are limited to 80 characters of input.
        With grdDetails
            .DataPropertyName = "Details"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .MaxInputLength = 80
        End With

        grdViolation.SetGridStyle()

    End Sub

    Private Sub PrepareViolationGridTypeCbo()

        With grdViolationType
            ' The violation type column stores the violation's ID in VVio_ID and shows its Name.
            .DataSource = _presenter.VendorViolationList(False, True)
            .DisplayMember = "Name"
            .ValueMember = "ID"
        End With

    End Sub

    Public Sub SetFocus() Implements IFeedback.SetFocus

        txtFocus.Focus()

    End Sub

    Protected Overrides Sub SetSecurity()
        Dim lAccess As Infrastructure.Interface.IUnitAccess

        ' Each access lookup is keyed on the current vendor's LA_ID. With no current vendor, or no
        ' access record, every permission falls back to False.
        If CurrentVendor IsNot Nothing Then
            lAccess = _presenter.GetAccess(ViewName, CurrentVendor.LA_ID)
        Else
            lAccess = Nothing
        End If

        If Not lAccess Is Nothing Then
            _canAdd = lAccess.CanAdd
            _canEdit = lAccess.CanEdit
            _canDelete = lAccess.CanDelete
        Else
            _canAdd = False
            _canEdit = False
            _canDelete = False
        End If

        ' The action and violation permissions are written to shared flags on Constants.Presenter
        ' rather than to the form, and MakeReadOnly and OnAddingNewFeedback read them later.
        If CurrentVendor IsNot Nothing Then
            lAccess = _presenter.GetAccess("VM", "FB Actions", CurrentVendor.LA_ID)
        Else
            lAccess = Nothing
        End If
        If Not lAccess Is Nothing Then
            TALMEBEX.VMViewModule.Constants.Presenter.ActionsCanExecute = lAccess.CanExecute
        Else
            TALMEBEX.VMViewModule.Constants.Presenter.ActionsCanExecute = False
        End If

        If CurrentVendor IsNot Nothing Then
            lAccess = _presenter.GetAccess("VM", "FB Violations", CurrentVendor.LA_ID)
        Else
            lAccess = Nothing
        End If
        If Not lAccess Is Nothing Then
            TALMEBEX.VMViewModule.Constants.Presenter.ViolationsCanExecute = lAccess.CanExecute
        Else
            TALMEBEX.VMViewModule.Constants.Presenter.ViolationsCanExecute = False
        End If

        ' The base SetSecurity runs after _canAdd, _canEdit and _canDelete have been set for the
        ' current vendor.
        MyBase.SetSecurity()

    End Sub

    Private Function ValidateData(ByVal currentObject As cWICBusinessObject) As Boolean

        ' The presenter chooses which violation and action to check from currentObject and each
        ' grid, then validates them together with the parent feedback it picks.
        Dim violationChild As cVendorFeedbackViolation = _presenter.GetChildToValidate(Of cVendorFeedbackViolation)(currentObject, grdViolation)
        Dim actionChild As cVendorFeedbackAction = _presenter.GetChildToValidate(Of cVendorFeedbackAction)(currentObject, grdAction)

        ValidateData = _presenter.Validate(_presenter.GetParentToValidate(Of cVendorFeedback)(currentObject, CurrentFeedback), _
                                           violationChild, actionChild, _
                                           currentObject)

        ' Only the grid whose child is the object being validated gets the result. For example,
        ' editing a violation row updates grdViolation.RowValid and leaves grdAction unchanged.
        If currentObject Is violationChild Then
            grdViolation.RowValid = ValidateData
        End If

        If currentObject Is actionChild Then
            grdAction.RowValid = ValidateData
        End If

        ' Navigation to other records is blocked while the presenter still holds any validation
        ' errors.
        MyBase.NavigatorControl.EnableNavigation = Not _presenter.HasValidationErrors

    End Function

    Public Sub PrepareToSave() Implements IFeedback.PrepareToSave
        'remove necessary objects from binding sources
        grdAction.DataSource = Nothing
        ' Both grids are detached from their binding sources during a save; EndSave must follow,
        ' or the grids stay unbound.
        grdViolation.DataSource = Nothing
    End Sub

    Public Sub EndSave() Implements IFeedback.EndSave
        'return data bound objects in prepare to save to binding sources
        grdAction.DataSource = bsAction
        ' Reattaching the same binding sources shows whatever data the save left in them.
        grdViolation.DataSource = bsViolation
    End Sub

#End Region

End Class
