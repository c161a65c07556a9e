' Converts an owner's vendor record between the client-side entity and the service-side object.
' The vendor's live and deleted address lists go along, and the supplied translator service
' converts each address. On the way out, the change flags and vendor fields are copied across
' unchanged. On the way in, each field is also recorded in the entity's OriginalValues under its
' property name, which gives the client a snapshot of the values as loaded.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services

Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

Imports Service = TALMEBEX.Services.VendorManagement.BusinessObjects
Imports BO = TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

Namespace EntityTranslators

    ' ''' <summary>
    ' ''' Entity Translator for OwnerVendorList service business object
    ' ''' </summary>
    ' ''' <remarks></remarks>
    Public Class OwnerVendorListTranslator
        Inherits EntityMapperTranslator(Of BO.cOwnerVendorList, Service.OwnerVendorList)

        'Define a Local variable to store the Stateless Field.
        Private _stfpId As Guid
        'Define a Local variable to store the Stateless Field.
        Private _users As Dictionary(Of Guid, String)
        Public Sub New()
            'Empty Constructor
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Lets a caller supply the staff GUID and a GUID-to-name map up front. The parameterless
        ''' constructor leaves the GUID as Guid.Empty and the map as Nothing.
        ''' </summary>
        Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
            Me._stfpId = stfpId
            Me._users = users
        End Sub

        ''' <summary>
        ''' Public access to the staff GUID held by this translator, so it can be set after
        ''' construction.
        ''' </summary>
        Public Overridable Property StfpID() As Guid
            Get
                Return _stfpId
            End Get
            Set(ByVal value As Guid)
                _stfpId = value
            End Set
        End Property

        Private Function GetStfpID() As Guid
            Dim rtnID As Guid = Guid.Empty

            If (Me._stfpId.Equals(Nothing) OrElse Me._stfpId.Equals(Guid.Empty)) Then
                Dim service As ILoginService = New LoginController.Services.LoginService()
                rtnID = service.GetStfpID
            Else
                rtnID = Me._stfpId
            End If

            Return rtnID

        End Function
        Private Function GetUserName(ByVal id As Guid) As String

            Dim rtnStr As String = String.Empty

            If (Me._users Is Nothing) Then
                Dim service As ILoginService = New LoginController.Services.LoginService()
                Me._users = service.GetUserNames
            End If


            If ((Me._users IsNot Nothing) AndAlso Me._users.ContainsKey(id)) Then
                rtnStr = Me._users.Item(id)
            End If


            Return rtnStr

        End Function
        ''' <summary>
        ''' Copies the isNew and isChanged flags along with the data, so the service object carries
        ''' the client's change state. No insert or modify audit stamps are set for this type.
        ''' </summary>
        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cOwnerVendorList) As Service.OwnerVendorList

            Dim rtnObj As New Service.OwnerVendorList

            rtnObj.isNew = value.isNew
            rtnObj.isChanged = value.isChanged
            rtnObj.ID = value.ID
            rtnObj.VOwn_ID = value.VOwn_ID
            rtnObj.FFVendorID = value.FFVendorID
            rtnObj.StoreName = value.StoreName
            rtnObj.StreetAddrLine1 = value.StreetAddrLine1
            rtnObj.City = value.City
            rtnObj.LA_ID = value.LA_ID
            rtnObj.VendorStatusCd = value.VendorStatusCd
            rtnObj.Chain_ID = value.Chain_ID
            rtnObj.ACHDataCd = value.ACHDataCd
            rtnObj.FFLocalAgencyID = value.FFLocalAgencyID
            rtnObj.StatusCodeDc = value.StatusCodeDc

            ' Both address lists must be non-Nothing, since ToArray is called on each. The deleted
            ' addresses go in their own property, which keeps them apart from the current ones on
            ' the service object.
            rtnObj.VendorAddressList = service.Translate(Of Service.VendorAddress())(value.cVendorAddressList.ToArray())
            rtnObj.VendorAddressDeletedList = service.Translate(Of Service.VendorAddress())(value.cVendorAddressDeletedList.ToArray())

            Return rtnObj

        End Function

        ''' <summary>
        ''' Builds a fresh client entity from a service object. The isNew and isChanged flags are
        ''' not read from the service object, so they keep whatever values a new cOwnerVendorList
        ''' starts with.
        ''' </summary>
        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.OwnerVendorList) As cOwnerVendorList

            Dim cOwnerVendorList As New cOwnerVendorList
            ' Clearing first makes the snapshot start empty, so it holds only the values added
            ' below from this service object.
            cOwnerVendorList.OriginalValues.Clear()

            cOwnerVendorList.ID = value.ID
            ' Each field is set and then recorded under its own property name; for example,
            ' VOwn_ID is stored under the key "VOwn_ID". A field added to this mapping needs both
            ' lines, or the snapshot will lack it.
            cOwnerVendorList.OriginalValues.Add("ID", value.ID)
            cOwnerVendorList.VOwn_ID = value.VOwn_ID
            cOwnerVendorList.OriginalValues.Add("VOwn_ID", value.VOwn_ID)
            cOwnerVendorList.FFVendorID = value.FFVendorID
            cOwnerVendorList.OriginalValues.Add("FFVendorID", value.FFVendorID)
            cOwnerVendorList.StoreName = value.StoreName
            cOwnerVendorList.OriginalValues.Add("StoreName", value.StoreName)
            cOwnerVendorList.StreetAddrLine1 = value.StreetAddrLine1
            cOwnerVendorList.OriginalValues.Add("StreetAddrLine1", value.StreetAddrLine1)
            cOwnerVendorList.City = value.City
            cOwnerVendorList.OriginalValues.Add("City", value.City)
            cOwnerVendorList.LA_ID = value.LA_ID
            cOwnerVendorList.OriginalValues.Add("LA_ID", value.LA_ID)
            cOwnerVendorList.VendorStatusCd = value.VendorStatusCd
            cOwnerVendorList.OriginalValues.Add("VendorStatusCd", value.VendorStatusCd)
            cOwnerVendorList.Chain_ID = value.Chain_ID
            cOwnerVendorList.OriginalValues.Add("Chain_ID", value.Chain_ID)
            cOwnerVendorList.ACHDataCd = value.ACHDataCd
            cOwnerVendorList.OriginalValues.Add("ACHDataCd", value.ACHDataCd)
            cOwnerVendorList.FFLocalAgencyID = value.FFLocalAgencyID
            cOwnerVendorList.OriginalValues.Add("FFLocalAgencyID", value.FFLocalAgencyID)
            cOwnerVendorList.StatusCodeDc = value.StatusCodeDc
            cOwnerVendorList.OriginalValues.Add("StatusCodeDc", value.StatusCodeDc)


            ' The service's address arrays go through the same translator service, using whatever
            ' translator it holds for the VendorAddress pair. The results are then wrapped in
            ' ClientList instances for the client side.
            Dim lstVendorAddress As cVendorAddress() = service.Translate(Of cVendorAddress())(value.VendorAddressList)
            cOwnerVendorList.cVendorAddressList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cVendorAddress)(lstVendorAddress)
            Dim lstVendorAddressDeleted As cVendorAddress() = service.Translate(Of cVendorAddress())(value.VendorAddressDeletedList)
            cOwnerVendorList.cVendorAddressDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cVendorAddress)(lstVendorAddressDeleted)

            Return cOwnerVendorList

        End Function

    End Class
End Namespace
