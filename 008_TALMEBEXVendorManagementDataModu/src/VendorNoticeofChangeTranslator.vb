' Converts notice-of-change records between cVendorNoticeofChange and the service object
' VendorNoticeofChange through the EntityMapperTranslator overrides. Going to the service, new
' records get the staff id from GetStfpID and the UTC time as both insert and modify stamps, while
' changed records refresh only the modify stamps. Coming back, each field is copied and
' snapshotted into OriginalValues. Display values are also built: the modifier's name from the
' id-to-name map, and UTC and local forms of the modify date.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services

Public Class VendorNoticeofChangeTranslator
Inherits EntityMapperTranslator(Of cVendorNoticeofChange, VendorNoticeofChange)

''' <summary>
''' Staff id used for the audit stamps; when left at Guid.Empty, a LoginService is asked for it on
''' each call.
''' </summary>
Private _stfpId As Guid
''' <summary>
''' Id-to-name map; when none is passed in, GetUserName fills it from LoginService on first use and
''' keeps it for later calls.
''' </summary>
Private _users As Dictionary(Of Guid, String)

Public Sub New()
End Sub

Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
_stfpId = stfpId
_users = users
End Sub

Public Overridable Property StfpID() As Guid
Get
Return _stfpId
End Get
Set(ByVal value As Guid)
_stfpId = value
End Set
End Property

Private Function GetStfpID() As Guid
Dim tmpStfpID As Guid = Guid.Empty

' Either an explicit id from the constructor or the StfpID setter is used, or a fresh login lookup
' is made.
If (_stfpId.Equals(New Guid) OrElse _stfpId.Equals(Guid.Empty)) Then
tmpStfpID = New LoginService().GetStfpID()
Else
tmpStfpID = _stfpId
End If
Return tmpStfpID
End Function

Private Function GetUserName(ByVal id As Guid) As String
Dim userName As String = String.Empty

If _users Is Nothing Then
Dim service As ILoginService = New LoginService()
_users = service.GetUserNames
End If

' The map is checked again because the service call may leave it as Nothing; an unknown id gives
' an empty name.
If (Not _users Is Nothing) AndAlso _users.ContainsKey(id) Then
userName = _users(id)
End If

Return userName
End Function


Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As [Interface].BusinessEntities.cVendorNoticeofChange) As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorNoticeofChange

 Dim tmpEntity As New VendorNoticeofChange

 With tmpEntity
.isNew = value.isNew
.isChanged = value.isChanged

.ID = value.ID
.Vend_ID = value.Vend_ID
.RecordedDt = value.RecordedDt
.ReasonCd = value.ReasonCd
.Comment = value.Comment

If value.isNew Then
.InsertStfpID = GetStfpID()
Else
.InsertStfpID = value.InsertStfpID
    End If

' Insert stamps are set once, when the record is new, and are copied through unchanged on every
' later save.
If value.isNew Then
.InsertDt = Date.UtcNow
Else
.InsertDt = value.InsertDt
    End If

    ' A new record counts as modified too, so on insert both stamp pairs hold the same staff id
    ' and near-identical UTC times.
    If value.isChanged Or value.isNew Then
        .ModifyStfpID = GetStfpID()
    Else
        .ModifyStfpID = value.ModifyStfpID
    End If

    If value.isChanged Or value.isNew Then
        .ModifyDt = Date.UtcNow
    Else
        .ModifyDt = value.ModifyDt
    End If

End With
Return tmpEntity
End Function

Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorNoticeofChange) As [Interface].BusinessEntities.cVendorNoticeofChange

 Dim tmpCollection As New cVendorNoticeofChange


 With tmpCollection
.OriginalValues.Clear()

.ID = value.ID
.OriginalValues.Add("ID", value.ID)
.Vend_ID = value.Vend_ID
.OriginalValues.Add("Vend_ID", value.Vend_ID)
.RecordedDt = value.RecordedDt
.OriginalValues.Add("RecordedDt", value.RecordedDt)
.ReasonCd = value.ReasonCd
.OriginalValues.Add("ReasonCd", value.ReasonCd)
.Comment = value.Comment
.OriginalValues.Add("Comment", value.Comment)
.InsertStfpID = value.InsertStfpID
.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
.InsertDt = value.InsertDt
    .OriginalValues.Add("InsertDt", value.InsertDt)
    .LocalInsertDt = value.InsertDt.ToLocalTime
    .ModifyStfpID = value.ModifyStfpID
    .OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
    ' A ModifyStfpID that is not in the map leaves ModifiedUserName empty.
    .ModifiedUserName = GetUserName(value.ModifyStfpID)
    .ModifyDt = value.ModifyDt
    .OriginalValues.Add("ModifyDt", value.ModifyDt)
    ' ModifiedDate formats the stored UTC value while LocalModifiedDate formats local time, so
    ' they can differ by a day: 02:00 UTC on the 2nd, viewed at UTC-5, is 21:00 on the 1st.
    .ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
    .LocalModifiedDt = value.ModifyDt.ToLocalTime()
    .LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")
End With
 Return tmpCollection
End Function
End Class
