' Backs a vendor demographics screen: it validates a vendor with its addresses and contacts, fills
' city, county and state from a zip code lookup, and picks which local agencies the user may
' choose. GetZipCode caches the state and county lists, and OnZipCodeChange and FillZipCodeLists
' both refresh that cache through it. When a zip code yields several cities, counties or states,
' the choices go into the root work item's "PopupInput" state, a global popup event is raised, and
' the pick is read back from "PopupOutput". Validate gathers results in vendor, address and
' contact groups, turns each code into a message through the error message service, and sends the
' whole list out. Several lookups are cached in fields on first use: the read-only vendor list,
' the default area code, and the zip code state and county lists.
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.WinForms
Imports Microsoft.Practices.CompositeUI.Utility
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

Imports TALMEBEX.Infrastructure

Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.ZipCodeLookUpController.Interface.Services
Imports TALMEBEX.ZipCodeLookUpController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementProxyService
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.SecurityController.Interface.BusinessEntities
Imports TALMEBEX.SecurityController.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services

Public Class DemographicsPresenter
    Inherits VMPresenter(Of IDemographics)

    ''' <summary>
    ''' The three popup events share one protocol with OnZipCodeChange, which reads "PopupOutput"
    ''' right after raising the event. A subscriber must store the chosen item there before it
    ''' returns, or the code reads whatever value was left there earlier.
    ''' </summary>
    <EventPublication("PopupChooseCity", PublicationScope.Global)> _
    Public Event ChooseCity As EventHandler(Of EventArgs)
    <EventPublication("PopupChooseCounty", PublicationScope.Global)> _
    Public Event ChooseCounty As EventHandler(Of EventArgs)
    <EventPublication("PopupChooseState", PublicationScope.Global)> _
    Public Event ChooseState As EventHandler(Of EventArgs)

    Private _zipCodeService As IZipCodeService

    ''' <summary>
    ''' Injected by the CompositeUI container; GetZipCode is the only reader of the stored service.
    ''' </summary>
    <ServiceDependency()> Public WriteOnly Property ZipCodeService() As IZipCodeService
        Set(ByVal value As IZipCodeService)
            _zipCodeService = value
        End Set
    End Property

