' Converts an educational-buy transaction between the client entity and the service entity, in
' both directions. BusinessToService copies fields across, and for new records it stamps the
' current staff id and the current UTC time as the insert values. ServiceToBusiness copies fields
' back, records each received value in OriginalValues, and shifts the stored times to local time
' for display. The transaction time is kept twice: a local display value and the raw stored value
' ("AsSaved"). An unedited time can then go back to the service exactly as it was read. The staff
' id and the user-name map can be supplied up front; otherwise they are fetched from the login
' service when first needed.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.Services
Imports ServiceBusinessObjects = TALMEBEX.Services.VendorManagement.BusinessObjects
Imports DomainLocationProxy = TALMEBEX.Services.VendorManagement.BusinessObjects

Imports TALMEBEX.Infrastructure.Library.Services
Imports LoginServiceInterface = TALMEBEX.LoginController.Interface.Services
Imports LoginServiceModule = TALMEBEX.LoginController.Services
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface

''' <summary>
''' Dedicated translator to convert a EducationalBuyTransaction service entity
'''   to its vendor controller counterpart, and vice-versa.
''' </summary>
''' <remarks>Entities may originate from either side of the abstraction bridge.</remarks>
Public Class EducationalBuyTransactionTranslator
	Inherits EntityMapperTranslator(Of cEducationalBuyTransaction, ServiceBusinessObjects.EducationalBuyTransaction)


#Region "Properties"
	''' <summary>
	''' Staff id used to stamp new records; Guid.Empty means it is looked up at translation time.
	''' </summary>
	Private _stfpId As Guid
	''' <summary>
	''' Map from user id to name; when Nothing, GetUserName loads it on first use.
	''' </summary>
	Private _users As Dictionary(Of Guid, String)

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Supplying both values lets translation run without calling the login service.
	''' </summary>
	Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
		MyBase.New()

		_stfpId = stfpId
		_users = users
	End Sub

	Public Overridable Property StfpID() As Guid
		Get
			Return _stfpId
		End Get
		Set(ByVal Value As Guid)
			_stfpId = Value
		End Set
	End Property

	''' <summary>
	''' Nothing for a Guid is Guid.Empty, so both checks match an unset id. In that case each call
	''' creates a LoginService and asks it again, because the result is not stored back into
	''' _stfpId.
	''' </summary>
	Private Function GetStfpID() As Guid
		Dim result As Guid = Guid.Empty

		If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
			Dim loginController As LoginServiceInterface.ILoginService
			loginController = New LoginServiceModule.LoginService

			result = loginController.GetStfpID()
		Else
			result = _stfpId
		End If

		Return result
	End Function

	''' <summary>
	''' Loads the name map once and keeps it in _users. An id missing from the map, or a map that
	''' could not be loaded, yields String.Empty.
	''' </summary>
	Private Function GetUserName(ByVal id As Guid) As String
		Dim result As String = String.Empty

		If _users Is Nothing Then
			Dim loginController As LoginServiceInterface.ILoginService
			loginController = New LoginServiceModule.LoginService

			_users = loginController.GetUserNames
		End If

		If Not _users Is Nothing Then
			If _users.ContainsKey(id) Then
				result = _users(id)
			End If
		End If

		Return result
	End Function
#End Region

	''' <summary>
	''' Performs translation of EducationalBuyTransaction business object to the service object counterpart.
	''' </summary>
	''' <param name="value">Instance of EducationalBuyTransaction object</param>
	''' <returns>Translated instance of EducationalBuyTransaction object</returns>
	''' <remarks>This translation maps values to the back-end entity.</remarks>
	Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, _
	  ByVal value As cEducationalBuyTransaction) As ServiceBusinessObjects.EducationalBuyTransaction

		Dim businessObject As New ServiceBusinessObjects.EducationalBuyTransaction

		' Carrying the flags over lets the service tell inserts from updates.
		businessObject.isNew = value.isNew
		businessObject.isChanged = value.isChanged

		businessObject.ID = value.ID
		businessObject.EdBuy_ID = value.EdBuy_ID
		businessObject.TransactionNr = value.TransactionNr
		businessObject.TransactionAmt = value.TransactionAmt
		' Only new records get the current staff id; existing records keep the id they were
		' inserted with.
		If value.isNew Then
			businessObject.InsertStfpID = GetStfpID()
		Else
			businessObject.InsertStfpID = value.InsertStfpID
		End If
		If value.isNew Then
			' Stored in UTC, which ServiceToBusiness later turns into LocalInsertDt with
			' ToLocalTime.
			businessObject.InsertDt = DateTime.UtcNow
		Else
			businessObject.InsertDt = value.InsertDt
		End If
		businessObject.ARFD4_ID = value.ARFD4_ID
		businessObject.ManualIn = value.ManualIn
		businessObject.CardNr = value.CardNr
		' If the displayed time still equals the saved value converted to local time, or both are
		' Nothing, the raw saved value is sent back unchanged. Otherwise the edited value is sent,
		' including when only one of the two is Nothing. For example, a saved 14:00 shown at UTC-5
		' as 09:00 sends 14:00 if left alone, but sends 10:00 as given if the user changes it to
		' 10:00.
		If ((value.LocalTxnDtTime IsNot Nothing) AndAlso _
		  (value.LocalTxnDtTimeAsSaved IsNot Nothing) AndAlso _
		  (value.LocalTxnDtTimeAsSaved.Value.ToLocalTime = value.LocalTxnDtTime)) OrElse _
		  ((value.LocalTxnDtTime Is Nothing) AndAlso (value.LocalTxnDtTimeAsSaved Is Nothing)) Then
			businessObject.LocalTxnDtTime = value.LocalTxnDtTimeAsSaved
		Else
			businessObject.LocalTxnDtTime = value.LocalTxnDtTime
		End If
		businessObject.ClaimAmt = value.ClaimAmt
		businessObject.PaidAmt = value.PaidAmt
		businessObject.DiscountAmt = value.DiscountAmt

		Return businessObject

	End Function

	''' <summary>
	''' Performs translation of EducationalBuyTransaction service object to the business object counterpart.
	''' </summary>
	''' <param name="value">Instance of EducationalBuyTransaction object</param>
	''' <returns>Translated instance of EducationalBuyTransaction object</returns>
	''' <remarks>This translation maps values to the front-end entity, which
	'''   also retains original values reflective of those originally received
	'''   from the back-end.</remarks>
	Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, _
		value As ServiceBusinessObjects.EducationalBuyTransaction) As cEducationalBuyTransaction

		Dim businessEntity As New cEducationalBuyTransaction()

		' Clearing first makes OriginalValues reflect only this load.
		businessEntity.OriginalValues.Clear()

		businessEntity.ID = value.ID
		businessEntity.OriginalValues.Add("ID", value.ID)
		businessEntity.EdBuy_ID = value.EdBuy_ID
		businessEntity.OriginalValues.Add("EdBuy_ID", value.EdBuy_ID)
		businessEntity.TransactionNr = value.TransactionNr
		businessEntity.OriginalValues.Add("TransactionNr", value.TransactionNr)
		businessEntity.TransactionAmt = value.TransactionAmt
		businessEntity.OriginalValues.Add("TransactionAmt", value.TransactionAmt)
		businessEntity.InsertStfpID = value.InsertStfpID
		businessEntity.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
		businessEntity.InsertDt = value.InsertDt
		businessEntity.OriginalValues.Add("InsertDt", value.InsertDt)
		' Display-only value, so it is not recorded in OriginalValues.
		businessEntity.LocalInsertDt = value.InsertDt.ToLocalTime
		businessEntity.ARFD4_ID = value.ARFD4_ID
		businessEntity.OriginalValues.Add("ARFD4_ID", value.ARFD4_ID)
		businessEntity.ManualIn = value.ManualIn
		businessEntity.OriginalValues.Add("ManualIn", value.ManualIn)
		businessEntity.CardNr = value.CardNr
		businessEntity.OriginalValues.Add("CardNr", value.CardNr)
		' LocalTxnDtTimeDate takes the date of the raw stored value, not of the local-time value.
		If value.LocalTxnDtTime IsNot Nothing Then
			businessEntity.LocalTxnDtTime = value.LocalTxnDtTime.Value.ToLocalTime
			businessEntity.LocalTxnDtTimeAsSaved = value.LocalTxnDtTime
			businessEntity.LocalTxnDtTimeDate = value.LocalTxnDtTime.Value.Date
		Else
			businessEntity.LocalTxnDtTime = value.LocalTxnDtTime
			businessEntity.LocalTxnDtTimeAsSaved = value.LocalTxnDtTime
			businessEntity.LocalTxnDtTimeDate = Nothing
		End If
		' Unlike the other fields, the original recorded here is the local-time value, so it
		' compares directly with the displayed LocalTxnDtTime.
		businessEntity.OriginalValues.Add("LocalTxnDtTime", businessEntity.LocalTxnDtTime)
		businessEntity.ClaimAmt = value.ClaimAmt
		businessEntity.OriginalValues.Add("ClaimAmt", value.ClaimAmt)
		businessEntity.PaidAmt = value.PaidAmt
		businessEntity.OriginalValues.Add("PaidAmt", value.PaidAmt)
		businessEntity.DiscountAmt = value.DiscountAmt
		businessEntity.OriginalValues.Add("DiscountAmt", value.DiscountAmt)

		Return businessEntity

	End Function

End Class
