' Converts limiting-criteria checklist entries between the client entity
' cLimitingCriteriaChecklist and the service object LimitingCriteriaChecklist, with audit stamping
' on the way out. BusinessToService copies the application id, checklist code and indicator, then
' fills the insert and modify stamps from GetStfpID and the current UTC time according to isNew
' and isChanged. ServiceToBusiness rebuilds the entity, records each stored value in
' OriginalValues, adds local-time and MM/dd/yyyy forms of the audit dates, and looks up the
' modifier's name. The staff id and the cached user-name map are held per instance.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Infrastructure.Interface.Services
Public Class LimitingCriteriaChecklistTranslator
    Inherits EntityMapperTranslator(Of cLimitingCriteriaChecklist, LimitingCriteriaChecklist)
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
    ''' When no staff id was passed in or set through StfpID, every call falls back to a fresh
    ''' LoginService lookup.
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
    ''' The map is fetched once and reused for every entry this instance converts; unknown ids give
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

    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cLimitingCriteriaChecklist) As LimitingCriteriaChecklist
        Dim retValue As New LimitingCriteriaChecklist
        retValue.isNew = value.isNew
        retValue.isChanged = value.isChanged
        retValue.ID = value.ID
        retValue.VApp_ID = value.VApp_ID
        retValue.ChecklistCd = value.ChecklistCd
        retValue.ChecklistIn = value.ChecklistIn
        ' A new entry gets both stamps now. A changed entry keeps its insert stamp but is
        ' restamped for modification. An untouched entry passes all four values through, so only
        ' edited or added rows get a new time.
        retValue.InsertStfpID = If(value.isNew, GetStfpID, value.InsertStfpID)
        retValue.InsertDt = If(value.isNew, DateTime.UtcNow, value.InsertDt)
        retValue.ModifyStfpID = If(value.isChanged Or value.isNew, GetStfpID(), value.ModifyStfpID)
        retValue.ModifyDt = If(value.isChanged Or value.isNew, DateTime.UtcNow, value.ModifyDt)

        Return retValue
    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As LimitingCriteriaChecklist) As cLimitingCriteriaChecklist
        Dim retValue = New cLimitingCriteriaChecklist
        retValue.OriginalValues.Clear()
        retValue.ID = value.ID
        retValue.OriginalValues.Add("ID", value.ID)
        retValue.VApp_ID = value.VApp_ID
        retValue.OriginalValues.Add("VApp_ID", value.VApp_ID)
        retValue.ChecklistCd = value.ChecklistCd
        retValue.OriginalValues.Add("ChecklistCd", value.ChecklistCd)
        retValue.ChecklistIn = value.ChecklistIn
        retValue.OriginalValues.Add("ChecklistIn", value.ChecklistIn)
        retValue.InsertStfpID = value.InsertStfpID
        retValue.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        retValue.InsertDt = value.InsertDt
        retValue.OriginalValues.Add("InsertDt", value.InsertDt)
        ' Stamps are written from UtcNow, so the local copies are converted for display while the
        ' snapshot keeps the stored UTC value.
        retValue.LocalInsertDt = value.InsertDt.ToLocalTime
        retValue.ModifyStfpID = value.ModifyStfpID
        retValue.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        ' The name reflects the map held at translation time and is empty when the id is absent.
        retValue.ModifiedUserName = GetUserName(value.ModifyStfpID)
        retValue.ModifyDt = value.ModifyDt
        retValue.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' This formats the UTC date and the next line formats the local one, so near midnight UTC
        ' the two text dates can disagree by a day.
        retValue.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        retValue.LocalModifiedDt = value.ModifyDt.ToLocalTime
        retValue.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

        Return retValue
    End Function

End Class
