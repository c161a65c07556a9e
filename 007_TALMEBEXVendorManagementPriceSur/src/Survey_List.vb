' Drives a Windows Forms screen for creating, editing and deleting survey lists, each with a grid
' of detail products that can be included or excluded. The form acts as the ISurveyList view: the
' presenter supplies the data, validation, access rights and filtering, and the form binds the
' results to controls. Detail rows follow the current survey list through a binding source chained
' by DataMember, switching between included details for browsing and potential details for adding
' or editing. The _enableValidate flag and the CanNavigate setter tie validation to navigation, so
' the user cannot move off an invalid list.
Imports System.ComponentModel
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Layout
Imports Microsoft.Practices.ObjectBuilder
Imports Microsoft.Practices.CompositeUI

Public Class Survey_List
    Inherits BaseClass_Navigator_Form
    Implements ISurveyList
    ''' <summary>
    ''' Cached category and sub-category selections; both start as Guid.Empty, meaning no filter.
    ''' </summary>
    Private _categoryValue As Guid = Guid.Empty
    ''' <summary>
    ''' ID of the last survey list handled by OnSurveyList_CurrentChanged, so the detail reset and
    ''' access check run only when the list actually changes.
    ''' </summary>
    Private _currentSurveyListId As Guid
    Private _presenter As SurveyListPresenter
    Private _subCategoryValue As Guid = Guid.Empty

    Public Sub New()
        MyBase.New()
        Me.TopLevel = False

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub SetCursor(ByVal theCursor As Cursor) Implements ISurveyList.SetCursor
        Me.Cursor = theCursor
    End Sub

#Region "Public Methods"
    ''' <summary>
    ''' Rebinds the navigator to the presenter's data with validation switched off, so the rebind
    ''' does not trip validation handlers.
    ''' </summary>
    Private Sub ISurveyList_BindAll() Implements ISurveyList.BindAll
        _enableValidate = False

        bsSurveyList.DataSource = _presenter.Data
        Me.NavigatorControl.BindingSource = bsSurveyList

    End Sub
    ''' <summary>
    ''' Overload that rebinds and then moves to the list with the given ID; Guid.Empty keeps
    ''' whatever position the rebind leaves.
    ''' </summary>
    Private Sub ISurveyList_BindAll(ByVal mainViewedGuid As System.Guid) Implements ISurveyList.BindAll
        ISurveyList_BindAll()

        If Not mainViewedGuid.Equals(Guid.Empty) Then
            'get the row on the navigator control.
            'SetPosition has to be raised before binding to detail. 
            _enableValidate = False
            ' MakeCurrent returns the binding position of the requested list. The DataMember is
            ' switched to included details before the position moves, so the detail source filters
            ' the right collection when the current item changes.
            Dim posTo As Integer = _presenter.MakeCurrent(mainViewedGuid)

            If Not Me.bsDetail.DataMember.Equals("IncludedSurveyListDetails") Then
                Me.bsDetail.DataMember = "IncludedSurveyListDetails"
            End If

            If Me.bsSurveyList.Position <> posTo Then
                Me.bsSurveyList.Position = posTo
            End If
            Me.bsDetail.CurrencyManager.Refresh()

        End If
    End Sub
    ''' <summary>
    ''' Stops list-changed notifications and drops both binding sources, so no binding handlers run
    ''' against the presenter while the form closes.
    ''' </summary>
    Private Sub ISurveyList_PrepareToClose() Implements ISurveyList.PrepareToClose
        If bsDetail IsNot Nothing Then
            bsDetail.RaiseListChangedEvents = False
            bsDetail = Nothing
        End If

        If bsSurveyList IsNot Nothing Then
            bsSurveyList.RaiseListChangedEvents = False
            bsSurveyList = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Validation results are written here, so an invalid list turns off navigation until it is
    ''' corrected.
    ''' </summary>
    Private WriteOnly Property CanNavigate() As Boolean
        Set(ByVal value As Boolean)
            Me.NavigatorControl.EnableNavigation = value
        End Set
    End Property
    Private Function ISurveyList_CurrentMainViewedGuid() As System.Guid Implements ISurveyList.CurrentMainViewedGuid
        ' With no current list the function ends without Return and yields the default Guid,
        ' Guid.Empty.
        If (Not CurrentSurveyList Is Nothing) Then
            Return CurrentSurveyList.ID
        End If
    End Function
#End Region

#Region "Private methods"
    Private ReadOnly Property CurrentSurveyList() As cSurveyList
        Get
            Return CType(Me.bsSurveyList.Current, cSurveyList)
        End Get
    End Property
    ''' <summary>
    ''' Finds the newest change across the list header and all its details. If the header was last
    ''' changed on day 1 by user A and one detail on day 3 by user B, the result is User = B, Date =
    ''' day 3. A detail with exactly the header's timestamp does not replace the header's user,
    ''' because the test is strictly greater.
    ''' </summary>
    Private Function GetLastModifiedValues() As System.Collections.IDictionary
        Dim newModifiedUser As String = String.Empty
        Dim newModifiedDate As Date = Date.MinValue
        If (Not CurrentSurveyList Is Nothing) Then
            newModifiedDate = CurrentSurveyList.LocalModifiedDt
            newModifiedUser = CurrentSurveyList.ModifiedUserName
            For Each detail As cSurveyListDetail In CurrentSurveyList.cSurveyListDetailList
                If detail.LocalModifiedDt > newModifiedDate Then
                    newModifiedDate = detail.LocalModifiedDt
                    newModifiedUser = detail.ModifiedUserName
                End If
            Next
        End If
        ' Replaces a Nothing user name with an empty string, so PopulateLatestLabels has a value
        ' to call ToString on.
        If String.IsNullOrEmpty(newModifiedUser) Then
            newModifiedUser = String.Empty
        End If
        Dim latestModifiedValues As New Hashtable
        latestModifiedValues.Add("User", newModifiedUser)
        ' Date.MinValue means no list or no recorded change, and it is shown as an empty label
        ' instead of a formatted minimum date.
        If newModifiedDate > Date.MinValue Then
            latestModifiedValues.Add("Date", newModifiedDate.ToString("MM/dd/yyyy"))
        Else
            latestModifiedValues.Add("Date", String.Empty)
        End If

        Return latestModifiedValues
    End Function
    Private Sub FocusOnEditControl()
        txtName.Focus()
    End Sub
#End Region

#Region "Implementation"

#Region " Set ReadOnly "
    ''' <summary>
    ''' Only the Include column is ever editable; the other detail columns stay read-only in every
    ''' mode. The category and sub-category combos stay usable even in read-only mode so the detail
    ''' filter still works, and their required markers are always cleared.
    ''' </summary>
    Protected Overrides Sub MakeReadOnly(ByVal value As Boolean) Implements ISurveyList.MakeReadOnly
        btnSelectAll.Enabled = Not value
        btnSelectAll.TabStop = Not value
        btnSelectNone.Enabled = Not value
        btnSelectNone.TabStop = Not value

        txtName.ReadOnly = value
        txtName.TabStop = Not value
        extbase.SetRequired(lblName, Not value)

        chkDuplicate.ReadOnly = value
        chkDuplicate.TabStop = Not value

        cboCategory.TabStop = Not value
        extbase.SetRequired(lblCategory, False)
        cboSubCategory.TabStop = Not value
        extbase.SetRequired(lblSubCategory, False)

        grdDetail.ReadOnly = value
        grdDetail.TabStop = Not value
        grdCategory.ReadOnly = True
        grdDescription.ReadOnly = True
        grdQuantity.ReadOnly = True
        grdUom.ReadOnly = True
        grdUpc.ReadOnly = True

        cboSubCategory.ReadOnly = False
        cboCategory.ReadOnly = False
    End Sub
