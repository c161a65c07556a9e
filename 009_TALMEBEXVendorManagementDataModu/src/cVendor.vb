' Holds one vendor record with all of its child collections, tracks which of them need saving, and
' applies the authorization, status, peer-group, risk, violation and validation rules to those
' collections. Each child type has a live list and a deleted list. CheckIfSaveNeeded,
' RemoveUnchanged and CloneMe walk these pairs in the same fixed order. Authorize checks the
' private MayBeAuthorized against GetCurrentApplication, then adds a cVendorStatus through
' DoAuthorize, Reauthorize, RejectAuthorization or RejectReauthorization. GetCurrentApplication,
' GetCurrentAuthorization and CurrentPeerGroupNumber cache their answers in fields. The StatusCd
' getter sorts cVendorStatusList in place, so StatusDate and CreateApplication, which read
' position 0, depend on whether StatusCd has already run.
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities.ValidationResultsHelper
Imports Microsoft.Practices.EnterpriseLibrary.Validation

Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Services
Imports System.Linq
''' <summary>
''' HasSelfValidation makes the Enterprise Library validator look for the method marked
''' SelfValidation, which is Validate below. Serializable means every instance field must itself be
''' serializable when the object is serialized, including the child lists, the cached applications
''' and peer group, and the system parameter service.
''' </summary>
<Serializable()> _
<Validators.HasSelfValidation()> _
Public Class cVendor
    Inherits cWICBusinessObject

#Region " Entity fields "
    ''' <summary>
    ''' Primary key. A new vendor gets it from SetKey, and both constructors then pass it to the
    ''' first cVendorStatus, so it must be set before any child that carries it is created.
    ''' </summary>
    Private _ID As Guid
    Private _LA_ID As Guid
    ''' <summary>
    ''' VOwn_ID and Chain_ID are nullable, so a vendor can exist without either link. CloneMe copies
    ''' them as they are.
    ''' </summary>
    Private _VOwn_ID As Guid?
    Private _Chain_ID As Guid?
    ''' <summary>
    ''' Shown to users only through DisplayID and DisplayVendorID as a zero-padded string. An empty
    ''' DisplayVendorID sets it to 0, and Validate then catches the padded all-zero text.
    ''' </summary>
    Private _FFVendorID As Integer
    Private _StoreName As String
    Private _AliasName As String
    ''' <summary>
    ''' SetInsertStamps and SetModifyStamps fill these stamp fields on a new vendor: a freshly
    ''' generated GUID for each Stfp field and the local time for each Dt field.
    ''' </summary>
    Private _InsertStfpID As Guid
    Private _InsertDt As DateTime
    Private _ModifyStfpID As Guid
    Private _ModifyDt As DateTime
    ''' <summary>
    ''' The retail coordinator phone is stored as two fields, area code and number. RCPhoneNumber
    ''' joins them for display and splits typed text back into them.
    ''' </summary>
    Private _RetailCoordinator As String
    Private _RCPhoneAreaCd As String
    Private _RCPhoneNr As String
    ''' <summary>
    ''' Nullable, so three states are possible. Both parameterised constructors set it to False for
    ''' a new vendor, and a vendor built with the parameterless constructor starts at Nothing.
    ''' </summary>
    Private _FarmerIn As Boolean?
    Private _FMNPIn As Boolean
    ''' <summary>
    ''' General store phone, stored the same way as the coordinator phone. GSPhoneNumber joins and
    ''' splits these two fields, and Validate checks the joined value.
    ''' </summary>
    Private _GeneralStorePhoneNr As String
    Private _GeneralStoreAreaCd As String
    ''' <summary>
    ''' Nullable, and no constructor here assigns it, so it stays Nothing until a caller sets it.
    ''' </summary>
    Private _RemoteIssuerIn As Boolean?
    Private _FNSWICID As String
    ''' <summary>
    ''' Each child type has two lists. The live list holds current rows. The matching deleted list
    ''' holds rows removed from the vendor that still have to be deleted on save. CheckIfSaveNeeded
    ''' treats any item in a deleted list as pending work.
    ''' </summary>
    Private _cVendorInvestigationList As New ClientList(Of cVendorInvestigation)
    ''' <summary>
    ''' Rows that were never saved (isNew) are dropped from this list by RemoveUnchanged, because
    ''' there is nothing to delete for them. Rows that were saved stay here until the save.
    ''' </summary>
    Private _cVendorInvestigationDeletedList As New ClientList(Of cVendorInvestigation)
    Private _cVendorContactList As New ClientList(Of cVendorContact)
    Private _cVendorContactDeletedList As New ClientList(Of cVendorContact)
    Private _cVendorPGFactorsList As New ClientList(Of cVendorPGFactors)
    Private _cVendorPGFactorsDeletedList As New ClientList(Of cVendorPGFactors)
    Private _cVendorEventLogList As New ClientList(Of cVendorEventLog)
    Private _cVendorEventLogDeletedList As New ClientList(Of cVendorEventLog)
    Private _cVendorTrainingList As New ClientList(Of cVendorTraining)
    Private _cVendorTrainingDeletedList As New ClientList(Of cVendorTraining)
    Private _cVendorEducationalBuyList As New ClientList(Of cVendorEducationalBuy)
    Private _cVendorEducationalBuyDeletedList As New ClientList(Of cVendorEducationalBuy)
    Private _cVendorRoutineMonitoringList As New ClientList(Of cVendorRoutineMonitoring)
    Private _cVendorRoutineMonitoringDeletedList As New ClientList(Of cVendorRoutineMonitoring)
    Private _cVendorWholesalerList As New ClientList(Of cVendorWholesaler)
    Private _cVendorWholesalerDeletedList As New ClientList(Of cVendorWholesaler)
    Private _cVendorViolationSummaryList As New ClientList(Of cVendorViolationSummary)
    Private _cVendorViolationSummaryDeletedList As New ClientList(Of cVendorViolationSummary)
    Private _cVendorFeedbackList As New ClientList(Of cVendorFeedback)
    Private _cVendorFeedbackDeletedList As New ClientList(Of cVendorFeedback)
    Private _cVendorRiskList As New ClientList(Of cVendorRisk)
    Private _cVendorRiskDeletedList As New ClientList(Of cVendorRisk)
    Private _cVendorApplicationList As New ClientList(Of cVendorApplication)
    Private _cVendorApplicationDeletedList As New ClientList(Of cVendorApplication)
    Private _cEventLogsList As New ClientList(Of cEventLogs)
    Private _cEventLogsDeletedList As New ClientList(Of cEventLogs)
    Private _cVendorMonthlySalesList As New ClientList(Of cVendorMonthlySales)
    Private _cVendorMonthlySalesDeletedList As New ClientList(Of cVendorMonthlySales)
    Private _cVendorSalesList As New ClientList(Of cVendorSales)
    Private _cVendorSalesDeletedList As New ClientList(Of cVendorSales)
    Private _cVendorAddressList As New ClientList(Of cVendorAddress)
    Private _cVendorAddressDeletedList As New ClientList(Of cVendorAddress)
    Private _cFoodWaiverList As New ClientList(Of cFoodWaiver)
    Private _cFoodWaiverDeletedList As New ClientList(Of cFoodWaiver)
    Private _cVendor798IncomeTrackingList As New ClientList(Of cVendor798IncomeTracking)
    Private _cVendor798IncomeTrackingDeletedList As New ClientList(Of cVendor798IncomeTracking)
    Private _cVendorStatusList As New ClientList(Of cVendorStatus)
    Private _cVendorStatusDeletedList As New ClientList(Of cVendorStatus)
    Private _cARFList As New ClientList(Of cARF)
    Private _cARFDeletedList As New ClientList(Of cARF)
    Private _cVendorOperationsList As New ClientList(Of cVendorOperations)
    Private _cVendorOperationsDeletedList As New ClientList(Of cVendorOperations)
    Private _cScannedDocumentList As New ClientList(Of cScannedDocument)
    Private _cScannedDocumentDeletedList As New ClientList(Of cScannedDocument)
#End Region

    ''' <summary>
    ''' Builds an empty vendor with no key, no stamps and no default status. CloneMe uses this path.
    ''' The EBT flags stay False and Nothing until SetDeliveryMethods is called, so MayBeAuthorized
    ''' skips its operations check and Validate skips its online phone check.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub

