' Edits one vendor's record, its addresses and its contact grid as the view half of a pair with
' DemographicsPresenter, which supplies the data set, lookup lists, access rights and validation
' results. Three BindingSources carry the data: bsVendor sits on the presenter's data at member
' cVendorList, and bsVendorAddress and bsVendorContactList hang off bsVendor by member, so they
' follow the current vendor. PrepareControls must add the control bindings before the lookup
' helpers run, because BindStateLookup and BindCountyLookup reread binding index 0 of their
' combos. Edits raise ListChanged or Validated events that call ValidateData, and the presenter's
' error flags then lock or free the address navigator and the add-row button. An address's use
' code decides whether its fields are typed here or filled read-only from the owner's or the
' chain's address.
Imports System.Windows.Forms
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports System.ComponentModel
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.ZipCodeLookUpController.Interface.BusinessEntities
Imports Microsoft.Practices.ObjectBuilder

''' <summary>
''' The flags _canAdd, _canEdit and _canDelete, filled by SetSecurity, and extBase, which marks
''' labels as required, are used throughout but not declared here.
''' </summary>
Public Class Demographics
  Inherits BaseClass_Form
  Implements IDemographics


#Region "Private Class Attributes"
  ''' <summary>
  ''' Set only through Presenter. Several handlers return early while it is Nothing, because binding
  ''' events can fire before the setter has run.
  ''' </summary>
  Private _presenter As DemographicsPresenter
  Private _vendorOwner As ClientList(Of cVendorOwnerReadOnly)
  ''' <summary>
  ''' Tracks the last value passed to MakeControlReadOnly and starts True. ClearVendorAddress, the
  ''' zip code handlers and CurrentItemChanged act only when it is False.
  ''' </summary>
  Private _readOnly As Boolean = True
  ''' <summary>
  ''' Held False while PrepareDataSource rewires the binding sources, so EditingControlShowing does
  ''' not validate against a half-built source.
  ''' </summary>
  Private _dataBind As Boolean = False
  ''' <summary>
  ''' Backs CurrentItemID. BindAftersave hands it to presenter.MakeCurrent to select that address
  ''' again once the data source has been reset.
  ''' </summary>
  Private _addressID As Guid
  ''' <summary>
  ''' True only for the length of OnLoad. cboLocalAgency_SelectedIndexChanged checks it so that the
  ''' first binding pass does not replace an existing vendor's coordinator name.
  ''' </summary>
  Private _isloading As Boolean = False
  ''' <summary>
  ''' Set by txtZipCode_TextChanged and cleared by txtZipCode_Validated, so the zip lookup runs only
  ''' after the text has really changed in edit mode, and at most once per change.
  ''' </summary>
  Private _enableValidateZipCode As Boolean = False
  ''' <summary>
  ''' Remembers the editing combo's item from before its DataSource is swapped, so
  ''' EditingControlShowing can reselect that item in the new list.
  ''' </summary>
  Private _curValueContactType As cCode
  Private _curValueAddressType As cCode
#End Region
#Region "Class Properties"


  ''' <summary>
  ''' Returns the base form's ViewName so the same value satisfies IDemographics.
  ''' </summary>
  Public Shadows ReadOnly Property ViewName As String Implements IDemographics.ViewName
    Get
      Return MyBase.ViewName
    End Get
  End Property

#Region "Presenter"
  ''' <summary>
  ''' ObjectBuilder's CreateNew asks the builder to create a new presenter and inject it here.
  ''' </summary>
  <CreateNew()>
  Public WriteOnly Property Presenter() As DemographicsPresenter
    Set(ByVal value As DemographicsPresenter)
      _presenter = value
      ' Links the presenter back to this view, so each side can call the other from here on.
      _presenter.View = Me
    End Set
  End Property

#End Region

#End Region
  Sub New()

    ' This call is required by the designer.

    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    grdContactInformation.AddRowButton = btnAddRow
    ' The grid is given both buttons. SetSecurity and ValidateData then set their Enabled state.
    grdContactInformation.RemoveRowButton = btnRemoveRow
    ' These three boxes start hidden. OnLoad and OnShown decide whether they appear, based on what
    ' the presenter reports.
    chkFarmer.Visible = False
    chkRemoteIssuer.Visible = False
    chkParticipatesFMNP.Visible = False

    ' A form with TopLevel False can be placed inside another container as a child control.
    Me.TopLevel = False

  End Sub

#Region "Overrides methods"
  Protected Overrides Sub OnLoad(e As EventArgs)
    ' OnViewReady runs before the base load, so the presenter has prepared the view before
    ' base-class loading starts. _isloading stays True until the end.
    _isloading = True
    _presenter.OnViewReady()
    MyBase.OnLoad(e)

    ' Shown when IsOnlineEBT has no value or is False, and hidden only when it is True. For
    ' example, Nothing makes it visible and True hides it.
    chkRemoteIssuer.Visible = Not _presenter.IsOnlineEBT.HasValue OrElse Not _presenter.IsOnlineEBT.Value

    ' Runs the first validation with no address, so the presenter's error flags hold a value
    ' before the user edits anything.
    _presenter.Validate(CurrentVendor, Nothing)
    grdContactInformation.SetGridStyle()
    _isloading = False
  End Sub
  Protected Overrides Sub OnShown(e As EventArgs)




    ' From here on, the code uses _canEdit and _canAdd as SetSecurity last set them.
    MyBase.OnShown(e)

    ' Outside an EBT state the remote issuer box keeps whatever Enabled state it already has.
    If _presenter.IsEBTState Then
      If _canEdit Or _canAdd Then
        chkRemoteIssuer.Enabled = True
      Else
        chkRemoteIssuer.Enabled = False
      End If
    End If
    Dim farmerVal As String = _presenter.UseFarmersMarket
    ' Matches after trimming and lowercasing, so " Yes " counts and "no" does not. A null or empty
    ' value leaves both boxes hidden.
    If Not String.IsNullOrEmpty(farmerVal) AndAlso farmerVal.Trim.ToLower = "yes" Then
      chkFarmer.Visible = True
      ' Inside this branch the test above already passed, so this always makes the FMNP box
      ' visible.
      chkParticipatesFMNP.Visible = farmerVal.Trim.ToLower = "yes"
      If _canEdit Or _canAdd Then

        chkFarmer.Enabled = True
        If chkParticipatesFMNP.Visible Then
          chkParticipatesFMNP.Enabled = True
        End If
      Else
        chkFarmer.Enabled = False
        If chkParticipatesFMNP.Visible Then
          chkParticipatesFMNP.Enabled = False
        End If
      End If
    End If


    ' When adding, any non-empty farmer value, even "no", shows chkFarmer. The FMNP box appears
    ' only for "yes" and is enabled only while chkFarmer is checked.
    If _canAdd Then
      txtVendorID.Focus()
      If Not String.IsNullOrEmpty(farmerVal) Then
        chkFarmer.Visible = True
        chkParticipatesFMNP.Visible = farmerVal.Trim.ToLower = "yes"
        chkParticipatesFMNP.Enabled = chkFarmer.Checked
      End If

    Else
      AddressNavigator.Focus()
    End If
    ' Only a vendor that has not yet been saved can have its ID typed in.
    txtVendorID.ReadOnly = Not CurrentVendor.isNew
  End Sub
  Protected Overrides Sub SetSecurity()
    ' Rights are looked up per view name and per the current vendor's local agency. A Nothing
    ' result removes all three rights.
    Dim myAccess As IUnitAccess = _presenter.GetAccess(MyBase.ViewName, CurrentVendor.LA_ID)
    If myAccess IsNot Nothing Then
      _canAdd = myAccess.CanAdd
      _canEdit = myAccess.CanEdit
      _canDelete = myAccess.CanDelete
    Else
      _canAdd = False
      _canEdit = False
      _canDelete = False
    End If
    AddressNavigator.SetSecurity(_canAdd, _canEdit, _canDelete)
    ' The contact grid, its buttons and the vendor fields follow _canAdd alone. The navigator
    ' receives all three flags.
    grdContactInformation.ReadOnly = Not _canAdd
    btnAddRow.Enabled = _canAdd
    ' Needs both the add right and at least one row. For example, _canAdd True with 0 rows leaves
    ' the button disabled.
    btnRemoveRow.Enabled = _canAdd AndAlso (grdContactInformation.RowCount > 0)
    MakeVendorDataReadOnly(Not _canAdd)

  End Sub