#End Region

#Region " Enable/Disable "
    ''' <summary>
    ''' Lists that were never saved are just removed from the binding source, while saved ones are
    ''' also queued in cSurveyListDeletedList. Returns whether the user confirmed, even when there
    ''' was no current list to delete.
    ''' </summary>
    Protected Overrides Function DeleteItem() As Boolean

        Dim success As Boolean
        success = _presenter.GetDeleteConfirmation("Survey List")

        If success Then
            If Not CurrentSurveyList Is Nothing Then
                If Not CurrentSurveyList.isNew Then
                    _presenter.Data.cSurveyListDeletedList.Add(CurrentSurveyList)
                End If
                bsSurveyList.RemoveCurrent()
                Me._enableValidate = False
                _presenter.ClearAllMessages()
                Me.grdDetail.RowValid = True
                Me.CanNavigate = True
                SetAccess()
            End If
        End If

        Return success
    End Function
    ''' <summary>
    ''' Only ItemChanged updates revalidate, and only while validation is enabled, so adding or
    ''' removing detail rows during binding does not lock navigation.
    ''' </summary>
    Private Sub OnDetailList_CurrentItemChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsDetail.ListChanged
        'This event calls when a detail item is created or deleted or when some property of detail is changed.
        'If a detail item is changed then post value would be set to detail object and then this function would be called.

        If _enableValidate Then
            If Not CurrentSurveyList Is Nothing Then
                If e.ListChangedType = ListChangedType.ItemChanged Then
                    CanNavigate = _presenter.Validate(CurrentSurveyList)
                End If
            End If
        End If
    End Sub

#End Region

#Region "Event"

    ''' <summary>
    ''' A category change ignores the sub-category combo and passes Guid.Empty, because the old
    ''' sub-category belongs to the previous category. A combo with no selection also gives
    ''' Guid.Empty.
    ''' </summary>
    Private Sub FilterSurveyListDetail(ByVal surveyList As cSurveyList, ByVal categoryChange As Boolean)
        Dim categoryID As Guid = Guid.Empty
        Dim subCategoryID As Guid = Guid.Empty
        If Me.cboCategory.SelectedValue IsNot Nothing Then
            categoryID = DirectCast(Me.cboCategory.SelectedValue, System.Guid)
        End If

        If Not categoryChange Then
            If Me.cboSubCategory.SelectedValue IsNot Nothing Then
                subCategoryID = DirectCast(Me.cboSubCategory.SelectedValue, System.Guid)
            End If
        End If

        _presenter.FilterSurveyListDetail(surveyList, categoryID, subCategoryID, _enableValidate)

    End Sub
    Private Sub FilterSurveyListDetail(ByVal categoryChange As Boolean)
        Me.FilterSurveyListDetail(CurrentSurveyList, categoryChange)
    End Sub
    ''' <summary>
    ''' Loads the potential details for the current list and filters them by both combos before the
    ''' grid switches to PotentialSurveyListDetails. It then validates at once so navigation
    ''' reflects the list's state on entry to edit mode.
    ''' </summary>
    Protected Overrides Sub OnEditItemClick()
        MyBase.OnEditItemClick()

        _presenter.InitializePotentialSurveyList(CurrentSurveyList)

        FilterSurveyListDetail(False)

        bsDetail.DataMember = "PotentialSurveyListDetails"

        Me.FocusOnEditControl()
        CanNavigate = _presenter.Validate(CurrentSurveyList)

    End Sub
    ''' <summary>
    ''' Returns True to cancel the add when IsGettingDPDone reports false, after showing the
    ''' presenter's message for that case.
    ''' </summary>
    Protected Overrides Function OnAddingNew() As Boolean
        Dim cancel As Boolean = False
        MyBase.OnAddingNew()
        If Not _presenter.IsGettingDPDone() Then
            MessageBox.Show(_presenter.GetErrorMessage(20019), "Add Survey List")
            cancel = True
        End If
        Return cancel
    End Function
    ''' <summary>
    ''' Without available data the base load is skipped and every input, including the navigator, is
    ''' disabled, leaving a view-only screen.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        If (_presenter.IsDataAvailable()) Then
            _presenter.GetDetailProducts()
            _presenter.OnViewReady()

            MyBase.OnLoad(e)
        Else
            Me.btnSelectAll.Enabled = False
            Me.btnSelectNone.Enabled = False
            Me.txtName.Enabled = False
            Me.cboCategory.Enabled = False
            Me.cboSubCategory.Enabled = False
            Me.extbase.SetRequired(Me.lblName, False)
            Me.extbase.SetRequired(Me.lblCategory, False)
            Me.extbase.SetRequired(Me.lblSubCategory, False)
            Me.grdDetail.ReadOnly = True
            Me.chkDuplicate.Enabled = False
            Me.baseNavigatorUserControl.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Access is computed before the base Shown logic runs, so the base class starts from the
    ''' current rights.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        SetAccess()
        MyBase.OnShown(e)
    End Sub
    Private Sub OnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        OnSelectButton_Click(True)
    End Sub
    ''' <summary>
    ''' Shared by Select All and Select None. Only details whose Include flag actually differs are
    ''' changed, so the presenter receives one update per real change. Navigation is then
    ''' revalidated from the result.
    ''' </summary>
    Private Sub OnSelectButton_Click(ByVal value As Boolean)
        Me.Cursor = Cursors.WaitCursor

        If CurrentSurveyList Is Nothing = False AndAlso CurrentSurveyList.PotentialSurveyListDetails.Count > 0 Then
            CurrentSurveyList.PotentialSurveyListDetails.ForEach(Sub(detail)
                                                                     If detail.Include <> value Then
                                                                         detail.Include = value
                                                                         _presenter.UpdateSuveyListDetail(value, CurrentSurveyList, detail)
                                                                     End If
                                                                 End Sub)
        End If
        grdDetail.Refresh()
        Me.CanNavigate = _presenter.Validate(CurrentSurveyList)
        Me.Cursor = Cursors.Default

    End Sub
    Private Sub OnSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectNone.Click
        OnSelectButton_Click(False)
    End Sub
    ''' <summary>
    ''' Supplies the presenter-built list as the new binding item, then filters its potential
    ''' details with the current combo selections and rebinds the grid to them before focusing the
    ''' name box.
    ''' </summary>
    Private Sub OnSurveyList_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsSurveyList.AddingNew
        ''''======= User try to create a new SurveyList ========= '''''
        Dim newItem As cSurveyList = _presenter.CreateNewSurveyList()
        e.NewObject = newItem
        FilterSurveyListDetail(newItem, False)
        Me.bsDetail.DataMember = "PotentialSurveyListDetails"
        Me.bsDetail.ResetBindings(False)
        CanNavigate = _presenter.Validate(CType(e.NewObject, cSurveyList))
        Me.FocusOnEditControl()

    End Sub
    ''' <summary>
    ''' The modified labels refresh on every current change. The detail reset and access check run
    ''' only when the list ID differs from the last one handled; with no current list the ID stays
    ''' Guid.Empty.
    ''' </summary>
    Private Sub OnSurveyList_CurrentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bsSurveyList.CurrentChanged
        PopulateLatestLabels(CType(GetLastModifiedValues(), Hashtable))

        Dim currentId As Guid
        If CurrentSurveyList IsNot Nothing Then
            currentId = CurrentSurveyList.ID
        End If

        If Not currentId.Equals(_currentSurveyListId) Then
            If CurrentSurveyList IsNot Nothing Then
                ' Only saved lists have survey data to wait for; new lists keep the
                ' potential-details member set when they were added.
                If Not CurrentSurveyList.isNew Then
                    Me._presenter.waitUntilSurveyDataIsReady(CurrentSurveyList)

                    'Reset DataMember to prevent filtering error later
                    Me.bsDetail.DataMember = "IncludedSurveyListDetails"
                End If
            End If

            _currentSurveyListId = currentId

            ' Edit and delete rights depend on whether the new list is already in a price survey,
            ' so access is recomputed.
            SetAccess()

        End If
    End Sub
    Private Sub OnSurveyList_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsSurveyList.CurrentItemChanged
        If _enableValidate Then
            CanNavigate = _presenter.Validate(CurrentSurveyList)
        End If
    End Sub
    ''' <summary>
    ''' Chaining bsDetail to bsSurveyList through a DataMember makes the grid follow whichever list
    ''' is current.
    ''' </summary>
    Private Sub PopulateGrid() Implements ISurveyList.PopulateGrid
        _presenter.InitializeIncludedSurveyList()
        bsDetail.DataSource = bsSurveyList
        bsDetail.DataMember = "IncludedSurveyListDetails"

    End Sub

