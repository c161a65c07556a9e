' Converts vendor operations records between cVendorOperationsReadOnly and the service object
' VendorOperationsReadOnly through the EntityMapperTranslator overrides. BusinessToService copies
' store details, weekday flags and opening hours, ACH details and institution ids as they are. It
' sets the audit fields itself: new records get fresh insert and modify stamps, and changed
' records get fresh modify stamps only. ServiceToBusiness copies every field back, records each
' one in OriginalValues, and adds display values for the modifier's name and the local and
' formatted modify dates. The staff id and the name map come from the constructor or the StfpID
' property, or else from LoginService when needed.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services

''' <summary>
''' Both directions must list the same fields; a field added to only one side is dropped on one leg
''' of the round trip.
''' </summary>
Public Class VendorOperationsReadOnlyTranslator
Inherits EntityMapperTranslator(Of cVendorOperationsReadOnly, VendorOperationsReadOnly)

''' <summary>
''' While this holds Guid.Empty, every stamping call goes to a new LoginService for the staff id.
''' </summary>
Private _stfpId As Guid
''' <summary>
''' Filled lazily by GetUserName when not supplied, so one instance reused across many records makes
''' a single name lookup.
''' </summary>
Private _users As Dictionary(Of Guid, String)

Public Sub New()
End Sub

Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
_stfpId = stfpId
_users = users
End Sub

''' <summary>
''' Setting this before a save overrides the logged-in user's id for every stamp made afterwards.
''' </summary>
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

' Default and empty Guid are the same value, so this branch runs exactly when no id was supplied.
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

' Missing map or unknown id both fall through to the empty string.
If (Not _users Is Nothing) AndAlso _users.ContainsKey(id) Then
userName = _users(id)
End If

Return userName
End Function


''' <summary>
''' The incoming isNew and isChanged flags decide which audit fields are overwritten, so they must
''' be set correctly before translating.
''' </summary>
Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As [Interface].BusinessEntities.cVendorOperationsReadOnly) As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorOperationsReadOnly

 Dim tmpEntity As New VendorOperationsReadOnly

 With tmpEntity
.isNew = value.isNew
.isChanged = value.isChanged

' Data fields are copied without checks, so begin and end times and the business year range pass
' through as they are.
.ID = value.ID
.RecordedDt = value.RecordedDt
.Vend_ID = value.Vend_ID
.BusinessYearStartDt = value.BusinessYearStartDt
.BusinessYearEndDt = value.BusinessYearEndDt
.LicenseNr = value.LicenseNr
.StateAbbreviation = value.StateAbbreviation
.TipStoreTypeCd = value.TipStoreTypeCd
.FoodStampID = value.FoodStampID
.PriceSurveyPrintIn = value.PriceSurveyPrintIn
.ScannersCd = value.ScannersCd
.ScansWICFoodsCd = value.ScansWICFoodsCd
.EBTLanesNr = value.EBTLanesNr
.SundayIn = value.SundayIn
.MondayIn = value.MondayIn
.TuesdayIn = value.TuesdayIn
.WednesdayIn = value.WednesdayIn
.ThursdayIn = value.ThursdayIn
.FridayIn = value.FridayIn
.SaturdayIn = value.SaturdayIn
.AllDayIn = value.AllDayIn
.SundayBeginTime = value.SundayBeginTime
.SundayEndTime = value.SundayEndTime
.MondayBeginTime = value.MondayBeginTime
.MondayEndTime = value.MondayEndTime
.TuesdayBeginTime = value.TuesdayBeginTime
.TuesdayEndTime = value.TuesdayEndTime
.WednesdayBeginTime = value.WednesdayBeginTime
.WednesdayEndTime = value.WednesdayEndTime
.ThursdayBeginTime = value.ThursdayBeginTime
.ThursdayEndTime = value.ThursdayEndTime
.FridayBeginTime = value.FridayBeginTime
.FridayEndTime = value.FridayEndTime
.SaturdayBeginTime = value.SaturdayBeginTime
.SaturdayEndTime = value.SaturdayEndTime
' ACH fields are copied as plain values; no masking or validation is applied on either side.
.ACHIn = value.ACHIn
.ACHDataCd = value.ACHDataCd
.ACHBankName = value.ACHBankName
.ACHRoutingNumber = value.ACHRoutingNumber
.ACHAccountNumber = value.ACHAccountNumber

