' Converts buy-transaction records between the client business entity and the service business
' object in both directions. ServiceToBusiness copies each field, records the loaded value in
' OriginalValues and shows stored times in local time. BusinessToService copies fields back,
' returns the as-saved transaction time when the user left it unchanged, and sets inserter and
' insert time only on new records. The inserting staff ID comes from StfpID, or from a
' LoginService created on demand when StfpID is empty.
#Region " Imports "

Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure

#End Region

#Region " Class "
Public Class RoutineMonitoringBuyTransactionTranslator
  Inherits EntityMapperTranslator(Of DataModule.Interface.BusinessEntities.cRoutineMonitoringBuyTransaction, TALMEBEX.Services.VendorManagement.BusinessObjects.RoutineMonitoringBuyTransaction)

#Region " Constructors "

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' With a non-empty staff ID and a user dictionary supplied here, GetStfpID and GetUserName never
  ''' create a LoginService.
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
  ''' Returns the stored ID when it is set. For Guid.Empty it asks a new LoginService on every call,
  ''' because the fetched ID goes into a local variable rather than the field.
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
  ''' The dictionary is fetched once and kept in _users. An unknown id gives an empty string, and a
  ''' Nothing dictionary also gives an empty string and is fetched again on the next call.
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

Protected Overrides Function BusinessToService(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As DataModule.Interface.BusinessEntities.cRoutineMonitoringBuyTransaction) As TALMEBEX.Services.VendorManagement.BusinessObjects.RoutineMonitoringBuyTransaction
  Dim item As New TALMEBEX.Services.VendorManagement.BusinessObjects.RoutineMonitoringBuyTransaction()
  item.isNew = value.isNew
  item.isChanged = value.isChanged

      item.ID = value.ID
      item.VRM_ID = value.VRM_ID
      item.TransactionNr = value.TransactionNr
      item.ManualIn = value.ManualIn
      item.ARFD4_ID = value.ARFD4_ID
      item.CardNr = value.CardNr
      ' AndAlso binds tighter than OrElse. The saved value is returned when both times exist and
      ' the saved one in local time equals the shown one, or when both are empty. At UTC+2, a
      ' saved 10:00 UTC shows as 12:00, and an untouched 12:00 sends back 10:00.
      If value.LocalTxnDtTime.HasValue AndAlso _
       value.LocalTxnDtTimeAsSaved.HasValue AndAlso _
       value.LocalTxnDtTimeAsSaved.Value.ToLocalTime.Equals(value.LocalTxnDtTime.Value) = True _
       OrElse _
       (value.LocalTxnDtTime.HasValue = False AndAlso _
       value.LocalTxnDtTimeAsSaved.HasValue = False) Then
        ' value has not been changed by user; pass value as retrieved/saved
        item.LocalTxnDtTime = value.LocalTxnDtTimeAsSaved
      Else
        ' The user edited or cleared the time, so the shown value or Nothing is sent unchanged.
        item.LocalTxnDtTime = value.LocalTxnDtTime
      End If
      item.ClaimAmt = value.ClaimAmt
      item.PaidAmt = value.PaidAmt
      item.DiscountAmt = value.DiscountAmt
      item.TransactionAmt = value.TransactionAmt
      ' Existing records keep their inserter and insert time. New ones get the current staff ID
      ' and the UTC clock.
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
Protected Overrides Function ServiceToBusiness(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.RoutineMonitoringBuyTransaction) As DataModule.Interface.BusinessEntities.cRoutineMonitoringBuyTransaction
  Dim item As New DataModule.Interface.BusinessEntities.cRoutineMonitoringBuyTransaction()
  ' Cleared first so that it holds only the entries added below.
  item.OriginalValues.Clear()
      item.ID = value.ID
      item.OriginalValues.Add("ID", value.ID)
      item.VRM_ID = value.VRM_ID
      item.OriginalValues.Add("VRM_ID", value.VRM_ID)
      item.TransactionNr = value.TransactionNr
      item.OriginalValues.Add("TransactionNr", value.TransactionNr)
      item.ManualIn = value.ManualIn
      item.OriginalValues.Add("ManualIn", value.ManualIn)
      item.ARFD4_ID = value.ARFD4_ID
      item.OriginalValues.Add("ARFD4_ID", value.ARFD4_ID)
      item.CardNr = value.CardNr
      item.OriginalValues.Add("CardNr", value.CardNr)
      ' LocalTxnDtTimeAsSaved keeps the stored value for comparison in BusinessToService.
      ' LocalTxnDtTimeDate takes the date part of the stored value, not of the converted one.
      If value.LocalTxnDtTime.HasValue Then
        item.LocalTxnDtTime = value.LocalTxnDtTime.Value.ToLocalTime
        item.LocalTxnDtTimeAsSaved = value.LocalTxnDtTime
        item.LocalTxnDtTimeDate = value.LocalTxnDtTime.Value.Date
      Else
        item.LocalTxnDtTime = value.LocalTxnDtTime
        item.LocalTxnDtTimeAsSaved = value.LocalTxnDtTime
        item.LocalTxnDtTimeDate = Nothing
      End If
      ' This entry records the converted local value, not the service value.
      item.OriginalValues.Add("LocalTxnDtTime", item.LocalTxnDtTime)
      item.ClaimAmt = value.ClaimAmt
      item.OriginalValues.Add("ClaimAmt", value.ClaimAmt)
      item.PaidAmt = value.PaidAmt
      item.OriginalValues.Add("PaidAmt", value.PaidAmt)
      item.DiscountAmt = value.DiscountAmt
      item.OriginalValues.Add("DiscountAmt", value.DiscountAmt)
      item.TransactionAmt = value.TransactionAmt
      item.OriginalValues.Add("TransactionAmt", value.TransactionAmt)
      item.InsertStfpID = value.InsertStfpID
      item.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
      item.InsertDt = value.InsertDt
      item.OriginalValues.Add("InsertDt", value.InsertDt)
      item.LocalInsertDt = value.InsertDt.ToLocalTime()
  Return item
End Function
#End Region

#End Region

End Class
#End Region
