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
''' Dedicated translator to convert a FIParticipantInfo service entity
'''   to its vendor controller counterpart, and vice-versa.
''' </summary>
''' <remarks>Entities may originate from either side of the abstraction bridge.</remarks>
Public Class FIParticipantInfoTranslator
	Inherits EntityMapperTranslator(Of cFIParticipantInfo, ServiceBusinessObjects.FIParticipantInfo)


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
	''' Performs translation of FIParticipantInfo business object to the service object counterpart.
	''' </summary>
	''' <param name="value">Instance of FIParticipantInfo object</param>
	''' <returns>Translated instance of FIParticipantInfo object</returns>
	''' <remarks>This translation maps values to the back-end entity.</remarks>
	Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, _
	  ByVal value As cFIParticipantInfo) As ServiceBusinessObjects.FIParticipantInfo

		Dim businessObject As New ServiceBusinessObjects.FIParticipantInfo

		' The new and changed flags pass through as the entity set them, and nothing here
		' recomputes them. Participant records get no staff id or time stamp.
		businessObject.isNew = value.isNew
		businessObject.isChanged = value.isChanged

		' The identifiers and name parts are copied one to one, with no trimming or case
		' change.
		businessObject.ID = value.ID
		businessObject.FFLocalAgencyId = value.FFLocalAgencyId
		businessObject.FFClinicId = value.FFClinicId
		businessObject.FFFamilyId = value.FFFamilyId
		businessObject.FFMemberId = value.FFMemberId
		businessObject.FirstName = value.FirstName
		businessObject.MiddleName = value.MiddleName
		businessObject.LastName = value.LastName
		businessObject.LastNameSuffix = value.LastNameSuffix

		Return businessObject

	End Function

	''' <summary>
	''' Performs translation of FIParticipantInfo service object to the business object counterpart.
	''' </summary>
	''' <param name="value">Instance of FIParticipantInfo object</param>
	''' <returns>Translated instance of FIParticipantInfo object</returns>
	''' <remarks>This translation maps values to the front-end entity, which
	'''   also retains original values reflective of those originally received
	'''   from the back-end.</remarks>
	Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, _
		value As ServiceBusinessObjects.FIParticipantInfo) As cFIParticipantInfo

		Dim businessEntity As New cFIParticipantInfo()

		' Start from an empty set so the originals reflect only this service object.
		businessEntity.OriginalValues.Clear()

		' Each field's original is recorded with the same key as its property name, so change
		' tracking can compare them by name.
		businessEntity.ID = value.ID
		businessEntity.OriginalValues.Add("ID", value.ID)
		businessEntity.FFLocalAgencyId = value.FFLocalAgencyId
		businessEntity.OriginalValues.Add("FFLocalAgencyId", value.FFLocalAgencyId)
		businessEntity.FFClinicId = value.FFClinicId
		businessEntity.OriginalValues.Add("FFClinicId", value.FFClinicId)
		businessEntity.FFFamilyId = value.FFFamilyId
		businessEntity.OriginalValues.Add("FFFamilyId", value.FFFamilyId)
		businessEntity.FFMemberId = value.FFMemberId
		businessEntity.OriginalValues.Add("FFMemberId", value.FFMemberId)
		businessEntity.FirstName = value.FirstName
		businessEntity.OriginalValues.Add("FirstName", value.FirstName)
		businessEntity.MiddleName = value.MiddleName
		businessEntity.OriginalValues.Add("MiddleName", value.MiddleName)
		businessEntity.LastName = value.LastName
		businessEntity.OriginalValues.Add("LastName", value.LastName)
		businessEntity.LastNameSuffix = value.LastNameSuffix
		businessEntity.OriginalValues.Add("LastNameSuffix", value.LastNameSuffix)

		Return businessEntity

	End Function

End Class
