' Converts a read-only vendor data set between the client-side cVendorReadOnlyDatasetEntity and
' the service-side VendorReadOnlyDatasetEntity. Its current and deleted vendor lists go to the
' supplied translator service for element-by-element conversion. On the way out, the entity is
' stamped with the session id from the constructor or property, or with the login service's id
' when none was set. On the way in, the translated arrays are wrapped in ClientList collections
' and the session id is ignored.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.Services.VendorManagement.BusinessObjects

Public Class VendorReadOnlyDatasetTranslator
    Inherits EntityMapperTranslator(Of cVendorReadOnlyDatasetEntity, VendorReadOnlyDatasetEntity)


    ''' <summary>
    ''' Guid.Empty until supplied, and an empty value makes GetSessionID defer to the login service.
    ''' </summary>
    Private _sessionId As Guid


    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal sessionId As Guid)
        MyBase.New()
        '     "Initializes to the values specified by sessionId." 
        _sessionId = sessionId


    End Sub

    Public Overridable Property SessionID() As Guid
        Get
            '"Gets or Sets the SessionID."
            Return _sessionId
        End Get
        Set(ByVal Value As Guid)
            _sessionId = Value
        End Set
    End Property

    ''' <summary>
    ''' Looked up on each outgoing translation, so a translator created without an id follows the
    ''' login service's current session. An explicit id always takes precedence.
    ''' </summary>
    Private Function GetSessionID() As System.Guid
        Dim _sesId As System.Guid = System.Guid.Empty

        If _sessionId.Equals(Nothing) OrElse _sessionId.Equals(Guid.Empty) Then
            _sesId = DirectCast(New LoginService(), ILoginService).GetSessionID()
        Else
            _sesId = _sessionId
        End If

        Return _sesId
    End Function

    '   "Method that allows translations from the inner class cVendorReadOnlyDatasetEntity to VendorReadOnlyDatasetEntity."
    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVendorReadOnlyDatasetEntity) As VendorReadOnlyDatasetEntity

        Dim vendorReadOnlyDataSetService As New VendorReadOnlyDatasetEntity()

        vendorReadOnlyDataSetService.SessionID = GetSessionID()
        ' Both client lists are flattened with ToArray before translation, and the deleted vendors
        ' travel in their own property apart from the current ones.
        vendorReadOnlyDataSetService.VendorReadOnlyList = service.Translate(Of VendorReadOnly())(value.cVendorReadOnlyList.ToArray())
        vendorReadOnlyDataSetService.VendorReadOnlyDeletedList = service.Translate(Of VendorReadOnly())(value.cVendorReadOnlyDeletedList.ToArray())

        Return vendorReadOnlyDataSetService

    End Function


    '  "Method that allows translations from the VendorReadOnlyDatasetEntity to the cVendorReadOnlyDatasetEntity inner class."
    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VendorReadOnlyDatasetEntity) As cVendorReadOnlyDatasetEntity

        '   "Create a return value class"
        Dim vendorReadOnlyDataSetEntity As New cVendorReadOnlyDatasetEntity

        ' The new ClientList replaces any list that the freshly constructed client entity started
        ' with.
        Dim vendorReadOnlyList As cVendorReadOnly() = service.Translate(Of cVendorReadOnly())(value.VendorReadOnlyList)
        vendorReadOnlyDataSetEntity.cVendorReadOnlyList = New ClientList(Of cVendorReadOnly)(vendorReadOnlyList)

        Dim vendorReadOnlyDeletedList As cVendorReadOnly() = service.Translate(Of cVendorReadOnly())(value.VendorReadOnlyDeletedList)
        vendorReadOnlyDataSetEntity.cVendorReadOnlyDeletedList = New ClientList(Of cVendorReadOnly)(vendorReadOnlyDeletedList)

        Return vendorReadOnlyDataSetEntity

    End Function


End Class
