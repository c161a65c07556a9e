' Converts routine-monitoring checklist records between the client business entity and the service
' business object in both directions. ServiceToBusiness copies each field, records its loaded
' value in OriginalValues and adds a local-time copy of the insert time. BusinessToService copies
' the fields back and sets the inserting staff ID and UTC insert time only for new records. The
' staff ID comes from StfpID, or from a LoginService when StfpID is empty.
#Region " Imports "

Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure

#End Region

#Region " Class "
Public Class RoutineMonitoringChecklistTranslator
  Inherits EntityMapperTranslator(Of DataModule.Interface.BusinessEntities.cRoutineMonitoringChecklist, TALMEBEX.Services.VendorManagement.BusinessObjects.RoutineMonitoringChecklist)

#Region " Constructors "

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Passing a non-empty staff ID and a user dictionary here keeps the lookups below from creating
  ''' a LoginService.
  ''' </summary>
  Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
    MyBase.New()
    _stfpId = stfpId
    _users = users
  End Sub

#End Region

#Region " Properties / Methods "

#Region "Property STFP_ID "
  Private _stfpId As Guid
  Private _users As Dictionary(Of Guid, String)
  Public Overridable Property StfpID() As Guid
    Get
      Return _stfpId
    End Get
    Set(ByVal value As Guid)
      _stfpId = value
    End Set
  End Property


  ''' <summary>
  ''' Uses the stored ID when set. For Guid.Empty it queries a new LoginService each time, because
  ''' the result is not written back to the field.
  ''' </summary>
  Private Function GetStfpID() As Guid
    Dim _stfpId As Guid = Guid.Empty
    If Me._stfpId.Equals(Nothing) OrElse Me._stfpId.Equals(Guid.Empty) Then
      Dim _service As ILoginService = New LoginService
      _stfpId = _service.GetStfpID
    Else
      _stfpId = Me._stfpId
    End If
    Return _stfpId
  End Function

  ''' <summary>
  ''' The first call with no dictionary loads one from LoginService and keeps it. Ids missing from
  ''' it, or a dictionary that failed to load, give an empty string.
  ''' </summary>
  Private Function GetUserName(ByVal id As Guid) As String
    Dim userName As String = String.Empty
    If _users Is Nothing Then
      Dim _service As ILoginService = New LoginService
      _users = _service.GetUserNames
    End If
    If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
      userName = _users(id)
    End If
    Return userName
  End Function

#End Region


#Region "Business object to service object"

Protected Overrides Function BusinessToService(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As DataModule.Interface.BusinessEntities.cRoutineMonitoringChecklist) As TALMEBEX.Services.VendorManagement.BusinessObjects.RoutineMonitoringChecklist
  Dim item As New TALMEBEX.Services.VendorManagement.BusinessObjects.RoutineMonitoringChecklist()
  item.isNew = value.isNew
  item.isChanged = value.isChanged

      item.ID = value.ID
      item.VRM_ID = value.VRM_ID
      item.ChecklistCd = value.ChecklistCd
      ' Only new records are stamped with the current staff ID and Date.UtcNow. Existing records
      ' pass their original inserter and insert time through.
      If value.isNew Then
        item.InsertStfpID = Me.GetStfpID
      Else
        item.InsertStfpID = value.InsertStfpID
      End If
      If value.isNew Then
        item.InsertDt = Date.UtcNow
      Else
        item.InsertDt = value.InsertDt
      End If
      item.ChecklistIn = value.ChecklistIn
  Return item
End Function
#End Region

#Region "Service object to business object"
Protected Overrides Function ServiceToBusiness(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.RoutineMonitoringChecklist) As DataModule.Interface.BusinessEntities.cRoutineMonitoringChecklist
  Dim item As New DataModule.Interface.BusinessEntities.cRoutineMonitoringChecklist()
  ' Emptied before filling so that it holds one entry per copied field.
  item.OriginalValues.Clear()
      item.ID = value.ID
      item.OriginalValues.Add("ID", value.ID)
      item.VRM_ID = value.VRM_ID
      item.OriginalValues.Add("VRM_ID", value.VRM_ID)
      item.ChecklistCd = value.ChecklistCd
      item.OriginalValues.Add("ChecklistCd", value.ChecklistCd)
      item.InsertStfpID = value.InsertStfpID
      item.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
      item.InsertDt = value.InsertDt
      item.OriginalValues.Add("InsertDt", value.InsertDt)
      ' Display copy only; InsertDt keeps the UTC value that BusinessToService returns.
      item.LocalInsertDt = value.InsertDt.ToLocalTime()
      item.ChecklistIn = value.ChecklistIn
      item.OriginalValues.Add("ChecklistIn", value.ChecklistIn)
      Return item
End Function
#End Region

#End Region

End Class
#End Region