#End Region

#Region "Prepare Lists"
  ''' <summary>
  ''' VendorChains is called twice, differing only in its first argument: True feeds MyActiveList
  ''' and False feeds MyList. The SelectedValue binding writes the chosen ID to Chain_ID on the
  ''' vendor.
  ''' </summary>
  Private Sub PrepareChains()
    With cboChain
      .ValueMember = "ID"
      .DisplayMember = "Name"
      .DataBindings.Add(New WicBinding("SelectedValue", bsVendor, "Chain_ID"))
      'Set the Combobox data source here.
      .MyActiveList = _presenter.VendorChains(True, True)
      .MyList = _presenter.VendorChains(False, True)
    End With
  End Sub
#End Region
#Region "Interface Methods"

  ''' <summary>
  ''' Every call ends by pointing bsVendor at the presenter's current data set again, which is why
  ''' BindAftersave can reuse it after a save.
  ''' </summary>
  Private Sub PrepareDataSource() Implements IDemographics.PrepareDataSource
    _dataBind = False

    ' The first time, the data members are set after the data source (the designer's type data
    ' source leaves them unset), with the child sources unhooked so they never list the dataset.
    If String.IsNullOrEmpty(Me.bsVendor.DataMember) Then
      Me.bsVendorAddress.DataSource = Nothing
      Me.bsVendorContactList.DataSource = Nothing
      Me.bsVendor.DataSource = _presenter.DataService.Data
      Me.bsVendor.DataMember = "cVendorList"
      Me.bsVendorAddress.DataMember = "cVendorAddressList"
      Me.bsVendorAddress.DataSource = Me.bsVendor
      Me.bsVendorContactList.DataMember = "cVendorContactList"
      Me.bsVendorContactList.DataSource = Me.bsVendor
    End If
    Me.bsVendor.DataSource = _presenter.DataService.Data
    ' Called on every pass, so the grid always shows the contact list of the vendor now current.
    Me.grdContactInformation.DataSource = Me.bsVendorContactList

    _dataBind = True

  End Sub
  ''' <summary>
  ''' Order matters: the bindings must exist before the data source and lookup lists are set, and
  ''' MakeReadOnly(True) opens the form with the address panel locked.
  ''' </summary>
  Friend Overloads Sub PrepareControls() Implements IDemographics.PrepareControls

    ' Adds the bindings at index 0 of cboState and cboCounty, which the lookup rebinds later
    ' reread.
    PrepareControlBindings()
    PrepareDataSource()
    PrepareLookupLists()
    BindAll()
    MakeReadOnly(True)
    grdContactInformation.SetGridStyle()


    ' The vendor ID box is capped at the length the data service reports.
    Me.txtVendorID.MaxLength = _presenter.DataService.GetVendorIdLength()

  End Sub


  ''' <summary>
  ''' Each helper except the two grid-column ones adds a SelectedValue binding. WinForms rejects a
  ''' second binding to the same property, so this can run only once per form.
  ''' </summary>
  Private Sub PrepareLookupLists()
    PrepareLocalAgency()
    PrepareOwner()
    PrepareChains()
    PrepareAddressType()
    PrepareAddressUse()
    PrepareContactAddressType()
    BindContactTypeCodes()
  End Sub
  ''' <summary>
  ''' The SelectedValue binding writes the chosen code to AddressTypeCd on the current address.
  ''' cboAddressType_SelectionChangeCommitted reads it as DataBindings(0).
  ''' </summary>
  Private Sub PrepareAddressType()
    With Me.cboAddressType
      .DisplayMember = "LongDc"
      .ValueMember = "AssignedCd"
      .MyList = _presenter.AddressTypeCodes(False, True)
      .MyActiveList = _presenter.AddressTypeCodes(True, True)
      cboAddressType.DataBindings.Add(New WicBinding("SelectedValue", Me.bsVendorAddress, "AddressTypeCd"))
    End With
  End Sub
  ''' <summary>
  ''' Writes the chosen code to AddressUseCd. A change here is handled by
  ''' cboAddressUse_SelectedIndexChanged, which can load an owner's or chain's address.
  ''' </summary>
  Private Sub PrepareAddressUse()
    With Me.cboAddressToUse
      .MyList = _presenter.AddressUseCodes(False, True)
      .MyActiveList = _presenter.AddressUseCodes(True, True)
      .DisplayMember = "LongDc"
      .ValueMember = "AssignedCd"
      cboAddressToUse.DataBindings.Add(New WicBinding("SelectedValue", Me.bsVendorAddress, "AddressUseCd"))
    End With

  End Sub
  ''' <summary>
  ''' The grid column gets the list from the False call, so rows keep displaying any code.
  ''' EditingControlShowing swaps in the list from the True call only while a cell is being edited.
  ''' </summary>
  Private Sub PrepareContactAddressType()

    With Me.grdAddressTypeCd
      .DataSource = _presenter.AddressTypeCodes(False, True)
      .DisplayMember = "LongDc"
      .ValueMember = "AssignedCd"
    End With

  End Sub

  Private Sub BindContactTypeCodes()
    With Me.grdContactTypeCd
      .ValueMember = "AssignedCd"
      .DisplayMember = "LongDc"
      .DataSource = _presenter.ContactTypeCodes(False, True)
    End With
  End Sub
  ''' <summary>
  ''' MyList holds every agency and MyActiveList only the agencies the presenter returns for this
  ''' view name. LA_ID is bound here, and SetSecurity and GetLACoordinatorName read it.
  ''' </summary>
  Private Sub PrepareLocalAgency()
    With Me.cboLocalAgency
      .ValueMember = "ID"
      .DisplayMember = "LocalAgency_FFID_Name"
      .MyList = _presenter.AllLocalAgencies
      .MyActiveList = _presenter.MyLocalAgencies(ViewName)
      .DataBindings.Add(New WicBinding("SelectedValue", bsVendor, "LA_ID"))
    End With
  End Sub
  ''' <summary>
  ''' VOwn_ID is bound here. OnAddressUseOwner reads it to fetch the owner's address, and
  ''' cboOwnerAch_SelectedIndexChanged uses the selection to enable or disable the chain combo.
  ''' </summary>
  Private Sub PrepareOwner()
    With Me.cboOwnerACH
      .ValueMember = "ID"
      .DisplayMember = "Name"
      .DataBindings.Add(New WicBinding("SelectedValue", Me.bsVendor, "VOwn_ID"))
      .MyActiveList = _presenter.VendorOwners(True, True)
      .MyList = _presenter.VendorOwners(False, True)
    End With
  End Sub
  ''' <summary>
  ''' Clears DataSource and Items before the members are set, so the combo rebuilds from the new
  ''' list. ReadValue then pushes the bound StateDisplay value back into the combo, because
  ''' replacing the list can leave the old selection behind.
  ''' </summary>
  Public Sub BindStateLookup() Implements IDemographics.BindStateLookup
    Me.cboState.DataSource = Nothing
    Me.cboState.Items.Clear()
    Me.cboState.ValueMember = "StateAbbreviation"
    Me.cboState.DisplayMember = "StateName"
    Me.cboState.MyList = _presenter.GetStateList()
    Me.cboState.MyActiveList = _presenter.GetStateList()
    Me.cboState.DataBindings(0).ReadValue()
  End Sub
  ''' <summary>
  ''' Same sequence as BindStateLookup. Counties use CountyName as both value and display text, and
  ''' binding index 0 is CountyNmDisplay.
  ''' </summary>
  Public Sub BindCountyLookup()
    With cboCounty
      .DataSource = Nothing
      .Items.Clear()
      .ValueMember = "CountyName"
      .DisplayMember = "CountyName"
      .MyList = _presenter.GetCountyList()
      .MyActiveList = _presenter.GetCountyList()
      .DataBindings(0).ReadValue()
    End With
  End Sub

  ''' <summary>
  ''' After a save, the data is bound again, the current address reloads by its use code, the
  ''' address with CurrentItemID is selected again, and the vendor ID is locked because the record
  ''' now exists.
  ''' </summary>
  Private Sub BindAftersave() Implements IDemographics.BindAftersave
    PrepareDataSource()
    GetAddress()

    _presenter.MakeCurrent(bsVendorAddress, CurrentItemID)
    txtVendorID.ReadOnly = True
  End Sub

  Public Sub PerformScreenTask() Implements IDemographics.PerformScreenTask
    ' ResetBindings(False) refreshes the displayed values without rereading the list's schema.
    Me.bsVendorContactList.ResetBindings(False)
  End Sub

  Public Sub BindAll() Implements IDemographics.BindAll
    BindAddressNavigator()
    BindAddressesOnFile()
    BindContactDetails()
  End Sub
  Private Sub BindContactDetails()
    Me.grdContactInformation.DataSource = bsVendorContactList
  End Sub
  ''' <summary>
  ''' The navigator moves bsVendorAddress itself and lists each address by DisplayName, keyed by ID.
  ''' </summary>
  Private Sub BindAddressNavigator()
    With AddressNavigator
      .NavigatorDeleteIsUsed = True
      .NavigatorEditIsUsed = True
      .NavigatorAddIsUsed = True
      .BindingSource = bsVendorAddress
      .DisplayMember = "DisplayName"
      .ValueMember = "ID"
    End With
  End Sub

  ''' <summary>
  ''' Returns through the function's own name. The result is String.Empty when there is no vendor,
  ''' when LA_ID is Guid.Empty, or when the agency lookup returns Nothing.
  ''' </summary>
  Private Function GetLACoordinatorName() As String
    Dim la As cLocalAgency = Nothing
    GetLACoordinatorName = String.Empty
    If (CurrentVendor IsNot Nothing AndAlso CurrentVendor.LA_ID <> Guid.Empty) Then
      la = _presenter.LocalAgency(CurrentVendor.LA_ID)
      If la IsNot Nothing Then
        GetLACoordinatorName = la.RetailCoordinator
      End If
    End If
  End Function

