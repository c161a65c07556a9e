' Converts a vendor oversight aggregate between the client-side cVendorOversightEntity and the
' service-side VendorOversightEntity. It hands each of the six child arrays to the supplied
' translator service: counts, status alerts and date alerts, each with a current list and a
' deleted list. On the way out, the aggregate is stamped with the session id given to the
' constructor or property, or with the login service's id when none was set. On the way in, the
' translated arrays are wrapped in ClientList collections and service messages are carried over,
' while the session id is not read back.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.Services.VendorManagement.BusinessObjects

Public Class VendorOversightTranslator
    Inherits EntityMapperTranslator(Of cVendorOversightEntity, VendorOversightEntity)

    ''' <summary>
    ''' Session id for outgoing entities. It stays Guid.Empty after the parameterless constructor
    ''' until SessionID is set, and while empty GetSessionID asks the login service instead.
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
    ''' Resolves the id at translation time rather than at construction time. A translator built
    ''' without an id therefore follows whatever the login service reports on each BusinessToService
    ''' call, and an explicit id always takes precedence.
    ''' </summary>
    Private Function GetSessionID() As System.Guid
        Dim _sesId As System.Guid = System.Guid.Empty

        If _sessionId.Equals(Nothing) OrElse _sessionId.Equals(Guid.Empty) Then
            ' A new LoginService is created on every fallback and the result is not cached, so
            ' each translation queries it again.
            _sesId = DirectCast(New LoginService(), ILoginService).GetSessionID()
        Else
            _sesId = _sessionId
        End If

        Return _sesId
    End Function

    '   "Method that allows translations from the inner class cVendorOversightEntity to VendorOversightEntity."
    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVendorOversightEntity) As VendorOversightEntity

        Dim vendorOversightService As New VendorOversightEntity()

        vendorOversightService.SessionID = GetSessionID()
        ' Each client list is flattened with ToArray and passed to the service, which converts it
        ' element by element into the target array type. Deleted rows travel in their own
        ' property, apart from current rows. Service messages are not included in this direction.
        vendorOversightService.VendorOversightCountsList = service.Translate(Of VendorOversightCounts())(value.cVendorOversightCountsList.ToArray())
        vendorOversightService.VendorOversightCountsDeletedList = service.Translate(Of VendorOversightCounts())(value.cVendorOversightCountsDeletedList.ToArray())
        vendorOversightService.VendorStatusAlertsList = service.Translate(Of VendorStatusAlerts())(value.cVendorStatusAlertsList.ToArray())
        vendorOversightService.VendorStatusAlertsDeletedList = service.Translate(Of VendorStatusAlerts())(value.cVendorStatusAlertsDeletedList.ToArray())
        vendorOversightService.VendorDateAlertsList = service.Translate(Of VendorDateAlerts())(value.cVendorDateAlertsList.ToArray())
        vendorOversightService.VendorDateAlertsDeletedList = service.Translate(Of VendorDateAlerts())(value.cVendorDateAlertsDeletedList.ToArray())

        Return vendorOversightService

    End Function

    '  "Method that allows translations from the VendorOversightEntity to the cVendorOversightEntity inner class."
    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VendorOversightEntity) As cVendorOversightEntity

        '   "Create a return value class"
        Dim vendorOversightCounts As New cVendorOversightEntity

        ' Messages only flow from service to client. BusinessToService has no matching step, so
        ' anything placed in cServiceMessages on the client side is dropped on the way out.
        vendorOversightCounts.cServiceMessages = New ClientList(Of String)(value.ServiceMessages)

        ' Each translated array is wrapped in a new ClientList, which replaces whatever list the
        ' freshly constructed cVendorOversightEntity started with.
        Dim vendorOversightCountsList As cVendorOversightCounts() = service.Translate(Of cVendorOversightCounts())(value.VendorOversightCountsList)
        vendorOversightCounts.cVendorOversightCountsList = New ClientList(Of cVendorOversightCounts)(vendorOversightCountsList)

        Dim vendorOversightCountsDeletedList As cVendorOversightCounts() = service.Translate(Of cVendorOversightCounts())(value.VendorOversightCountsDeletedList)
        vendorOversightCounts.cVendorOversightCountsDeletedList = New ClientList(Of cVendorOversightCounts)(vendorOversightCountsDeletedList)

        Dim vendorStatusAlertsList As cVendorStatusAlerts() = service.Translate(Of cVendorStatusAlerts())(value.VendorStatusAlertsList)
        vendorOversightCounts.cVendorStatusAlertsList = New ClientList(Of cVendorStatusAlerts)(vendorStatusAlertsList)

        Dim vendorStatusAlertsDeletedList As cVendorStatusAlerts() = service.Translate(Of cVendorStatusAlerts())(value.VendorStatusAlertsDeletedList)
        vendorOversightCounts.cVendorStatusAlertsDeletedList = New ClientList(Of cVendorStatusAlerts)(vendorStatusAlertsDeletedList)

        Dim vendorDateAlertsList As cVendorDateAlerts() = service.Translate(Of cVendorDateAlerts())(value.VendorDateAlertsList)
        vendorOversightCounts.cVendorDateAlertsList = New ClientList(Of cVendorDateAlerts)(vendorDateAlertsList)

        Dim vendorDateAlertsDeletedList As cVendorDateAlerts() = service.Translate(Of cVendorDateAlerts())(value.VendorDateAlertsDeletedList)
        vendorOversightCounts.cVendorDateAlertsDeletedList = New ClientList(Of cVendorDateAlerts)(vendorDateAlertsDeletedList)

        Return vendorOversightCounts

    End Function

End Class
