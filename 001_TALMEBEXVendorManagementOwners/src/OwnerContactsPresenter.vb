' Drives the owner contacts and addresses view: it picks which address and contact the view shows,
' supplies lookup lists and creates new address and contact entities for the view's current owner.
' Code lists come lazily from the code service and are cached for the presenter's lifetime, while
' state and county lists are replaced by every successful zip code lookup. When a zip code
' changes, city, county and state are filled from the lookup; where several match, a global popup
' event is raised and the choices and the selection pass through the root work item state.
' Validation flags addresses that repeat an address type.
Imports Infrastructure.TALMEBEX.Interface.Services
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.CodeController.Interface
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.Owners.Interface
Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.VendorManagement.Owners.Interface.Constants
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.ZipCodeLookUpController.Interface
Imports TALMEBEX.ZipCodeLookUpController.Interface.BusinessEntities
Imports TALMEBEX.InfrastructureModule.Interface
Imports Services.Interface

Public Class OwnerContactsPresenter
    Inherits OwnerBasePresenter(Of IOwnerContacts)

    'private members
    Private _addressID As Guid
    'address type list for owner and contact are different. Owner cannot have preference
    Private _addressTypeListForOwner As ClientList(Of cCode)
    ''' <summary>
    ''' Both address type lists are loaded from the same code property, but each is cached on its
    ''' own, so the owner and contact lists are separate objects.
    ''' </summary>
    Private _addressTypeListForContact As ClientList(Of cCode)
    Private _codeService As TALMEBEX.CodeController.Interface.Services.ICodeService
    Private _contactID As Guid

    Private _contactTypeList As ClientList(Of cCode)
    Private _countyList As ClientList(Of cCounty)
    Private _stateList As ClientList(Of cState)
    Private _proxyService As TALMEBEX.VendorManagementProxyService.IVendorManagementProxyService
    Private _translatorService As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService
    Private _zipCodeService As TALMEBEX.ZipCodeLookUpController.Interface.Services.IZipCodeService
    ''' <summary>
    ''' Set by PrepareToSave to the address shown at save time; while it is not Empty,
    ''' SetViewContext reselects that address instead of searching by type.
    ''' </summary>
    Private _SaveAddressID As Guid = Guid.Empty

    ''' <summary>
    ''' The count includes the address being checked, so a code is unique when it occurs at most
    ''' once in the owner's addresses.
    ''' </summary>
    Private Function AddressCodeIsUnique(ByVal code As String) As Boolean
        Return AddressCodeOccuranceCount(code) < 2
    End Function

    ''' <summary>
    ''' Collects into a fresh list the current owner's addresses found by FindIntheList with
    ''' AddressTypeCd = code as the criterion, and returns how many there are.
    ''' </summary>
    Private Function AddressCodeOccuranceCount(ByVal code As String) As Integer
        Dim targetCodeList As New ClientList(Of cOwnerAddress)
        Dim addressTable As Hashtable

        addressTable = New Hashtable
        addressTable.Add("AddressTypeCd", code)
        View.CurrentOwner.cOwnerAddressList.FindIntheList(addressTable, targetCodeList)
        Return targetCodeList.Count
    End Function


    Protected Overrides Sub BindView()
        View.BindData()
    End Sub

    ''' <summary>
    ''' Uses the IDs chosen by SetViewContext, which must run first; read-only mode is only switched
    ''' on here, never off.
    ''' </summary>
    Protected Overrides Sub BindViewWithContext(ByVal makeReadOnly As Boolean)
        View.BindData(Context.GetOwnerID, _addressID, _contactID)

        If makeReadOnly Then
            View.MakeReadOnly(True)
        End If
    End Sub

    ''' <summary>
    ''' The base class does its close work before the view does its own.
    ''' </summary>
    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()

        View.PrepareToClose()
    End Sub

    ''' <summary>
    ''' Raised synchronously; a handler is expected to read the choices from PopupInput and leave
    ''' the chosen item in PopupOutput before returning.
    ''' </summary>
    <EventPublication("PopupChooseCity", PublicationScope.Global)> _
    Public Event ChooseCity As EventHandler(Of EventArgs)

    <EventPublication("PopupChooseCounty", PublicationScope.Global)> _
    Public Event ChooseCounty As EventHandler(Of EventArgs)

    <EventPublication("PopupChooseState", PublicationScope.Global)> _
    Public Event ChooseState As EventHandler(Of EventArgs)

    <ServiceDependency()> _
    Public WriteOnly Property CodeService() As TALMEBEX.CodeController.Interface.Services.ICodeService
        Set(ByVal Value As TALMEBEX.CodeController.Interface.Services.ICodeService)
            _codeService = Value
        End Set
    End Property

    ''' <summary>
    ''' The address type list given to a new address is the full owner list, inactive codes
    ''' included, and is the same cached instance that later calls return.
    ''' </summary>
    Public Function CreateAddress() As cOwnerAddress
        Dim address As New cOwnerAddress(True, View.CurrentOwner.ID)
        ' populate address type list.
        address.AddressCodeList = GetAllAddressTypeCodesForOwner()
        ' assign the parent of the address to the current owner.
        address.Parent = View.CurrentOwner

        Return address
    End Function

    Public Function CreateContact() As cOwnerContact
        Dim contact As New cOwnerContact(True, View.CurrentOwner.ID, GetDefaultAreaCode)
        contact.Parent = View.CurrentOwner
        Return contact
    End Function

    ''' <summary>
    ''' Delegates to the shared Context, so the first read here loads the owner dataset.
    ''' </summary>
    Public ReadOnly Property Data() As cOwnerDatasetEntity
        Get
            Return Context.Data
        End Get
    End Property

    ''' <summary>
    ''' Refreshes the cached state and county lists for the view's current address zip code; nothing
    ''' changes when no address is current.
    ''' </summary>
    Public Sub FillZipCodeLists()
        If View.CurrentAddress IsNot Nothing Then
            GetZipCode(View.CurrentAddress.ZipCode)
        End If
    End Sub

    ''' <summary>
    ''' Returns a new list holding the codes that match Status = "A"; the cached full list is left
    ''' unchanged.
    ''' </summary>
    Public Function GetActiveAddressTypeCodesForOwner() As ClientList(Of cCode)
        Dim result As New ClientList(Of cCode)
        Dim statusTable As New Hashtable

        statusTable.Add("Status", "A")
        GetAllAddressTypeCodesForOwner.FindIntheList(statusTable, result)

        Return result
    End Function

    Public Function GetActiveAddressTypeCodesForContact() As ClientList(Of cCode)
        Dim result As New ClientList(Of cCode)
        Dim statusTable As New Hashtable

        statusTable.Add("Status", "A")
        GetAllAddressTypeCodesForContact.FindIntheList(statusTable, result)

        Return result
    End Function

    Public Function GetActiveContactTypeCodes() As ClientList(Of cCode)
        Dim result As New ClientList(Of cCode)
        Dim statusTable As New Hashtable

        statusTable.Add("Status", "A")
        GetAllContactTypeCodes.FindIntheList(statusTable, result)

        Return result
    End Function

    ''' <summary>
    ''' The first call queries the code service; later calls return the same cached list.
    ''' </summary>
    Public Function GetAllAddressTypeCodesForOwner() As ClientList(Of cCode)
        If _addressTypeListForOwner Is Nothing Then
            'the last parameter is not used
            Dim codePropertyID As Int32 = 17
            _addressTypeListForOwner = _codeService.GetCodeList(codePropertyID, True).cCodeList
        End If

        Return _addressTypeListForOwner

    End Function

    Public Function GetAllAddressTypeCodesForContact() As ClientList(Of cCode)
        If _addressTypeListForContact Is Nothing Then
            'the last parameter is not used
            Dim codePropertyID As Int32 = 17
            _addressTypeListForContact = _codeService.GetCodeList(codePropertyID, True).cCodeList
        End If

        Return _addressTypeListForContact

    End Function

    Public Function GetAllContactTypeCodes() As ClientList(Of cCode)
        If _contactTypeList Is Nothing Then
            'the last parameter is not used
            Dim codePropertyID As Int32 = 45
            _contactTypeList = _codeService.GetCodeList(codePropertyID, True).cCodeList
        End If

        Return _contactTypeList
    End Function

    ''' <summary>
    ''' An empty list until a valid zip code lookup replaces it.
    ''' </summary>
    Public Function GetCountyList() As ClientList(Of cCounty)
        If _countyList Is Nothing Then
            _countyList = New ClientList(Of cCounty)
        End If

        Return _countyList
    End Function

    ''' <summary>
    ''' Reports who changed the owner's contacts data last. The start value is the current address's
    ''' user and date, and any contact with a strictly later ModifyDt takes over. Example: address
    ''' changed at 10:00 by one user and a contact at 11:00 by another gives the second user and
    ''' 11:00; equal times keep the earlier pick. With no address, the date starts at Date.MinValue.
    ''' </summary>
    Friend Function GetLastModifiedValues() As System.Collections.Hashtable
        Dim result As Hashtable
        Dim user As String = String.Empty
        Dim theDate As DateTime = Date.MinValue

        If Not View.CurrentAddress Is Nothing Then
            user = View.CurrentAddress.ModifiedUserName
            theDate = View.CurrentAddress.ModifyDt
        End If

        For Each contact As cOwnerContact In View.CurrentOwner.cOwnerContactList
            If contact.ModifyDt > theDate Then
                theDate = contact.ModifyDt
                user = contact.ModifiedUserName
            End If
        Next

        ' A missing user name is stored as an empty string, so the "User" entry is never Nothing.
        If String.IsNullOrEmpty(user) Then
            user = ""
        End If
        result = New Hashtable
        result.Add("User", user)
        result.Add("Date", theDate)

        Return result

    End Function


    Public Function GetStateList() As ClientList(Of cState)
        If _stateList Is Nothing Then
            _stateList = New ClientList(Of cState)
        End If

        Return _stateList
    End Function

    ''' <summary>
    ''' Only a number of exactly five characters is looked up. Anything else, such as "1234.",
    ''' returns an empty lookup and leaves the cached lists alone. The number drops leading
    ''' zeros, so "02134" is sent as 2134. zipCode must not be Nothing.
    ''' </summary>
    Public Function GetZipCode(ByVal zipCode As String) As cZipCodeLookUp
        Dim returnValue As New cZipCodeLookUp
        Dim zipNumber As Integer

        If zipCode.Length = 5 AndAlso Integer.TryParse(zipCode, zipNumber) Then
            returnValue = _zipCodeService.GetZipCodeLookUp(zipNumber)
            ' A successful lookup overwrites the cached state and county lists that GetStateList
            ' and GetCountyList return.
            _stateList = returnValue.cStateList
            _countyList = returnValue.cCountyList

        End If

        Return returnValue
    End Function

    ''' <summary>
    ''' City, county and state are handled the same way: one match is assigned directly, several
    ''' open a popup, and none clears the field. A popup selection with an empty name leaves the
    ''' field unchanged. Calling GetZipCode also replaces the cached state and county lists.
    ''' </summary>
    Public Sub OnZipCodeChange(ByVal address As cOwnerAddress)
        'zipcode property changed... mostly from GUI changes
        If address IsNot Nothing AndAlso Not String.IsNullOrEmpty(address.ZipCode) AndAlso address.ZipCode.Length = 5 Then
            Dim lookUP As cZipCodeLookUp = GetZipCode(address.ZipCode)

            Dim cityCount As Integer = lookUP.cCityList.Count
            If cityCount = 1 Then
                'one, done
                address.City = lookUP.cCityList.Item(0).CityName
            ElseIf cityCount > 0 Then
                'more, create a popup, wait for return list with the selecte one
                WorkItem.RootWorkItem.State.Item("PopupInput") = lookUP.cCityList

                RaiseEvent ChooseCity(Me, New EventArgs)

                ' The ChooseCity handler must have stored a cCity in PopupOutput by now, since its
                ' CityName is read without a Nothing check.
                Dim workList As cCity = CType(WorkItem.RootWorkItem.State.Item("PopupOutput"), cCity)

                If Not String.IsNullOrEmpty(workList.CityName) Then

                    address.City = workList.CityName
                End If
            Else
                'empty
                address.City = String.Empty
            End If

            Dim countyCount As Integer = lookUP.cCountyList.Count

            If countyCount = 1 Then
                'one, done
                address.CountyNm = lookUP.cCountyList.Item(0).CountyName
            ElseIf countyCount > 0 Then
                'more, create a popup, wait for return list with the selecte one
                WorkItem.RootWorkItem.State.Item("PopupInput") = lookUP.cCountyList

                RaiseEvent ChooseCounty(Me, New EventArgs)

                ' The county popup also returns its choice through PopupOutput, which must hold a
                ' cCounty here.
                Dim workList As cCounty = CType(WorkItem.RootWorkItem.State.Item("PopupOutput"), cCounty)

                If Not String.IsNullOrEmpty(workList.CountyName) Then
                    address.CountyNm = workList.CountyName
                End If
            Else
                'empty

                address.CountyNm = String.Empty
            End If

            Dim stateCount As Integer = lookUP.cStateList.Count

            If stateCount = 1 Then
                'one, done
                address.State = lookUP.cStateList.Item(0).StateAbbreviation
            ElseIf stateCount > 0 Then
                'more, create a popup, wait for return list with the selecte one
                WorkItem.RootWorkItem.State.Item("PopupInput") = lookUP.cStateList

                RaiseEvent ChooseState(Me, New EventArgs)

                ' The state popup also returns its choice through PopupOutput, which must hold a
                ' cState here.
                Dim workList As cState = CType(WorkItem.RootWorkItem.State.Item("PopupOutput"), cState)

                If Not String.IsNullOrEmpty(workList.StateAbbreviation) Then
                    address.State = workList.StateAbbreviation
                End If

            Else
                'empty
                address.State = String.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picks the address to show in this order: the address saved by PrepareToSave, the first
    ''' address of type "P", the first of type "M", the view's current address, and otherwise
    ''' Guid.Empty. The contact ID changes only when a contact is current, so otherwise the previous
    ''' one is kept.
    ''' </summary>
    Public Overrides Sub SetViewContext()
        If View.CurrentOwner IsNot Nothing Then
            Context.Owner = View.CurrentOwner
        End If
        _addressID = Guid.Empty


        If _SaveAddressID.Equals(Guid.Empty) AndAlso View.CurrentOwner IsNot Nothing Then
            ' Every AddressTypeCd must be non-Nothing for Trim.
            For Each Address As cOwnerAddress In View.CurrentOwner.cOwnerAddressList

                If Address.AddressTypeCd.Trim = "P" Then
                    _addressID = Address.ID
                    Exit For
                End If
            Next
            If _addressID.Equals(Guid.Empty) Then
                For Each Address As cOwnerAddress In View.CurrentOwner.cOwnerAddressList

                    If Address.AddressTypeCd.Trim = "M" Then
                        _addressID = Address.ID
                        Exit For
                    End If
                Next
            End If
            If _addressID.Equals(Guid.Empty) Then
                If Not View.CurrentAddress Is Nothing Then
                    _addressID = View.CurrentAddress.ID
                End If
            End If
        Else
            _addressID = _SaveAddressID
        End If

        If View.CurrentContact IsNot Nothing Then
            _contactID = View.CurrentContact.ID

        End If
    End Sub

    Protected Overrides Sub SetViewFocus()
        View.SetFocus()
    End Sub

    ''' <summary>
    ''' An address type repeated case-insensitively by another address of the current owner records
    ''' result "9006" on that other address and stops the search at the first match. Both entities
    ''' are then checked through ValidateWicObject, and all results are shown together.
    ''' </summary>
    Friend Function Validate(ByVal ownerAddress As cOwnerAddress, ByVal ownerContact As cOwnerContact, ByVal currentObject As cWICBusinessObject) As Boolean

        Dim results As New Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults

        Dim isValid As Boolean = True
        If ownerAddress IsNot Nothing Then
            For Each address As cOwnerAddress In View.CurrentOwner.cOwnerAddressList
                If address IsNot ownerAddress Then
                    If Not String.IsNullOrEmpty(address.AddressTypeCd) AndAlso _
                    Not String.IsNullOrEmpty(ownerAddress.AddressTypeCd) AndAlso _
                    address.AddressTypeCd.Equals(ownerAddress.AddressTypeCd, StringComparison.InvariantCultureIgnoreCase) Then
                        Dim targetList As New List(Of String)
                        targetList.Add("Address Type")
                        results.AddResult(New WICValidationResult(targetList, "9006", address, "Address Type", Nothing, Nothing))
                        isValid = False
                        Exit For
                    End If
                End If
            Next
        End If
        ValidateWicObject(Of cOwnerAddress)(results, ownerAddress, currentObject, isValid)
        ValidateWicObject(Of cOwnerContact)(results, ownerContact, currentObject, isValid)

        ShowValidationResults(results)
        Return isValid
    End Function
    <ServiceDependency()> _
    Public WriteOnly Property ZipCodeService() As TALMEBEX.ZipCodeLookUpController.Interface.Services.IZipCodeService
        Set(ByVal Value As TALMEBEX.ZipCodeLookUpController.Interface.Services.IZipCodeService)
            _zipCodeService = Value
        End Set
    End Property

    ''' <summary>
    ''' After a finished save, only the grid buttons are disabled.
    ''' </summary>
    Protected Overrides Sub EndSave(ByVal isdone As Boolean)
        MyBase.EndSave(isdone)
        If isdone Then
            View.DisableGridButtonsOnly()
        End If

    End Sub
    ''' <summary>
    ''' The current address ID is recorded before the base save runs, so the context set up after
    ''' the save can reselect the same address.
    ''' </summary>
    Protected Overrides Sub PrepareToSave()
        If View.CurrentAddress IsNot Nothing Then
            View.PrepareToSave()
            _SaveAddressID = View.CurrentAddress.ID
        End If

        MyBase.PrepareToSave()

    End Sub

End Class
