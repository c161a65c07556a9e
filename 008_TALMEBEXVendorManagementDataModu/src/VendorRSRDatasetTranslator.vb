' Converts a vendor RSR dataset between its client form (cVendorRSRDatasetEntity) and its service
' form (VendorRSRDatasetEntity). On the way to the service, the dataset is stamped with a session
' id. Its current and deleted vendor lists are each passed through the translator service as
' arrays. On the way back, the service messages and both vendor lists are wrapped in client lists.
' The session id comes from the constructor or from SessionID, and GetSessionID falls back to the
' login service when the id is empty.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities

Public Class VendorRSRDatasetTranslator
    Inherits EntityMapperTranslator(Of cVendorRSRDatasetEntity, VendorRSRDatasetEntity)

#Region "Properties/Methods"

    Public Sub New()
        MyBase.New()
    End Sub

    'Used for '?Baton Ptr' - within ServiceEndpoint...
    Public Sub New(ByVal sessionId As Guid)
        MyBase.New()

        ' A non-empty id stored here makes GetSessionID return it without asking the login
        ' service.
        _sessionId = sessionId
    End Sub

    Private _sessionId As Guid

    ' Returns the -current- (i.e. active-
    '  'Baton Ptr (cs) Object.
    '
    Public Overridable Property SessionID() As Guid
        Get
            Return _sessionId
        End Get
        Set(ByVal Value As Guid)
            _sessionId = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored id when it is non-empty. Otherwise a new LoginService is asked on each
    ''' call, and its answer is not kept, so every later call asks again.
    ''' </summary>
    Private Function GetSessionID() As Guid

        Dim value As Guid = Guid.Empty

        'if the state is undefined - then, ask the Login Service.

        If (_sessionId.Equals(Nothing) OrElse _sessionId.Equals(Guid.Empty)) Then

            Dim svc As ILoginService = New LoginService

            '
            '#1
            value = svc.GetSessionID()

        Else

            '
            '#2
            value = _sessionId

        End If

        Return value

    End Function

#End Region

#Region "TranslatorT"

    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVendorRSRDatasetEntity) As VendorRSRDatasetEntity
        'Here, we embed the _sessionID(cs) Object..
        Dim target As VendorRSRDatasetEntity =
        New VendorRSRDatasetEntity() With
            {
                .SessionID = Me.GetSessionID()
            }

        ' Current and deleted vendors travel as two separate arrays, and each array is converted
        ' by service.Translate.
        target.RSRVendorList = service.Translate(Of RSRVendor())(value.cRSRVendorList.ToArray())
        target.RSRVendorDeletedList = service.Translate(Of RSRVendor())(value.cRSRVendorDeletedList.ToArray())

        Return target
    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VendorRSRDatasetEntity) As cVendorRSRDatasetEntity
        Dim target As cVendorRSRDatasetEntity = New cVendorRSRDatasetEntity
        ' Only this direction carries service messages. The SessionID on the incoming entity is
        ' not copied back.
        target.cServiceMessages = New ClientList(Of String)(value.ServiceMessages)

        Dim rsrVendorList As cRSRVendor() = service.Translate(Of cRSRVendor())(value.RSRVendorList)
        target.cRSRVendorList =
                New ClientList(Of cRSRVendor)(rsrVendorList)

        Dim rsrVendorDeletedList As cRSRVendor() = service.Translate(Of cRSRVendor())(value.RSRVendorDeletedList)
        target.cRSRVendorDeletedList =
                New ClientList(Of cRSRVendor)(rsrVendorDeletedList)

        Return target
    End Function

#End Region

End Class
