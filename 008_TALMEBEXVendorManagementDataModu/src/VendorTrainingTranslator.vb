' Maps a vendor training record, with its content and method child lists, between the client
' business entity and the service business object. BusinessToService copies the fields and stamps
' insert audit values on new records. It stamps modify audit values on new or changed records, and
' passes each child list, live and deleted, through the translator service. ServiceToBusiness
' copies the fields and snapshots each one into OriginalValues. It also derives local-time and
' text display fields, looks up the modifying user's name, and wraps each translated child array
' in a ClientList. Staff id and user names come from the constructor when given, otherwise from a
' LoginService.
Option Strict On
Option Explicit On

Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects

Imports BusinessEntity = TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorTraining
Imports ServiceObject = TALMEBEX.Services.VendorManagement.BusinessObjects.VendorTraining

Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.LoginController.Interface.Services


Public Class VendorTrainingTranslator
    Inherits EntityMapperTranslator(Of BusinessEntity, ServiceObject)

    ''' <summary>
    ''' Staff id for insert and modify stamping; Guid.Empty means unset and sends GetStfpID to the
    ''' login service.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' Staff id to user name lookup, supplied by the constructor or loaded lazily by GetUserName.
    ''' </summary>
    Dim _users As Dictionary(Of Guid, String)

    Public Sub New()
    End Sub

    Public Sub New(stfpId As Guid, users As Dictionary(Of Guid, String))
        _stfpId = stfpId
        _users = users
    End Sub

    Public Overridable Property StfpID As Guid
        Get
            Return _stfpId
        End Get
        Set(value As Guid)
            _stfpId = value
        End Set
    End Property

    Private Function GetStfpID() As Guid
        Dim result As Guid = Guid.Empty
        ' Nothing converts to Guid.Empty for a Guid, so both tests catch an unset id. Each call in
        ' that case creates a new LoginService.
        If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
            Dim service As ILoginService = New LoginService()
            result = service.GetStfpID
        Else
            result = _stfpId
        End If
        Return result
    End Function

    Private Function GetUserName(id As Guid) As String
        Dim userName As String = String.Empty
        ' The fetched dictionary is kept, so the login service is asked at most once per
        ' translator, unless it returns Nothing.
        If _users Is Nothing Then
            Dim service As ILoginService = New LoginService()
            _users = service.GetUserNames()
        End If
        ' An id missing from the dictionary gives an empty string rather than an error.
        If (_users IsNot Nothing) AndAlso _users.ContainsKey(id) Then
            userName = _users(id)
        End If
        Return userName
    End Function


Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, _
									   ByVal value As BusinessEntity) As ServiceObject

Dim result As ServiceObject = New ServiceObject

result.isNew = value.isNew
result.isChanged = value.isChanged
result.ID = value.ID
result.Vend_ID = value.Vend_ID
result.RecordedDt = value.RecordedDt
result.InteractiveIn = value.InteractiveIn
result.AnnualIn = value.AnnualIn
result.PlannedDt = value.PlannedDt
result.TrainReasonCd = value.TrainReasonCd
result.OtherReason = value.OtherReason
result.CompletedDt = value.CompletedDt
result.TrainComment = value.TrainComment
result.AttendNr = value.AttendNr
result.TicklerIn = value.TicklerIn

' New records take the current staff id and UTC time as their insert stamp; existing records keep
' the stored values.
If value.isNew Then
result.InsertStfpID = GetStfpID()
Else
result.InsertStfpID = value.InsertStfpID
End If

If value.isNew Then
result.InsertDt = Date.UtcNow
Else
result.InsertDt = value.InsertDt
End If

' A new record counts as modified too, so its modify stamp names the creating staff id. Because
' Date.UtcNow is read separately here and above, ModifyDt can differ slightly from InsertDt. A
' record that is neither new nor changed keeps its stored modify values.
If value.isChanged Or value.isNew Then
result.ModifyStfpID = GetStfpID()
Else
result.ModifyStfpID = value.ModifyStfpID
End If

If value.isChanged Or value.isNew Then
result.ModifyDt = Date.UtcNow
Else
result.ModifyDt = value.ModifyDt
End If