#End Region

#Region " Loads data in the grid "
    Private Sub PopulateLatestLabels(ByVal values As Hashtable)
        ' populate latest labels
        lblmodifiedDate.Text = values.Item("Date").ToString
        lblModifiedUser.Text = values.Item("User").ToString
    End Sub
    Private Sub PrepareBindingSources()
        bsSurveyList.DataMember = "cSurveyListList"
        bsSurveyList.DataSource = _presenter.Data
    End Sub
    ''' <summary>
    ''' bsSubcategory reads the ProductList of the category currently selected in bsCategory, so the
    ''' sub-category combo shows only children of the chosen category.
    ''' </summary>
    Private Sub PrepareCategoryAndSubCategory()
        bsCategory.DataSource = _presenter.GetFoodCategoriesAndSubcategories(True, True)

        With bsSubcategory
            .DataSource = bsCategory
            .DataMember = "ProductList"
        End With

        With cboCategory
            .DisplayMember = "CategoryDisplayNumberAndName"
            .ValueMember = "ID"
            .DataSource = bsCategory
        End With

        With cboSubCategory
            .DisplayMember = "SubCategoryDisplayNumberAndName"
            .ValueMember = "ID"
            .DataSource = bsSubcategory
        End With
    End Sub
    Private Sub PrepareControlBindings()
        txtName.DataBindings.Add(New WicBinding("Text", bsSurveyList, "Name"))
        chkDuplicate.DataBindings.Add(New WicBinding("Checked", bsSurveyList, "HasMultiplesIn"))
    End Sub

    ''' <summary>
    ''' The order matters: the survey-list source must be bound before the navigator, the control
    ''' bindings and the grid use it, and PrepareGrid ends by chaining the detail source to it. The
    ''' screen then starts read-only with the modified labels filled in.
    ''' </summary>
    Private Sub ISurveyList_PrepareControls() Implements ISurveyList.PrepareControls
        If _presenter.IsEbtFoodDelivery Then
            Me.chkDuplicate.Visible = False
        End If

        PrepareBindingSources()
        PrepareNavigator()
        PrepareControlBindings()
        PrepareCategoryAndSubCategory()
        PrepareGrid()

        MakeReadOnly(True)

        Dim newModifiedValues As Hashtable
        newModifiedValues = CType(GetLastModifiedValues(), Hashtable)
        PopulateLatestLabels(newModifiedValues)

    End Sub
    ''' <summary>
    ''' For EBT food delivery the quantity and unit columns are hidden and the remaining text
    ''' columns are widened to fill the space.
    ''' </summary>
    Private Sub PrepareGrid()
        Me.grdDetail.AllowUserToAddRows = False
        Me.grdDetail.AllowUserToDeleteRows = False
        Me.grdDetail.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
        Dim isEbtFoodDelivery As Boolean = _presenter.IsEbtFoodDelivery()
        With Me.grdQuantity
            .DataPropertyName = "Quantity"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Width = 60
            ' A quantity of 1234.567 is shown as 1,234.57.
            .DefaultCellStyle.Format = "#,###.##"
            .Visible = Not isEbtFoodDelivery
        End With

        With Me.grdUom
            .DataPropertyName = "ContainerSizeCd"
            .Width = 90
            .DataSource = _presenter.SizeContainerCodes(False, True)
            .DisplayMember = "LongDc"
            .ValueMember = "AssignedCd"
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
            .Visible = Not isEbtFoodDelivery
        End With

        With Me.grdDescription
            .DataPropertyName = "Description"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Width = 200
            If isEbtFoodDelivery Then
                .Width = 275
            End If
        End With

        With Me.grdUpc
            .DataPropertyName = "UPC"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Width = 120
            If isEbtFoodDelivery Then
                .Width = 155
            End If
        End With

        With Me.grdCategory
            .DataPropertyName = "CategoryName"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Width = 120
            If isEbtFoodDelivery Then
                .Width = 155
            End If
        End With
        
        With Me.grdInclude
            .DataPropertyName = "Include"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        Me.grdDetail.SetGridStyle()
        Me.grdDetail.DataSource = Me.bsDetail
        Me.PopulateGrid()

    End Sub
    Private Sub PrepareNavigator()
        Me.NavigatorControl.BindingSource = bsSurveyList
        Me.NavigatorControl.DisplayMember = "Name"
        Me.NavigatorControl.ValueMember = "Name"
    End Sub
#End Region
    ''' <summary>
    ''' CreateNew asks the ObjectBuilder container to build a new presenter and inject it here; the
    ''' setter links the presenter back to this view.
    ''' </summary>
    <CreateNew()> Public WriteOnly Property Presenter() As SurveyListPresenter
        Set(ByVal value As SurveyListPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property
    Public Sub SetFocus() Implements ISurveyList.SetFocus
        Me.txtFocus.Focus()
    End Sub
    ''' <summary>
    ''' Edit and delete need both the unit's rights and a list that is not used in a price survey,
    ''' while add depends only on the rights. With no access record all three are denied. Without a
    ''' ViewName the stored rights are left unchanged, but the base security is still applied.
    ''' </summary>
    Protected Sub SetAccess()
        If ViewName IsNot Nothing Then
            Dim access As IUnitAccess = _presenter.GetAccess(ViewName)
            Dim isNotInPriceSurvey As Boolean = True
            If Not CurrentSurveyList Is Nothing Then
                isNotInPriceSurvey = Not _presenter.IsSurveyInPriceSurvey(CurrentSurveyList.ID)
            End If
            If access IsNot Nothing Then
                _canAdd = access.CanAdd
                _canEdit = (access.CanEdit AndAlso isNotInPriceSurvey)
                _canDelete = (access.CanDelete AndAlso isNotInPriceSurvey)
            Else
                _canAdd = False
                _canEdit = False
                _canDelete = False
            End If
            grdDetail.SetSecurity(_canAdd, _canEdit, _canDelete)
        End If
        MyBase.SetSecurity()
    End Sub