#Region " Entity properties "
    ''' <summary>
    ''' Plain field-backed property. CloneMe copies it through the setter, and SetKey assigns it for
    ''' new vendors.
    ''' </summary>
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    Public Overridable Property LA_ID() As Guid
        Get
            Return _LA_ID
        End Get
        Set(ByVal value As Guid)
            _LA_ID = value
        End Set
    End Property

    Public Overridable Property VOwn_ID() As Guid?
        Get
            Return _VOwn_ID
        End Get
        Set(ByVal value As Guid?)
            _VOwn_ID = value
        End Set
    End Property

    Public Overridable Property Chain_ID() As Guid?
        Get
            Return _Chain_ID
        End Get
        Set(ByVal value As Guid?)
            _Chain_ID = value
        End Set
    End Property

    ''' <summary>
    ''' Integer, so it cannot hold Nothing. Assigning Nothing through DisplayVendorID stores 0.
    ''' </summary>
    Public Overridable Property FFVendorID() As Integer
        Get
            Return _FFVendorID
        End Get
        Set(ByVal value As Integer)
            _FFVendorID = value
        End Set
    End Property

    Public Overridable Property StoreName() As String
        Get
            Return _StoreName
        End Get
        Set(ByVal value As String)
            _StoreName = value
        End Set
    End Property

    Public Overridable Property AliasName() As String
        Get
            Return _AliasName
        End Get
        Set(ByVal value As String)
            _AliasName = value
        End Set
    End Property

    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As Guid)
            _InsertStfpID = value
        End Set
    End Property

    Public Overridable Property InsertDt() As DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As DateTime)
            _InsertDt = value
        End Set
    End Property

    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal value As Guid)
            _ModifyStfpID = value
        End Set
    End Property

    Public Overridable Property ModifyDt() As DateTime
        Get
            Return _ModifyDt
        End Get
        Set(ByVal value As DateTime)
            _ModifyDt = value
        End Set
    End Property

    Public Overridable Property RetailCoordinator() As String
        Get
            Return _RetailCoordinator
        End Get
        Set(ByVal value As String)
            _RetailCoordinator = value
        End Set
    End Property

    Public Overridable Property RCPhoneAreaCd() As String
        Get
            Return _RCPhoneAreaCd
        End Get
        Set(ByVal value As String)
            _RCPhoneAreaCd = value
        End Set
    End Property

    Public Overridable Property RCPhoneNr() As String
        Get
            Return _RCPhoneNr
        End Get
        Set(ByVal value As String)
            _RCPhoneNr = value
        End Set
    End Property

    ''' <summary>
    ''' Read back unchanged by CloneMe. The constructors set False only when isNew is True.
    ''' </summary>
    Public Overridable Property FarmerIn() As Boolean?
        Get
            Return _FarmerIn
        End Get
        Set(ByVal value As Boolean?)
            _FarmerIn = value
        End Set
    End Property

    Public Overridable Property FMNPIn() As Boolean
        Get
            Return _FMNPIn
        End Get
        Set(ByVal value As Boolean)
            _FMNPIn = value
        End Set
    End Property

    Public Overridable Property GeneralStorePhoneNr() As String
        Get
            Return _GeneralStorePhoneNr
        End Get
        Set(ByVal value As String)
            _GeneralStorePhoneNr = value
        End Set
    End Property

    Public Overridable Property GeneralStoreAreaCd() As String
        Get
            Return _GeneralStoreAreaCd
        End Get
        Set(ByVal value As String)
            _GeneralStoreAreaCd = value
        End Set
    End Property

    Public Overridable Property RemoteIssuerIn() As Boolean?
        Get
            Return _RemoteIssuerIn
        End Get
        Set(ByVal value As Boolean?)
            _RemoteIssuerIn = value
        End Set
    End Property

    ''' <summary>
    ''' The vendor's WIC identifier with FNS.
    ''' </summary>
    Public Overridable Property FNSWICID() As String
        Get
            Return _FNSWICID
        End Get
        Set(ByVal value As String)
            _FNSWICID = value
        End Set
    End Property

    ''' <summary>
    ''' Each list property can be replaced through its setter. CheckIfSaveNeeded, RemoveUnchanged
    ''' and CloneMe loop over the backing field directly, so they see the replacement at once. A For
    ''' Each over Nothing raises NullReferenceException, so these setters should not be given
    ''' Nothing. SanctionCount and ViolationCount read this list.
    ''' </summary>
    Public Overridable Property cVendorInvestigationList() As ClientList(Of cVendorInvestigation)
        Get
            Return _cVendorInvestigationList
        End Get
        Set(ByVal value As ClientList(Of cVendorInvestigation))
            _cVendorInvestigationList = value
        End Set
    End Property

    ''' <summary>
    ''' Deleted-list setters replace the whole pending-delete set. Assigning a fresh empty list
    ''' discards pending deletes, so CheckIfSaveNeeded no longer reports them.
    ''' </summary>
    Public Overridable Property cVendorInvestigationDeletedList() As ClientList(Of cVendorInvestigation)
        Get
            Return _cVendorInvestigationDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorInvestigation))
            _cVendorInvestigationDeletedList = value
        End Set
    End Property

    Public Overridable Property cVendorContactList() As ClientList(Of cVendorContact)
        Get
            Return _cVendorContactList
        End Get
        Set(ByVal value As ClientList(Of cVendorContact))
            _cVendorContactList = value
        End Set
    End Property

    Public Overridable Property cVendorContactDeletedList() As ClientList(Of cVendorContact)
        Get
            Return _cVendorContactDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorContact))
            _cVendorContactDeletedList = value
        End Set
    End Property

    ''' <summary>
    ''' PeerGroupFactors takes Item(0) in list order. CurrentPeerGroupNumber and MayBeAuthorized
    ''' choose a factor by RecordedDt instead, so the different readers can report different peer
    ''' groups for the same list.
    ''' </summary>
    Public Overridable Property cVendorPGFactorsList() As ClientList(Of cVendorPGFactors)
        Get
            Return _cVendorPGFactorsList
        End Get
        Set(ByVal value As ClientList(Of cVendorPGFactors))
            _cVendorPGFactorsList = value
        End Set
    End Property

    Public Overridable Property cVendorPGFactorsDeletedList() As ClientList(Of cVendorPGFactors)
        Get
            Return _cVendorPGFactorsDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorPGFactors))
            _cVendorPGFactorsDeletedList = value
        End Set
    End Property

    Public Overridable Property cVendorEventLogList() As ClientList(Of cVendorEventLog)
        Get
            Return _cVendorEventLogList
        End Get
        Set(ByVal value As ClientList(Of cVendorEventLog))
            _cVendorEventLogList = value
        End Set
    End Property

    Public Overridable Property cVendorEventLogDeletedList() As ClientList(Of cVendorEventLog)
        Get
            Return _cVendorEventLogDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorEventLog))
            _cVendorEventLogDeletedList = value
        End Set
    End Property

    Public Overridable Property cVendorTrainingList() As ClientList(Of cVendorTraining)
        Get
            Return _cVendorTrainingList
        End Get
        Set(ByVal value As ClientList(Of cVendorTraining))
            _cVendorTrainingList = value
        End Set
    End Property

    Public Overridable Property cVendorTrainingDeletedList() As ClientList(Of cVendorTraining)
        Get
            Return _cVendorTrainingDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorTraining))
            _cVendorTrainingDeletedList = value
        End Set
    End Property

    Public Overridable Property cVendorEducationalBuyList() As ClientList(Of cVendorEducationalBuy)
        Get
            Return _cVendorEducationalBuyList
        End Get
        Set(ByVal value As ClientList(Of cVendorEducationalBuy))
            _cVendorEducationalBuyList = value
        End Set
    End Property

    Public Overridable Property cVendorEducationalBuyDeletedList() As ClientList(Of cVendorEducationalBuy)
        Get
            Return _cVendorEducationalBuyDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorEducationalBuy))
            _cVendorEducationalBuyDeletedList = value
        End Set
    End Property

    Public Overridable Property cVendorRoutineMonitoringList() As ClientList(Of cVendorRoutineMonitoring)
        Get
            Return _cVendorRoutineMonitoringList
        End Get
        Set(ByVal value As ClientList(Of cVendorRoutineMonitoring))
            _cVendorRoutineMonitoringList = value
        End Set
    End Property

    Public Overridable Property cVendorRoutineMonitoringDeletedList() As ClientList(Of cVendorRoutineMonitoring)
        Get
            Return _cVendorRoutineMonitoringDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorRoutineMonitoring))
            _cVendorRoutineMonitoringDeletedList = value
        End Set
    End Property

    Public Overridable Property cVendorWholesalerList() As ClientList(Of cVendorWholesaler)
        Get
            Return _cVendorWholesalerList
        End Get
        Set(ByVal value As ClientList(Of cVendorWholesaler))
            _cVendorWholesalerList = value
        End Set
    End Property

    Public Overridable Property cVendorWholesalerDeletedList() As ClientList(Of cVendorWholesaler)
        Get
            Return _cVendorWholesalerDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorWholesaler))
            _cVendorWholesalerDeletedList = value
        End Set
    End Property

    Public Overridable Property cVendorViolationSummaryList() As ClientList(Of cVendorViolationSummary)
        Get
            Return _cVendorViolationSummaryList
        End Get
        Set(ByVal value As ClientList(Of cVendorViolationSummary))
            _cVendorViolationSummaryList = value
        End Set
    End Property

    Public Overridable Property cVendorViolationSummaryDeletedList() As ClientList(Of cVendorViolationSummary)
        Get
            Return _cVendorViolationSummaryDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorViolationSummary))
            _cVendorViolationSummaryDeletedList = value
        End Set
    End Property

    Public Overridable Property cVendorFeedbackList() As ClientList(Of cVendorFeedback)
        Get
            Return _cVendorFeedbackList
        End Get
        Set(ByVal value As ClientList(Of cVendorFeedback))
            _cVendorFeedbackList = value
        End Set
    End Property

    Public Overridable Property cVendorFeedbackDeletedList() As ClientList(Of cVendorFeedback)
        Get
            Return _cVendorFeedbackDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorFeedback))
            _cVendorFeedbackDeletedList = value
        End Set
    End Property

    ''' <summary>
    ''' Read by IsCurrentlyHighRisk, which checks the current moment, and by IsFFYHighRisk, which
    ''' checks the whole fiscal-year window.
    ''' </summary>
    Public Overridable Property cVendorRiskList() As ClientList(Of cVendorRisk)
        Get
            Return _cVendorRiskList
        End Get
        Set(ByVal value As ClientList(Of cVendorRisk))
            _cVendorRiskList = value
        End Set
    End Property

    Public Overridable Property cVendorRiskDeletedList() As ClientList(Of cVendorRisk)
        Get
            Return _cVendorRiskDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorRisk))
            _cVendorRiskDeletedList = value
        End Set
    End Property

    ''' <summary>
    ''' GetCurrentApplication reads Item(0) of this list without checking the count, so every caller
    ''' must make sure the list is non-empty first. CreateApplication returns its new application
    ''' without adding it here.
    ''' </summary>
    Public Overridable Property cVendorApplicationList() As ClientList(Of cVendorApplication)
        Get
            Return _cVendorApplicationList
        End Get
        Set(ByVal value As ClientList(Of cVendorApplication))
            _cVendorApplicationList = value
        End Set
    End Property

    Public Overridable Property cVendorApplicationDeletedList() As ClientList(Of cVendorApplication)
        Get
            Return _cVendorApplicationDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorApplication))
            _cVendorApplicationDeletedList = value
        End Set
    End Property

    Public Overridable Property cEventLogsList() As ClientList(Of cEventLogs)
        Get
            Return _cEventLogsList
        End Get
        Set(ByVal value As ClientList(Of cEventLogs))
            _cEventLogsList = value
        End Set
    End Property

    Public Overridable Property cEventLogsDeletedList() As ClientList(Of cEventLogs)
        Get
            Return _cEventLogsDeletedList
        End Get
        Set(ByVal value As ClientList(Of cEventLogs))
            _cEventLogsDeletedList = value
        End Set
    End Property

    Public Overridable Property cVendorMonthlySalesList() As ClientList(Of cVendorMonthlySales)
        Get
            Return _cVendorMonthlySalesList
        End Get
        Set(ByVal value As ClientList(Of cVendorMonthlySales))
            _cVendorMonthlySalesList = value
        End Set
    End Property

    Public Overridable Property cVendorMonthlySalesDeletedList() As ClientList(Of cVendorMonthlySales)
        Get
            Return _cVendorMonthlySalesDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorMonthlySales))
            _cVendorMonthlySalesDeletedList = value
        End Set
    End Property

    Public Overridable Property cVendorSalesList() As ClientList(Of cVendorSales)
        Get
            Return _cVendorSalesList
        End Get
        Set(ByVal value As ClientList(Of cVendorSales))
            _cVendorSalesList = value
        End Set
    End Property

    Public Overridable Property cVendorSalesDeletedList() As ClientList(Of cVendorSales)
        Get
            Return _cVendorSalesDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorSales))
            _cVendorSalesDeletedList = value
        End Set
    End Property

    Public Overridable Property cVendorAddressList() As ClientList(Of cVendorAddress)
        Get
            Return _cVendorAddressList
        End Get
        Set(ByVal value As ClientList(Of cVendorAddress))
            _cVendorAddressList = value
        End Set
    End Property

    Public Overridable Property cVendorAddressDeletedList() As ClientList(Of cVendorAddress)
        Get
            Return _cVendorAddressDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorAddress))
            _cVendorAddressDeletedList = value
        End Set
    End Property

    Public Overridable Property cFoodWaiverList() As ClientList(Of cFoodWaiver)
        Get
            Return _cFoodWaiverList
        End Get
        Set(ByVal value As ClientList(Of cFoodWaiver))
            _cFoodWaiverList = value
        End Set
    End Property

    Public Overridable Property cFoodWaiverDeletedList() As ClientList(Of cFoodWaiver)
        Get
            Return _cFoodWaiverDeletedList
        End Get
        Set(ByVal value As ClientList(Of cFoodWaiver))
            _cFoodWaiverDeletedList = value
        End Set
    End Property

    Public Overridable Property cVendor798IncomeTrackingList() As ClientList(Of cVendor798IncomeTracking)
        Get
            Return _cVendor798IncomeTrackingList
        End Get
        Set(ByVal value As ClientList(Of cVendor798IncomeTracking))
            _cVendor798IncomeTrackingList = value
        End Set
    End Property

    Public Overridable Property cVendor798IncomeTrackingDeletedList() As ClientList(Of cVendor798IncomeTracking)
        Get
            Return _cVendor798IncomeTrackingDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendor798IncomeTracking))
            _cVendor798IncomeTrackingDeletedList = value
        End Set
    End Property

    ''' <summary>
    ''' Shared by many members. The constructors add the first status, the authorize and reject
    ''' methods add or insert one, StatusCd sorts the list in place, and CreateApplication and
    ''' StatusDate read Item(0).
    ''' </summary>
    Public Overridable Property cVendorStatusList() As ClientList(Of cVendorStatus)
        Get
            Return _cVendorStatusList
        End Get
        Set(ByVal value As ClientList(Of cVendorStatus))
            _cVendorStatusList = value
        End Set
    End Property

    Public Overridable Property cVendorStatusDeletedList() As ClientList(Of cVendorStatus)
        Get
            Return _cVendorStatusDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorStatus))
            _cVendorStatusDeletedList = value
        End Set
    End Property

    Public Overridable Property cARFList() As ClientList(Of cARF)
        Get
            Return _cARFList
        End Get
        Set(ByVal value As ClientList(Of cARF))
            _cARFList = value
        End Set
    End Property

    Public Overridable Property cARFDeletedList() As ClientList(Of cARF)
        Get
            Return _cARFDeletedList
        End Get
        Set(ByVal value As ClientList(Of cARF))
            _cARFDeletedList = value
        End Set
    End Property

    ''' <summary>
    ''' When the EBT state flag is True, MayBeAuthorized requires at least one row in this list.
    ''' </summary>
    Public Overridable Property cVendorOperationsList() As ClientList(Of cVendorOperations)
        Get
            Return _cVendorOperationsList
        End Get
        Set(ByVal value As ClientList(Of cVendorOperations))
            _cVendorOperationsList = value
        End Set
    End Property

    Public Overridable Property cVendorOperationsDeletedList() As ClientList(Of cVendorOperations)
        Get
            Return _cVendorOperationsDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorOperations))
            _cVendorOperationsDeletedList = value
        End Set
    End Property

    Public Overridable Property cScannedDocumentList() As ClientList(Of cScannedDocument)
        Get
            Return _cScannedDocumentList
        End Get
        Set(ByVal value As ClientList(Of cScannedDocument))
            _cScannedDocumentList = value
        End Set
    End Property

    Public Overridable Property cScannedDocumentDeletedList() As ClientList(Of cScannedDocument)
        Get
            Return _cScannedDocumentDeletedList
        End Get
        Set(ByVal value As ClientList(Of cScannedDocument))
            _cScannedDocumentDeletedList = value
        End Set
    End Property
#End Region

#Region " Change tracking and cloning "
    ''' <summary>
    ''' Returns True as soon as anything in the graph needs saving: the vendor itself being new or
    ''' changed, any live child reporting a change, or any non-empty deleted list. Each block runs
    ''' its loop only while nothing has been found yet, so later lists are not visited once the
    ''' answer is True.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        ' Starts from the vendor's own state, taken from the base class flags.
        Dim saveNeeded As Boolean = MyBase.isNew OrElse MyBase.isChanged

        ' Example: the vendor is unchanged, both investigation lists are empty, and the second
        ' contact reports a change. The contact loop stops at that contact with True, and every
        ' later block skips its loop.
        If Not saveNeeded Then
            For Each item As cVendorInvestigation In _cVendorInvestigationList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        ' Checked even when no live item changed, because a pending delete must reach the data
        ' store on its own.
        saveNeeded = saveNeeded OrElse _cVendorInvestigationDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cVendorContact In _cVendorContactList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendorContactDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cVendorPGFactors In _cVendorPGFactorsList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendorPGFactorsDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cVendorEventLog In _cVendorEventLogList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendorEventLogDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cVendorTraining In _cVendorTrainingList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendorTrainingDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cVendorEducationalBuy In _cVendorEducationalBuyList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendorEducationalBuyDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cVendorRoutineMonitoring In _cVendorRoutineMonitoringList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendorRoutineMonitoringDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cVendorWholesaler In _cVendorWholesalerList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendorWholesalerDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cVendorViolationSummary In _cVendorViolationSummaryList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendorViolationSummaryDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cVendorFeedback In _cVendorFeedbackList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendorFeedbackDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cVendorRisk In _cVendorRiskList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendorRiskDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cVendorApplication In _cVendorApplicationList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendorApplicationDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cEventLogs In _cEventLogsList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cEventLogsDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cVendorMonthlySales In _cVendorMonthlySalesList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendorMonthlySalesDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cVendorSales In _cVendorSalesList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendorSalesDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cVendorAddress In _cVendorAddressList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendorAddressDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cFoodWaiver In _cFoodWaiverList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cFoodWaiverDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cVendor798IncomeTracking In _cVendor798IncomeTrackingList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendor798IncomeTrackingDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cVendorStatus In _cVendorStatusList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendorStatusDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cARF In _cARFList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cARFDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cVendorOperations In _cVendorOperationsList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendorOperationsDeletedList.Count > 0

        If Not saveNeeded Then
            For Each item As cScannedDocument In _cScannedDocumentList
                saveNeeded = item.CheckIfSaveNeeded()
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cScannedDocumentDeletedList.Count > 0

        ' On a vendor with all lists empty, this returns only the base isNew or isChanged result.
        Return saveNeeded
    End Function

    ''' <summary>
    ''' Prunes the graph before a save and reports whether nothing is left to write. Live children
    ''' whose own RemoveUnchanged returns True are removed and disposed. Unsaved rows in the deleted
    ''' lists are discarded. The result is True only when the vendor itself is unchanged and every
    ''' live and deleted list ends up empty.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        ' Children are pruned even when the vendor itself is new or changed. Only the return value
        ' depends on this flag.
        Dim unchanged As Boolean = Not (MyBase.isNew OrElse MyBase.isChanged)

        Dim investigationIndex As Integer = 0
        ' The index moves forward only when an item is kept, because RemoveAt shifts the next item
        ' into the current slot. Example: with three items where only the middle one is unchanged,
        ' the index goes 0 to 1, removes at 1, then checks the former third item at 1.
        Do While investigationIndex <= _cVendorInvestigationList.Count - 1
            If _cVendorInvestigationList(investigationIndex).RemoveUnchanged() Then
                Dim removedItem As cVendorInvestigation = _cVendorInvestigationList(investigationIndex)
                _cVendorInvestigationList.RemoveAt(investigationIndex)
                ' The item is taken out of the list before Dispose, so the list never holds a
                ' disposed object.
                removedItem.Dispose()
            Else
                investigationIndex += 1
                ' Any kept child means something remains to save, so the vendor as a whole is not
                ' unchanged.
                unchanged = False
            End If
        Loop
        investigationIndex = 0
        ' The deleted list is filtered by isNew, not by RemoveUnchanged. A row that was never
        ' stored needs no delete, while a stored row must stay so the save can remove it.
        Do While investigationIndex <= _cVendorInvestigationDeletedList.Count - 1
            If _cVendorInvestigationDeletedList(investigationIndex).isNew Then
                Dim removedItem As cVendorInvestigation = _cVendorInvestigationDeletedList(investigationIndex)
                _cVendorInvestigationDeletedList.RemoveAt(investigationIndex)
                removedItem.Dispose()
            Else
                investigationIndex += 1
                ' A stored row still waiting for deletion counts as pending work.
                unchanged = False
            End If
        Loop

        Dim contactIndex As Integer = 0
        Do While contactIndex <= _cVendorContactList.Count - 1
            If _cVendorContactList(contactIndex).RemoveUnchanged() Then
                Dim removedItem As cVendorContact = _cVendorContactList(contactIndex)
                _cVendorContactList.RemoveAt(contactIndex)
                removedItem.Dispose()
            Else
                contactIndex += 1
                unchanged = False
            End If
        Loop
        contactIndex = 0
        Do While contactIndex <= _cVendorContactDeletedList.Count - 1
            If _cVendorContactDeletedList(contactIndex).isNew Then
                Dim removedItem As cVendorContact = _cVendorContactDeletedList(contactIndex)
                _cVendorContactDeletedList.RemoveAt(contactIndex)
                removedItem.Dispose()
            Else
                contactIndex += 1
                unchanged = False
            End If
        Loop

        Dim pgFactorsIndex As Integer = 0
        Do While pgFactorsIndex <= _cVendorPGFactorsList.Count - 1
            If _cVendorPGFactorsList(pgFactorsIndex).RemoveUnchanged() Then
                Dim removedItem As cVendorPGFactors = _cVendorPGFactorsList(pgFactorsIndex)
                _cVendorPGFactorsList.RemoveAt(pgFactorsIndex)
                removedItem.Dispose()
            Else
                pgFactorsIndex += 1
                unchanged = False
            End If
        Loop
        pgFactorsIndex = 0
        Do While pgFactorsIndex <= _cVendorPGFactorsDeletedList.Count - 1
            If _cVendorPGFactorsDeletedList(pgFactorsIndex).isNew Then
                Dim removedItem As cVendorPGFactors = _cVendorPGFactorsDeletedList(pgFactorsIndex)
                _cVendorPGFactorsDeletedList.RemoveAt(pgFactorsIndex)
                removedItem.Dispose()
            Else
                pgFactorsIndex += 1
                unchanged = False
            End If
        Loop

        Dim eventLogIndex As Integer = 0
        Do While eventLogIndex <= _cVendorEventLogList.Count - 1
            If _cVendorEventLogList(eventLogIndex).RemoveUnchanged() Then
                Dim removedItem As cVendorEventLog = _cVendorEventLogList(eventLogIndex)
                _cVendorEventLogList.RemoveAt(eventLogIndex)
                removedItem.Dispose()
            Else
                eventLogIndex += 1
                unchanged = False
            End If
        Loop
        eventLogIndex = 0
        Do While eventLogIndex <= _cVendorEventLogDeletedList.Count - 1
            If _cVendorEventLogDeletedList(eventLogIndex).isNew Then
                Dim removedItem As cVendorEventLog = _cVendorEventLogDeletedList(eventLogIndex)
                _cVendorEventLogDeletedList.RemoveAt(eventLogIndex)
                removedItem.Dispose()
            Else
                eventLogIndex += 1
                unchanged = False
            End If
        Loop

        Dim trainingIndex As Integer = 0
        Do While trainingIndex <= _cVendorTrainingList.Count - 1
            If _cVendorTrainingList(trainingIndex).RemoveUnchanged() Then
                Dim removedItem As cVendorTraining = _cVendorTrainingList(trainingIndex)
                _cVendorTrainingList.RemoveAt(trainingIndex)
                removedItem.Dispose()
            Else
                trainingIndex += 1
                unchanged = False
            End If
        Loop
        trainingIndex = 0
        Do While trainingIndex <= _cVendorTrainingDeletedList.Count - 1
            If _cVendorTrainingDeletedList(trainingIndex).isNew Then
                Dim removedItem As cVendorTraining = _cVendorTrainingDeletedList(trainingIndex)
                _cVendorTrainingDeletedList.RemoveAt(trainingIndex)
                removedItem.Dispose()
            Else
                trainingIndex += 1
                unchanged = False
            End If
        Loop

        Dim educationalBuyIndex As Integer = 0
        Do While educationalBuyIndex <= _cVendorEducationalBuyList.Count - 1
            If _cVendorEducationalBuyList(educationalBuyIndex).RemoveUnchanged() Then
                Dim removedItem As cVendorEducationalBuy = _cVendorEducationalBuyList(educationalBuyIndex)
                _cVendorEducationalBuyList.RemoveAt(educationalBuyIndex)
                removedItem.Dispose()
            Else
                educationalBuyIndex += 1
                unchanged = False
            End If
        Loop
        educationalBuyIndex = 0
        Do While educationalBuyIndex <= _cVendorEducationalBuyDeletedList.Count - 1
            If _cVendorEducationalBuyDeletedList(educationalBuyIndex).isNew Then
                Dim removedItem As cVendorEducationalBuy = _cVendorEducationalBuyDeletedList(educationalBuyIndex)
                _cVendorEducationalBuyDeletedList.RemoveAt(educationalBuyIndex)
                removedItem.Dispose()
            Else
                educationalBuyIndex += 1
                unchanged = False
            End If
        Loop

        Dim routineMonitoringIndex As Integer = 0
        Do While routineMonitoringIndex <= _cVendorRoutineMonitoringList.Count - 1
            If _cVendorRoutineMonitoringList(routineMonitoringIndex).RemoveUnchanged() Then
                Dim removedItem As cVendorRoutineMonitoring = _cVendorRoutineMonitoringList(routineMonitoringIndex)
                _cVendorRoutineMonitoringList.RemoveAt(routineMonitoringIndex)
                removedItem.Dispose()
            Else
                routineMonitoringIndex += 1
                unchanged = False
            End If
        Loop
        routineMonitoringIndex = 0
        Do While routineMonitoringIndex <= _cVendorRoutineMonitoringDeletedList.Count - 1
            If _cVendorRoutineMonitoringDeletedList(routineMonitoringIndex).isNew Then
                Dim removedItem As cVendorRoutineMonitoring = _cVendorRoutineMonitoringDeletedList(routineMonitoringIndex)
                _cVendorRoutineMonitoringDeletedList.RemoveAt(routineMonitoringIndex)
                removedItem.Dispose()
            Else
                routineMonitoringIndex += 1
                unchanged = False
            End If
        Loop

        Dim wholesalerIndex As Integer = 0
        Do While wholesalerIndex <= _cVendorWholesalerList.Count - 1
            If _cVendorWholesalerList(wholesalerIndex).RemoveUnchanged() Then
                Dim removedItem As cVendorWholesaler = _cVendorWholesalerList(wholesalerIndex)
                _cVendorWholesalerList.RemoveAt(wholesalerIndex)
                removedItem.Dispose()
            Else
                wholesalerIndex += 1
                unchanged = False
            End If
        Loop
        wholesalerIndex = 0
        Do While wholesalerIndex <= _cVendorWholesalerDeletedList.Count - 1
            If _cVendorWholesalerDeletedList(wholesalerIndex).isNew Then
                Dim removedItem As cVendorWholesaler = _cVendorWholesalerDeletedList(wholesalerIndex)
                _cVendorWholesalerDeletedList.RemoveAt(wholesalerIndex)
                removedItem.Dispose()
            Else
                wholesalerIndex += 1
                unchanged = False
            End If
        Loop

        Dim violationSummaryIndex As Integer = 0
        Do While violationSummaryIndex <= _cVendorViolationSummaryList.Count - 1
            If _cVendorViolationSummaryList(violationSummaryIndex).RemoveUnchanged() Then
                Dim removedItem As cVendorViolationSummary = _cVendorViolationSummaryList(violationSummaryIndex)
                _cVendorViolationSummaryList.RemoveAt(violationSummaryIndex)
                removedItem.Dispose()
            Else
                violationSummaryIndex += 1
                unchanged = False
            End If
        Loop
        violationSummaryIndex = 0
        Do While violationSummaryIndex <= _cVendorViolationSummaryDeletedList.Count - 1
            If _cVendorViolationSummaryDeletedList(violationSummaryIndex).isNew Then
                Dim removedItem As cVendorViolationSummary = _cVendorViolationSummaryDeletedList(violationSummaryIndex)
                _cVendorViolationSummaryDeletedList.RemoveAt(violationSummaryIndex)
                removedItem.Dispose()
            Else
                violationSummaryIndex += 1
                unchanged = False
            End If
        Loop

        Dim feedbackIndex As Integer = 0
        Do While feedbackIndex <= _cVendorFeedbackList.Count - 1
            If _cVendorFeedbackList(feedbackIndex).RemoveUnchanged() Then
                Dim removedItem As cVendorFeedback = _cVendorFeedbackList(feedbackIndex)
                _cVendorFeedbackList.RemoveAt(feedbackIndex)
                removedItem.Dispose()
            Else
                feedbackIndex += 1
                unchanged = False
            End If
        Loop
        feedbackIndex = 0
        Do While feedbackIndex <= _cVendorFeedbackDeletedList.Count - 1
            If _cVendorFeedbackDeletedList(feedbackIndex).isNew Then
                Dim removedItem As cVendorFeedback = _cVendorFeedbackDeletedList(feedbackIndex)
                _cVendorFeedbackDeletedList.RemoveAt(feedbackIndex)
                removedItem.Dispose()
            Else
                feedbackIndex += 1
                unchanged = False
            End If
        Loop

        Dim riskIndex As Integer = 0
        Do While riskIndex <= _cVendorRiskList.Count - 1
            If _cVendorRiskList(riskIndex).RemoveUnchanged() Then
                Dim removedItem As cVendorRisk = _cVendorRiskList(riskIndex)
                _cVendorRiskList.RemoveAt(riskIndex)
                removedItem.Dispose()
            Else
                riskIndex += 1
                unchanged = False
            End If
        Loop
        riskIndex = 0
        Do While riskIndex <= _cVendorRiskDeletedList.Count - 1
            If _cVendorRiskDeletedList(riskIndex).isNew Then
                Dim removedItem As cVendorRisk = _cVendorRiskDeletedList(riskIndex)
                _cVendorRiskDeletedList.RemoveAt(riskIndex)
                removedItem.Dispose()
            Else
                riskIndex += 1
                unchanged = False
            End If
        Loop

        Dim applicationIndex As Integer = 0
        Do While applicationIndex <= _cVendorApplicationList.Count - 1
            If _cVendorApplicationList(applicationIndex).RemoveUnchanged() Then
                Dim removedItem As cVendorApplication = _cVendorApplicationList(applicationIndex)
                _cVendorApplicationList.RemoveAt(applicationIndex)
                removedItem.Dispose()
            Else
                applicationIndex += 1
                unchanged = False
            End If
        Loop
        applicationIndex = 0
        Do While applicationIndex <= _cVendorApplicationDeletedList.Count - 1
            If _cVendorApplicationDeletedList(applicationIndex).isNew Then
                Dim removedItem As cVendorApplication = _cVendorApplicationDeletedList(applicationIndex)
                _cVendorApplicationDeletedList.RemoveAt(applicationIndex)
                removedItem.Dispose()
            Else
                applicationIndex += 1
                unchanged = False
            End If
        Loop

        Dim eventLogsIndex As Integer = 0
        Do While eventLogsIndex <= _cEventLogsList.Count - 1
            If _cEventLogsList(eventLogsIndex).RemoveUnchanged() Then
                Dim removedItem As cEventLogs = _cEventLogsList(eventLogsIndex)
                _cEventLogsList.RemoveAt(eventLogsIndex)
                removedItem.Dispose()
            Else
                eventLogsIndex += 1
                unchanged = False
            End If
        Loop
        eventLogsIndex = 0
        Do While eventLogsIndex <= _cEventLogsDeletedList.Count - 1
            If _cEventLogsDeletedList(eventLogsIndex).isNew Then
                Dim removedItem As cEventLogs = _cEventLogsDeletedList(eventLogsIndex)
                _cEventLogsDeletedList.RemoveAt(eventLogsIndex)
                removedItem.Dispose()
            Else
                eventLogsIndex += 1
                unchanged = False
            End If
        Loop

        Dim monthlySalesIndex As Integer = 0
        Do While monthlySalesIndex <= _cVendorMonthlySalesList.Count - 1
            If _cVendorMonthlySalesList(monthlySalesIndex).RemoveUnchanged() Then
                Dim removedItem As cVendorMonthlySales = _cVendorMonthlySalesList(monthlySalesIndex)
                _cVendorMonthlySalesList.RemoveAt(monthlySalesIndex)
                removedItem.Dispose()
            Else
                monthlySalesIndex += 1
                unchanged = False
            End If
        Loop
        monthlySalesIndex = 0
        Do While monthlySalesIndex <= _cVendorMonthlySalesDeletedList.Count - 1
            If _cVendorMonthlySalesDeletedList(monthlySalesIndex).isNew Then
                Dim removedItem As cVendorMonthlySales = _cVendorMonthlySalesDeletedList(monthlySalesIndex)
                _cVendorMonthlySalesDeletedList.RemoveAt(monthlySalesIndex)
                removedItem.Dispose()
            Else
                monthlySalesIndex += 1
                unchanged = False
            End If
        Loop

        Dim salesIndex As Integer = 0
        Do While salesIndex <= _cVendorSalesList.Count - 1
            If _cVendorSalesList(salesIndex).RemoveUnchanged() Then
                Dim removedItem As cVendorSales = _cVendorSalesList(salesIndex)
                _cVendorSalesList.RemoveAt(salesIndex)
                removedItem.Dispose()
            Else
                salesIndex += 1
                unchanged = False
            End If
        Loop
        salesIndex = 0
        Do While salesIndex <= _cVendorSalesDeletedList.Count - 1
            If _cVendorSalesDeletedList(salesIndex).isNew Then
                Dim removedItem As cVendorSales = _cVendorSalesDeletedList(salesIndex)
                _cVendorSalesDeletedList.RemoveAt(salesIndex)
                removedItem.Dispose()
            Else
                salesIndex += 1
                unchanged = False
            End If
        Loop

        Dim addressIndex As Integer = 0
        Do While addressIndex <= _cVendorAddressList.Count - 1
            If _cVendorAddressList(addressIndex).RemoveUnchanged() Then
                Dim removedItem As cVendorAddress = _cVendorAddressList(addressIndex)
                _cVendorAddressList.RemoveAt(addressIndex)
                removedItem.Dispose()
            Else
                addressIndex += 1
                unchanged = False
            End If
        Loop
        addressIndex = 0
        Do While addressIndex <= _cVendorAddressDeletedList.Count - 1
            If _cVendorAddressDeletedList(addressIndex).isNew Then
                Dim removedItem As cVendorAddress = _cVendorAddressDeletedList(addressIndex)
                _cVendorAddressDeletedList.RemoveAt(addressIndex)
                removedItem.Dispose()
            Else
                addressIndex += 1
                unchanged = False
            End If
        Loop

        Dim foodWaiverIndex As Integer = 0
        Do While foodWaiverIndex <= _cFoodWaiverList.Count - 1
            If _cFoodWaiverList(foodWaiverIndex).RemoveUnchanged() Then
                Dim removedItem As cFoodWaiver = _cFoodWaiverList(foodWaiverIndex)
                _cFoodWaiverList.RemoveAt(foodWaiverIndex)
                removedItem.Dispose()
            Else
                foodWaiverIndex += 1
                unchanged = False
            End If
        Loop
        foodWaiverIndex = 0
        Do While foodWaiverIndex <= _cFoodWaiverDeletedList.Count - 1
            If _cFoodWaiverDeletedList(foodWaiverIndex).isNew Then
                Dim removedItem As cFoodWaiver = _cFoodWaiverDeletedList(foodWaiverIndex)
                _cFoodWaiverDeletedList.RemoveAt(foodWaiverIndex)
                removedItem.Dispose()
            Else
                foodWaiverIndex += 1
                unchanged = False
            End If
        Loop

        Dim incomeTrackingIndex As Integer = 0
        Do While incomeTrackingIndex <= _cVendor798IncomeTrackingList.Count - 1
            If _cVendor798IncomeTrackingList(incomeTrackingIndex).RemoveUnchanged() Then
                Dim removedItem As cVendor798IncomeTracking = _cVendor798IncomeTrackingList(incomeTrackingIndex)
                _cVendor798IncomeTrackingList.RemoveAt(incomeTrackingIndex)
                removedItem.Dispose()
            Else
                incomeTrackingIndex += 1
                unchanged = False
            End If
        Loop
        incomeTrackingIndex = 0
        Do While incomeTrackingIndex <= _cVendor798IncomeTrackingDeletedList.Count - 1
            If _cVendor798IncomeTrackingDeletedList(incomeTrackingIndex).isNew Then
                Dim removedItem As cVendor798IncomeTracking = _cVendor798IncomeTrackingDeletedList(incomeTrackingIndex)
                _cVendor798IncomeTrackingDeletedList.RemoveAt(incomeTrackingIndex)
                removedItem.Dispose()
            Else
                incomeTrackingIndex += 1
                unchanged = False
            End If
        Loop

        Dim statusIndex As Integer = 0
        Do While statusIndex <= _cVendorStatusList.Count - 1
            If _cVendorStatusList(statusIndex).RemoveUnchanged() Then
                Dim removedItem As cVendorStatus = _cVendorStatusList(statusIndex)
                _cVendorStatusList.RemoveAt(statusIndex)
                removedItem.Dispose()
            Else
                statusIndex += 1
                unchanged = False
            End If
        Loop
        statusIndex = 0
        Do While statusIndex <= _cVendorStatusDeletedList.Count - 1
            If _cVendorStatusDeletedList(statusIndex).isNew Then
                Dim removedItem As cVendorStatus = _cVendorStatusDeletedList(statusIndex)
                _cVendorStatusDeletedList.RemoveAt(statusIndex)
                removedItem.Dispose()
            Else
                statusIndex += 1
                unchanged = False
            End If
        Loop

        Dim arfIndex As Integer = 0
        Do While arfIndex <= _cARFList.Count - 1
            If _cARFList(arfIndex).RemoveUnchanged() Then
                Dim removedItem As cARF = _cARFList(arfIndex)
                _cARFList.RemoveAt(arfIndex)
                removedItem.Dispose()
            Else
                arfIndex += 1
                unchanged = False
            End If
        Loop
        arfIndex = 0
        Do While arfIndex <= _cARFDeletedList.Count - 1
            If _cARFDeletedList(arfIndex).isNew Then
                Dim removedItem As cARF = _cARFDeletedList(arfIndex)
                _cARFDeletedList.RemoveAt(arfIndex)
                removedItem.Dispose()
            Else
                arfIndex += 1
                unchanged = False
            End If
        Loop

        Dim operationsIndex As Integer = 0
        Do While operationsIndex <= _cVendorOperationsList.Count - 1
            If _cVendorOperationsList(operationsIndex).RemoveUnchanged() Then
                Dim removedItem As cVendorOperations = _cVendorOperationsList(operationsIndex)
                _cVendorOperationsList.RemoveAt(operationsIndex)
                removedItem.Dispose()
            Else
                operationsIndex += 1
                unchanged = False
            End If
        Loop
        operationsIndex = 0
        Do While operationsIndex <= _cVendorOperationsDeletedList.Count - 1
            If _cVendorOperationsDeletedList(operationsIndex).isNew Then
                Dim removedItem As cVendorOperations = _cVendorOperationsDeletedList(operationsIndex)
                _cVendorOperationsDeletedList.RemoveAt(operationsIndex)
                removedItem.Dispose()
            Else
                operationsIndex += 1
                unchanged = False
            End If
        Loop

        Dim scannedDocumentIndex As Integer = 0
        Do While scannedDocumentIndex <= _cScannedDocumentList.Count - 1
            If _cScannedDocumentList(scannedDocumentIndex).RemoveUnchanged() Then
                Dim removedItem As cScannedDocument = _cScannedDocumentList(scannedDocumentIndex)
                _cScannedDocumentList.RemoveAt(scannedDocumentIndex)
                removedItem.Dispose()
            Else
                scannedDocumentIndex += 1
                unchanged = False
            End If
        Loop
        scannedDocumentIndex = 0
        Do While scannedDocumentIndex <= _cScannedDocumentDeletedList.Count - 1
            If _cScannedDocumentDeletedList(scannedDocumentIndex).isNew Then
                Dim removedItem As cScannedDocument = _cScannedDocumentDeletedList(scannedDocumentIndex)
                _cScannedDocumentDeletedList.RemoveAt(scannedDocumentIndex)
                removedItem.Dispose()
            Else
                scannedDocumentIndex += 1
                unchanged = False
            End If
        Loop

        ' Example: an unchanged vendor that has one already-saved row left in
        ' cVendorAddressDeletedList returns False, even though every live list was emptied.
        Return unchanged
    End Function

    ''' <summary>
    ''' Makes a detached copy. The scalar fields are copied directly, and each live child list is
    ''' filled with that child's own CloneMe. The copy is built with the parameterless constructor,
    ''' so it gets no new key, stamps or default status. Its deleted lists, EBT flags, cached
    ''' application, authorization and peer group, and the InitialAuthorizationDt and
    ''' IsEBTFoodDelivery values stay at their defaults.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendor
        Dim clone As New cVendor()
        clone.ID = _ID
        clone.LA_ID = _LA_ID
        clone.VOwn_ID = _VOwn_ID
        clone.Chain_ID = _Chain_ID
        clone.FFVendorID = _FFVendorID
        clone.StoreName = _StoreName
        clone.AliasName = _AliasName
        clone.InsertStfpID = _InsertStfpID
        clone.InsertDt = _InsertDt
        clone.ModifyStfpID = _ModifyStfpID
        clone.ModifyDt = _ModifyDt
        clone.RetailCoordinator = _RetailCoordinator
        clone.RCPhoneAreaCd = _RCPhoneAreaCd
        clone.RCPhoneNr = _RCPhoneNr
        clone.FarmerIn = _FarmerIn
        clone.FMNPIn = _FMNPIn
        clone.GeneralStorePhoneNr = _GeneralStorePhoneNr
        clone.GeneralStoreAreaCd = _GeneralStoreAreaCd
        clone.RemoteIssuerIn = _RemoteIssuerIn
        clone.FNSWICID = _FNSWICID
        ' Children are added to the clone's lists through the clone's public properties in the
        ' same order as the source lists, so position-based readers such as PeerGroupFactors and
        ' StatusDate see the same first item.
        For Each item As cVendorInvestigation In _cVendorInvestigationList
            clone.cVendorInvestigationList.Add(item.CloneMe())
        Next
        For Each item As cVendorContact In _cVendorContactList
            clone.cVendorContactList.Add(item.CloneMe())
        Next
        For Each item As cVendorPGFactors In _cVendorPGFactorsList
            clone.cVendorPGFactorsList.Add(item.CloneMe())
        Next
        For Each item As cVendorEventLog In _cVendorEventLogList
            clone.cVendorEventLogList.Add(item.CloneMe())
        Next
        For Each item As cVendorTraining In _cVendorTrainingList
            clone.cVendorTrainingList.Add(item.CloneMe())
        Next
        For Each item As cVendorEducationalBuy In _cVendorEducationalBuyList
            clone.cVendorEducationalBuyList.Add(item.CloneMe())
        Next
        For Each item As cVendorRoutineMonitoring In _cVendorRoutineMonitoringList
            clone.cVendorRoutineMonitoringList.Add(item.CloneMe())
        Next
        For Each item As cVendorWholesaler In _cVendorWholesalerList
            clone.cVendorWholesalerList.Add(item.CloneMe())
        Next
        For Each item As cVendorViolationSummary In _cVendorViolationSummaryList
            clone.cVendorViolationSummaryList.Add(item.CloneMe())
        Next
        For Each item As cVendorFeedback In _cVendorFeedbackList
            clone.cVendorFeedbackList.Add(item.CloneMe())
        Next
        For Each item As cVendorRisk In _cVendorRiskList
            clone.cVendorRiskList.Add(item.CloneMe())
        Next
        For Each item As cVendorApplication In _cVendorApplicationList
            clone.cVendorApplicationList.Add(item.CloneMe())
        Next
        For Each item As cEventLogs In _cEventLogsList
            clone.cEventLogsList.Add(item.CloneMe())
        Next
        For Each item As cVendorMonthlySales In _cVendorMonthlySalesList
            clone.cVendorMonthlySalesList.Add(item.CloneMe())
        Next
        For Each item As cVendorSales In _cVendorSalesList
            clone.cVendorSalesList.Add(item.CloneMe())
        Next
        For Each item As cVendorAddress In _cVendorAddressList
            clone.cVendorAddressList.Add(item.CloneMe())
        Next
        For Each item As cFoodWaiver In _cFoodWaiverList
            clone.cFoodWaiverList.Add(item.CloneMe())
        Next
        For Each item As cVendor798IncomeTracking In _cVendor798IncomeTrackingList
            clone.cVendor798IncomeTrackingList.Add(item.CloneMe())
        Next
        For Each item As cVendorStatus In _cVendorStatusList
            clone.cVendorStatusList.Add(item.CloneMe())
        Next
        For Each item As cARF In _cARFList
            clone.cARFList.Add(item.CloneMe())
        Next
        For Each item As cVendorOperations In _cVendorOperationsList
            clone.cVendorOperationsList.Add(item.CloneMe())
        Next
        For Each item As cScannedDocument In _cScannedDocumentList
            clone.cScannedDocumentList.Add(item.CloneMe())
        Next
        ' Since the deleted lists are not copied, calling CheckIfSaveNeeded on the clone does not
        ' report the source's pending deletes.
        Return clone
    End Function
#End Region

#Region " Constructors "
    ''' <summary>
    ''' With isNew True, this creates a new vendor. The key, stamps, default area codes, one initial
    ''' status and FarmerIn False are set. With isNew False, nothing beyond the base constructor
    ''' runs, and the object is left for the caller to fill.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal defaultAreaCode As String)
        MyBase.New()
        If isNew Then
            ' Must run before the status is created on the next lines, because cVendorStatus
            ' receives Me.ID. Without it, the status would be created with Guid.Empty.
            SetKey()
            SetInsertStamps()
            SetModifyStamps()
            ' The same area code seeds both phone pairs. The local numbers stay Nothing, so the
            ' phone getters return only the trimmed area code until a number is entered.
            Me.RCPhoneAreaCd = defaultAreaCode
            Me.GeneralStoreAreaCd = defaultAreaCode
            Me.cVendorStatusList.Add(New cVendorStatus(Me.ID))  ' Add Pending Authorization Perm Status

            Me.FarmerIn = False
        End If

    End Sub

    ''' <summary>
    ''' Same set-up as the two-argument constructor. In addition, it stores the EBT flags that
    ''' MayBeAuthorized and Validate read.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal defaultAreaCode As String, ByVal isEBTState As Boolean, ByVal isOnlineEBT As Boolean?)
        MyBase.New()
        If isNew Then
            SetKey()
            SetInsertStamps()
            SetModifyStamps()
            Me.RCPhoneAreaCd = defaultAreaCode
            Me.GeneralStoreAreaCd = defaultAreaCode
            Me.cVendorStatusList.Add(New cVendorStatus(Me.ID))  ' Add Pending Authorization Perm Status

            Me.FarmerIn = False
        End If
        ' Assigned outside the isNew branch, so loaded vendors also receive the delivery flags.
        _isOnline = isOnlineEBT
        _isEBTState = isEBTState
    End Sub

    ''' <summary>
    ''' Lets a vendor built through another constructor receive the EBT flags later. Call it before
    ''' Authorize or Validate, or those rules run with the flags at False and Nothing.
    ''' </summary>
    Public Sub SetDeliveryMethods(ByVal isEBTState As Boolean, ByVal isOnlineEBT As Boolean?)
        _isEBTState = isEBTState
        _isOnline = isOnlineEBT
    End Sub

