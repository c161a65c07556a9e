' Converts an ARF record between the client cARF entity and the service ARF object, including its
' ARFD5 and ARFD4 child lists and their deleted lists, which are handed to the translator service.
' Audit fields follow the same rules as the ARFE2 translator: new or changed entities get the
' current staff id and UTC time. The two nullable timestamps FileCreateDtTime and SettlementDt are
' shown in local time after loading, and the received value is kept in an AsSaved field. On save,
' that AsSaved value goes back unless the displayed value was changed.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface.Services

Public Class ARFTranslator
   Inherits EntityMapperTranslator(Of cARF, TALMEBEX.Services.VendorManagement.BusinessObjects.ARF)

#Region "Public"
     ''' <summary>
     ''' Staff id stamped onto new or changed records. If it is Guid.Empty, GetStfpID falls back to
     ''' the login service.
     ''' </summary>
     Public Overridable Property StfpID As Guid
         Get
             Return _stfpId
         End Get
         Set(value As Guid)
             _stfpId = value
         End Set
     End Property
#End Region

#Region " Declarations "
     ''' <summary>
     ''' Stays Guid.Empty after the parameterless constructor, which forces a login-service lookup
     ''' for each stamp.
     ''' </summary>
     Private _stfpId As Guid
     ''' <summary>
     ''' Name map for ModifiedUserName. It is lazily loaded when not supplied and then shared by all
     ''' translations done by this instance.
     ''' </summary>
     Private _users As Dictionary(Of Guid, String)
#End Region

#Region " Constructors "

     Public Sub New()
         MyBase.New()
     End Sub

     Public Sub New(stfpId As Guid, users As Dictionary(Of Guid, String))
         _stfpId = stfpId
         _users = users
     End Sub

#End Region

