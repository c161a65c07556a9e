' Holds the fixed string codes and labels the vendor module compares with stored data, grouped
' into one class per kind of code. Each class only declares Public Const strings, so the values
' are fixed at compile time in every caller. The classes that inherit from the infrastructure
' constant classes declare no members of their own and expose the inherited names under this
' namespace.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Namespace Global.TALMEBEX.VendorManagement.DataModule.Interface.Constants
''' <summary>
''' All Vendor related constants should go here i.e. location of
''' </summary>
Public Class AddressTypeCode
    Public Const Physical As String = "P"
    Public Const Mailing As String = "M"
    Public Const Billing As String = "B"
End Class

''' <summary>
''' Uses the same three letters as AddressUseCodes, so a value stored under either class compares
''' equal to the other.
''' </summary>
Public Class AchDataLocation
    Public Const Owner As String = "O"
    Public Const Vendor As String = "V"
    Public Const Chain As String = "C"
End Class

Public Class UnitName
    Public Const RMViolations As String = "RM Violations"
    Public Const RMActions As String = "RM Actions"
    Public Const FBViolations As String = "FB Violations"
    Public Const FBActions As String = "FB Actions"
    Public Const AppealLogStatus As String = "Appeal Log"
    Public Const ApealLogInvest As String = "Appeal Log - Investigations"

End Class


Public Class AddressUseCodes
    Public Const Owner As String = "O"
    Public Const Vendor As String = "V"
    Public Const Chain As String = "C"
End Class


''' <summary>
''' These four-letter calculation codes differ from the shorter VendorRangeType codes for the same
''' measures, e.g. square footage is SQFT here but SF there, so the two sets can't be swapped.
''' </summary>
Public Class VendorCalcType
    Public Const FSEligibleSales As String = "FSEL"
    Public Const Registers As String = "REG"
    Public Const SquareFootage As String = "SQFT"
    Public Const GeographicIndicator As String = "GEOI"
End Class

Public Class VendorRangeType
    Public Const FSEligibleSales As String = "FS"
    Public Const Registers As String = "R"
    Public Const SquareFootage As String = "SF"
End Class

Public Class VendorGeographyType
    Public Const GeographyIndicator As String = "GEO"
    ''' <summary>
    ''' SPEC also equals VendorStoreType.Special, so a bare SPEC value only has meaning together
    ''' with the field it came from.
    ''' </summary>
    Public Const specialGeographyIndicator As String = "SPEC"
End Class

Public Class VendorStoreType
    Public Const Grocery As String = "GROC"
    Public Const Special As String = "SPEC"
    Public Const Unknown As String = "UNKN"
End Class

''' <summary>
''' Mixes long lookup names with four-letter codes; AUDT and COMP are the same literals
''' cInventoryAudits and cComplianceBuys match against ActivityTypeCd after trimming.
''' </summary>
Public Class QueryService ' public query in VND

    Public Const AddressType As String = "Address Type"
    Public Const AuditCode As String = "AUDT"
    Public Const BuyTestCode As String = "COMP"
    Public Const FeedbackType As String = "Vnd Cmplnt Type"
    Public Const MilestoneType As String = "Authorization Milestone"
    Public Const VendorTrainingType As String = "Vendor Training"
    Public Const InvestigationReasonType As String = "Investigation Reason"

End Class


''' <summary>
''' Same value as LimiterExceptionCode.DoNotAuthorize.
''' </summary>
Public Class SelectionExceptionCode
    Public Const DoNotAuthorize As String = "DNA"
End Class

Public Class EventTopicNames

End Class

Public Class EventSummaryType
    Public Const TypeTraining As String = "Training Change"
    Public Const TypeStatus As String = "Status Change"
    Public Const TypeRisk As String = "Risk Change"
End Class

''' <summary>
''' Inheriting gives access to every shared constant of the base class through this class name.
''' </summary>
Public Class WorkspaceNames
    Inherits TALMEBEX.Infrastructure.Interface.Constants.WorkspaceNames

End Class

Public Class UIExtensionSiteNames
    Inherits TALMEBEX.Infrastructure.Interface.Constants.UIExtensionSiteNames

End Class

Public Class CommandNames
    Inherits TALMEBEX.Infrastructure.Interface.Constants.CommandNames

End Class

Public Class LimiterExceptionCode
    Public Const DoNotAuthorize As String = "DNA"
End Class

''' <summary>
''' Codes run from one to three letters and some reuse letters found in other classes, such as C for
''' a closed store in VendorStatusChangeReasonCodes, so a code is only read against its own field.
''' </summary>
Public Class VendorStatusCodes
    Public Const Active As String = "A"
    Public Const Closed As String = "C"
    Public Const ClosedPay As String = "CP"
    Public Const Ineligible As String = "I"
    Public Const Pending As String = "P"
    Public Const PendingApplication As String = "PA"
    Public Const Expire As String = "E"
    Public Const ExpirePay As String = "EP"
    Public Const Disqualified As String = "D"
    Public Const DisqualifiedPAY As String = "PAY"
    Public Const SuspendPay As String = "SP"
    Public Const SuspendDoNotPay As String = "SUS"
End Class

''' <summary>
''' Describes seven of the twelve status codes; the pay and suspend variants have no entry here.
''' </summary>
Public Class VendorStatusCodeDesc
    Public Const Active As String = "Active"
    Public Const Closed As String = "Closed"
    Public Const Ineligible As String = "Ineligible"
    Public Const Pending As String = "Pending"
    Public Const PendingApplication As String = "Pending Application"
    Public Const Expire As String = "Expired"
    Public Const Disqualified As String = "Disqualified"
End Class

Public Class TerminationCodes
    Public Const ReauthorizationFailed As String = "RF"
End Class

Public Class VendorStatusChangeReasonCodes
    Public Const ApplicationReceived As String = "AR"
    Public Const AuthorizationUnsuccessful As String = "AU"
    Public Const InitialAuthorization As String = "IA"
    Public Const ReauthorizationUnsuccessful As String = "RU"
    Public Const Reauthorization As String = "R"
    Public Const ContactedByVendor As String = "CV"
    Public Const StoreClosed As String = "C"
End Class

Public Class ViolationSummaryOrigin
    Public Const OriginMonitoring As String = "Monitoring"
    Public Const OriginViolations As String = "Investigations"
    Public Const OriginFeedBack As String = "Feedback"
End Class
End Namespace