#End Region

#Region " Grid Handling "
    ''' <summary>
    ''' Reads the toggled value from the current cell and row, which is reliable because the
    ''' dirty-state handler below commits checkbox edits at once. The presenter then updates the
    ''' list's details and navigation is revalidated.
    ''' </summary>
    Private Sub grdDetail_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdDetail.CellValueChanged
        Dim details As cSurveyListDetail

        If grdDetail.Columns(e.ColumnIndex).Name.Equals("grdInclude") Then
            Dim cell As DataGridViewCheckBoxCell
            Dim include As Boolean
            cell = CType(grdDetail.CurrentCell, DataGridViewCheckBoxCell)
            include = CBool(cell.Value)
            details = CType(grdDetail.CurrentRow.DataBoundItem, cSurveyListDetail)

            grdDetail.Invalidate()
            _presenter.UpdateSuveyListDetail(include, CurrentSurveyList, details)
            CanNavigate = _presenter.Validate(CurrentSurveyList)
        End If
    End Sub

    ''' <summary>
    ''' A checkbox edit is not committed until the cell loses focus; committing here raises
    ''' CellValueChanged as soon as the box is clicked.
    ''' </summary>
    Private Sub grdDetail_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDetail.CurrentCellDirtyStateChanged
        If (grdDetail.CurrentCell.OwningColumn.Name.Equals("grdInclude") AndAlso grdDetail.IsCurrentCellDirty) Then
            grdDetail.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' The sender's name tells a category change from a sub-category change. The currency manager
    ''' refresh redraws the grid with the filtered details.
    ''' </summary>
    Private Sub OnFiltersSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSubCategory.SelectionChangeCommitted, cboCategory.SelectionChangeCommitted
        Me.FilterSurveyListDetail(CType(sender, WICComboBox).Name = "cboCategory")
        Me.bsDetail.CurrencyManager.Refresh()
    End Sub

#End Region

End Class
