Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementController.Interface
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface
Imports TALMEBEX.PeerGroupController.Interface
Imports TALMEBEX.PeerGroupController.Interface.BusinessEntities
Namespace Global.TALMEBEX.VendorManagement.DataModule.Interface.Services
    ''' <summary>
    ''' A class implementing this contract must supply every member below. Interfaces in .NET
    ''' Framework 4.0 have no default bodies.
    ''' </summary>
    Public Interface IVendorManagementDataModuleServices

#Region "Events"
        ''' <summary>
        ''' Raised when the loaded vendor changes: after a load, a save or clearing the dataset.
        ''' </summary>
        Event VendorChanged As EventHandler(Of System.EventArgs)
        ''' <summary>
        ''' Raised before a vendor is sent to the server, so open screens can finish their work.
        ''' </summary>
        Event PerformScreenTask As EventHandler(Of System.EventArgs)
#End Region

#Region "Services"
        ''' <summary>
        ''' The services the data module works with, injected when it is built.
        ''' </summary>
        WriteOnly Property CodeService() As TALMEBEX.CodeController.Interface.Services.ICodeService
        WriteOnly Property FoodRuleService() As TALMEBEX.FoodRuleController.Interface.Services.IFoodRuleService
        WriteOnly Property PeerGroupService() As TALMEBEX.PeerGroupController.Interface.Services.IPeerGroupService
        WriteOnly Property RootWorkItem() As Microsoft.Practices.CompositeUI.WorkItem
        WriteOnly Property Service() As TALMEBEX.VendorManagementProxyService.IVendorManagementProxyService
        WriteOnly Property SystemParameterService() As TALMEBEX.SystemParameterController.Interface.Services.ISystemParameterService
        WriteOnly Property TranslatorService() As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService
        WriteOnly Property VendorService() As TALMEBEX.VendorManagementController.Interface.Services.IVendorService
#End Region

        ReadOnly Property Data() As cVendorDatasetEntity

        ReadOnly Property DataRSR() As cVendorRSRDatasetEntity
#Region "Extrenal ID Lists"

        ReadOnly Property InstitutionAllReadOnlyList() As ClientList(Of cInstitutionReadonly)
        ReadOnly Property InstitutionActiveReadOnlyList() As ClientList(Of cInstitutionReadonly)

        Function VendorStatusList(ByVal withBlank As Boolean) As ClientList(Of cVendorStatusCode)


#End Region

#Region "Session Variables"
        '------------------------------------ Session Variables -------------------
        ''' <summary>
        ''' Gets or sets the investigation ID.
        ''' </summary>
        Property InvestigationID() As Guid
        ''' <summary>
        ''' Gets or sets the training ID.
        ''' </summary>
        Property VendorTrainingID() As Guid

        ''' <summary>
        ''' These IDs are Guid value types, so an unset ID reads as Guid.Empty, never Nothing.
        ''' </summary>
        Property InventoryAuditID() As Guid
        Property ApplicationID As Guid
        ''' <summary>
        ''' Gets or sets the routine monitoring ID.
        ''' </summary>
        Property RoutineMonitoringID() As Guid
        ''' <summary>
        ''' Gets or sets the feedback ID.
        ''' </summary>
        Property FeedbackID() As Guid
        ''' <summary>
        ''' Gets or sets the status ID.
        ''' </summary>
        Property StatusID() As Guid
        ''' <summary>
        ''' Gets or set with unit
        ''' </summary>
        Property UnitName() As String
        ''' <summary>
        ''' Gets or sets ComplianceBuyID
        ''' </summary>
        Property ComplianceBuyID() As Guid


        ''' <summary>
        ''' Unlike the lists above, this one has a setter, so callers can replace it.
        ''' </summary>
        Property VendorReadonlyList() As ClientList(Of cVendorReadOnly)

#End Region
#Region "Vendor Data Methods"
        ''' <summary>
        ''' Loads the vendor with this ID into Data and returns it as the Vendor property gives it,
        ''' which is Nothing unless exactly one vendor is loaded.
        ''' </summary>
        Function GetVendor(ByVal id As Guid) As cVendor

        ''' <summary>
        ''' Both dates are non-nullable Date values, so callers must always supply a start and an
        ''' end.
        ''' </summary>
        Sub GetVendorRSR(ByVal VendorId As Guid, ByVal StartDate As Date, ByVal EndDate As Date)

        Sub SaveVendor()

        Sub SaveVendorRSR()

        Sub SaveFI(ByVal fiNum As String, ByVal _fientity As cFIDatasetEntity)

        Sub ClearVendorDataset()
        ''' <summary>
        ''' Set DC "vendor changed" flag.  
        ''' Called by UI page to notify the service that 
        ''' it has updated the vendor information in the DC.
        ''' </summary>
        Sub NotifyVendorChanged()

        ''' <summary>
        ''' Re-load the Vendor Status DC if the DC is disposed.
        ''' This method is called from the UI pages.
        ''' </summary>
        Sub RefreshVendorStatusDc()

        ReadOnly Property Vendor() As cVendor

        ReadOnly Property VendorRSR() As cRSRVendor
#End Region

        Sub CreateNewVendor()

        Sub SetWholesalerReadonlyList()
        ''' <summary>
        ''' Date is non-nullable, so this always returns a value.
        ''' </summary>
        Function ARFCutoffDate() As Date