#End Region

    ''' <summary>
    ''' Only stored and returned by IsValidatingFromApplication. No rule in this class reads it.
    ''' </summary>
    Private _isValidatingFromApplication As Boolean
    Private _statusLongDc As String = String.Empty
    ''' <summary>
    ''' Written as a side effect of the StatusCd getter. CurrentStatusDisplayDate returns an empty
    ''' string or the last setter value until StatusCd has been read.
    ''' </summary>
    Private _currentStatusDisplayDate As String = String.Empty

    ''' <summary>
    ''' Backs the vendor-level InitialAuthorizationDt text. It is separate from the application's
    ''' own InitialAuthorizationDt, which DoAuthorize fills.
    ''' </summary>
    Private _initialAuthorizationDt As String
    ''' <summary>
    ''' Caches for GetCurrentApplication and GetCurrentAuthorization. Each is filled on the first
    ''' call and never cleared by this class, so later changes to cVendorApplicationList do not
    ''' change what these methods return on the same object.
    ''' </summary>
    Private _CurrentApplication As cVendorApplication
    Private _CurrentAuthorization As cVendorApplication
    ''' <summary>
    ''' Cache for CurrentPeerGroupNumber. Once set, later changes to the peer group factors do not
    ''' affect that property.
    ''' </summary>
    Private _currentPeerGroup As PeerGroupController.Interface.BusinessEntities.cPeerGroup
    ' Reflects the SystemParameter - EBT.State.Name is Online or Electronic - if Online (Electronic) = True - System in Online EBT state;
    ' if False - then ERA State.
    Private _isEBTState As Boolean
    ' Reflects the SystemParameter - eWICS.Online.EBT is Online or Electronic
    Private _isOnline As Boolean?

    ''' <summary>
    ''' Created lazily by GetFromattedVendorId, so a vendor that never formats its ID never creates
    ''' the service.
    ''' </summary>
    Private _sysParamsService As SystemParameterService
    ''' <summary>
    ''' Backs IsEBTFoodDelivery. It is independent of _isEBTState and _isOnline, and setting it
    ''' changes neither MayBeAuthorized nor Validate.
    ''' </summary>
    Private _isEBTFoodDelivery As Boolean

    ' 798 Project (1/1/2023)
    Public Property InitialAuthorizationDt() As String
        Get
            ' Plain text, not a date, so no format is enforced here.
            Return _initialAuthorizationDt
        End Get
        Set(ByVal value As String)
            _initialAuthorizationDt = value
        End Set
    End Property

    Public Property IsEBTFoodDelivery As Boolean
        Get
            Return _isEBTFoodDelivery
        End Get
        Set(value As Boolean)
            _isEBTFoodDelivery = value
        End Set
    End Property

