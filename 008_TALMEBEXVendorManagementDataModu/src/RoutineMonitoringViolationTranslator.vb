' Converts routine-monitoring violation records between the client business entity and the service
' business object in both directions. ServiceToBusiness copies each field, records its loaded
' value in OriginalValues and adds a local-time copy of the insert time. BusinessToService copies
' the fields back and sets the inserting staff ID and UTC insert time only when the record is new.
' The staff ID comes from StfpID, or from a LoginService when StfpID is empty.
#Region " Imports "

Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure

#End Region

#Region " Class "
Public Class RoutineMonitoringViolationTranslator
  Inherits EntityMapperTranslator(Of DataModule.Interface.BusinessEntities.cRoutineMonitoringViolation, TALMEBEX.Services.VendorManagement.BusinessObjects.RoutineMonitoringViolation)

#Region " Constructors "

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Supplying a non-empty staff ID and a user dictionary here means GetStfpID and GetUserName need
  ''' no LoginService.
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
  ''' Returns the stored ID when set. For Guid.Empty it asks a fresh LoginService on every call,
  ''' since only a local variable receives the result.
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
  ''' Loads the dictionary from LoginService on first need and keeps it. An id that is absent, or a
  ''' dictionary that is Nothing, yields an empty string.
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

Protected Overrides Function BusinessToService(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As DataModule.Interface.BusinessEntities.cRoutineMonitoringViolation) As TALMEBEX.Services.VendorManagement.BusinessObjects.RoutineMonitoringViolation
  Dim item As New TALMEBEX.Services.VendorManagement.BusinessObjects.RoutineMonitoringViolation()
  item.isNew = value.isNew
  item.isChanged = value.isChanged

      item.ID = value.ID
      item.VRM_ID = value.VRM_ID
      ' The violation and points end dates are copied as they are, with no time-zone conversion in
      ' either direction.
      item.ViolationDt = value.ViolationDt
      item.VVio_ID = value.VVio_ID
      item.SanctionPts = value.SanctionPts
      item.PtsEndDt = value.PtsEndDt
      item.Details = value.Details
      ' New records get the current staff ID and the UTC clock. Existing records keep the inserter
      ' and insert time they were loaded with.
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
  Return item
End Function
#End Region

#Region "Service object to business object"
Protected Overrides Function ServiceToBusiness(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.RoutineMonitoringViolation) As DataModule.Interface.BusinessEntities.cRoutineMonitoringViolation
  Dim item As New DataModule.Interface.BusinessEntities.cRoutineMonitoringViolation()
  ' Emptied first so that it ends with exactly one entry per field copied below.
  item.OriginalValues.Clear()
      item.ID = value.ID
      item.OriginalValues.Add("ID", value.ID)
      item.VRM_ID = value.VRM_ID
      item.OriginalValues.Add("VRM_ID", value.VRM_ID)
      item.ViolationDt = value.ViolationDt
      item.OriginalValues.Add("ViolationDt", value.ViolationDt)
      item.VVio_ID = value.VVio_ID
      item.OriginalValues.Add("VVio_ID", value.VVio_ID)
      item.SanctionPts = value.SanctionPts
      item.OriginalValues.Add("SanctionPts", value.SanctionPts)
      item.PtsEndDt = value.PtsEndDt
      item.OriginalValues.Add("PtsEndDt", value.PtsEndDt)
      item.Details = value.Details
      item.OriginalValues.Add("Details", value.Details)
      item.InsertStfpID = value.InsertStfpID
      item.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
      item.InsertDt = value.InsertDt
      item.OriginalValues.Add("InsertDt", value.InsertDt)
      ' Local-time copy for display. Only InsertDt, still in UTC, goes back through
      ' BusinessToService.
      item.LocalInsertDt = value.InsertDt.ToLocalTime()
  Return item
End Function
#End Region

#End Region

End Class
#End Region