' Each client list is turned into an array and translated into the service object's array type.
' Deleted children are sent alongside the live ones so the service side receives both sets.
result.VTrainingContentList = service.Translate(Of VTrainingContent())(value.cVTrainingContentList.ToArray)

result.VTrainingContentDeletedList = service.Translate(Of VTrainingContent())(value.cVTrainingContentDeletedList.ToArray)
result.VTrainingMethodList = service.Translate(Of VTrainingMethod())(value.cVTrainingMethodList.ToArray)
result.VTrainingMethodDeletedList = service.Translate(Of VTrainingMethod())(value.cVTrainingMethodDeletedList.ToArray)

Return result

End Function

Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, _
									   ByVal value As ServiceObject) As BusinessEntity

Dim result As BusinessEntity = New BusinessEntity

' Cleared first so the snapshot holds only the values loaded here, keyed by property name.
result.OriginalValues.Clear()

result.ID = value.ID
result.OriginalValues.Add("ID", value.ID)

result.Vend_ID = value.Vend_ID
result.OriginalValues.Add("Vend_ID", value.Vend_ID)

result.RecordedDt = value.RecordedDt
result.OriginalValues.Add("RecordedDt", value.RecordedDt)

result.InteractiveIn = value.InteractiveIn
result.OriginalValues.Add("InteractiveIn", value.InteractiveIn)

result.AnnualIn = value.AnnualIn
result.OriginalValues.Add("AnnualIn", value.AnnualIn)

result.PlannedDt = value.PlannedDt
result.OriginalValues.Add("PlannedDt", value.PlannedDt)

result.TrainReasonCd = value.TrainReasonCd
result.OriginalValues.Add("TrainReasonCd", value.TrainReasonCd)

result.OtherReason = value.OtherReason
result.OriginalValues.Add("OtherReason", value.OtherReason)

result.CompletedDt = value.CompletedDt
result.OriginalValues.Add("CompletedDt", value.CompletedDt)

result.TrainComment = value.TrainComment
result.OriginalValues.Add("TrainComment", value.TrainComment)

result.AttendNr = value.AttendNr
result.OriginalValues.Add("AttendNr", value.AttendNr)

result.TicklerIn = value.TicklerIn
result.OriginalValues.Add("TicklerIn", value.TicklerIn)


result.InsertStfpID = value.InsertStfpID
result.OriginalValues.Add("InsertStfpID", value.InsertStfpID)

result.InsertDt = value.InsertDt
result.OriginalValues.Add("InsertDt", value.InsertDt)
' ToLocalTime treats an Unspecified kind as UTC; only the display copies are converted.
result.LocalInsertDt = value.InsertDt.ToLocalTime

result.ModifyStfpID = value.ModifyStfpID
result.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
' Blank when the modifier id is not in the user dictionary, including when the lookup could not be
' loaded.
result.ModifiedUserName = GetUserName(value.ModifyStfpID)

result.ModifyDt = value.ModifyDt
result.OriginalValues.Add("ModifyDt", value.ModifyDt)
' This date text is formatted from ModifyDt as stored, while LocalModifiedDate converts to local
' time first. The two strings can therefore name different days when the local offset crosses
' midnight.
result.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
result.LocalModifiedDt = value.ModifyDt.ToLocalTime
result.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

' Each translated array is wrapped in a new ClientList, giving the entity its own lists for the
' live and deleted children.
result.cVTrainingContentList = New ClientList(Of cVTrainingContent)(service.Translate(Of cVTrainingContent())(value.VTrainingContentList))
result.cVTrainingContentDeletedList = New ClientList(Of cVTrainingContent)(service.Translate(Of cVTrainingContent())(value.VTrainingContentDeletedList))
result.cVTrainingMethodList = New ClientList(Of cVTrainingMethod)(service.Translate(Of cVTrainingMethod())(value.VTrainingMethodList))
result.cVTrainingMethodDeletedList = New ClientList(Of cVTrainingMethod)(service.Translate(Of cVTrainingMethod())(value.VTrainingMethodDeletedList))

Return result

End Function
End Class
