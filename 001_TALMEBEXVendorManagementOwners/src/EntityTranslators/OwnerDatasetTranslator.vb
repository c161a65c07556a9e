' Converts an owner dataset between the client-side entity and the service-side object, in both
' directions, through the overrides that the EntityMapperTranslator base calls. On the way out,
' the dataset is stamped with a session GUID. That GUID comes from the constructor or the
' SessionID property, or else from the login service. The live and deleted owner lists are each
' handed to the supplied translator service. On the way in, the service messages and both owner
' lists are wrapped in ClientList instances.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services

Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

Imports Service = TALMEBEX.Services.VendorManagement.BusinessObjects
Imports BO = TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

Namespace EntityTranslators

    ' ''' <summary>
    ' ''' Entity Translator for OwnerDataset service business object
    ' ''' </summary>
    ' ''' <remarks></remarks>
    Public Class OwnerDatasetTranslator
        Inherits EntityMapperTranslator(Of BO.cOwnerDatasetEntity, Service.OwnerDatasetEntity)

        'Define a Local variable to store the Stateless Field.
        Private _sessionId As Guid

        Public Sub New()
            'Empty Constructor
            MyBase.New()
        End Sub

        Public Sub New(ByVal sessionId As Guid)
            Me._sessionId = sessionId
        End Sub

        Public Overridable Property SessionID() As Guid
            Get
                Return _sessionId
            End Get
            Set(ByVal value As Guid)
                _sessionId = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the stored session GUID when it is set. When it is Guid.Empty, a new
        ''' LoginService is created and asked for the current session, and the answer is not kept,
        ''' so each call asks again.
        ''' </summary>
        Private Function GetSessionID() As Guid
            Dim rtnID As Guid = Guid.Empty

            If (Me._sessionId.Equals(Nothing) OrElse Me._sessionId.Equals(Guid.Empty)) Then
                Dim service As ILoginService = New LoginController.Services.LoginService()
                rtnID = service.GetSessionID
            Else
                rtnID = Me._sessionId
            End If

            Return rtnID

        End Function

        ''' <summary>
        ''' Both owner lists must be non-Nothing because ToArray is called on them. Each owner is
        ''' converted by whatever translator the service holds for the cVendorOwner and VendorOwner
        ''' pair.
        ''' </summary>
        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cOwnerDatasetEntity) As Service.OwnerDatasetEntity
            Dim results As New Service.OwnerDatasetEntity

            results.SessionID = GetSessionID()
            results.VendorOwnerList = service.Translate(Of Service.VendorOwner())(value.cVendorOwnerList.ToArray())
            results.VendorOwnerDeletedList = service.Translate(Of Service.VendorOwner())(value.cVendorOwnerDeletedList.ToArray())
            Return results

        End Function

        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.OwnerDatasetEntity) As cOwnerDatasetEntity

            Dim results As New cOwnerDatasetEntity

            ' Service messages are read only in this direction; BusinessToService does not copy
            ' them onto the outgoing object.
            results.cServiceMessages = New Infrastructure.Interface.BusinessEntities.ClientList(Of String)(value.ServiceMessages)

            Dim owners As cVendorOwner() = service.Translate(Of cVendorOwner())(value.VendorOwnerList)
            results.cVendorOwnerList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cVendorOwner)(owners)

            Dim deletedOnwers As cVendorOwner() = service.Translate(Of cVendorOwner())(value.VendorOwnerDeletedList)
            results.cVendorOwnerDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cVendorOwner)(deletedOnwers)

            Return results

        End Function

    End Class
End Namespace
