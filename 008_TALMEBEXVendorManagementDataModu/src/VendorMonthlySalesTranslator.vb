' Converts monthly sales records between the data-module entity cVendorMonthlySales and the
' service object VendorMonthlySales by overriding the EntityMapperTranslator conversions. Going to
' the service, it copies the data fields, and for new records only it stamps the inserting staff
' id and the current UTC time. Coming back, it copies each field, records the loaded values in
' OriginalValues, and adds a local-time copy of the insert date.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services

Public Class VendorMonthlySalesTranslator
Inherits EntityMapperTranslator(Of cVendorMonthlySales, VendorMonthlySales)

''' <summary>
''' Staff id stamped on inserts; while it holds Guid.Empty, GetStfpID asks a new LoginService for
''' the id instead.
''' </summary>
Private _stfpId As Guid
Private _users As Dictionary(Of Guid, String)

Public Sub New()
End Sub

''' <summary>
''' Passing an id and a name map up front lets both lookups skip their LoginService calls.
''' </summary>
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

' The two checks test the same default value, so any id set through the constructor or StfpID wins
' over the login lookup.
If (_stfpId.Equals(New Guid) OrElse _stfpId.Equals(Guid.Empty)) Then
tmpStfpID = New LoginService().GetStfpID()
Else
tmpStfpID = _stfpId
End If
Return tmpStfpID
End Function

Private Function GetUserName(ByVal id As Guid) As String
Dim userName As String = String.Empty

' The name map is loaded at most once per instance and then reused; an id missing from it yields
' an empty string.
If _users Is Nothing Then
Dim service As ILoginService = New LoginService()
_users = service.GetUserNames
End If

If (Not _users Is Nothing) AndAlso _users.ContainsKey(id) Then
userName = _users(id)
End If

Return userName
End Function


Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As [Interface].BusinessEntities.cVendorMonthlySales) As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorMonthlySales

 Dim tmpEntity As New VendorMonthlySales

 With tmpEntity
.isNew = value.isNew
.isChanged = value.isChanged

.ID = value.ID
.CountMonth = value.CountMonth
.Vend_ID = value.Vend_ID
.RedemptionAmt = value.RedemptionAmt

' Only new records take the current staff id and time; an existing record keeps the insert audit
' values it was loaded with.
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

 End With
Return tmpEntity
End Function

Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorMonthlySales) As [Interface].BusinessEntities.cVendorMonthlySales

 Dim tmpCollection As New cVendorMonthlySales


 With tmpCollection
' Cleared first so the snapshot holds only the values loaded below.
.OriginalValues.Clear()

.ID = value.ID
.OriginalValues.Add("ID", value.ID)
.CountMonth = value.CountMonth
.OriginalValues.Add("CountMonth", value.CountMonth)
.Vend_ID = value.Vend_ID
.OriginalValues.Add("Vend_ID", value.Vend_ID)
.RedemptionAmt = value.RedemptionAmt
.OriginalValues.Add("RedemptionAmt", value.RedemptionAmt)
.InsertStfpID = value.InsertStfpID
.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
.InsertDt = value.InsertDt
.OriginalValues.Add("InsertDt", value.InsertDt)
' InsertDt is stamped from Date.UtcNow on save; ToLocalTime shifts it to the machine's zone and
' treats an Unspecified-kind value as UTC.
.LocalInsertDt = value.InsertDt.ToLocalTime

 End With
 Return tmpCollection
End Function
End Class
