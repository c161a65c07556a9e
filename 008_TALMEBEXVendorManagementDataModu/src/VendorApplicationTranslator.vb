' Converts vendor application records both ways between the client cVendorApplication entity and
' the service VendorApplication object, through the two protected overrides that the
' EntityMapperTranslator base exposes. Outbound, BusinessToService copies each scalar field and
' stamps the insert and modify audit columns according to the isNew and isChanged flags. Inbound,
' ServiceToBusiness fills the entity, snapshots persisted values into OriginalValues and derives
' local-time and formatted date fields. Four child collections, selection criteria checklist,
' ineligible reasons, milestones and limiting criteria checklist, each travel as a current list
' and a deleted list. All eight lists are translated element by element by the same translator
' service.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LoginController.Interface
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Infrastructure.Logging
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.VendorManagement.DataModule.EntityTranslator

Public Class VendorApplicationTranslator
    Inherits EntityMapperTranslator(Of cVendorApplication, VendorApplication)

#Region "class variables"
    ''' <summary>
    ''' An empty Guid here makes GetStfpID query LoginService on every stamp rather than reusing a
    ''' value.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' GetStfpID reads the backing field, not this property, so only the stored value affects the
    ''' audit stamps.
    ''' </summary>
    Public Overridable Property StfpID() As System.Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal value As System.Guid)
            _stfpId = value
        End Set
    End Property

    ''' <summary>
    ''' Cache of staff id to display name. It is filled once per instance, either by the constructor
    ''' or lazily on the first GetUserName call.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)


#End Region


    ''' <summary>
    ''' With nothing supplied, the staff id and the user names are both resolved through
    ''' LoginService on demand.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' A caller translating many records can pass the id and names here to skip the service
    ''' lookups. Guid.Empty or Nothing still triggers the fallback.
    ''' </summary>
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        _stfpId = stfpId
        _users = users
    End Sub

#Region "private support methods"
    ''' <summary>
    ''' No caching of the service result: for a new record without a configured id, the insert and
    ''' modify stamps each cause their own LoginService call.
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim stfpid As Guid = Guid.Empty
        If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
            Dim svc As ILoginService = New LoginService
            stfpid = svc.GetStfpID
        Else
            stfpid = _stfpId
        End If
        Return stfpid
    End Function

    ''' <summary>
    ''' The map is loaded at most once while the load returns a non-null map; a Nothing result
    ''' leaves _users unset for a retry on the next call.
    ''' </summary>
    Private Function GetUserName(id As Guid) As String
        Dim userName As String = String.Empty
        If _users Is Nothing Then
            Dim svc As ILoginService = New LoginService
            _users = svc.GetUserNames
        End If
        ' An unknown or Guid.Empty modifier id yields an empty string rather than an error.
        If Not _users Is Nothing AndAlso _users.ContainsKey(id) Then userName = _users(id)
        Return userName
    End Function
#End Region

