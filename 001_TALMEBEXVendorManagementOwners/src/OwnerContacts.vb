Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Control
Imports System.ComponentModel

Public Class OwnerContacts
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_HeaderNavigator_Form
    Implements IOwnerContacts

#Region "Data Members"

    Private _presenter As OwnerContactsPresenter
    Private _currentAddressID As Guid = Guid.Empty
    Private _chkAllChanged As Boolean = False
#End Region

#Region "Constructor"

    Public Sub New()

        ' TopLevel is turned off so the form can be hosted inside another control.
        MyBase.TopLevel = False
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "Form Properties"

    Private ReadOnly Property AddressNavigator() As NavigatorUserControl
        Get
            Return baseNavigatorUserControl
        End Get
    End Property

#End Region

#Region "Form Methods"

    ''' <summary>
    ''' Populates the addresses on file check list box for the current company.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BindAddressesOnFile()

        ' With no current owner the list keeps its previous items.
        If (Not Me.CurrentOwner Is Nothing) Then
            With Me.chklstAddressTypesOnFile
                Dim cboList As CheckedListBox.ObjectCollection = .Items()
                cboList.Clear()
                For Each objCode As cCode In Me._presenter.GetActiveAddressTypeCodesForOwner()
                    ' Codes with an empty description are not listed.
                    If objCode.LongDc.Length > 0 Then
                        cboList.Add(objCode.LongDc)
                        For Each owneraddress As cOwnerAddress In Me.CurrentOwner.cOwnerAddressList
                            If (owneraddress.AddressTypeCd = objCode.AssignedCd) Then
                                ' Count - 1 is the item just added. It is checked if any address
                                ' of the owner has that type.
                                .SetItemChecked(cboList.Count - 1, True)
                            End If
                        Next
                    End If
                Next
                ' SelectionMode None keeps the list display-only.
                .SelectionMode = SelectionMode.None
            End With
        End If

    End Sub

    ''' <summary>
    ''' Bind the form to the business entity.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BindBindingSource()
        ' Under Mono a binding source drops a data member its data source (a type, or a source
        ' bound to one) lacks, so each member is given again, while the sources are empty, before
        ' they take the owners' records.
        Me.bsContact.DataMember = "cOwnerContactList"
        Me.bsAddress.DataMember = "cOwnerAddressList"
        Me.bsMaster.DataMember = "cVendorOwnerList"
        Me.bsMaster.DataSource = Me._presenter.Data
        Me.bsAddress.DataSource = Me.bsMaster
        Me.bsContact.DataSource = Me.bsMaster
    End Sub

    ''' <summary>
    ''' This procedure sets up the address type combo box,
    ''' for the owner address panel.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BindAddressTypeCodesForOwner()

        With Me.cboAddressType
            'Set the list value and valuemember
            .ValueMember = "AssignedCd"
            .DisplayMember = "LongDc"
            'Set the combo boxes list
            .MyList = Me._presenter.GetAllAddressTypeCodesForOwner
            .MyActiveList = Me._presenter.GetActiveAddressTypeCodesForOwner
        End With

    End Sub

    ''' <summary>
    ''' This procedure sets up the address type combo box,
    ''' for the owner contact panel.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BindAddressTypeCodesForContact()

        With Me.grdAddressTypeCd
            'Set the list value and valuemember
            .ValueMember = "AssignedCd"
            .DisplayMember = "LongDc"
            'Set the combo boxes list
            .DataSource = Me._presenter.GetAllAddressTypeCodesForContact
        End With

    End Sub

    ''' <summary>
    ''' Bind the grid to the grid source.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BindContactGrid()
        Me.grdContact.DataSource = Me.bsContact
    End Sub

    ''' <summary>
    ''' This procedure sets up the contact type combo box for
    ''' lookup to the contact grid.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BindContactTypeCodes()

        With Me.grdContactTypeCd
            'Set the list value and valuemember
            .ValueMember = "AssignedCd"
            .DisplayMember = "LongDc"
            'Set the combo boxes list
            .DataSource = Me._presenter.GetAllContactTypeCodes
        End With

    End Sub

    ''' <summary>
    ''' Set data bindings for the County Lookup list.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BindCountyLookup()

        ' Reset the collection
        With Me.cboCounty
            ' The old list is dropped before the new one is assigned. DataBindings.Item(0) is the
            ' SelectedValue binding added in PrepareControlBindings, so this must not run before
            ' that. ReadValue reselects the address's county in the new list.
            .DataSource = Nothing
            .Items.Clear()

            ' Set binding sources
            .ValueMember = "CountyName"
            .DisplayMember = "CountyName"
            .MyList = Me._presenter.GetCountyList
            .MyActiveList = Me._presenter.GetCountyList

            ' Load data
            .DataBindings.Item(0).ReadValue()
        End With

    End Sub

    ''' <summary>
    ''' Set data bindings for governance entities.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BindData() Implements IOwnerContacts.BindData

        ' Under Mono a binding source fails on a list a save has pruned below its position, so the
        ' contacts, addresses and owners are let go of before anything reads them again.
        Me.bsContact.DataSource = Nothing
        Me.bsAddress.DataSource = Nothing
        Me.bsMaster.DataSource = Nothing
        ' Lookup lists and the grid source are set before BindBindingSource, so the combo boxes
        ' and columns have their lists when the data arrives.
        Me.BindAddressTypeCodesForOwner()
        Me.BindAddressTypeCodesForContact()
        Me.BindContactGrid()
        Me.BindContactTypeCodes()
        Me.BindBindingSource()
        Me.BindOwnerNavigator()
        Me.BindAddressNavigator()
        Me.BindAddressesOnFile()
        Me.BindShowAllCheckBox()

    End Sub

    ''' <summary>
    ''' Set data bindings for governance entities.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BindData(ByVal chainId As Guid, ByVal addressId As Guid, ByVal contactId As Guid) Implements IOwnerContacts.BindData

        Me.BindData()

        ' The owner is positioned first because the address and contact lists are child lists of
        ' the current owner.
        Me.ShowMasterRecord(chainId)
        Me.ShowAddress(addressId)
        Me.ShowContact(contactId)


    End Sub

    Private Sub BindOwnerNavigator()

        With Me.OwnerNavigator
            .NavigatorDeleteIsUsed = False
            .NavigatorEditIsEnabled = False
            .NavigatorAddIsEnabled = False
            .DisplayMember = "Name"
            .ValueMember = "ID"
            .BindingSource = Me.bsMaster
        End With

    End Sub

    Private Sub BindAddressNavigator()

        With Me.AddressNavigator
            .NavigatorDeleteIsUsed = True
            .NavigatorEditIsUsed = True
            .NavigatorAddIsUsed = True

            .BindingSource = Me.bsAddress
            .DisplayMember = "DisplayName"
            .ValueMember = "ID"
            ' Adding an address needs at least one owner in the list.
            .NavigatorAddIsEnabled = Me.bsMaster.Count > 0
        End With

    End Sub
    
    Private Sub BindShowAllCheckBox()
        ' Setting Checked raises CheckedChanged only when the value differs, so the filter is also
        ' applied explicitly.
        chkShowAll.Checked = _presenter.Context.ShowAll
        _presenter.ShowFilteredRecords(bsMaster, chkShowAll.Checked)
    End Sub

    ''' <summary>
    ''' Set data bindings for state lookups
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BindStateLookup()

        ' Reset the collection
        With Me.cboState
            ' As with the county lookup, this needs the binding from PrepareControlBindings and
            ' reselects the stored state after the list is replaced.
            .DataSource = Nothing
            .Items.Clear()

            ' Set binding sources
            .ValueMember = "StateAbbreviation"
            .DisplayMember = "StateName"
            .MyList = Me._presenter.GetStateList
            .MyActiveList = Me._presenter.GetStateList

            ' Load data
            .DataBindings.Item(0).ReadValue()
        End With

    End Sub

    ''' <summary>
    ''' Write Only
    ''' </summary>
    ''' <value>True or False</value>
    ''' <remarks></remarks>
    Private WriteOnly Property CanNavigate() As Object
        Set(ByVal Value As Object)
            ' The value is cast to Boolean, and both navigators are switched together.
            Me.OwnerNavigator.EnableNavigation = CType(Value, Boolean)
            Me.AddressNavigator.EnableNavigation = CType(Value, Boolean)
        End Set
    End Property

    Private ReadOnly Property OwnerNavigator() As NavigatorUserControl
        Get
            Return Me.bngPrimary
        End Get
    End Property

    ''' <summary>
    ''' Read Only
    ''' </summary>
    ''' <value>cOwnerAddress</value>
    ''' <remarks></remarks>
    Public ReadOnly Property CurrentAddress() As cOwnerAddress Implements IOwnerContacts.CurrentAddress
        Get
            Return DirectCast(Me.bsAddress.Current, cOwnerAddress)
        End Get
    End Property

    ''' <summary>
    '''  Read Only
    ''' </summary>
    ''' <value>cVendorOwner</value>
    ''' <remarks></remarks>
    Public ReadOnly Property CurrentOwner() As cVendorOwner Implements IOwnerContacts.CurrentOwner
        Get

            Return DirectCast(Me.bsMaster.Current, cVendorOwner)

        End Get
    End Property

    ''' <summary>
    '''  Read Only
    ''' </summary>
    ''' <value>cOwnerContact</value>
    ''' <remarks></remarks>
    Public ReadOnly Property CurrentContact() As cOwnerContact Implements IOwnerContacts.CurrentContact
        Get
            Return DirectCast(Me.bsContact.Current, cOwnerContact)
        End Get
    End Property

    ''' <summary>
    ''' Gets this form So that the splash screen can set it Is not top level.
    ''' </summary>
    ''' <returns>Form</returns>
    Public Function GetForm() As System.Windows.Forms.Form Implements IOwnerContacts.GetForm
        Return Me
    End Function

    Private ReadOnly Property IsAddressReadonly() As Boolean
        Get
            ' cboAddressType.ReadOnly is the one flag for whether the address panel is in edit
            ' mode. MakeReadOnly sets it together with every other address control.
            Return Me.cboAddressType.ReadOnly
        End Get
    End Property

    ''' <summary>
    ''' This procedure set controls to read-only
    ''' based on the boolean value pass to it.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub MakeReadOnly(ByVal value As Boolean) Implements IOwnerContacts.MakeReadOnly

        ' Address type
        Me.extBase.SetRequired(Me.lblAddressType, Not value)
        ' Required marks are shown only while the panel is editable.
        Me.cboAddressType.ReadOnly = value
        Me.cboAddressType.TabStop = Not value

        ' Address line 1
        Me.extBase.SetRequired(Me.lblAddressLine1, Not value)
        Me.txtAddressLine1.ReadOnly = value
        Me.txtAddressLine1.TabStop = Not value

        ' Address line 2
        Me.txtAddressLine2.ReadOnly = value
        Me.txtAddressLine2.TabStop = Not value

        ' Location
        Me.txtLocation.ReadOnly = value
        Me.txtLocation.TabStop = Not value

        ' Suite
        Me.txtSuite.ReadOnly = value
        Me.txtSuite.TabStop = Not value

        ' P.O. Box
        Me.extBase.SetRequired(Me.lblPOBox, Not value)
        Me.txtPOBox.ReadOnly = value
        Me.txtPOBox.TabStop = Not value

        'City
        Me.extBase.SetRequired(Me.lblCity, Not value)
        Me.txtCity.ReadOnly = value
        Me.txtCity.TabStop = Not value

        'State
        Me.extBase.SetRequired(Me.lblState, Not value)
        Me.cboState.ReadOnly = value
        Me.cboState.TabStop = Not value

        ' Zip Code
        Me.extBase.SetRequired(Me.lblZipCode, Not value)
        Me.txtZipCode.ReadOnly = value
        Me.txtZipCode.TabStop = Not value

        ' Zip Plus4
        Me.txtZipPlus4.ReadOnly = value
        Me.txtZipPlus4.TabStop = Not value


        ' County
        Me.extBase.SetRequired(Me.lblCounty, Not value)
        Me.cboCounty.ReadOnly = value
        Me.cboCounty.TabStop = Not value

        ' Set grid to read only.
        Me.grdContact.ReadOnly = value

        If Not value Then
            SetPoBoxReadonlyValue()
        End If

    End Sub

    ''' <summary>
    ''' This procedure disables the grid buttons not related to navigator, edit and save buttons.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DisableGridButtonsOnly() Implements IOwnerContacts.DisableGridButtonsOnly
        Me.btnAddRow.Enabled = False
        Me.btnRemoveRow.Enabled = False
    End Sub

