' Converts a vendor batch between the client's cVendorDatasetEntity and the service's
' BusinessObjects.VendorDatasetEntity. Each vendor list is handed to the translator service passed
' in, so no individual vendor is converted here. The outbound batch carries a session id along
' with the current and deleted vendor lists. The inbound batch brings back service messages along
' with both lists.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services

Public Class VendorDatasetTranslator
    Inherits TALMEBEX.Infrastructure.Library.EntityTranslators.EntityMapperTranslator(Of cVendorDatasetEntity, BusinessObjects.VendorDatasetEntity)

    Public Sub New()
    End Sub

    Public Sub New(ByVal sessionId As System.Guid)
        _SessionID = sessionId
    End Sub

    ''' <summary>
    ''' Contains the SessionID for the current user.
    ''' </summary>
    Public Overridable Property SessionID As System.Guid
        Get
            Return _SessionID
        End Get
        Set(ByVal value As System.Guid)
            _SessionID = value
        End Set
    End Property
    Private _SessionID As System.Guid

    ''' <summary>
    ''' Returns the stored session id, or asks a new LoginService when the field still holds
    ''' Guid.Empty; the fetched value is not stored.
    ''' </summary>
    Private Function GetSessionID() As Guid
        Dim result As Guid = Guid.Empty

        If _SessionID.Equals(Nothing) OrElse _SessionID.Equals(Guid.Empty) Then
            Dim loginservice As ILoginService = New LoginService()
            result = loginservice.GetSessionID()
        Else
            result = _SessionID
        End If

        Return result
    End Function

    ''' <summary>
    ''' Both client lists must be set, because ToArray is called on each before it is passed to
    ''' service.Translate.
    ''' </summary>
    Protected Overrides Function BusinessToService(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As cVendorDatasetEntity) As BusinessObjects.VendorDatasetEntity

        Return New BusinessObjects.VendorDatasetEntity() With _
            {.SessionID = GetSessionID(),
             .VendorList = service.Translate(Of BusinessObjects.Vendor())(value.cVendorList.ToArray),
             .VendorDeletedList = service.Translate(Of BusinessObjects.Vendor())(value.cVendorDeletedList.ToArray)
             }

    End Function

    ''' <summary>
    ''' Only ServiceMessages and the two vendor lists are copied to the client object; the session
    ''' id is not copied back.
    ''' </summary>
    Protected Overrides Function ServiceToBusiness(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As BusinessObjects.VendorDatasetEntity) As cVendorDatasetEntity
        Dim result As New cVendorDatasetEntity() With {
            .cServiceMessages = New Infrastructure.Interface.BusinessEntities.ClientList(Of String)(value.ServiceMessages)}

        ' Each translated array is wrapped in a new ClientList, so the client object gets fresh
        ' list objects rather than the service arrays.
        Dim cVendorList As cVendor() = service.Translate(Of cVendor())(value.VendorList)
        result.cVendorList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cVendor)(cVendorList)

        Dim cVendorDeletedList As cVendor() = service.Translate(Of cVendor())(value.VendorDeletedList)
        result.cVendorDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cVendor)(cVendorDeletedList)

        Return result

    End Function
End Class
