' Converts a vendor owner between the client business object cVendorOwner and the service entity
' VendorOwner, in both directions, as an EntityMapperTranslator. Going to the service, it copies
' the fields, stamps insert and modify audit data from the current staff ID and the UTC clock, and
' hands each child list to the translator service. Coming back, it also records every scalar value
' in OriginalValues and derives local times, display dates and the modifier's user name. The staff
' ID and the user-name map come from the constructor or, when they are absent, from a LoginService
' created on demand.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services

Namespace EntityTranslators

    Public Class VendorOwnerTranslator
        Inherits EntityMapperTranslator(Of cVendorOwner, VendorOwner)

        ''' <summary>
        ''' Staff ID used for audit stamps; Guid.Empty, the default, means it is looked up through
        ''' LoginService each time a stamp is written.
        ''' </summary>
        Private _stfpId As Guid
        ''' <summary>
        ''' Map from staff ID to user name, used to fill ModifiedUserName; when Nothing, GetUserName
        ''' fills it lazily and then reuses it for later calls.
        ''' </summary>
        Private _users As Dictionary(Of Guid, String)

        ''' <summary>
        ''' Leaves both fields unset, so every audit stamp queries LoginService and the first name
        ''' lookup loads the user map.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Takes values the caller has already fetched, as ModuleController does at registration,
        ''' so stamping and name lookups need no LoginService call.
        ''' </summary>
        Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
            MyBase.New()
            _stfpId = stfpId
            _users = users
        End Sub

        ''' <summary>
        ''' Setting Guid.Empty here sends GetStfpID back to the LoginService fallback.
        ''' </summary>
        Public Overridable Property StfpID() As Guid
            Get
                Return _stfpId
            End Get
            Set(ByVal value As Guid)
                _stfpId = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the supplied staff ID, or, when it is empty, asks a new LoginService on every
        ''' call; the fetched ID is not stored back into _stfpId.
        ''' </summary>
        Private Function GetStfpID() As Guid
            Dim id As Guid = Guid.Empty

            If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
                Dim loginservice As ILoginService = New LoginService
                id = loginservice.GetStfpID()
            Else
                id = _stfpId
            End If

            Return id
        End Function

        ''' <summary>
        ''' Returns String.Empty when the ID is absent from the map or no map was obtained; if
        ''' GetUserNames returns Nothing, the load is tried again on the next call.
        ''' </summary>
        Private Function GetUserName(ByVal id As Guid) As String
            Dim un As String = String.Empty

            If _users Is Nothing Then
                Dim loginservice As ILoginService = New LoginService
                _users = loginservice.GetUserNames()

            End If
            ' The Nothing check covers a login service that returns no map.
            If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
                un = _users.Item(id)
            End If

            Return un
        End Function

        ''' <summary>
        ''' Builds the service entity for saving; the isNew and isChanged flags decide which audit
        ''' fields are restamped and which are carried over from the client object.
        ''' </summary>
        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVendorOwner) As VendorOwner
            Dim result As New VendorOwner

            result.isNew = value.isNew
            result.isChanged = value.isChanged

            result.ID = value.ID
            result.Name = value.Name
            result.AliasName = value.AliasName
            result.OwnershipTypeCd = value.OwnershipTypeCd
            result.BusinessAreaCode = value.BusinessAreaCode
            result.BusPhoneNr = value.BusPhoneNr
            result.BusPhoneExt = value.BusPhoneExt
            result.BusFaxNr = value.BusFaxNr
            result.BusFaxAreaCd = value.BusFaxAreaCd
            result.EmailAddress = value.EmailAddress
            result.TaxID = value.TaxID
            result.ACHBankName = value.ACHBankName
            result.ACHRoutingNumber = value.ACHRoutingNumber
            result.ACHAccountNumber = value.ACHAccountNumber
            result.Comment = value.Comment
            result.Status = value.Status

            ' Example: a new record gets GetStfpID() and the current UTC time for both the insert
            ' and modify pairs; an edited existing record keeps InsertStfpID and InsertDt as
            ' loaded but restamps the modify pair; an unchanged record keeps all four values as
            ' loaded.
            If value.isNew Then
                result.InsertStfpID = GetStfpID()
            Else
                result.InsertStfpID = value.InsertStfpID
            End If
            If value.isNew Then
                ' UTC is stored, and ServiceToBusiness converts it back with ToLocalTime for
                ' display.
                result.InsertDt = DateTime.UtcNow
            Else
                result.InsertDt = value.InsertDt
            End If
            If value.isChanged Or value.isNew Then
                result.ModifyStfpID = GetStfpID()
            Else
                result.ModifyStfpID = value.ModifyStfpID
            End If
            If value.isChanged Or value.isNew Then
                result.ModifyDt = DateTime.UtcNow
            Else
                result.ModifyDt = value.ModifyDt
            End If

            result.ACHAcctTypeCd = value.ACHAcctTypeCd
            ' Each child list, including the deleted-item lists, is converted by the translator
            ' service using the translator registered for that element type; the client lists must
            ' be non-null for ToArray to run.
            result.OwnerAddressList = service.Translate(Of OwnerAddress())(value.cOwnerAddressList.ToArray())
            result.OwnerAddressDeletedList = service.Translate(Of OwnerAddress())(value.cOwnerAddressDeletedList.ToArray())
            result.OwnerContactList = service.Translate(Of OwnerContact())(value.cOwnerContactList.ToArray())
            result.OwnerContactDeletedList = service.Translate(Of OwnerContact())(value.cOwnerContactDeletedList.ToArray())
            result.OwnerVendorListList = service.Translate(Of OwnerVendorList())(value.cOwnerVendorListList.ToArray())
            result.OwnerVendorListDeletedList = service.Translate(Of OwnerVendorList())(value.cOwnerVendorListDeletedList.ToArray())
            result.OwnerChainListList = service.Translate(Of OwnerChainList())(value.cOwnerChainListList.ToArray())
            result.OwnerChainListDeletedList = service.Translate(Of OwnerChainList())(value.cOwnerChainListDeletedList.ToArray())

            Return result
        End Function


        ''' <summary>
        ''' Builds the client object from a loaded entity and captures each scalar value as it
        ''' arrived.
        ''' </summary>
        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VendorOwner) As cVendorOwner
            Dim result As New cVendorOwner

            ' Clearing first makes OriginalValues hold exactly the values added below, keyed by
            ' property name.
            result.OriginalValues.Clear()

            result.ID = value.ID
            result.OriginalValues.Add("ID", value.ID)

            result.Name = value.Name
            result.OriginalValues.Add("Name", value.Name)

            result.AliasName = value.AliasName
            result.OriginalValues.Add("AliasName", value.AliasName)

            result.OwnershipTypeCd = value.OwnershipTypeCd
            result.OriginalValues.Add("OwnershipTypeCd", value.OwnershipTypeCd)

            result.BusinessAreaCode = value.BusinessAreaCode
            result.OriginalValues.Add("BusinessAreaCode", value.BusinessAreaCode)

            result.BusPhoneNr = value.BusPhoneNr
            result.OriginalValues.Add("BusPhoneNr", value.BusPhoneNr)

            result.BusPhoneExt = value.BusPhoneExt
            result.OriginalValues.Add("BusPhoneExt", value.BusPhoneExt)

            result.BusFaxNr = value.BusFaxNr
            result.OriginalValues.Add("BusFaxNr", value.BusFaxNr)

            result.BusFaxAreaCd = value.BusFaxAreaCd
            result.OriginalValues.Add("BusFaxAreaCd", value.BusFaxAreaCd)

            result.EmailAddress = value.EmailAddress
            result.OriginalValues.Add("EmailAddress", value.EmailAddress)

            result.TaxID = value.TaxID
            result.OriginalValues.Add("TaxID", value.TaxID)

            result.ACHBankName = value.ACHBankName
            result.OriginalValues.Add("ACHBankName", value.ACHBankName)

            result.ACHRoutingNumber = value.ACHRoutingNumber
            result.OriginalValues.Add("ACHRoutingNumber", value.ACHRoutingNumber)

            result.ACHAccountNumber = value.ACHAccountNumber
            result.OriginalValues.Add("ACHAccountNumber", value.ACHAccountNumber)

            result.Comment = value.Comment
            result.OriginalValues.Add("Comment", value.Comment)

            result.Status = value.Status
            result.OriginalValues.Add("Status", value.Status)

            result.InsertStfpID = value.InsertStfpID
            result.OriginalValues.Add("InsertStfpID", value.InsertStfpID)

            result.InsertDt = value.InsertDt
            result.OriginalValues.Add("InsertDt", value.InsertDt)
            ' ToLocalTime treats a UTC or unspecified DateTime as UTC, which matches the UtcNow
            ' stamps written by BusinessToService.
            result.LocalInsertDt = value.InsertDt.ToLocalTime()

            result.ModifyStfpID = value.ModifyStfpID
            result.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
            ' Resolved through the user map; an unknown staff ID yields an empty name.
            result.ModifiedUserName = GetUserName(value.ModifyStfpID)

            result.ModifyDt = value.ModifyDt
            result.OriginalValues.Add("ModifyDt", value.ModifyDt)
            ' ModifiedDate formats the stored UTC value while LocalModifiedDate formats local
            ' time, so near midnight they can show different days; for example, 23:30 UTC appears
            ' as the next day's date at UTC+2.
            result.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
            result.LocalModifiedDt = value.ModifyDt.ToLocalTime()
            result.LocalModifiedDate = value.ModifyDt.ToLocalTime().ToString("MM/dd/yyyy")
            result.ACHAcctTypeCd = value.ACHAcctTypeCd
            result.OriginalValues.Add("ACHAcctTypeCd", value.ACHAcctTypeCd)

            ' Child arrays are translated by the service and wrapped in ClientList; none of them
            ' are recorded in OriginalValues.
            Dim OwnerAddressListarray As cOwnerAddress() = service.Translate(Of cOwnerAddress())(value.OwnerAddressList)
            result.cOwnerAddressList = New ClientList(Of cOwnerAddress)(OwnerAddressListarray)
            Dim OwnerAddressDeletedListarray As cOwnerAddress() = service.Translate(Of cOwnerAddress())(value.OwnerAddressDeletedList)
            result.cOwnerAddressDeletedList = New ClientList(Of cOwnerAddress)(OwnerAddressDeletedListarray)
            Dim OwnerContactListarray As cOwnerContact() = service.Translate(Of cOwnerContact())(value.OwnerContactList)
            result.cOwnerContactList = New ClientList(Of cOwnerContact)(OwnerContactListarray)
            Dim OwnerContactDeletedListarray As cOwnerContact() = service.Translate(Of cOwnerContact())(value.OwnerContactDeletedList)
            result.cOwnerContactDeletedList = New ClientList(Of cOwnerContact)(OwnerContactDeletedListarray)
            Dim OwnerVendorListListarray As cOwnerVendorList() = service.Translate(Of cOwnerVendorList())(value.OwnerVendorListList)
            result.cOwnerVendorListList = New ClientList(Of cOwnerVendorList)(OwnerVendorListListarray)
            Dim OwnerVendorListDeletedListarray As cOwnerVendorList() = service.Translate(Of cOwnerVendorList())(value.OwnerVendorListDeletedList)
            result.cOwnerVendorListDeletedList = New ClientList(Of cOwnerVendorList)(OwnerVendorListDeletedListarray)
            Dim OwnerChainListListarray As cOwnerChainList() = service.Translate(Of cOwnerChainList())(value.OwnerChainListList)
            result.cOwnerChainListList = New ClientList(Of cOwnerChainList)(OwnerChainListListarray)
            Dim OwnerChainListDeletedListarray As cOwnerChainList() = service.Translate(Of cOwnerChainList())(value.OwnerChainListDeletedList)
            result.cOwnerChainListDeletedList = New ClientList(Of cOwnerChainList)(OwnerChainListDeletedListarray)

            Return result
        End Function

    End Class

End Namespace
