' Converts vendor records in both directions between the cVendor business object and the Vendor
' service object, through the two overrides of EntityMapperTranslator. BusinessToService copies
' the scalar fields and stamps the insert and modify audit fields according to the isNew and
' isChanged flags. It also passes every child list, and its matching deleted list, to the
' translator service as arrays. ServiceToBusiness does the reverse: it records each loaded scalar
' in OriginalValues, derives local-time and formatted date fields, resolves the modifying user's
' name, and wraps each translated child array in a ClientList. The staff ID and the user-name map
' can be supplied through the constructor; otherwise a new LoginService provides them when they
' are first needed.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Services.Base.BusinessObjects

''' <summary>
''' Maps cVendor to Vendor and back, relying on the IEntityTranslatorService passed to each override
''' to translate every nested child type.
''' </summary>
Public Class VendorTranslator
    Inherits EntityMapperTranslator(Of cVendor, Vendor) 
    
    ''' <summary>
    ''' The fields keep their defaults, Guid.Empty and Nothing, so GetStfpID and GetUserName go to
    ''' LoginService whenever they need a value.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Presets the audit staff ID and the user-name lookup so translation can run without
    ''' LoginService. Passing Guid.Empty or Nothing here still falls back to LoginService for that
    ''' value.
    ''' </summary>
    Public Sub New(stfpId As Guid, users As Dictionary(Of Guid, String))
        MyBase.New()
        _stfpId = stfpId
        _users = users
    End Sub

    ''' <summary>
    ''' Maps staff GUIDs to display names. GetUserName fills it at most once per instance when it is
    ''' Nothing, and every later ServiceToBusiness call on the same translator reuses it.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String) 
    
    ''' <summary>
    ''' Holds the staff ID that is stamped into audit fields. Guid.Empty means no ID was supplied
    ''' and one must be fetched.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' The getter returns the stored field as is, so it reads Guid.Empty when no ID was set, even
    ''' though GetStfpID would resolve one from LoginService. Setting it to Guid.Empty brings back
    ''' the lookup.
    ''' </summary>
    Public Overridable Property StfpID() As Guid
        Get
            Return _stfpId
        End Get
        Set(value As Guid)
            _stfpId = value
        End Set
    End Property

    ''' <summary>
    ''' Chooses the staff ID for audit stamps: the supplied one if present, otherwise the one
    ''' reported by the login service.
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim response As Guid = Guid.Empty
        ' A Guid is a value type, so an unset field holds Guid.Empty. Either test sends control to
        ' the LoginService branch.
        If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
            ' The fetched ID is returned but never stored in _stfpId. Each call therefore creates
            ' a new LoginService, and saving a new vendor calls this twice, once for the insert
            ' stamp and once for the modify stamp.
            Dim loginService As ILoginService = New LoginService()
            response = loginService.GetStfpID
        Else
            response = _stfpId
        End If
        Return response
    End Function
    
    ''' <summary>
    ''' Resolves a staff GUID to a display name. It returns an empty string when the map cannot be
    ''' loaded or has no entry for the ID, so ModifiedUserName is never set to Nothing by this
    ''' method.
    ''' </summary>
    Private Function GetUserName(id As Guid) As String
        Dim response As String = String.Empty
        ' The map is loaded lazily and only while it is Nothing. An empty dictionary from the
        ' service is kept and not fetched again.
        If _users Is Nothing Then
            Dim loginService As ILoginService = New LoginService()
            _users = loginService.GetUserNames
        End If

        ' Guards against GetUserNames returning Nothing, which leaves the response empty and lets
        ' the next call try loading again.
        If Not _users Is Nothing Then
            ' Checking ContainsKey first avoids the KeyNotFoundException that the Dictionary
            ' indexer throws for an unknown ID, for example Guid.Empty on a record that was never
            ' modified.
            If _users.ContainsKey(id) Then
                response = _users(id)
            End If
        End If
        Return response
    End Function

    ''' <summary>
    ''' Builds the service-side Vendor from the business object. Audit fields are stamped here
    ''' rather than by the caller, so every save path gets consistent insert and modify values.
    ''' </summary>
    Protected Overrides Function BusinessToService(service As IEntityTranslatorService, value As cVendor) As Vendor
        
        Dim obj As New Vendor
        
        ' The state flags travel with the object because the audit branches below, and any
        ' consumer of Vendor, distinguish new, changed and untouched records by them.
        obj.isNew = value.isNew
        obj.isChanged = value.isChanged

        ' Plain scalar copies. The values are taken as they are, with no validation or trimming.
        obj.ID = value.ID
        obj.LA_ID = value.LA_ID
        obj.VOwn_ID = value.VOwn_ID
        obj.Chain_ID = value.Chain_ID
        obj.FFVendorID = value.FFVendorID
        obj.StoreName = value.StoreName
        obj.AliasName = value.AliasName
        ' The insert stamp is set only for new records. Existing records keep the staff ID they
        ' were loaded with, so an edit never rewrites who created the record.
        If (value.isNew) Then obj.InsertStfpID = GetStfpID() Else obj.InsertStfpID = value.InsertStfpID
        ' Times are stamped in UTC, and ServiceToBusiness later converts them with ToLocalTime for
        ' display. For existing records the stored InsertDt is passed through unchanged.
        If (value.isNew) Then obj.InsertDt = DateTime.UtcNow Else obj.InsertDt = value.InsertDt
        ' Modify stamps apply to new or changed records. Example: isNew False and isChanged True
        ' keeps InsertStfpID and InsertDt but sets ModifyStfpID to the current staff ID and
        ' ModifyDt to now; both False keeps all four stored values. Or evaluates both Boolean
        ' flags, which has no side effects here.
        If (value.isChanged Or value.isNew) Then obj.ModifyStfpID = GetStfpID() Else obj.ModifyStfpID = value.ModifyStfpID
        ' InsertDt and ModifyDt of a new record come from two separate UtcNow reads, so they can
        ' differ by a tiny amount instead of being equal.
        If (value.isChanged Or value.isNew) Then obj.ModifyDt = DateTime.UtcNow Else obj.ModifyDt = value.ModifyDt
        obj.RetailCoordinator = value.RetailCoordinator
        obj.RCPhoneAreaCd = value.RCPhoneAreaCd
        obj.RCPhoneNr = value.RCPhoneNr
        obj.FarmerIn = value.FarmerIn
        obj.FMNPIn = value.FMNPIn
        obj.GeneralStorePhoneNr = value.GeneralStorePhoneNr
        obj.GeneralStoreAreaCd = value.GeneralStoreAreaCd
        obj.RemoteIssuerIn = value.RemoteIssuerIn
        obj.FNSWICID = value.FNSWICID
        ' Each child ClientList is turned into an array and translated by the service into the
        ' matching service element type. Every list property here must be non-Nothing, because
        ' ToArray is called on it directly.
        obj.VendorInvestigationList = service.Translate(Of VendorInvestigation())(value.cVendorInvestigationList.ToArray)
        ' The deleted companion list is translated the same way and carried beside the live list,
        ' so removed children reach the Vendor object as their own array.
        obj.VendorInvestigationDeletedList = service.Translate(Of VendorInvestigation())(value.cVendorInvestigationDeletedList.ToArray)
        obj.VendorContactList = service.Translate(Of VendorContact())(value.cVendorContactList.ToArray)
        obj.VendorContactDeletedList = service.Translate(Of VendorContact())(value.cVendorContactDeletedList.ToArray)
        obj.VendorPGFactorsList = service.Translate(Of VendorPGFactors())(value.cVendorPGFactorsList.ToArray)
        obj.VendorPGFactorsDeletedList = service.Translate(Of VendorPGFactors())(value.cVendorPGFactorsDeletedList.ToArray)
        obj.VendorEventLogList = service.Translate(Of VendorEventLog())(value.cVendorEventLogList.ToArray)
        obj.VendorEventLogDeletedList = service.Translate(Of VendorEventLog())(value.cVendorEventLogDeletedList.ToArray)
        obj.VendorTrainingList = service.Translate(Of VendorTraining())(value.cVendorTrainingList.ToArray)
        obj.VendorTrainingDeletedList = service.Translate(Of VendorTraining())(value.cVendorTrainingDeletedList.ToArray)
        obj.VendorEducationalBuyList = service.Translate(Of VendorEducationalBuy())(value.cVendorEducationalBuyList.ToArray)
        obj.VendorEducationalBuyDeletedList = service.Translate(Of VendorEducationalBuy())(value.cVendorEducationalBuyDeletedList.ToArray)
        obj.VendorRoutineMonitoringList = service.Translate(Of VendorRoutineMonitoring())(value.cVendorRoutineMonitoringList.ToArray)
        obj.VendorRoutineMonitoringDeletedList = service.Translate(Of VendorRoutineMonitoring())(value.cVendorRoutineMonitoringDeletedList.ToArray)
        obj.VendorWholesalerList = service.Translate(Of VendorWholesaler())(value.cVendorWholesalerList.ToArray)
        obj.VendorWholesalerDeletedList = service.Translate(Of VendorWholesaler())(value.cVendorWholesalerDeletedList.ToArray)
        obj.VendorViolationSummaryList = service.Translate(Of VendorViolationSummary())(value.cVendorViolationSummaryList.ToArray)
        obj.VendorViolationSummaryDeletedList = service.Translate(Of VendorViolationSummary())(value.cVendorViolationSummaryDeletedList.ToArray)
        obj.VendorFeedbackList = service.Translate(Of VendorFeedback())(value.cVendorFeedbackList.ToArray)
        obj.VendorFeedbackDeletedList = service.Translate(Of VendorFeedback())(value.cVendorFeedbackDeletedList.ToArray)
        obj.VendorRiskList = service.Translate(Of VendorRisk())(value.cVendorRiskList.ToArray)
        obj.VendorRiskDeletedList = service.Translate(Of VendorRisk())(value.cVendorRiskDeletedList.ToArray)
        obj.VendorApplicationList = service.Translate(Of VendorApplication())(value.cVendorApplicationList.ToArray)
        obj.VendorApplicationDeletedList = service.Translate(Of VendorApplication())(value.cVendorApplicationDeletedList.ToArray)
        ' The event log lists follow the same paired live-and-deleted pattern, even though their
        ' names have no Vendor prefix.
        obj.EventLogsList = service.Translate(Of EventLogs())(value.cEventLogsList.ToArray)
        obj.EventLogsDeletedList = service.Translate(Of EventLogs())(value.cEventLogsDeletedList.ToArray)
        obj.VendorMonthlySalesList = service.Translate(Of VendorMonthlySales())(value.cVendorMonthlySalesList.ToArray)
        obj.VendorMonthlySalesDeletedList = service.Translate(Of VendorMonthlySales())(value.cVendorMonthlySalesDeletedList.ToArray)
        obj.VendorSalesList = service.Translate(Of VendorSales())(value.cVendorSalesList.ToArray)
        obj.VendorSalesDeletedList = service.Translate(Of VendorSales())(value.cVendorSalesDeletedList.ToArray)
        obj.VendorAddressList = service.Translate(Of VendorAddress())(value.cVendorAddressList.ToArray)
        obj.VendorAddressDeletedList = service.Translate(Of VendorAddress())(value.cVendorAddressDeletedList.ToArray)
        ' The food waiver and income tracking lists are also translated as full arrays. Every
        ' element goes through the service whether or not it changed.
        obj.FoodWaiverList = service.Translate(Of FoodWaiver())(value.cFoodWaiverList.ToArray)
        obj.FoodWaiverDeletedList = service.Translate(Of FoodWaiver())(value.cFoodWaiverDeletedList.ToArray)
        obj.Vendor798IncomeTrackingList = service.Translate(Of Vendor798IncomeTracking())(value.cVendor798IncomeTrackingList.ToArray)
        obj.Vendor798IncomeTrackingDeletedList = service.Translate(Of Vendor798IncomeTracking())(value.cVendor798IncomeTrackingDeletedList.ToArray)
        obj.VendorStatusList = service.Translate(Of VendorStatus())(value.cVendorStatusList.ToArray)
        obj.VendorStatusDeletedList = service.Translate(Of VendorStatus())(value.cVendorStatusDeletedList.ToArray)
        ' ARF entries are translated with the same pair pattern as the other children, using the
        ' element type named in the generic argument.
        obj.ARFList = service.Translate(Of ARF())(value.cARFList.ToArray)
        obj.ARFDeletedList = service.Translate(Of ARF())(value.cARFDeletedList.ToArray)
        obj.VendorOperationsList = service.Translate(Of VendorOperations())(value.cVendorOperationsList.ToArray)
        obj.VendorOperationsDeletedList = service.Translate(Of VendorOperations())(value.cVendorOperationsDeletedList.ToArray)
        obj.ScannedDocumentList = service.Translate(Of ScannedDocument())(value.cScannedDocumentList.ToArray)
        obj.ScannedDocumentDeletedList = service.Translate(Of ScannedDocument())(value.cScannedDocumentDeletedList.ToArray)
        ' The returned Vendor is a new object, and its child arrays come from the service's
        ' translation of the ToArray copies of the lists.
        Return obj

    End Function

    ''' <summary>
    ''' Builds a cVendor from a loaded Vendor. It records a snapshot of the loaded scalar values in
    ''' OriginalValues and fills display-only fields that the service object does not carry.
    ''' </summary>
    Protected Overrides Function ServiceToBusiness(service As IEntityTranslatorService, value As Vendor) As cVendor
        
        ' isNew and isChanged are not set here, so the result keeps whatever defaults cVendor's
        ' constructor gives them.
        Dim obj As New cVendor

        ' Clearing first means the snapshot holds only the values added below for this vendor,
        ' under one key per scalar property.
        obj.OriginalValues.Clear()
        ' Each scalar is assigned and recorded under its own property name, so the snapshot keys
        ' match the property names exactly.
        obj.ID = value.ID : obj.OriginalValues.Add("ID", value.ID)
        obj.LA_ID = value.LA_ID : obj.OriginalValues.Add("LA_ID", value.LA_ID)
        obj.VOwn_ID = value.VOwn_ID : obj.OriginalValues.Add("VOwn_ID", value.VOwn_ID)
        obj.Chain_ID = value.Chain_ID : obj.OriginalValues.Add("Chain_ID", value.Chain_ID)
        obj.FFVendorID = value.FFVendorID : obj.OriginalValues.Add("FFVendorID", value.FFVendorID)
        obj.StoreName = value.StoreName : obj.OriginalValues.Add("StoreName", value.StoreName)
        obj.AliasName = value.AliasName : obj.OriginalValues.Add("AliasName", value.AliasName)
        obj.InsertStfpID = value.InsertStfpID : obj.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        obj.InsertDt = value.InsertDt : obj.OriginalValues.Add("InsertDt", value.InsertDt)
        ' Derived display values such as this one are not added to OriginalValues. ToLocalTime
        ' treats a DateTime of Utc or Unspecified kind as UTC, which matches the UTC stamps
        ' written by BusinessToService.
        obj.LocalInsertDt = value.InsertDt.ToLocalTime()
        obj.ModifyStfpID = value.ModifyStfpID : obj.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        ' The name is resolved from the raw ModifyStfpID. An unknown ID gives an empty string
        ' rather than an error.
        obj.ModifiedUserName = GetUserName(value.ModifyStfpID)
        obj.ModifyDt = value.ModifyDt : obj.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' ModifiedDate formats the stored UTC value, while LocalModifiedDate below formats local
        ' time. With a modify time of 02:00 UTC and a zone five hours behind UTC, the local date
        ' falls one day earlier. The slash in the pattern becomes the current culture's date
        ' separator.
        obj.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        obj.LocalModifiedDt = value.ModifyDt.ToLocalTime()
        obj.LocalModifiedDate = value.ModifyDt.ToLocalTime().ToString("MM/dd/yyyy")
        ' Contact and indicator fields are copied and snapshotted in the same way as the identity
        ' fields above.
        obj.RetailCoordinator = value.RetailCoordinator : obj.OriginalValues.Add("RetailCoordinator", value.RetailCoordinator)
        obj.RCPhoneAreaCd = value.RCPhoneAreaCd : obj.OriginalValues.Add("RCPhoneAreaCd", value.RCPhoneAreaCd)
        obj.RCPhoneNr = value.RCPhoneNr : obj.OriginalValues.Add("RCPhoneNr", value.RCPhoneNr)
        obj.FarmerIn = value.FarmerIn : obj.OriginalValues.Add("FarmerIn", value.FarmerIn)
        obj.FMNPIn = value.FMNPIn : obj.OriginalValues.Add("FMNPIn", value.FMNPIn)
        obj.GeneralStorePhoneNr = value.GeneralStorePhoneNr : obj.OriginalValues.Add("GeneralStorePhoneNr", value.GeneralStorePhoneNr)
        obj.GeneralStoreAreaCd = value.GeneralStoreAreaCd : obj.OriginalValues.Add("GeneralStoreAreaCd", value.GeneralStoreAreaCd)
        obj.RemoteIssuerIn = value.RemoteIssuerIn : obj.OriginalValues.Add("RemoteIssuerIn", value.RemoteIssuerIn)
        obj.FNSWICID = value.FNSWICID : obj.OriginalValues.Add("FNSWICID", value.FNSWICID)
        ' The service translates the service array into business elements, and each resulting
        ' array is wrapped in a new ClientList so the business object works with list types.
        Dim cVendorInvestigationlist As cVendorInvestigation() = service.Translate(Of cVendorInvestigation())(value.VendorInvestigationList) : obj.cVendorInvestigationList = New ClientList(Of cVendorInvestigation)(cVendorInvestigationlist)
        ' Deleted lists are rebuilt as well, so a round trip through both overrides keeps live and
        ' deleted children separate.
        Dim cVendorInvestigationDeletedlist As cVendorInvestigation() = service.Translate(Of cVendorInvestigation())(value.VendorInvestigationDeletedList) : obj.cVendorInvestigationDeletedList = New ClientList(Of cVendorInvestigation)(cVendorInvestigationDeletedlist)
        Dim cVendorContactlist As cVendorContact() = service.Translate(Of cVendorContact())(value.VendorContactList) : obj.cVendorContactList = New ClientList(Of cVendorContact)(cVendorContactlist)
        Dim cVendorContactDeletedlist As cVendorContact() = service.Translate(Of cVendorContact())(value.VendorContactDeletedList) : obj.cVendorContactDeletedList = New ClientList(Of cVendorContact)(cVendorContactDeletedlist)
        Dim cVendorPGFactorslist As cVendorPGFactors() = service.Translate(Of cVendorPGFactors())(value.VendorPGFactorsList) : obj.cVendorPGFactorsList = New ClientList(Of cVendorPGFactors)(cVendorPGFactorslist)
        Dim cVendorPGFactorsDeletedlist As cVendorPGFactors() = service.Translate(Of cVendorPGFactors())(value.VendorPGFactorsDeletedList) : obj.cVendorPGFactorsDeletedList = New ClientList(Of cVendorPGFactors)(cVendorPGFactorsDeletedlist)
        Dim cVendorEventLoglist As cVendorEventLog() = service.Translate(Of cVendorEventLog())(value.VendorEventLogList) : obj.cVendorEventLogList = New ClientList(Of cVendorEventLog)(cVendorEventLoglist)
        Dim cVendorEventLogDeletedlist As cVendorEventLog() = service.Translate(Of cVendorEventLog())(value.VendorEventLogDeletedList) : obj.cVendorEventLogDeletedList = New ClientList(Of cVendorEventLog)(cVendorEventLogDeletedlist)
        Dim cVendorTraininglist As cVendorTraining() = service.Translate(Of cVendorTraining())(value.VendorTrainingList) : obj.cVendorTrainingList = New ClientList(Of cVendorTraining)(cVendorTraininglist)
        Dim cVendorTrainingDeletedlist As cVendorTraining() = service.Translate(Of cVendorTraining())(value.VendorTrainingDeletedList) : obj.cVendorTrainingDeletedList = New ClientList(Of cVendorTraining)(cVendorTrainingDeletedlist)
        Dim cVendorEducationalBuylist As cVendorEducationalBuy() = service.Translate(Of cVendorEducationalBuy())(value.VendorEducationalBuyList) : obj.cVendorEducationalBuyList = New ClientList(Of cVendorEducationalBuy)(cVendorEducationalBuylist)
        Dim cVendorEducationalBuyDeletedlist As cVendorEducationalBuy() = service.Translate(Of cVendorEducationalBuy())(value.VendorEducationalBuyDeletedList) : obj.cVendorEducationalBuyDeletedList = New ClientList(Of cVendorEducationalBuy)(cVendorEducationalBuyDeletedlist)
        Dim cVendorRoutineMonitoringlist As cVendorRoutineMonitoring() = service.Translate(Of cVendorRoutineMonitoring())(value.VendorRoutineMonitoringList) : obj.cVendorRoutineMonitoringList = New ClientList(Of cVendorRoutineMonitoring)(cVendorRoutineMonitoringlist)
        Dim cVendorRoutineMonitoringDeletedlist As cVendorRoutineMonitoring() = service.Translate(Of cVendorRoutineMonitoring())(value.VendorRoutineMonitoringDeletedList) : obj.cVendorRoutineMonitoringDeletedList = New ClientList(Of cVendorRoutineMonitoring)(cVendorRoutineMonitoringDeletedlist)
        Dim cVendorWholesalerlist As cVendorWholesaler() = service.Translate(Of cVendorWholesaler())(value.VendorWholesalerList) : obj.cVendorWholesalerList = New ClientList(Of cVendorWholesaler)(cVendorWholesalerlist)
        Dim cVendorWholesalerDeletedlist As cVendorWholesaler() = service.Translate(Of cVendorWholesaler())(value.VendorWholesalerDeletedList) : obj.cVendorWholesalerDeletedList = New ClientList(Of cVendorWholesaler)(cVendorWholesalerDeletedlist)
        Dim cVendorViolationSummarylist As cVendorViolationSummary() = service.Translate(Of cVendorViolationSummary())(value.VendorViolationSummaryList) : obj.cVendorViolationSummaryList = New ClientList(Of cVendorViolationSummary)(cVendorViolationSummarylist)
        Dim cVendorViolationSummaryDeletedlist As cVendorViolationSummary() = service.Translate(Of cVendorViolationSummary())(value.VendorViolationSummaryDeletedList) : obj.cVendorViolationSummaryDeletedList = New ClientList(Of cVendorViolationSummary)(cVendorViolationSummaryDeletedlist)
        Dim cVendorFeedbacklist As cVendorFeedback() = service.Translate(Of cVendorFeedback())(value.VendorFeedbackList) : obj.cVendorFeedbackList = New ClientList(Of cVendorFeedback)(cVendorFeedbacklist)
        Dim cVendorFeedbackDeletedlist As cVendorFeedback() = service.Translate(Of cVendorFeedback())(value.VendorFeedbackDeletedList) : obj.cVendorFeedbackDeletedList = New ClientList(Of cVendorFeedback)(cVendorFeedbackDeletedlist)
        Dim cVendorRisklist As cVendorRisk() = service.Translate(Of cVendorRisk())(value.VendorRiskList) : obj.cVendorRiskList = New ClientList(Of cVendorRisk)(cVendorRisklist)
        Dim cVendorRiskDeletedlist As cVendorRisk() = service.Translate(Of cVendorRisk())(value.VendorRiskDeletedList) : obj.cVendorRiskDeletedList = New ClientList(Of cVendorRisk)(cVendorRiskDeletedlist)
        Dim cVendorApplicationlist As cVendorApplication() = service.Translate(Of cVendorApplication())(value.VendorApplicationList) : obj.cVendorApplicationList = New ClientList(Of cVendorApplication)(cVendorApplicationlist)
        Dim cVendorApplicationDeletedlist As cVendorApplication() = service.Translate(Of cVendorApplication())(value.VendorApplicationDeletedList) : obj.cVendorApplicationDeletedList = New ClientList(Of cVendorApplication)(cVendorApplicationDeletedlist)
        ' The event log pair uses cEventLogs elements and follows the same translate-then-wrap
        ' step as the vendor-specific lists.
        Dim cEventLogslist As cEventLogs() = service.Translate(Of cEventLogs())(value.EventLogsList) : obj.cEventLogsList = New ClientList(Of cEventLogs)(cEventLogslist)
        Dim cEventLogsDeletedlist As cEventLogs() = service.Translate(Of cEventLogs())(value.EventLogsDeletedList) : obj.cEventLogsDeletedList = New ClientList(Of cEventLogs)(cEventLogsDeletedlist)
        Dim cVendorMonthlySaleslist As cVendorMonthlySales() = service.Translate(Of cVendorMonthlySales())(value.VendorMonthlySalesList) : obj.cVendorMonthlySalesList = New ClientList(Of cVendorMonthlySales)(cVendorMonthlySaleslist)
        Dim cVendorMonthlySalesDeletedlist As cVendorMonthlySales() = service.Translate(Of cVendorMonthlySales())(value.VendorMonthlySalesDeletedList) : obj.cVendorMonthlySalesDeletedList = New ClientList(Of cVendorMonthlySales)(cVendorMonthlySalesDeletedlist)
        Dim cVendorSaleslist As cVendorSales() = service.Translate(Of cVendorSales())(value.VendorSalesList) : obj.cVendorSalesList = New ClientList(Of cVendorSales)(cVendorSaleslist)
        Dim cVendorSalesDeletedlist As cVendorSales() = service.Translate(Of cVendorSales())(value.VendorSalesDeletedList) : obj.cVendorSalesDeletedList = New ClientList(Of cVendorSales)(cVendorSalesDeletedlist)
        Dim cVendorAddresslist As cVendorAddress() = service.Translate(Of cVendorAddress())(value.VendorAddressList) : obj.cVendorAddressList = New ClientList(Of cVendorAddress)(cVendorAddresslist)
        Dim cVendorAddressDeletedlist As cVendorAddress() = service.Translate(Of cVendorAddress())(value.VendorAddressDeletedList) : obj.cVendorAddressDeletedList = New ClientList(Of cVendorAddress)(cVendorAddressDeletedlist)
        Dim cFoodWaiverlist As cFoodWaiver() = service.Translate(Of cFoodWaiver())(value.FoodWaiverList) : obj.cFoodWaiverList = New ClientList(Of cFoodWaiver)(cFoodWaiverlist)
        Dim cFoodWaiverDeletedlist As cFoodWaiver() = service.Translate(Of cFoodWaiver())(value.FoodWaiverDeletedList) : obj.cFoodWaiverDeletedList = New ClientList(Of cFoodWaiver)(cFoodWaiverDeletedlist)
        Dim cVendor798IncomeTrackinglist As cVendor798IncomeTracking() = service.Translate(Of cVendor798IncomeTracking())(value.Vendor798IncomeTrackingList) : obj.cVendor798IncomeTrackingList = New ClientList(Of cVendor798IncomeTracking)(cVendor798IncomeTrackinglist)
        Dim cVendor798IncomeTrackingDeletedlist As cVendor798IncomeTracking() = service.Translate(Of cVendor798IncomeTracking())(value.Vendor798IncomeTrackingDeletedList) : obj.cVendor798IncomeTrackingDeletedList = New ClientList(Of cVendor798IncomeTracking)(cVendor798IncomeTrackingDeletedlist)
        Dim cVendorStatuslist As cVendorStatus() = service.Translate(Of cVendorStatus())(value.VendorStatusList) : obj.cVendorStatusList = New ClientList(Of cVendorStatus)(cVendorStatuslist)
        Dim cVendorStatusDeletedlist As cVendorStatus() = service.Translate(Of cVendorStatus())(value.VendorStatusDeletedList) : obj.cVendorStatusDeletedList = New ClientList(Of cVendorStatus)(cVendorStatusDeletedlist)
        ' ARF lists are rebuilt like the rest. Each list gets its own new ClientList instance, so
        ' nothing is shared between the live and deleted collections.
        Dim cARFlist As cARF() = service.Translate(Of cARF())(value.ARFList) : obj.cARFList = New ClientList(Of cARF)(cARFlist)
        Dim cARFDeletedlist As cARF() = service.Translate(Of cARF())(value.ARFDeletedList) : obj.cARFDeletedList = New ClientList(Of cARF)(cARFDeletedlist)
        Dim cVendorOperationslist As cVendorOperations() = service.Translate(Of cVendorOperations())(value.VendorOperationsList) : obj.cVendorOperationsList = New ClientList(Of cVendorOperations)(cVendorOperationslist)
        Dim cVendorOperationsDeletedlist As cVendorOperations() = service.Translate(Of cVendorOperations())(value.VendorOperationsDeletedList) : obj.cVendorOperationsDeletedList = New ClientList(Of cVendorOperations)(cVendorOperationsDeletedlist)
        Dim cScannedDocumentlist As cScannedDocument() = service.Translate(Of cScannedDocument())(value.ScannedDocumentList) : obj.cScannedDocumentList = New ClientList(Of cScannedDocument)(cScannedDocumentlist)
        Dim cScannedDocumentDeletedlist As cScannedDocument() = service.Translate(Of cScannedDocument())(value.ScannedDocumentDeletedList) : obj.cScannedDocumentDeletedList = New ClientList(Of cScannedDocument)(cScannedDocumentDeletedlist)
        ' Only the scalar fields are snapshotted in OriginalValues. The child lists are built here
        ' but not recorded there.
        Return obj

    End Function
End Class