#End Region

#Region "Form Events"

    Private Sub OnAddContactClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddRow.Click
        ' A new contact row is refused while the current one is invalid.
        If ValidateData(Me.CurrentContact) Then
            ' After AddNew the grid's current row is the new contact, and the current cell moves
            ' to its first column, First Name.
            Me.bsContact.AddNew()

            ' Set the current cell to the first row added
            Me.grdContact.CurrentCell = Me.grdContact.Item(0, Me.grdContact.CurrentRow.Index)

            Me.grdContact.BeginEdit(False)
            Me.grdContact.EndEdit()
        End If

    End Sub
    ''' <summary>
    ''' Event handler for the adding new event for Addresses.  Assigns the new instance 
    ''' of the address to the event arguments.  Next, validates the data and finally sets 
    ''' the focus to the address type combobox.  
    ''' </summary>
    ''' <param name="sender">Default source object reference.</param>
    ''' <param name="e">Event arguments that contains information for the event.</param>
    Private Sub OnAddressListAddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsAddress.AddingNew
        e.NewObject = Me._presenter.CreateAddress()
        ' A new address is validated at once so its missing required fields are flagged before the
        ' user types.
        Me.ValidateData(DirectCast(e.NewObject, cOwnerAddress))
        Me.cboAddressType.Focus()
    End Sub
    Private Sub OnAddressListCurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsAddress.CurrentChanged

        ' The ZIP lists are refilled first because the county and state lookups below read them
        ' from the presenter.
        Me._presenter.FillZipCodeLists()
        Me.BindCountyLookup()
        Me.BindStateLookup()

        If Me.CurrentAddress Is Nothing Then
            Me._currentAddressID = Guid.Empty
            Me.AddressNavigator.NavigatorEditIsEnabled = False
            Me.AddressNavigator.NavigatorDeleteIsEnabled = False
        Else
            ' An address with an empty ID leaves the remembered ID and the navigator buttons as
            ' they were.
            If Not (Me.CurrentAddress.ID.Equals(Guid.Empty)) Then
                Me._currentAddressID = Me.CurrentAddress.ID
                Me.AddressNavigator.NavigatorDeleteIsEnabled = True
                ' Edit is offered only while the panel is read-only, that is, not already being
                ' edited.
                Me.AddressNavigator.NavigatorEditIsEnabled = Me.IsAddressReadonly
            End If
        End If

    End Sub

    Private Sub OnAddressListItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsAddress.CurrentItemChanged

        If _enableValidate Then
            ValidateData(Me.CurrentAddress)
        End If

    End Sub

    Private Sub OnAddressTypeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboAddressType.SelectedValueChanged
        SetPoBoxReadonlyValue()
    End Sub


    Private Sub OnOwnerCurrentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bsMaster.CurrentChanged
        ' Under Mono a child list shorter than its position fails, so the address and contact
        ' lists start at their first record before they follow the owner.
        Me.bsAddress.Position = 0
        Me.bsContact.Position = 0
        Me._presenter.SetViewContext()
        BindAddressesOnFile()
        If Me.CurrentOwner IsNot Nothing Then
            PrepareChildAddresses()
            PrepareChildContacts()
        End If
        If _enableValidate AndAlso Me._presenter IsNot Nothing AndAlso _
            Me.OwnerNavigator.BindingSource IsNot Nothing Then
            ' The Show All handler sets this flag. A current change caused by refiltering does not
            ' reset the navigators or return the panel to read-only, and the flag is consumed
            ' here.
            If _chkAllChanged Then
                _chkAllChanged = False
            Else
                ' On a real owner change both navigators are reset and the panel returns to
                ' read-only.
                OwnerNavigator.ResetCurrent()
                Me.AddressNavigator.ResetCurrent()
                Me.MakeReadOnly(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Event handler for the adding new event for Contacts.  Assigns the new instance 
    ''' of the contact to the event arguments.
    ''' </summary>
    ''' <param name="sender">Default source object reference.</param>
    ''' <param name="e">Event arguments that contains information for the event.</param>
    Private Sub OnContactListAddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsContact.AddingNew

        e.NewObject = Me._presenter.CreateContact

    End Sub

    Private Sub OnContactListCurrentItemChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsContact.ListChanged


        ' ListChanged also fires for adds, removes and resets. Only edits to an existing item
        ' trigger validation.
        If _enableValidate AndAlso e.ListChangedType = ComponentModel.ListChangedType.ItemChanged Then
            Me.ValidateData(Me.CurrentContact)
        End If

    End Sub

    Private Sub OnContactListShowControl(ByVal sender As Object, _
                                            ByVal e As Windows.Forms.DataGridViewEditingControlShowingEventArgs) _
                                        Handles grdContact.EditingControlShowing

        'Validate the current contact each time the user switches between control types.
        ValidateData(Me.CurrentContact)

        ' Determine whether combobox is shown in contact type code
        If Me.grdContact.CurrentCell.ColumnIndex = Me.grdContactTypeCd.Index Then
            Me._presenter.OnShowGridCboColumn(e.Control, Me._presenter.GetActiveContactTypeCodes)
        ElseIf Me.grdContact.CurrentCell.ColumnIndex = Me.grdAddressTypeCd.Index Then
            Me._presenter.OnShowGridCboColumn(e.Control, Me._presenter.GetActiveAddressTypeCodesForContact)
        End If

    End Sub

    Private Sub grdContact_CellEndEdit(ByVal sender As Object, _
                                       ByVal e As DataGridViewCellEventArgs) _
                        Handles grdContact.CellEndEdit

        'Determine whether the phone column was edited and left empty
        If Me.grdContact.CurrentCell.ColumnIndex = Me.grdBusinessPhoneNumber.Index Then
            ' A blank cell counts as empty.
            If Me.grdContact.CurrentCell.Value.Equals(String.Empty) Then
                Me.CurrentContact.BusinessPhoneNumber = String.Empty
            ElseIf Me.grdContact.CurrentCell.Value = "(   )    -" Then
                Me.CurrentContact.BusinessPhoneNumber = String.Empty
            End If
        End If

        'Determine whether the fax column was edited and left empty
        If Me.grdContact.CurrentCell.ColumnIndex = Me.grdBusinessFaxNumber.Index Then
            If Me.grdContact.CurrentCell.Value.Equals(String.Empty) Then
                Me.CurrentContact.BusinessFaxNumber = String.Empty
            ElseIf Me.grdContact.CurrentCell.Value = "(   )    -" Then
                Me.CurrentContact.BusinessFaxNumber = String.Empty
            End If
        End If

        ' Under Mono a drop-down cell keeps the text it showed instead of the code behind it.
        Dim comboColumn As DataGridViewComboBoxColumn = TryCast(Me.grdContact.Columns(e.ColumnIndex), DataGridViewComboBoxColumn)
        If comboColumn IsNot Nothing Then
            Dim code As cCode = CType(comboColumn.DataSource, ClientList(Of cCode)).FindFirstInTheList("LongDc", Me.grdContact.CurrentCell.Value)
            If code IsNot Nothing Then Me.grdContact.CurrentCell.Value = code.AssignedCd
        End If
    End Sub

    Protected Overrides Function DeleteItem() As Boolean
        Dim confirmationOK As Boolean = False
        Dim isOK As Boolean = True

        If Me.grdContact.RowValid Then
            If CurrentAddress.isNew() Then
                If String.IsNullOrEmpty(CurrentAddress.AddressTypeCd) Then
                    ' Do nothing - allow address with no type code to be deleted
                Else
                    ' For a new address the type entered so far is checked. An address with no
                    ' type yet has no contacts tied to it and may be deleted.
                    isOK = Not Me.CurrentOwner.HasContactOfAddressTypeCd(CurrentAddress.AddressTypeCd.Trim())
                End If
            Else
                ' A saved address is checked by the type it was loaded with, so changing the type
                ' before deleting still hits the contact check.
                isOK = Not Me.CurrentOwner.HasContactOfAddressTypeCd(Me.CurrentAddress.OriginalAddressTypeCd.Trim())
            End If

            If isOK Then
                confirmationOK = Me._presenter.GetDeleteConfirmation("Owner Address")
                If confirmationOK Then
                    If Not Me.CurrentAddress Is Nothing Then
                        ' Only saved addresses go into the deleted list. A new one is just dropped
                        ' from the binding source.
                        If Not Me.CurrentAddress.isNew Then
                            Me.CurrentOwner.cOwnerAddressDeletedList.Add(Me.CurrentAddress)
                        End If
                        ' After removal, messages are cleared, the contact is checked again and
                        ' the on-file list is rebuilt without the removed address.
                        Me.bsAddress.RemoveCurrent()
                        Me._presenter.ClearAllMessages()
                        ValidateData(Me.CurrentContact)
                        BindAddressesOnFile()
                    End If
                End If
            Else
                MessageBox.Show("May not delete Owner Address while contacts are related to it by the Address Type.", "Owner Address Delete", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            MessageBox.Show("May not delete Owner Address while current contact is invalid.", "Owner Address Delete", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' This is True only when deletion was allowed and confirmed. An invalid contact row leaves
        ' isOK True but confirmationOK False, so the result is still False.
        Return isOK And confirmationOK

    End Function

    Protected Overrides Sub OnEditItemClick()

        ' Base handling runs first, then the address being edited gets focus and is validated.
        MyBase.OnEditItemClick()
        Me.cboAddressType.Focus()
        ValidateData(Me.CurrentAddress)

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' Control bindings come before OnViewReady because the lookup rebinds on address change
        ' read DataBindings.Item(0) of the county and state boxes.
        Me.PrepareControlBindings()
        Me._presenter.OnViewReady()

        'Set all controls to read only.
        Me.MakeReadOnly(True)

        MyBase.OnLoad(e)

        Me.grdContact.AddRowButton = Me.btnAddRow
        Me.grdContact.RemoveRowButton = Me.btnRemoveRow
        Me.grdContact.SetGridStyle()
        ' The combo columns draw as plain text and show a drop-down only while a cell is being
        ' edited.
        Me.grdContactTypeCd.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
        Me.grdAddressTypeCd.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing


    End Sub

    Private Sub OnRemoveContactButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveRow.Click

        If Me.CurrentOwner.cOwnerContactList.Count > 0 Then
            If Me._presenter.GetDeleteConfirmation("Owner Contact") Then
                ' The contact is queued for deletion before Remove, because after Remove
                ' CurrentContact refers to a different row.
                Me.CurrentOwner.cOwnerContactDeletedList.Add(Me.CurrentContact)
                Me.bsContact.Remove(Me.CurrentContact)
                ' The removed row may have been the invalid one, so the grid flag is reset before
                ' the next current contact is checked.
                Me.grdContact.RowValid = True
                ValidateData(Me.CurrentContact)
            End If
        End If

    End Sub

    Private Sub OnShowAllCheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
                                  Handles chkShowAll.CheckedChanged
        ' The owner ID is read before filtering so the previous owner can be reselected if
        ' filtering moves the context to another owner.
        Dim id As Guid = _presenter.Context.GetOwnerID

        ' Supresses the value of the current owner from the presenter to prevent a change of current in base view.
        ' If the value in the owner dropdown does not change, reset it to its original value
        _chkAllChanged = True
        _presenter.ShowFilteredRecords(bsMaster, chkShowAll.Checked)

        ' ShowMasterRecord leaves the position unchanged if the previous owner is not in the
        ' filtered list.
        If Not id.Equals(_presenter.Context.GetOwnerID) Then
            ShowMasterRecord(id)
        End If
    End Sub

    Private Sub OnZipCodeValidated(ByVal sender As Object, ByVal e As EventArgs) Handles txtZipCode.Validated

        ' The presenter updates the address from the ZIP code. The lookups are then rebuilt, and
        ' ResetBindings pushes the new entity values back into the controls before validating.
        Me._presenter.OnZipCodeChange(Me.CurrentAddress)
        Me.BindCountyLookup()
        Me.BindStateLookup()
        Me.bsAddress.ResetBindings(False)
        Me.ValidateData(Me.CurrentAddress)

    End Sub

    ''' <summary>
    ''' Set the default parent and address type code list on the new addresses.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrepareChildAddresses()

        ' This assumes a current owner. Existing code lists and parents are kept, and only missing
        ' ones are filled.
        For Each address As cOwnerAddress In Me.CurrentOwner.cOwnerAddressList
            If address.AddressCodeList Is Nothing Then
                address.AddressCodeList = Me._presenter.GetAllAddressTypeCodesForOwner
            End If
            If address.Parent Is Nothing Then
                address.Parent = Me.CurrentOwner
            End If
        Next

    End Sub

    ''' <summary>
    ''' Set the default parent on the new contacts.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrepareChildContacts()

        ' This assumes a current owner. Only contacts without a parent are given one.
        For Each contact As cOwnerContact In Me.CurrentOwner.cOwnerContactList
            If contact.Parent Is Nothing Then
                contact.Parent = Me.CurrentOwner
            End If
        Next

    End Sub

    ''' <summary>
    ''' Bind the address controls to the address binding source.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrepareControlBindings()
        Me.txtAddressLine1.DataBindings.Add(New WicBinding("Text", Me.bsAddress, "StreetAddrLine1", True))
        Me.txtAddressLine2.DataBindings.Add(New WicBinding("Text", Me.bsAddress, "StreetAddrLine2", True))
        Me.txtLocation.DataBindings.Add(New WicBinding("Text", Me.bsAddress, "Location", True))
        Me.txtSuite.DataBindings.Add(New WicBinding("Text", Me.bsAddress, "Suite", True))
        Me.txtCity.DataBindings.Add(New WicBinding("Text", Me.bsAddress, "City", True))
        Me.txtPOBox.DataBindings.Add(New WicBinding("Text", Me.bsAddress, "POBox", True))
        Me.txtZipCode.DataBindings.Add(New WicBinding("Text", Me.bsAddress, "ZipCode", True))
        Me.txtZipPlus4.DataBindings.Add(New WicBinding("Text", Me.bsAddress, "ZipPlus4", True))
        Me.cboState.DataBindings.Add(New WicBinding("SelectedValue", Me.bsAddress, "State", True))
        Me.cboCounty.DataBindings.Add(New WicBinding("SelectedValue", Me.bsAddress, "CountyNm", True))
        Me.cboAddressType.DataBindings.Add(New WicBinding("SelectedValue", Me.bsAddress, "AddressTypeCd", True))
    End Sub


#End Region

#Region "Presenter"

    ''' <summary>
    ''' Injects the Presenter constructor.
    ''' </summary>
    ''' <remarks></remarks>
    <Microsoft.Practices.ObjectBuilder.CreateNew()> _
    Public WriteOnly Property Presenter() As OwnerContactsPresenter
        Set(ByVal value As OwnerContactsPresenter)
            Me._presenter = value
            ' The presenter gets its back-reference to this view as soon as it is injected.
            Me._presenter.View = Me
        End Set
    End Property

    Public Sub SetFocus() Implements IOwnerContacts.SetFocus
        Me.txtFocus.Focus()
    End Sub

    Private Sub SetPoBoxReadonlyValue()
        ' AddressTypeCd is trimmed before comparing, so a padded "P" code still matches.
        If Not CurrentAddress Is Nothing AndAlso _
            Not CurrentAddress.AddressTypeCd Is Nothing _
            AndAlso CurrentAddress.AddressTypeCd.Trim() = "P" Then

            Me.extBase.SetRequired(Me.lblPOBox, False)
            Me.extBase.SetRequired(Me.lblAddressLine1, True)

            Me.txtPOBox.ReadOnly = True
            Me.txtPOBox.TabStop = False
            CurrentAddress.POBox = String.Empty
            Me.txtPOBox.Text = String.Empty
        Else
            ' For any other type the P.O. Box follows the edit state of the panel, read through
            ' cboAddressType.ReadOnly.
            Me.extBase.SetRequired(Me.lblPOBox, Not Me.IsAddressReadonly)
            Me.txtPOBox.ReadOnly = Me.IsAddressReadonly
            Me.txtPOBox.TabStop = Not Me.IsAddressReadonly
        End If
    End Sub

    Protected Overloads Overrides Sub SetSecurity()

        ' Get access to view
        Dim access As IUnitAccess = Me._presenter.GetAccess(Me.ViewName)
        If Not access Is Nothing Then
            _canAdd = access.CanAdd
            _canEdit = access.CanEdit
            _canDelete = access.CanDelete

        Else
            ' With no access record for this view, add, edit and delete are all denied.
            _canAdd = False
            _canEdit = False
            _canDelete = False
        End If

        MyBase.SetSecurity()

        Me.grdContact.SetSecurity(_canAdd, _canEdit, _canDelete)

        ' Add address if the add and the owner is enabled
        If Me.bsMaster Is Nothing Then
            Me.AddressNavigator.NavigatorAddIsEnabled = False
        Else
            ' Adding an address needs at least one owner in the list.
            Me.AddressNavigator.NavigatorAddIsEnabled = (Me.bsMaster.Count > 0)
        End If


    End Sub

    Private Sub ShowAddress(ByVal addressId As Guid)
        Dim id As Guid = System.Guid.Empty
        Dim index As Integer

        ' Same rule as ShowMasterRecord: an empty ID or no match leaves the position unchanged.
        If Not id.Equals(addressId) Then
            For index = 0 To bsAddress.Count - 1
                If (CType(bsAddress.Item(index), cOwnerAddress).ID = addressId) Then
                    bsAddress.Position = index
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub ShowContact(ByVal contactId As Guid)
        Dim id As Guid = System.Guid.Empty
        Dim index As Integer

        ' Same rule as ShowMasterRecord: an empty ID or no match leaves the position unchanged.
        If Not id.Equals(contactId) Then
            For index = 0 To bsContact.Count - 1
                If (CType(bsContact.Item(index), cOwnerContact).ID = contactId) Then
                    bsContact.Position = index
                    Exit For
                End If
            Next
        End If
    End Sub

    Public Sub ShowMasterRecord(ByVal guid As Guid) Implements IOwnerContacts.ShowMasterRecord
        Dim id As Guid = System.Guid.Empty
        Dim index As Integer

        ' Guid.Empty means no selection. The first match wins, and with no match the position is
        ' left as it was.
        If Not id.Equals(guid) Then
            For index = 0 To bsMaster.Count - 1
                If (CType(bsMaster.Item(index), cVendorOwner).ID = guid) Then
                    bsMaster.Position = index
                    Exit For
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Returns true or False depending on the model being valid.
    ''' </summary>
    ''' <param name="currentObject"></param>
    ''' <returns>True or False</returns>
    ''' <remarks></remarks>
    Private Function ValidateData(ByVal currentObject As cWICBusinessObject) As Boolean

        ' Get the current contact
        Dim contactToValidate As cOwnerContact
        contactToValidate = CType(Me._presenter.GetChildToValidate(Of cOwnerContact)(currentObject, Me.grdContact), cOwnerContact)

        ' The presenter validates the parent address and the contact together. Both navigators
        ' stay disabled while any validation errors remain.
        Dim flag As Boolean = Me._presenter.Validate(Me._presenter.GetParentToValidate(Of cOwnerAddress)(currentObject, Me.CurrentAddress), contactToValidate, currentObject)

        'Set row valid to true if the current contact == current object which is passed in.
        If currentObject Is Me.CurrentContact Then
            ' The grid's row flag is updated only when the object validated is the current contact
            ' itself.
            Me.grdContact.RowValid = flag
        End If

        ' Clear Error Provider if capture errors are okay.
        Me.CanNavigate = Not Me._presenter.HasValidationErrors()
        Return flag

    End Function

    Private Sub AddrLine1_POBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPOBox.Validated, txtAddressLine1.Validated
        SetPoBoxReadonlyValue()
    End Sub

    Public Sub PrepareToSave() Implements IOwnerContacts.PrepareToSave
        ' This detaches the grid from bsContact. BindContactGrid, called from BindData, reattaches
        ' it.
        Me.grdContact.DataSource = Nothing

    End Sub

    Private Sub PrepareToClose() Implements IOwnerContacts.PrepareToClose
        If Me.bsContact IsNot Nothing Then
            ' Events are turned off before each source is dropped. Assigning Nothing to a
            ' WithEvents field also unhooks its Handles handlers.
            Me.bsContact.RaiseListChangedEvents = False
            Me.bsContact = Nothing
        End If
        If Me.bsAddress IsNot Nothing Then
            Me.bsAddress.RaiseListChangedEvents = False
            Me.bsAddress = Nothing
        End If
        If Me.bsMaster IsNot Nothing Then
            Me.bsMaster.RaiseListChangedEvents = False
            Me.bsMaster = Nothing
        End If
    End Sub
#End Region

End Class
