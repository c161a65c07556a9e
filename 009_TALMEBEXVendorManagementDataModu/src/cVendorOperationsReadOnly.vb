' Holds one vendor operations record as a flat set of properties: business year, license and store
' codes, operating days with begin and end times per day, ACH payment details, institution links
' and insert/modify audit stamps. The class adds no rules between fields. It stores values,
' reports whether it needs saving from the inherited isNew and isChanged flags, and copies itself
' field by field through CloneMe. Nullable properties let a missing value be told apart from a
' default. The non-nullable Guid and Date fields read as Guid.Empty and Date.MinValue until
' assigned.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

<Serializable()> _
<HasSelfValidation()> _
Public Class cVendorOperationsReadOnly
    Inherits cWICBusinessObject

    ''' <summary>
    ''' Record key. No constructor here generates one, so it stays Guid.Empty until a value is
    ''' assigned.
    ''' </summary>
    Dim _ID As Guid
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As Guid)
            _ID = Value
        End Set
    End Property

    ''' <summary>
    ''' A plain Date, so an unset value reads as Date.MinValue rather than Nothing.
    ''' </summary>
    Dim _RecordedDt As Date
    Public Overridable Property RecordedDt() As Date
        Get
            Return _RecordedDt
        End Get
        Set(ByVal Value As Date)
            _RecordedDt = Value
        End Set
    End Property

    ''' <summary>
    ''' Links the record to its vendor; nothing in this class checks that it is set.
    ''' </summary>
    Dim _Vend_ID As Guid
    Public Overridable Property Vend_ID() As Guid
        Get
            Return _Vend_ID
        End Get
        Set(ByVal Value As Guid)
            _Vend_ID = Value
        End Set
    End Property

    ''' <summary>
    ''' Business-year start and end are independent nullable dates. Nothing here keeps start before
    ''' end or requires both to be present.
    ''' </summary>
    Dim _BusinessYearStartDt As Nullable(Of Date)
    Public Overridable Property BusinessYearStartDt() As Nullable(Of Date)
        Get
            Return _BusinessYearStartDt
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _BusinessYearStartDt = Value
        End Set
    End Property

    Dim _BusinessYearEndDt As Nullable(Of Date)
    Public Overridable Property BusinessYearEndDt() As Nullable(Of Date)
        Get
            Return _BusinessYearEndDt
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _BusinessYearEndDt = Value
        End Set
    End Property

    ''' <summary>
    ''' LicenseNr, StateAbbreviation, TipStoreTypeCd and FoodStampID are stored exactly as given,
    ''' with no format or length checks in this class.
    ''' </summary>
    Dim _LicenseNr As String
    Public Overridable Property LicenseNr() As String
        Get
            Return _LicenseNr
        End Get
        Set(ByVal Value As String)
            _LicenseNr = Value
        End Set
    End Property

    Dim _StateAbbreviation As String
    Public Overridable Property StateAbbreviation() As String
        Get
            Return _StateAbbreviation
        End Get
        Set(ByVal Value As String)
            _StateAbbreviation = Value
        End Set
    End Property

    Dim _TipStoreTypeCd As String
    Public Overridable Property TipStoreTypeCd() As String
        Get
            Return _TipStoreTypeCd
        End Get
        Set(ByVal Value As String)
            _TipStoreTypeCd = Value
        End Set
    End Property

    Dim _FoodStampID As String
    Public Overridable Property FoodStampID() As String
        Get
            Return _FoodStampID
        End Get
        Set(ByVal Value As String)
            _FoodStampID = Value
        End Set
    End Property

    ''' <summary>
    ''' Three-state flag: Nothing means not recorded, which is distinct from False.
    ''' </summary>
    Dim _PriceSurveyPrintIn As Nullable(Of Boolean)
    Public Overridable Property PriceSurveyPrintIn() As Nullable(Of Boolean)
        Get
            Return _PriceSurveyPrintIn
        End Get
        Set(ByVal Value As Nullable(Of Boolean))
            _PriceSurveyPrintIn = Value
        End Set
    End Property

    ''' <summary>
    ''' ScannersCd and ScansWICFoodsCd hold codes as strings; this class does not define or check
    ''' their allowed values.
    ''' </summary>
    Dim _ScannersCd As String
    Public Overridable Property ScannersCd() As String
        Get
            Return _ScannersCd
        End Get
        Set(ByVal Value As String)
            _ScannersCd = Value
        End Set
    End Property

    Dim _ScansWICFoodsCd As String
    Public Overridable Property ScansWICFoodsCd() As String
        Get
            Return _ScansWICFoodsCd
        End Get
        Set(ByVal Value As String)
            _ScansWICFoodsCd = Value
        End Set
    End Property

    ''' <summary>
    ''' Byte limits the lane count to 0 through 255, and Nothing means no count recorded. A larger
    ''' number fails when it is converted to Byte, before it reaches this field.
    ''' </summary>
    Dim _EBTLanesNr As Nullable(Of Byte)
    Public Overridable Property EBTLanesNr() As Nullable(Of Byte)
        Get
            Return _EBTLanesNr
        End Get
        Set(ByVal Value As Nullable(Of Byte))
            _EBTLanesNr = Value
        End Set
    End Property

    ''' <summary>
    ''' One Boolean per weekday says whether the vendor operates that day. Unlike the hours below,
    ''' these are never Nothing and default to False.
    ''' </summary>
    Dim _SundayIn As Boolean
    Public Overridable Property SundayIn() As Boolean
        Get
            Return _SundayIn
        End Get
        Set(ByVal Value As Boolean)
            _SundayIn = Value
        End Set
    End Property

    Dim _MondayIn As Boolean
    Public Overridable Property MondayIn() As Boolean
        Get
            Return _MondayIn
        End Get
        Set(ByVal Value As Boolean)
            _MondayIn = Value
        End Set
    End Property

    Dim _TuesdayIn As Boolean
    Public Overridable Property TuesdayIn() As Boolean
        Get
            Return _TuesdayIn
        End Get
        Set(ByVal Value As Boolean)
            _TuesdayIn = Value
        End Set
    End Property

    Dim _WednesdayIn As Boolean
    Public Overridable Property WednesdayIn() As Boolean
        Get
            Return _WednesdayIn
        End Get
        Set(ByVal Value As Boolean)
            _WednesdayIn = Value
        End Set
    End Property

    Dim _ThursdayIn As Boolean
    Public Overridable Property ThursdayIn() As Boolean
        Get
            Return _ThursdayIn
        End Get
        Set(ByVal Value As Boolean)
            _ThursdayIn = Value
        End Set
    End Property

    Dim _FridayIn As Boolean
    Public Overridable Property FridayIn() As Boolean
        Get
            Return _FridayIn
        End Get
        Set(ByVal Value As Boolean)
            _FridayIn = Value
        End Set
    End Property

    Dim _SaturdayIn As Boolean
    Public Overridable Property SaturdayIn() As Boolean
        Get
            Return _SaturdayIn
        End Get
        Set(ByVal Value As Boolean)
            _SaturdayIn = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored apart from the per-day flags and hours; setting it neither clears nor derives any
    ''' begin or end time.
    ''' </summary>
    Dim _AllDayIn As Boolean
    Public Overridable Property AllDayIn() As Boolean
        Get
            Return _AllDayIn
        End Get
        Set(ByVal Value As Boolean)
            _AllDayIn = Value
        End Set
    End Property

    ''' <summary>
    ''' Each day has a nullable begin and end time stored as a full Date. The class does not tie
    ''' them to the day flags or check that end follows begin, so code that displays hours must
    ''' combine the flag and both times itself.
    ''' </summary>
    Dim _SundayBeginTime As Nullable(Of Date)
    Public Overridable Property SundayBeginTime() As Nullable(Of Date)
        Get
            Return _SundayBeginTime
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _SundayBeginTime = Value
        End Set
    End Property

    Dim _SundayEndTime As Nullable(Of Date)
    Public Overridable Property SundayEndTime() As Nullable(Of Date)
        Get
            Return _SundayEndTime
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _SundayEndTime = Value
        End Set
    End Property

    Dim _MondayBeginTime As Nullable(Of Date)
    Public Overridable Property MondayBeginTime() As Nullable(Of Date)
        Get
            Return _MondayBeginTime
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _MondayBeginTime = Value
        End Set
    End Property

    Dim _MondayEndTime As Nullable(Of Date)
    Public Overridable Property MondayEndTime() As Nullable(Of Date)
        Get
            Return _MondayEndTime
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _MondayEndTime = Value
        End Set
    End Property

    Dim _TuesdayBeginTime As Nullable(Of Date)
    Public Overridable Property TuesdayBeginTime() As Nullable(Of Date)
        Get
            Return _TuesdayBeginTime
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _TuesdayBeginTime = Value
        End Set
    End Property

    Dim _TuesdayEndTime As Nullable(Of Date)
    Public Overridable Property TuesdayEndTime() As Nullable(Of Date)
        Get
            Return _TuesdayEndTime
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _TuesdayEndTime = Value
        End Set
    End Property

    Dim _WednesdayBeginTime As Nullable(Of Date)
    Public Overridable Property WednesdayBeginTime() As Nullable(Of Date)
        Get
            Return _WednesdayBeginTime
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _WednesdayBeginTime = Value
        End Set
    End Property

    Dim _WednesdayEndTime As Nullable(Of Date)
    Public Overridable Property WednesdayEndTime() As Nullable(Of Date)
        Get
            Return _WednesdayEndTime
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _WednesdayEndTime = Value
        End Set
    End Property

    Dim _ThursdayBeginTime As Nullable(Of Date)
    Public Overridable Property ThursdayBeginTime() As Nullable(Of Date)
        Get
            Return _ThursdayBeginTime
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _ThursdayBeginTime = Value
        End Set
    End Property

    Dim _ThursdayEndTime As Nullable(Of Date)
    Public Overridable Property ThursdayEndTime() As Nullable(Of Date)
        Get
            Return _ThursdayEndTime
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _ThursdayEndTime = Value
        End Set
    End Property

    Dim _FridayBeginTime As Nullable(Of Date)
    Public Overridable Property FridayBeginTime() As Nullable(Of Date)
        Get
            Return _FridayBeginTime
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _FridayBeginTime = Value
        End Set
    End Property

    Dim _FridayEndTime As Nullable(Of Date)
    Public Overridable Property FridayEndTime() As Nullable(Of Date)
        Get
            Return _FridayEndTime
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _FridayEndTime = Value
        End Set
    End Property

    Dim _SaturdayBeginTime As Nullable(Of Date)
    Public Overridable Property SaturdayBeginTime() As Nullable(Of Date)
        Get
            Return _SaturdayBeginTime
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _SaturdayBeginTime = Value
        End Set
    End Property

    Dim _SaturdayEndTime As Nullable(Of Date)
    Public Overridable Property SaturdayEndTime() As Nullable(Of Date)
        Get
            Return _SaturdayEndTime
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _SaturdayEndTime = Value
        End Set
    End Property

    ''' <summary>
    ''' ACHIn and the four ACH fields below are stored independently, so the bank fields can hold
    ''' values while ACHIn is False.
    ''' </summary>
    Dim _ACHIn As Boolean
    Public Overridable Property ACHIn() As Boolean
        Get
            Return _ACHIn
        End Get
        Set(ByVal Value As Boolean)
            _ACHIn = Value
        End Set
    End Property

    Dim _ACHDataCd As String
    Public Overridable Property ACHDataCd() As String
        Get
            Return _ACHDataCd
        End Get
        Set(ByVal Value As String)
            _ACHDataCd = Value
        End Set
    End Property

    Dim _ACHBankName As String
    Public Overridable Property ACHBankName() As String
        Get
            Return _ACHBankName
        End Get
        Set(ByVal Value As String)
            _ACHBankName = Value
        End Set
    End Property

    ''' <summary>
    ''' Routing and account numbers are strings, which keeps leading zeros that a numeric type would
    ''' drop.
    ''' </summary>
    Dim _ACHRoutingNumber As String
    Public Overridable Property ACHRoutingNumber() As String
        Get
            Return _ACHRoutingNumber
        End Get
        Set(ByVal Value As String)
            _ACHRoutingNumber = Value
        End Set
    End Property

    Dim _ACHAccountNumber As String
    Public Overridable Property ACHAccountNumber() As String
        Get
            Return _ACHAccountNumber
        End Get
        Set(ByVal Value As String)
            _ACHAccountNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Audit stamps record the staff ID and time of insert and of last modify. They are plain
    ''' values here and are not updated when other properties change.
    ''' </summary>
    Dim _InsertStfpID As Guid
    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal Value As Guid)
            _InsertStfpID = Value
        End Set
    End Property

    Dim _InsertDt As Date
    Public Overridable Property InsertDt() As Date
        Get
            Return _InsertDt
        End Get
        Set(ByVal Value As Date)
            _InsertDt = Value
        End Set
    End Property

    Dim _ModifyStfpID As Guid
    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal Value As Guid)
            _ModifyStfpID = Value
        End Set
    End Property

    Dim _ModifyDt As Date
    Public Overridable Property ModifyDt() As Date
        Get
            Return _ModifyDt
        End Get
        Set(ByVal Value As Date)
            _ModifyDt = Value
        End Set
    End Property

    ''' <summary>
    ''' Optional links to the forwarding and acquiring institutions; Nothing means none is recorded.
    ''' </summary>
    Dim _ForwardInstitutionID As Nullable(Of Guid)
    Public Overridable Property ForwardInstitutionID() As Nullable(Of Guid)
        Get
            Return _ForwardInstitutionID
        End Get
        Set(ByVal Value As Nullable(Of Guid))
            _ForwardInstitutionID = Value
        End Set
    End Property

    Dim _AcquiringInstitutionID As Nullable(Of Guid)
    Public Overridable Property AcquiringInstitutionID() As Nullable(Of Guid)
        Get
            Return _AcquiringInstitutionID
        End Get
        Set(ByVal Value As Nullable(Of Guid))
            _AcquiringInstitutionID = Value
        End Set
    End Property

    ''' <summary>
    ''' True when the record is new or has changed, using the flags inherited from
    ''' cWICBusinessObject. It is always the negation of RemoveUnchanged.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return isNew OrElse isChanged
    End Function

    ''' <summary>
    ''' True for an existing record that is untouched. This is the test a containing collection uses
    ''' to drop items, as cVendorDatasetEntity does for its vendors.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (isNew OrElse isChanged)
    End Function

    ''' <summary>
    ''' Copies each of the 46 fields declared in this class into a new instance through its
    ''' properties. Nullables, Guids and Dates are value types and strings are immutable, so the
    ''' copy shares no mutable field with the source. Base-class state on the copy is whatever a new
    ''' instance starts with. A field added to the class must be added here too, or the copy will
    ''' carry its default.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorOperationsReadOnly

        Dim c As New cVendorOperationsReadOnly
        c.ID = _ID
        c.RecordedDt = _RecordedDt
        c.Vend_ID = _Vend_ID
        c.BusinessYearStartDt = _BusinessYearStartDt
        c.BusinessYearEndDt = _BusinessYearEndDt
        c.LicenseNr = _LicenseNr
        c.StateAbbreviation = _StateAbbreviation
        c.TipStoreTypeCd = _TipStoreTypeCd
        c.FoodStampID = _FoodStampID
        c.PriceSurveyPrintIn = _PriceSurveyPrintIn
        c.ScannersCd = _ScannersCd
        c.ScansWICFoodsCd = _ScansWICFoodsCd
        c.EBTLanesNr = _EBTLanesNr
        c.SundayIn = _SundayIn
        c.MondayIn = _MondayIn
        c.TuesdayIn = _TuesdayIn
        c.WednesdayIn = _WednesdayIn
        c.ThursdayIn = _ThursdayIn
        c.FridayIn = _FridayIn
        c.SaturdayIn = _SaturdayIn
        c.AllDayIn = _AllDayIn
        c.SundayBeginTime = _SundayBeginTime
        c.SundayEndTime = _SundayEndTime
        c.MondayBeginTime = _MondayBeginTime
        c.MondayEndTime = _MondayEndTime
        c.TuesdayBeginTime = _TuesdayBeginTime
        c.TuesdayEndTime = _TuesdayEndTime
        c.WednesdayBeginTime = _WednesdayBeginTime
        c.WednesdayEndTime = _WednesdayEndTime
        c.ThursdayBeginTime = _ThursdayBeginTime
        c.ThursdayEndTime = _ThursdayEndTime
        c.FridayBeginTime = _FridayBeginTime
        c.FridayEndTime = _FridayEndTime
        c.SaturdayBeginTime = _SaturdayBeginTime
        c.SaturdayEndTime = _SaturdayEndTime
        c.ACHIn = _ACHIn
        c.ACHDataCd = _ACHDataCd
        c.ACHBankName = _ACHBankName
        c.ACHRoutingNumber = _ACHRoutingNumber
        c.ACHAccountNumber = _ACHAccountNumber
        c.InsertStfpID = _InsertStfpID
        c.InsertDt = _InsertDt
        c.ModifyStfpID = _ModifyStfpID
        c.ModifyDt = _ModifyDt
        c.ForwardInstitutionID = _ForwardInstitutionID
        c.AcquiringInstitutionID = _AcquiringInstitutionID
        Return c

    End Function
End Class
