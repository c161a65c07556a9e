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
''' Dedicated translator to convert a FIDatasetEntity service entity
'''   to its vendor controller counterpart, and vice-versa.
''' </summary>
''' <remarks>
'''   Entities may originate from either side of the abstraction bridge.
''' </remarks>
Public Class FIDatasetTranslator
	Inherits EntityMapperTranslator(Of cFIDatasetEntity, ServiceBusinessObjects.FIDatasetEntity)


#Region "Properties"
	''' <summary>
	''' Session id sent with each dataset. Guid.Empty means the login service supplies it.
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
	''' Performs translation of FIDatasetEntity business object to the service object counterpart.
	''' </summary>
	''' <param name="value">Instance of FIDatasetEntity object</param>
	''' <returns>Translated instance of FIDatasetEntity object</returns>
	''' <remarks>This translation maps values to the back-end entity.</remarks>
	Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, _
	  ByVal value As cFIDatasetEntity) As ServiceBusinessObjects.FIDatasetEntity

		Dim paramBusinessObject As New ServiceBusinessObjects.FIDatasetEntity

		' The session id is read at translation time, so a value set through SessionID after
		' construction is used.
		paramBusinessObject.SessionID = GetSessionID()

		' Both lists must be non-null because ToArray is called on them. An empty list becomes
		' an empty array, and each row goes through the translator service.
		paramBusinessObject.FIList = _
		 service.Translate(Of ServiceBusinessObjects.FI())(value.cFIList.ToArray())

		' Deleted rows travel in their own array, apart from the live rows.
		paramBusinessObject.FIDeletedList = _
		 service.Translate(Of ServiceBusinessObjects.FI())(value.cFIDeletedList.ToArray())

		Return paramBusinessObject

	End Function

	''' <summary>
	''' Performs translation of FIDatasetEntity service object to the business object counterpart.
	''' </summary>
	''' <param name="value">Instance of FIDatasetEntity object</param>
	''' <returns>Translated instance of FIDatasetEntity object</returns>
	''' <remarks>This translation maps values to the front-end entity, which
	'''   also retains original values reflective of those originally received
	'''   from the back-end.</remarks>
	Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, _
		value As ServiceBusinessObjects.FIDatasetEntity) As cFIDatasetEntity

		Dim businessEntity As New cFIDatasetEntity()

		' The session id is not copied back. The entity carries only the two lists.
		Dim arrOfBusinessObjects2 As cFI() = service.Translate(Of cFI())(value.FIList)
		businessEntity.cFIList = New ClientList(Of cFI)(arrOfBusinessObjects2)

		Dim arrOfBusinessObjects3 As cFI() = service.Translate(Of cFI())(value.FIDeletedList)
		businessEntity.cFIDeletedList = New ClientList(Of cFI)(arrOfBusinessObjects3)

		Return businessEntity

	End Function

End Class
