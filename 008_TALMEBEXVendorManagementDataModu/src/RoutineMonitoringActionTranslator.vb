' Converts routine monitoring actions between the client entity cRoutineMonitoringAction and the
' service object RoutineMonitoringAction. BusinessToService copies the action's dates, action
' code, tickler and sanctions indicators and the state flags, and sets InsertStfpID and InsertDt
' only for new records, from GetStfpID and the current UTC time. ServiceToBusiness rebuilds the
' entity, records each loaded field in OriginalValues, and adds a local-time copy of the insert
' date. The staff id and user-name map are per-instance state, set by the constructor or fetched
' lazily from LoginService.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Infrastructure.Interface.Services
Public Class RoutineMonitoringActionTranslator
    Inherits EntityMapperTranslator(Of cRoutineMonitoringAction, RoutineMonitoringAction)
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        _stfpId = stfpId
        _users = users
    End Sub
    Public Sub New()
    End Sub

    Private _stfpId As Guid
    Public Overridable Property StfpID() As Guid
        Get
           Return _stfpId
        End Get
        Set(ByVal value As Guid)
            _stfpId = value
        End Set
    End Property

    ''' <summary>
    ''' An empty stored id triggers a new LoginService lookup each call; a set id is returned
    ''' directly.
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim retValue As Guid = Guid.Empty
        If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
            Dim loginService As ILoginService = New LoginService
            retValue = loginService.GetStfpID
        Else
            retValue = _stfpId
        End If
        Return retValue
    End Function

    Private _users As Dictionary(Of Guid, String)
    ''' <summary>
    ''' Loads the name map on first use and keeps it afterwards; an id not found yields
    ''' String.Empty.
    ''' </summary>
    Private Function GetUserName(ByVal id As Guid) As String
        Dim retValue As String = String.Empty
        If _users Is Nothing Then
            Dim loginSrv As ILoginService = New LoginService
            _users = loginSrv.GetUserNames()
        End If
        If Not _users Is Nothing AndAlso _users.ContainsKey(id) Then
            retValue = _users(id)
        End If
        Return retValue
    End Function

    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cRoutineMonitoringAction) As RoutineMonitoringAction
        Dim retValue As New RoutineMonitoringAction
        retValue.isNew = value.isNew
        retValue.isChanged = value.isChanged
        retValue.ID = value.ID
        retValue.VRM_ID = value.VRM_ID
        retValue.StartDt = value.StartDt
        retValue.ExpectedEndDt = value.ExpectedEndDt
        retValue.ActualEndDt = value.ActualEndDt
        retValue.ActionCd = value.ActionCd
        retValue.RefFSDt = value.RefFSDt
        retValue.TicklerIn = value.TicklerIn
        ' Only the insert stamps depend on state here: for isNew True they become the current
        ' staff id and UtcNow, and otherwise the existing InsertStfpID and InsertDt pass through,
        ' whatever isChanged says.
        retValue.InsertStfpID = If(value.isNew, GetStfpID, value.InsertStfpID)
        retValue.InsertDt = If(value.isNew, DateTime.UtcNow, value.InsertDt)
        ' The sanctions indicator is copied after the stamps; the order has no effect because each
        ' assignment reads only from value.
        retValue.SASanctionsIn = value.SASanctionsIn

        Return retValue
    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As RoutineMonitoringAction) As cRoutineMonitoringAction
        Dim retValue = New cRoutineMonitoringAction
        retValue.OriginalValues.Clear()
        retValue.ID = value.ID
        retValue.OriginalValues.Add("ID", value.ID)
        retValue.VRM_ID = value.VRM_ID
        retValue.OriginalValues.Add("VRM_ID", value.VRM_ID)
        retValue.StartDt = value.StartDt
        retValue.OriginalValues.Add("StartDt", value.StartDt)
        retValue.ExpectedEndDt = value.ExpectedEndDt
        retValue.OriginalValues.Add("ExpectedEndDt", value.ExpectedEndDt)
        retValue.ActualEndDt = value.ActualEndDt
        retValue.OriginalValues.Add("ActualEndDt", value.ActualEndDt)
        retValue.ActionCd = value.ActionCd
        retValue.OriginalValues.Add("ActionCd", value.ActionCd)
        retValue.RefFSDt = value.RefFSDt
        retValue.OriginalValues.Add("RefFSDt", value.RefFSDt)
        retValue.TicklerIn = value.TicklerIn
        retValue.OriginalValues.Add("TicklerIn", value.TicklerIn)
        retValue.InsertStfpID = value.InsertStfpID
        retValue.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        retValue.InsertDt = value.InsertDt
        retValue.OriginalValues.Add("InsertDt", value.InsertDt)
        ' InsertDt is stamped from UtcNow on save, so the local copy is for display and the stored
        ' value goes into the snapshot.
        retValue.LocalInsertDt = value.InsertDt.ToLocalTime
        retValue.SASanctionsIn = value.SASanctionsIn
        retValue.OriginalValues.Add("SASanctionsIn", value.SASanctionsIn)

        Return retValue
    End Function

End Class