#End Region

#Region "Properties"

  ''' <summary>
  ''' Only stored here. BindAftersave reads it back after the data source has been reset.
  ''' </summary>
  Public Property CurrentItemID() As Guid Implements IDemographics.CurrentItemID
    Get
      Return _addressID
    End Get
    Set(value As Guid)
      _addressID = value
    End Set
  End Property

  Public ReadOnly Property CurrentAddress() As cVendorAddress Implements IDemographics.CurrentAddress
    Get
      ' BindingSource.Current is Nothing when the list has no items, so callers check it before
      ' use.
      Return Me.bsVendorAddress.Current
    End Get

  End Property
  Public ReadOnly Property CurrentVendor() As cVendor Implements IDemographics.CurrentVendor
    Get
      Return Me.bsVendor.Current
    End Get

  End Property

  Public ReadOnly Property VendorContactList() As ClientList(Of cVendorContact) Implements IDemographics.VendorContactList
    Get
      ' The bound list cast to the contact list type, so the presenter can reach every contact
      ' row.
      Return Me.bsVendorContactList.List
    End Get
  End Property

  Public ReadOnly Property CurrentContact() As cVendorContact Implements IDemographics.CurrentContact
    Get
      Return bsVendorContactList.Current
    End Get
  End Property
  ''' <summary>
  ''' The address type combo is locked and unlocked together with the rest of the address panel by
  ''' MakeControlReadOnly, so its ReadOnly state stands for the whole panel.
  ''' </summary>
  Private ReadOnly Property IsAddressReadonly() As Boolean
    Get
      Return cboAddressType.ReadOnly
    End Get
  End Property

#End Region

#Region "Private Methods"
  ''' <summary>
  ''' Locks or frees only the location fields, leaving the address type and use combos alone. This
  ''' lets the user change the use code while the fields show another party's address. Required
  ''' markers follow the editable state.
  ''' </summary>
  Public Sub MakeReadOnlyForAddressUse(ByVal value As Boolean)
    'Address Line 1 
    Me.txtAddressLine1.ReadOnly = value
    Me.txtAddressLine1.TabStop = Not value
    'Address Line 2 
    Me.txtAddressLine2.ReadOnly = value
    Me.txtAddressLine2.TabStop = Not value
    'Location
    Me.txtLocation.ReadOnly = value
    Me.txtLocation.TabStop = Not value
    'Suite
    Me.txtSuite.ReadOnly = value
    Me.txtSuite.TabStop = Not value
    'City
    extBase.SetRequired(lblCity, Not value)
    Me.txtCity.ReadOnly = value
    Me.txtCity.TabStop = Not value
    'State
    extBase.SetRequired(lblState, Not value)
    Me.cboState.ReadOnly = value
    Me.cboState.TabStop = Not value
    'Zip
    extBase.SetRequired(lblZipCode, Not value)
    Me.txtZipCode.ReadOnly = value
    Me.txtZipCode.TabStop = Not value
    ''Zip4
    Me.txtPlus4.ReadOnly = value
    Me.txtPlus4.TabStop = Not value
    ''POBox
    extBase.SetRequired(lblPOBox, Not value)
    Me.txtPOBox.ReadOnly = value
    Me.txtPOBox.TabStop = Not value
    'County
    extBase.SetRequired(lblCounty, Not value)
    Me.cboCounty.ReadOnly = value
    Me.cboCounty.TabStop = Not value
    ' Runs last, so the PO box rules can override the plain value set just above.
    SetPoBoxReadonly()
  End Sub

  ''' <summary>
  ''' Covers the vendor-level fields only. SetSecurity calls it with Not _canAdd.
  ''' </summary>
  Private Sub MakeVendorDataReadOnly(ByVal value As Boolean)
    'VendorID
    extBase.SetRequired(lblVendorID, Not value)
    Me.txtVendorID.ReadOnly = value
    Me.txtVendorID.TabStop = Not value
    'VendorName
    extBase.SetRequired(lblVendorName, Not value)
    Me.txtVendorName.ReadOnly = value
    Me.txtVendorName.TabStop = Not value
    'AliasName
    Me.txtVendorAliasName.ReadOnly = value
    Me.txtVendorAliasName.TabStop = Not value
    'Local Agency
    extBase.SetRequired(lblLocalAgency, Not value)
    Me.cboLocalAgency.ReadOnly = value
    Me.cboLocalAgency.TabStop = Not value

    'Chain
    cboChain.ReadOnly = value
    cboChain.TabStop = Not value
    'OwnerACH
    cboOwnerACH.ReadOnly = value
    cboOwnerACH.TabStop = Not value
    'FNS WIC ID
    txtFNSWICId.ReadOnly = value
    txtFNSWICId.TabStop = Not value
    'RetailCoordinator
    Me.txtRetailCoordinator.ReadOnly = value
    Me.txtRetailCoordinator.TabStop = Not value
    'LARetailCoordinatorPh
    Me.txtLARetailCoordinatorPh.ReadOnly = value
    Me.txtLARetailCoordinatorPh.TabStop = Not value
    'GS PH
    Me.txtGeneralStoreNumber.ReadOnly = value
    Me.txtGeneralStoreNumber.TabStop = Not value
    ' The general store phone is required only when IsOnlineEBT is True and the fields are
    ' editable. For example, IsOnlineEBT Nothing never marks it as required.
    Dim gsPhRequired As Boolean = _presenter.IsOnlineEBT.HasValue AndAlso _presenter.IsOnlineEBT.Value
    extBase.SetRequired(lblGSNumber, gsPhRequired AndAlso Not value)
  End Sub
  ''' <summary>
  ''' The base form's read-only switch acts only on the address panel. Vendor fields are handled
  ''' separately by MakeVendorDataReadOnly.
  ''' </summary>
  Protected Overrides Sub MakeReadOnly(ByVal value As Boolean)
    MakeControlReadOnly(value)

  End Sub
  Public Sub MakeControlReadOnly(ByVal value As Boolean) Implements IDemographics.MakeControlReadOnly
    'Address Type
    extBase.SetRequired(lblAddressType, Not value)
    Me.cboAddressType.ReadOnly = value
    Me.cboAddressType.TabStop = Not value

    Me.chkDistinct.ReadOnly = value
    Me.chkDistinct.TabStop = Not value

    'Address Line 1 
    Me.txtAddressLine1.ReadOnly = value
    Me.txtAddressLine1.TabStop = Not value
    'Address Line 2 
    Me.txtAddressLine2.ReadOnly = value
    Me.txtAddressLine2.TabStop = Not value
    'Location
    Me.txtLocation.ReadOnly = value
    Me.txtLocation.TabStop = Not value
    'Address Use
    extBase.SetRequired(lblAddressToUse, Not value)
    Me.cboAddressToUse.ReadOnly = value
    Me.cboAddressToUse.TabStop = Not value
    'Suite
    Me.txtSuite.ReadOnly = value
    Me.txtSuite.TabStop = Not value
    'POBox
    extBase.SetRequired(lblPOBox, Not value)
    Me.txtPOBox.ReadOnly = value
    Me.txtPOBox.TabStop = Not value
    'City
    extBase.SetRequired(lblCity, Not value)
    Me.txtCity.ReadOnly = value
    Me.txtCity.TabStop = Not value
    'State
    extBase.SetRequired(lblState, Not value)
    Me.cboState.ReadOnly = value
    Me.cboState.TabStop = Not value
    'ZipCode
    extBase.SetRequired(lblZipCode, Not value)
    Me.txtZipCode.ReadOnly = value
    Me.txtZipCode.TabStop = Not value
    'Plus4
    Me.txtPlus4.ReadOnly = value
    Me.txtPlus4.TabStop = Not value
    'County
    extBase.SetRequired(lblCounty, Not value)
    Me.cboCounty.ReadOnly = value
    Me.cboCounty.TabStop = Not value
    'Location Description
    Me.txtLocationDesc.ReadOnly = value
    Me.txtLocationDesc.TabStop = Not value
    ' Called after the loop because it may lock the PO box again for type "P" or use codes "C" and
    ' "O", even when the panel is being opened.
    SetPoBoxReadonly()
    ' Reads cboAddressType.ReadOnly through IsAddressReadonly, so it must run after that combo has
    ' been set above.
    SetAddressLine1Required()

    ' Updated last, so helpers called above still see the previous mode in _readOnly.
    _readOnly = value

  End Sub

  ''' <summary>
  ''' Vendor fields bind to bsVendor. Address fields bind to the Display properties of
  ''' bsVendorAddress, and BindAddressControls later rebuilds those bindings in the same order.
  ''' </summary>
  Private Sub PrepareControlBindings()
    txtVendorID.DataBindings.Add(New WicBinding("Text", bsVendor, "DisplayVendorID"))
    txtFNSWICId.DataBindings.Add(New WicBinding("Text", bsVendor, "FNSWICID"))
    txtVendorName.DataBindings.Add(New WicBinding("Text", bsVendor, "StoreName"))
    txtVendorAliasName.DataBindings.Add(New WicBinding("Text", bsVendor, "AliasName"))
    txtCurrentVendorAddress.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "CurrentVendorAddress"))
    txtGeneralStoreNumber.DataBindings.Add(New WicBinding("Text", bsVendor, "GSPhoneNumber"))
    txtRetailCoordinator.DataBindings.Add(New WicBinding("Text", bsVendor, "RetailCoordinator"))
    txtLARetailCoordinatorPh.DataBindings.Add(New WicBinding("Text", bsVendor, "RCPhoneNumber"))

    cboState.DataBindings.Add(New WicBinding("SelectedValue", bsVendorAddress, "StateDisplay"))
    cboCounty.DataBindings.Add(New WicBinding("SelectedValue", bsVendorAddress, "CountyNmDisplay"))

    txtAddressLine1.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "StreetAddrLine1Display"))
    txtAddressLine2.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "StreetAddrLine2Display"))
    txtLocation.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "LocationDisplay"))
    txtSuite.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "SuiteDisplay"))
    txtPOBox.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "POBoxDisplay"))
    txtCity.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "CityDisplay"))
    txtZipCode.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "ZipCodeDisplay"))
    txtPlus4.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "ZipPlus4Display"))

    ' chkDistinct carries two bindings. cboAddressType_SelectionChangeCommitted finds the
    ' "Selected" binding by property name, and Enabled follows the address's PhysicalType value.
    chkDistinct.DataBindings.Add(New WicBinding("Selected", bsVendorAddress, "NoDistinctPhyAddrIn"))
    chkDistinct.DataBindings.Add(New WicBinding("Enabled", bsVendorAddress, "PhysicalType"))

    txtLocationDesc.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "LocationDescription"))
    chkFarmer.DataBindings.Add(New WicBinding("Checked", bsVendor, "FarmerIN"))
    chkRemoteIssuer.DataBindings.Add(New WicBinding("Checked", bsVendor, "RemoteIssuerIn"))
    chkParticipatesFMNP.DataBindings.Add(New WicBinding("Checked", bsVendor, "FMNPIN"))
  End Sub
  ''' <summary>
  ''' The presenter validates the current vendor and address, then sets its error flags. An address
  ''' error locks navigation so the user stays on that address, and a contact error blocks adding
  ''' another row.
  ''' </summary>
  Private Sub ValidateData()
    _presenter.Validate(CurrentVendor, CurrentAddress)
    If Not _presenter.VendorAddressError Then
      EnableNavigation()
    Else
      DisableNavigation()
    End If
    Me.btnAddRow.Enabled = _canAdd AndAlso Not _presenter.VendorContactError

  End Sub

  Private Sub DisableNavigation()
    AddressNavigator.EnableNavigation = False

  End Sub
  Private Sub SetAddressLine1Required()
    If CurrentAddress IsNot Nothing AndAlso String.IsNullOrEmpty(CurrentAddress.POBox) Then
      extBase.SetRequired(lblAddressLine1, Not IsAddressReadonly)
    Else
      extBase.SetRequired(lblAddressLine1, False)
    End If
  End Sub

  Private Sub SetParentAddress()

    ' Links each address that has no Parent to the current vendor. Addresses that already have a
    ' Parent are left as they are.
    For Each address In CurrentVendor.cVendorAddressList
      If address.Parent Is Nothing Then address.Parent = CurrentVendor
    Next
  End Sub

