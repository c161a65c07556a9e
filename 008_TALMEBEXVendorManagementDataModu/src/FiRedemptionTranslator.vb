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
''' Dedicated translator to convert a FiRedemption service entity
'''   to its vendor controller counterpart, and vice-versa.
''' </summary>
''' <remarks>Entities may originate from either side of the abstraction bridge.</remarks>
Public Class FiRedemptionTranslator
	Inherits EntityMapperTranslator(Of cFiRedemption, ServiceBusinessObjects.FiRedemption)


#Region "Properties"
	''' <summary>
	''' Staff id for stamping. Guid.Empty means the login service supplies it, and _users is
	''' loaded the same way on first use.
	''' </summary>
	Private _stfpId As Guid
	Private _users As Dictionary(Of Guid, String)

	Public Sub New()
		MyBase.New()
	End Sub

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
	''' Uses the supplied staff id unless it is Guid.Empty, which is also a Guid's Nothing, and
	''' then asks the login service.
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
	''' Returns an empty string for an unknown id or when no lookup is available. A lookup that
	''' loads is reused on later calls.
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
	''' Performs translation of FiRedemption business object to the service object counterpart.
	''' </summary>
	''' <param name="value">Instance of FiRedemption object</param>
	''' <returns>Translated instance of FiRedemption object</returns>
	''' <remarks>This translation maps values to the back-end entity.</remarks>
	Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, _
	  ByVal value As cFiRedemption) As ServiceBusinessObjects.FiRedemption

		Dim businessObject As New ServiceBusinessObjects.FiRedemption

		businessObject.isNew = value.isNew
		businessObject.isChanged = value.isChanged

		' The stored value is sent untouched when the displayed local time is unchanged, or
		' when both are empty, so no local-to-UTC round trip can shift it. For example, 14:00
		' UTC is shown as 09:00 at UTC-5, and a value still at 09:00 sends the stored 14:00.
		' In every other case, including a cleared value, RedemptionDt is sent as held.
		If ((value.RedemptionDt IsNot Nothing) AndAlso _
		  (value.RedemptionDtAsSaved IsNot Nothing) AndAlso _
		  (value.RedemptionDtAsSaved.Value.ToLocalTime = value.RedemptionDt)) OrElse _
		  ((value.RedemptionDt Is Nothing) AndAlso (value.RedemptionDtAsSaved Is Nothing)) Then
			businessObject.RedemptionDt = value.RedemptionDtAsSaved
		Else
			businessObject.RedemptionDt = value.RedemptionDt
		End If
		businessObject.RedemptionAmt = value.RedemptionAmt
		businessObject.CardNr = value.CardNr

		Return businessObject

	End Function

	''' <summary>
	''' Performs translation of FiRedemption service object to the business object counterpart.
	''' </summary>
	''' <param name="value">Instance of FiRedemption object</param>
	''' <returns>Translated instance of FiRedemption object</returns>
	''' <remarks>This translation maps values to the front-end entity, which
	'''   also retains original values reflective of those originally received
	'''   from the back-end.</remarks>
	Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, _
		value As ServiceBusinessObjects.FiRedemption) As cFiRedemption

		Dim businessEntity As New cFiRedemption()

		businessEntity.OriginalValues.Clear()

		' The date part is taken from the stored value before local conversion. So 02:00 UTC
		' viewed at UTC-5 shows 21:00 of the previous day but keeps the stored day.
		If value.RedemptionDt IsNot Nothing Then
			businessEntity.RedemptionDt = value.RedemptionDt.Value.ToLocalTime
			businessEntity.RedemptionDtAsSaved = value.RedemptionDt
			businessEntity.RedemptionDtDate = value.RedemptionDt.Value.Date
		Else
			businessEntity.RedemptionDt = value.RedemptionDt
			businessEntity.RedemptionDtAsSaved = value.RedemptionDt
			businessEntity.RedemptionDtDate = Nothing
		End If
		' The original recorded here is the local display value, which is the one
		' BusinessToService compares the stored value against.
		businessEntity.OriginalValues.Add("RedemptionDt", businessEntity.RedemptionDt)
		businessEntity.RedemptionAmt = value.RedemptionAmt
		businessEntity.OriginalValues.Add("RedemptionAmt", value.RedemptionAmt)
		businessEntity.CardNr = value.CardNr
		businessEntity.OriginalValues.Add("CardNr", value.CardNr)

		Return businessEntity

	End Function

End Class
