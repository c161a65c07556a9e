' Holds one vendor adjustment record along with two child lists of cARFD5Adjustment items: live
' items and items marked for deletion. CheckIfSaveNeeded, RemoveUnchanged and CloneMe all walk the
' live list and call the same-named method on each child, so a save, prune or copy covers the
' whole tree. Constructors fill defaults for a new record, either blank or seeded from a cARFD4.
' The Type, AdjustmentType and AdjAmount properties translate between nullable UI values and the
' stored codes and amount. Validate then reads those stored values, and the online EBT flag set by
' a constructor or SetDeliveryMethods decides which of its checks run.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.Infrastructure.Interface

<Serializable()> _
<HasSelfValidation()> _
Public Class cVendorAdjustment
    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _Vend_ID As Guid
    Private _RecordedDt As DateTime
    Private _Description As String
    Private _ApprovedIn As Boolean
    Private _ApprovedStfpID As Nullable(Of Guid)
    Private _SentFileNm As String
    Private _SentDt As Nullable(Of DateTime)
    Private _MessageTypeCd As String
    Private _AdjustCd As String
    Private _AdjustAmt As Decimal
    Private _MRCCd As String
    Private _CardNr As Nullable(Of Decimal)
    Private _Memo As String
    Private _OrigMRCCd As String
    Private _OrigSysTraceAuditNr As Nullable(Of Integer)
    Private _OrigDtTime As Nullable(Of DateTime)
    Private _OrigAcqInstId As String
    Private _TraceNr As Integer
    Private _Comment As String
    Private _ManualCloseDt As Nullable(Of DateTime)
    Private _InsertStfpID As Guid
    Private _InsertDt As DateTime
    Private _ModifyStfpID As Guid
    Private _ModifyDt As DateTime
    Private _PaymentEffectiveDt As Nullable(Of DateTime)
    ''' <summary>
    ''' Live child items, created empty so callers can add to it at once; the save, prune and clone
    ''' methods each loop over it.
    ''' </summary>
    Private _cARFD5AdjustmentList As New ClientList(Of cARFD5Adjustment)
    ''' <summary>
    ''' Children removed from the live list but still waiting for deletion; CheckIfSaveNeeded treats
    ''' any entry here as a pending save.
    ''' </summary>
    Private _cARFD5AdjustmentDeletedList As New ClientList(Of cARFD5Adjustment)
    ''' <summary>
    ''' The fields from here down back the UI-facing properties and delivery flags; CloneMe copies
    ''' none of them.
    ''' </summary>
    Private _approvedStaffPerson As String
    Private _type As Nullable(Of Boolean)
    Private _adjType As Nullable(Of Boolean)
    Private _adjAmount As Nullable(Of Decimal)
    Private _time As Nullable(Of DateTime)
    Private _origDate As Nullable(Of DateTime)
    Private _calculatedAmount As Nullable(Of Decimal)
    Private _isEBTState As Boolean
    ''' <summary>
    ''' Tri-state: Nothing skips both the online-only and the not-online-only checks in Validate,
    ''' since each test needs HasValue first.
    ''' </summary>
    Private _isOnlineEBT As Nullable(Of Boolean)

    Public Overridable Property ID As Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As Guid)
            _ID = Value
        End Set
    End Property

    Public Overridable Property Vend_ID As Guid
        Get
            Return _Vend_ID
        End Get
        Set(ByVal Value As Guid)
            _Vend_ID = Value
        End Set
    End Property

    Public Overridable Property RecordedDt As DateTime
        Get
            Return _RecordedDt
        End Get
        Set(ByVal Value As DateTime)
            _RecordedDt = Value
        End Set
    End Property

    Public Overridable Property Description As String
        Get
            Return _Description
        End Get
        Set(ByVal Value As String)
            _Description = Value
        End Set
    End Property

    Public Overridable Property ApprovedIn As Boolean
        Get
            Return _ApprovedIn
        End Get
        Set(ByVal Value As Boolean)
            _ApprovedIn = Value
        End Set
    End Property

    Public Overridable Property ApprovedStfpID As Nullable(Of Guid)
        Get
            Return _ApprovedStfpID
        End Get
        Set(ByVal Value As Nullable(Of Guid))
            _ApprovedStfpID = Value
        End Set
    End Property

    Public Overridable Property SentFileNm As String
        Get
            Return _SentFileNm
        End Get
        Set(ByVal Value As String)
            _SentFileNm = Value
        End Set
    End Property

    Public Overridable Property SentDt As Nullable(Of DateTime)
        Get
            Return _SentDt
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            _SentDt = Value
        End Set
    End Property

    Public Overridable Property MessageTypeCd As String
        Get
            Return _MessageTypeCd
        End Get
        Set(ByVal Value As String)
            _MessageTypeCd = Value
        End Set
    End Property

    Public Overridable Property AdjustCd As String
        Get
            Return _AdjustCd
        End Get
        Set(ByVal Value As String)
            _AdjustCd = Value
        End Set
    End Property

    Public Overridable Property AdjustAmt As Decimal
        Get
            Return _AdjustAmt
        End Get
        Set(ByVal Value As Decimal)
            _AdjustAmt = Value
        End Set
    End Property

    Public Overridable Property MRCCd As String
        Get
            Return _MRCCd
        End Get
        Set(ByVal Value As String)
            _MRCCd = Value
        End Set
    End Property

    Public Overridable Property CardNr As Nullable(Of Decimal)
        Get
            Return _CardNr
        End Get
        Set(ByVal Value As Nullable(Of Decimal))
            _CardNr = Value
        End Set
    End Property

    Public Overridable Property Memo As String
        Get
            Return _Memo
        End Get
        Set(ByVal Value As String)
            _Memo = Value
        End Set
    End Property

    Public Overridable Property OrigMRCCd As String
        Get
            Return _OrigMRCCd
        End Get
        Set(ByVal Value As String)
            _OrigMRCCd = Value
        End Set
    End Property

    Public Overridable Property OrigSysTraceAuditNr As Nullable(Of Integer)
        Get
            Return _OrigSysTraceAuditNr
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            _OrigSysTraceAuditNr = Value
        End Set
    End Property

    Public Overridable Property OrigDtTime As Nullable(Of DateTime)
        Get
            Return _OrigDtTime
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            _OrigDtTime = Value
        End Set
    End Property

    Public Overridable Property OrigAcqInstId As String
        Get
            Return _OrigAcqInstId
        End Get
        Set(ByVal Value As String)
            _OrigAcqInstId = Value
        End Set
    End Property

    Public Overridable Property TraceNr As Integer
        Get
            Return _TraceNr
        End Get
        Set(ByVal Value As Integer)
            _TraceNr = Value
        End Set
    End Property

    Public Overridable Property [Comment] As String
        Get
            Return _Comment
        End Get
        Set(ByVal Value As String)
            _Comment = Value
        End Set
    End Property

    Public Overridable Property ManualCloseDt As Nullable(Of DateTime)
        Get
            Return _ManualCloseDt
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            _ManualCloseDt = Value
        End Set
    End Property

    Public Overridable Property InsertStfpID As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal Value As Guid)
            _InsertStfpID = Value
        End Set
    End Property

    Public Overridable Property InsertDt As DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal Value As DateTime)
            _InsertDt = Value
        End Set
    End Property

    Public Overridable Property ModifyStfpID As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal Value As Guid)
            _ModifyStfpID = Value
        End Set
    End Property

    Public Overridable Property ModifyDt As DateTime
        Get
            Return _ModifyDt
        End Get
        Set(ByVal Value As DateTime)
            _ModifyDt = Value
        End Set
    End Property

    Public Overridable Property PaymentEffectiveDt As Nullable(Of DateTime)
        Get
            Return _PaymentEffectiveDt
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            _PaymentEffectiveDt = Value
        End Set
    End Property

    Public Overridable Property cARFD5AdjustmentList As ClientList(Of cARFD5Adjustment)
        Get
            Return _cARFD5AdjustmentList
        End Get
        Set(ByVal Value As ClientList(Of cARFD5Adjustment))
            _cARFD5AdjustmentList = Value
        End Set
    End Property

    Public Overridable Property cARFD5AdjustmentDeletedList As ClientList(Of cARFD5Adjustment)
        Get
            Return _cARFD5AdjustmentDeletedList
        End Get
        Set(ByVal Value As ClientList(Of cARFD5Adjustment))
            _cARFD5AdjustmentDeletedList = Value
        End Set
    End Property

    ''' <summary>
    ''' Short-circuits: if the base isNew or isChanged flag is set, the children are not asked.
    ''' Otherwise it stops at the first child that reports a save. A non-empty deleted list forces
    ''' True either way. Example: an unchanged parent with two unchanged children and one deleted
    ''' entry returns True.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Dim needSave As Boolean = isNew OrElse isChanged
        If Not needSave Then
            For Each D5 As cARFD5Adjustment In _cARFD5AdjustmentList
                needSave = D5.CheckIfSaveNeeded()
                If needSave Then Exit For
            Next
        End If
        needSave = needSave OrElse _cARFD5AdjustmentDeletedList.Count > 0
        Return needSave
    End Function

    ''' <summary>
    ''' Returns True only when this object and every child can be dropped. That means neither base
    ''' flag is set, every live child reports True from its own RemoveUnchanged, and every deleted
    ''' entry is new. Kept children and kept deleted entries reset the result to False.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        Dim CannotRemove As Boolean = Not (isNew OrElse isChanged)

        Dim i As Integer = 0
        ' The count is read again on each pass because items are removed during the loop.
        Do While (i <= _cARFD5AdjustmentList.Count - 1)
            ' The index moves forward only when an item is kept. Example: with three children
            ' where the first is removed, the count becomes two and index 0 now points at the
            ' former second child.
            If _cARFD5AdjustmentList(i).RemoveUnchanged() Then
                Dim j As cARFD5Adjustment = _cARFD5AdjustmentList(i)
                _cARFD5AdjustmentList.RemoveAt(i)
                ' The child is disposed after it is taken out of the list, so the list never holds
                ' a disposed item.
                j.Dispose()
            Else
                i = (i + 1)
                CannotRemove = False
            End If
        Loop
        i = 0
        Do While (i <= _cARFD5AdjustmentDeletedList.Count - 1)
            ' Only new entries are dropped from the deleted list; entries that are not new stay
            ' queued and keep the parent from being removable.
            If _cARFD5AdjustmentDeletedList(i).isNew Then
                Dim j As cARFD5Adjustment = _cARFD5AdjustmentDeletedList(i)
                _cARFD5AdjustmentDeletedList.RemoveAt(i)
                j.Dispose()
            Else
                i = (i + 1)
                CannotRemove = False
            End If
        Loop
        Return CannotRemove
    End Function

    ''' <summary>
    ''' Copies every backing field of the persisted properties, including ID, so the copy has the
    ''' same identity. Live children are copied through their own CloneMe. The deleted list, the UI
    ''' fields and the delivery flags are not copied, so the copy starts with no online EBT flag
    ''' until SetDeliveryMethods is called.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorAdjustment
        Dim dup As New cVendorAdjustment
        With Me
            dup.ID = _ID
            dup.Vend_ID = _Vend_ID
            dup.RecordedDt = _RecordedDt
            dup.Description = _Description
            dup.ApprovedIn = _ApprovedIn
            dup.ApprovedStfpID = _ApprovedStfpID
            dup.SentFileNm = _SentFileNm
            dup.SentDt = _SentDt
            dup.MessageTypeCd = _MessageTypeCd
            dup.AdjustCd = _AdjustCd
            dup.AdjustAmt = _AdjustAmt
            dup.MRCCd = _MRCCd
            dup.CardNr = _CardNr
            dup.Memo = _Memo
            dup.OrigMRCCd = _OrigMRCCd
            dup.OrigSysTraceAuditNr = _OrigSysTraceAuditNr
            dup.OrigDtTime = _OrigDtTime
            dup.OrigAcqInstId = _OrigAcqInstId
            dup.TraceNr = _TraceNr
            dup.Comment = _Comment
            dup.ManualCloseDt = _ManualCloseDt
            dup.InsertStfpID = _InsertStfpID
            dup.InsertDt = _InsertDt
            dup.ModifyStfpID = _ModifyStfpID
            dup.ModifyDt = _ModifyDt
            dup.PaymentEffectiveDt = _PaymentEffectiveDt
            '------------------------------------------------------------------------
            ' Duplicate ARFD5Adjustment
            '------------------------------------------------------------------------
            For Each ARFD5 As cARFD5Adjustment In _cARFD5AdjustmentList
                dup.cARFD5AdjustmentList.Add(ARFD5.CloneMe())
            Next
        End With
        Return dup
    End Function

    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new vendor adjustment object.  This will have the default items initialized
    ''' to be displayed to the user.
    ''' </summary>
    ''' <param name="isNew">Must be true to create a new one otherwise a default object is returned</param>
    ''' <param name="CurrentVendorId">The vendor adjustment needs this so the FK maps correctly.</param>
    Sub New(ByVal isNew As Boolean, ByVal CurrentVendorId As Guid)
        ' Passes False and Nothing for the delivery flags. With the online flag left as Nothing,
        ' no Payment Effective Date default is set and Validate skips every online-dependent
        ' check.
        Me.New(isNew, CurrentVendorId, False, Nothing)
    End Sub

    ''' <summary>
    ''' Creates a new vendor adjustment object.  This will have the default items initialized
    ''' to be displayed to the user.
    ''' </summary>
    ''' <param name="isNew">Must be true to create a new one otherwise a default object is returned</param>
    Sub New(ByVal isNew As Boolean, ByVal CurrentVendorId As Guid, ByVal isEBTState As Boolean, ByVal isOnlineEBT As Nullable(Of Boolean))
        MyBase.New()
        _isEBTState = isEBTState
        _isOnlineEBT = isOnlineEBT

        ' When isNew is False, only the delivery flags are stored and every other field keeps its
        ' type default.
        If (isNew) Then
            _ID = Guid.NewGuid()
            _Vend_ID = CurrentVendorId
            ' RecordedDt and InsertDt use UTC, but _time below takes local time.
            _RecordedDt = Date.UtcNow
            _Description = String.Empty
            _MessageTypeCd = String.Empty
            _time = DateTime.Now
            ' Don't set OrigDate as it needs to be for transactions, maybe
            ' Don't set ApprovedStaffPerson as it has to be from existing staff
            _InsertDt = Date.UtcNow
            ' This replaces the empty string set a few lines above, so a new record starts as the
            ' "SUM" type, and the Type getter reads it as True after trimming.
            _MessageTypeCd = "SUM"
            _AdjustCd = AssignCode("C")
            If (isOnlineEBT.HasValue AndAlso isOnlineEBT.Value = True) Then
                ' The default sits exactly on the earliest date Validate accepts for an unsent
                ' online record on the day it is created. Example: created on the 10th, the date
                ' is the 12th; if it is validated on the 11th, the 12th is still earlier than the
                ' 13th and fails.
                _PaymentEffectiveDt = DateTime.Now.AddDays(2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Seeds a transaction-type adjustment from a D4 record, copying its card number, institution,
    ''' MRC code, trace number and local time into the Orig* fields. D4 is read only when isNew is
    ''' True, so it must not be Nothing in that case. The delivery flags are not set here.
    ''' </summary>
    Sub New(ByVal isNew As Boolean, ByVal CurrentVendorId As Guid, ByVal D4 As cARFD4)
        MyBase.New()

        If (isNew) Then
            ' The same caption goes into Description, Memo and, briefly, MessageTypeCd;
            ' Description being filled means the Description check in Validate passes.
            Dim strD5Caption As String = "Created from " + D4.ARFFileName + " D4 Seq Nr " + D4.DisplayRecSeqNr
            _ID = Guid.NewGuid()
            _Vend_ID = CurrentVendorId
            _RecordedDt = Date.UtcNow
            _MessageTypeCd = strD5Caption
            _Description = strD5Caption
            _Memo = strD5Caption
            _CardNr = D4.CardNr
            _OrigAcqInstId = D4.Institution
            _OrigMRCCd = D4.MRCCd
            _OrigSysTraceAuditNr = D4.TraceNr
            _OrigDtTime = D4.LocalTxnDtTime.DateTime
            _InsertDt = Date.UtcNow
            ' The final type code is "TXN" and the adjustment code is "C", so the Type getter
            ' reads False and the AdjustmentType getter reads True.
            _MessageTypeCd = "TXN"
            _AdjustCd = "C"
        End If
    End Sub

    ''' <summary>
    ''' Lets a record built by the parameterless or D4 constructor get the delivery flags that
    ''' Validate depends on.
    ''' </summary>
    Public Sub SetDeliveryMethods(ByVal isEBTState As Boolean, ByVal isOnlineEBT As Boolean?)
        _isEBTState = isEBTState
        _isOnlineEBT = isOnlineEBT
    End Sub

    ''' <summary>
    ''' Backs the Date check in Validate; it is separate from OrigDtTime, which the D4 constructor
    ''' fills.
    ''' </summary>
    Public Property OrigDate As Nullable(Of DateTime)
        Get
            Return _origDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _origDate = value
        End Set
    End Property

    Public Property Time As Nullable(Of DateTime)
        Get
            Return _time
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _time = value
        End Set
    End Property

    Public Property ApprovedStaffPerson As String
        Get
            Return _approvedStaffPerson
        End Get
        Set(ByVal value As String)
            _approvedStaffPerson = value
        End Set
    End Property

    ''' <summary>
    ''' The getter prefers the stored amount when it is positive, and otherwise returns the last
    ''' value set through this property. Example: a stored 25.00 returns 25.00; a stored 0 with
    ''' nothing set returns Nothing, which Validate reports as a missing Amount.
    ''' </summary>
    Public Property AdjAmount As Nullable(Of Decimal)
        Get
            Dim amt As Nullable(Of Decimal) = _adjAmount
            If (_AdjustAmt > 0) Then
                amt = _AdjustAmt
            End If
            Return amt
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _adjAmount = value
            If (_adjAmount.HasValue) Then
                _AdjustAmt = _adjAmount.Value
            Else
                _AdjustAmt = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter recomputes from the stored code on every read: True only for "SUM" after
    ''' trimming, False for any other non-empty code such as "TXN". The cached value is returned
    ''' only when the code is empty.
    ''' </summary>
    Public Property Type As Nullable(Of Boolean)
        Get
            If (Not String.IsNullOrEmpty(_MessageTypeCd)) Then
                _type = _MessageTypeCd.Trim = "SUM"
            End If
            Return _type
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            _type = value
            _MessageTypeCd = String.Empty
            If (value.HasValue) Then
                If (value.Value) Then
                    ' Codes written here are padded to four characters ("SUM "); the getter and
                    ' the TXN check in Validate both trim, so padded and unpadded codes read the
                    ' same.
                    _MessageTypeCd = "SUM".PadRight(4)
                Else
                    _MessageTypeCd = "TXN".PadRight(4)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compares the trimmed code to "c" without regard to case, so " C " reads True and "D" reads
    ''' False. The setter writes four-character codes "C   " or "D   ", and Nothing leaves the code
    ''' empty, which Validate reports.
    ''' </summary>
    Public Property AdjustmentType As Nullable(Of Boolean)
        Get
            If (Not String.IsNullOrEmpty(_AdjustCd)) Then
                _adjType = _AdjustCd.Trim.ToLower = "c"
            End If
            Return _adjType
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            _adjType = value
            _AdjustCd = String.Empty
            If (value.HasValue) Then
                If (value.Value) Then
                    _AdjustCd = "C   "
                Else
                    _AdjustCd = "D   "
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' A SentDt equal to Date.MinValue counts as not sent, the same as Nothing.
    ''' </summary>
    Public ReadOnly Property HasSentDt As Boolean
        Get
            If (Me.SentDt.HasValue) Then
                Return (Me.SentDt.Value > Date.MinValue)
            Else : Return False
            End If
        End Get
    End Property

    Public Property CalculatedAmount As Nullable(Of Decimal)
        Get
            Return _calculatedAmount
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _calculatedAmount = value
        End Set
    End Property

    ''' <summary>
    ''' Returns an empty string when there is no amount. Otherwise it formats with a dollar sign,
    ''' thousands separators and two decimals, so 1234.5 with code "C" gives "$1,234.50 CR". Any
    ''' other code gets "DB" appended with no space.
    ''' </summary>
    Public ReadOnly Property VendorARFAdjAmt As String
        Get
            Dim strRet As String = String.Empty
            If Me.AdjAmount.HasValue Then
            If (_AdjustCd.Trim().ToUpper() = "C") Then
                strRet = Me.AdjAmount.Value.ToString("$#,##0.#0") + " CR"
            Else
                strRet = Me.AdjAmount.Value.ToString("$#,##0.#0") + "DB"
            End If
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Called by the validation library because of the HasSelfValidation and SelfValidation
    ''' attributes. Every failed check adds its own result and nothing stops early, so one call can
    ''' report several fields; the field list and the code number go into each WICValidationResult.
    ''' </summary>
    <SelfValidation()> _
    Public Sub Validate(ByVal results As ValidationResults)
        ' A Description made only of spaces fails the same way as an empty one.
        If String.IsNullOrEmpty(_Description) OrElse String.IsNullOrEmpty(_Description.Trim()) Then
            Dim fields As New List(Of String)
            fields.Add("Description")
            results.AddResult(New WICValidationResult(fields, "9001", Me, "Description", Nothing, Nothing))
        End If
        ' The Type code is required only when the record is known not to be online EBT.
        If (_isOnlineEBT.HasValue AndAlso _isOnlineEBT.Value = False) Then
            If String.IsNullOrEmpty(_MessageTypeCd) Then
                Dim fields As New List(Of String)
                fields.Add("Type")
                results.AddResult(New WICValidationResult(fields, "9001", Me, "Type", Nothing, Nothing))
            End If
        End If
        If String.IsNullOrEmpty(_AdjustCd) Then
            Dim fields As New List(Of String)
            fields.Add("Adjustment Type")
            results.AddResult(New WICValidationResult(fields, "9001", Me, "Adjustment Type", Nothing, Nothing))
        End If
        ' Goes through AdjAmount, so a stored amount of 0 still passes if 0 was set through that
        ' property.
        If Not Me.AdjAmount.HasValue Then
            Dim fields As New List(Of String)
            fields.Add("Amount")
            results.AddResult(New WICValidationResult(fields, "9001", Me, "Amount", Nothing, Nothing))
        End If
        ' For online EBT records a Payment Effective Date is required. A date equal to
        ' DateTime.MinValue counts as missing.
        If (_isOnlineEBT.HasValue AndAlso _isOnlineEBT.Value = True) Then
            If (_PaymentEffectiveDt.HasValue = False OrElse _PaymentEffectiveDt.Value.Equals(DateTime.MinValue)) Then
                Dim fields As New List(Of String)
                fields.Add("Payment Effective Date")
                results.AddResult(New WICValidationResult(fields, "9001", Me, "Payment Effective Date", Nothing, Nothing))
            Else
                ' The two-day rule applies only to records not yet sent. Example: validated on the
                ' 10th, a date of the 11th adds code 9044 with "2" in its field list, while the
                ' 12th passes; only the date parts are compared.
                If (_SentDt.HasValue) = False Then
                    If (_PaymentEffectiveDt.Value.Date < DateTime.Now.Date.AddDays(2)) Then
                        Dim fields As New List(Of String)
                        fields.Add("Payment Effective Date")
                        fields.Add("2")
                        results.AddResult(New WICValidationResult(fields, "9044", Me, "Payment Effective Date", Nothing, Nothing))
                    End If
                End If
            End If
            ' The Memo field is reported to the user under the label "Payor".
            If String.IsNullOrEmpty(_Memo) Then
                Dim fields As New List(Of String)
                fields.Add("Payor")
                results.AddResult(New WICValidationResult(fields, "9001", Me, "Payor", Nothing, Nothing))
            End If
        End If
        ' Trimming makes both "TXN" and the padded "TXN " match.
        If (Not String.IsNullOrEmpty(_MessageTypeCd) AndAlso _MessageTypeCd.Trim = "TXN") Then
            If (String.IsNullOrEmpty(_MRCCd)) Then
                Dim fields As New List(Of String)
                fields.Add("MRC Code")
                fields.Add("Transaction Type")
                results.AddResult(New WICValidationResult(fields, "9003", Me, "MRC Code", "Transaction Type", Nothing))
            End If
            If (Not _CardNr.HasValue) Then
                Dim fields As New List(Of String)
                fields.Add("PAN")
                fields.Add("Transaction Type")
                results.AddResult(New WICValidationResult(fields, "9003", Me, "PAN", "Transaction Type", Nothing))
            End If
            If (_CardNr.HasValue) Then
                ' Length counts the decimal's text form, so leading zeros are lost. A 16-digit
                ' number passes, while 0123456789012345 becomes 15 characters and fails with 9054.
                If (_CardNr.Value.ToString.Length < 16) Then
                    Dim fields As New List(Of String)
                    fields.Add("PAN")
                    fields.Add("16")
                    results.AddResult(New WICValidationResult(fields, "9054", Me, "PAN", "16", Nothing))
                End If
            End If
            ' These original-transaction checks run only when the online flag is set to False.
            If (_isOnlineEBT.HasValue AndAlso _isOnlineEBT.Value = False) Then
                If (String.IsNullOrEmpty(_OrigMRCCd)) Then
                    Dim fields As New List(Of String)
                    fields.Add("Original Data Elements - MRC Code")
                    fields.Add("Transaction Type")
                    results.AddResult(New WICValidationResult(fields, "9003", Me, "Original Data Elements - MRC Code", "Transaction Type", Nothing))
                End If
                If (Not _OrigSysTraceAuditNr.HasValue OrElse _OrigSysTraceAuditNr.Value = 0) Then
                    Dim fields As New List(Of String)
                    fields.Add("System Trace Audit Number")
                    fields.Add("Transaction Type")
                    results.AddResult(New WICValidationResult(fields, "9003", Me, "System Trace Audit Number", "Transaction Type", Nothing))
                End If
                ' Checks the UI-backed OrigDate and not OrigDtTime, so a record built from a D4
                ' still fails here until OrigDate is set.
                If (_origDate Is Nothing OrElse _origDate.Value.Date = Date.MinValue) Then
                    Dim fields As New List(Of String)
                    fields.Add("Date")
                    fields.Add("Transaction Type")
                    results.AddResult(New WICValidationResult(fields, "9003", Me, "Date", "Transaction Type", Nothing))
                End If
                If (String.IsNullOrEmpty(_OrigAcqInstId)) Then
                    Dim fields As New List(Of String)
                    fields.Add("Institution ID")
                    fields.Add("Transaction Type")
                    results.AddResult(New WICValidationResult(fields, "9003", Me, "Institution ID", "Transaction Type", Nothing))
                Else
                    ' Checks the character count as stored, with no trimming, so ten characters
                    ' plus a trailing space pass.
                    If (_OrigAcqInstId.Length < 11) Then
                        Dim fields As New List(Of String)
                        fields.Add("Institution ID")
                        fields.Add("11")
                        results.AddResult(New WICValidationResult(fields, "9054", Me, "Institution ID", "11", Nothing))
                    End If
                End If
            End If
        End If
        If (_isOnlineEBT.HasValue AndAlso _isOnlineEBT.Value = False) Then
            ' Compares the close date at midnight with the full sent timestamp. Example: sent at
            ' 14:00 on the 10th and closed on the 10th gives midnight, which is not after 14:00,
            ' so code 9007 is added; closing on the 11th passes.
            If (_ManualCloseDt.HasValue AndAlso _SentDt.HasValue AndAlso _ManualCloseDt.Value.Date <= _SentDt.Value) Then
                Dim fields As New List(Of String)
                fields.Add("Manual Close Date")
                fields.Add("Sent Date")
                results.AddResult(New WICValidationResult(fields, "9007", Me, "Manual Close Date", "Sent Date", Nothing))
            End If
        End If
    End Sub

End Class
