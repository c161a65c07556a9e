' Converts vendor oversight counts between the data module's cVendorOversightCounts entity and the
' service-layer SB.VendorOversightCounts object, with one override per direction. Only the Active,
' Monitored, Closed and OnGoing values and the isNew and isChanged flags are carried, and no audit
' fields are stamped.
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports SB = TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services

Public Class VendorOversightCountsTranslator
    Inherits EntityMapperTranslator(Of cVendorOversightCounts, SB.VendorOversightCounts)

    Private _stfpId As Guid
    Public Overridable Property StfpID As Guid
        Get
            Return _stfpId
        End Get
        Set(value As Guid)
            _stfpId = value
        End Set
    End Property

    Private _users As Dictionary(Of Guid, String)
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Accepts a staff ID and user map in the same way as the vendor operations translator; an
    ''' empty ID or a Nothing map defers to LoginService.
    ''' </summary>
    Public Sub New(ByVal stfpID As Guid, ByVal users As Dictionary(Of Guid, String))
        Me._stfpId = stfpID
        Me._users = users
    End Sub

    Private Function GetStfpID() As Guid
        Dim g As Guid = Nothing
        If Me._stfpId.Equals(Nothing) OrElse Me._stfpId.Equals(Guid.Empty) Then
            Dim service As ILoginService = New LoginService
            g = service.GetStfpID
        Else
            g = Me._stfpId
        End If
        Return g
    End Function

    Private Function GetUserName(ByVal id As Guid) As String
        Dim user As String = String.Empty
        If Me._users Is Nothing Then
            Dim service As ILoginService = New LoginService
            Me._users = service.GetUserNames
        End If

        If Me._users IsNot Nothing AndAlso Me._users.ContainsKey(id) Then
            user = Me._users(id)
        End If

        Return user
    End Function

    ''' <summary>
    ''' Copies the two state flags and the four counts as they are; unlike the vendor operations
    ''' translator, nothing here depends on isNew or isChanged.
    ''' </summary>
    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVendorOversightCounts) As SB.VendorOversightCounts
        Dim result As New SB.VendorOversightCounts()

        result.isNew = value.isNew
        result.isChanged = value.isChanged

        result.Active = value.Active
        result.Monitored = value.Monitored
        result.Closed = value.Closed
        result.OnGoing = value.OnGoing

        Return result
    End Function

    ''' <summary>
    ''' Clears the snapshot, then sets each count and records it under its own name in
    ''' OriginalValues, so the entity starts with current values equal to its recorded originals.
    ''' </summary>
    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As SB.VendorOversightCounts) As cVendorOversightCounts
        Dim result As New cVendorOversightCounts()

        result.OriginalValues.Clear()

        result.Active = value.Active
        result.OriginalValues.Add("Active", value.Active)
        result.Monitored = value.Monitored
        result.OriginalValues.Add("Monitored", value.Monitored)
        result.Closed = value.Closed
        result.OriginalValues.Add("Closed", value.Closed)
        result.OnGoing = value.OnGoing
        result.OriginalValues.Add("OnGoing", value.OnGoing)

        Return result
    End Function

End Class