#Region " Methods "
    ''' <summary>
    ''' There are four outcomes. The vendor is either authorized or reauthorized, and either
    ''' approved or rejected. Reauthorization is decided by whether the current authorization
    ''' already has an AuthorizationDt, not by the application passed in. With no application at
    ''' all, the vendor is rejected as a first authorization.
    ''' </summary>
    Public Sub Authorize(ByVal years As Integer, ByVal currentApplication As cVendorApplication)
        If Not AuthorizationWasAttemptedInThisSession() Then

            ' Calls the parameterless MayBeAuthorized, which returns False when there are no
            ' applications. That case ends in RejectAuthorization.
            If MayBeAuthorized() Then
                ' Reached only when MayBeAuthorized is True, which requires at least one
                ' application, so the Item(0) read in GetCurrentApplication is safe on this path.
                If IsReauthorizing(currentApplication) Then
                    Reauthorize(years, currentApplication)
                Else
                    DoAuthorize(years, currentApplication)
                End If
            Else
                ' Count is tested first. AndAlso short-circuits, so with no applications,
                ' IsReauthorizing and its Item(0) read are never evaluated and the vendor falls to
                ' RejectAuthorization.
                If Me.cVendorApplicationList.Count > 0 AndAlso IsReauthorizing(currentApplication) Then
                    RejectReauthorization()
                Else
                    RejectAuthorization()
                End If
            End If
        End If
    End Sub

    Private Function AuthorizationWasAttemptedInThisSession() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Builds a new application from the four code lists and carries the checklist answers over
    ''' from the current application. It may also append the PA/AR status built below. The returned
    ''' application is not added to cVendorApplicationList, so the caller has to add it.
    ''' </summary>
    Public Function CreateApplication(ByVal checkList As ClientList(Of cCode), _
                                          ByVal ineligibilityList As ClientList(Of cCode), _
                                          ByVal milestoneList As ClientList(Of cCode), _
                                          ByVal limitingList As ClientList(Of cCode)) As cVendorApplication
        Dim existingCheckList As ClientList(Of cSelectionCriteriaChecklist) = Nothing
        Dim existingLimitingList As ClientList(Of cLimitingCriteriaChecklist) = Nothing
        ' Built every time, but added to the status list only in the cases below.
        Dim currentStatus As New cVendorStatus(True, Me.ID)
        currentStatus.VendorStatusCd = "PA".AssignCode
        currentStatus.StatusChgReasonCd = "AR".AssignCode

        ' When there is an earlier application, its selection and limiting answers are read so the
        ' Copy calls below can reuse them. GetCurrentApplication caches its result, so this reads
        ' the current application that was fixed on the first call.
        If Me.cVendorApplicationList.Count > 0 Then
            existingCheckList = GetCurrentApplication.cSelectionCriteriaChecklistList
            existingLimitingList = GetCurrentApplication.cLimitingCriteriaChecklistList
        End If  ' get lists so values can be carried over

        ' A vendor's first application always gets the new status, whatever statuses already
        ' exist.
        If Me.cVendorApplicationList.Count = 0 Then ' always put PA status if it is first application
            Me.cVendorStatusList.Add(currentStatus)
        ElseIf Me.cVendorStatusList.Count > 0 Then
            ' if last status was an E or I, add PA status
            If Left(Me.cVendorStatusList.Item(0).VendorStatusCd.Trim, 1) = "E" OrElse _
                    Left(Me.cVendorStatusList.Item(0).VendorStatusCd.Trim, 1) = "I" Then
                Me.cVendorStatusList.Add(currentStatus)
            End If
        End If

        ' The application is keyed to this vendor's ID, so the vendor needs its key before this
        ' call.
        Dim currentApplication As cVendorApplication = New cVendorApplication(True, Me.ID, checkList, ineligibilityList, milestoneList, limitingList)
        ' When this is the first application, both existing lists are Nothing and are passed
        ' through as Nothing.
        currentApplication.CopyCheckListValues(existingCheckList)
        currentApplication.CopyLimiterListValues(existingLimitingList)

        Return currentApplication
    End Function

    ''' <summary>
    ''' Read-only twin of DisplayVendorID. Both format FFVendorID through the system parameter.
    ''' </summary>
    Public ReadOnly Property DisplayID() As String
        Get
            Return GetFromattedVendorId(Me.FFVendorID)
        End Get
    End Property

    ''' <summary>
    ''' The getter pads FFVendorID with zeros. The setter accepts digits without padding: an empty
    ''' string stores 0, and any other text is converted to Integer.
    ''' </summary>
    Public Property DisplayVendorID() As String
        Get
            Return GetFromattedVendorId(Me.FFVendorID)
        End Get
        Set(ByVal value As String)
            ' Empty input stores 0 in FFVendorID, which the getter then shows as all zeros, for
            ' example "00000" with a length parameter of 5.
            If value.ToString = String.Empty Then
                Me.FFVendorID = Nothing
            Else
                ' VB's CType from String to Integer accepts numeric text such as "00042" (stored
                ' as 42) and raises InvalidCastException for non-numeric text.
                Me.FFVendorID = CType(value, Integer)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The padded width comes from the System.VendorIDLength parameter, capped at 9 digits. The
    ''' text that gets padded is Me.FFVendorID.
    ''' </summary>
    Private Function GetFromattedVendorId(ByVal vendorId As Integer) As String
        ' Format Vendor ID using System Parameter to pad zeros
        If _sysParamsService Is Nothing Then
            ' Created once per vendor object and reused on later calls.
            _sysParamsService = New SystemParameterService
        End If
        ' The parameter is read on every call, so a change to it takes effect the next time the ID
        ' is formatted.
        Dim padLen As Integer = _sysParamsService.GetSystemParameter("System.VendorIDLength").IntegerValue.Value
        ' Example: a parameter of 12 becomes 9, and a parameter of 5 stays 5. IIf returns Object,
        ' which is converted back to Integer on assignment.
        padLen = IIf(padLen > 9, 9, padLen)

        ' PadLeft only adds characters. Example: FFVendorID 42 with width 5 gives "00042". An ID
        ' with more digits than the width is returned unchanged and is not cut.
        Return Me.FFVendorID.ToString.PadLeft(padLen, CType("0", Char))
    End Function

    ''' <summary>
    ''' Records a first authorization. It appends an A status with reason IA stamped with the
    ''' current time, and, when an application is given, starts its contract and sets its
    ''' authorization date to today.
    ''' </summary>
    Private Sub DoAuthorize(ByVal years As Integer, ByVal vendorApp As cVendorApplication)
        Dim currentStatus = New cVendorStatus(True, Me.ID)
        currentStatus.StatusChgReasonCd = "IA".AssignCode
        currentStatus.VendorStatusCd = "A".AssignCode
        ' Uses the full current time, while the application dates below use Today, which is
        ' midnight.
        currentStatus.RecordedDt = Date.Now
        Me.cVendorStatusList.Add(currentStatus)   ' Add Active Status
        ' With no application, only the status is added. In Authorize this path needs
        ' MayBeAuthorized to be True, which requires an application.
        If Not vendorApp Is Nothing Then
            vendorApp.ContractStartDt = System.DateTime.Today
            ' Today.ToString uses the current culture's date format, so the stored text depends on
            ' the machine's regional settings.
            vendorApp.InitialAuthorizationDt = System.DateTime.Today.ToString
            vendorApp.AuthorizationDt = System.DateTime.Today
        End If
    End Sub

    ''' <summary>
    ''' Guards PeerGroup, PeerGroupFactors, PeerGroupDisplayNumber and CurrentPeerGroupNumber, each
    ''' of which otherwise reads Item(0) of the factors list.
    ''' </summary>
    Public Function HasPeerGroupFactors() As Boolean
        Return Me.cVendorPGFactorsList.Count > 0
    End Function

    Private Function HasNewStatus() As Boolean
        Dim status As Boolean
        Dim pStatus As cVendorStatus
        For Each pStatus In Me.cVendorStatusList
            If pStatus.isNew Then
                status = True
                Exit For
            End If
        Next
        Return status
    End Function

    ''' <summary>
    ''' Returns the text "Yes" or "No". A risk counts only if it has already started and has not yet
    ''' ended, using strict comparisons against the full current date and time.
    ''' </summary>
    Public ReadOnly Property IsCurrentlyHighRisk() As String
        Get
            Dim status As String = "No"
            Dim pRisk As cVendorRisk
            For Each pRisk In Me.cVendorRiskList
                ' Example: a risk whose EndDt is today at midnight counts as current until that
                ' midnight, and stops counting once that moment has passed.
                If pRisk.EffectiveDt < System.DateTime.Now AndAlso pRisk.EndDt > System.DateTime.Now Then
                    status = "Yes"
                    Exit For
                End If
            Next
            Return status
        End Get
    End Property

    ''' <summary>
    ''' The window is the federal fiscal year, from 1 October to 30 September. A risk counts if its
    ''' EffectiveDt is on or after the start and before 30 September, or if its EndDt is after the
    ''' start and before 30 September, or if it starts before the start and ends on or after 30
    ''' September.
    ''' </summary>
    Public ReadOnly Property IsFFYHighRisk() As String
        Get
            Dim status As String = "No"
            ' Example: on a day in month 3 of year Y, the candidate start in month 10 of Y is
            ' still ahead, so the window runs from month 10 day 1 of Y−1 to month 9 day 30 of Y.
            ' From month 10 day 1 of Y onward, the window runs from month 10 of Y to month 9 of
            ' Y+1.
            Dim ffyRiskStartDate As Date = New Date(Now.Year, 10, 1)

            ' Only the date parts are compared, so on month 10 day 1 itself the current year's
            ' start is used.
            If ffyRiskStartDate.Date > Now.Date Then
                ffyRiskStartDate = New Date(Now.Year - 1, 10, 1)
            End If
            ' The end is built from the start's year, so it always falls in the calendar year
            ' after the start.
            Dim ffyRiskEndDate As Date = New Date(ffyRiskStartDate.Year + 1, 9, 30)

            Dim pRisk As cVendorRisk
            For Each pRisk In Me.cVendorRiskList
                ' Example: with a window from month 10 of Y−1 to month 9 day 30 of Y, a risk
                ' effective in month 2 of Y matches this first branch, whatever its EndDt.
                If Not pRisk.EffectiveDt.Date < ffyRiskStartDate AndAlso pRisk.EffectiveDt.Date < ffyRiskEndDate Then
                    status = "Yes"
                    Exit For
                ElseIf pRisk.EndDt.Date > ffyRiskStartDate AndAlso pRisk.EndDt.Date < ffyRiskEndDate Then
                    status = "Yes"
                    Exit For
                ElseIf pRisk.EffectiveDt.Date < ffyRiskStartDate AndAlso Not pRisk.EndDt.Date < ffyRiskEndDate Then
                    status = "Yes"
                    Exit For
                End If
            Next
            Return status
        End Get
    End Property

    ''' <summary>
    ''' The answer comes from the current authorization, not from the application passed in. It is
    ''' True when that application has an AuthorizationDt. Because GetCurrentApplication is called
    ''' underneath, at least one application must exist.
    ''' </summary>
    Public Function IsReauthorizing(ByVal application As cVendorApplication) As Boolean
        Return CType(GetCurrentAuthorization, cVendorApplication).AuthorizationDt.HasValue
    End Function

    Public Property IsValidatingFromApplication() As Boolean
        Get
            Return _isValidatingFromApplication
        End Get
        Set(ByVal value As Boolean)
            _isValidatingFromApplication = value
        End Set
    End Property

    ''' <summary>
    ''' Public entry point. With no applications, it returns False without reading
    ''' GetCurrentApplication.
    ''' </summary>
    Public Function MayBeAuthorized() As Boolean
        Dim maybe As Boolean = False

        If Me.cVendorApplicationList.Count > 0 Then
            maybe = MayBeAuthorized(GetCurrentApplication)
        End If

        Return maybe
    End Function

    ''' <summary>
    ''' True when any status, new or old, has a RecordedDt whose date is today. The application
    ''' argument is not read.
    ''' </summary>
    Public Function AlreadyAuthorized(ByVal application As cVendorApplication) As Boolean
        Dim already As Boolean = False

        If Me.cVendorStatusList.Count > 0 Then

            ' FirstOrDefault with the predicate stops at the first match, and comparing with
            ' Nothing turns the result into a Boolean.
            already = Me.cVendorStatusList.FirstOrDefault(Function(thisStatus) thisStatus.RecordedDt.Date.Equals(Date.Today.Date)) IsNot Nothing
        End If

        Return already
    End Function

    ''' <summary>
    ''' Every check below must pass. A peer group must be found with a display number other than
    ''' empty or "0". In the EBT state, at least one operations record must exist. Milestones must
    ''' be complete. The selection criteria must pass, or HasCriteriaException must be set. The
    ''' limiting criteria must pass, or HasLimiterException must be set.
    ''' </summary>
    Private Function MayBeAuthorized(ByVal application As cVendorApplication) As Boolean
        ' Vendor may be authorized if all of the following are true:
        '   1. There are no existing statuses more recent than the application.
        '   2. A Peer Group was assigned to the Vendor more recently than the application.
        '   3. If Online EBT, then Vendor Operations was assigned after the application (offline EBT).
        '   4. All milestones are marked as completed if milestones not disabled.
        '   5. All selection criteria are answered appropriately.
        '   6. No ineligibility criteria exist.
        '   7. All limiting criteria are satisfied.
        Dim canAuthorize As Boolean = False
        Dim latestStatusDate As Date?
        latestStatusDate = Nothing

        ' The first status in list order sets the date unconditionally, even if it lies in the
        ' future. Later statuses replace it only if they are both before now and later than the
        ' stored date. Example: recorded days [5, 3, 8], with now on day 6, gives 5. With [8, 5],
        ' the result stays 8.
        For Each pStatus As cVendorStatus In Me.cVendorStatusList
            If latestStatusDate.HasValue Then
                ' A nested single-line If, so both conditions must hold before the date is
                ' replaced.
                If pStatus.RecordedDt < Date.Now Then If pStatus.RecordedDt > latestStatusDate.Value Then latestStatusDate = pStatus.RecordedDt
            Else : latestStatusDate = pStatus.RecordedDt
            End If
        Next
        ' An empty status list gives no reference date, so authorization is refused before any
        ' peer group check.
        If Not latestStatusDate.HasValue Then
            Return False
        End If

        ' Make sure the most recent Peer Group is later than the latest Status
        Dim newestPGNumber As String = String.Empty
        Dim latestPgDate As Date?
        latestPgDate = Nothing
        ' The first factor in list order sets both the date and the number unconditionally. A
        ' later factor replaces them only if it was recorded before the latest status date and
        ' after the stored factor date. Example: with the latest status on day 10 and factors [day
        ' 12 with number "3", day 8 with number "5"], the number stays "3".
        For Each pgFactor As cVendorPGFactors In Me.cVendorPGFactorsList
            Dim factorsPg = pgFactor.PeerGroup
            If latestPgDate.HasValue Then
                If pgFactor.RecordedDt < latestStatusDate AndAlso pgFactor.RecordedDt > latestPgDate.Value Then
                    latestPgDate = pgFactor.RecordedDt
                    newestPGNumber = If(IsNothing(factorsPg), "", factorsPg.DisplayPGNumber)
                End If
            Else
                latestPgDate = pgFactor.RecordedDt
                newestPGNumber = If(IsNothing(factorsPg), "", factorsPg.DisplayPGNumber)
            End If
        Next
        ' A factor whose PeerGroup is Nothing leaves the number empty. Both empty and "0" block
        ' authorization.
        canAuthorize = Not String.IsNullOrEmpty(newestPGNumber) AndAlso Not (newestPGNumber.Equals("0"))

        ' Runs only when the EBT state flag is True, and it comes from the four-argument
        ' constructor or SetDeliveryMethods.
        If canAuthorize AndAlso _isEBTState Then
            ' Make sure a Vendor Operations record is newer than the Application 
            Dim latestOpsDate As Date?
            latestOpsDate = Nothing
            For Each ebtOps As cVendorOperations In Me.cVendorOperationsList
                If latestOpsDate.HasValue Then
                    If ebtOps.RecordedDt < latestStatusDate.Value AndAlso ebtOps.RecordedDt > latestOpsDate.Value Then
                        latestOpsDate = ebtOps.RecordedDt
                    End If
                Else
                    latestOpsDate = ebtOps.RecordedDt
                End If
            Next
            ' The first operations record always sets the date, so this is True exactly when the
            ' operations list is non-empty. The date comparisons only decide which date is kept.
            canAuthorize = canAuthorize AndAlso latestOpsDate.HasValue
        End If

        If canAuthorize Then
            ' Reads application members without checking for Nothing. The public overload only
            ' passes GetCurrentApplication, which is not Nothing once a list item exists.
            canAuthorize = canAuthorize AndAlso application.IsMilestonesCompleted

            ' All criteria being true counts only together with no ineligibility date, no
            ' ineligibility reasons and no explicit do-not-authorize flag. When any of these
            ' fails, HasCriteriaException on the next branch can still allow authorization.
            If canAuthorize AndAlso application.IsAllCriteriaTrue AndAlso _
                    application.HasNoIneligibilityDate AndAlso _
                    application.HasNoIneligibiltyReasons AndAlso _
                    Not application.IsExplicitDoNotAuthorize Then
                canAuthorize = True
            ElseIf canAuthorize AndAlso Not application Is Nothing AndAlso application.HasCriteriaException Then
                canAuthorize = True
            Else : canAuthorize = False
            End If

            ' Limiters are checked only after the criteria pass. HasLimiterException overrides
            ' failed limiters in the same way HasCriteriaException overrides failed criteria.
            If canAuthorize AndAlso application.IsAllLimitersPassed Then
                canAuthorize = True
            ElseIf canAuthorize AndAlso application.HasLimiterException Then
                canAuthorize = True
            Else : canAuthorize = False
            End If
        End If  ' may be auth

        Return canAuthorize
    End Function
    ''' <summary>
    ''' Chooses the factor with the latest RecordedDt that falls on or before today. The chosen peer
    ''' group is cached, and the property returns its display number, or an empty string when none
    ''' qualifies.
    ''' </summary>
    Public ReadOnly Property CurrentPeerGroupNumber() As String
        Get
            Dim aPeerGroup As String = String.Empty

            ' Once a peer group is cached, the factors are not looked at again. If no qualifying
            ' factor has a PeerGroup, the cache stays Nothing and the search repeats on every
            ' read.
            If Me.HasPeerGroupFactors AndAlso _currentPeerGroup Is Nothing Then
                Dim FilteredPGFactorsList As ClientList(Of cVendorPGFactors) = New ClientList(Of cVendorPGFactors)
                For Each pgFactor As cVendorPGFactors In Me.cVendorPGFactorsList
                    ' Compares date parts, so a factor recorded later today still qualifies, while
                    ' one recorded tomorrow does not.
                    If pgFactor.RecordedDt.Date <= Date.Today Then
                        FilteredPGFactorsList.Add(pgFactor)
                    End If
                Next
                If FilteredPGFactorsList.Count > 0 Then
                    ' The sort runs on the filtered copy, so the order of cVendorPGFactorsList,
                    ' which PeerGroupFactors relies on, is left untouched.
                    FilteredPGFactorsList.SortList("RecordedDt", System.ComponentModel.ListSortDirection.Descending)
                    ' Only the newest factor is considered. If it has no PeerGroup, older factors
                    ' are not tried.
                    If Not CType(FilteredPGFactorsList.Item(0), cVendorPGFactors).PeerGroup Is Nothing Then
                        _currentPeerGroup = CType(FilteredPGFactorsList.Item(0), cVendorPGFactors).PeerGroup
                    End If
                End If
            End If

            If Not _currentPeerGroup Is Nothing Then
                aPeerGroup = _currentPeerGroup.DisplayPGNumber
            End If

            Return aPeerGroup
        End Get
    End Property

    ''' <summary>
    ''' Unlike CurrentPeerGroupNumber, this uses the first factor in list order through PeerGroup,
    ''' and returns "0" instead of an empty string when there is none.
    ''' </summary>
    Public ReadOnly Property PeerGroupDisplayNumber() As String
        Get
            Dim pgNumber As String = "0"
            If Me.HasPeerGroupFactors AndAlso Not Me.PeerGroup Is Nothing Then
                pgNumber = PeerGroup.DisplayPGNumber
            End If

            Return pgNumber
        End Get
    End Property

    ''' <summary>
    ''' Returns the PeerGroup of Item(0) in list order, not of the newest factor.
    ''' </summary>
    Public ReadOnly Property PeerGroup() As PeerGroupController.Interface.BusinessEntities.cPeerGroup

        Get
            Dim aPeerGroup As PeerGroupController.Interface.BusinessEntities.cPeerGroup = Nothing
            If Me.HasPeerGroupFactors Then
                aPeerGroup = PeerGroupFactors.PeerGroup
            End If

            Return aPeerGroup
        End Get

    End Property

    ''' <summary>
    ''' Item(0) is whatever sits first in the list. Nothing in this property sorts the list, so the
    ''' result follows the order in which factors were loaded or added.
    ''' </summary>
    Public ReadOnly Property PeerGroupFactors() As cVendorPGFactors

        Get
            Dim aPeerGroupFactors As cVendorPGFactors = Nothing
            If Me.HasPeerGroupFactors Then
                Dim listObjects As ClientList(Of cVendorPGFactors) = Me.cVendorPGFactorsList
                aPeerGroupFactors = listObjects.Item(0)
            End If

            Return aPeerGroupFactors
        End Get

    End Property

    ''' <summary>
    ''' Joins the trimmed area code with the local number for display, and splits typed text back
    ''' into the two fields.
    ''' </summary>
    Public Property GSPhoneNumber As String
        Get
            ' Example: area code "123 " and number "4567890" return "1234567890". Only when both
            ' parts are Nothing is the result an empty string.
            If Me.GeneralStoreAreaCd Is Nothing AndAlso Me.GeneralStorePhoneNr Is Nothing Then
                Return String.Empty
            Else
                Return Me.GeneralStoreAreaCd.Trim & Me.GeneralStorePhoneNr
            End If
        End Get
        Set(ByVal value As String)
            ' An empty or Nothing value, or the blank input-mask text "(   )    -", clears both
            ' fields to empty strings rather than Nothing.
            If value Is Nothing OrElse value.Equals(String.Empty) OrElse value = "(   )    -" Then
                Me.GeneralStoreAreaCd = String.Empty
                Me.GeneralStorePhoneNr = String.Empty
            Else
                ' Example: "(123) 456-7890" yields area code Substring(1, 3) = "123" and number
                ' Substring(6, 3) & Substring(10) = "456" & "7890" = "4567890". The positions
                ' assume exactly this layout.
                If value.StartsWith("(") Then
                    ' (nnn) nnn-nnnn format
                    Me.GeneralStoreAreaCd = value.Substring(1, 3)
                    Me.GeneralStorePhoneNr = value.Substring(6, 3) & value.Substring(10)
                Else
                    'nnnnnnnnnn format

                    Me.GeneralStoreAreaCd = value.Substring(0, 3)
                    ' Example: "1234567890" splits into "123" and "4567890". Shorter input makes
                    ' Substring throw ArgumentOutOfRangeException.
                    Me.GeneralStorePhoneNr = value.Substring(3)
                End If  ' If value.StartsWith("(")
            End If  ' If value = "" OrElse value = "(   )    -"
        End Set
    End Property

    ''' <summary>
    ''' Same joining and splitting rules as GSPhoneNumber, applied to the retail coordinator's area
    ''' code and number.
    ''' </summary>
    Public Property RCPhoneNumber As String
        Get
            If Me.RCPhoneAreaCd Is Nothing AndAlso Me.RCPhoneNr Is Nothing Then
                Return String.Empty
            Else
                Return Me.RCPhoneAreaCd.Trim & Me.RCPhoneNr
            End If
        End Get
        Set(ByVal value As String)
            If value Is Nothing OrElse value.Equals(String.Empty) OrElse value = "(   )    -" Then
                Me.RCPhoneAreaCd = String.Empty
                Me.RCPhoneNr = String.Empty
            Else
                If value.StartsWith("(") Then
                    ' (nnn) nnn-nnnn format
                    Me.RCPhoneAreaCd = value.Substring(1, 3)
                    Me.RCPhoneNr = value.Substring(6, 3) & value.Substring(10)
                Else
                    'nnnnnnnnnn format

                    Me.RCPhoneAreaCd = value.Substring(0, 3)
                    Me.RCPhoneNr = value.Substring(3)
                End If  ' If value.StartsWith("(")
            End If  ' If value = "" OrElse value = "(   )    -"
        End Set
    End Property


    ''' <summary>
    ''' Records a renewal. It appends an A status with reason R. When an application is given, the
    ''' new contract starts the day after the current authorization's contract end and ends a given
    ''' number of years after that old end.
    ''' </summary>
    Private Sub Reauthorize(ByVal years As Integer, ByVal VendorApp As cVendorApplication)
        ' This looks like it does the same as DoAuthorize, but this will
        '   need to be changed when we handle audit checks...not sure how yet.
        ' For now, it just modifies the existing cVendor object.
        ' When auth occurs, we actually write in the spCatalog, returning 
        '   any audit trail or failures.
        Dim stat = New cVendorStatus(True, Me.ID)
        ' New Date(0) is the minimum date value. It is overwritten before use whenever an
        ' application is given.
        Dim endDate As Date? = New Date(0)

        stat.StatusChgReasonCd = "R".AssignCode
        stat.VendorStatusCd = "A".AssignCode
        ' The Active status takes the application's RecordedDt rather than the current time, or
        ' the current time when there is no application.
        stat.RecordedDt = If(VendorApp Is Nothing, Date.Now, VendorApp.RecordedDt)
        ' Appended rather than inserted, so position 0 does not change unless StatusCd sorts the
        ' list later.
        Me.cVendorStatusList.Add(stat)   ' Add Active Status
        If Not VendorApp Is Nothing Then
            ' GetCurrentAuthorization is cached. If VendorApp is the same object as the current
            ' authorization, its old end date is read here before it is replaced below.
            endDate = Me.GetCurrentAuthorization.ContractEndDt
            ' Example: an old contract end on day D of year Y with years = 2 gives a start on day
            ' D+1 of year Y.
            VendorApp.ContractStartDt = Convert.ToDateTime(endDate).AddDays(1)
            ' Computed from the old end date, not from the new start. Example: an old end on day D
            ' of year Y with years = 2 gives a new end on day D of year Y+2.
            VendorApp.ContractEndDt = Convert.ToDateTime(endDate).AddYears(years)
            VendorApp.AuthorizationDt = System.DateTime.Today

        End If

    End Sub

    Private Sub RejectAuthorization()
        Dim stat = New cVendorStatus(True, Me.ID)
        stat.StatusChgReasonCd = "AU".AssignCode
        stat.VendorStatusCd = "I".AssignCode
        stat.RecordedDt = Date.Now
        Me.cVendorStatusList.Insert(0, stat)   ' Add 'I' Status
    End Sub

    ''' <summary>
    ''' Records a refused renewal as an E status with reason RU, with a termination row attached to
    ''' it. No RecordedDt is assigned in this method, unlike the other three status writers.
    ''' </summary>
    Private Sub RejectReauthorization()
        Dim stat = New cVendorStatus(True, Me.ID)
        stat.StatusChgReasonCd = "RU".AssignCode
        stat.VendorStatusCd = "E".AssignCode
        Dim effectiveDate As Date? = New Date(0)
        effectiveDate = Date.Now
        ' The termination is keyed to the new status's ID and lives in that status's own list, so
        ' it is saved with the status.
        Dim aVendorTerm = New cVendorTermination(True, stat.ID)
        ' Padded with trailing spaces to four characters, giving "RF" followed by two spaces.
        aVendorTerm.TermReasonCd = "RF".PadRight(4)
        stat.cVendorTerminationList.Add(aVendorTerm)
        ' Appended at the end, so CreateApplication's position-0 check sees it only after StatusCd
        ' has sorted the list and this status is the newest.
        Me.cVendorStatusList.Add(stat)   ' Add Terminated Status

    End Sub

    ''' <summary>
    ''' Counts investigations whose own flag marks them as federally sanctioned in the current
    ''' federal fiscal year. The fiscal-year test belongs to each investigation.
    ''' </summary>
    Public Function SanctionCount() As Integer
        Dim aCount As Integer = 0
        For Each pInvestigation As cVendorInvestigation In Me.cVendorInvestigationList
            If pInvestigation.IsFederallySanctionedInCurrentFedFiscalYear Then
                aCount += 1
            End If
        Next
        Return aCount
    End Function
    ''' <summary>
    ''' Called only from the constructors when isNew is True. It must run before any child that
    ''' takes Me.ID is created.
    ''' </summary>
    Private Sub SetKey()
        Me.ID = Guid.NewGuid
    End Sub

    ''' <summary>
    ''' Both the staff ID and the time are set, with a freshly generated GUID for the ID.
    ''' </summary>
    Private Sub SetInsertStamps()
        Me.InsertStfpID = Guid.NewGuid
        Me.InsertDt = Now
    End Sub
    ''' <summary>
    ''' Stamped at construction only. Nothing in this class refreshes it when properties change
    ''' later.
    ''' </summary>
    Private Sub SetModifyStamps()
        Me.ModifyDt = Now
        Me.ModifyStfpID = Guid.NewGuid
    End Sub

#End Region
#Region " entity properties for UI "

    ''' <summary>
    ''' Returns the code of the newest status recorded on or before today. As a side effect, it
    ''' sorts cVendorStatusList newest-first and stores that status's date in
    ''' _currentStatusDisplayDate.
    ''' </summary>
    Public ReadOnly Property StatusCd() As String
        Get
            Dim currentStatusCd As String = String.Empty
            If Me.cVendorStatusList.Count > 0 Then
                ' The in-place sort changes what StatusDate and CreateApplication see at position
                ' 0 on later calls.
                Me.cVendorStatusList.SortList("RecordedDt", System.ComponentModel.ListSortDirection.Descending)
                For Each vendorStatus As cVendorStatus In Me.cVendorStatusList
                    ' Compares the status date at midnight with the current time, so any status
                    ' recorded today qualifies whatever its time. Example: with statuses for
                    ' tomorrow, today 15:00 and last week, the one for today is chosen even at
                    ' 09:00.
                    If vendorStatus.RecordedDt.Date <= DateTime.Now Then
                        currentStatusCd = vendorStatus.VendorStatusCd
                        _currentStatusDisplayDate = vendorStatus.RecordedDt.ToString("MM/dd/yyyy")
                        Exit For
                    End If
                Next

                ' Used when every status is future-dated, or when the chosen code is blank.
                ' Position 0 is then the latest-dated status after the sort.
                If String.IsNullOrWhiteSpace(currentStatusCd) Then
                    currentStatusCd = Me.cVendorStatusList.Item(0).VendorStatusCd
                    _currentStatusDisplayDate = Me.cVendorStatusList.Item(0).RecordedDt.ToString("MM/dd/yyyy")
                End If
            End If

            Return currentStatusCd
        End Get

    End Property

    ''' <summary>
    ''' Reads InsertDt, not RecordedDt, of whichever status is at position 0. That is the
    ''' newest-recorded status only after StatusCd has sorted the list.
    ''' </summary>
    Public ReadOnly Property StatusDate() As String
        Get
            Dim statusDt As String = String.Empty
            If Me.cVendorStatusList.Count > 0 Then
                statusDt = Me.cVendorStatusList.Item(0).InsertDt.ToString("MM/dd/yyyy")
            End If
            Return statusDt
        End Get

    End Property

    ''' <summary>
    ''' Only stored here. This class does not fill it from the status code.
    ''' </summary>
    Public Property StatusLongDc() As String
        Get
            Return _statusLongDc
        End Get
        Set(ByVal value As String)
            _statusLongDc = value
        End Set

    End Property

    ''' <summary>
    ''' Filled by the StatusCd getter with the chosen status's RecordedDt in MM/dd/yyyy form, and
    ''' can also be overwritten through this setter.
    ''' </summary>
    Public Property CurrentStatusDisplayDate() As String
        Get
            Return _currentStatusDisplayDate
        End Get
        Set(ByVal value As String)
            _currentStatusDisplayDate = value
        End Set
    End Property

    ''' <summary>
    ''' Works on the vendor passed in, not on Me. For each of its applications, it finds the latest
    ''' LocalModifiedDt among the application and its selection, ineligibility, limiting and
    ''' milestone lists, then writes that entry's user name and date text back onto the application.
    ''' </summary>
    Public Sub GetLatestModifiedUserAndDate(ByVal currentVendor As cVendor)
        'get the latest updated user based on application, milestone, eligibility, selection and limiting criteria
        'get the latest updated date based on application, milestone, eligibility, selection and limiting criteria

        If Not currentVendor Is Nothing Then

            Dim modifiedUser As String = String.Empty
            Dim modifiedDt As DateTime = DateTime.MinValue
            Dim localModifiedDate As String = String.Empty

            ' Each application is scored on its own. The tracking values are reset at the end of
            ' every pass.
            For Each application As cVendorApplication In currentVendor.cVendorApplicationList

                ' The application itself is the first candidate. Because every comparison uses
                ' strict >, it keeps its place when a child row has exactly the same timestamp.
                If application.LocalModifiedDt > modifiedDt Then
                    modifiedDt = application.LocalModifiedDt
                    modifiedUser = application.ModifiedUserName
                    localModifiedDate = application.LocalModifiedDate
                End If

                'get selection criteria
                Dim selectionCriteriaList As ClientList(Of cSelectionCriteriaChecklist) = New ClientList(Of cSelectionCriteriaChecklist)
                ' The rows are copied into a new list so that the sort below does not reorder the
                ' application's own checklist list.
                selectionCriteriaList.AddRange(application.cSelectionCriteriaChecklistList)

                If selectionCriteriaList.Count > 0 Then
                    ' After sorting newest-first, only Item(0) needs to be compared with the
                    ' running maximum.
                    selectionCriteriaList.SortList("LocalModifiedDt", System.ComponentModel.ListSortDirection.Descending)
                    ' Example: application at 10:00, newest selection row at 11:00 and newest
                    ' milestone at 10:30 result in the selection row's user and date.
                    If CType(selectionCriteriaList.Item(0), cSelectionCriteriaChecklist).LocalModifiedDt > modifiedDt Then
                        modifiedDt = CType(selectionCriteriaList.Item(0), cSelectionCriteriaChecklist).LocalModifiedDt
                        modifiedUser = CType(selectionCriteriaList.Item(0), cSelectionCriteriaChecklist).ModifiedUserName
                        localModifiedDate = CType(selectionCriteriaList.Item(0), cSelectionCriteriaChecklist).LocalModifiedDate
                    End If  ' If sc.modifydt
                End If  ' If the list > 0 then sort the list

                ' get ineligible
                Dim ineligibleList As ClientList(Of cVendorIneligibleReason) = New ClientList(Of cVendorIneligibleReason)
                ineligibleList.AddRange(application.cVendorIneligibleReasonList)

                If ineligibleList.Count > 0 Then
                    ineligibleList.SortList("LocalModifiedDt", System.ComponentModel.ListSortDirection.Descending)
                    If CType(ineligibleList.Item(0), cVendorIneligibleReason).LocalModifiedDt > modifiedDt Then
                        modifiedDt = CType(ineligibleList.Item(0), cVendorIneligibleReason).LocalModifiedDt
                        modifiedUser = CType(ineligibleList.Item(0), cVendorIneligibleReason).ModifiedUserName
                        localModifiedDate = CType(ineligibleList.Item(0), cVendorIneligibleReason).LocalModifiedDate
                    End If  ' If il.modifydt
                End If  ' If the list > 0 then sort the list

                ' get limiting criteria
                Dim limitingCriteriaList As ClientList(Of cLimitingCriteriaChecklist) = New ClientList(Of cLimitingCriteriaChecklist)
                limitingCriteriaList.AddRange(application.cLimitingCriteriaChecklistList)

                If limitingCriteriaList.Count > 0 Then
                    limitingCriteriaList.SortList("LocalModifiedDt", System.ComponentModel.ListSortDirection.Descending)
                    If CType(limitingCriteriaList.Item(0), cLimitingCriteriaChecklist).LocalModifiedDt > modifiedDt Then
                        modifiedDt = CType(limitingCriteriaList.Item(0), cLimitingCriteriaChecklist).LocalModifiedDt
                        modifiedUser = CType(limitingCriteriaList.Item(0), cLimitingCriteriaChecklist).ModifiedUserName
                        localModifiedDate = CType(limitingCriteriaList.Item(0), cLimitingCriteriaChecklist).LocalModifiedDate
                    End If  ' If limiting criteria modifydt
                End If  ' If the list > 0 then sort the list

                'Application Milestone latest updated

                Dim milestonesList As ClientList(Of cApplicationMilestone) = New ClientList(Of cApplicationMilestone)
                milestonesList.AddRange(application.cApplicationMilestoneList)

                If milestonesList.Count > 0 Then
                    milestonesList.SortList("LocalModifiedDt", System.ComponentModel.ListSortDirection.Descending)
                    If CType(milestonesList.Item(0), cApplicationMilestone).LocalModifiedDt > modifiedDt Then
                        modifiedDt = CType(milestonesList.Item(0), cApplicationMilestone).LocalModifiedDt
                        modifiedUser = CType(milestonesList.Item(0), cApplicationMilestone).ModifiedUserName
                        localModifiedDate = CType(milestonesList.Item(0), cApplicationMilestone).LocalModifiedDate
                    End If  ' If milestone modifydt
                End If  ' If the list > 0 then sort the list

                ' If neither the application nor any child has a LocalModifiedDt after
                ' DateTime.MinValue, both values are set to empty strings.
                application.LastModifiedDate = localModifiedDate
                application.LastModifiedUser = modifiedUser
                ' Without this reset, a later application with older timestamps would inherit the
                ' previous application's user and date.
                modifiedUser = String.Empty
                modifiedDt = DateTime.MinValue
                localModifiedDate = String.Empty
            Next

        End If  ' current vendor not nothing

    End Sub

#End Region
#Region " Validation "
    ''' <summary>
    ''' Called by the validator because of the class's HasSelfValidation attribute. It only adds
    ''' results and never throws for a missing value it checks. 9001 results name a required field,
    ''' and 9055 results name a phone field.
    ''' </summary>
    <Validators.SelfValidationAttribute()> _
    Public Sub Validate(ByVal results As ValidationResults)
        ' Checks the formatted ID, not FFVendorID. A zero ID formats as "0000" or "00000" when the
        ' length parameter is 4 or 5, and those two strings are caught here.
        If String.IsNullOrWhiteSpace(Me.DisplayVendorID) OrElse Me.DisplayVendorID = "00000" OrElse Me.DisplayVendorID = "0000" Then
            Dim reqFields As New List(Of String)
            reqFields.Add("Vendor ID")
            results.AddResult(New WICValidationResult(reqFields, "9001", Me, "Vendor ID", Nothing, Nothing))
        End If
        ' A name made only of spaces counts as missing.
        If Me.StoreName Is Nothing OrElse String.IsNullOrEmpty(Me.StoreName.Trim) Then
            Dim reqFields As New List(Of String)
            reqFields.Add("Vendor Name")
            results.AddResult(New WICValidationResult(reqFields, "9001", Me, "Vendor Name", Nothing, Nothing))
        End If
        ' Guid.Empty is the default for a vendor whose LA_ID was never set.
        If Me.LA_ID = Guid.Empty Then
            Dim reqFields As New List(Of String)
            reqFields.Add("Local Agency")
            results.AddResult(New WICValidationResult(reqFields, "9001", Me, "Local Agency ID", Nothing, Nothing))
        End If

        ' Required only when the online flag has a value and that value is True. Nothing or False
        ' skips this check.
        If _isOnline.HasValue AndAlso _isOnline.Value AndAlso String.IsNullOrWhiteSpace(Me.GSPhoneNumber) Then
            results.AddResult(New WICValidationResult(New List(Of String) From {"General Store Number"}, "9001", Me, "General Store Number", Nothing, Nothing))
        End If

        ' AndAlso binds tighter than OrElse, so this reads as (non-empty AND length not 10) OR
        ' contains a space. Example: "123456789" fails on length. "123 4567890" (area code "123",
        ' number " 4567890") has length 11 and a space, so it fails. An empty number passes.
        If Me.GSPhoneNumber.Trim.Length > 0 AndAlso Me.GSPhoneNumber.Trim.Length <> 10 OrElse Me.GSPhoneNumber.Trim.Contains(" ") Then
            results.AddResult(New WICValidationResult(New List(Of String) From {"General Store Number"}, "9055", Me, "General Store Number", Nothing, Nothing))
        End If

        ' Same length and space rule as the store phone, applied to the joined coordinator phone.
        ' The coordinator phone is never required.
        If Me.RCPhoneNumber.Trim.Length > 0 AndAlso Me.RCPhoneNumber.Trim.Length <> 10 OrElse Me.RCPhoneNumber.Trim.Contains(" ") Then
            results.AddResult(New WICValidationResult(New List(Of String) From {"LA Retail Coordinator Phone Number"}, "9055", Me, "LA Retail Coordinator Phone Number", Nothing, Nothing))
        End If

    End Sub


#End Region

    ''' <summary>
    ''' Adds up violations from three sources: investigation activities, feedback and routine
    ''' monitoring. Each violation decides for itself whether it falls in the current federal fiscal
    ''' year.
    ''' </summary>
    Public Function ViolationCount() As Integer

        Dim ViolationsCounts As Integer = 0

        ' Count the Violations in the Investigation Activities in the Current Federal Fiscal Year 
        '  This Retrieves the Investigation Activities on the Investigation Tab
        For Each investigation In Me.cVendorInvestigationList
            ' Nested three levels deep, with no deduplication. A violation reachable from two
            ' activities would be counted twice.
            For Each investigationactivity In investigation.cVendorInvestActivityList
                For Each investactviolation In investigationactivity.cVendorInvActViolationList
                    If investactviolation.IsInCurrentFederalFiscalYear Then
                        ViolationsCounts += 1
                    End If
                Next
            Next
        Next


        ' Count the Violations in the Feedback Information in the Current Federal Fiscal Year 
        '  This Retrieves the Violations from the Complaint and Inquiry Window
        For Each feedback In Me.cVendorFeedbackList
            ' Feedback violations are counted independently of investigation violations.
            For Each fbViolations In feedback.cVendorFeedbackViolationList
                If fbViolations.IsInCurrentFederalFiscalYear Then
                    ViolationsCounts += 1
                End If
            Next
        Next

        ' Count the Violations in the Routine Monitoring in the Current Federal Fiscal Year 
        '  This Retrieves the Violations from the Routine Monitoring Window
        For Each routineMonitoring In Me.cVendorRoutineMonitoringList
            ' Routine monitoring violations are the third and last source added to the total.
            For Each amonitoringViolations In routineMonitoring.cRoutineMonitoringViolationList
                If amonitoringViolations.IsInCurrentFederalFiscalYear Then
                    ViolationsCounts += 1
                End If
            Next
        Next

        Return ViolationsCounts

    End Function

    ''' <summary>
    ''' Scans every status, past or future, and stops at the first one whose own IsActive is True.
    ''' It returns False for an empty list.
    ''' </summary>
    Public Function WasActiveAnyTime() As Boolean
        Dim hasBeenActiveEver As Boolean = False

        For Each vendorStatus As cVendorStatus In Me.cVendorStatusList
            If vendorStatus.IsActive Then
                hasBeenActiveEver = True
                Exit For
            End If
        Next

        Return hasBeenActiveEver
    End Function

    ''' <summary>
    ''' Starts from Item(0), so the list must not be empty. Only applications that have a
    ''' LocalInsertDt after DateTime.MinValue and an AuthorizationDt can replace that seed. The
    ''' latest RecordedDt wins, and on a tie the later or equal InsertDt wins. The result is cached
    ''' for the life of the object.
    ''' </summary>
    Public Function GetCurrentApplication() As cVendorApplication

        'get the current application (Latest RecordedDt with AuthorizationDt, then Latest InsertDt)
        If _CurrentApplication Is Nothing Then

            ' The seed can be the result even without an AuthorizationDt. Example: [A with no
            ' authorization on day 9, B authorized on day 5, C authorized on day 7] keeps A,
            ' because neither 5 nor 7 is later than 9.
            _CurrentApplication = Me.cVendorApplicationList.Item(0)
            Dim insertDate As DateTime
            Dim vendorApplication As cVendorApplication

            For Each vendorApplication In cVendorApplicationList
                insertDate = vendorApplication.LocalInsertDt        'Check InsertDt 

                ' Rows whose LocalInsertDt is still DateTime.MinValue never replace the seed.
                If insertDate > DateTime.MinValue Then                  'If Insertion Date is not Minimum Date

                    If vendorApplication.AuthorizationDt.HasValue Then

                        ' Example: [A with no authorization on day 3, B authorized on day 5, C
                        ' authorized on day 7] gives B, then C, so C is the result.
                        If vendorApplication.RecordedDt > _CurrentApplication.RecordedDt Then

                            _CurrentApplication = vendorApplication

                        ElseIf vendorApplication.RecordedDt = _CurrentApplication.RecordedDt Then
                            ' Uses >=, so when two rows tie on both RecordedDt and InsertDt, the
                            ' one later in the list wins.
                            If vendorApplication.InsertDt >= _CurrentApplication.InsertDt Then
                                _CurrentApplication = vendorApplication

                            End If      'If InsertDt >= current InsertDt

                        End If          'If RecordedDt > current RecordedDt

                    End If              'If AuthorizationDt has value

                End If                  ' If insertDate > DateTime.MinValue

            Next                        'Next vendorApplication 

        End If                          'If _CurrentApplication Is Nothing 

        ' Later additions to cVendorApplicationList are not seen here, because the cached field is
        ' returned as is.
        Return _CurrentApplication

    End Function

    ''' <summary>
    ''' Returns the current application when it has an AuthorizationDt. Otherwise it returns the
    ''' application with the latest AuthorizationDt, or falls back to the current application when
    ''' no application has been authorized. The result is cached on first use.
    ''' </summary>
    Public Function GetCurrentAuthorization() As cVendorApplication

        Dim authorizationDate As Date = DateTime.MinValue
        If _CurrentAuthorization Is Nothing Then

            ' Inherits GetCurrentApplication's requirement that at least one application exists.
            _CurrentAuthorization = GetCurrentApplication()

            ' The full scan runs only when the current application has no AuthorizationDt, as in
            ' the day-9 seed case described in GetCurrentApplication.
            If Not _CurrentAuthorization.AuthorizationDt.HasValue Then
                For Each vendorApplication In cVendorApplicationList
                    If vendorApplication.AuthorizationDt.HasValue Then
                        ' The scan starts from DateTime.MinValue, so any real AuthorizationDt
                        ' qualifies. Strict > keeps the first of several equal dates.
                        If vendorApplication.AuthorizationDt.Value > authorizationDate Then
                            _CurrentAuthorization = vendorApplication
                            authorizationDate = _CurrentAuthorization.AuthorizationDt.Value
                        End If  ' > authorizationDate
                    End If  ' AuthorizationDt.HasValue
                Next
            End If  ' If current application has no AuthorizationDt

        End If  'If _CurrentAuthorization Is Nothing

        ' When no application has an AuthorizationDt, the current application is returned without
        ' one, and IsReauthorizing then returns False.
        Return _CurrentAuthorization

    End Function

End Class
