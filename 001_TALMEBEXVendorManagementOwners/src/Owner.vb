Imports System.ComponentModel
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.VendorManagement.Owners.Interface
Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

''' <summary>
''' This form is used to add/edit owner and ACH information.
''' </summary>
<Microsoft.Practices.CompositeUI.SmartParts.SmartPart()> _
Public Class Owner
    Inherits BaseClass_Navigator_Form
    Implements IOwner

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' A form must have TopLevel False before it can be hosted as a child control.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.TopLevel = False
    End Sub


#End Region

#Region " Private Members "
    Private _presenter As OwnerPresenter
#End Region

#Region "Initialization"
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Binds values for BindingSource.
    ''' </summary>
    '--------------------------------------------------------------------------------
    Private Sub BindBindingSource()
        ' Under Mono a binding source drops a data member its data source (here a type) lacks, so
        ' the member is given again, while the source is empty, before it takes the owners.
        Me.bsView.DataMember = "cVendorOwnerList"
        Me.bsView.DataSource = _presenter.Data
    End Sub
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Binds initial Datasources and properties for components
    ''' </summary>
    '--------------------------------------------------------------------------------
    Public Overloads Sub BindData() Implements IOwner.BindData
        _enableValidate = False
        ' Under Mono a binding source fails on a list a save has pruned below its position, so the
        ' owners are let go of before anything reads them again.
        Me.bsView.DataSource = Nothing
        ' The code lists are bound before the binding source delivers records, so the
        ' SelectedValue bindings can match. BindNavigator and BindShowAllCheckBox both use bsView,
        ' so they must follow BindBindingSource.
        BindOwnershipTypeCodes()
        BindACHAccountType()
        BindBindingSource()
        BindNavigator()
        BindShowAllCheckBox()
    End Sub
    '--------------------------------------------------------------------------------
    ''' <summary>
    '''   Binds data to form and sets focus.
    ''' </summary>
    ''' <parameters> tritem ID to set as default master record.
    ''' </parameters>
    '--------------------------------------------------------------------------------
    Public Overloads Sub BindData(ByVal guid As Guid) Implements IOwner.BindData
        ' Positions on the requested owner only after the list is bound and filtered.
        BindData()
        ShowMasterRecord(guid)
    End Sub
    '--------------------------------------------------------------------------------
    ''' <summary>
    '''   Cleans up tasks before closing form.
    ''' </summary>
    '--------------------------------------------------------------------------------
    Private Sub PrepareToClose() Implements IOwner.PrepareToClose
        ' List change events are turned off before the reference is dropped. Setting this
        ' WithEvents field to Nothing also detaches the Handles methods, so closing fires no
        ' CurrentChanged or validation work.
        If Me.bsView IsNot Nothing Then
            Me.bsView.RaiseListChangedEvents = False
            Me.bsView = Nothing
        End If

    End Sub


    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Binds data properties of Navigator.
    ''' </summary>
    ''' <remarks>Should call the Navigator control</remarks>
    '--------------------------------------------------------------------------------
    Private Sub BindNavigator()

        ' Delete is not offered; owners are deactivated with the check box instead.
        NavigatorControl.NavigatorDeleteIsUsed = False

        Me.NavigatorControl.DisplayMember = "Name"
        Me.NavigatorControl.ValueMember = "ID"

        Me.NavigatorControl.BindingSource = Me.bsView

    End Sub
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Binds code data to control
    ''' </summary>
    '--------------------------------------------------------------------------------
    Private Sub BindOwnershipTypeCodes()
        Me.cboOwnershipType.ValueMember = "AssignedCd"
        Me.cboOwnershipType.DisplayMember = "LongDc"
        Me.cboOwnershipType.MyList = _presenter.GetAllOwnershipTypeCodes
        Me.cboOwnershipType.MyActiveList = _presenter.GetActiveOwnershipTypeCodes
    End Sub
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Binds code data to control
    ''' </summary>
    '--------------------------------------------------------------------------------
    Private Sub BindACHAccountType()
        Me.cboAccountType.ValueMember = "AssignedCd"
        Me.cboAccountType.DisplayMember = "LongDC"
        Me.cboAccountType.MyList = _presenter.GetAccountTypes
        Me.cboAccountType.MyActiveList = _presenter.GetActiveAccountTypes
    End Sub
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Sets Checkbox check value based on context.
    ''' </summary>
    ''' <remarks>
    '''     Note: must call SetViewCOntext before this.
    ''' </remarks>
    '--------------------------------------------------------------------------------
    Private Sub BindShowAllCheckBox()
        ' Show All starts from the context value. The filter is applied explicitly here because
        ' setting Checked only raises CheckedChanged when the value actually changes.
        Me.chkShowAll.Checked = _presenter.Context.ShowAll
        _presenter.ShowFilteredRecords(Me.bsView, Me.chkShowAll.Checked)
    End Sub
#End Region

#Region "Events"

    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Handles checkbox change event (sets value in BindingSource)
    ''' </summary>
    '--------------------------------------------------------------------------------
    Private Sub chkDeactivate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDeactivate.CheckedChanged
        ' Index 0 is the only binding on this box, the Deactivate binding added in
        ' PrepareControlBindings, so the box must not change state before that runs. WriteValue
        ' pushes the new value to the record at once instead of waiting for focus to leave.
        Dim b As Binding = chkDeactivate.DataBindings(0)
        b.WriteValue()

        ' A disabled box means MakeReadOnly(True) is in force, so the whole form stays read-only
        ' whatever the box shows.
        If chkDeactivate.Enabled Then
            MakeReadOnlyExceptDeactivate(chkDeactivate.Checked)
        End If

    End Sub
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Handles checkbox change event (filters bindingsource and sets value in context)
    ''' </summary>
    '--------------------------------------------------------------------------------
    Private Sub chkShowAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowAll.CheckedChanged
        ' The owner ID is captured before filtering because ShowFilteredRecords can move the
        ' current position, and that updates the context. If the old owner is still in the
        ' filtered list it is selected again. If it was filtered out, ShowMasterRecord finds no
        ' match and the position stays where the filter left it.
        Dim lCurrent As Guid = _presenter.Context.GetOwnerID()
        _presenter.ShowFilteredRecords(Me.bsView, Me.chkShowAll.Checked)
        If Not lCurrent.Equals(_presenter.Context.GetOwnerID) Then
            ShowMasterRecord(lCurrent)
        End If
    End Sub
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Give other classes access to the CurrentItem of BindingSource
    ''' </summary>
    '--------------------------------------------------------------------------------
    Public ReadOnly Property CurrentItem() As cVendorOwner Implements IOwner.CurrentItem
        Get
            ' Returns Nothing when the binding source has no current item.
            Return CType(bsView.Current, cVendorOwner)
        End Get
    End Property
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Return form
    ''' </summary>
    '--------------------------------------------------------------------------------
    Public Function GetForm() As System.Windows.Forms.Form Implements IOwner.GetForm
        Return Me
    End Function

    ''' <summary>
    ''' Clears the required markers on Name, Ownership Type and Business Phone while they are
    ''' read-only, and restores them when the fields become editable. These are the three labels the
    ''' designer marks as required.
    ''' </summary>
    Private Sub MakeReadOnlyExceptDeactivate(ByVal value As Boolean)
        Me.extbase.SetRequired(lblName, Not value)
        Me.txtName.ReadOnly = value
        Me.txtName.TabStop = Not value

        Me.txtVendorOwnerAliasName.ReadOnly = value
        Me.txtVendorOwnerAliasName.TabStop = Not value

        Me.extbase.SetRequired(lblOwnershipType, Not value)
        Me.cboOwnershipType.ReadOnly = value
        Me.cboOwnershipType.TabStop = Not value

        Me.extbase.SetRequired(Me.lblBusinessPhoneNumber, Not value)
        Me.txtBusinessPhoneNumber.ReadOnly = value
        Me.txtBusinessPhoneNumber.TabStop = Not value

        Me.txtBusPhoneExt.ReadOnly = value
        Me.txtBusPhoneExt.TabStop = Not value

        Me.txtBusinessFaxNumber.ReadOnly = value
        Me.txtBusinessFaxNumber.TabStop = Not value

        Me.txtEmailAddress.ReadOnly = value
        Me.txtEmailAddress.TabStop = Not value

        Me.txtTaxID.ReadOnly = value
        Me.txtTaxID.TabStop = Not value

        Me.txtBankName.ReadOnly = value
        Me.txtBankName.TabStop = Not value

        Me.txtAccountNumber.ReadOnly = value
        Me.txtAccountNumber.TabStop = Not value

        Me.txtRoutingNumber.ReadOnly = value
        Me.txtRoutingNumber.TabStop = Not value

        Me.cboAccountType.ReadOnly = value
        Me.cboAccountType.TabStop = Not value

        Me.txtComments.ReadOnly = value
        Me.txtComments.TabStop = Not value
    End Sub
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' This method is defined in Bizlayer IFORM and thus available to view/controllers
    ''' Sets all controls on form to Read Only
    ''' </summary>
    ''' <parameters>
    '''     Value = True ( controls are readonly)
    ''' </parameters>
    '--------------------------------------------------------------------------------
    Protected Overloads Overrides Sub MakeReadOnly(ByVal value As Boolean) Implements IOwner.MakeReadOnly
        ' With value True everything is read-only and the box is disabled. With value False a
        ' deactivated owner still gets read-only fields with only the box editable, and an active
        ' owner gets editable fields.
        chkDeactivate.Enabled = Not value
        If Not value Then value = chkDeactivate.Checked
        MakeReadOnlyExceptDeactivate(value)
    End Sub

    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Responds to AddingNew event of BindingSource
    ''' </summary>
    '--------------------------------------------------------------------------------
    Private Sub OnAddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsView.AddingNew
        ' The new record is validated at once, so navigation and Show All reflect its still-empty
        ' required fields.
        e.NewObject = _presenter.CreateEntity()
        ValidateData(CType(e.NewObject, cVendorOwner))
        txtName.Focus()
        ' Only when Show All is off is the new owner also added to the context's owner list.
        If Not _presenter.Context.ShowAll Then _presenter.Context.Data.cVendorOwnerList.Add(CType(e.NewObject, cVendorOwner))

    End Sub
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Responds to CurrentChanged event of BindingSource
    ''' </summary>
    '--------------------------------------------------------------------------------
    Private Sub OnCurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsView.CurrentChanged
        _presenter.SetViewContext()
        _presenter.ClearAllMessages()
    End Sub
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Note: this is overridden from base class called when Edit button clicked. Essentially, this communicates
    ''' with the user.
    ''' </summary>
    ''' <remarks>
    ''' SetFocus to the Name, make Name writable
    ''' </remarks>
    '--------------------------------------------------------------------------------
    Protected Overrides Sub OnEditItemClick()
        MyBase.OnEditItemClick()
        ' A deactivated owner has read-only fields, so focus goes to the only editable control.
        If (chkDeactivate.Checked) Then
            chkDeactivate.Focus()
        Else
            Me.txtName.Focus()
        End If
        ValidateData(CurrentItem)
    End Sub
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' This event occurs when BindingSource CurrentItem changes
    ''' </summary>
    ''' <remarks>
    ''' This event fires on the delete action, which is unexpected.
    ''' </remarks>
    '--------------------------------------------------------------------------------
    Private Sub OnListCurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsView.CurrentItemChanged
        ' ItemChanged validation runs only while _enableValidate is set. BindData clears it, so
        ' loading and filtering do not validate each record.
        If _enableValidate Then
            ValidateData(CurrentItem)
        End If
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The ACH group is hidden without the "ACH Data - VA" right. Its fields are still bound.
        grpAutomatedClearingHouse.Visible = _presenter.GetAccessForVM("ACH Data - VA").CanExecute
        'Prepare binding in the Control
        PrepareControlBindings()
        'Initialize presenter in view after including logic related view status initializing
        _presenter.OnViewReady()

        ' The form starts in browse mode, with everything read-only until Edit is clicked.
        MakeReadOnly(True)
        MyBase.OnLoad(e)
        NavigatorControl.cboNavigator.Size = New Size(290, 25)
    End Sub

    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Possibly should override this to call BindData next because it appears the BindingSource does not work automatically 
    ''' because of timing problems (see NNP docs on master detail binding with Singletons).
    ''' Possibly this problem won't exist when business object is BindingSource and not BindingSource
    ''' Ensures data is loaded when user clicks Next
    ''' </summary>
    '--------------------------------------------------------------------------------
    Protected Overrides Sub OnMoveNextItemClick()
        MyBase.OnMoveNextItemClick()
    End Sub
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Possibly should override this to call BindData next because it appears the BindingSource does not work automatically 
    ''' because of timing problems (see NNP docs on master detail binding with Singletons).
    ''' Possibly this problem won't exist when business object is BindingSource and not BindingSource
    ''' Ensures data is loaded when user clicks Next
    ''' </summary>
    '--------------------------------------------------------------------------------
    Protected Overrides Sub OnMovePreviousItemClick()
        MyBase.OnMovePreviousItemClick()
    End Sub
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Describes bindings between form and binder modules.
    ''' </summary>
    ''' <remarks>
    '''     ShowMode      -> form's State 
    ''' </remarks>
    '--------------------------------------------------------------------------------
    Private Sub PrepareControlBindings()
        Me.lblmodifiedDate.DataBindings.Add(New WicBinding("Text", Me.bsView, "LocalModifiedDate", True))
        Me.lblModifiedUser.DataBindings.Add(New WicBinding("Text", Me.bsView, "ModifiedUserName", True))
        Me.txtAccountNumber.DataBindings.Add(New WicBinding("Text", Me.bsView, "ACHAccountNumber", True))
        Me.txtRoutingNumber.DataBindings.Add(New WicBinding("Text", Me.bsView, "ACHRoutingNumber", True))
        Me.txtBankName.DataBindings.Add(New WicBinding("Text", Me.bsView, "ACHBankName", True))
        Me.cboAccountType.DataBindings.Add(New WicBinding("SelectedValue", Me.bsView, "ACHAcctTypeCd", True))
        Me.txtTaxID.DataBindings.Add(New WicBinding("Text", Me.bsView, "TaxID", True))
        ' Must stay directly after the TaxID Text binding, because OnOwnershipChanged reads the
        ' bindings by position (0 = Text, 1 = Enabled).
        Me.txtTaxID.DataBindings.Add(New WicBinding("Enabled", Me.bsView, "EnableTaxID", True))
        Me.txtEmailAddress.DataBindings.Add(New WicBinding("Text", Me.bsView, "EmailAddress", True))
        Me.txtVendorOwnerAliasName.DataBindings.Add(New WicBinding("Text", Me.bsView, "AliasName", True))
        Me.txtName.DataBindings.Add(New WicBinding("Text", Me.bsView, "Name", True))
        Me.txtBusPhoneExt.DataBindings.Add(New WicBinding("Text", Me.bsView, "BusPhoneExt", True))
        Me.txtComments.DataBindings.Add(New WicBinding("Text", Me.bsView, "Comment", True))
        Me.chkDeactivate.DataBindings.Add(New WicBinding("Checked", Me.bsView, "Deactivate", True))
        Me.cboOwnershipType.DataBindings.Add(New WicBinding("SelectedValue", Me.bsView, "OwnershipType", True))
        Me.txtBusinessPhoneNumber.DataBindings.Add(New WicBinding("Text", Me.bsView, "BusinessPhoneNumber", True))
        Me.txtBusinessFaxNumber.DataBindings.Add(New WicBinding("Text", Me.bsView, "BusinessFaxNumber", True))
    End Sub

    ''' <summary>
    ''' Presenter object is set through this property.
    ''' Actual value is created exclusively by the ObjectBuilder
    ''' </summary>
    <CreateNew()> Public WriteOnly Property Presenter() As OwnerPresenter
        Set(ByVal Value As OwnerPresenter)
            ' ObjectBuilder supplies the presenter, and the view hands itself back so the
            ' presenter can call it.
            _presenter = Value
            _presenter.View = Me
        End Set
    End Property

    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Sets the focus to the focus text box.
    ''' </summary>
    '--------------------------------------------------------------------------------
    Public Sub SetFocus() Implements IOwner.SetFocus
        Me.txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Overridden method
    ''' </summary>
    ''' <remarks>
    '''     Disable all actions for owner onto browse mode, if Acess doesn provide rights for Add/Edit/Delete
    ''' </remarks>
    Protected Overloads Overrides Sub SetSecurity()
        ' When no access entry exists for this view, add, edit and delete are all denied. The
        ' flags are set before the base call.
        Dim lUnitAccess As Infrastructure.Interface.IUnitAccess = _presenter.GetAccess(ViewName)
        If lUnitAccess IsNot Nothing Then
            _canAdd = lUnitAccess.CanAdd
            _canEdit = lUnitAccess.CanEdit
            _canDelete = lUnitAccess.CanDelete
        Else
            ' No rights assigned
            _canAdd = False
            _canEdit = False
            _canDelete = False
        End If
        MyBase.SetSecurity()

    End Sub
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' This method searches through the BindingSource for a given guid and sets it the bsviews current item 
    ''' </summary>
    ''' <parameters> guid/ID of the vendorowner to set as the current item.</parameters>
    '--------------------------------------------------------------------------------
    Public Sub ShowMasterRecord(ByVal guid As Guid) Implements IOwner.ShowMasterRecord
        ' A linear search by ID. When no owner matches, for example when it is hidden by the
        ' filter, the position is not changed.
        For i As Integer = 0 To Me.bsView.Count - 1
            If CType(bsView.Item(i), cVendorOwner).ID = guid Then
                bsView.Position = i
                Exit For
            End If
        Next
    End Sub
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' Validates data on the form.
    ''' </summary>
    '--------------------------------------------------------------------------------
    Private Function ValidateData(ByVal currentObject As cWICBusinessObject) As Boolean

        ' Navigation follows the presenter's overall error state, not just this result.
        Dim valid As Boolean = _presenter.Validate(_presenter.GetParentToValidate(currentObject, CurrentItem), currentObject)

        ' disable next btn if validation fails
        NavigatorControl.EnableNavigation = Not _presenter.HasValidationErrors()
        ' if validation fails disable also the MoveTabs except the controls having error on them
        If (valid = False) Then
            ' An invalid owner cannot be newly deactivated, but an owner already marked
            ' deactivated keeps the box enabled so it can still be unchecked.
            If chkDeactivate.Checked = False Then chkDeactivate.Enabled = False
        Else
            chkDeactivate.Enabled = True
        End If
        ' Show All is disabled while the record is invalid, because refiltering could move the
        ' current position off that record.
        chkShowAll.Enabled = valid
        Return valid
    End Function
    '--------------------------------------------------------------------------------
    ''' <summary>
    ''' This method will change Extenders to delete '-' , '(' and ') ' from the value of the Phone numbers  
    ''' </summary>
    ''' <remarks>
    ''' Method can cause an infinite loop if the value is changed at the press of the delete action. 
    ''' </remarks>
    '--------------------------------------------------------------------------------
    Private Sub PhoneNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                                                        Handles txtBusinessPhoneNumber.TextChanged, txtBusinessFaxNumber.TextChanged
        ' Skips the handler until the presenter has been injected, because CurrentItem and the
        ' record are not available before then, and while no record is current.
        If _presenter Is Nothing OrElse CurrentItem Is Nothing Then
            Exit Sub
        End If
        Select Case True
            Case sender Is txtBusinessPhoneNumber
                If txtBusinessPhoneNumber.Text.Equals(String.Empty) Then
                    CurrentItem.BusinessPhoneNumber = String.Empty
                ElseIf txtBusinessPhoneNumber.Text = "(   )    -" Then
                    CurrentItem.BusinessPhoneNumber = String.Empty
                End If
            Case sender Is txtBusinessFaxNumber
                If txtBusinessFaxNumber.Text.Equals(String.Empty) Then
                    CurrentItem.BusinessFaxNumber = String.Empty
                ElseIf txtBusinessFaxNumber.Text = "(   )    -" Then
                    CurrentItem.BusinessFaxNumber = String.Empty
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Refreshes both TaxID bindings when the ownership type changes. Index 0 is the Text binding
    ''' and index 1 is the Enabled binding, in the order PrepareControlBindings adds them.
    ''' Reordering those two lines changes what each index reads. The Count checks skip the refresh
    ''' until the bindings exist.
    ''' </summary>
    Private Sub OnOwnershipChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOwnershipType.SelectionChangeCommitted
        'refresh when ownership changes
        If txtTaxID.DataBindings.Count > 0 Then
            txtTaxID.DataBindings(0).ReadValue()
        End If
        If txtTaxID.DataBindings.Count > 1 Then
            txtTaxID.DataBindings(1).ReadValue()
        End If
    End Sub

#End Region

End Class