#Region "protected methods"
    ''' <summary>
    ''' Only the audit columns are computed; every other scalar is copied as is, including both
    ''' state flags.
    ''' </summary>
    Protected Overrides Function BusinessToService(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorApplication) As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorApplication
        Dim param As New TALMEBEX.Services.VendorManagement.BusinessObjects.VendorApplication

        ' Both flags are copied so the service object keeps the same new or changed state as the
        ' client entity.
        param.isNew = value.isNew
        param.isChanged = value.isChanged

        param.ID = value.ID
        param.Vend_ID = value.Vend_ID
        param.RecordedDt = value.RecordedDt
        param.SelectionExceptionCd = value.SelectionExceptionCd
        param.SelectionComment = value.SelectionComment
        param.IneligibleDt = value.IneligibleDt
        param.LimitingExceptionCd = value.LimitingExceptionCd
        param.LimitingComment = value.LimitingComment
        param.PriceSurveyDt = value.PriceSurveyDt
        ' A new entity takes the current staff id and UTC now as both its insert and its modify
        ' stamp. A changed existing one refreshes only the modify pair. Any other entity keeps all
        ' four stored values. For example, with isNew False and isChanged False, ModifyDt stays as
        ' loaded.
        If value.isNew Then param.InsertStfpID = GetStfpID() Else param.InsertStfpID = value.InsertStfpID
        If value.isNew Then param.InsertDt = Date.UtcNow Else param.InsertDt = value.InsertDt
        If value.isChanged Or value.isNew Then param.ModifyStfpID = GetStfpID() Else param.ModifyStfpID = value.ModifyStfpID
        If value.isChanged Or value.isNew Then param.ModifyDt = Date.UtcNow Else param.ModifyDt = value.ModifyDt
        ' The contract and authorization dates are passed through without time-zone conversion,
        ' unlike the audit dates.
        param.ContractStartDt = value.ContractStartDt
        param.ContractEndDt = value.ContractEndDt
        param.AuthorizationDt = value.AuthorizationDt
        ' Each of the eight client lists must be non-null, because ToArray is called on it before
        ' translation. A null list throws instead of producing an empty array.
        param.SelectionCriteriaChecklistList = CType(service.Translate(Of SelectionCriteriaChecklist())(value.cSelectionCriteriaChecklistList.ToArray), SelectionCriteriaChecklist())
        param.SelectionCriteriaChecklistDeletedList = CType(service.Translate(Of SelectionCriteriaChecklist())(value.cSelectionCriteriaChecklistDeletedList.ToArray), SelectionCriteriaChecklist())
        param.VendorIneligibleReasonList = CType(service.Translate(Of VendorIneligibleReason())(value.cVendorIneligibleReasonList.ToArray), VendorIneligibleReason())
        param.VendorIneligibleReasonDeletedList = CType(service.Translate(Of VendorIneligibleReason())(value.cVendorIneligibleReasonDeletedList.ToArray), VendorIneligibleReason())
        param.ApplicationMilestoneList = CType(service.Translate(Of ApplicationMilestone())(value.cApplicationMilestoneList.ToArray), ApplicationMilestone())
        param.ApplicationMilestoneDeletedList = CType(service.Translate(Of ApplicationMilestone())(value.cApplicationMilestoneDeletedList.ToArray), ApplicationMilestone())
        param.LimitingCriteriaChecklistList = CType(service.Translate(Of LimitingCriteriaChecklist())(value.cLimitingCriteriaChecklistList.ToArray), LimitingCriteriaChecklist())
        param.LimitingCriteriaChecklistDeletedList = CType(service.Translate(Of LimitingCriteriaChecklist())(value.cLimitingCriteriaChecklistDeletedList.ToArray), LimitingCriteriaChecklist())
        Return param
    End Function

    ''' <summary>
    ''' The result's state flags are left at the values the cVendorApplication constructor gives,
    ''' since isNew and isChanged are not read from the service object.
    ''' </summary>
    Protected Overrides Function ServiceToBusiness( _
                ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, _
                ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorApplication) _
                As cVendorApplication
        Dim cVendorApplication As New cVendorApplication

        ' Clearing first means OriginalValues ends up holding exactly the persisted fields added
        ' below, one entry per field name.
        cVendorApplication.OriginalValues.Clear()

        cVendorApplication.ID = value.ID
        cVendorApplication.OriginalValues.Add("ID", value.ID)
        cVendorApplication.Vend_ID = value.Vend_ID
        cVendorApplication.OriginalValues.Add("Vend_ID", value.Vend_ID)
        cVendorApplication.RecordedDt = value.RecordedDt
        cVendorApplication.OriginalValues.Add("RecordedDt", value.RecordedDt)
        cVendorApplication.SelectionExceptionCd = value.SelectionExceptionCd
        cVendorApplication.OriginalValues.Add("SelectionExceptionCd", value.SelectionExceptionCd)
        cVendorApplication.SelectionComment = value.SelectionComment
        cVendorApplication.OriginalValues.Add("SelectionComment", value.SelectionComment)
        cVendorApplication.IneligibleDt = value.IneligibleDt
        cVendorApplication.OriginalValues.Add("IneligibleDt", value.IneligibleDt)
        cVendorApplication.LimitingExceptionCd = value.LimitingExceptionCd
        cVendorApplication.OriginalValues.Add("LimitingExceptionCd", value.LimitingExceptionCd)
        cVendorApplication.LimitingComment = value.LimitingComment
        cVendorApplication.OriginalValues.Add("LimitingComment", value.LimitingComment)
        cVendorApplication.PriceSurveyDt = value.PriceSurveyDt
        cVendorApplication.OriginalValues.Add("PriceSurveyDt", value.PriceSurveyDt)
        ' The audit ids and UTC dates go into the snapshot, but the local and formatted copies
        ' derived from them do not.
        cVendorApplication.InsertStfpID = value.InsertStfpID
        cVendorApplication.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        cVendorApplication.InsertDt = value.InsertDt
        cVendorApplication.OriginalValues.Add("InsertDt", value.InsertDt)
        ' An InsertDt with Kind Unspecified is treated as UTC by ToLocalTime, consistent with the
        ' UtcNow value that BusinessToService stores.
        cVendorApplication.LocalInsertDt = value.InsertDt.ToLocalTime
        cVendorApplication.ModifyStfpID = value.ModifyStfpID
        cVendorApplication.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        ' The first call without a supplied map triggers a single bulk load of all user names from
        ' LoginService.
        cVendorApplication.ModifiedUserName = GetUserName(value.ModifyStfpID)
        cVendorApplication.ModifyDt = value.ModifyDt
        cVendorApplication.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' The UTC and local date strings can differ by a day near midnight. For example, a
        ' ModifyDt of 23:00 UTC in a zone three hours ahead of UTC gives a LocalModifiedDate one
        ' day later.
        cVendorApplication.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        cVendorApplication.LocalModifiedDt = value.ModifyDt.ToLocalTime
        cVendorApplication.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")
        ' Like the other persisted fields, the contract dates are snapshotted, so the entity can
        ' compare current against loaded values.
        cVendorApplication.ContractStartDt = value.ContractStartDt
        cVendorApplication.OriginalValues.Add("ContractStartDt", value.ContractStartDt)
        cVendorApplication.ContractEndDt = value.ContractEndDt
        cVendorApplication.OriginalValues.Add("ContractEndDt", value.ContractEndDt)
        cVendorApplication.AuthorizationDt = value.AuthorizationDt
        cVendorApplication.OriginalValues.Add("AuthorizationDt", value.AuthorizationDt)
        ' Each translated array, current or deleted, is wrapped in a ClientList, the list type
        ' BusinessToService reads back through ToArray.
        Dim cSelectionCriteriaChecklist = service.Translate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cSelectionCriteriaChecklist())(value.SelectionCriteriaChecklistList)
        cVendorApplication.cSelectionCriteriaChecklistList = New ClientList(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cSelectionCriteriaChecklist)(cSelectionCriteriaChecklist)
        Dim DeletedcSelectionCriteriaChecklist = service.Translate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cSelectionCriteriaChecklist())(value.SelectionCriteriaChecklistDeletedList)
        cVendorApplication.cSelectionCriteriaChecklistDeletedList = New ClientList(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cSelectionCriteriaChecklist)(DeletedcSelectionCriteriaChecklist)
        Dim cVendorIneligibleReason = service.Translate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorIneligibleReason())(value.VendorIneligibleReasonList)
        cVendorApplication.cVendorIneligibleReasonList = New ClientList(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorIneligibleReason)(cVendorIneligibleReason)
        Dim DeletedcVendorIneligibleReason = service.Translate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorIneligibleReason())(value.VendorIneligibleReasonDeletedList)
        cVendorApplication.cVendorIneligibleReasonDeletedList = New ClientList(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorIneligibleReason)(DeletedcVendorIneligibleReason)
        Dim cApplicationMilestone = service.Translate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cApplicationMilestone())(value.ApplicationMilestoneList)
        cVendorApplication.cApplicationMilestoneList = New ClientList(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cApplicationMilestone)(cApplicationMilestone)
        Dim DeletedcApplicationMilestone = service.Translate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cApplicationMilestone())(value.ApplicationMilestoneDeletedList)
        cVendorApplication.cApplicationMilestoneDeletedList = New ClientList(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cApplicationMilestone)(DeletedcApplicationMilestone)
        Dim cLimitingCriteriaChecklist = service.Translate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cLimitingCriteriaChecklist())(value.LimitingCriteriaChecklistList)
        cVendorApplication.cLimitingCriteriaChecklistList = New ClientList(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cLimitingCriteriaChecklist)(cLimitingCriteriaChecklist)
        Dim DeletedcLimitingCriteriaChecklist = service.Translate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cLimitingCriteriaChecklist())(value.LimitingCriteriaChecklistDeletedList)
        cVendorApplication.cLimitingCriteriaChecklistDeletedList = New ClientList(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cLimitingCriteriaChecklist)(DeletedcLimitingCriteriaChecklist)
        Return cVendorApplication
    End Function

#End Region

End Class
