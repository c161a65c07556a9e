' Maps one vendor search row between the client-side cSearchVendorDataset and the service-side
' SearchVendorDataset, copying the same eight data fields in each direction. The two overrides are
' invoked through an IEntityTranslatorService; the VendorSearchDatasetTranslator uses that service
' to convert whole row lists. Toward the service the isNew and isChanged flags are carried across.
' Coming back, those flags are not set, and each field is also recorded in OriginalValues under
' its property name. An STFP id and a user-name dictionary can be supplied up front, through the
' second constructor or the StfpID property.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.VendorManagement.Search.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services

Namespace EntityTranslators
    Public Class SearchVendorDatasetTranslator
        Inherits EntityMapperTranslator(Of cSearchVendorDataset, SearchVendorDataset)

        ''' <summary>
        ''' STFP id given by the caller; stays Guid.Empty when the parameterless constructor is used
        ''' and the property is never set.
        ''' </summary>
        Private _stfpId As Guid
        ''' <summary>
        ''' User names keyed by user id; Nothing until passed to the constructor or fetched by
        ''' GetUserName.
        ''' </summary>
        Private _users As Dictionary(Of Guid, String)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Lets a caller pass an id and names it already holds, so GetStfpID and GetUserName can
        ''' use them without a LoginService lookup.
        ''' </summary>
        Public Sub New(stfpId As Guid, users As Dictionary(Of Guid, String))
            _stfpId = stfpId
            _users = users
        End Sub

        Public Overridable Property StfpID As Guid
            Set(value As Guid)
                _stfpId = value
            End Set
            Get
                Return _stfpId
            End Get
        End Property

        ''' <summary>
        ''' Returns the stored id unless it is Guid.Empty (which is also what Nothing becomes for a
        ''' Guid), in which case a new LoginService supplies it.
        ''' </summary>
        Private Function GetStfpID() As Guid
            Dim id As Guid = Guid.Empty
            If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
                Dim ls As ILoginService = New LoginService
                id = ls.GetStfpID()
            Else
                id = _stfpId
            End If
            GetStfpID = id
        End Function

        ''' <summary>
        ''' Loads the name table from LoginService on first need and keeps it in _users. An unknown
        ''' id, or a table that is still Nothing after loading, yields an empty string rather than
        ''' an error.
        ''' </summary>
        Private Function GetUserName(id As Guid) As String
            Dim val As String = String.Empty
            If _users Is Nothing Then
                Dim ls As ILoginService = New LoginService
                _users = ls.GetUserNames()
            End If
            If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
                val = _users.Item(id)
            End If
            GetUserName = val
        End Function

        ''' <summary>
        ''' Builds a new service object field by field, so later changes to the returned object do
        ''' not touch the client object.
        ''' </summary>
        Protected Overrides Function BusinessToService(service As IEntityTranslatorService, value As cSearchVendorDataset) As SearchVendorDataset
            BusinessToService = New SearchVendorDataset() With {
                .isNew = value.isNew, .isChanged = value.isChanged,
                .ID = value.ID,
                .FFVendorID = value.FFVendorID,
                .StoreName = value.StoreName,
                .StreetAddrLine1 = value.StreetAddrLine1,
                .City = value.City,
                .StatusCodeDc = value.StatusCodeDc,
                .Name = value.Name,
                .LA_ID = value.LA_ID
            }
        End Function

        Protected Overrides Function ServiceToBusiness(service As IEntityTranslatorService, value As SearchVendorDataset) As cSearchVendorDataset
            ServiceToBusiness = New cSearchVendorDataset()
            ' Clearing first means OriginalValues holds exactly the eight entries added below, one
            ' per copied field.
            ServiceToBusiness.OriginalValues.Clear()
            ServiceToBusiness.ID = value.ID
            ServiceToBusiness.OriginalValues.Add("ID", value.ID)

            ServiceToBusiness.FFVendorID = value.FFVendorID
            ServiceToBusiness.OriginalValues.Add("FFVendorID", value.FFVendorID)

            ServiceToBusiness.StoreName = value.StoreName
            ServiceToBusiness.OriginalValues.Add("StoreName", value.StoreName)

            ServiceToBusiness.StreetAddrLine1 = value.StreetAddrLine1
            ServiceToBusiness.OriginalValues.Add("StreetAddrLine1", value.StreetAddrLine1)

            ServiceToBusiness.City = value.City
            ServiceToBusiness.OriginalValues.Add("City", value.City)

            ServiceToBusiness.StatusCodeDc = value.StatusCodeDc
            ServiceToBusiness.OriginalValues.Add("StatusCodeDc", value.StatusCodeDc)

            ServiceToBusiness.Name = value.Name
            ServiceToBusiness.OriginalValues.Add("Name", value.Name)

            ServiceToBusiness.LA_ID = value.LA_ID
            ServiceToBusiness.OriginalValues.Add("LA_ID", value.LA_ID)


        End Function

    End Class
End Namespace
