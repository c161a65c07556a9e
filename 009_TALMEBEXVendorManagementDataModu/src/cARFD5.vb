' Holds one adjustment record as a serializable entity, with its fields exposed through
' overridable pass-through properties and a set of read-only Display properties that turn raw
' values into text for screens. The Display getters read the backing fields directly on each call,
' so they follow the current values with no caching. CheckIfSaveNeeded and RemoveUnchanged both
' read the inherited isNew and isChanged flags and always return opposite answers, so either one
' can split a list into rows to persist and rows to leave alone. CloneMe copies the stored fields
' into a fresh instance; the description and lookup text properties declared after it are not part
' of that copy.
Imports System
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

<Serializable()>
<HasSelfValidation()>
Public Class cARFD5
    Inherits cWICBusinessObject

#Region "Properties"
    Private _ID As Guid
    Private _ARF_ID As Guid
    Private _VendorAdj_ID As System.Nullable(Of Guid)
    Private _AdjustCd As String
    Private _AdjustAmt As Decimal
    ''' <summary>
    ''' Kept as a nullable Decimal rather than as text; DisplayCardNr is the only member here that
    ''' turns it into a grouped string, and it gives an empty string while no value is stored.
    ''' </summary>
    Private _CardNr As System.Nullable(Of Decimal)
    Private _OrigMessageTypeCd As String
    Private _OrigSysTraceAuditNr As System.Nullable(Of Int32)
    Private _OrigAcqInstID As String
    Private _AdjustMemo As String
    Private _InsertStfpID As Guid
    Private _InsertDt As DateTime
    Private _OrigDtTime As System.Nullable(Of DateTime)
    Private _MessageTypeCd As String
    Private _MRCCd As String
    ''' <summary>
    ''' Each of the two timestamps is kept in three separate fields: the offset value, an AsSaved
    ''' offset value and a plain DateTime. No code in this class derives one from another, so
    ''' whoever loads or edits one form must also set the others.
    ''' </summary>
    Private _TransmissionDtTime As System.Nullable(Of System.DateTimeOffset)
    Private _TransmissionDtTimeAsSaved As System.Nullable(Of System.DateTimeOffset)
    Private _TransmissionDtTimeDate As System.Nullable(Of DateTime)
    Private _LocalTxnDtTime As System.Nullable(Of DateTimeOffset)
    Private _LocalTxnDtTimeAsSaved As System.Nullable(Of DateTimeOffset)
    Private _LocalTxnDtTimeDate As System.Nullable(Of DateTime)
    Private _InitiatingUserID As String
    Private _WorkstationID As String
    Private _ARFName As String
#End Region

#Region "Accessors"
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    Public Overridable Property ARF_ID() As Guid
        Get
            Return _ARF_ID
        End Get
        Set(ByVal value As Guid)
            _ARF_ID = value
        End Set
    End Property

    Public Overridable Property VendorAdj_ID() As System.Nullable(Of Guid)
        Get
            Return _VendorAdj_ID
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            _VendorAdj_ID = value
        End Set
    End Property

    Public Overridable Property AdjustCd() As String
        Get
            Return _AdjustCd
        End Get
        Set(ByVal value As String)
            _AdjustCd = value
        End Set
    End Property

    Public Overridable Property AdjustAmt() As Decimal
        Get
            Return _AdjustAmt
        End Get
        Set(ByVal value As Decimal)
            _AdjustAmt = value
        End Set
    End Property

    Public Overridable Property CardNr() As System.Nullable(Of Decimal)
        Get
            Return _CardNr
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            _CardNr = value
        End Set
    End Property

    Public Overridable Property OrigMessageTypeCd() As String
        Get
            Return _OrigMessageTypeCd
        End Get
        Set(ByVal value As String)
            _OrigMessageTypeCd = value
        End Set
    End Property

    Public Overridable Property OrigSysTraceAuditNr() As System.Nullable(Of Int32)
        Get
            Return _OrigSysTraceAuditNr
        End Get
        Set(ByVal value As System.Nullable(Of Int32))
            _OrigSysTraceAuditNr = value
        End Set
    End Property

    Public Overridable Property OrigAcqInstID() As String
        Get
            Return _OrigAcqInstID
        End Get
        Set(ByVal value As String)
            _OrigAcqInstID = value
        End Set
    End Property

    Public Overridable Property AdjustMemo() As String
        Get
            Return _AdjustMemo
        End Get
        Set(ByVal value As String)
            _AdjustMemo = value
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

    Public Overridable Property OrigDtTime() As System.Nullable(Of DateTime)
        Get
            Return _OrigDtTime
        End Get
        Set(ByVal value As System.Nullable(Of DateTime))
            _OrigDtTime = value
        End Set
    End Property

    Public Overridable Property MessageTypeCd() As String
        Get
            Return _MessageTypeCd
        End Get
        Set(ByVal value As String)
            _MessageTypeCd = value
        End Set
    End Property

    Public Overridable Property MRCCd() As String
        Get
            Return _MRCCd
        End Get
        Set(ByVal value As String)
            _MRCCd = value
        End Set
    End Property

    Public Overridable Property TransmissionDtTime() As System.Nullable(Of System.DateTimeOffset)
        Get
            Return _TransmissionDtTime
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTimeOffset))
            _TransmissionDtTime = value
        End Set
    End Property

    Public Overridable Property TransmissionDtTimeAsSaved() As System.Nullable(Of System.DateTimeOffset)
        Get
            Return _TransmissionDtTimeAsSaved
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTimeOffset))
            _TransmissionDtTimeAsSaved = value
        End Set
    End Property

    Public Overridable Property TransmissionDtTimeDate() As System.Nullable(Of DateTime)
        Get
            Return _TransmissionDtTimeDate
        End Get
        Set(ByVal value As System.Nullable(Of DateTime))
            _TransmissionDtTimeDate = value
        End Set
    End Property

    Public Overridable Property LocalTxnDtTime() As System.Nullable(Of DateTimeOffset)
        Get
            Return _LocalTxnDtTime
        End Get
        Set(ByVal value As System.Nullable(Of DateTimeOffset))
            _LocalTxnDtTime = value
        End Set
    End Property

    Public Overridable Property LocalTxnDtTimeAsSaved() As System.Nullable(Of DateTimeOffset)
        Get
            Return _LocalTxnDtTimeAsSaved
        End Get
        Set(ByVal value As System.Nullable(Of DateTimeOffset))
            _LocalTxnDtTimeAsSaved = value
        End Set
    End Property

    Public Overridable Property LocalTxnDtTimeDate() As System.Nullable(Of DateTime)
        Get
            Return _LocalTxnDtTimeDate
        End Get
        Set(ByVal value As System.Nullable(Of DateTime))
            _LocalTxnDtTimeDate = value
        End Set
    End Property

    Public Overridable Property InitiatingUserID() As String
        Get
            Return _InitiatingUserID
        End Get
        Set(ByVal value As String)
            _InitiatingUserID = value
        End Set
    End Property

    Public Overridable Property WorkstationID() As String
        Get
            Return _WorkstationID
        End Get
        Set(ByVal value As String)
            _WorkstationID = value
        End Set
    End Property

    Public Overridable Property ARFName() As String
        Get
            Return _ARFName
        End Get
        Set(ByVal value As String)
            _ARFName = value
        End Set
    End Property


#End Region

#Region "Methods"

    ''' <summary>
    ''' True when the inherited flags report the object as new or changed; it is the exact negation
    ''' of RemoveUnchanged.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return (Me.isNew OrElse Me.isChanged)
    End Function

    ''' <summary>
    ''' True only for rows that are neither new nor changed, so dropping the rows it accepts leaves
    ''' exactly the ones CheckIfSaveNeeded reports as needing a save.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (Me.isNew OrElse Me.isChanged)
    End Function

    ''' <summary>
    ''' Builds the copy through the property setters from the backing fields. Description,
    ''' DisplayOrigAcqInstID and MRCCodeDescription are not copied and start as Nothing in the
    ''' clone, and nothing here sets the inherited new or changed state on it. Strings are shared,
    ''' but they are immutable, so a later edit to one object cannot show up in the other.
    ''' </summary>
    Public Overridable Function CloneMe() As cARFD5
        Return New cARFD5() With {.ID = _ID, _
            .ARF_ID = _ARF_ID, _
            .VendorAdj_ID = _VendorAdj_ID, _
            .AdjustCd = _AdjustCd, _
            .AdjustAmt = _AdjustAmt, _
            .CardNr = _CardNr, _
            .OrigMessageTypeCd = _OrigMessageTypeCd, _
            .OrigSysTraceAuditNr = _OrigSysTraceAuditNr, _
            .OrigAcqInstID = _OrigAcqInstID, _
            .AdjustMemo = _AdjustMemo, _
            .InsertStfpID = _InsertStfpID, _
            .InsertDt = _InsertDt, _
            .OrigDtTime = _OrigDtTime, _
            .MessageTypeCd = _MessageTypeCd, _
            .MRCCd = _MRCCd, _
            .TransmissionDtTime = _TransmissionDtTime, _
            .TransmissionDtTimeAsSaved = _TransmissionDtTimeAsSaved, _
            .TransmissionDtTimeDate = _TransmissionDtTimeDate, _
            .LocalTxnDtTime = _LocalTxnDtTime, _
            .LocalTxnDtTimeAsSaved = _LocalTxnDtTimeAsSaved, _
            .LocalTxnDtTimeDate = _LocalTxnDtTimeDate, _
            .InitiatingUserID = _InitiatingUserID, _
            .WorkstationID = _WorkstationID, _
            .ARFName = _ARFName}
    End Function

#End Region
    ''' <summary>
    ''' Set by callers only; no code in this class reads or fills it.
    ''' </summary>
    Private _description As String

    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(value As String)
            _description = value
        End Set
    End Property
    ''' <summary>
    ''' Uses a literal dollar sign with thousands grouping and two decimals, so 1234.5 renders as
    ''' $1,234.50 and zero as $0.00. The group and decimal separators still follow the current
    ''' culture.
    ''' </summary>
    Public ReadOnly Property DisplayAdjustAmt() As String
        Get
            Return _AdjustAmt.ToString("$#,##0.00")
        End Get
    End Property

    ''' <summary>
    ''' Keeps only the first 30 characters, so a 45-character memo shows characters 1 to 30 and a
    ''' memo of exactly 30 passes through whole. Nothing or an empty memo is returned as it is and
    ''' is not turned into an empty string.
    ''' </summary>
    Public ReadOnly Property DisplayAdjustMemo() As String
        Get
            Dim str As String = _AdjustMemo
            If (Not String.IsNullOrEmpty(str)) Then
                If (str.Length > 30) Then
                    str = str.Substring(0, 30)
                End If
            End If
            Return str
        End Get
    End Property
    ''' <summary>
    ''' Formats the value as sixteen digits split by a hyphen and pads with leading zeros, so
    ''' 1234567890123456 becomes 12345678-90123456 and 42 becomes 00000000-00000042. Any fraction is
    ''' rounded away because the pattern has no decimal point, and digits beyond sixteen widen the
    ''' first group. An absent card number gives an empty string.
    ''' </summary>
    Public ReadOnly Property DisplayCardNr() As String
        Get
            Dim str As String = String.Empty
            If _CardNr.HasValue Then
                Dim cardNrText As String = _CardNr.Value.ToString()
                str = _CardNr.Value.ToString("00000000-00000000")
            End If
            Return str
        End Get
    End Property
    ''' <summary>
    ''' The pattern prints every digit with no grouping and still shows a single 0 for zero, so 0
    ''' shows as 0 and 123456 as 123456. An absent number yields an empty string.
    ''' </summary>
    Public ReadOnly Property DisplayOrigSysTraceAuditNr() As String
        Get
            Dim str As String = String.Empty
            If _OrigSysTraceAuditNr.HasValue Then
                str = _OrigSysTraceAuditNr.Value.ToString("###0")
            End If
            Return str
        End Get
    End Property
    ''' <summary>
    ''' Uses a 12-hour clock with an AM/PM marker after the month/day/year part, so 14:05:09 shows
    ''' as 02:05:09 PM. The separators and the marker come from the current culture.
    ''' </summary>
    Public ReadOnly Property DisplayOrigDtTime() As String
        Get
            Dim str As String = String.Empty
            If _OrigDtTime.HasValue Then
                str = _OrigDtTime.Value.ToString("MM/dd/yyyy hh:mm:ss tt")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Holds text supplied from outside. Unlike the computed Display members, it is settable and is
    ''' not derived from OrigAcqInstID.
    ''' </summary>
    Private _displayOrigAcqInstID As String
    Public Property DisplayOrigAcqInstID() As String
        Get
            Return _displayOrigAcqInstID
        End Get
        Set(value As String)
            _displayOrigAcqInstID = value
        End Set
    End Property

    ''' <summary>
    ''' Lookup text stored for display; nothing in this class reads MRCCd to fill it.
    ''' </summary>
    Private _mrcCodeDescription As String
    Public Property MRCCodeDescription() As String
        Get
            Return _mrcCodeDescription
        End Get
        Set(value As String)
            _mrcCodeDescription = value
        End Set
    End Property
    ''' <summary>
    ''' Strips leading and trailing white space, so a padded code such as "AB  " shows as "AB".
    ''' Nothing or an empty code becomes an empty string.
    ''' </summary>
    Public ReadOnly Property DisplayAdjustCd() As String
        Get
            Dim str As String = String.Empty
            If Not String.IsNullOrEmpty(_AdjustCd) Then
                str = _AdjustCd.Trim()
            End If
            Return str
        End Get
    End Property
    ''' <summary>
    ''' Formats only the offset form, LocalTxnDtTime, with the same 12-hour pattern as
    ''' DisplayOrigDtTime. The offset itself is not printed, so the clock time shown is the one
    ''' stored with that offset.
    ''' </summary>
    Public ReadOnly Property DisplayTxnDtTm() As String
        Get
            Dim str As String = String.Empty
            If _LocalTxnDtTime.HasValue Then
                str = _LocalTxnDtTime.Value.ToString("MM/dd/yyyy hh:mm:ss tt")
            End If
            Return str
        End Get
    End Property
End Class