#Region "Address Methods"


  ''' <summary>
  ''' Rebuilds the read-only checklist from the active address type codes and ticks each type the
  ''' vendor already has an address for.
  ''' </summary>
  Private Sub BindAddressesOnFile()
    If CurrentVendor Is Nothing Then
      Exit Sub
    End If
    With Me.chkListAddressOnFile
      Dim addresses = .Items
      addresses.Clear()
      For Each address In _presenter.AddressTypeCodes(True, True)
        ' Codes with an empty description are skipped, so they get no checklist entry.
        If address.LongDc.Length > 0 Then
          addresses.Add(address.LongDc)
          For Each vendorAddress In CurrentVendor.cVendorAddressList
            If vendorAddress.AddressTypeCd = address.AssignedCd Then
              ' Count - 1 is the index of the entry just added. A vendor with two addresses of one
              ' type ticks that entry twice, which leaves it checked.
              .SetItemChecked(addresses.Count - 1, True)
            End If
          Next
        End If
      Next
      ' SelectionMode.None makes the list display-only.
      .SelectionMode = SelectionMode.None
    End With
  End Sub

  ''' <summary>
  ''' Three cases. A trimmed address type of "P" locks the PO box and blanks its value. Use code "C"
  ''' or "O" locks it but keeps the value. Otherwise it is opened and required only while the
  ''' navigator is adding or editing, and left untouched at other times.
  ''' </summary>
  Private Sub SetPoBoxReadonly()
    If CurrentAddress IsNot Nothing Then
      ' Trim makes "P " match as well.
      If Not CurrentAddress.AddressTypeCd Is Nothing AndAlso CurrentAddress.AddressTypeCd.Trim() = "P" Then
        txtPOBox.ReadOnly = True
        txtPOBox.TabStop = False
        extBase.SetRequired(lblPOBox, False)
        If Not CurrentAddress.POBoxDisplay Is Nothing Then
          CurrentAddress.POBoxDisplay = String.Empty
        End If
      Else
        If Not CurrentAddress.AddressUseCd Is Nothing Then
          If CurrentAddress.AddressUseCd.Trim().Equals("C") OrElse CurrentAddress.AddressUseCd.Trim().Equals("O") Then
            txtPOBox.ReadOnly = True
            txtPOBox.TabStop = False
            extBase.SetRequired(lblPOBox, False)
            Exit Sub
          End If
        End If
        If AddressNavigator.CurrentlyAdding OrElse AddressNavigator.CurrentlyEditing Then
          txtPOBox.ReadOnly = False
          txtPOBox.TabStop = True
          extBase.SetRequired(lblPOBox, True)
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Gives each address the active type codes when it has none, and links it to the current vendor.
  ''' </summary>
  Private Sub PrepareAddress()
    For Each address In CurrentVendor.cVendorAddressList
      If address.AddressCode Is Nothing OrElse address.AddressCode.Count = 0 Then
        address.AddressCode = _presenter.AddressTypeCodes(True, True)
      End If
      If address.Parent Is Nothing Then address.Parent = CurrentVendor
    Next

  End Sub

  ''' <summary>
  ''' Picks the address source by trimmed use code. A Nothing code or any other code loads nothing,
  ''' but the PO box rule still runs.
  ''' </summary>
  Private Sub GetAddress() Implements IDemographics.GetAddress
    If CurrentAddress IsNot Nothing Then
      If Not CurrentAddress.AddressUseCd Is Nothing Then
        If CurrentAddress.AddressUseCd.Trim() = "C" Then

          OnAddressUseChain()
        ElseIf CurrentAddress.AddressUseCd.Trim() = "O" Then

          OnAddressUseOwner()
        ElseIf CurrentAddress.AddressUseCd.Trim() = "V" Then

          OnAddressUseVendor()

        End If
      End If

    End If
    SetPoBoxReadonly()
  End Sub

  ''' <summary>
  ''' Each binding is cleared and added again, so the controls reread the Display properties after
  ''' an owner or chain address has been attached. State and county stay at binding index 0 for the
  ''' lookup rebinds.
  ''' </summary>
  Private Sub BindAddressControls()
    ''Address Line 1 
    txtAddressLine1.DataBindings.Clear()
    txtAddressLine1.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "StreetAddrLine1Display"))

    ''Address Line 2 
    txtAddressLine2.DataBindings.Clear()
    txtAddressLine2.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "StreetAddrLine2Display"))

    ''Location
    txtLocation.DataBindings.Clear()
    txtLocation.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "LocationDisplay"))

    ''Suite
    txtSuite.DataBindings.Clear()
    txtSuite.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "SuiteDisplay"))
    ''POBox
    txtPOBox.DataBindings.Clear()
    txtPOBox.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "POBoxDisplay"))
    ''City
    txtCity.DataBindings.Clear()
    txtCity.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "CityDisplay"))

    ''State
    cboState.DataBindings.Clear()
    cboState.DataBindings.Add(New WicBinding("SelectedValue", bsVendorAddress, "StateDisplay"))
    ''County
    cboCounty.DataBindings.Clear()
    cboCounty.DataBindings.Add(New WicBinding("SelectedValue", bsVendorAddress, "CountyNmDisplay"))

    ''ZipCode
    txtZipCode.DataBindings.Clear()
    txtZipCode.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "ZipCodeDisplay"))

    ''Plus4
    txtPlus4.DataBindings.Clear()
    txtPlus4.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "ZipPlus4Display"))

    'Current Vendor Address
    txtCurrentVendorAddress.DataBindings.Clear()
    txtCurrentVendorAddress.DataBindings.Add(New WicBinding("Text", bsVendorAddress, "CurrentVendorAddress"))


  End Sub

  ''' <summary>
  ''' Locks the fields first, so they stay read-only even when no owner is set. The owner address is
  ''' fetched for the current address type only when VOwn_ID holds a non-empty Guid.
  ''' </summary>
  Private Sub OnAddressUseOwner()
    MakeReadOnlyForAddressUse(True)
    If CurrentVendor IsNot Nothing Then
      If CurrentVendor.VOwn_ID.HasValue Then
        If Not CurrentVendor.VOwn_ID.Equals(Guid.Empty) Then
          CurrentAddress.OwnerAddress = _presenter.GetOwnerAddress(CurrentVendor.VOwn_ID.Value, CurrentAddress.AddressTypeCd)
          BindAddressControls()
          ' The zip lookup, the state and county lists and the checklist refresh only when the
          ' owner has an address of this type.
          If CurrentAddress.OwnerAddress IsNot Nothing Then

            _presenter.GetZipCode(CurrentAddress.OwnerAddress.ZipCode)
            BindStateLookup()
            BindCountyLookup()
            BindAddressesOnFile()
          End If
        End If
      End If
    End If

  End Sub
  ''' <summary>
  ''' Same flow as the owner case, but keyed on Chain_ID and filling ChainAddress.
  ''' </summary>
  Private Sub OnAddressUseChain()
    MakeReadOnlyForAddressUse(True)
    If CurrentVendor IsNot Nothing Then
      If CurrentVendor.Chain_ID.HasValue Then
        If Not CurrentVendor.Chain_ID.Equals(Guid.Empty) Then
          CurrentAddress.ChainAddress = _presenter.GetChainAddress(CurrentVendor.Chain_ID.Value, CurrentAddress.AddressTypeCd)
          BindAddressControls()
          If CurrentAddress.ChainAddress IsNot Nothing Then
            _presenter.GetZipCode(CurrentAddress.ChainAddress.ZipCode)
            BindStateLookup()
            BindCountyLookup()
            BindAddressesOnFile()
          End If
        End If
      End If
    End If
  End Sub
  ''' <summary>
  ''' Reached only from GetAddress after CurrentAddress has been checked. It uses the address's own
  ''' zip code and does not change which fields are read-only.
  ''' </summary>
  Private Sub OnAddressUseVendor()
    _presenter.GetZipCode(CurrentAddress.ZipCode)

    BindAddressControls()
    BindStateLookup()
    BindCountyLookup()
    BindAddressesOnFile()
  End Sub
  ''' <summary>
  ''' Only in edit mode, and only for use codes "C" and "O": blanks the address's own stored fields,
  ''' so no typed values remain under a borrowed address. LocationDescription and
  ''' NoDistinctPhyAddrIn are kept.
  ''' </summary>
  Private Sub ClearVendorAddress()
    If Not _readOnly Then
      If CurrentAddress IsNot Nothing AndAlso CurrentAddress.AddressUseCd IsNot Nothing Then
        With CurrentAddress
          Select Case (.AddressUseCd.Trim())
            Case "C", "O"
              .StreetAddrLine1 = String.Empty
              .StreetAddrLine2 = String.Empty
              .Suite = String.Empty
              .ZipCode = String.Empty
              .ZipPlus4 = String.Empty
              .State = String.Empty
              .CountyNm = String.Empty
              .Location = String.Empty
              .POBox = String.Empty
              .City = String.Empty
          End Select
        End With
      End If
    End If
  End Sub

#End Region

  Private Sub EnableNavigation()
    AddressNavigator.EnableNavigation = True
  End Sub
  Public Sub SetFocus() Implements IDemographics.SetFocus
    ' Moves focus to txtFocus. AddressNavigator_EditItemClick calls this before focusing the type
    ' combo again.
    txtFocus.Focus()

  End Sub

#End Region
  ''' <summary>
  ''' Each source stops raising ListChanged before its reference is dropped, so no handler runs
  ''' during teardown. Setting a WithEvents field to Nothing also detaches its Handles methods.
  ''' </summary>
  Private Sub PrepareToClose() Implements IDemographics.PrepareToClose
    If Not bsVendorAddress Is Nothing Then
      bsVendorAddress.RaiseListChangedEvents = False
      bsVendorAddress = Nothing
    End If
    If Not bsVendorContactList Is Nothing Then
      bsVendorContactList.RaiseListChangedEvents = False
      bsVendorContactList = Nothing
    End If

    If Not bsVendor Is Nothing Then
      bsVendor.RaiseListChangedEvents = False
      bsVendor = Nothing
    End If
  End Sub
#Region "Event Handlers"
  Private Sub bsVendorAddress_AddNew(sender As Object, e As System.ComponentModel.AddingNewEventArgs) Handles bsVendorAddress.AddingNew
    ' The presenter creates the new address object. The form then opens the address panel and puts
    ' the cursor on the type combo.
    e.NewObject = _presenter.AddNewVendorAddress()

    MakeReadOnly(False)
    Me.cboAddressType.Focus()


  End Sub



  Private Sub bsVendor_ListChanged(sender As Object, e As ListChangedEventArgs) Handles bsVendor.ListChanged
    If _presenter Is Nothing Then
      Exit Sub
    End If
    ' Only edits to an existing vendor row trigger validation. Adds, deletes and resets are
    ' ignored.
    If e.ListChangedType = ListChangedType.ItemChanged Then
      ValidateData()
    End If
  End Sub

  Private Sub bsVendorAddress_CurrentItemChanged(sender As Object, e As EventArgs) Handles bsVendorAddress.CurrentItemChanged
    If CurrentAddress IsNot Nothing Then
      If CurrentAddress.AddressUseCd IsNot Nothing Then
        ' Frees the location fields only for use code "V" in edit mode. No other code is handled
        ' here.
        If CurrentAddress.AddressUseCd.Trim() = "V" AndAlso Not _readOnly Then
          MakeReadOnlyForAddressUse(False)
        End If
      End If
    End If
  End Sub


  Private Sub bsVendorAddress_ListChanged(sender As Object, e As ListChangedEventArgs) Handles bsVendorAddress.ListChanged
    If _presenter Is Nothing Then
      Exit Sub
    End If
    ' Skips events raised before BindAddressNavigator has attached the navigator.
    If AddressNavigator.BindingSource Is Nothing Then
      Exit Sub
    End If
    ' Deletes are not validated here. The delete handler calls ValidateData itself after the
    ' removal.
    If e.ListChangedType = ListChangedType.ItemAdded OrElse e.ListChangedType = ListChangedType.ItemChanged Then
      ValidateData()
    End If
  End Sub

  Private Sub bsVendorContactList_AddingNew(sender As Object, e As System.ComponentModel.AddingNewEventArgs) Handles bsVendorContactList.AddingNew

    ' The presenter creates the new contact object, so the grid's new row holds the entity type
    ' the presenter expects.
    e.NewObject = _presenter.AddNewVendorContact()

  End Sub

  Private Sub bsVendorContactList_ListChanged(sender As Object, e As ListChangedEventArgs) Handles bsVendorContactList.ListChanged
    If _presenter Is Nothing Then
      Exit Sub
    End If
    ' Skips events raised before a data source has been attached to the grid.
    If Me.grdContactInformation.DataSource Is Nothing Then

      Exit Sub
    End If
    If e.ListChangedType = ListChangedType.ItemChanged Then
      ValidateData()
      ' Marks the grid row as invalid whenever the presenter reports a contact error.
      grdContactInformation.RowValid = Not _presenter.VendorContactError
    End If
  End Sub

  Private Sub OnCurrentAddressChanged(sender As Object, e As EventArgs) Handles bsVendorAddress.CurrentChanged
    ' Prepares codes and parents, loads the address by its use code, and then links any contact
    ' that has no Parent to the vendor. Validation runs only in edit mode.
    PrepareAddress()
    GetAddress()
    PrepareAddress()
    For Each address In CurrentVendor.cVendorContactList
      If address.Parent Is Nothing Then address.Parent = CurrentVendor
    Next
    If Not _readOnly Then
      ValidateData()
    End If
  End Sub

  Private Sub AddressNavigator_cboNavigatorSelectedIndexChanged(sender As Object, e As EventArgs) Handles AddressNavigator.cboNavigatorSelectedIndexChanged
    ' After the navigator moves, the panel is locked, so a newly selected address always opens
    ' read-only.
    AddressNavigator.OnCboNavigatorSelectedIndexChanged()
    MakeReadOnly(True)
  End Sub

  Private Sub AddressNavigator_DeleteItemClick(sender As Object, e As EventArgs) Handles AddressNavigator.DeleteItemClick
    ' Three checks in order: the contact row must be valid, no contact may use this address type,
    ' and the user must confirm.
    If grdContactInformation.RowValid Then
      If Not _presenter.ContactWithAddressTypeExists(CurrentAddress.AddressTypeCd) Then
        If _presenter.GetDeleteConfirmation("Vendor Address") Then
          AddressNavigator.ResetCurrent()
          Dim deletedAddress As cVendorAddress = CurrentAddress
          ' Recorded in the vendor's deleted list before removal, so the vendor still holds the
          ' record after it leaves the bound list.
          CurrentVendor.cVendorAddressDeletedList.Add(deletedAddress)

          ' A neighbour is made current before the address is removed, as a move of the navigator
          ' does: the runtime's binding breaks when the current record is removed and the controls
          ' rebind while it shows the next one.
          If Me.bsVendorAddress.Count > 1 Then
            ' For example, Position 0 of 3 moves to 1, and Position 2 moves to 1. With a single
            ' address there is no neighbour, and the list becomes empty.
            Me.bsVendorAddress.Position = If(Me.bsVendorAddress.Position = 0, 1, Me.bsVendorAddress.Position - 1)
          End If
          Me.bsVendorAddress.Remove(deletedAddress)
          ValidateData()
          MakeReadOnly(True)
          BindAddressesOnFile()
          AddressNavigator.Focus()
        End If
      Else
        ' Fetches the error service's stored message for this case. The address stays in the list.
        Dim errorMessage As cErrorMessage = _presenter.WorkItem.Services.Get(Of IErrorMessageService)(True).GetErrorMessage(29802)

        MessageBox.Show(errorMessage.PublicErrorDc, "Vendor Address Delete", MessageBoxButtons.OK, errorMessage.MessageboxIcon)
      End If
    Else
      ' Shown when the contact grid's current row is invalid.
      Dim errorMessage As cErrorMessage = _presenter.WorkItem.Services.Get(Of IErrorMessageService)(True).GetErrorMessage(29803)
      MessageBox.Show(errorMessage.PublicErrorDc, "Vendor Address Delete", MessageBoxButtons.OK, errorMessage.MessageboxIcon)
    End If
  End Sub

  Private Sub AddressNavigator_EditItemClick(sender As Object, e As EventArgs) Handles AddressNavigator.EditItemClick
    cboAddressType.Focus()
    ' Opens the panel and validates. Addresses with use code "C" or "O" then have their location
    ' fields locked again, because those fields show a borrowed address.
    MakeReadOnly(False)
    SetFocus()
    cboAddressType.Focus()
    ValidateData()
    If CurrentAddress IsNot Nothing AndAlso CurrentAddress.AddressUseCd IsNot Nothing Then
      If CurrentAddress.AddressUseCd.Trim() = "C" OrElse CurrentAddress.AddressUseCd.Trim() = "O" Then
        MakeReadOnlyForAddressUse(True)
      End If
    End If
  End Sub
#Region "Address Contact Grid Handlers"
  Private Sub btnAddRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddRow.Click

    ' A contact row being edited is validated first, so VendorContactError reflects that row
    ' before another row is added.
    If CurrentContact IsNot Nothing AndAlso grdContactInformation.RowEditing > -1 Then
      ValidateData()
    End If
    If Not _presenter.VendorContactError Then
      bsVendorContactList.AddNew()
      ' AddNew makes the new row current. The cursor moves to its first column, and
      ' BeginEdit(True) selects the cell's text.
      grdContactInformation.CurrentCell = grdContactInformation(0, grdContactInformation.CurrentCell.RowIndex)

    End If

    grdContactInformation.BeginEdit(True)
  End Sub
  Private Sub btnRemoveRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveRow.Click

    ' The contact goes into the deleted list before it is removed from the binding source, so the
    ' vendor keeps a record of it.
    If CurrentVendor.cVendorContactList.Count > 0 Then
      If _presenter.GetDeleteConfirmation("Vendor Contact") Then
        CurrentVendor.cVendorContactDeletedList.Add(CurrentContact)
        bsVendorContactList.Remove(CurrentContact)
        ValidateData()
        grdContactInformation.RowValid = Not _presenter.VendorContactError
      End If
    End If

  End Sub
#End Region
  Private Sub txtZipCode_TextChanged(sender As Object, e As EventArgs) Handles txtZipCode.TextChanged
    If Not _readOnly AndAlso _presenter IsNot Nothing AndAlso CurrentAddress IsNot Nothing Then

      ' Only changes made in edit mode, with an address present, mark the zip code for lookup.
      _enableValidateZipCode = True

    End If
  End Sub
  Private Sub txtZipCode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZipCode.Validated
    ' The presenter updates the address from the zip code. The county and state lists are then
    ' rebuilt, the bindings refreshed and the data validated, and the flag is reset.
    If Not _readOnly AndAlso _enableValidateZipCode Then

      If (CurrentAddress IsNot Nothing) Then
        _presenter.OnZipCodeChange(CurrentAddress)
      End If
      BindCountyLookup()
      BindStateLookup()
      bsVendorAddress.ResetBindings(False)
      ValidateData()
      _enableValidateZipCode = False
    End If
  End Sub
  Private Sub cboOwnerAch_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboOwnerACH.SelectedIndexChanged

    ' Chain and owner are exclusive: the chain combo is enabled only while no owner is chosen or
    ' the owner value is Guid.Empty, and the chain handler below mirrors this.
    cboChain.Enabled = (cboOwnerACH.SelectedValue Is Nothing OrElse
                        cboOwnerACH.SelectedValue.Equals(Guid.Empty))
  End Sub
  Private Sub cboChain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboChain.SelectedIndexChanged
    cboOwnerACH.Enabled = (cboChain.SelectedValue Is Nothing OrElse
                           cboChain.SelectedValue.Equals(Guid.Empty))
  End Sub

  Private Sub cboAddressUse_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAddressToUse.SelectedIndexChanged
    ClearVendorAddress()
    GetAddress()
    SetPoBoxReadonly()
    SetAddressLine1Required()
  End Sub

  Private Sub cboAddressType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAddressType.SelectedIndexChanged


    ' The owner and chain lookups use the address type, so the address is reloaded only when a use
    ' code is already set.
    If CurrentAddress IsNot Nothing AndAlso CurrentAddress.AddressUseCd IsNot Nothing Then
      ClearVendorAddress()
      GetAddress()
    End If
    SetPoBoxReadonly()
    SetAddressLine1Required()


  End Sub

  Private Sub cboAddressType_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboAddressType.SelectionChangeCommitted
    ' WriteValue copies the selection into AddressTypeCd at once, so the test below reads the new
    ' type.
    cboAddressType.DataBindings(0).WriteValue()
    ' CStr of Nothing yields an empty string. For any type other than "P", NoDistinctPhyAddrIn is
    ' cleared, and the "Selected" binding rereads it into chkDistinct.
    If String.IsNullOrWhiteSpace(CStr(cboAddressType.SelectedValue)) OrElse Not cboAddressType.SelectedValue.ToString().IsEqual("P") Then
      If CurrentAddress IsNot Nothing Then
        CurrentAddress.NoDistinctPhyAddrIn = Nothing
        Me.chkDistinct.DataBindings("Selected").ReadValue()
      End If
    End If
  End Sub

  Private Sub AddressNavigator_MoveNextItemClick(sender As Object, e As EventArgs) Handles AddressNavigator.MoveNextItemClick
    ' The navigator moves first, and then the panel is locked for the address now shown.
    AddressNavigator.OnMoveNextItemClick()
    MakeReadOnly(True)
    AddressNavigator.Focus()

  End Sub

  Private Sub AddressNavigator_MovePreviousItemClick(sender As Object, e As EventArgs) Handles AddressNavigator.MovePreviousItemClick
    ' Same as moving forward: the address reached is always shown read-only.
    AddressNavigator.OnMovePreviousItemClick()
    MakeReadOnly(True)
    AddressNavigator.Focus()

  End Sub

  Private Sub grdContactInformation_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdContactInformation.CellEndEdit
    ' For the phone and fax columns, an empty cell or the literal "(   )    -" is stored as an
    ' empty string on the current contact.
    If Me.grdContactInformation.CurrentCell.ColumnIndex = grdBusinessPhoneNumber.Index Then
      If grdContactInformation.CurrentCell.Value.Equals(String.Empty) Then
        CurrentContact.BusinessPhoneNumber = String.Empty
      ElseIf grdContactInformation.CurrentCell.Value = "(   )    -" Then

        CurrentContact.BusinessPhoneNumber = String.Empty

      End If
    End If
    If Me.grdContactInformation.CurrentCell.ColumnIndex = grdBusinessFaxNumber.Index Then
      If grdContactInformation.CurrentCell.Value.Equals(String.Empty) Then
        CurrentContact.BusinessFaxNumber = String.Empty
      ElseIf grdContactInformation.CurrentCell.Value = "(   )    -" Then
        CurrentContact.BusinessFaxNumber = String.Empty
      End If
    End If

  End Sub
  Private Sub grdContactInformation_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles grdContactInformation.EditingControlShowing
    ' Validates only after PrepareDataSource has finished. Editors other than combo boxes stop
    ' here.
    If _dataBind Then
      ValidateData()
      grdContactInformation.RowValid = Not _presenter.VendorContactError
    End If

    If Not TypeOf (Me.grdContactInformation.EditingControl) Is ComboBox Then Exit Sub

    If grdContactInformation.CurrentCell.ColumnIndex = grdContactTypeCd.Index Then

      ' The editing control is a ComboBox here, because of the type check above.
      With CType(Me.grdContactInformation.EditingControl, ComboBox)
        ' The column lists every code so existing rows still display. The editing combo switches
        ' to the list also used as MyActiveList. A current item whose Status is "D", or no item at
        ' all, is not carried over, and the first entry is selected instead.
        _curValueContactType = .SelectedItem
        .DataSource = _presenter.ContactTypeCodes(True, True)
        If _curValueContactType IsNot Nothing AndAlso _curValueContactType.Status <> "D" Then
          .SelectedValue = _curValueContactType.AssignedCd
        Else
          .SelectedIndex = 0
        End If
      End With

    End If

    If grdContactInformation.CurrentCell.ColumnIndex = grdAddressTypeCd.Index Then

      ' Same swap as the contact type, using the address type codes.
      With CType(Me.grdContactInformation.EditingControl, ComboBox)
        ' Same rule as the contact type: a "D" item, or none, falls back to index 0 when the cell
        ' is edited.
        _curValueAddressType = .SelectedItem
        .DataSource = _presenter.AddressTypeCodes(True, True)
        If _curValueAddressType IsNot Nothing AndAlso _curValueAddressType.Status <> "D" Then
          .SelectedValue = _curValueAddressType.AssignedCd
        Else
          .SelectedIndex = 0
        End If
      End With

    End If

  End Sub

#End Region

  Private Sub cboLocalAgency_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLocalAgency.SelectedIndexChanged
    ' A new vendor always takes the chosen agency's coordinator. An existing vendor takes it only
    ' outside OnLoad, so the first bind keeps the stored name. An empty LA_ID changes nothing.
    If Not CurrentVendor Is Nothing AndAlso Not CurrentVendor.LA_ID = Guid.Empty Then
      If CurrentVendor.isNew Then
        CurrentVendor.RetailCoordinator = GetLACoordinatorName()

      End If
      If Not CurrentVendor.isNew AndAlso Not _isloading Then
        CurrentVendor.RetailCoordinator = GetLACoordinatorName()
      End If
    End If
  End Sub

  Private Sub chkFarmer_CheckStateChanged(sender As Object, e As EventArgs) Handles chkFarmer.CheckStateChanged
    ' FMNP can only be edited while the farmer box is checked.
    chkParticipatesFMNP.Enabled = chkFarmer.Checked

    ' Unchecking farmer while FMNP is checked writes False to FMNPIn and unchecks the box, so the
    ' two values never disagree.
    If chkFarmer.Checked = False AndAlso chkParticipatesFMNP.Checked = True Then
      CurrentVendor.FMNPIn = chkFarmer.Checked
      chkParticipatesFMNP.Checked = False

    End If
  End Sub

  Private Sub PrepareChildAddresses()
    ' Links each address that has no Parent to the current vendor.
    For Each address In CurrentVendor.cVendorAddressList
      If address.Parent Is Nothing Then address.Parent = CurrentVendor
    Next
  End Sub

  Private Sub SetParentContact()
    ' Links each contact that has no Parent to the current vendor.
    For Each contact In CurrentVendor.cVendorContactList
      If contact.Parent Is Nothing Then contact.Parent = CurrentVendor
    Next

  End Sub

  ''' <summary>
  ''' Handles both phone boxes and tells them apart by sender. An empty box or the literal "(   )
  ''' -" clears that vendor field and triggers validation. Any other text is left for the binding to
  ''' write.
  ''' </summary>
  Private Sub PhoneNumber_TextChanged(sender As Object, e As EventArgs) Handles txtLARetailCoordinatorPh.TextChanged, txtGeneralStoreNumber.TextChanged
    If Not _presenter Is Nothing Then
      Dim updated As Boolean = False
      If sender Is Me.txtGeneralStoreNumber Then

        If (Me.txtGeneralStoreNumber.Text.Equals(String.Empty) = True) Then
          CurrentVendor.GSPhoneNumber = String.Empty
          updated = True
        ElseIf Me.txtGeneralStoreNumber.Text = "(   )    -" Then

          CurrentVendor.GSPhoneNumber = String.Empty
          updated = True
        End If
      ElseIf sender Is Me.txtLARetailCoordinatorPh Then

        If Me.txtLARetailCoordinatorPh.Text.Equals(String.Empty) = True Then
          CurrentVendor.RCPhoneNumber = String.Empty
          updated = True
        ElseIf (Me.txtLARetailCoordinatorPh.Text = "(   )    -") Then

          CurrentVendor.RCPhoneNumber = String.Empty
          updated = True
        End If
      End If
      If updated Then
        ValidateData()
      End If
    End If

  End Sub


End Class
