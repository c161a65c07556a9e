' Converts an ARFD4 search dataset between its client form and its service form in both
' directions, passing each row list to the translator service for per-row conversion. Going to the
' service, it stamps a session id: the one set through the constructor or SessionID, or, when that
' is empty, the one from a new login service. Coming back, it wraps the service messages, current
' rows and deleted rows in client lists.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators

Public Class ARFD4SearchDatasetTranslator
    Inherits EntityMapperTranslator(Of cARFD4SearchDatasetEntity, ARFD4SearchDatasetEntity)

#Region "Private variables"
    ''' <summary>
    ''' Empty until set by the second constructor or the property; while empty, GetSessionID asks
    ''' the login service on every outgoing translation.
    ''' </summary>
    Private _sessionId As Guid
#End Region
#Region "Contructors"

    Sub New()
        MyBase.New()

    End Sub

    Sub New(ByVal sessionId As Guid)
        Me._sessionId = sessionId

    End Sub

#End Region
#Region "Getters and Setters"
    ''' <summary>
    ''' used to handle sessionId of a particular item
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property SessionID() As Guid
        Get
            Return _sessionId

        End Get
        Set(ByVal value As Guid)
            _sessionId = value

        End Set
    End Property

#End Region
#Region "Private Methods"
    ''' <summary>
    ''' used to retrieve sessionId of a particular item
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSessionID() As Guid
        Dim result As Guid = Guid.Empty
        ' Nothing converted to a Guid is Guid.Empty, so both tests catch the same unset value; a
        ' new login service is created on each such call and its answer is not kept.
        If _sessionId.Equals(Nothing) OrElse _sessionId.Equals(Guid.Empty) Then
            Dim service As ILoginService = New LoginController.Services.LoginService
            result = service.GetSessionID
        Else
            result = _sessionId

        End If

        Return result

    End Function


#End Region
#Region "Override Methods"
    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, _
    ByVal value As cARFD4SearchDatasetEntity) As ARFD4SearchDatasetEntity

        Return New ARFD4SearchDatasetEntity() _
                    With {.SessionID = GetSessionID, _
            .ARFD4List = service.Translate(Of ARFD4())(value.cARFD4List.ToArray), _
            .ARFD4DeletedList = service.Translate(Of ARFD4())(value.cARFD4DeletedList.ToArray)}

    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, _
        ByVal value As ARFD4SearchDatasetEntity) As cARFD4SearchDatasetEntity

        Dim cDatasetEntity As New cARFD4SearchDatasetEntity() _
       With {.cServiceMessages = New ClientList(Of String)(value.ServiceMessages)}

        Dim arrARFD4 As cARFD4() = service.Translate(Of cARFD4())(value.ARFD4List)
        cDatasetEntity.cARFD4List = New ClientList(Of cARFD4)(arrARFD4)

        Dim arrDeletedARFD4 As cARFD4() = service.Translate(Of cARFD4())(value.ARFD4DeletedList)
        cDatasetEntity.cARFD4DeletedList = New ClientList(Of cARFD4)(arrDeletedARFD4)

        Return cDatasetEntity

    End Function

#End Region
End Class
