' Stands in for the vendor-management server's service objects: the data the proxy exchanges with
' the program's translators. Plain auto-properties; every child collection is an array that starts
' empty, in a live/deleted pair.

Imports TALMEBEX.Services.Base.BusinessObjects

Namespace Global.TALMEBEX.Services.Base.BusinessObjects

    ''' <summary>
    ''' Common members of every service row. The client sends its change flags; the server never
    ''' sends them back.
    ''' </summary>
    Public MustInherit Class ServiceEntityBase
        Public Property isNew As Boolean
        Public Property isChanged As Boolean
    End Class

    ''' <summary>
    ''' Common members of every service dataset: the caller's session going out, the server's
    ''' messages coming back.
    ''' </summary>
    Public MustInherit Class ServiceDatasetBase
        Public Property SessionID As Guid
        Public Property ServiceMessages As String() = {}
    End Class

End Namespace

Namespace Global.TALMEBEX.Services.VendorManagement.BusinessObjects

    Public Class ARF : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property ACHOR_ID As Guid?
        Public Property FileNm As String
        Public Property X993VersionCd As String
        Public Property ForwardInstitutionID As String
        Public Property AcquiringInstutitionID As String
        Public Property RecordCount As Integer
        Public Property SettlementAmt As Decimal
        Public Property DiscountAmt As Decimal
        Public Property VendorAdj_ID As Guid?
        Public Property ACHORFileNm As String
        Public Property ACHORCreateDtTime As Date?
        Public Property FileCreateDtTime As DateTimeOffset?
        Public Property SettlementDt As DateTimeOffset?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property ARFD5List As ARFD5() = {}
        Public Property ARFD5DeletedList As ARFD5() = {}
        Public Property ARFD4List As ARFD4() = {}
        Public Property ARFD4DeletedList As ARFD4() = {}
    End Class

    Public Class ARFD4 : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property ARF_ID As Guid
        Public Property EBTC_ID As Guid?
        Public Property EBTCI_ID As Guid?
        Public Property ClaimedAmt As Decimal
        Public Property DiscountAmt As Decimal
        Public Property PaidAmt As Decimal
        Public Property MRCCd As String
        Public Property RecSeqNr As Integer
        Public Property Terminal As String
        Public Property IncludeVenAdjIn As Boolean?
        Public Property OutsideHoursCd As String
        Public Property CardNr As Decimal?
        Public Property MRCCodeDescription As String
        Public Property ARFFileName As String
        Public Property X993VersionCd As String
        Public Property TransmissionDtTime As DateTimeOffset
        Public Property LocalTxnDtTime As DateTimeOffset
        Public Property POSCC As String
        Public Property TraceNr As Integer?
        Public Property ARFName As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property ARFE2List As ARFE2() = {}
        Public Property ARFE2DeletedList As ARFE2() = {}
    End Class

    Public Class ARFD4SearchDatasetEntity : Inherits ServiceDatasetBase
        Public Property ARFD4List As ARFD4() = {}
        Public Property ARFD4DeletedList As ARFD4() = {}
    End Class

    Public Class ARFD5 : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property ARF_ID As Guid
        Public Property VendorAdj_ID As Guid?
        Public Property AdjustCd As String
        Public Property AdjustAmt As Decimal
        Public Property CardNr As Decimal?
        Public Property OrigMessageTypeCd As String
        Public Property OrigSysTraceAuditNr As Integer?
        Public Property OrigAcqInstID As String
        Public Property AdjustMemo As String
        Public Property OrigDtTime As Date?
        Public Property MessageTypeCd As String
        Public Property MRCCd As String
        Public Property TransmissionDtTime As DateTimeOffset?
        Public Property LocalTxnDtTime As DateTimeOffset?
        Public Property InitiatingUserID As String
        Public Property WorkstationID As String
        Public Property ARFName As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class ARFD5Adjustment : Inherits ServiceEntityBase
        Public Property Vend_ID As Guid
        Public Property AdjustAmt As Decimal
        Public Property FileNm As String
        Public Property VendorAdj_ID As Guid?
    End Class

    Public Class ARFE2 : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property ARFD4_ID As Guid
        Public Property CategoryNr As Byte
        Public Property SubCategoryNr As Short
        Public Property PurchasedUnits As Decimal
        Public Property DP_ID As Guid?
        Public Property DPI_ID As Guid?
        Public Property ClaimedAmt As Decimal
        Public Property PaidAmt As Decimal
        Public Property MRCCd As String
        Public Property OrigAddSeqNr As Short
        Public Property ItemDiscountAmt As Decimal?
        Public Property UPCPLULength As Byte?
        Public Property IncludeVenAdjIn As Boolean?
        Public Property HRVACd As String
        Public Property PriceAmt As Decimal?
        Public Property StandardDeviation As Decimal?
        Public Property UPCPLUDesc As String
        Public Property DisplayFoodCategoryDescription As String
        Public Property DisplayFoodSubcategoryDescription As String
        Public Property MRCCodeDescription As String
        Public Property RequestedUnits As Decimal?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class ApplicationMilestone : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VApp_ID As Guid
        Public Property MilestoneCd As String
        Public Property DueDt As Date?
        Public Property ActualDt As Date?
        Public Property TicklerIn As Boolean?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class CivilMoneyPenalty : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VInv_ID As Guid
        Public Property DueDt As Date
        Public Property DueAmt As Decimal?
        Public Property PaidDt As Date?
        Public Property PaidAmt As Decimal?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class ClaimErrorFile : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property ClaimErrorFileNm As String
        Public Property ClaimFileNm As String
        Public Property X993VersionCd As String
        Public Property FileCreateDtTime As Date
        Public Property ErrorCd As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class ComplianceBuyChecklist : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VIAct_ID As Guid
        Public Property ChecklistCd As String
        Public Property ChecklistIn As Boolean?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class ContainerPeerGroup : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property PG_ID As Guid
        Public Property PCon_ID As Guid
        Public Property EffectiveDt As Date
        Public Property PriceAmt As Decimal
        Public Property StandardDeviation As Decimal?
        Public Property Factor As Decimal?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class ContainerPeerGroupReadOnly : Inherits ServiceEntityBase
        Public Property ContainerPeerGroupID As Guid
        Public Property PG_ID As Guid
        Public Property PCon_ID As Guid
        Public Property EffectiveDt As Date
        Public Property PriceAmt As Decimal
        Public Property StandardDeviation As Decimal?
        Public Property Factor As Decimal?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class DetailProductPGReadOnly : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property DP_ID As Guid
        Public Property PG_ID As Guid
        Public Property SubCatLevelIn As Boolean
        Public Property PriceAmt As Decimal
        Public Property StandardDeviation As Decimal?
        Public Property Factor As Decimal?
        Public Property EffectiveDt As DateTimeOffset
        Public Property InsertDt As Date
        Public Property InsertStfpID As Guid
        Public Property ModifyDt As Date
        Public Property ModifyStfpID As Guid
    End Class

    Public Class DetailProducts : Inherits ServiceEntityBase
        Public Property UPC As String
        Public Property Description As String
        Public Property Quantity As Decimal?
        Public Property ContainerSizeCd As String
        Public Property Name As String
        Public Property ID As Guid
        Public Property PCon_ID As Guid
        Public Property CashValueVoucherIn As Boolean
    End Class

    Public Class EducationalBuyChecklist : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property EdBuy_ID As Guid
        Public Property ChecklistCd As String
        Public Property ChecklistIn As Boolean?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class EducationalBuyTransaction : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property EdBuy_ID As Guid
        Public Property TransactionNr As String
        Public Property TransactionAmt As Decimal?
        Public Property ARFD4_ID As Guid?
        Public Property ManualIn As Boolean?
        Public Property CardNr As Decimal?
        Public Property LocalTxnDtTime As DateTimeOffset?
        Public Property ClaimAmt As Decimal?
        Public Property PaidAmt As Decimal?
        Public Property DiscountAmt As Decimal?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class EventLogs : Inherits ServiceEntityBase
        Public Property VendId As Guid?
        Public Property EventType As String
        Public Property EventDescription As String
        Public Property EventDate As Date?
        Public Property Modifier As String
    End Class

    Public Class FI : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property FI_Nr As String
        Public Property Cln_ID As Guid
        Public Property SFI_ID As Guid
        Public Property Vend_ID As Guid?
        Public Property Part_ID As Guid?
        Public Property Stfp_ID As Guid
        Public Property PRX_ID As Guid?
        Public Property CreateDt As DateTimeOffset?
        Public Property ExpirationDt As DateTimeOffset?
        Public Property FirstUseDt As DateTimeOffset?
        Public Property LastUseDt As DateTimeOffset?
        Public Property RedemptionDt As DateTimeOffset?
        Public Property RedemptionAmt As Decimal?
        Public Property NotToExceedAmt As Decimal?
        Public Property AvgPriceAmt As Decimal?
        Public Property VoidReasonCd As String
        Public Property VoidDt As DateTimeOffset?
        Public Property ReissuedFIIn As Boolean
        Public Property ComplianceBuyIn As Boolean
        Public Property BankExtractIn As Boolean
        Public Property BankExtractCtr As Short
        Public Property BankExtractDt As DateTimeOffset?
        Public Property OriginalFINr As String
        Public Property MailedIn As Boolean
        Public Property BankRejectDt As DateTimeOffset?
        Public Property BankRejectCd As String
        Public Property BankRejectAmt As Decimal?
        Public Property BankPayRequestDt As DateTimeOffset?
        Public Property RebateProcDt As DateTimeOffset?
        Public Property DBSource As String
        Public Property ReissuedToVendorIn As Boolean
        Public Property CheckMailedRsnCd As String
        Public Property FISeqNr As Byte
        Public Property ProrationOverrideCd As String
        Public Property ProrationCd As String
        Public Property DirectShipIn As Boolean
        Public Property CashValueVoucherIn As Boolean
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property FIVendorInfoList As FIVendorInfo() = {}
        Public Property FIVendorInfoDeletedList As FIVendorInfo() = {}
        Public Property FIParticipantInfoList As FIParticipantInfo() = {}
        Public Property FIParticipantInfoDeletedList As FIParticipantInfo() = {}
    End Class

    Public Class FIDatasetEntity : Inherits ServiceDatasetBase
        Public Property FIList As FI() = {}
        Public Property FIDeletedList As FI() = {}
    End Class

    Public Class FIEBTRedemptionDataSetEntity : Inherits ServiceDatasetBase
        Public Property FiRedemptionList As FiRedemption() = {}
        Public Property FiRedemptionDeletedList As FiRedemption() = {}
    End Class

    Public Class FIParticipantInfo : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property FFLocalAgencyId As Short
        Public Property FFClinicId As Integer
        Public Property FFFamilyId As Integer
        Public Property FFMemberId As Integer
        Public Property FirstName As String
        Public Property MiddleName As String
        Public Property LastName As String
        Public Property LastNameSuffix As String
    End Class

    Public Class FIVendorInfo : Inherits ServiceEntityBase
        Public Property Vend_ID As Guid?
        Public Property FFVendorId As Integer?
        Public Property StoreName As String
        Public Property VendorAchIn As Boolean?
        Public Property StreetAddrLine1 As String
        Public Property StreetAddrLine2 As String
        Public Property Location As String
        Public Property Suite As String
        Public Property PoBox As String
        Public Property City As String
        Public Property State As String
        Public Property ZipCode As String
        Public Property ZipPlus4 As String
        Public Property CountyNm As String
        Public Property PhoneNumber As String
    End Class

    Public Class FiRedemption : Inherits ServiceEntityBase
        Public Property RedemptionDt As DateTimeOffset?
        Public Property RedemptionAmt As Decimal?
        Public Property CardNr As String
    End Class

    Public Class FoodWaiver : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property RecordedDt As Date
        Public Property WaiverType As String
        Public Property BeginDt As Date
        Public Property EndDt As Date?
        Public Property Comment As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyDt As Date
        Public Property ModifyStfpID As Guid
    End Class

    Public Class LimitingCriteriaChecklist : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VApp_ID As Guid
        Public Property ChecklistCd As String
        Public Property ChecklistIn As Boolean?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class OwnerAddress : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VOwn_ID As Guid
        Public Property AddressTypeCd As String
        Public Property StreetAddrLine1 As String
        Public Property StreetAddrLine2 As String
        Public Property Location As String
        Public Property Suite As String
        Public Property POBox As String
        Public Property City As String
        Public Property State As String
        Public Property ZipCode As String
        Public Property ZipPlus4 As String
        Public Property CountyNm As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class OwnerChainList : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property ChainID As Guid
        Public Property FFChainID As Integer
        Public Property Name As String
        Public Property StreetAddrLine1 As String
        Public Property City As String
        Public Property Status As String
        Public Property VendorCount As Integer
    End Class

    Public Class OwnerContact : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VOwn_id As Guid
        Public Property FirstName As String
        Public Property LastName As String
        Public Property ContactTypeCd As String
        Public Property ContactTitle As String
        Public Property BusPhoneNr As String
        Public Property BusPhoneAreaCd As String
        Public Property BusFaxNr As String
        Public Property BusFaxAreaCd As String
        Public Property EmailAddress As String
        Public Property AddressTypeCd As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class OwnerDatasetEntity : Inherits ServiceDatasetBase
        Public Property VendorOwnerList As VendorOwner() = {}
        Public Property VendorOwnerDeletedList As VendorOwner() = {}
    End Class

    Public Class OwnerVendorList : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VOwn_ID As Guid?
        Public Property FFVendorID As Integer
        Public Property StoreName As String
        Public Property StreetAddrLine1 As String
        Public Property City As String
        Public Property LA_ID As Guid
        Public Property VendorStatusCd As String
        Public Property Chain_ID As Guid?
        Public Property ACHDataCd As String
        Public Property FFLocalAgencyID As Short
        Public Property StatusCodeDc As String
        Public Property VendorAddressList As VendorAddress() = {}
        Public Property VendorAddressDeletedList As VendorAddress() = {}
    End Class

    Public Class PeerGroupVendor : Inherits ServiceEntityBase
        Public Property LA_ID As Guid
        Public Property FFVendorID As Integer
        Public Property StoreName As String
        Public Property ID As Guid
        Public Property WIC50Percent As Boolean
        Public Property PeerGroupNumber As Integer?
        Public Property PGStoreTypeCd As String
        Public Property PeerGroupID As Guid
    End Class

    Public Class PriceSurvey : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property SL_ID As Guid
        Public Property Name As String
        Public Property DueDt As Date?
        Public Property TypeCd As String
        Public Property PrintIn As Boolean
        Public Property Status As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property SurveyResultList As SurveyResult() = {}
        Public Property SurveyResultDeletedList As SurveyResult() = {}
        Public Property SurveyVendorList As SurveyVendor() = {}
        Public Property SurveyVendorDeletedList As SurveyVendor() = {}
    End Class

    Public Class PriceSurveyDatasetEntity : Inherits ServiceDatasetBase
        Public Property SurveyListList As SurveyList() = {}
        Public Property SurveyListDeletedList As SurveyList() = {}
        Public Property DetailProductsList As DetailProducts() = {}
        Public Property DetailProductsDeletedList As DetailProducts() = {}
        Public Property PeerGroupVendorList As PeerGroupVendor() = {}
        Public Property PeerGroupVendorDeletedList As PeerGroupVendor() = {}
        Public Property ContainerPeerGroupReadOnlyList As ContainerPeerGroupReadOnly() = {}
        Public Property ContainerPeerGroupReadOnlyDeletedList As ContainerPeerGroupReadOnly() = {}
        Public Property PriceSurveyList As PriceSurvey() = {}
        Public Property PriceSurveyDeletedList As PriceSurvey() = {}
        Public Property ContainerPeerGroupList As ContainerPeerGroup() = {}
        Public Property ContainerPeerGroupDeletedList As ContainerPeerGroup() = {}
        Public Property DetailProductPGReadOnlyList As DetailProductPGReadOnly() = {}
        Public Property DetailProductPGReadOnlyDeletedList As DetailProductPGReadOnly() = {}
        Public Property SurveyProductList As SurveyProduct() = {}
        Public Property SurveyProductDeletedList As SurveyProduct() = {}
    End Class

    Public Class RSRVendor : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property LA_ID As Guid
        Public Property VOwn_ID As Guid?
        Public Property Chain_ID As Guid?
        Public Property FFVendorID As Integer
        Public Property StoreName As String
        Public Property AliasName As String
        Public Property RetailCoordinator As String
        Public Property RCPhoneAreaCd As String
        Public Property RCPhoneNr As String
        Public Property FarmerIn As Boolean?
        Public Property FMNPIn As Boolean
        Public Property StatusCodeDc As String
        Public Property RecordedDt As Date?
        Public Property PeergroupNumber As Integer?
        Public Property HR As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property VendorAdjustmentList As VendorAdjustment() = {}
        Public Property VendorAdjustmentDeletedList As VendorAdjustment() = {}
        Public Property ARFList As ARF() = {}
        Public Property ARFDeletedList As ARF() = {}
        Public Property ClaimErrorFileList As ClaimErrorFile() = {}
        Public Property ClaimErrorFileDeletedList As ClaimErrorFile() = {}
        Public Property VendorNoticeofChangeList As VendorNoticeofChange() = {}
        Public Property VendorNoticeofChangeDeletedList As VendorNoticeofChange() = {}
        Public Property ScannedDocumentList As ScannedDocument() = {}
        Public Property ScannedDocumentDeletedList As ScannedDocument() = {}
    End Class

    Public Class RoutineMonitoringAction : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VRM_ID As Guid
        Public Property StartDt As Date
        Public Property ExpectedEndDt As Date
        Public Property ActualEndDt As Date?
        Public Property ActionCd As String
        Public Property RefFSDt As Date?
        Public Property TicklerIn As Boolean?
        Public Property SASanctionsIn As Boolean?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class RoutineMonitoringBuyTransaction : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VRM_ID As Guid
        Public Property TransactionNr As String
        Public Property ManualIn As Boolean?
        Public Property ARFD4_ID As Guid?
        Public Property CardNr As Decimal?
        Public Property LocalTxnDtTime As DateTimeOffset?
        Public Property ClaimAmt As Decimal?
        Public Property PaidAmt As Decimal?
        Public Property DiscountAmt As Decimal?
        Public Property TransactionAmt As Decimal?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class RoutineMonitoringChecklist : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VRM_ID As Guid
        Public Property ChecklistCd As String
        Public Property ChecklistIn As Boolean?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class RoutineMonitoringViolation : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VRM_ID As Guid
        Public Property ViolationDt As Date
        Public Property VVio_ID As Guid
        Public Property SanctionPts As Short
        Public Property PtsEndDt As Date?
        Public Property Details As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class ScannedDocument : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property BFam_ID As Guid?
        Public Property Description As String
        Public Property ScannedDtTm As DateTimeOffset
        Public Property DocumentImage As Byte()
        Public Property Part_Id As Guid?
        Public Property FileExtension As String
        Public Property Vend_ID As Guid?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class SearchVendorDataset : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property FFVendorID As Integer
        Public Property StoreName As String
        Public Property StreetAddrLine1 As String
        Public Property City As String
        Public Property StatusCodeDc As String
        Public Property Name As String
        Public Property LA_ID As Guid
    End Class

    Public Class SelectionCriteriaChecklist : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VApp_ID As Guid
        Public Property ChecklistCd As String
        Public Property ChecklistIn As Boolean?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class SurveyList : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Name As String
        Public Property HasMultiplesIn As Boolean
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property SurveyListDetailList As SurveyListDetail() = {}
        Public Property SurveyListDetailDeletedList As SurveyListDetail() = {}
    End Class

    Public Class SurveyListDetail : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property SL_ID As Guid
        Public Property DP_ID As Guid
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class SurveyProduct : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property SV_ID As Guid
        Public Property DP_ID As Guid
        Public Property PriceAmt As Decimal?
        Public Property ExternalIn As Boolean
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class SurveyResult : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property PS_ID As Guid
        Public Property ProcessDt As Date
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property SurveyResultsDetailList As SurveyResultsDetail() = {}
        Public Property SurveyResultsDetailDeletedList As SurveyResultsDetail() = {}
    End Class

    Public Class SurveyResultsDetail : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property SR_ID As Guid
        Public Property CPG_ID As Guid?
        Public Property OLDCPG_ID As Guid?
        Public Property Sample As Short
        Public Property AvgPriceAmt As Decimal?
        Public Property OverridePriceAmt As Decimal?
        Public Property OverrideStandardDeviation As Decimal?
        Public Property StandardDeviation As Decimal?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class SurveyVendor : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property PS_ID As Guid
        Public Property Vend_ID As Guid
        Public Property ReceivedDt As Date?
        Public Property Completeddt As Date?
        Public Property ProductResponses As Integer?
        Public Property ContainsCVVProduct As Boolean?
        Public Property ContainsNonCVVProduct As Boolean?
        Public Property NonCVVProductResponses As Integer?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class VTrainingContent : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VT_ID As Guid
        Public Property ContentCd As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class VTrainingMethod : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VT_ID As Guid
        Public Property DeliveryMethodCd As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class Vendor : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property LA_ID As Guid
        Public Property VOwn_ID As Guid?
        Public Property Chain_ID As Guid?
        Public Property FFVendorID As Integer
        Public Property StoreName As String
        Public Property AliasName As String
        Public Property RetailCoordinator As String
        Public Property RCPhoneAreaCd As String
        Public Property RCPhoneNr As String
        Public Property FarmerIn As Boolean?
        Public Property FMNPIn As Boolean
        Public Property GeneralStorePhoneNr As String
        Public Property GeneralStoreAreaCd As String
        Public Property RemoteIssuerIn As Boolean?
        Public Property FNSWICID As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property VendorInvestigationList As VendorInvestigation() = {}
        Public Property VendorInvestigationDeletedList As VendorInvestigation() = {}
        Public Property VendorContactList As VendorContact() = {}
        Public Property VendorContactDeletedList As VendorContact() = {}
        Public Property VendorPGFactorsList As VendorPGFactors() = {}
        Public Property VendorPGFactorsDeletedList As VendorPGFactors() = {}
        Public Property VendorEventLogList As VendorEventLog() = {}
        Public Property VendorEventLogDeletedList As VendorEventLog() = {}
        Public Property VendorTrainingList As VendorTraining() = {}
        Public Property VendorTrainingDeletedList As VendorTraining() = {}
        Public Property VendorEducationalBuyList As VendorEducationalBuy() = {}
        Public Property VendorEducationalBuyDeletedList As VendorEducationalBuy() = {}
        Public Property VendorRoutineMonitoringList As VendorRoutineMonitoring() = {}
        Public Property VendorRoutineMonitoringDeletedList As VendorRoutineMonitoring() = {}
        Public Property VendorWholesalerList As VendorWholesaler() = {}
        Public Property VendorWholesalerDeletedList As VendorWholesaler() = {}
        Public Property VendorViolationSummaryList As VendorViolationSummary() = {}
        Public Property VendorViolationSummaryDeletedList As VendorViolationSummary() = {}
        Public Property VendorFeedbackList As VendorFeedback() = {}
        Public Property VendorFeedbackDeletedList As VendorFeedback() = {}
        Public Property VendorRiskList As VendorRisk() = {}
        Public Property VendorRiskDeletedList As VendorRisk() = {}
        Public Property VendorApplicationList As VendorApplication() = {}
        Public Property VendorApplicationDeletedList As VendorApplication() = {}
        Public Property EventLogsList As EventLogs() = {}
        Public Property EventLogsDeletedList As EventLogs() = {}
        Public Property VendorMonthlySalesList As VendorMonthlySales() = {}
        Public Property VendorMonthlySalesDeletedList As VendorMonthlySales() = {}
        Public Property VendorSalesList As VendorSales() = {}
        Public Property VendorSalesDeletedList As VendorSales() = {}
        Public Property VendorAddressList As VendorAddress() = {}
        Public Property VendorAddressDeletedList As VendorAddress() = {}
        Public Property FoodWaiverList As FoodWaiver() = {}
        Public Property FoodWaiverDeletedList As FoodWaiver() = {}
        Public Property Vendor798IncomeTrackingList As Vendor798IncomeTracking() = {}
        Public Property Vendor798IncomeTrackingDeletedList As Vendor798IncomeTracking() = {}
        Public Property VendorStatusList As VendorStatus() = {}
        Public Property VendorStatusDeletedList As VendorStatus() = {}
        Public Property ARFList As ARF() = {}
        Public Property ARFDeletedList As ARF() = {}
        Public Property VendorOperationsList As VendorOperations() = {}
        Public Property VendorOperationsDeletedList As VendorOperations() = {}
        Public Property ScannedDocumentList As ScannedDocument() = {}
        Public Property ScannedDocumentDeletedList As ScannedDocument() = {}
    End Class

    Public Class Vendor798IncomeTracking : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property TransactionDt As Date
        Public Property LineCd As String
        Public Property Description As String
        Public Property Amount As Decimal
        Public Property ReceivedDt As Date?
        Public Property ReceivedAmt As Decimal?
        Public Property Vend_ID As Guid?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class VendorAddress : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property AddressTypeCd As String
        Public Property AddressUseCd As String
        Public Property StreetAddrLine1 As String
        Public Property StreetAddrLine2 As String
        Public Property Location As String
        Public Property Suite As String
        Public Property POBox As String
        Public Property City As String
        Public Property State As String
        Public Property ZipCode As String
        Public Property ZipPlus4 As String
        Public Property CountyNm As String
        Public Property LocationDescription As String
        Public Property NoDistinctPhyAddrIn As Boolean?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class VendorAdjustment : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property RecordedDt As Date
        Public Property Description As String
        Public Property ApprovedIn As Boolean
        Public Property ApprovedStfpID As Guid?
        Public Property SentFileNm As String
        Public Property SentDt As Date?
        Public Property MessageTypeCd As String
        Public Property AdjustCd As String
        Public Property AdjustAmt As Decimal
        Public Property MRCCd As String
        Public Property CardNr As Decimal?
        Public Property Memo As String
        Public Property OrigMRCCd As String
        Public Property OrigSysTraceAuditNr As Integer?
        Public Property OrigDtTime As Date?
        Public Property OrigAcqInstId As String
        Public Property TraceNr As Integer
        Public Property Comment As String
        Public Property ManualCloseDt As Date?
        Public Property PaymentEffectiveDt As Date?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property ARFD5AdjustmentList As ARFD5Adjustment() = {}
        Public Property ARFD5AdjustmentDeletedList As ARFD5Adjustment() = {}
    End Class

    Public Class VendorApplication : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property RecordedDt As Date
        Public Property SelectionExceptionCd As String
        Public Property SelectionComment As String
        Public Property IneligibleDt As Date?
        Public Property LimitingExceptionCd As String
        Public Property LimitingComment As String
        Public Property PriceSurveyDt As Date?
        Public Property ContractStartDt As Date?
        Public Property ContractEndDt As Date?
        Public Property AuthorizationDt As Date?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property SelectionCriteriaChecklistList As SelectionCriteriaChecklist() = {}
        Public Property SelectionCriteriaChecklistDeletedList As SelectionCriteriaChecklist() = {}
        Public Property VendorIneligibleReasonList As VendorIneligibleReason() = {}
        Public Property VendorIneligibleReasonDeletedList As VendorIneligibleReason() = {}
        Public Property ApplicationMilestoneList As ApplicationMilestone() = {}
        Public Property ApplicationMilestoneDeletedList As ApplicationMilestone() = {}
        Public Property LimitingCriteriaChecklistList As LimitingCriteriaChecklist() = {}
        Public Property LimitingCriteriaChecklistDeletedList As LimitingCriteriaChecklist() = {}
    End Class

    Public Class VendorContact : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property FirstName As String
        Public Property LastName As String
        Public Property ContactTypeCd As String
        Public Property ContactTitle As String
        Public Property BusPhoneNr As String
        Public Property BusPhoneAreaCd As String
        Public Property BusFaxNr As String
        Public Property BusFaxAreaCd As String
        Public Property EmailAddress As String
        Public Property AddressTypeCd As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class VendorDatasetEntity : Inherits ServiceDatasetBase
        Public Property VendorList As Vendor() = {}
        Public Property VendorDeletedList As Vendor() = {}
    End Class

    Public Class VendorDateAlerts : Inherits ServiceEntityBase
        Public Property FFVendorID As Integer?
        Public Property StoreName As String
        Public Property Type As String
        Public Property Var1 As String
        Public Property Var2 As String
        Public Property Var3 As String
        Public Property VendorID As Guid?
        Public Property LinkID As Guid?
        Public Property LA_ID As Guid?
    End Class

    Public Class VendorEducationalBuy : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property RecordedDt As Date
        Public Property Comments As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property EducationalBuyTransactionList As EducationalBuyTransaction() = {}
        Public Property EducationalBuyTransactionDeletedList As EducationalBuyTransaction() = {}
        Public Property EducationalBuyChecklistList As EducationalBuyChecklist() = {}
        Public Property EducationalBuyChecklistDeletedList As EducationalBuyChecklist() = {}
    End Class

    Public Class VendorEventLog : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property EffectiveDt As Date
        Public Property MethodOfContactCd As String
        Public Property SubjectCd As String
        Public Property Comment As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class VendorFeedback : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property RecordedDt As Date
        Public Property ComplaintTypeCd As String
        Public Property ComplaintSourceCd As String
        Public Property Comment As String
        Public Property ClosedDt As Date?
        Public Property TicklerIn As Boolean
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property VendorFeedbackActionList As VendorFeedbackAction() = {}
        Public Property VendorFeedbackActionDeletedList As VendorFeedbackAction() = {}
        Public Property VendorFeedbackViolationList As VendorFeedbackViolation() = {}
        Public Property VendorFeedbackViolationDeletedList As VendorFeedbackViolation() = {}
    End Class

    Public Class VendorFeedbackAction : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VFeed_ID As Guid
        Public Property StartDt As Date
        Public Property ExpectedEndDt As Date
        Public Property ActualEndDt As Date?
        Public Property ActionCd As String
        Public Property RefFSDt As Date?
        Public Property TicklerIn As Boolean
        Public Property SASanctionsIn As Boolean?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class VendorFeedbackViolation : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VFeed_ID As Guid
        Public Property ViolationDt As Date
        Public Property VVio_ID As Guid
        Public Property SanctionPts As Short
        Public Property PtsEndDt As Date?
        Public Property Details As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class VendorIneligibleReason : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VApp_ID As Guid
        Public Property IneligibleReasonCd As String
        Public Property ChecklistIn As Boolean?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class VendorInvActViolation : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VIAct_ID As Guid
        Public Property ViolationDt As Date
        Public Property VVio_ID As Guid
        Public Property SanctionPts As Short
        Public Property PtsEndDt As Date?
        Public Property Details As String
        Public Property PatternEstablishedIn As Boolean?
        Public Property NotificationSentIn As Boolean?
        Public Property DocumentedNonNotificationIn As Boolean?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class VendorInvestAction : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VIAct_ID As Guid
        Public Property StartDt As Date
        Public Property ExpectedEndDt As Date
        Public Property ActualEndDt As Date?
        Public Property ActionCd As String
        Public Property RefFSDt As Date?
        Public Property TicklerIn As Boolean
        Public Property SASanctionsIn As Boolean?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class VendorInvestActivity : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VInv_ID As Guid
        Public Property BuyDt As Date?
        Public Property OutcomeCd As String
        Public Property ActivityTypeCd As String
        Public Property AuditStartDt As Date?
        Public Property AuditEndDt As Date?
        Public Property Comments As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property VendorInvestFIList As VendorInvestFI() = {}
        Public Property VendorInvestFIDeletedList As VendorInvestFI() = {}
        Public Property VendorInvestFoodList As VendorInvestFood() = {}
        Public Property VendorInvestFoodDeletedList As VendorInvestFood() = {}
        Public Property VendorInvestActionList As VendorInvestAction() = {}
        Public Property VendorInvestActionDeletedList As VendorInvestAction() = {}
        Public Property ComplianceBuyChecklistList As ComplianceBuyChecklist() = {}
        Public Property ComplianceBuyChecklistDeletedList As ComplianceBuyChecklist() = {}
        Public Property VendorInvActViolationList As VendorInvActViolation() = {}
        Public Property VendorInvActViolationDeletedList As VendorInvActViolation() = {}
    End Class

    Public Class VendorInvestAppeal : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VInv_ID As Guid?
        Public Property VStat_ID As Guid?
        Public Property AppealDt As Date
        Public Property TypeCd As String
        Public Property OutcomeCd As String
        Public Property Comment As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class VendorInvestFI : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VIAct_ID As Guid
        Public Property TransactionNr As String
        Public Property ExpectedRedemptionAmt As Decimal
        Public Property OutcomeCd As String
        Public Property Comments As String
        Public Property ARFD4_ID As Guid?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class VendorInvestFood : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VIAct_ID As Guid
        Public Property BeginQty As Short?
        Public Property EndQty As Short?
        Public Property InvoiceQty As Short?
        Public Property SoldQty As Short?
        Public Property WICSoldQty As Short?
        Public Property ShelfPriceAmt As Decimal?
        Public Property DP_ID As Guid
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class VendorInvestigation : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property RecordedDt As Date
        Public Property ReasonCd As String
        Public Property ClosedDt As Date?
        Public Property InvestigativeStatusCd As String
        Public Property ResultingSanctionCd As String
        Public Property TicklerIn As Boolean
        Public Property AppealedIn As Boolean
        Public Property CMPWaiverIn As Boolean
        Public Property CMPReasonCd As String
        Public Property CMPAssessmentDt As Date?
        Public Property CMP798LineCd As String
        Public Property CMPDescription As String
        Public Property Comments As String
        Public Property CMPAssessmentAmt As Decimal?
        Public Property CMPDisqMonthNr As Byte?
        Public Property OutsideOrgCd As String
        Public Property SNAPSanctionCd As String
        Public Property WICSanctionCd As String
        Public Property ReferredToSNAPDt As DateTimeOffset?
        Public Property ReferredToWICDt As DateTimeOffset?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property CivilMoneyPenaltyList As CivilMoneyPenalty() = {}
        Public Property CivilMoneyPenaltyDeletedList As CivilMoneyPenalty() = {}
        Public Property VendorInvestActivityList As VendorInvestActivity() = {}
        Public Property VendorInvestActivityDeletedList As VendorInvestActivity() = {}
        Public Property VendorInvestAppealList As VendorInvestAppeal() = {}
        Public Property VendorInvestAppealDeletedList As VendorInvestAppeal() = {}
    End Class

    Public Class VendorMonthlySales : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property CountMonth As Date
        Public Property Vend_ID As Guid
        Public Property RedemptionAmt As Decimal?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class VendorNoticeofChange : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property RecordedDt As Date
        Public Property ReasonCd As String
        Public Property Comment As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class VendorOperations : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property RecordedDt As Date
        Public Property Vend_ID As Guid
        Public Property BusinessYearStartDt As Date?
        Public Property BusinessYearEndDt As Date?
        Public Property LicenseNr As String
        Public Property StateAbbreviation As String
        Public Property TipStoreTypeCd As String
        Public Property FoodStampID As String
        Public Property PriceSurveyPrintIn As Boolean?
        Public Property ScannersCd As String
        Public Property ScansWICFoodsCd As String
        Public Property EBTLanesNr As Byte?
        Public Property SundayIn As Boolean
        Public Property MondayIn As Boolean
        Public Property TuesdayIn As Boolean
        Public Property WednesdayIn As Boolean
        Public Property ThursdayIn As Boolean
        Public Property FridayIn As Boolean
        Public Property SaturdayIn As Boolean
        Public Property AllDayIn As Boolean
        Public Property SundayBeginTime As Date?
        Public Property SundayEndTime As Date?
        Public Property MondayBeginTime As Date?
        Public Property MondayEndTime As Date?
        Public Property TuesdayBeginTime As Date?
        Public Property TuesdayEndTime As Date?
        Public Property WednesdayBeginTime As Date?
        Public Property WednesdayEndTime As Date?
        Public Property ThursdayBeginTime As Date?
        Public Property ThursdayEndTime As Date?
        Public Property FridayBeginTime As Date?
        Public Property FridayEndTime As Date?
        Public Property SaturdayBeginTime As Date?
        Public Property SaturdayEndTime As Date?
        Public Property ACHIn As Boolean
        Public Property ACHDataCd As String
        Public Property ACHBankName As String
        Public Property ACHRoutingNumber As String
        Public Property ACHAccountNumber As String
        Public Property ForwardInstitutionID As Guid?
        Public Property AcquiringInstitutionID As Guid?
        Public Property ECRSystemCd As String
        Public Property Version4In As Boolean?
        Public Property TimeZone As String
        Public Property ACHAcctTypeCd As String
        Public Property APLTypeCd As String
        Public Property FoodDeliveryMethodCd As String
        Public Property RetailCategoryCd As String
        Public Property MobileVendorIn As Boolean?
        Public Property OnlineVendorIn As Boolean?
        Public Property OOOInStoreIn As Boolean?
        Public Property OOODeliveryIn As Boolean?
        Public Property OOOCashierIn As Boolean?
        Public Property OOOInternetIn As Boolean?
        Public Property ContractorNm As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class VendorOperationsReadOnly : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property RecordedDt As Date
        Public Property Vend_ID As Guid
        Public Property BusinessYearStartDt As Date?
        Public Property BusinessYearEndDt As Date?
        Public Property LicenseNr As String
        Public Property StateAbbreviation As String
        Public Property TipStoreTypeCd As String
        Public Property FoodStampID As String
        Public Property PriceSurveyPrintIn As Boolean?
        Public Property ScannersCd As String
        Public Property ScansWICFoodsCd As String
        Public Property EBTLanesNr As Byte?
        Public Property SundayIn As Boolean
        Public Property MondayIn As Boolean
        Public Property TuesdayIn As Boolean
        Public Property WednesdayIn As Boolean
        Public Property ThursdayIn As Boolean
        Public Property FridayIn As Boolean
        Public Property SaturdayIn As Boolean
        Public Property AllDayIn As Boolean
        Public Property SundayBeginTime As Date?
        Public Property SundayEndTime As Date?
        Public Property MondayBeginTime As Date?
        Public Property MondayEndTime As Date?
        Public Property TuesdayBeginTime As Date?
        Public Property TuesdayEndTime As Date?
        Public Property WednesdayBeginTime As Date?
        Public Property WednesdayEndTime As Date?
        Public Property ThursdayBeginTime As Date?
        Public Property ThursdayEndTime As Date?
        Public Property FridayBeginTime As Date?
        Public Property FridayEndTime As Date?
        Public Property SaturdayBeginTime As Date?
        Public Property SaturdayEndTime As Date?
        Public Property ACHIn As Boolean
        Public Property ACHDataCd As String
        Public Property ACHBankName As String
        Public Property ACHRoutingNumber As String
        Public Property ACHAccountNumber As String
        Public Property ForwardInstitutionID As Guid?
        Public Property AcquiringInstitutionID As Guid?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class VendorOversightCounts : Inherits ServiceEntityBase
        Public Property Active As Integer?
        Public Property Monitored As Integer?
        Public Property Closed As Integer?
        Public Property OnGoing As Integer?
    End Class

    Public Class VendorOversightEntity : Inherits ServiceDatasetBase
        Public Property VendorOversightCountsList As VendorOversightCounts() = {}
        Public Property VendorOversightCountsDeletedList As VendorOversightCounts() = {}
        Public Property VendorStatusAlertsList As VendorStatusAlerts() = {}
        Public Property VendorStatusAlertsDeletedList As VendorStatusAlerts() = {}
        Public Property VendorDateAlertsList As VendorDateAlerts() = {}
        Public Property VendorDateAlertsDeletedList As VendorDateAlerts() = {}
    End Class

    Public Class VendorOwner : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Name As String
        Public Property AliasName As String
        Public Property OwnershipTypeCd As String
        Public Property BusinessAreaCode As String
        Public Property BusPhoneNr As String
        Public Property BusPhoneExt As String
        Public Property BusFaxNr As String
        Public Property BusFaxAreaCd As String
        Public Property EmailAddress As String
        Public Property TaxID As String
        Public Property ACHBankName As String
        Public Property ACHRoutingNumber As String
        Public Property ACHAccountNumber As String
        Public Property Comment As String
        Public Property Status As String
        Public Property ACHAcctTypeCd As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property OwnerAddressList As OwnerAddress() = {}
        Public Property OwnerAddressDeletedList As OwnerAddress() = {}
        Public Property OwnerContactList As OwnerContact() = {}
        Public Property OwnerContactDeletedList As OwnerContact() = {}
        Public Property OwnerVendorListList As OwnerVendorList() = {}
        Public Property OwnerVendorListDeletedList As OwnerVendorList() = {}
        Public Property OwnerChainListList As OwnerChainList() = {}
        Public Property OwnerChainListDeletedList As OwnerChainList() = {}
    End Class

    Public Class VendorPGFactors : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property RecordedDt As Date
        Public Property Vend_ID As Guid
        Public Property PGStoreTypeCd As String
        Public Property PharmacyIn As Boolean
        Public Property StructureCd As String
        Public Property NumOfRegisters As Byte?
        Public Property SqFootage As Integer?
        Public Property GeographicCd As String
        Public Property PG_ID As Guid?
        Public Property WIC50Percent As Boolean
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class VendorRSRDatasetEntity : Inherits ServiceDatasetBase
        Public Property RSRVendorList As RSRVendor() = {}
        Public Property RSRVendorDeletedList As RSRVendor() = {}
    End Class

    Public Class VendorReadOnly : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property LA_ID As Guid
        Public Property VOwn_ID As Guid?
        Public Property Chain_ID As Guid?
        Public Property FFVendorID As Integer
        Public Property StoreName As String
        Public Property AliasName As String
        Public Property RetailCoordinator As String
        Public Property RCPhoneAreaCd As String
        Public Property RCPhoneNr As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property VendorStatusReadOnlyList As VendorStatusReadOnly() = {}
        Public Property VendorStatusReadOnlyDeletedList As VendorStatusReadOnly() = {}
        Public Property VendorOperationsReadOnlyList As VendorOperationsReadOnly() = {}
        Public Property VendorOperationsReadOnlyDeletedList As VendorOperationsReadOnly() = {}
    End Class

    Public Class VendorReadOnlyDatasetEntity : Inherits ServiceDatasetBase
        Public Property VendorReadOnlyList As VendorReadOnly() = {}
        Public Property VendorReadOnlyDeletedList As VendorReadOnly() = {}
    End Class

    Public Class VendorRisk : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property EffectiveDt As Date
        Public Property EndDt As Date
        Public Property VRT_ID As Guid
        Public Property VInv_ID As Guid?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class VendorRoutineMonitoring : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property RecordedDt As Date
        Public Property ComplianceIn As Boolean?
        Public Property Comments As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property RoutineMonitoringActionList As RoutineMonitoringAction() = {}
        Public Property RoutineMonitoringActionDeletedList As RoutineMonitoringAction() = {}
        Public Property RoutineMonitoringChecklistList As RoutineMonitoringChecklist() = {}
        Public Property RoutineMonitoringChecklistDeletedList As RoutineMonitoringChecklist() = {}
        Public Property RoutineMonitoringViolationList As RoutineMonitoringViolation() = {}
        Public Property RoutineMonitoringViolationDeletedList As RoutineMonitoringViolation() = {}
        Public Property RoutineMonitoringBuyTransactionList As RoutineMonitoringBuyTransaction() = {}
        Public Property RoutineMonitoringBuyTransactionDeletedList As RoutineMonitoringBuyTransaction() = {}
    End Class

    Public Class VendorSales : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property RecordedDt As Date
        Public Property Vend_ID As Guid
        Public Property ProofFSSalesCd As String
        Public Property EligibleFoodSales As Decimal?
        Public Property SalesBeginDt As Date?
        Public Property SalesEndDt As Date?
        Public Property FoodStampSales As Decimal?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class VendorSearchDatasetEntity : Inherits ServiceDatasetBase
        Public Property SearchVendorDatasetList As SearchVendorDataset() = {}
        Public Property SearchVendorDatasetDeletedList As SearchVendorDataset() = {}
    End Class

    Public Class VendorStatus : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property VendorStatusCd As String
        Public Property StatusChgReasonCd As String
        Public Property RecordedDt As Date
        Public Property AppealedIneligIn As Boolean
        Public Property DisqualificationEndDt As Date?
        Public Property Comments As String
        Public Property ParticipantAccessReasonCd As String
        Public Property AssessedForPartAccessIn As Boolean?
        Public Property OtherTerminationReason As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property VendorTerminationList As VendorTermination() = {}
        Public Property VendorTerminationDeletedList As VendorTermination() = {}
        Public Property VendorStatusAppealList As VendorStatusAppeal() = {}
        Public Property VendorStatusAppealDeletedList As VendorStatusAppeal() = {}
    End Class

    Public Class VendorStatusAlerts : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property FFVendorID As Integer
        Public Property Name As String
        Public Property Address As String
        Public Property City As String
        Public Property Status As String
        Public Property LocalAgency As String
        Public Property LA_ID As Guid
    End Class

    Public Class VendorStatusAppeal : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VInv_ID As Guid?
        Public Property VStat_ID As Guid?
        Public Property AppealDt As Date
        Public Property TypeCd As String
        Public Property OutcomeCd As String
        Public Property Comment As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class VendorStatusReadOnly : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property VendorStatusCd As String
        Public Property StatusChgReasonCd As String
        Public Property RecordedDt As Date
        Public Property AppealedIneligIn As Boolean
        Public Property DisqualificationEndDt As Date?
    End Class

    Public Class VendorTermination : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property VStat_ID As Guid
        Public Property TermReasonCd As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class VendorTraining : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property RecordedDt As Date
        Public Property InteractiveIn As Boolean
        Public Property AnnualIn As Boolean
        Public Property PlannedDt As Date?
        Public Property TrainReasonCd As String
        Public Property OtherReason As String
        Public Property CompletedDt As Date?
        Public Property TrainComment As String
        Public Property AttendNr As Short?
        Public Property TicklerIn As Boolean
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property VTrainingContentList As VTrainingContent() = {}
        Public Property VTrainingContentDeletedList As VTrainingContent() = {}
        Public Property VTrainingMethodList As VTrainingMethod() = {}
        Public Property VTrainingMethodDeletedList As VTrainingMethod() = {}
    End Class

    Public Class VendorViolationSummary : Inherits ServiceEntityBase
        Public Property VendID As Guid?
        Public Property ViolationDate As Date?
        Public Property ViolationType As String
        Public Property ViolationPoint As Short?
        Public Property Origin As String
    End Class

    Public Class VendorWholesaler : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Vend_ID As Guid
        Public Property Wholesaler_ID As Guid?
        Public Property FormulaIn As Boolean
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    Public Class WholesalerDatasetReadOnlyEntity : Inherits ServiceDatasetBase
        Public Property WholesalerReadOnlyList As WholesalerReadOnly() = {}
        Public Property WholesalerReadOnlyDeletedList As WholesalerReadOnly() = {}
    End Class

    Public Class WholesalerReadOnly : Inherits ServiceEntityBase
        Public Property ID As Guid
        Public Property Name As String
    End Class
End Namespace
