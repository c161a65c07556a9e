' Converts the vendor search result container between the client-side cVendorSearchDatasetEntity
' and the service-side VendorSearchDatasetEntity. In both directions the current row list and the
' deleted row list are handed separately to the IEntityTranslatorService, which converts each row.
' On the client side the results are wrapped in ClientList. A session id travels only toward the
' service: it is taken from the constructor or the SessionID property, or from LoginService when
' neither set one.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.VendorManagement.Search.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services

Namespace EntityTranslators
    Public Class VendorSearchDatasetTranslator
        Inherits EntityMapperTranslator(Of cVendorSearchDatasetEntity, VendorSearchDatasetEntity)

        ''' <summary>
        ''' Session id supplied by the caller; Guid.Empty means not set.
        ''' </summary>
        Private _sessionId As Guid
        Public Sub New()
        End Sub

        Public Sub New(sessionId As Guid)
            _sessionId = sessionId
        End Sub

        Public Overridable Property SessionID As Guid
            Set(value As Guid)
                _sessionId = value
            End Set
            Get
                Return _sessionId
            End Get
        End Property

        ''' <summary>
        ''' A value of Guid.Empty (also what Nothing becomes for a Guid) triggers a lookup through a
        ''' new LoginService; any other value is returned unchanged.
        ''' </summary>
        Private Function GetSessionID() As Guid
            Dim id As Guid = Guid.Empty
            If _sessionId.Equals(Nothing) OrElse _sessionId.Equals(Guid.Empty) Then
                Dim ls As ILoginService = New LoginService
                id = ls.GetSessionID()
            Else
                id = _sessionId
            End If
            GetSessionID = id
        End Function
        ''' <summary>
        ''' Both client lists are copied to arrays and translated as SearchVendorDataset(). Deleted
        ''' rows stay in their own list instead of being merged with the current ones.
        ''' </summary>
        Protected Overrides Function BusinessToService(service As IEntityTranslatorService, value As cVendorSearchDatasetEntity) As VendorSearchDatasetEntity
            BusinessToService = New VendorSearchDatasetEntity() With {
                .SessionID = GetSessionID(),
                .SearchVendorDatasetList = service.Translate(Of SearchVendorDataset())(value.cSearchVendorDatasetList.ToArray()),
                .SearchVendorDatasetDeletedList = service.Translate(Of SearchVendorDataset())(value.cSearchVendorDatasetDeletedList.ToArray())
            }
        End Function

        ''' <summary>
        ''' The service entity's SessionID is not read, so the returned client object carries no
        ''' session id.
        ''' </summary>
        Protected Overrides Function ServiceToBusiness(service As IEntityTranslatorService, value As VendorSearchDatasetEntity) As cVendorSearchDatasetEntity
            ServiceToBusiness = New cVendorSearchDatasetEntity()
            Dim normalApps = service.Translate(Of cSearchVendorDataset())(value.SearchVendorDatasetList)
            ' The translated array is wrapped in a ClientList so the client entity exposes it as
            ' its list type.
            ServiceToBusiness.cSearchVendorDatasetList = New ClientList(Of cSearchVendorDataset)(normalApps)

            Dim deletedApps = service.Translate(Of cSearchVendorDataset())(value.SearchVendorDatasetDeletedList)
            ServiceToBusiness.cSearchVendorDatasetDeletedList = New ClientList(Of cSearchVendorDataset)(deletedApps)
        End Function
    End Class
End Namespace
