' Edits the inventory-audit activities of a vendor investigation. A chain of binding sources runs
' from the vendor data through investigations and activities down to three child lists: food
' items, violations and actions. Each child list has its own grid with separate add and remove
' buttons. The presenter is injected through the Presenter setter and must be in place before
' OnLoad, because grid setup, loading and every handler call into it. PrepareControls builds the
' binding chain, navigators and lookup lists and leaves the screen read-only, and SetSecurity
' recomputes edit rights each time the investigation position moves. Every edit, add or removal
' goes through ValidateData, which blocks navigation while the presenter reports errors;
' PrepareToSave and EndSave detach and reattach the grids around a save.
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.FoodRuleController.Interface.BusinessEntities

Public Class InventoryAudit
    Implements IInventoryAudit

    ''' <summary>
    ''' Holds the ID of the last activity that OnCurrentActivityChanged acted on, so navigator
    ''' buttons are reset and messages cleared only when a different activity becomes current. It
    ''' goes back to Guid.Empty when no activity is selected.
    ''' </summary>
    Private _currentActivityId As Guid = Guid.Empty
    ''' <summary>
    ''' Is True only while OnLoad runs the presenter's OnViewReady. During that time
    ''' OnCurrentInvestigationChanged skips pushing the investigation ID into the data service.
    ''' </summary>
    Private _isLoading As Boolean = False
    Private _presenter As InventoryAuditPresenter
    ''' <summary>
    ''' Holds the violation type a row had when its type combo opened. OnViolationListEndCellEdit
    ''' compares against it so sanction points are reloaded only when the user actually picks a
    ''' different type.
    ''' </summary>
    Private _violationTypeID As Guid = Guid.Empty
    ''' <summary>
    ''' Mirrors the last value passed to MakeReadOnly. It starts True to match the read-only state
    ''' that PrepareControls and OnLoad set.
    ''' </summary>
    Private _bReadOnly As Boolean = True

