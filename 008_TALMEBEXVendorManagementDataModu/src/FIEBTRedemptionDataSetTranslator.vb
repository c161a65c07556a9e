Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Imports ServiceBusinessObjects = TALMEBEX.Services.VendorManagement.BusinessObjects
Imports DomainLocationProxy = TALMEBEX.Services.VendorManagement.BusinessObjects

Imports TALMEBEX.Infrastructure.Library.Services
Imports LoginServiceInterface = TALMEBEX.LoginController.Interface.Services
Imports LoginServiceModule = TALMEBEX.LoginController.Services
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface

''' <summary>
''' Dedicated translator to convert a FIEBTRedemptionDataSetEntity service entity
''' to its vendor controller counterpart, and vice-versa.
''' </summary>
''' <remarks>
'''   Entities may originate from either side of the abstraction bridge.
''' </remarks>
Public Class FIEBTRedemptionDataSetTranslator
	Inherits EntityMapperTranslator(Of cFIEBTRedemptionDataSetEntity, ServiceBusinessObjects.FIEBTRedemptionDataSetEntity)


	#Region "Properties"
	''' <summary>
	''' Session id sent with each redemption dataset. Guid.Empty means the login service
	''' supplies it.
	''' </summary>
	Private _sessionId As Guid

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal sessionId As Guid)
		MyBase.New()

		_sessionId = sessionId
	End Sub


	Public Overridable Property SessionID() As Guid
		Get
			Return _sessionId
		End Get
		Set(ByVal Value As Guid)
			_sessionId = Value
		End Set
	End Property

	''' <summary>
	''' Returns the supplied session id, or the current login session when it is Guid.Empty,
	''' which is also a Guid's Nothing.
	''' </summary>
	Private Function GetSessionID() As Guid
		Dim result As Guid = Guid.Empty

		If _sessionId.Equals(Nothing) OrElse _sessionId.Equals(Guid.Empty) Then
			Dim loginController As LoginServiceInterface.ILoginService
			loginController = New LoginServiceModule.LoginService

			result = loginController.GetSessionID()
		Else
			result = _sessionId
		End If

		Return result
	End Function
	#End Region

	''' <summary>
	''' Performs translation of FIEBTRedemptionDataSetEntity business object to the service object counterpart.
	''' </summary>
	''' <param name="value">Instance of FIEBTRedemptionDataSetEntity object</param>
	''' <returns>Translated instance of FIEBTRedemptionDataSetEntity object</returns>
	''' <remarks>This translation maps values to the back-end entity.</remarks>
	Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, _
	  ByVal value As cFIEBTRedemptionDataSetEntity) As ServiceBusinessObjects.FIEBTRedemptionDataSetEntity

		Dim paramBusinessObject As New ServiceBusinessObjects.FIEBTRedemptionDataSetEntity

		' The session id is read at translation time, so a value set through SessionID after
		' construction is used.
		paramBusinessObject.SessionID = GetSessionID()

		' Both lists must be non-null because ToArray is called on them. An empty list becomes
		' an empty array, and each redemption goes through the translator service.
		paramBusinessObject.FiRedemptionList = _
		 service.Translate(Of ServiceBusinessObjects.FiRedemption())(value.cFiRedemptionList.ToArray())

		' Deleted redemptions travel in their own array, apart from the live ones.
		paramBusinessObject.FiRedemptionDeletedList = _
		 service.Translate(Of ServiceBusinessObjects.FiRedemption())(value.cFiRedemptionDeletedList.ToArray())

		Return paramBusinessObject

	End Function

	''' <summary>
	''' Performs translation of FIEBTRedemptionDataSetEntity service object to the business object counterpart.
	''' </summary>
	''' <param name="value">Instance of FIEBTRedemptionDataSetEntity object</param>
	''' <returns>Translated instance of FIEBTRedemptionDataSetEntity object</returns>
	''' <remarks>This translation maps values to the front-end entity, which
	'''   also retains original values reflective of those originally received
	'''   from the back-end.</remarks>
	Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, _
		value As ServiceBusinessObjects.FIEBTRedemptionDataSetEntity) As cFIEBTRedemptionDataSetEntity

		Dim businessEntity As New cFIEBTRedemptionDataSetEntity()

		' The session id is not copied back. Each array is wrapped in a new ClientList for the
		' entity.
		Dim arrOfBusinessObjects2 As cFiRedemption() = service.Translate(Of cFiRedemption())(value.FiRedemptionList)
		businessEntity.cFiRedemptionList = New ClientList(Of cFiRedemption)(arrOfBusinessObjects2)

		Dim arrOfBusinessObjects3 As cFiRedemption() = service.Translate(Of cFiRedemption())(value.FiRedemptionDeletedList)
		businessEntity.cFiRedemptionDeletedList = New ClientList(Of cFiRedemption)(arrOfBusinessObjects3)

		Return businessEntity

	End Function

End Class