' An existing record keeps its insert staff id and date, even when it has changed.
If value.isNew Then
.InsertStfpID = GetStfpID()
Else
.InsertStfpID = value.InsertStfpID
    End If

If value.isNew Then
.InsertDt = Date.UtcNow
Else
.InsertDt = value.InsertDt
    End If

    ' The modify stamps are refreshed for new or changed records; an untouched record passes its
    ' modify stamps through unchanged.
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


' These two ids are set after the With block's audit section but are plain copies like the fields
' above.
.ForwardInstitutionID = value.ForwardInstitutionID
.AcquiringInstitutionID = value.AcquiringInstitutionID
 End With

Return tmpEntity
End Function

Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorOperationsReadOnly) As [Interface].BusinessEntities.cVendorOperationsReadOnly

 Dim tmpCollection As New cVendorOperationsReadOnly


 With tmpCollection
' Reset so the snapshot holds only this load's values, one entry per mapped field and keyed by its
' property name.
.OriginalValues.Clear()

' Each field is written and then snapshotted in pairs; when adding a field, keep the key string
' equal to the property name.
.ID = value.ID
.OriginalValues.Add("ID", value.ID)
.RecordedDt = value.RecordedDt
.OriginalValues.Add("RecordedDt", value.RecordedDt)
.Vend_ID = value.Vend_ID
.OriginalValues.Add("Vend_ID", value.Vend_ID)
.BusinessYearStartDt = value.BusinessYearStartDt
.OriginalValues.Add("BusinessYearStartDt", value.BusinessYearStartDt)
.BusinessYearEndDt = value.BusinessYearEndDt
.OriginalValues.Add("BusinessYearEndDt", value.BusinessYearEndDt)
.LicenseNr = value.LicenseNr
.OriginalValues.Add("LicenseNr", value.LicenseNr)
.StateAbbreviation = value.StateAbbreviation
.OriginalValues.Add("StateAbbreviation", value.StateAbbreviation)
.TipStoreTypeCd = value.TipStoreTypeCd
.OriginalValues.Add("TipStoreTypeCd", value.TipStoreTypeCd)
.FoodStampID = value.FoodStampID
.OriginalValues.Add("FoodStampID", value.FoodStampID)
.PriceSurveyPrintIn = value.PriceSurveyPrintIn
.OriginalValues.Add("PriceSurveyPrintIn", value.PriceSurveyPrintIn)
.ScannersCd = value.ScannersCd
.OriginalValues.Add("ScannersCd", value.ScannersCd)
.ScansWICFoodsCd = value.ScansWICFoodsCd
.OriginalValues.Add("ScansWICFoodsCd", value.ScansWICFoodsCd)
.EBTLanesNr = value.EBTLanesNr
.OriginalValues.Add("EBTLanesNr", value.EBTLanesNr)
.SundayIn = value.SundayIn
.OriginalValues.Add("SundayIn", value.SundayIn)
.MondayIn = value.MondayIn
.OriginalValues.Add("MondayIn", value.MondayIn)
.TuesdayIn = value.TuesdayIn
.OriginalValues.Add("TuesdayIn", value.TuesdayIn)
.WednesdayIn = value.WednesdayIn
.OriginalValues.Add("WednesdayIn", value.WednesdayIn)
.ThursdayIn = value.ThursdayIn
.OriginalValues.Add("ThursdayIn", value.ThursdayIn)
.FridayIn = value.FridayIn
.OriginalValues.Add("FridayIn", value.FridayIn)
.SaturdayIn = value.SaturdayIn
.OriginalValues.Add("SaturdayIn", value.SaturdayIn)
.AllDayIn = value.AllDayIn
.OriginalValues.Add("AllDayIn", value.AllDayIn)
.SundayBeginTime = value.SundayBeginTime
.OriginalValues.Add("SundayBeginTime", value.SundayBeginTime)
.SundayEndTime = value.SundayEndTime
.OriginalValues.Add("SundayEndTime", value.SundayEndTime)
.MondayBeginTime = value.MondayBeginTime
.OriginalValues.Add("MondayBeginTime", value.MondayBeginTime)
.MondayEndTime = value.MondayEndTime
.OriginalValues.Add("MondayEndTime", value.MondayEndTime)
.TuesdayBeginTime = value.TuesdayBeginTime
.OriginalValues.Add("TuesdayBeginTime", value.TuesdayBeginTime)
.TuesdayEndTime = value.TuesdayEndTime
.OriginalValues.Add("TuesdayEndTime", value.TuesdayEndTime)
.WednesdayBeginTime = value.WednesdayBeginTime
.OriginalValues.Add("WednesdayBeginTime", value.WednesdayBeginTime)
.WednesdayEndTime = value.WednesdayEndTime
.OriginalValues.Add("WednesdayEndTime", value.WednesdayEndTime)
.ThursdayBeginTime = value.ThursdayBeginTime
.OriginalValues.Add("ThursdayBeginTime", value.ThursdayBeginTime)
.ThursdayEndTime = value.ThursdayEndTime
.OriginalValues.Add("ThursdayEndTime", value.ThursdayEndTime)
.FridayBeginTime = value.FridayBeginTime
.OriginalValues.Add("FridayBeginTime", value.FridayBeginTime)
.FridayEndTime = value.FridayEndTime
.OriginalValues.Add("FridayEndTime", value.FridayEndTime)
.SaturdayBeginTime = value.SaturdayBeginTime
.OriginalValues.Add("SaturdayBeginTime", value.SaturdayBeginTime)
.SaturdayEndTime = value.SaturdayEndTime
.OriginalValues.Add("SaturdayEndTime", value.SaturdayEndTime)
' ACH details are snapshotted too, so OriginalValues holds the account and routing numbers as
' loaded.
.ACHIn = value.ACHIn
.OriginalValues.Add("ACHIn", value.ACHIn)
.ACHDataCd = value.ACHDataCd
.OriginalValues.Add("ACHDataCd", value.ACHDataCd)
.ACHBankName = value.ACHBankName
.OriginalValues.Add("ACHBankName", value.ACHBankName)
.ACHRoutingNumber = value.ACHRoutingNumber
.OriginalValues.Add("ACHRoutingNumber", value.ACHRoutingNumber)
.ACHAccountNumber = value.ACHAccountNumber
.OriginalValues.Add("ACHAccountNumber", value.ACHAccountNumber)
.InsertStfpID = value.InsertStfpID
.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
.InsertDt = value.InsertDt
.OriginalValues.Add("InsertDt", value.InsertDt)
    ' Insert and modify dates are stored as UTC; the Local copies shift them to the machine's zone
    ' for display.
    .LocalInsertDt = value.InsertDt.ToLocalTime
    .ModifyStfpID = value.ModifyStfpID
    .OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
    ' Looks up the modifier's display name; an id absent from the map gives an empty string, not
    ' an error.
    .ModifiedUserName = GetUserName(value.ModifyStfpID)
    .ModifyDt = value.ModifyDt
    .OriginalValues.Add("ModifyDt", value.ModifyDt)
    ' The "/" in the format is replaced by the current culture's date separator, and this string
    ' uses the UTC date, unlike LocalModifiedDate below.
    .ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
    .LocalModifiedDt = value.ModifyDt.ToLocalTime()
    .LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")
    ' The institution ids are the last snapshotted fields and follow the same copy-then-record
    ' pattern.
    .ForwardInstitutionID = value.ForwardInstitutionID
.OriginalValues.Add("ForwardInstitutionID", value.ForwardInstitutionID)
.AcquiringInstitutionID = value.AcquiringInstitutionID
 .OriginalValues.Add("AcquiringInstitutionID", value.AcquiringInstitutionID)
End With

 Return tmpCollection
End Function
End Class