#Region "Vendor Status Monitoring -- Alerts"
        ''' <summary>
        ''' Get ClientList(of VendorStatusAlerts)
        ''' </summary>
        Function GetVendorStatusAlerts() As ClientList(Of cVendorStatusAlerts)

        ''' <summary>
        ''' Get ClientList(of VendorDateAlerts)
        ''' </summary>
        Function GetVendorDateAlerts() As ClientList(Of cVendorDateAlerts)

        ''' <summary>
        ''' Get ClientList(of VendorOversightCounts)
        ''' </summary>
        Function GetVendorOversightCounts() As ClientList(Of cVendorOversightCounts)
#End Region

#Region "Vendor Investigation Business Rule Checking"

        ''' <summary>
        ''' Checks if the investigation reason is
        ''' either "Consumer Fraud Complais made by DSS" 
        ''' or "Notification from other state agenct"
        ''' </summary>
        Function InvestigationReasonIsKnown() As Boolean


        ''' <summary>
        ''' Checks if the investigation status
        ''' is either Ongoing or Completed.
        ''' </summary>
        Function InvestigationStatusIsOnGoingOrCompleted() As Boolean

        ''' <summary>
        ''' Return true if VendorInvestigation.HasAppealedActionPlan.
        ''' It is bit (0=False, 1 = True).
        ''' </summary>
        Function IsInvestigationAppealed() As Boolean
#End Region

#Region "EBT Related Functions"
        ''' <summary>
        ''' Return true if VendorTypeCode = "1".
        ''' </summary>
        Function IsEbtFoodDelivery() As Boolean
        ''' <summary>
        ''' Return true if EBT Type is someone has chosen.
        ''' </summary>
        Function IsOnlineEBT() As Nullable(Of Boolean)

#End Region
#Region "APL Type"
        ''' <summary>
        ''' Nullable(Of Boolean) gives a third state, Nothing, apart from False. Reading .Value when
        ''' HasValue is False throws InvalidOperationException.
        ''' </summary>
        Function IsAPLTypeUsed() As Nullable(Of Boolean)
        Function APLTypeDefault() As String

#End Region
#Region "CMP"
        ''' <summary>
        ''' The share of the average monthly redemption used to compute a civil money penalty.
        ''' </summary>
        Function CmpAverageMonthyRedemptionPercentage() As Decimal
#End Region
#Region "EBT Delivery Host"
        ''' <summary>
        ''' Get EBT Delivery Host name (the system header value) associated with this vendor's county. 
        ''' </summary>
        Function EBTDeliveryHost() As String
#End Region
        Function GetFiVendor(ByVal fINumber As Integer) As ClientList(Of cFIVendorInfo)
        ''' <summary>
        ''' vendorID is Nullable(Of Guid), so callers may pass Nothing as well as a Guid. The
        ''' transaction number stays a String.
        ''' </summary>
        Function GetFiTransactionRedemption(ByVal vendorID As Nullable(Of Guid), ByVal transactionNumber As String) As ClientList(Of cFiRedemption)
        ''' <summary>
        ''' The FI number is an Integer in both lookups, while SaveFI takes it as a String, so
        ''' callers convert between the two forms.
        ''' </summary>
        Function GetFiEntity(ByVal fINumber As Integer) As cFIDatasetEntity

#Region "ARF Related Function"
        ''' <summary>
        ''' CardNr is a Decimal, so a card number passed here keeps no leading zeros. Callers
        ''' holding a text card number must convert it before the call.
        ''' </summary>
        Function SearchARFD4(ByVal VendorID As Guid, ByVal CardNr As Decimal, ByVal StartDate As Date, ByVal EndDate As Date) As ClientList(Of cARFD4)
#End Region

#Region "Codes Related Functions"
        Function GetAccountTypes() As ClientList(Of cCode)
        Function GetActiveAccountTypes() As ClientList(Of cCode)
        Function GetAplTypes() As ClientList(Of cCode)
        Function GetActiveAplTypes() As ClientList(Of cCode)
#End Region

#Region "System Parameters Related Functions"
        ''' <summary>
        ''' The vendor ID comes in as an Integer here, while the session IDs are Guids, and it comes
        ''' back as a String.
        ''' </summary>
        Function GetFormattedVendorId(ByVal vednorID As Integer) As String
        Function GetVendorIdLength() As Integer
#End Region

    End Interface
End Namespace
