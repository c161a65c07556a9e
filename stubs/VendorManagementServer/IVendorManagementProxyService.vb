' Stands in for the vendor-management server's proxy contract: the calls the program makes to the
' server, in the forms its callers use. VendorManagementServer answers them in process.

Imports TALMEBEX.Services.VendorManagement.BusinessObjects

Namespace Global.TALMEBEX.VendorManagementProxyService

    ''' <summary>
    ''' Loads and saves of the vendor-management data. Every returned dataset holds non-null lists;
    ''' saves merge the pruned dataset by ID and return it re-read.
    ''' </summary>
    Public Interface IVendorManagementProxyService

        ''' <summary>Every owner with its addresses, contacts, non-chain vendors and chains.</summary>
        Function GetOwners(ByVal addressTypeCategory As String) As OwnerDatasetEntity
        Function SaveOwners(ByVal addressTypeCategory As String, ByVal data As OwnerDatasetEntity) As OwnerDatasetEntity

        ''' <summary>Survey lists, surveys, products, peer-group vendors and current and past prices.</summary>
        Function GetPriceSurvey() As PriceSurveyDatasetEntity
        ''' <summary>The stored survey products of one survey vendor.</summary>
        Function GetSurveyProduct(ByVal surveyVendorId As Guid) As PriceSurveyDatasetEntity
        ''' <summary>Peer-group prices of one detail product, latest effective date first.</summary>
        Function GetVendorDetailProductPeerGroup(ByVal detailProductId As Guid, ByVal peerGroupId As Guid) As PriceSurveyDatasetEntity
        Function SavePriceSurvey(ByVal data As PriceSurveyDatasetEntity) As PriceSurveyDatasetEntity

        Function IsMySessionGood() As Boolean

        ''' <summary>Every vendor, light, with status and operations rows newest first.</summary>
        Function GetAllVendorReadOnly() As VendorReadOnlyDatasetEntity
        ''' <summary>One vendor with its whole tree, or an empty list when the ID is unknown.</summary>
        Function GetVendor(ByVal id As Guid) As VendorDatasetEntity
        Function SaveVendor(ByVal vendorId As Guid, ByVal data As VendorDatasetEntity) As VendorDatasetEntity
        ''' <summary>One vendor's redemption summary for the date window.</summary>
        Function GetRSRVendor(ByVal id As Guid, ByVal startDate As Date, ByVal endDate As Date) As VendorRSRDatasetEntity
        Function SaveRSRVendor(ByVal id As Guid, ByVal startDate As Date, ByVal endDate As Date, ByVal data As VendorRSRDatasetEntity) As VendorRSRDatasetEntity

        ''' <summary>The food instruments with this number, each with its vendor and participant.</summary>
        Function GetFI(ByVal fiNumber As Integer) As FIDatasetEntity
        Function SaveFI(ByVal fiNumber As String, ByVal data As FIDatasetEntity) As FIDatasetEntity
        ''' <summary>The redemptions of one FI number at one vendor.</summary>
        Function GetFIRedemption(ByVal vendorId As Nullable(Of Guid), ByVal transactionNumber As String) As FIEBTRedemptionDataSetEntity

        Function VendorDateAlerts(ByVal complaintTypeCategory As String, ByVal investigationReasonCategory As String, ByVal milestoneCategory As String, ByVal trainingCategory As String, ByVal sanctionPointsThreshold As Nullable(Of Integer)) As VendorOversightEntity
        Function GetAllVendorOversights(ByVal buyTestCode As String, ByVal auditCode As String, ByVal lookBackDate As Nullable(Of Date)) As VendorOversightEntity
        Function VendorStatusAlerts(ByVal status As String, ByVal pendingStatus As String, ByVal pendingDays As Integer, ByVal contractDays As Integer) As VendorOversightEntity

        Function GetWholesalers() As WholesalerDatasetReadOnlyEntity

        ''' <summary>The vendor's D4 lines for one card whose local transaction time falls in the window.</summary>
        Function SearchARFD4(ByVal vendorId As Guid, ByVal cardNr As Decimal, ByVal startDate As Date, ByVal endDate As Date) As ARFD4SearchDatasetEntity

        ''' <summary>
        ''' The vendor search. Empty texts and Guid.Empty match everything. statusCodeIds holds the
        ''' comma-separated IDs of vendor status codes, matched against the status as of
        ''' statusAsOfDate (the current status when it has no value). sortOrder is one letter of
        ''' I/N/A/C/S/L (vendor ID, name, address, city, status, agency), upper case ascending.
        ''' </summary>
        Function SearchVendors(ByVal vendorId As String, ByVal vendorName As String, ByVal city As String, ByVal zipCode As String, ByVal foodStampId As String, ByVal statusCodeIds As String, ByVal statusAsOfDate As Nullable(Of Date), ByVal localAgencyId As Guid, ByVal ownerId As Guid, ByVal chainId As Guid, ByVal sortOrder As String) As VendorSearchDatasetEntity

    End Interface

End Namespace