#Region "VendorDemographics"

    Private _cVendorAddress As cVendorAddress

    ''' <summary>
    ''' Replaced wholesale on each successful GetZipCode lookup; GetStateList and GetCountyList hand
    ''' out empty lists until then.
    ''' </summary>
    Private _stateList As ClientList(Of cState)
    Private _countyList As ClientList(Of cCounty)
    Private _contactTypeList As ClientList(Of cCode)

    ''' <summary>
    ''' Default indexed property keyed by view name. It uses the view's access for the current
    ''' vendor's local agency: no access gives an empty list; edit access with user-level permission
    ''' gives only the user's own agency behind a blank first entry; agency-level gives the agency
    ''' service's own list; other levels stay empty; read-only access gives GetLocalAgencies(True,
    ''' True).
    ''' </summary>
    Default Public ReadOnly Property MyLocalAgencies(ByVal viewName As String) As ClientList(Of cLocalAgency)
        Get
            Dim laService As ILocalAgencyService = WorkItem.Services.Get(Of ILocalAgencyService)()
            Dim securityService As ISecurityService = WorkItem.Services.Get(Of ISecurityService)()
            Dim localAgencies As New ClientList(Of cLocalAgency)
            Dim access As IUnitAccess
            access = GetAccess(viewName, View.CurrentVendor.LA_ID)
            If access IsNot Nothing Then
                If access.CanEdit Then
                    Select Case securityService.GetUpdatePermissionLevel(viewName)
                        Case Level.UserLevel
                            Dim loginService As ILoginService = WorkItem.Services.Get(Of ILoginService)()
                            Dim myLA As ClientList(Of cLocalAgency) = laService.GetMyLocalAgencies(False, False, True)
                            Dim cri As New Hashtable
                            cri.Add("ID", loginService.GetUserApplicationSetting().LAID)
                            ' Filters the user's agencies down to the one whose ID equals the LAID
                            ' in the user's application settings.
                            localAgencies = CType(myLA.FindIntheList(cri), ClientList(Of cLocalAgency))
                            ' The blank entry (empty Guid, id 0, empty name) is inserted at index
                            ' 0, ahead of the filtered agency.
                            Dim localAgency As New cLocalAgency()
                            localAgency.ID = System.Guid.Empty
                            localAgency.FFLocalAgencyID = 0S
                            localAgency.Name = String.Empty
                            localAgencies.Insert(0, localAgency)
                        Case Level.AgencyLevel
                            localAgencies = laService.GetMyLocalAgencies(True, False, True)
                    End Select
                Else
                    localAgencies = laService.GetLocalAgencies(True, True)
                End If
            End If
            Return localAgencies
        End Get
    End Property


    ''' <summary>
    ''' Not cached: every read asks the agency service again, and the empty list created first is
    ''' discarded.
    ''' </summary>
    Public ReadOnly Property AllLocalAgencies() As ClientList(Of cLocalAgency)
        Get
            Dim laService As ILocalAgencyService = WorkItem.Services.Get(Of ILocalAgencyService)()
            Dim localAgencies As New ClientList(Of cLocalAgency)
            localAgencies = laService.GetLocalAgencies(True)

            Return localAgencies
        End Get
    End Property

    'screndata object sent to the service for save and retrieve
    Private _service As IVendorManagementProxyService

    Private _translator As IEntityTranslatorService

    Private _data As cVendorDatasetEntity

    Private _addressTypeList As ClientList(Of cCode)

    ' Vendors II
    Private _vendorReadonlyList As ClientList(Of cVendorReadOnly)

    ''' <summary>
    ''' Cached by GetDefaultAreaCode and released in Dispose.
    ''' </summary>
    Private _defaultAreaCode As cSystemParameter
    Private _useFarmerMarket As String

    Private _vendorContactError As Boolean = False
    Private _vendorAddressError As Boolean = False
    Private _isEBTState As Boolean = False

    ''' <summary>
    ''' Reads the system parameter on every call and overwrites the field each time, so the field
    ''' only holds the latest value read.
    ''' </summary>
    Public ReadOnly Property UseFarmersMarket() As String
        Get
            Dim param As String = "ClinicServices.UseFarmersMarket"
            _useFarmerMarket = GetSystemParameter(param).CharacterValue
            Return _useFarmerMarket
        End Get
    End Property

    ''' <summary>
    ''' Reset to False at the start of each Validate call and set True when at least one address
    ''' result is produced.
    ''' </summary>
    Public Property VendorContactError() As Boolean
        Get
            Return Me._vendorContactError
        End Get
        Set(ByVal value As Boolean)
            Me._vendorContactError = value
        End Set
    End Property

    ''' <summary>
    ''' Same lifecycle as VendorContactError, driven by the address result group.
    ''' </summary>
    Public Property VendorAddressError() As Boolean
        Get
            Return Me._vendorAddressError
        End Get
        Set(ByVal value As Boolean)
            Me._vendorAddressError = value
        End Set
    End Property

    Public Overrides Sub OnViewReady()

        ' The base setup runs first, and only then is the status message set to "Ready" with the
        ' default cursor.
        MyBase.OnViewReady()
        'this call allows to setup initial state.
        Me.DisplayStatusMessage("Ready", System.Windows.Forms.Cursors.Default)
    End Sub

    Public Overrides Sub OnCloseView()
        MyBase.OnCloseView()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The base dispose runs before the cached default area code parameter is dropped, and only
        ' on a managed dispose.
        MyBase.Dispose(disposing)

        If disposing Then
            _defaultAreaCode = Nothing
        End If
    End Sub

    Protected Overrides Sub BindView()
        MyBase.View.BindAll()
    End Sub

    Protected Overrides Sub SetViewFocus()
        Me.View.SetFocus()
    End Sub

    ''' <summary>
    ''' Refreshes the cached state and county lists from the current address's zip; does nothing
    ''' when no address is current.
    ''' </summary>
    Public Sub FillZipCodeLists()
        If View.CurrentAddress IsNot Nothing Then
            GetZipCode(View.CurrentAddress.ZipCode)
        End If
    End Sub

    Protected Overrides Sub BindViewWithContext(ByVal makeReadOnly As Boolean)
        ' Binds the post-save state before the full bind, then locks the controls when the caller
        ' asks for read-only.
        MyBase.View.BindAftersave()
        MyBase.View.BindAll()

        If makeReadOnly Then
            MyBase.View.MakeControlReadOnly(True)
        End If
    End Sub

    ' Make the Base Presenters System Message Public to its view
    Public Sub RemoveSystemMessagePresenter()
        RemoveSystemMessage()
    End Sub

    Protected Overrides Sub PrepareControls()
        MyBase.View.PrepareControls()
    End Sub

    ''' <summary>
    ''' Lazy load; if the data service returns Nothing, the next call tries again.
    ''' </summary>
    Private Function ListVendorReadOnly() As ClientList(Of cVendorReadOnly)
        If _vendorReadonlyList Is Nothing Then
            _vendorReadonlyList = DataService.VendorReadonlyList
        End If

        Return _vendorReadonlyList
    End Function

    ''' <summary>
    ''' Never returns Nothing: an empty list is created if GetZipCode has not yet filled one.
    ''' </summary>
    Public Function GetStateList() As ClientList(Of cState)
        If _stateList Is Nothing Then
            _stateList = New ClientList(Of cState)
        End If
        Return _stateList
    End Function

    Public Function GetCountyList() As ClientList(Of cCounty)
        If _countyList Is Nothing Then
            _countyList = New ClientList(Of cCounty)
        End If
        Return _countyList
    End Function

    ''' <summary>
    ''' True when an address of the given type is on record for the owner; Validate reports code
    ''' 29552 when this is False.
    ''' </summary>
    Private Function CheckOwnerAddressTypeExists(
                    ByVal addressType As String,
                    ByVal ownerId As Guid) As Boolean

        If GetOwnerAddress(ownerId, addressType) IsNot Nothing Then
            Return True
        End If

        Return False
    End Function

    'Check given chinId whether the given address type exists in db

    Private Function CheckChainAddressTypeExists(
                    ByVal addressType As String,
                    ByVal chainId As Guid) As Boolean

        If GetChainAddress(chainId, addressType) IsNot Nothing Then
            Return True
        End If

        Return False

    End Function
    'Check given vendorowner is in db
    Private Function CheckVendorOwnerExists(ByVal ownerId As Guid) As Boolean

        ' Existence is judged by GetOwnerAddressList returning anything; a list that is empty but
        ' not Nothing still counts as an existing owner.
        If GetOwnerAddressList(ownerId) IsNot Nothing Then
            Return True
        End If

        Return False

    End Function

    Public Function IsEBTState() As Boolean

        IsEBTState = DataService.IsEbtFoodDelivery()

    End Function

    Public Function IsOnlineEBT() As Boolean?

        IsOnlineEBT = DataService.IsOnlineEBT().Value

    End Function

    'Rule 4428
    'Check given vendorchain is in db

    Private Function CheckVendorChainExists(ByVal chainId As Guid) As Boolean

        ' Same rule as CheckVendorOwnerExists, applied to the chain's address list.
        If GetChainAddressList(chainId) IsNot Nothing Then
            Return True
        End If

        Return False

    End Function

    'Address Type Cannot occur more then once

    Private Function AddressCodeIsUnique(ByVal code As String) As Boolean
        ' A count below 2 passes, so one matching address is allowed. With address types P, M, P,
        ' the count for P is 2 and the check fails.
        Return AddressCodeOccuranceCount(code) < 2
    End Function

    'Address Type Cannot occur more then once

    Private Function AddressCodeOccuranceCount(ByVal code As String) As Integer
        ' FindIntheList writes the matches into res. It searches the view's current vendor, not
        ' the vendor object passed to Validate.
        Dim res As New ClientList(Of cVendorAddress)
        Dim findList As New Hashtable

        findList.Add("AddressTypeCd", code)
        View.CurrentVendor.cVendorAddressList.FindIntheList(findList, res)

        Return res.Count
    End Function
    'Rule 4427
    'check Name is unique
    Private Function NameExists(ByVal name As String) As Integer
        Dim occurrences As Integer = 0
        For Each vReadOnly As cVendorReadOnly In Me.ListVendorReadOnly
            If String.IsNullOrEmpty(vReadOnly.StoreName) = False Then
                If String.Compare(vReadOnly.StoreName.Trim, name.Trim, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    occurrences += 1
                End If
            End If
        Next vReadOnly
        Return occurrences
    End Function

    'Rule 4427
    'check AliasName is unique
    Private Function AliasNameExists(ByVal name As String, ByVal Id As Guid) As Integer

        Dim occurrences As Integer = 0
        For Each vReadOnly As cVendorReadOnly In Me.ListVendorReadOnly
            If String.IsNullOrEmpty(vReadOnly.AliasName) = False Then
                If Id <> vReadOnly.ID Then
                    If String.Compare(vReadOnly.AliasName.Trim, name.Trim, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                        occurrences += 1
                    End If
                End If
            End If
        Next vReadOnly
        Return occurrences
    End Function

    'Rule 4426
    'VendorID is required, integer and cannot be 0 to save
    Private Function CheckIdUnique(ByVal vendorId As Integer, ByVal Id As Guid) As Byte
        Dim occurrences As Byte = 0
        If ListVendorReadOnly() IsNot Nothing Then
            For Each vReadOnly As cVendorReadOnly In Me.ListVendorReadOnly
                If vendorId = vReadOnly.FFVendorID AndAlso Id <> vReadOnly.ID Then
                    occurrences += CByte(1)
                End If
            Next vReadOnly
        End If
        Return occurrences
    End Function

    ''' <summary>
    ''' Finds the vendor by ID. When its stored owner differs from ownerId, it returns True if any
    ''' status code, trimmed, is "A". Example: stored owner X, new owner Y, statuses "I" and "A"
    ''' gives True. A stored owner of Nothing makes the lifted comparison Nothing, so the check is
    ''' skipped.
    ''' </summary>
    Private Function CheckNewOwnerToActiveVendor(ByVal Id As Guid, ByVal ownerId As Guid) As Boolean
        For Each vReadOnly As cVendorReadOnly In Me.ListVendorReadOnly
            If Id = vReadOnly.ID Then
                Dim temp As Guid? = vReadOnly.VOwn_ID
                If Not (ownerId = temp) Then
                    For Each status As cVendorStatusReadOnly In vReadOnly.cVendorStatusReadOnlyList
                        If status.VendorStatusCd.Trim = "A" Then
                            Return True
                        End If
                    Next status
                End If
            End If
        Next vReadOnly
        Return False
    End Function

    'check address and contact types are unique
    'Contact types can only be used once by address type
    Private Function ContactTypeUnique(ByVal contactType As String, ByVal addressType As String) As Boolean

        Return Me.ContactTypeCount(contactType, addressType) < 2   'Required data validation

    End Function

    Private Function ContactTypeCount(ByVal contactType As String, ByVal addressType As String) As Integer

        Dim nos As Integer = 0
        ' Each contact that matches both codes, trimmed and compared without case, adds one to the
        ' count.
        For Each contact As cVendorContact In Me.View.VendorContactList

            If Me.ContactTypeExists(contact, contactType) AndAlso Me.AddressTypeExists(contact, addressType) Then
                nos += 1
            End If

        Next contact

        Return nos

    End Function

    ''' <summary>
    ''' Unlike AddressTypeExists, this is an exact, case-sensitive match with no trimming.
    ''' </summary>
    Public Function ContactWithAddressTypeExists(ByVal addressType As String) As Boolean
        For Each contact As cVendorContact In Me.View.VendorContactList
            If contact.AddressTypeCd = addressType Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Function ContactTypeExists(ByVal instance As cVendorContact, ByVal Type As String) As Boolean
        Dim x As String = instance.ContactTypeCd
        Dim y As String = Type
        ' Either code being Nothing means no match; a blank contact type also never matches
        ' anything.
        If x Is Nothing Or y Is Nothing Then
            Return False
        ElseIf String.IsNullOrWhiteSpace(x.Trim) Then
            Return False
        Else
            x = x.Trim
            y = y.Trim
            Return String.Compare(x, y, StringComparison.InvariantCultureIgnoreCase) = 0
        End If
    End Function

    ''' <summary>
    ''' Unlike ContactTypeExists there is no blank check, so an address type of " " matches a Type
    ''' of "" once both are trimmed.
    ''' </summary>
    Private Function AddressTypeExists(ByVal instance As cVendorContact, ByVal Type As String) As Boolean
        Dim x As String = instance.AddressTypeCd
        Dim y As String = Type
        If x Is Nothing Or y Is Nothing Then
            Return False
        Else
            x = x.Trim
            y = y.Trim
            Return String.Compare(x, y, StringComparison.InvariantCultureIgnoreCase) = 0
        End If
    End Function

    ''' <summary>
    ''' The parameter is loaded once. Nothing becomes an empty string and other values are trimmed,
    ''' written back into the cached parameter object itself, so later calls skip the clean-up.
    ''' </summary>
    Protected Function GetDefaultAreaCode() As String
        If _defaultAreaCode Is Nothing Then
            Dim _strDefaultAreaCde As String = "System.DefaultAreaCode"
            _defaultAreaCode = GetSystemParameter(_strDefaultAreaCde)

            If _defaultAreaCode.CharacterValue Is Nothing Then
                _defaultAreaCode.CharacterValue = String.Empty
            Else
                _defaultAreaCode.CharacterValue = _defaultAreaCode.CharacterValue.Trim
            End If
        End If
        Return _defaultAreaCode.CharacterValue
    End Function

    ''' <summary>
    ''' The lookup from the zip code service is returned, and its state and county lists replace the
    ''' cached ones as a side effect. Because Integer.TryParse accepts a sign and surrounding
    ''' spaces, five-character inputs such as " 1234" or "-1234" also reach the service.
    ''' </summary>
    Public Function GetZipCode(ByVal zipCode As String) As cZipCodeLookUp

        Dim zipCodeLookUp As cZipCodeLookUp = New cZipCodeLookUp
        If Not String.IsNullOrEmpty(zipCode) AndAlso Not String.IsNullOrEmpty(zipCode.Trim) Then
            ' Only 5-character numbers are looked up. The number drops leading zeros ("02134"
            ' becomes 2134). Other input, such as "1234A", returns a fresh lookup and leaves the
            ' cached lists unchanged.
            Dim zipNumber As Integer
            If zipCode.Length = 5 AndAlso Integer.TryParse(zipCode, zipNumber) Then
                zipCodeLookUp = Me._zipCodeService.GetZipCodeLookUp(zipNumber)

                ' Gets State & County lists
                Me._stateList = zipCodeLookUp.cStateList
                Me._countyList = zipCodeLookUp.cCountyList
            End If
        End If
        Return zipCodeLookUp
    End Function

    Public Function AddNewVendorAddress() As cVendorAddress
        ' The new address is tied to the current vendor by ID and Parent but is not added to any
        ' list here; AddressTypeCodes(True, True) is evaluated twice, once for the constructor and
        ' once for AddressCode.
        Return New cVendorAddress(True, Me.View.CurrentVendor.ID, AddressTypeCodes(True, True)) With {.Parent = Me.View.CurrentVendor, .AddressCode = AddressTypeCodes(True, True)}

    End Function

    Public Function AddNewVendorContact() As cVendorContact
        ' New contacts start with the system default area code, trimmed, or empty when the
        ' parameter has no value.
        Return New cVendorContact(True, Me.View.CurrentVendor.ID, GetDefaultAreaCode()) With {.Parent = Me.View.CurrentVendor}

    End Function

    Protected Overrides Sub SaveData()
        ' The current address ID is recorded on the view before the base save runs; the unit of
        ' work name is set only after the save returns.
        If Me.View.CurrentAddress IsNot Nothing Then
            Me.View.CurrentItemID = Me.View.CurrentAddress.ID
        End If
        MyBase.SaveData()
        _currentUnitOfWork = "Vendors"
    End Sub

    Protected Overrides Sub PrepareToClose()
        ' Base preparation runs before the view's own close preparation.
        MyBase.PrepareToClose()
        Me.View.PrepareToClose()
    End Sub

    ''' <summary>
    ''' Runs only for a zip of exactly five characters. City, county and state are each settled the
    ''' same way: one match is taken directly, several go through a popup, and none clears the
    ''' field. For example, three cities for one zip put all three into "PopupInput" and raise
    ''' ChooseCity.
    ''' </summary>
    Public Sub OnZipCodeChange(ByVal address As cVendorAddress)
        If String.IsNullOrEmpty(address.ZipCode) = False Then
            If address.ZipCode.Length = 5 Then
                Dim z As cZipCodeLookUp = GetZipCode(address.ZipCode)
                Select Case z.cCityList.Count
                    Case 1
                        address.City = z.cCityList(0).CityName

                    ' Placed after Case 1, this branch covers two or more matches.
                    Case Is > 0
                        WorkItem.RootWorkItem.State("PopupInput") = z.cCityList
                        RaiseEvent ChooseCity(Me, New EventArgs)
                        ' The pick comes back from "PopupOutput"; an empty city name leaves the
                        ' address city unchanged.
                        Dim c As cCity = WorkItem.RootWorkItem.State("PopupOutput")
                        If Not String.IsNullOrEmpty(c.CityName) Then
                            address.City = c.CityName
                        End If

                    Case Else
                        address.City = String.Empty
                End Select

                Select Case z.cCountyList.Count
                    Case 1
                        Dim c As cCounty = z.cCountyList(0)
                        address.CountyNm = z.cCountyList(0).CountyName

                    Case Is > 0
                        WorkItem.RootWorkItem.State("PopupInput") = z.cCountyList
                        RaiseEvent ChooseCounty(Me, New EventArgs)

                        ' Same read-back as the city popup; an empty county name keeps the current
                        ' county.
                        Dim c As cCounty = WorkItem.RootWorkItem.State("PopupOutput")
                        If Not String.IsNullOrEmpty(c.CountyName) Then
                            address.CountyNm = c.CountyName
                        End If

                    Case Else
                        address.CountyNm = String.Empty
                End Select

                Select Case z.cStateList.Count
                    Case 1
                        Dim c As cState = z.cStateList(0)
                        address.State = z.cStateList(0).StateAbbreviation

                    Case Is > 0
                        WorkItem.RootWorkItem.State("PopupInput") = z.cStateList
                        RaiseEvent ChooseState(Me, New EventArgs)

                        ' An empty state abbreviation from the popup keeps the current state.
                        Dim c As cState = WorkItem.RootWorkItem.State("PopupOutput")
                        If Not String.IsNullOrEmpty(c.StateAbbreviation) Then
                            address.State = c.StateAbbreviation
                        End If

                    Case Else
                        address.State = String.Empty
                End Select

            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs the owner or chain address rules, vendor id rules, name rules, vendor attribute
    ''' validation, required physical address and primary contact, then address and contact
    ''' validation. It returns True only when no message of a blocking kind was collected. Messages
    ''' of other kinds are still sent but do not fail the call.
    ''' </summary>
    Public Function Validate(ByVal item As cVendor,
                             ByVal Address As cVendorAddress) As Boolean
        Dim results As New ValidationResults
        Dim vendorresults As New ValidationResults
        Dim addressResults As New ValidationResults
        Dim contactResults As New ValidationResults
        Dim errorMessageService As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim _publicErrorDcList As New ClientList(Of cErrorMessage)
        VendorContactError = False
        VendorAddressError = False

        ' The shared message buffer is cleared so text from an earlier call cannot turn this
        ' result into False.
        _strErrorMsg.Length = 0

        ' These flags allow only one duplicate message per kind. addressTypeNotUnique is shared,
        ' so once the address type is flagged, no contact duplicate is reported, and after the
        ' first contact duplicate no later contact is checked.
        Dim nameNotUnique As Boolean = False
        Dim aliasNameNotUnique As Boolean = False
        Dim addressTypeNotUnique As Boolean = False

        'if owner is not sent for Owner address type  or any other
        If item IsNot Nothing AndAlso Address IsNot Nothing AndAlso Address.AddressUseCd IsNot Nothing Then
            ' Use code "O" needs a non-empty owner that exists and already has an address of this
            ' type. A missing or unknown owner gives 29553, and an owner without that address type
            ' gives 29552. Code "C" applies the same rules to the chain, and other codes skip this
            ' block.
            If Address.AddressUseCd.Trim() = "O" Then
                If item.VOwn_ID IsNot Nothing AndAlso (item.VOwn_ID = Guid.Empty) = False Then
                    If CheckVendorOwnerExists(item.VOwn_ID.Value) Then
                        If CheckOwnerAddressTypeExists(Address.AddressTypeCd, item.VOwn_ID.Value) = False Then
                            Dim p As New List(Of String)
                            p.Add("Owner")
                            vendorresults.AddResult(New WICValidationResult(p, "29552", View.CurrentAddress, "Owner", Nothing, Nothing))
                        End If
                    Else
                        Dim p As New List(Of String)
                        p.Add("Owner")
                        vendorresults.AddResult(New WICValidationResult(p, "29553", View.CurrentAddress, "Owner", Nothing, Nothing))
                    End If
                Else
                    Dim p As New List(Of String)
                    p.Add("Owner")
                    vendorresults.AddResult(New WICValidationResult(p, "29553", View.CurrentAddress, "Owner", Nothing, Nothing))
                End If

            ElseIf Address.AddressUseCd.Trim() = "C" Then
                If item.Chain_ID IsNot Nothing AndAlso (item.Chain_ID = Guid.Empty) = False Then
                    If CheckVendorChainExists(item.Chain_ID.Value) Then
                        If CheckChainAddressTypeExists(Address.AddressTypeCd, item.Chain_ID.Value) = False Then
                            Dim p As New List(Of String)
                            p.Add("Chain")
                            vendorresults.AddResult(New WICValidationResult(p, "29552", View.CurrentAddress, "Chain", Nothing, Nothing))
                        End If
                    Else
                        Dim p As New List(Of String)
                        p.Add("Chain")
                        vendorresults.AddResult(New WICValidationResult(p, "29553", View.CurrentAddress, "Chain", Nothing, Nothing))
                    End If
                Else
                    Dim p As New List(Of String)
                    p.Add("Chain")
                    vendorresults.AddResult(New WICValidationResult(p, "29553", View.CurrentAddress, "Chain", Nothing, Nothing))
                End If
            End If
        End If

        'check if vendorid is 0 or negative then just throw the vakidation messgaes of validator class in such cases
        If item IsNot Nothing Then
            ' A vendor id of 0 skips the id rules here, leaving that case to the attribute
            ' validators.
            If item.FFVendorID <> 0 Then 'Vendorid is not provided 
                ' For EBT food delivery that is not online, ids longer than four characters fail:
                ' 12345 has length 5 and gives 29807, and so does -1234 because the sign is
                ' counted.
                If DataService.IsEbtFoodDelivery() AndAlso Not DataService.IsOnlineEBT() AndAlso item.FFVendorID.ToString.Length > 4 Then
                    Dim p As New List(Of String)
                    vendorresults.AddResult(New WICValidationResult(p, "29807", Me, "Vendor Id", Nothing, Nothing))
                End If
                If Me.CheckIdUnique(item.FFVendorID, item.ID) > (0) Then
                    Dim p As New List(Of String)
                    p.Add("Vendor ID")
                    'the terms "Name" and "Vendor" take the place of "ParentName" and "ChildName" respectively.
                    vendorresults.AddResult(New WICValidationResult(p, "9006", Me, "Vendor ID", Nothing, Nothing))
                End If

                ' A changed owner on a vendor that has an active status gives 29556.
                If item.VOwn_ID IsNot Nothing Then
                    If item.VOwn_ID.Equals(Guid.Empty) = False Then
                        If CheckNewOwnerToActiveVendor(item.ID, item.VOwn_ID.Value) Then
                            Dim p As New List(Of String)
                            '"You cannot save data changes in the Owner Name section unless you first select a reason from the Reason dropdown and the details are entered in the Reason Detail textbox under Owner Details.  To select a reason, the vendor must be inactivated by selecting a termination reason in Step 3 in the ‘Vendor Status’ tab of the Site Detail window."
                            vendorresults.AddResult(New WICValidationResult(p, "29556", Me, "Owner", Nothing, Nothing))
                        End If
                    End If
                End If
            End If

            ' Runs only when alias and store name are both set. An alias equal to the vendor's own
            ' store name gives 29000. Otherwise the alias is checked against every store name and
            ' then against other vendors' aliases, and only the first clash found is reported as
            ' 29555.
            If item.AliasName IsNot Nothing AndAlso item.StoreName IsNot Nothing Then
                If String.Compare(item.AliasName.Trim, item.StoreName.Trim, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    Dim p As New List(Of String)
                    p.Add("Vendor Name")
                    'the terms "Name" and "Vendor" take the place of "ParentName" and "ChildName" respectively.
                    vendorresults.AddResult(New WICValidationResult(p, "29000", Me, "Vendor Alias Name", Nothing, Nothing))
                Else
                    If Not nameNotUnique AndAlso Me.NameExists(item.AliasName) <> 0 Then
                        Dim p As New List(Of String)
                        p.Add("Name")
                        'the terms "Name" and "Vendor" take the place of "ParentName" and "ChildName" respectively.
                        vendorresults.AddResult(New WICValidationResult(p, "29555", item, "Name", Nothing, Nothing))
                        nameNotUnique = True
                    ElseIf Not aliasNameNotUnique AndAlso Me.AliasNameExists(item.AliasName, item.ID) <> 0 Then
                        Dim p As New List(Of String)
                        p.Add("Alias Name")
                        'the terms "Name" and "Vendor" take the place of "ParentName" and "ChildName" respectively.
                        vendorresults.AddResult(New WICValidationResult(p, "29555", item, "Alias Name", Nothing, Nothing))
                        aliasNameNotUnique = True
                    End If
                End If
            End If
            ' Attribute-based Enterprise Library validation of the vendor object runs after the
            ' custom vendor rules.
            vendorresults.AddAllResults(Microsoft.Practices.EnterpriseLibrary.Validation.Validation.Validate(Of cVendor)(item))
            ' At least one address with type code "P" is required; with no addresses at all, or
            ' none typed "P", the result is 29557.
            If item.cVendorAddressList.Count = 0 Then
                Dim p As New List(Of String)
                p.Add("Physical Address")
                'the OwnValue takes the place of "parentname."
                vendorresults.AddResult(New WICValidationResult(p, "29557", item, "Physical Address", Nothing, Nothing))
            Else
                Dim addressListHash As New Hashtable
                addressListHash.Add("AddressTypeCd", "P")
                If item.cVendorAddressList.FindFirstInTheList(addressListHash) Is Nothing Then
                    Dim p As New List(Of String)
                    p.Add("Physical Address")
                    'the OwnValue takes the place of "parentname."
                    vendorresults.AddResult(New WICValidationResult(p, "29557", item, "Physical Address", Nothing, Nothing))
                End If
            End If

            ' The contact requirement is checked only when an address with a type code is
            ' supplied: some contact must have both address type "P" and contact type "P",
            ' otherwise 29558.
            If Address IsNot Nothing AndAlso Address.AddressTypeCd IsNot Nothing Then
                If item.cVendorContactList.Count = 0 Then
                    Dim p As New List(Of String)
                    p.Add("Contact Address")
                    'the OwnValue takes the place of "parentname."
                    vendorresults.AddResult(New WICValidationResult(p, "29558", item, "Contact Address", Nothing, Nothing))
                Else
                    Dim contactListHash As New Hashtable
                    contactListHash.Add("AddressTypeCd", "P")
                    contactListHash.Add("ContactTypeCd", "P")
                    If item.cVendorContactList.FindFirstInTheList(contactListHash) Is Nothing Then
                        Dim p As New List(Of String)
                        p.Add("Contact Address")
                        'the OwnValue takes the place of "parentname."
                        vendorresults.AddResult(New WICValidationResult(p, "29558", item, "Contact Address", Nothing, Nothing))
                    End If
                End If
            End If
        End If

        If Address IsNot Nothing Then

            ' Attribute validation of the address runs first, then the address-type uniqueness
            ' rule against the view's current vendor.
            addressResults.AddAllResults(Microsoft.Practices.EnterpriseLibrary.Validation.Validation.Validate(Of cVendorAddress)(Address))
            'Must Unique
            If addressTypeNotUnique = False AndAlso Me.AddressCodeIsUnique(Address.AddressTypeCd) = False Then
                Dim p As New List(Of String)
                p.Add("Address Type")
                'the terms "Name" and "Vendor" take the place of "ParentName" and "ChildName" respectively.
                addressResults.AddResult(New WICValidationResult(p, "9006", Address, "Address Type", Nothing, Nothing))
                addressTypeNotUnique = True
            End If
        End If

        ' Contacts come from the view's current vendor rather than from item, and each is
        ' attribute-validated before its uniqueness check.
        For Each contact As cVendorContact In View.CurrentVendor.cVendorContactList

            contactResults.AddAllResults(Microsoft.Practices.EnterpriseLibrary.Validation.Validation.Validate(Of cVendorContact)(contact))

            If addressTypeNotUnique = False AndAlso Me.ContactTypeUnique(contact.ContactTypeCd, contact.AddressTypeCd) = False Then
                Dim p As New List(Of String)
                p.Add("Address Type")
                'the terms "Name" and "Vendor" take the place of "ParentName" and "ChildName" respectively.
                contactResults.AddResult(New WICValidationResult(p, "29550", contact, "Contact Type", Nothing, Nothing))
                addressTypeNotUnique = True
            End If
        Next

        ' Groups are merged in vendor, address, contact order; any result in the address or
        ' contact group raises the matching error flag.
        For Each v As WICValidationResult In vendorresults
            results.AddResult(v)
        Next v
        For Each v As WICValidationResult In addressResults
            results.AddResult(v)
            VendorAddressError = True
        Next v
        For Each v As WICValidationResult In contactResults
            results.AddResult(v)
            VendorContactError = True
        Next v

        For Each v As WICValidationResult In results
            ' Each result's Message holds a numeric error code, which is used to fetch the message
            ' template that the result's parameters are then formatted into.
            Dim c As cErrorMessage = errorMessageService.GetErrorMessage(Convert.ToInt32(v.Message))
            c.PublicErrorDc = String.Format(c.PublicErrorDc, v.Parameters)

            ' Only messages with no box type or box type 16 go into the buffer, and only those
            ' make Validate return False; every message goes into the list that is sent.
            If c.MessageBoxType Is Nothing OrElse c.MessageBoxType.Value = 16 Then
                _strErrorMsg.Append(String.Concat(c.PublicErrorDc, ControlChars.NewLine))
            End If
            _publicErrorDcList.Add(c)
        Next

        ' The list is sent on every call, even when it is empty.
        OnSendMessages(Me, New TALMEBEX.Infrastructure.Interface.EventArgs(Of ClientList(Of cErrorMessage))(_publicErrorDcList))

        Return _strErrorMsg.Length = 0
    End Function

#End Region


    ''' <summary>
    ''' Subscribes to the "Perform Screen Task" topic on the user interface thread and hands the
    ''' request straight to the view.
    ''' </summary>
    <EventSubscription("Perform Screen Task", Thread:=ThreadOption.UserInterface)> _
    Public Sub PerformScreenTask(ByVal sender As Object, ByVal e As EventArgs)
        View.PerformScreenTask()
    End Sub

End Class
