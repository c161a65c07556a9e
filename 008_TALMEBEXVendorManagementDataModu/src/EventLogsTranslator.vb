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
''' Dedicated translator to convert a EventLogs service entity
'''   to its vendor controller counterpart, and vice-versa.
''' </summary>
''' <remarks>Entities may originate from either side of the abstraction bridge.</remarks>
Public Class EventLogsTranslator
	Inherits EntityMapperTranslator(Of cEventLogs, ServiceBusinessObjects.EventLogs)


#Region "Properties"
	''' <summary>
	''' Staff id for stamping. Guid.Empty means the login service supplies it.
	''' </summary>
	Private _stfpId As Guid
	''' <summary>
	''' Staff names by id. Nothing means the lookup is loaded on first use.
	''' </summary>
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
	''' Performs translation of EventLogs business object to the service object counterpart.
	''' </summary>
	''' <param name="value">Instance of EventLogs object</param>
	''' <returns>Translated instance of EventLogs object</returns>
	''' <remarks>This translation maps values to the back-end entity.</remarks>
	Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, _
	  ByVal value As cEventLogs) As ServiceBusinessObjects.EventLogs

		Dim businessObject As New ServiceBusinessObjects.EventLogs

		' The flags pass through as the entity set them. This mapping adds no staff id or time
		' stamp.
		businessObject.isNew = value.isNew
		businessObject.isChanged = value.isChanged

		businessObject.VendId = value.VendId
		businessObject.EventType = value.EventType
		businessObject.EventDescription = value.EventDescription
		' EventDate is passed through as is, with no local-time conversion in either
		' direction.
		businessObject.EventDate = value.EventDate
		businessObject.Modifier = value.Modifier

		Return businessObject

	End Function

	''' <summary>
	''' Performs translation of EventLogs service object to the business object counterpart.
	''' </summary>
	''' <param name="value">Instance of EventLogs object</param>
	''' <returns>Translated instance of EventLogs object</returns>
	''' <remarks>This translation maps values to the front-end entity, which
	'''   also retains original values reflective of those originally received
	'''   from the back-end.</remarks>
	Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, _
		value As ServiceBusinessObjects.EventLogs) As cEventLogs

		Dim businessEntity As New cEventLogs()

		' Start from an empty set so the originals reflect only this service object.
		businessEntity.OriginalValues.Clear()

		businessEntity.VendId = value.VendId
		businessEntity.OriginalValues.Add("VendId", value.VendId)
		businessEntity.EventType = value.EventType
		businessEntity.OriginalValues.Add("EventType", value.EventType)
		businessEntity.EventDescription = value.EventDescription
		businessEntity.OriginalValues.Add("EventDescription", value.EventDescription)
		businessEntity.EventDate = value.EventDate
		businessEntity.OriginalValues.Add("EventDate", value.EventDate)
		businessEntity.Modifier = value.Modifier
		businessEntity.OriginalValues.Add("Modifier", value.Modifier)

		Return businessEntity

	End Function

End Class