#Region "Properties"

    ''' <summary>
    ''' Each Current* property casts its binding source's current item, so it yields Nothing when
    ''' that list is empty or has no selection. The properties cannot be used after PrepareToClose
    ''' has released the binding sources.
    ''' </summary>
    Private ReadOnly Property CurrentAction() As cVendorInvestAction
        Get
            Return CType(Me.bsAction.Current, cVendorInvestAction)
        End Get
    End Property

    Private ReadOnly Property CurrentActivity() As cVendorInvestActivity
        Get
            Return CType(Me.bsActivity.Current, cVendorInvestActivity)
        End Get
    End Property

    Private ReadOnly Property CurrentFood() As cVendorInvestFood
        Get
            Return CType(Me.bsFood.Current, cVendorInvestFood)
        End Get
    End Property

    Private ReadOnly Property CurrentInvestigation() As cVendorInvestigation
        Get
            Return CType(Me.bsInvestigation.Current, cVendorInvestigation)
        End Get
    End Property

    Private ReadOnly Property CurrentVendor() As cVendor
        Get
            Return CType(Me.bsVendor.Current, cVendor)
        End Get
    End Property


    Private ReadOnly Property CurrentViolation() As cVendorInvActViolation
        Get
            Return CType(Me.bsViolation.Current, cVendorInvActViolation)
        End Get
    End Property

    ''' <summary>
    ''' The CreateNew attribute lets ObjectBuilder build a fresh presenter and assign it here. The
    ''' setter links the presenter back to this view so the presenter can call BindAll,
    ''' PrepareControls and the other interface members.
    ''' </summary>
    <CreateNew()> Public WriteOnly Property Presenter() As InventoryAuditPresenter
        Set(ByVal value As InventoryAuditPresenter)
            Me._presenter = value
            Me._presenter.View = Me
        End Set
    End Property

    ''' <summary>
    ''' Turns both navigators on or off together. ValidateData turns them off while the presenter
    ''' still has errors, so the user cannot move to another investigation or activity with bad
    ''' data, and DeleteItem turns them back on.
    ''' </summary>
    Private WriteOnly Property CanNavigate() As Boolean
        Set(ByVal value As Boolean)
            Me.bngPrimary.EnableNavigation = value
            Me.NavigatorControl.EnableNavigation = value
        End Set
    End Property
#End Region

#Region "Constructor"

    Public Sub New()

        ' TopLevel is set to False so the form can be hosted as a child control inside another
        ' container rather than as its own window.
        Me.TopLevel = False
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region "Methods"

#Region "Public Interface methods"

    ''' <summary>
    ''' Points the root vendor source at the data service's current data and reattaches both
    ''' navigators. Every other source is chained off bsVendor in PrepareBindingSources, so
    ''' resetting the root refreshes the whole hierarchy.
    ''' </summary>
    Public Sub BindAll() Implements IInventoryAudit.BindAll
        Me.bsVendor.DataSource = Me._presenter.DataService.Data

        Me.bngPrimary.BindingSource = Me.bsInvestigation
        Me.NavigatorControl.BindingSource = Me.bsActivity
    End Sub

    ''' <summary>
    ''' Restores a selection after rebinding. The investigation is positioned first because the
    ''' activity list comes from the current investigation, so positioning the activity first would
    ''' search the wrong list.
    ''' </summary>
    Private Sub BindAll(ByVal masterGuid As System.Guid, ByVal mainViewedGuid As System.Guid) Implements IInventoryAudit.BindAll
        BindAll()
        _presenter.MakeCurrent(Me.bsInvestigation, masterGuid)
        _presenter.MakeCurrent(Me.bsActivity, mainViewedGuid)
    End Sub

    ''' <summary>
    ''' Returns Guid.Empty when no activity is current, because an unassigned Guid local holds the
    ''' default value.
    ''' </summary>
    Private Function CurrentMainViewedGuid() As System.Guid Implements IInventoryAudit.CurrentMainViewedGuid
        Dim ID As Guid
        If Not Me.CurrentActivity Is Nothing Then
            ID = Me.CurrentActivity.ID
        Else
            'Fail silently, Presenter handles this. 
        End If
        Return ID
    End Function
#Region "Unused Interface methods"

    ''' <summary>
    ''' Returns the current investigation's ID, or Guid.Empty when none is selected.
    ''' OnCurrentInvestigationChanged also uses it to tell the data service which investigation is
    ''' shown.
    ''' </summary>
    Private Function CurrentMasterGuid() As System.Guid Implements IInventoryAudit.CurrentMasterGuid
        Dim ID As Guid
        If Not Me.CurrentInvestigation Is Nothing Then
            ID = Me.CurrentInvestigation.ID
        Else
            'Fail silently, Presenter handles this. 
        End If
        Return ID
    End Function

    ''' <summary>
    ''' Disables only the six add and remove buttons. The read-only state of the fields and grids is
    ''' left as it is.
    ''' </summary>
    Private Sub DisableGridButtonsOnly() Implements IInventoryAudit.DisableGridButtonsOnly
        btnAddFood.Enabled = False
        btnRemoveFood.Enabled = False
        btnAddAction.Enabled = False
        btnRemoveAction.Enabled = False
        btnAddViolation.Enabled = False
        btnRemoveViolation.Enabled = False
    End Sub

    ''' <summary>
    ''' Order matters here: the binding sources must be chained before the navigators and control
    ''' bindings refer to bsInvestigation and bsActivity. In EBT mode the category, subcategory and
    ''' UPC columns get display lists; otherwise the container and product columns do. These column
    ''' lists use the (False, True) variants, and the editing handlers swap in the (True, True)
    ''' lists while a cell is being edited.
    ''' </summary>
    Public Sub PrepareControls() Implements IInventoryAudit.PrepareControls
        PrepareBindingSources()
        PrepareNavigator1()
        PrepareNavigator2()
        PrepareCboOutcome()
        PrepareControlBindings()
        If Me._presenter.IsEBT Then
            colCategory.DataSource = Me._presenter.AllFoodCategoriesWithBlank()
            ColSubcategory.DataSource = Me._presenter.AllFoodSubcategoriesWithBlank()
            ColUPCPLU.DataSource = Me._presenter.GetFoodProductDetails(True)
        Else
            grdFoodItem.DataSource = Me._presenter.GetFoodContainers(False, True)
            grdFoodProduct.DataSource = Me._presenter.GetFoodProductDetails(True)
        End If
        'Violation Tab
        With Me.grdViolationType
            ' The violation type column stores the type's ID and shows its Name. The action type
            ' column below stores AssignedCd and shows LongDc.
            .ValueMember = "ID"
            .DisplayMember = "Name"
            .DataSource = Me._presenter.VendorViolationList(False, True)
        End With
        'Actions Tab
        With Me.grdActionType
            .ValueMember = "AssignedCd"
            .DisplayMember = "LongDc"
            .DataSource = Me._presenter.VendorActionCodes(False, True)
        End With

        ' The screen always finishes preparation read-only and stays that way until
        ' MakeReadOnly(False) is called.
        MakeReadOnly(True)
    End Sub

#End Region

    ''' <summary>
    ''' Each binding source stops raising list-change events before its field is cleared, so no
    ''' ListChanged or Current handler fires during teardown. Child sources are released before
    ''' their parents. Assigning Nothing to a WithEvents field also detaches its Handles handlers.
    ''' </summary>
    Private Sub PrepareToClose() Implements IInventoryAudit.PrepareToClose
        If Not Me.bsViolation Is Nothing Then
            Me.bsViolation.RaiseListChangedEvents = False
            Me.bsViolation = Nothing
        End If
        If Not Me.bsAction Is Nothing Then
            Me.bsAction.RaiseListChangedEvents = False
            Me.bsAction = Nothing
        End If
        If Not Me.bsFood Is Nothing Then
            Me.bsFood.RaiseListChangedEvents = False
            Me.bsFood = Nothing
        End If
        If Not Me.bsActivity Is Nothing Then
            Me.bsActivity.RaiseListChangedEvents = False
            Me.bsActivity = Nothing
        End If
        If Not Me.bsInvestigation Is Nothing Then
            Me.bsInvestigation.RaiseListChangedEvents = False
            Me.bsInvestigation = Nothing
        End If
        If Not Me.bsVendor Is Nothing Then
            Me.bsVendor.RaiseListChangedEvents = False
            Me.bsVendor = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Moves focus to txtFocus.
    ''' </summary>
    Public Sub SetFocus() Implements IInventoryAudit.SetFocus
        txtFocus.Focus()
    End Sub

#End Region

#Region "Control Event methods"

    ''' <summary>
    ''' Validates only when a row is changed or added; deletions, resets and moves are ignored. The
    ''' presenter and navigator checks skip events raised during setup, before PrepareNavigator2 has
    ''' given the activity navigator its binding source.
    ''' </summary>
    Private Sub OnActionListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsAction.ListChanged
        If _enableValidate AndAlso Not Me._presenter Is Nothing AndAlso Not Me.NavigatorControl.BindingSource Is Nothing Then
            If e.ListChangedType = ComponentModel.ListChangedType.ItemChanged _
            Or e.ListChangedType = ComponentModel.ListChangedType.ItemAdded Then

                ValidateData(CurrentAction)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the current action before the editor appears. For the action type column, it then
    ''' fills the editing combo with the edit-time action code list.
    ''' </summary>
    Private Sub OnActionListShowControl(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles grdAction.EditingControlShowing
        ValidateData(CurrentAction)
        If Me.grdAction.CurrentCell.ColumnIndex = Me.grdActionType.Index Then
            Me._presenter.OnShowGridCboColumn(Of cCode)(e.Control, Me._presenter.VendorActionCodes(True, True))
        End If
    End Sub

    ''' <summary>
    ''' CurrentItemChanged fires both when the user moves to another activity and when a property of
    ''' the current one changes. That means edits to the header fields (dates, outcome, comments)
    ''' are validated here too.
    ''' </summary>
    Private Sub OnActivityListItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bsActivity.CurrentItemChanged
        If _enableValidate Then
            ValidateData(Me.CurrentActivity)
        End If
    End Sub

    Private Sub OnAddingFood(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsFood.AddingNew
        ' The new food row carries the current activity's ID as its parent key, so a current
        ' activity must exist when AddNew is called.
        e.NewObject = New cVendorInvestFood(True, CurrentActivity.ID)
    End Sub

    ''' <summary>
    ''' The new activity is keyed to the current investigation and validated right away, so
    ''' required-field errors show at once. Add buttons are enabled and remove buttons disabled
    ''' because a new activity has no child rows yet.
    ''' </summary>
    Private Sub OnAddingActivity(ByVal sender As System.Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsActivity.AddingNew
        'Create a new audit too
        e.NewObject = New cVendorInvestActivity(True, CurrentInvestigation.ID)
        'set errors to appear in grids 2 and 3 when adding
        ValidateData(CType(e.NewObject, cVendorInvestActivity))

        grdFood.AddRowButton.Enabled = True
        grdFood.RemoveRowButton.Enabled = False
        grdViolation.AddRowButton.Enabled = True
        grdViolation.RemoveRowButton.Enabled = False
        grdAction.AddRowButton.Enabled = True
        grdAction.RemoveRowButton.Enabled = False
        FocusOnEditControl()
    End Sub

    Private Sub OnAddingViolation(ByVal sender As System.Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsViolation.AddingNew
        ' The new violation is keyed to the current activity, which must exist.
        e.NewObject = New cVendorInvActViolation(True, CurrentActivity.ID)
    End Sub

    Private Sub OnAddingAction(ByVal sender As System.Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsAction.AddingNew
        ' The new action is keyed to the current activity, which must exist.
        e.NewObject = New cVendorInvestAction(True, CurrentActivity.ID)
    End Sub

    Private Sub OnAddViolationClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddViolation.Click
        ' A new row is added only if the current violation is valid, so the user cannot leave an
        ' invalid row behind. AddNew raises OnAddingViolation. The first cell of the new row is
        ' then selected, and BeginEdit followed at once by EndEdit runs it through one edit cycle.
        If ValidateData(CurrentViolation) Then
            Me.bsViolation.AddNew()
            Me.grdViolation.CurrentCell = Me.grdViolation.Item(0, Me.grdViolation.CurrentRow.Index)
            Me.grdViolation.BeginEdit(False)
            Me.grdViolation.EndEdit()
        End If
    End Sub

    Private Sub OnAddActionClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAction.Click
        ' This works the same way as violations: the current action must pass validation before
        ' AddNew creates a row through OnAddingAction. The first cell of the new row is then
        ' opened and closed for editing.
        If ValidateData(CurrentAction) Then
            Me.bsAction.AddNew()
            Me.grdAction.CurrentCell = Me.grdAction.Item(0, Me.grdAction.CurrentRow.Index)
            Me.grdAction.BeginEdit(False)
            Me.grdAction.EndEdit()
        End If
    End Sub

    Private Sub OnAddFoodClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddFood.Click
        ' In EBT mode the category column is where the user starts, so the new row's cursor goes
        ' there instead of column 0.
        If Me.ValidateData(CurrentFood) Then
            Me.bsFood.AddNew()
            If Me._presenter.IsEBT Then
                Me.grdFood.CurrentCell = Me.grdFood.Item(colCategory.Index, Me.grdFood.CurrentRow.Index)
            Else
                Me.grdFood.CurrentCell = Me.grdFood.Item(0, Me.grdFood.CurrentRow.Index)
            End If
            Me.grdFood.BeginEdit(False)
            Me.grdFood.EndEdit()
        End If
    End Sub

    Private Sub OnCurrentActivityChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bsActivity.CurrentChanged
        ' With no activity there is nothing to edit or delete, so only those two buttons are
        ' switched off and the add button is left alone.
        If Me.CurrentActivity Is Nothing Then
            'Do not try to turn any of the Nav buttons on here.
            Me._currentActivityId = Guid.Empty
            Me.NavigatorControl.NavigatorEditIsEnabled = False
            Me.NavigatorControl.NavigatorDeleteIsEnabled = False
        Else
            ' This check means a CurrentChanged raised again for the same activity leaves the
            ' buttons and messages as they are.
            If Me.CurrentActivity.ID <> Me._currentActivityId Then
                Me._currentActivityId = Me.CurrentActivity.ID
                'The Activity is always deletable
                Me.NavigatorControl.NavigatorDeleteIsEnabled = True
                ' The edit button is offered only while the fields are read-only, that is, while
                ' the user is not already editing.
                Me.NavigatorControl.NavigatorEditIsEnabled = Me.IsReadonly
                'Clears any error messages
                Me._presenter.ClearAllMessages()
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the investigation changes, both navigators are reset, the activity edit and delete
    ''' buttons are turned off and the screen returns to read-only. The presenter and navigator
    ''' checks skip events raised before PrepareNavigator1 has bound the investigation navigator.
    ''' </summary>
    Private Sub OnCurrentInvestigationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bsInvestigation.CurrentChanged
        If Not Me._presenter Is Nothing AndAlso Not Me.bngPrimary.BindingSource Is Nothing Then
            Me.bngPrimary.ResetCurrent()
            Me.NavigatorControl.ResetCurrent()

            ' Dont allow deleting or editing of Activities by default since the current 
            ' Activity is null when a new Investigation is selected
            Me.NavigatorControl.NavigatorDeleteIsEnabled = False
            Me.NavigatorControl.NavigatorEditIsEnabled = False
            ' Make everything read-only by default
            Me.MakeReadOnly(True)
        End If

        ' Outside of loading, the data service is told which investigation is now shown. If none
        ' is selected it gets Guid.Empty from CurrentMasterGuid.
        If Not Me._isLoading Then
            Me._presenter.DataService.InvestigationID = Me.CurrentMasterGuid()
        End If
    End Sub


    ''' <summary>
    ''' A saved activity is put in the investigation's deleted list before it is removed; an unsaved
    ''' one is simply removed. Afterwards messages are cleared and all three grids are marked valid,
    ''' so errors from the deleted activity no longer block navigation. The return value is the
    ''' user's confirmation, whether or not an activity was current.
    ''' </summary>
    Protected Overrides Function DeleteItem() As Boolean
        Dim delete As Boolean = Me._presenter.GetDeleteConfirmation("Inventory Audit Activity")
        If delete Then
            If Not Me.CurrentActivity Is Nothing Then
                If Not CurrentActivity.isNew Then
                    Me.CurrentInvestigation.cVendorInvestActivityDeletedList.Add(Me.CurrentActivity)
                End If
                Me.bsActivity.RemoveCurrent()
                Me._presenter.ClearAllMessages()
                grdViolation.RowValid = True
                grdAction.RowValid = True
                grdFood.RowValid = True
                CanNavigate = True
            End If
        End If
        Return delete
    End Function

    ''' <summary>
    ''' After the base class starts editing, focus moves to the start date, and the activity is
    ''' validated so required-field errors show at once.
    ''' </summary>
    Protected Overrides Sub OnEditItemClick()
        MyBase.OnEditItemClick()
        FocusOnEditControl()
        ValidateData(CurrentActivity)
    End Sub

    Private Sub OnFoodListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsFood.ListChanged
        ' Same filter as the action list: only changed or added food rows are validated, and only
        ' once the presenter and activity navigator are in place.
        If _enableValidate AndAlso Not Me._presenter Is Nothing AndAlso Not Me.NavigatorControl.BindingSource Is Nothing Then
            If e.ListChangedType = ComponentModel.ListChangedType.ItemChanged _
            Or e.ListChangedType = ComponentModel.ListChangedType.ItemAdded Then

                ValidateData(CurrentFood)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets up the editor for the cell being edited. Shelf price is limited to currency with at
    ''' most 7 integer digits. The container, product and category combos get edit-time lists, and
    ''' the product list is filtered by the row's PCon_ID. Subcategory depends on the row's category
    ''' and UPC on its subcategory. Any other text cell accepts integers only.
    ''' </summary>
    Private Sub OnFoodListShowControl(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdFood.EditingControlShowing
        ValidateData(CurrentFood)
        If Me.grdFood.CurrentCell.ColumnIndex = Me.grdShelfPrice.Index Then
            Me.extbase.SetValueType(CType(Me.grdFood.EditingControl, TextBox), AcceptedType.Currency)
            Me.extbase.SetIntegerLength(CType(Me.grdFood.EditingControl, TextBox), CType(7, Byte))
        ElseIf Me.grdFood.CurrentCell.ColumnIndex = Me.grdFoodItem.Index Then
            'Lookups are already happening from the lookup table
            Me._presenter.OnShowGridCboColumn(Of cProdContainerReadOnly)(e.Control, Me._presenter.GetFoodContainers(True, True))
        ElseIf Me.grdFood.CurrentCell.ColumnIndex = Me.grdFoodProduct.Index Then
            'Lookups are already happening from the lookup table
            Me._presenter.OnShowGridCboColumn(Of cDetailProductReadOnly)(e.Control, Me._presenter.GetFoodProductDetails(Me.CurrentFood.PCon_ID, True, True))
        ElseIf Me.grdFood.CurrentCell.ColumnIndex = Me.colCategory.Index Then
            'Lookups are already happening from the lookup table
            Me._presenter.OnShowGridCboColumn(Of cFoodCategoryReadOnly)(e.Control, Me._presenter.FoodCategories(True, True))
        ElseIf Me.grdFood.CurrentCell.ColumnIndex = Me.ColSubcategory.Index Then
            ' An empty cell value of Nothing converts to Guid.Empty, and the combo then gets no
            ' list, so a subcategory cannot be picked before a category is.
            Dim categoryId As Guid = CType(Me.grdFood.CurrentRow.Cells(Me.colCategory.Index).Value, Guid)
            Dim cboControl As ComboBox = CType(Me.grdFood.EditingControl, ComboBox)
            cboControl.DisplayMember = "SubCategoryDisplayNumberAndName"
            cboControl.ValueMember = "ID"

            If Not categoryId = Guid.Empty Then
                cboControl.DataSource = Me._presenter.FoodSubcategories(categoryId, True, True)
            Else
                cboControl.DataSource = Nothing
            End If
        ElseIf Me.grdFood.CurrentCell.ColumnIndex = Me.ColUPCPLU.Index Then
            ' As with subcategory, the UPC list depends on the row's subcategory. If the
            ' subcategory is empty the combo gets no list.
            Dim subcategoryId As Guid = CType(Me.grdFood.CurrentRow.Cells(Me.ColSubcategory.Index).Value, Guid)
            Dim pconID As Guid = CType(Me.CurrentFood.Prod_Id, Guid)
            Dim cboControl As ComboBox = CType(Me.grdFood.EditingControl, ComboBox)
            cboControl.DisplayMember = "UPCWithDescription"
            cboControl.ValueMember = "ID"

            If Not subcategoryId = Guid.Empty Then
                cboControl.DataSource = Me._presenter.UPCListWithBlank(subcategoryId, True, True)
            Else
                cboControl.DataSource = Nothing
            End If
        ElseIf TypeOf Me.grdFood.EditingControl Is TextBox Then
            Me.extbase.SetValueType(CType(Me.grdFood.EditingControl, TextBox), AcceptedType.NumericInteger)
        End If

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The grids are configured before any data arrives, and their setup reads IsEBT, so the
        ' presenter must already be injected. The flag around OnViewReady holds back the
        ' data-service update in OnCurrentInvestigationChanged while loading. With no data the
        ' screen is made read-only, and the base OnLoad runs last.
        PrepareFoodGrid()
        PrepareViolationGrid()
        PrepareActionGrid()
        If Me._presenter.IsDataAvailable() Then
            Me._isLoading = True
            Me._presenter.OnViewReady()
            Me._isLoading = False
        Else
            Me.MakeReadOnly(True)
        End If
        MyBase.OnLoad(e)
    End Sub

    Private Sub OnRemoveActionClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAction.Click
        ' Does nothing when the activity has no actions or the user declines. The removed row is
        ' first added to the activity's deleted list and then taken out of the binding source. The
        ' grid is marked valid and the activity is revalidated.
        If Me.CurrentActivity.cVendorInvestActionList.Count > 0 AndAlso _
           Me._presenter.GetDeleteConfirmation("Action") Then
            Me.CurrentActivity.cVendorInvestActionDeletedList.Add(Me.CurrentAction)
            Me.bsAction.Remove(Me.CurrentAction)
            Me.grdAction.RowValid = True
            Me.ValidateData(Me.CurrentActivity)
        End If
    End Sub

    Private Sub OnRemoveFoodClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveFood.Click
        ' Does nothing when the activity has no food items or the user declines. The removed row
        ' is first added to the activity's deleted list and then taken out of the binding source.
        ' The grid is then marked valid and the new current food row is revalidated.
        If Me.CurrentActivity.cVendorInvestFoodList.Count > 0 AndAlso _
           Me._presenter.GetDeleteConfirmation("Food Item") Then
            Me.CurrentActivity.cVendorInvestFoodDeletedList.Add(Me.CurrentFood)
            Me.bsFood.Remove(Me.CurrentFood)
            Me.grdFood.RowValid = True
            Me.ValidateData(CurrentFood)
        End If
    End Sub

    Private Sub OnRemoveViolationClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveViolation.Click
        ' Does nothing when there are no violations or the user declines. The removed row goes
        ' into the activity's deleted list before it leaves the binding source. The grid is marked
        ' valid and the row that is now current is revalidated.
        If Me.CurrentActivity.cVendorInvActViolationList.Count > 0 AndAlso _
           Me._presenter.GetDeleteConfirmation("Violation") Then
            Me.CurrentActivity.cVendorInvActViolationDeletedList.Add(Me.CurrentViolation)
            Me.bsViolation.Remove(Me.CurrentViolation)
            Me.grdViolation.RowValid = True
            Me.ValidateData(Me.CurrentViolation)
        End If
    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        ' Adding an activity is allowed only when an investigation is selected, because
        ' OnAddingActivity keys the new row to that investigation.
        Me.NavigatorControl.NavigatorAddIsEnabled = Not Me.CurrentInvestigation Is Nothing
    End Sub

    Private Sub OnViolationListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsViolation.ListChanged
        ' Same filter as the other lists: only changed or added violations are validated, and only
        ' once setup is complete.
        If _enableValidate AndAlso Not Me._presenter Is Nothing AndAlso Not Me.NavigatorControl.BindingSource Is Nothing Then
            If e.ListChangedType = ComponentModel.ListChangedType.ItemChanged _
            Or e.ListChangedType = ComponentModel.ListChangedType.ItemAdded Then

                ValidateData(CurrentViolation)
            End If
        End If
    End Sub
    ''' <summary>
    ''' When the type column's edit ends with a different, non-empty type, the sanction points are
    ''' copied from that type's definition and the row is revalidated. For example, if the row had
    ''' type X and the user picks Y, the points become Y's. If the user picks X again or clears the
    ''' type, the points stay as they were.
    ''' </summary>
    Private Sub OnViolationListEndCellEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdViolation.CellEndEdit
        If e.ColumnIndex = Me.grdViolationType.Index Then
            If Not CurrentViolation.VVio_ID = _violationTypeID Then
                If Not CurrentViolation.VVio_ID.Equals(Guid.Empty) Then
                    CurrentViolation.SanctionPts = _presenter.GetVendorViolation(CurrentViolation.VVio_ID).SanctionPts
                    ValidateData(CurrentViolation)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the current violation first, then records the type the row had before editing so
    ''' OnViolationListEndCellEdit can tell whether it changed. Plain text cells in this grid accept
    ''' free text.
    ''' </summary>
    Private Sub OnViolationListShowControl(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdViolation.EditingControlShowing
        ValidateData(CurrentViolation)
        If Me.grdViolation.CurrentCell.ColumnIndex = Me.grdViolationType.Index Then
            _violationTypeID = CurrentViolation.VVio_ID
            Me._presenter.OnShowGridCboColumn(Of cVendorViolationType)(e.Control, Me._presenter.VendorViolationList(True, True))
        ElseIf TypeOf Me.grdViolation.EditingControl Is TextBox Then
            Me.extbase.SetValueType(CType(Me.grdViolation.EditingControl, TextBox), AcceptedType.Text)
        End If
    End Sub

#End Region

#Region "Implementation"
    ''' <summary>
    ''' The action type column starts with no list and no dropdown arrow; PrepareControls supplies
    ''' its list later. The date columns bind to the display properties and may be left empty.
    ''' </summary>
    Private Sub PrepareActionGrid()
        ' Assign the data source
        Me.grdAction.DataSource = Me.bsAction
        Me.grdAction.AddRowButton = Me.btnAddAction
        Me.grdAction.RemoveRowButton = Me.btnRemoveAction

        ' Do not allow the user to add or delete rows by using the data grid
        ' The custom add and remove buttons will be used instead.
        Me.grdAction.AllowUserToAddRows = False
        Me.grdAction.AllowUserToDeleteRows = False

        Me.grdAction.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
        ' Set up the properties so the correct data is shown.
        With Me.grdStartDate
            .DataPropertyName = "StartDtDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True
        End With

        With Me.grdExpectedEnd
            .DataPropertyName = "ExpectedEndDtDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True
        End With
        With Me.grdActualEnd
            .DataPropertyName = "ActualEndDt"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True
        End With

        With Me.grdActionType
            .DataPropertyName = "ActionCd"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DataSource = Nothing
            .DisplayMember = "LongDc"
            .ValueMember = "AssignedCd"
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
        End With

        With Me.grdRefToFsDate
            .DataPropertyName = "RefFSDtDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True
        End With

        With Me.grdAlertMe
            .DataPropertyName = "TicklerIn"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        With Me.grdSASanction
            .DataPropertyName = "SASanctionsIn"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        '' if AddRow and RemoveRow buttons are linked then set style of buttons
        Me.grdAction.SetGridStyle()

    End Sub

    ''' <summary>
    ''' DataMember names the list property that each source takes from its parent's current item.
    ''' Because the food, action and violation sources all hang off bsActivity, moving to another
    ''' activity switches all three grids at once. Activities come from the InventoryAudits member
    ''' of the current investigation.
    ''' </summary>
    Private Sub PrepareBindingSources()
        ' Assign the member variables of the binding sources
        Me.bsVendor.DataMember = "cVendorList"
        Me.bsInvestigation.DataMember = "cVendorInvestigationList"
        Me.bsActivity.DataMember = "InventoryAudits"
        Me.bsFood.DataMember = "cVendorInvestFoodList"
        Me.bsAction.DataMember = "cVendorInvestActionList"
        Me.bsViolation.DataMember = "cVendorInvActViolationList"

        ' Assign the data source for the binding source
        Me.bsVendor.DataSource = Me._presenter.DataService.Data
        Me.bsInvestigation.DataSource = Me.bsVendor
        Me.bsActivity.DataSource = Me.bsInvestigation
        Me.bsFood.DataSource = Me.bsActivity
        Me.bsAction.DataSource = Me.bsActivity
        Me.bsViolation.DataSource = Me.bsActivity

    End Sub

    ''' <summary>
    ''' The combo is given two lists, MyList and MyActiveList, and its selected value is two-way
    ''' bound to the activity's OutcomeCd.
    ''' </summary>
    Private Sub PrepareCboOutcome()
        Me.cboOutcome.MyList = Me._presenter.InvestigationOutcomeCodes(False, True)
        Me.cboOutcome.MyActiveList = Me._presenter.InvestigationOutcomeCodes(True, True)
        Me.cboOutcome.DisplayMember = "LongDc"
        Me.cboOutcome.ValueMember = "AssignedCd"
        Me.cboOutcome.DataBindings.Add(New WicBinding("SelectedValue", Me.bsActivity, "OutcomeCd"))
    End Sub

    ''' <summary>
    ''' The two date bindings use DataSourceUpdateMode.Never, so changes in those controls are not
    ''' written back to the activity through the binding. Comments is bound two-way.
    ''' </summary>
    Private Sub PrepareControlBindings()
        Me.dtmStart.DataBindings.Add(New WicBinding("NullableValue", Me.bsActivity, "AuditStartDt", True, DataSourceUpdateMode.Never))
        'The display property is used so that a 12 am end date (every other end date in this screen) can be shown correctly. Since the filed was effectively renamed in the DAO, the grid above still uses it's property name of "AuditEndDt"
        Me.dtmEnd.DataBindings.Add(New WicBinding("NullableValue", Me.bsActivity, "AuditEndDtDisplay", True, DataSourceUpdateMode.Never))
        Me.txtComments.DataBindings.Add(New WicBinding("Text", Me.bsActivity, "Comments"))
    End Sub

    ''' <summary>
    ''' In EBT mode the category, subcategory and UPC columns are shown and the container and
    ''' product columns hidden. Both the UPC column and the product column bind DP_ID, and only one
    ''' of them is visible in each mode. A maximum input length of 4 limits quantities to 9999. The
    ''' total and cost columns are computed and read-only.
    ''' </summary>
    Private Sub PrepareFoodGrid()

        ' Assign the data source
        Me.grdFood.DataSource = Me.bsFood
        Me.grdFood.AddRowButton = Me.btnAddFood
        Me.grdFood.RemoveRowButton = Me.btnRemoveFood

        ' Do not allow the user to add or delete rows by using the data grid
        ' The custom add and remove buttons will be used instead.
        Me.grdFood.AllowUserToAddRows = False
        Me.grdFood.AllowUserToDeleteRows = False

        ' Initiate our option to click to edit mode.
        Me.grdFood.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2

        ' Set up the properties so the correct data is shown.


        If Me._presenter.IsEBT Then


            lblGridFoodItem.Text = "UPC/PLU Numbers Audited"
            colCategory.Visible = True
            ColSubcategory.Visible = True
            ColUPCPLU.Visible = True
            grdFoodItem.Visible = False
            grdFoodProduct.Visible = False

            With colCategory
                .DataPropertyName = "FC_Id"
                .Width = 115
                .DataSource = Nothing
                .DisplayMember = "CategoryDisplayNumberAndName"
                .ValueMember = "ID"
                .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
            End With

            With ColSubcategory
                .DataPropertyName = "Prod_Id"
                .Width = 115
                .DataSource = Nothing
                .DisplayMember = "SubCategoryDisplayNumberAndName"
                .ValueMember = "ID"
                .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
            End With

            With ColUPCPLU
                .DataPropertyName = "DP_ID"
                .Width = 115
                .DataSource = Nothing
                .DisplayMember = "UPCWithDescription"
                .ValueMember = "ID"
                .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
            End With

        End If

        With Me.grdFoodItem
            .DataPropertyName = "PCon_ID"
            .DataSource = Nothing
            .DisplayMember = "FIDc"
            .ValueMember = "ID"
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
        End With
        With Me.grdFoodProduct
            .DataPropertyName = "DP_ID"
            .Width = 105
            .DataSource = Nothing
            .DisplayMember = "DescriptionWithUpc"
            .ValueMember = "ID"
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing

        End With


        With Me.grdBeginQuantity
            .DataPropertyName = "BeginQty"
            .MaxInputLength = 4
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Width = 70
        End With
        With Me.grdEndQuantity
            .DataPropertyName = "EndQty"
            .MaxInputLength = 4
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Width = 60
        End With
        With Me.grdInvoiceQuantity
            .DataPropertyName = "InvoiceQty"
            .MaxInputLength = 4
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Width = 80
        End With
        With Me.grdNonWicQuantitySold
            .DataPropertyName = "SoldQty"
            .MaxInputLength = 4
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Width = 110
        End With
        With Me.grdWicQuantitySold
            .DataPropertyName = "WICSoldQty"
            .MaxInputLength = 4
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Width = 85
        End With

        With Me.grdTotalQuantity
            .DataPropertyName = "TotalQuantity"
            .ReadOnly = True
            .CellTemplate.Style.Format = "#,##0"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Width = 90
        End With

        With Me.grdTotalCost
            .DataPropertyName = "TotalCost"
            .ReadOnly = True
            .CellTemplate.Style.Format = "c"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Width = 70
        End With

        With Me.grdWicCost
            .DataPropertyName = "WicCost"
            .ReadOnly = True
            .CellTemplate.Style.Format = "c"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Width = 90
        End With

        With Me.grdShelfPrice
            .DataPropertyName = "ShelfPriceAmt"
            .CellTemplate.Style.Format = "c"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Shelf price takes the width the fixed-width columns leave over, never less than 80
            ' pixels, and accepts up to 10 characters.
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .MinimumWidth = 80
            .MaxInputLength = 10
        End With

        '' if AddRow and RemoveRow buttons are linked then set style of buttons
        Me.grdFood.SetGridStyle()

    End Sub

    ''' <summary>
    ''' The investigation navigator only moves between investigations, shown by date; adding,
    ''' editing and deleting are turned off for it.
    ''' </summary>
    Private Sub PrepareNavigator1()
        With Me.bngPrimary
            .BindingSource = Me.bsInvestigation
            .DisplayMember = "DisplayDate"
            .ValueMember = "RecordedDt"

            ' Do not allow editing of the Investigation item
            .NavigatorDeleteIsUsed = False
            .NavigatorEditIsUsed = False
            .NavigatorAddIsUsed = False
        End With
    End Sub

    ''' <summary>
    ''' The activity navigator lists the current investigation's audits by their display dates. Its
    ''' add, edit and delete buttons are managed by the Current handlers, ShowMe and DeleteItem.
    ''' </summary>
    Private Sub PrepareNavigator2()
        ' Assign the data source for the binding source
        With Me.NavigatorControl
            .BindingSource = Me.bsActivity
            .DisplayMember = "AuditDisplayDates"
            .ValueMember = "AuditStartDt"
        End With

    End Sub

    ''' <summary>
    ''' Violation type starts with no list; PrepareControls supplies it. Details are limited to 80
    ''' characters, and Points shows a display property that MakeReadOnly always keeps read-only.
    ''' </summary>
    Private Sub PrepareViolationGrid()

        ' Assign the data source
        Me.grdViolation.DataSource = Me.bsViolation
        Me.grdViolation.AddRowButton = Me.btnAddViolation
        Me.grdViolation.RemoveRowButton = Me.btnRemoveViolation


        ' Do not allow the user to add or delete rows by using the data grid
        ' The custom add and remove buttons will be used instead.
        Me.grdViolation.AllowUserToAddRows = False
        Me.grdViolation.AllowUserToDeleteRows = False

        Me.grdViolation.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
        ' Set up the properties so the correct data is shown.
        With Me.grdViolationDate
            .DataPropertyName = "ViolationDtDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True
        End With

        With Me.grdViolationType
            .DataPropertyName = "VVio_ID"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DataSource = Nothing
            .DisplayMember = "Name"
            .ValueMember = "ID"
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
        End With
        With Me.grdPoints
            .DataPropertyName = "SanctionPtsDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With Me.grdSanctionsEndDate
            .DataPropertyName = "PtsEndDtDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True
        End With

        With Me.grdDetails
            .DataPropertyName = "Details"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .MaxInputLength = 80
        End With
        With Me.grdPatternEst
            .DataPropertyName = "PatternEstablishedIn"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        With Me.grdNotifications
            .DataPropertyName = "NotificationSentIn"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        With Me.grdNonNotification
            .DataPropertyName = "DocumentedNonNotificationIn"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        '' if AddRow and RemoveRow buttons are linked then set style of buttons
        Me.grdViolation.SetGridStyle()

    End Sub

    Private Sub FocusOnEditControl()
        Me.dtmStart.Focus()
    End Sub

    ''' <summary>
    ''' The read-only state is read back from the start date control, since MakeReadOnly always sets
    ''' it along with the rest.
    ''' </summary>
    Private Function IsReadonly() As Boolean
        Return Me.dtmStart.ReadOnly
    End Function

    ''' <summary>
    ''' The required marker on the start date label appears only while editing. The computed columns
    ''' are set read-only after the grid-level setting, so they stay uneditable in both modes.
    ''' </summary>
    Protected Overrides Sub MakeReadOnly(ByVal value As Boolean) Implements IInventoryAudit.MakeReadOnly
        Me.extbase.SetRequired(Me.lblStartDate, Not value)
        Me.dtmStart.ReadOnly = value
        Me.dtmStart.TabStop = Not value
        Me.cboOutcome.ReadOnly = value
        Me.cboOutcome.TabStop = Not value
        Me.dtmEnd.ReadOnly = value
        Me.dtmEnd.TabStop = Not value
        Me.txtComments.ReadOnly = value
        Me.txtComments.TabStop = Not value
        Me.grdFood.ReadOnly = value
        Me.grdFood.TabStop = Not value
        Me.grdViolation.ReadOnly = value
        Me.grdViolation.TabStop = Not value
        Me.grdAction.ReadOnly = value
        Me.grdAction.TabStop = Not value
        Me.grdTotalQuantity.ReadOnly = True
        Me.grdTotalCost.ReadOnly = True
        Me.grdWicCost.ReadOnly = True
        Me.grdPoints.ReadOnly = True
        Me._bReadOnly = value
    End Sub

    ''' <summary>
    ''' Each right needs both the unit access returned for this view and vendor (by LA_ID) and an
    ''' ongoing investigation. For example, if access allows editing but the investigation is not
    ''' ongoing, editing is denied. With no vendor, no view name or no access record, all three
    ''' rights are false. The rights are passed to the three grids before the base class applies its
    ''' own.
    ''' </summary>
    Protected Overrides Sub SetSecurity()
        If Not Me.CurrentVendor Is Nothing AndAlso Not String.IsNullOrEmpty(Me.ViewName) Then
            Dim access As IUnitAccess = Me._presenter.GetAccess(Me.ViewName, Me.CurrentVendor.LA_ID)
            If Not access Is Nothing Then
                Dim isActive As Boolean = (Not Me.CurrentInvestigation Is Nothing AndAlso _
                                            Me.CurrentInvestigation.IsOngoing())

                Me._canAdd = access.CanAdd AndAlso isActive
                Me._canEdit = access.CanEdit AndAlso isActive
                Me._canDelete = access.CanDelete AndAlso isActive
            Else
                Me._canAdd = False
                Me._canEdit = False
                Me._canDelete = False
            End If
        Else
            Me._canAdd = False
            Me._canEdit = False
            Me._canDelete = False
        End If
        grdAction.SetSecurity(Me._canAdd, Me._canEdit, Me._canDelete)
        grdFood.SetSecurity(Me._canAdd, Me._canEdit, Me._canDelete)
        grdViolation.SetSecurity(Me._canAdd, Me._canEdit, Me._canDelete)
        MyBase.SetSecurity()

    End Sub

    ''' <summary>
    ''' Collects, through the presenter, the current child of each grid and the parent activity, and
    ''' passes them to the presenter's Validate together with the object being checked. Only the
    ''' grid that owns that object gets its RowValid updated. For example, validating CurrentFood
    ''' sets grdFood.RowValid, while validating the activity changes no grid. Navigation stays
    ''' locked while any error remains, and the result gates the add buttons.
    ''' </summary>
    Private Function ValidateData(ByVal currentObject As cWICBusinessObject) As Boolean
        Dim currentChildFood As cVendorInvestFood = Me._presenter.GetChildToValidate(Of cVendorInvestFood)(currentObject, grdFood)
        Dim currentChildViolation As cVendorInvActViolation = Me._presenter.GetChildToValidate(Of cVendorInvActViolation)(currentObject, grdViolation)
        Dim currentChildAction As cVendorInvestAction = Me._presenter.GetChildToValidate(Of cVendorInvestAction)(currentObject, grdAction)
        Dim validateOk As Boolean = Me._presenter.Validate(Me._presenter.GetParentToValidate(Of cVendorInvestActivity)(currentObject, CurrentActivity), currentChildFood, currentChildViolation, currentChildAction, currentObject)
        If currentObject Is currentChildFood Then
            Me.grdFood.RowValid = validateOk
        End If
        If currentObject Is currentChildViolation Then
            Me.grdViolation.RowValid = validateOk
        End If
        If currentObject Is currentChildAction Then
            Me.grdAction.RowValid = validateOk
        End If
        Me.CanNavigate = Not Me._presenter.HasValidationErrors()
        Return validateOk
    End Function

    ''' <summary>
    ''' The child grids are detached during a save so they do not react to list changes while the
    ''' data is written. EndSave must follow to rebind them.
    ''' </summary>
    Public Sub PrepareToSave() Implements IInventoryAudit.PrepareToSave
        Me.grdAction.DataSource = Nothing
        Me.grdFood.DataSource = Nothing
        Me.grdViolation.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Rebinds each grid to its own binding source, undoing PrepareToSave.
    ''' </summary>
    Public Sub EndSave() Implements IInventoryAudit.EndSave
        Me.grdAction.DataSource = Me.bsAction
        Me.grdViolation.DataSource = Me.bsViolation
        Me.grdFood.DataSource = Me.bsFood
    End Sub

#End Region

    Private Sub bsInvestigation_PositionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bsInvestigation.PositionChanged
        'PAN0017H
        If Not bsActivity Is Nothing AndAlso Not bsActivity.DataSource Is Nothing Then
            ' Rights depend on whether the selected investigation is ongoing, so they are
            ' recomputed on each move. This is skipped while PrepareBindingSources is still chaining
            ' the sources and once PrepareToClose has released them.
            SetSecurity()
        End If
    End Sub

#End Region

End Class