#Region " Private Methods "

     ''' <summary>
     ''' A non-empty stored id wins. Otherwise a new LoginService is created for this call, with no
     ''' caching between calls.
     ''' </summary>
     Private Function GetStfpID() As Guid
         Dim _currentStfpID As Guid = Guid.Empty
         If _stfpId.Equals(New Guid()) OrElse _stfpId.Equals(Guid.Empty) Then
             Dim _loginService As ILoginService = New LoginController.Services.LoginService()
             _currentStfpID = _loginService.GetStfpID()
         Else
             _currentStfpID = _stfpId
         End If
         Return _currentStfpID
     End Function

     ''' <summary>
     ''' Fetches the map only while _users is Nothing. An id that is not in it returns String.Empty.
     ''' </summary>
     Private Function GetUserName(id As System.Guid) As String
         Dim _userName As String = String.Empty
         If _users Is Nothing Then
             Dim _loginService As ILoginService = New LoginController.Services.LoginService()
             _users = _loginService.GetUserNames()
         End If
         If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
             _userName = _users(id)
         End If
         Return _userName
     End Function

#End Region

#Region " Overriden Members "

     ''' <summary>
     ''' Copies scalar fields directly, decides the audit fields from isNew and isChanged, restores
     ''' the untouched timestamps, and translates the child lists.
     ''' </summary>
     Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cARF) As TALMEBEX.Services.VendorManagement.BusinessObjects.ARF
         Dim _businessObject As New TALMEBEX.Services.VendorManagement.BusinessObjects.ARF

         _businessObject.isNew = value.isNew
         _businessObject.isChanged = value.isChanged
         _businessObject.ID = value.ID
         _businessObject.Vend_ID = value.Vend_ID
         _businessObject.ACHOR_ID = value.ACHOR_ID
         _businessObject.FileNm = value.FileNm
         _businessObject.X993VersionCd = value.X993VersionCd
         _businessObject.ForwardInstitutionID = value.ForwardInstitutionID
         _businessObject.AcquiringInstutitionID = value.AcquiringInstutitionID
         _businessObject.RecordCount = value.RecordCount
         _businessObject.SettlementAmt = value.SettlementAmt
         _businessObject.DiscountAmt = value.DiscountAmt
         _businessObject.VendorAdj_ID = value.VendorAdj_ID

         ' Insert stamps are taken fresh only for new entities. Otherwise the loaded values are
         ' kept.
         If value.isNew Then
             _businessObject.InsertStfpID = GetStfpID()
         Else
             _businessObject.InsertStfpID = value.InsertStfpID
         End If

         If value.isNew Then
             _businessObject.InsertDt = Date.UtcNow
         Else
             _businessObject.InsertDt = value.InsertDt
         End If

         ' New or changed entities get fresh modify stamps. Unchanged ones resend the values they
         ' were loaded with.
         If value.isChanged Or value.isNew Then
             _businessObject.ModifyStfpID = GetStfpID()
         Else
             _businessObject.ModifyStfpID = value.ModifyStfpID
         End If

         If value.isChanged Or value.isNew Then
             _businessObject.ModifyDt = Date.UtcNow
         Else
             _businessObject.ModifyDt = value.ModifyDt
         End If

         _businessObject.ACHORFileNm = value.ACHORFileNm
         _businessObject.ACHORCreateDtTime = value.ACHORCreateDtTime

         ' AndAlso binds tighter than OrElse, so AsSaved is sent when both values exist and
         ' AsSaved in local time equals the shown value, or when both are Nothing. For example,
         ' 14:00 UTC loads and shows as 09:00 local; if the value is still 09:00, the stored 14:00
         ' goes back. If it was edited to 10:00, or cleared to Nothing, the shown value is sent as
         ' it stands.
         If (value.FileCreateDtTime.HasValue AndAlso value.FileCreateDtTimeAsSaved.HasValue AndAlso value.FileCreateDtTimeAsSaved.Value.ToLocalTime.Equals(value.FileCreateDtTime.Value)) OrElse Not value.FileCreateDtTime.HasValue AndAlso Not value.FileCreateDtTimeAsSaved.HasValue Then
             _businessObject.FileCreateDtTime = value.FileCreateDtTimeAsSaved
         Else
             _businessObject.FileCreateDtTime = value.FileCreateDtTime
         End If
         ' Same rule as FileCreateDtTime, applied to the settlement date and its AsSaved copy.
         If (value.SettlementDt.HasValue AndAlso value.SettlementDtAsSaved.HasValue AndAlso value.SettlementDtAsSaved.Value.ToLocalTime.Equals(value.SettlementDt.Value)) OrElse Not value.SettlementDt.HasValue AndAlso Not value.SettlementDtAsSaved.HasValue Then
             _businessObject.SettlementDt = value.SettlementDtAsSaved
         Else
             _businessObject.SettlementDt = value.SettlementDt
         End If
         ' Each child list is turned into an array and translated by the service. Every list,
         ' including the deleted lists, must be non-Nothing here because ToArray is called on it.
         _businessObject.ARFD5List = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.ARFD5())(value.cARFD5List.ToArray())
         _businessObject.ARFD5DeletedList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.ARFD5())(value.cARFD5DeletedList.ToArray())
         _businessObject.ARFD4List = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.ARFD4())(value.cARFD4List.ToArray())
         _businessObject.ARFD4DeletedList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.ARFD4())(value.cARFD4DeletedList.ToArray())

         Return _businessObject
     End Function

     ''' <summary>
     ''' Fills the entity and its OriginalValues snapshot, adds display fields derived from the
     ''' audit and timestamp values, and wraps the translated child arrays in ClientList objects.
     ''' </summary>
     Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.ARF) As cARF
         Dim _entity As New cARF

         'Clear the default original value
         _entity.OriginalValues.Clear()

         _entity.ID = value.ID
         _entity.OriginalValues.Add("ID", value.ID)

         _entity.Vend_ID = value.Vend_ID
         _entity.OriginalValues.Add("Vend_ID", value.Vend_ID)

         _entity.ACHOR_ID = value.ACHOR_ID
         _entity.OriginalValues.Add("ACHOR_ID", value.ACHOR_ID)

         _entity.FileNm = value.FileNm
         _entity.OriginalValues.Add("FileNm", value.FileNm)

         _entity.X993VersionCd = value.X993VersionCd
         _entity.OriginalValues.Add("X993VersionCd", value.X993VersionCd)

         _entity.ForwardInstitutionID = value.ForwardInstitutionID
         _entity.OriginalValues.Add("ForwardInstitutionID", value.ForwardInstitutionID)

         _entity.AcquiringInstutitionID = value.AcquiringInstutitionID
         _entity.OriginalValues.Add("AcquiringInstutitionID", value.AcquiringInstutitionID)

         _entity.RecordCount = value.RecordCount
         _entity.OriginalValues.Add("RecordCount", value.RecordCount)

         _entity.SettlementAmt = value.SettlementAmt
         _entity.OriginalValues.Add("SettlementAmt", value.SettlementAmt)

         _entity.DiscountAmt = value.DiscountAmt
         _entity.OriginalValues.Add("DiscountAmt", value.DiscountAmt)

         _entity.VendorAdj_ID = value.VendorAdj_ID
         _entity.OriginalValues.Add("VendorAdj_ID", value.VendorAdj_ID)

         _entity.InsertStfpID = value.InsertStfpID
         _entity.OriginalValues.Add("InsertStfpID", value.InsertStfpID)

         _entity.InsertDt = value.InsertDt
         _entity.OriginalValues.Add("InsertDt", value.InsertDt)
         _entity.LocalInsertDt = value.InsertDt.ToLocalTime

         _entity.ModifyStfpID = value.ModifyStfpID
         _entity.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
         ' Display-only name that is not kept in OriginalValues. It is empty when ModifyStfpID has
         ' no entry in the map.
         _entity.ModifiedUserName = GetUserName(value.ModifyStfpID)


         _entity.ModifyDt = value.ModifyDt
         _entity.OriginalValues.Add("ModifyDt", value.ModifyDt)
         ' ModifiedDate uses the raw ModifyDt, while LocalModifiedDate converts it first, so near
         ' midnight the two can show different days.
         _entity.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
         _entity.LocalModifiedDt = value.ModifyDt.ToLocalTime()
         _entity.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")


         _entity.ACHORFileNm = value.ACHORFileNm
         _entity.OriginalValues.Add("ACHORFileNm", value.ACHORFileNm)

         _entity.ACHORCreateDtTime = value.ACHORCreateDtTime
         _entity.OriginalValues.Add("ACHORCreateDtTime", value.ACHORCreateDtTime)

         ' The entity shows local time, while AsSaved keeps the received value for the comparison
         ' in BusinessToService. The Date part is taken from the received value, not the local
         ' one, so it can fall on a different day than the displayed time.
         If value.FileCreateDtTime.HasValue Then
             _entity.FileCreateDtTime = value.FileCreateDtTime.Value.ToLocalTime
             _entity.FileCreateDtTimeAsSaved = value.FileCreateDtTime
             _entity.FileCreateDtTimeDate = value.FileCreateDtTime.Value.Date
         Else
             _entity.FileCreateDtTime = value.FileCreateDtTime
             _entity.FileCreateDtTimeAsSaved = value.FileCreateDtTime
             _entity.FileCreateDtTimeDate = Nothing
         End If
         ' Unlike InsertDt and ModifyDt, this snapshot entry holds the local-time value that is
         ' shown, not the value as received.
         _entity.OriginalValues.Add("FileCreateDtTime", _entity.FileCreateDtTime)

         If value.SettlementDt.HasValue Then
             _entity.SettlementDt = value.SettlementDt.Value.ToLocalTime
             _entity.SettlementDtAsSaved = value.SettlementDt
             _entity.SettlementDtDate = value.SettlementDt.Value.Date
         Else
             _entity.SettlementDt = value.SettlementDt
             _entity.SettlementDtAsSaved = value.SettlementDt
             _entity.SettlementDtDate = Nothing
         End If
         _entity.OriginalValues.Add("SettlementDt", _entity.SettlementDt)

         ' Child arrays are translated back by the service and wrapped in new ClientList objects,
         ' so the entity never shares the service's arrays directly.
         Dim tcARFD5List = service.Translate(Of cARFD5())(value.ARFD5List)
         _entity.cARFD5List = New ClientList(Of cARFD5)(tcARFD5List)

         Dim tcARFD5DeletedList = service.Translate(Of cARFD5())(value.ARFD5DeletedList)
         _entity.cARFD5DeletedList = New ClientList(Of cARFD5)(tcARFD5DeletedList)

         Dim tcARFD4List = service.Translate(Of cARFD4())(value.ARFD4List)
         _entity.cARFD4List = New ClientList(Of cARFD4)(tcARFD4List)

         Dim tcARFD4DeletedList = service.Translate(Of cARFD4())(value.ARFD4DeletedList)
         _entity.cARFD4DeletedList = New ClientList(Of cARFD4)(tcARFD4DeletedList)

         Return _entity
     End Function

#End Region

 End Class
