''' <summary>
''' Converts vendor investigation records, together with their civil money penalty, activity and
''' appeal child collections, between the client business entity and the service object.
''' BusinessToService copies the scalar fields and stamps the audit fields: insert id and time for
''' new records, and modify id and time for new or changed ones. The staff id comes from GetStfpID,
''' which uses the value given at construction or else asks a login service. The two referral dates
''' are sent in their saved form unless the user changed them, so an untouched date goes back
''' exactly as loaded. ServiceToBusiness does the reverse. It records loaded values in
''' OriginalValues for change tracking, converts dates to local time for display, and resolves the
''' modifying user's name through a lazily loaded id-to-name map. Child collections in both
''' directions are converted by the translator service passed in, not by this class.
''' </summary>
Public Class VendorInvestigationTranslator
    Inherits TALMEBEX.Infrastructure.Library.EntityTranslators.EntityMapperTranslator(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestigation, TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestigation)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Both arguments are optional shortcuts. An empty stfpId or a Nothing users map makes
    ''' GetStfpID or GetUserName fall back to the login service.
    ''' </summary>
    Public Sub New(stfpId As System.Guid, users As Dictionary(Of Guid, String))
        MyClass.New()
        MyClass._stfpId = stfpId
        MyClass._users = users
    End Sub

    Private _stfpId As System.Guid
    Public Overridable Property StfpID() As System.Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal value As System.Guid)
            _stfpId = value
        End Set
    End Property
    ''' <summary>
    ''' An empty Guid means no staff id was supplied, so a new LoginService is created and asked on
    ''' each such call; the answer is not cached in _stfpId.
    ''' </summary>
    Private Function GetStfpID() As System.Guid
        Dim tempStfpID As System.Guid = Guid.Empty
        If MyClass._stfpId.Equals(Nothing) OrElse MyClass._stfpId.Equals(Guid.Empty) Then
            Dim loginService As TALMEBEX.LoginController.Interface.Services.ILoginService = New TALMEBEX.LoginController.Services.LoginService
            tempStfpID = loginService.GetStfpID()
        Else
            tempStfpID = MyClass._stfpId
        End If
        Return tempStfpID
    End Function


    Private _users As Dictionary(Of Guid, String)
    ''' <summary>
    ''' The name map is fetched from the login service at most once per translator and then kept in
    ''' _users for later lookups. An unknown id, or a map that is still Nothing after the fetch,
    ''' yields an empty string rather than an error.
    ''' </summary>
    Private Function GetUserName(id As Guid) As String
        Dim value As String = String.Empty
        If _users Is Nothing Then
            Dim loginService As TALMEBEX.LoginController.Interface.Services.ILoginService = New TALMEBEX.LoginController.Services.LoginService
            _users = loginService.GetUserNames
        End If
        If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
            value = _users(id)
        End If
        Return value
    End Function

    Protected Overrides Function BusinessToService(service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, value As TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestigation) As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestigation
        Dim serviceObject As New TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestigation()
        serviceObject.isNew = value.isNew
        serviceObject.isChanged = value.isChanged
        serviceObject.ID = value.ID
        serviceObject.Vend_ID = value.Vend_ID
        serviceObject.RecordedDt = value.RecordedDt
        serviceObject.ReasonCd = value.ReasonCd
        serviceObject.ClosedDt = value.ClosedDt
        serviceObject.InvestigativeStatusCd = value.InvestigativeStatusCd
        serviceObject.ResultingSanctionCd = value.ResultingSanctionCd
        serviceObject.TicklerIn = value.TicklerIn
        serviceObject.AppealedIn = value.AppealedIn
        serviceObject.CMPWaiverIn = value.CMPWaiverIn
        serviceObject.CMPReasonCd = value.CMPReasonCd
        serviceObject.CMPAssessmentDt = value.CMPAssessmentDt
        serviceObject.CMP798LineCd = value.CMP798LineCd
        serviceObject.CMPDescription = value.CMPDescription
        serviceObject.Comments = value.Comments
        ' Only new records take the current staff id and UTC time for the insert stamp. If() runs
        ' just the chosen branch, so no login lookup happens for existing records.
        serviceObject.InsertStfpID = If(value.isNew, Me.GetStfpID(), value.InsertStfpID)
        serviceObject.InsertDt = If(value.isNew, Date.UtcNow, value.InsertDt)
        ' Modify stamps are refreshed when the record is new or changed. Unchanged records send
        ' back the loaded ModifyStfpID and ModifyDt, so saving them does not alter their audit
        ' trail.
        serviceObject.ModifyStfpID = If(value.isChanged Or value.isNew, Me.GetStfpID(), value.ModifyStfpID)
        serviceObject.ModifyDt = If(value.isChanged Or value.isNew, Date.UtcNow, value.ModifyDt)
        serviceObject.CMPAssessmentAmt = value.CMPAssessmentAmt
        serviceObject.CMPDisqMonthNr = value.CMPDisqMonthNr
        serviceObject.OutsideOrgCd = value.OutsideOrgCd
        serviceObject.SNAPSanctionCd = value.SNAPSanctionCd
        serviceObject.WICSanctionCd = value.WICSanctionCd
        ' Chooses between the displayed local value and the loaded value. If both are set and the
        ' saved value in local time equals the displayed one, the date was not edited, so the
        ' saved value is sent unchanged. Otherwise, if either is set, the displayed value wins.
        ' For example, a cleared date (displayed empty, saved set) sends Nothing, and a newly
        ' entered date sends the entry. When both are empty, Nothing is sent.
        serviceObject.ReferredToSNAPDt = If( _
            (value.ReferredToSNAPDt.HasValue AndAlso value.ReferredToSNAPDtAsSaved.HasValue) AndAlso _
            value.ReferredToSNAPDtAsSaved.Value.ToLocalTime.Equals(value.ReferredToSNAPDt.Value),
            value.ReferredToSNAPDtAsSaved, If(value.ReferredToSNAPDt.HasValue OrElse value.ReferredToSNAPDtAsSaved.HasValue,
                                              value.ReferredToSNAPDt, value.ReferredToSNAPDtAsSaved))
        ' Same decision as for the SNAP referral date, applied to the WIC referral date and its
        ' saved copy.
        serviceObject.ReferredToWICDt = If( _
            (value.ReferredToWICDt.HasValue AndAlso value.ReferredToWICDtAsSaved.HasValue) AndAlso _
            value.ReferredToWICDtAsSaved.Value.ToLocalTime.Equals(value.ReferredToWICDt.Value),
            value.ReferredToWICDtAsSaved, If(value.ReferredToWICDt.HasValue OrElse value.ReferredToWICDtAsSaved.HasValue,
                                              value.ReferredToWICDt, value.ReferredToWICDtAsSaved))
        ' ClientList contents are copied to arrays because the service object holds plain arrays.
        ' Each element is converted by the translator service argument.
        serviceObject.CivilMoneyPenaltyList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.CivilMoneyPenalty())(value.cCivilMoneyPenaltyList.ToArray())
        ' The deleted-item lists are translated and sent alongside the live lists, so removals
        ' made on the client reach the service with the save.
        serviceObject.CivilMoneyPenaltyDeletedList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.CivilMoneyPenalty())(value.cCivilMoneyPenaltyDeletedList.ToArray())
        serviceObject.VendorInvestActivityList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestActivity())(value.cVendorInvestActivityList.ToArray())
        serviceObject.VendorInvestActivityDeletedList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestActivity())(value.cVendorInvestActivityDeletedList.ToArray())
        serviceObject.VendorInvestAppealList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestAppeal())(value.cVendorInvestAppealList.ToArray())
        serviceObject.VendorInvestAppealDeletedList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestAppeal())(value.cVendorInvestAppealDeletedList.ToArray())


        Return serviceObject
    End Function

    Protected Overrides Function ServiceToBusiness(service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, value As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestigation) As TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestigation
        ' Assignments are each followed by an OriginalValues entry holding the loaded value. The
        ' reset just below makes these entries the baseline for later change detection.
        Dim businessObject As New TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestigation
        'need to reset the orig value hashtable since the business objects by default put original values in the hashtable.
        businessObject.OriginalValues.Clear()
        businessObject.ID = value.ID
        businessObject.OriginalValues.Add("ID", value.ID)
        businessObject.Vend_ID = value.Vend_ID
        businessObject.OriginalValues.Add("Vend_ID", value.Vend_ID)
        businessObject.RecordedDt = value.RecordedDt
        businessObject.OriginalValues.Add("RecordedDt", value.RecordedDt)
        businessObject.ReasonCd = value.ReasonCd
        businessObject.OriginalValues.Add("ReasonCd", value.ReasonCd)
        businessObject.ClosedDt = value.ClosedDt
        businessObject.OriginalValues.Add("ClosedDt", value.ClosedDt)
        businessObject.InvestigativeStatusCd = value.InvestigativeStatusCd
        businessObject.OriginalValues.Add("InvestigativeStatusCd", value.InvestigativeStatusCd)
        businessObject.ResultingSanctionCd = value.ResultingSanctionCd
        businessObject.OriginalValues.Add("ResultingSanctionCd", value.ResultingSanctionCd)
        businessObject.TicklerIn = value.TicklerIn
        businessObject.OriginalValues.Add("TicklerIn", value.TicklerIn)
        businessObject.AppealedIn = value.AppealedIn
        businessObject.OriginalValues.Add("AppealedIn", value.AppealedIn)
        businessObject.CMPWaiverIn = value.CMPWaiverIn
        businessObject.OriginalValues.Add("CMPWaiverIn", value.CMPWaiverIn)
        businessObject.CMPReasonCd = value.CMPReasonCd
        businessObject.OriginalValues.Add("CMPReasonCd", value.CMPReasonCd)
        businessObject.CMPAssessmentDt = value.CMPAssessmentDt
        businessObject.OriginalValues.Add("CMPAssessmentDt", value.CMPAssessmentDt)
        businessObject.CMP798LineCd = value.CMP798LineCd
        businessObject.OriginalValues.Add("CMP798LineCd", value.CMP798LineCd)
        businessObject.CMPDescription = value.CMPDescription
        businessObject.OriginalValues.Add("CMPDescription", value.CMPDescription)
        businessObject.Comments = value.Comments
        businessObject.OriginalValues.Add("Comments", value.Comments)
        businessObject.InsertStfpID = value.InsertStfpID
        businessObject.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        businessObject.InsertDt = value.InsertDt
        businessObject.OriginalValues.Add("InsertDt", value.InsertDt)
        businessObject.LocalInsertDt = value.InsertDt.ToLocalTime
        ' The raw id is kept for round-tripping, and the display name is resolved next through
        ' GetUserName, which may trigger the one-time user map load.
        businessObject.ModifyStfpID = value.ModifyStfpID
        businessObject.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        'use the ModifyStfpID to get the ModifiedUserName from lookup
        businessObject.ModifiedUserName = Me.GetUserName(value.ModifyStfpID)
        businessObject.ModifyDt = value.ModifyDt
        businessObject.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' Formats ModifyDt as loaded, without local conversion. Near midnight this can show a
        ' different day than LocalModifiedDate, which converts first.
        businessObject.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        businessObject.LocalModifiedDt = value.ModifyDt.ToLocalTime
        businessObject.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")
        businessObject.CMPAssessmentAmt = value.CMPAssessmentAmt
        businessObject.OriginalValues.Add("CMPAssessmentAmt", value.CMPAssessmentAmt)
        businessObject.CMPDisqMonthNr = value.CMPDisqMonthNr
        businessObject.OriginalValues.Add("CMPDisqMonthNr", value.CMPDisqMonthNr)
        businessObject.OutsideOrgCd = value.OutsideOrgCd
        businessObject.OriginalValues.Add("OutsideOrgCd", value.OutsideOrgCd)
        businessObject.SNAPSanctionCd = value.SNAPSanctionCd
        businessObject.OriginalValues.Add("SNAPSanctionCd", value.SNAPSanctionCd)
        businessObject.WICSanctionCd = value.WICSanctionCd
        businessObject.OriginalValues.Add("WICSanctionCd", value.WICSanctionCd)

        ' A referral date comes back in three forms: a local-time DateTimeOffset for display, the
        ' untouched service value in AsSaved for BusinessToService's unchanged check, and a
        ' date-only value.
        If value.ReferredToSNAPDt.HasValue Then
            ' Displaying in local time is why BusinessToService must compare AsSaved.ToLocalTime
            ' against this value, instead of comparing raw values, to tell whether the user edited
            ' it.
            businessObject.ReferredToSNAPDt = New Global.System.Nullable(Of DateTimeOffset)(value.ReferredToSNAPDt.Value.ToLocalTime)
            ' Keeps the exact loaded value, including its original offset, so that an unedited
            ' date can be sent back without any time zone conversion.
            businessObject.ReferredToSNAPDtAsSaved = value.ReferredToSNAPDt
            'Do not allow conversion of date to local time as datetime.date can not be converted.

            businessObject.ReferredToSNAPDtDate = New Global.System.Nullable(Of Date)(value.ReferredToSNAPDt.Value.Date)
        Else
            ' With no value, all three forms stay empty. BusinessToService then sends Nothing,
            ' unless the user entered a date in the meantime.
            businessObject.ReferredToSNAPDt = value.ReferredToSNAPDt
            businessObject.ReferredToSNAPDtAsSaved = value.ReferredToSNAPDt
            businessObject.ReferredToSNAPDtDate = Nothing
        End If
        ' Unlike the other fields, the original value recorded here is the local-time converted
        ' one, so change checks compare like with like against the displayed property.
        businessObject.OriginalValues.Add("ReferredToSNAPDt", businessObject.ReferredToSNAPDt)
        If value.ReferredToWICDt.HasValue Then
            businessObject.ReferredToWICDt = New Global.System.Nullable(Of DateTimeOffset)(value.ReferredToWICDt.Value.ToLocalTime)
            businessObject.ReferredToWICDtAsSaved = value.ReferredToWICDt
            'Do not allow conversion of date to local time as datetime.date can not be converted.

            businessObject.ReferredToWICDtDate = New Global.System.Nullable(Of Date)(value.ReferredToWICDt.Value.Date)
        Else
            businessObject.ReferredToWICDt = value.ReferredToWICDt
            businessObject.ReferredToWICDtAsSaved = value.ReferredToWICDt
            businessObject.ReferredToWICDtDate = Nothing
        End If
        businessObject.OriginalValues.Add("ReferredToWICDt", businessObject.ReferredToWICDt)
        ' Child collections come back as arrays from the translator service and are wrapped in
        ' ClientList so the business entity can edit them. BusinessToService reverses this with
        ' ToArray.
        Dim penaltyList = service.Translate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cCivilMoneyPenalty())(value.CivilMoneyPenaltyList)
        ' The deleted lists are also rebuilt from the service data, so any deletions the service
        ' returns stay tracked on the client.
        businessObject.cCivilMoneyPenaltyList = New TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cCivilMoneyPenalty)(penaltyList)
        Dim deletedPenaltyList = service.Translate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cCivilMoneyPenalty())(value.CivilMoneyPenaltyDeletedList)
        businessObject.cCivilMoneyPenaltyDeletedList = New TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cCivilMoneyPenalty)(deletedPenaltyList)
        Dim activityList = service.Translate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestActivity())(value.VendorInvestActivityList)
        businessObject.cVendorInvestActivityList = New TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestActivity)(activityList)
        Dim deletedActivityList = service.Translate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestActivity())(value.VendorInvestActivityDeletedList)
        businessObject.cVendorInvestActivityDeletedList = New TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestActivity)(deletedActivityList)
        Dim appealList = service.Translate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestAppeal())(value.VendorInvestAppealList)
        businessObject.cVendorInvestAppealList = New TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestAppeal)(appealList)
        Dim deletedAppealList = service.Translate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestAppeal())(value.VendorInvestAppealDeletedList)
        businessObject.cVendorInvestAppealDeletedList = New TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestAppeal)(deletedAppealList)

        Return businessObject
    End Function

End Class
