' Holds one transaction belonging to an educational buy (EdBuy_ID) and switches between two input
' modes on ManualIn, which is read at each call with Nothing treated as False. In manual mode the
' Display properties read and write the persisted fields CardNr, LocalTxnDtTime, ClaimAmt, PaidAmt
' and DiscountAmt. Otherwise they use separate display-only fields that CloneMe does not copy, so
' flipping ManualIn after entry changes which values appear. The transaction number drives a
' lookup cycle: changing TransactionNumber clears the validity flag and redemption details,
' SetRedemptionValues fills them from a redemption list, and Validate reports a missing number or
' one the lookup has not confirmed.
Imports System.Globalization
Imports TALMEBEX.Infrastructure.[Interface].BusinessEntities

<Serializable()> _
<Microsoft.Practices.EnterpriseLibrary.Validation.Validators.HasSelfValidation()> _
Public Class cEducationalBuyTransaction
    Inherits cWICBusinessObject
    ''' <summary>
    ''' _PANAsString, _nullableDate, _nullableTime and the three _Nullable*Amt fields back the
    ''' Display properties only while ManualIn is not True.
    ''' </summary>
    Private _PANAsString As String
    Private _nullableDate As Date?
    Private _nullableTime As Date?
    Private _NullableClaimedAmt As Decimal?
    Private _NullableDiscountAmt As Decimal?
    Private _NullablePaidAmt As Decimal?
    Private _POSCC As String
    Private _MRCCd As String
    Private _MRCCodeDescription As String
    Private _NullableTraceNr As Integer?
    Private _Terminal As String
    Private _arfd4 As cARFD4
    Private _ID As Guid
    Private _EdBuy_ID As Guid
    Private _TransactionNr As String
    Private _TransactionAmt As Decimal?
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    Private _ARFD4_ID As Guid?
    Private _ManualIn As Boolean?
    Private _CardNr As Decimal?
    Private _LocalTxnDtTime As DateTimeOffset?
    Private _LocalTxnDtTimeAsSaved As DateTimeOffset?
    Private _LocalTxnDtTimeDate As Date?
    Private _ClaimAmt As Decimal?
    Private _PaidAmt As Decimal?
    Private _DiscountAmt As Decimal?
    ''' <summary>
    ''' Holds the hyphenated card number shown through CardNumber. It is written by DisplayPAN in
    ''' both directions and by SetRedemptionValues, and is cleared when the transaction number
    ''' changes.
    ''' </summary>
    Dim _cardNumber As String = String.Empty
    ''' <summary>
    ''' Tri-state flag: it starts True, becomes Nothing when the transaction number changes, and
    ''' becomes True or False after a redemption lookup.
    ''' </summary>
    Dim _isValidTransactionNumber As Boolean? = True
    Dim _redemptionDateString As String = String.Empty
    Dim _redemptionAmountString As String = String.Empty
    Dim _D4 As String = String.Empty
    Dim _E2 As String = String.Empty
    Dim _mrcCdManual As String = String.Empty
    Dim _POSCCManual As String = String.Empty
    Dim _TerminalManual As String = String.Empty
    Private _recNew As Boolean = False


    Public Overridable Property DisplayPAN As String
        Get
            Dim p As String = String.Empty
            ' Manual mode builds the text from the numeric CardNr each time it is read, and also
            ' refreshes _cardNumber as a side effect. For example, 1234567890123456 becomes
            ' "12345678-90123456". Eight digits or fewer are shown unsplit, and a missing CardNr
            ' gives an empty string.
            If Me.ManualIn.GetValueOrDefault() Then
                If Me._CardNr.HasValue Then
                    Dim strCardNumber As String = String.Empty
                    If Me._CardNr.Value.ToString.Length > 8 Then
                        Dim strCN As String = Me._CardNr.Value.ToString.Replace("-", "")
                        Dim p1 As String = strCN.Substring(0, Me._CardNr.Value.ToString.Length - 8)
                        Dim p2 As String = strCN.Substring(p1.Length, 8)

                        Me._cardNumber = p1 & "-" & p2


                    Else
                        Me._cardNumber = Me._CardNr.Value.ToString()

                    End If
                    p = Me._cardNumber

                End If

            Else

                ' Non-manual text is returned exactly as the setter stored it, already hyphenated
                ' there.
                p = Me._PANAsString
            End If

            Return p
        End Get
        Set(value As String)
            If Me.ManualIn.GetValueOrDefault Then
                If String.IsNullOrEmpty(value) Then
                    Me._cardNumber = String.Empty
                    Me._CardNr = Nothing

                Else
                    ' Manual input must be numeric once hyphens are removed, or Convert.ToDecimal
                    ' throws. Leading zeros survive in _cardNumber but not in _CardNr: "00123" is
                    ' stored as 123.
                    Dim strCN As String = value.Replace("-", "")

                    Me._CardNr = Convert.ToDecimal(strCN)
                    If strCN.Length > 8 Then
                        Dim p1 As String = strCN.Substring(0, strCN.Length - 8)
                        Dim p2 As String = strCN.Substring(p1.Length, 8)
                        Me._cardNumber = p1 & "-" & p2
                    Else
                        Me._cardNumber = value
                    End If
                End If

            Else
                If String.IsNullOrEmpty(value) Then
                    Me._PANAsString = String.Empty

                Else

                    ' Non-manual input is kept as text with no numeric check. Values of eight
                    ' characters or fewer after stripping keep their original hyphens: "1234-5678"
                    ' is stored unchanged.
                    Dim strCN As String = value.Replace("-", "")
                    If strCN.Length > 8 Then
                        Dim p1 As String = strCN.Substring(0, strCN.Length - 8)
                        Dim p2 As String = strCN.Substring(p1.Length, 8)
                        Me._PANAsString = p1 & "-" & p2

                    Else
                        Me._PANAsString = value
                    End If

                End If
            End If

        End Set
    End Property

    Public Overridable Property DisplayDate As Date?
        Get
            Dim result As Date?
            If Me._ManualIn.GetValueOrDefault Then
                If Me._LocalTxnDtTime.HasValue Then
                    ' In manual mode the whole local date and time is returned, time of day
                    ' included, and the offset is dropped.
                    result = Me._LocalTxnDtTime.Value.DateTime
                Else
                    result = Nothing
                End If
            Else

                result = Me._nullableDate
            End If
            Return result
        End Get
        Set(value As Date?)
            If Me._ManualIn.GetValueOrDefault Then
                If value.HasValue Then
                    ' With no stored moment, the new value starts at midnight of the given day,
                    ' with the offset that the DateTimeOffset(DateTime) constructor derives from
                    ' the value's Kind.
                    If Not Me._LocalTxnDtTime.HasValue Then
                        Me._LocalTxnDtTime = New DateTimeOffset(value.Value.Date)
                    Else
                        ' Replaces only the day and keeps the stored time of day and offset. A
                        ' stored 14:30 moved to another day stays 14:30 with the same offset.
                        Me._LocalTxnDtTime = New DateTimeOffset(New DateTime(value.Value.Year, value.Value.Month, value.Value.Day) + Me._LocalTxnDtTime.Value.TimeOfDay, Me._LocalTxnDtTime.Value.Offset)
                    End If

                Else
                    Me._LocalTxnDtTime = Nothing
                End If

            Else
                If value.HasValue Then
                    ' Non-manual mode keeps only the date part and drops any time of day.
                    Me._nullableDate = value.Value.Date

                Else
                    Me._nullableDate = Nothing

                End If

            End If

        End Set
    End Property

    Public Overridable Property DisplayTime As Date?
        Get
            Dim result As Date?
            If Me.ManualIn.GetValueOrDefault Then
                If Me._LocalTxnDtTime.HasValue Then
                    result = Me._LocalTxnDtTime.Value.DateTime
                Else
                    result = Nothing
                End If
            Else

                result = Me._nullableTime
            End If
            Return result
        End Get
        Set(value As Date?)
            If Me.ManualIn.GetValueOrDefault Then
                If value.HasValue Then
                    If Not Me._LocalTxnDtTime.HasValue Then
                        ' A time entered before any date is placed on today's date with the
                        ' machine's current offset.
                        Me._LocalTxnDtTime = New DateTimeOffset(DateTime.Now.Date + value.Value.TimeOfDay, DateTimeOffset.Now.Offset)

                    Else
                        ' Keeps the stored day and offset and swaps in the new time of day.
                        Me._LocalTxnDtTime = New DateTimeOffset(Me._LocalTxnDtTime.Value.Date + value.Value.TimeOfDay, Me._LocalTxnDtTime.Value.Offset)
                    End If

                Else
                    If Me._LocalTxnDtTime.HasValue Then
                        ' Clearing the time resets it to midnight but keeps the stored date, so
                        ' DisplayDate still has a value.
                        Me._LocalTxnDtTime = New DateTimeOffset(Me._LocalTxnDtTime.Value.Date, Me._LocalTxnDtTime.Value.Offset)
                    Else
                        'don't set time since date is null

                    End If
                End If

            Else
                ' Non-manual mode round-trips the value through its current-culture text with
                ' Date.TryParse. Whatever parses is stored whole, date part included, and anything
                ' else leaves Nothing.
                If value.HasValue AndAlso Not String.IsNullOrEmpty(value.Value) AndAlso value.HasValue Then
                    Dim datTime As Date
                    If Date.TryParse(value.Value, datTime) Then
                        Me._nullableTime = datTime
                    Else
                        Me._nullableTime = Nothing
                    End If
                Else
                    Me._nullableTime = Nothing
                End If

            End If

        End Set
    End Property

    Public Overridable Property DisplayClaimedAmt As String
        Get
            Dim result As String
            ' Both modes format with the current culture's currency format, and an empty string
            ' means no amount.
            If Me.ManualIn.GetValueOrDefault Then
                If Me._ClaimAmt.HasValue Then
                    result = Me._ClaimAmt.Value.ToString("c")

                Else
                    result = String.Empty
                End If
            Else

                If Me._NullableClaimedAmt.HasValue Then
                    result = Me._NullableClaimedAmt.Value.ToString("c")

                Else
                    result = String.Empty
                End If
            End If

            Return result
        End Get
        Set(value As String)
            If Me.ManualIn.GetValueOrDefault() Then
                If Not String.IsNullOrEmpty(value) Then
                    Dim decimalResult As Decimal
                    ' Decimal.TryParse with currency styles accepts a sign, thousands separators,
                    ' a decimal point and the current culture's currency symbol. Text that fails to
                    ' parse clears the amount instead of keeping the old one.
                    If Decimal.TryParse(value, NumberStyles.Currency, CultureInfo.CurrentCulture, decimalResult) Then
                        Me._ClaimAmt = decimalResult
                    Else
                        Me._ClaimAmt = Nothing
                    End If
                Else
                    Me._ClaimAmt = Nothing
                End If
            Else
                ' Non-manual parsing uses Decimal.TryParse's default number style, which rejects a
                ' currency symbol. "$1,200.00" therefore clears the amount here, while manual mode
                ' in an en-US culture reads it as 1200.
                If Not String.IsNullOrEmpty(value) Then
                    Dim decimalResult As Decimal
                    If Decimal.TryParse(value, decimalResult) Then
                        Me._NullableClaimedAmt = decimalResult
                    Else
                        Me._NullableClaimedAmt = Nothing
                    End If
                Else
                    Me._NullableClaimedAmt = Nothing
                End If
            End If

        End Set
    End Property

    Public Overridable Property DisplayPaidAmt As String
        Get
            Dim result As String
            If Me.ManualIn.GetValueOrDefault Then
                If Me._PaidAmt.HasValue Then
                    result = Me._PaidAmt.Value.ToString("c")

                Else
                    result = String.Empty
                End If
            Else

                If Me._NullablePaidAmt.HasValue Then
                    result = Me._NullablePaidAmt.Value.ToString("c")

                Else
                    result = String.Empty
                End If
            End If

            Return result
        End Get
        Set(value As String)
            ' Uses the same two-mode storage and parsing as DisplayClaimedAmt, against PaidAmt or
            ' _NullablePaidAmt.
            If Me.ManualIn.GetValueOrDefault() Then
                If Not String.IsNullOrEmpty(value) Then
                    Dim decimalResult As Decimal
                    If Decimal.TryParse(value, NumberStyles.Currency, CultureInfo.CurrentCulture, decimalResult) Then
                        Me._PaidAmt = decimalResult
                    Else
                        Me._PaidAmt = Nothing
                    End If
                Else
                    Me._PaidAmt = Nothing
                End If
            Else
                If Not String.IsNullOrEmpty(value) Then
                    Dim decimalResult As Decimal
                    If Decimal.TryParse(value, decimalResult) Then
                        Me._NullablePaidAmt = decimalResult
                    Else
                        Me._NullablePaidAmt = Nothing
                    End If
                Else
                    Me._NullablePaidAmt = Nothing
                End If
            End If

        End Set
    End Property

    Public Overridable Property DisplayDiscountAmt As String
        Get
            Dim result As String
            If Me.ManualIn.GetValueOrDefault Then
                If Me._DiscountAmt.HasValue Then
                    result = Me._DiscountAmt.Value.ToString("c")

                Else
                    result = String.Empty
                End If
            Else

                If Me._NullableDiscountAmt.HasValue Then
                    result = Me._NullableDiscountAmt.Value.ToString("c")

                Else
                    result = String.Empty
                End If
            End If

            Return result
        End Get
        Set(value As String)
            ' Uses the same two-mode storage and parsing as DisplayClaimedAmt, against DiscountAmt
            ' or _NullableDiscountAmt.
            If Me.ManualIn.GetValueOrDefault() Then
                If Not String.IsNullOrEmpty(value) Then
                    Dim decimalResult As Decimal
                    If Decimal.TryParse(value, NumberStyles.Currency, CultureInfo.CurrentCulture, decimalResult) Then
                        Me._DiscountAmt = decimalResult
                    Else
                        Me._DiscountAmt = Nothing
                    End If
                Else
                    Me._DiscountAmt = Nothing
                End If
            Else
                If Not String.IsNullOrEmpty(value) Then
                    Dim decimalResult As Decimal
                    If Decimal.TryParse(value, decimalResult) Then
                        Me._NullableDiscountAmt = decimalResult
                    Else
                        Me._NullableDiscountAmt = Nothing
                    End If
                Else
                    Me._NullableDiscountAmt = Nothing
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' _MRCCd is also written by MRCCdManual, which blanks it in manual mode. POSCC and Terminal
    ''' share their backing fields the same way with POSCCManual and TerminalManual.
    ''' </summary>
    Public Overridable Property MRCCd As String
        Get
            Return Me._MRCCd

        End Get
        Set(value As String)
            Me._MRCCd = value

        End Set
    End Property

    Public Overridable Property MRCDescription As String
        Get
            Return Me._MRCCodeDescription

        End Get
        Set(value As String)
            Me._MRCCodeDescription = value

        End Set
    End Property

    Public Overridable Property POSCC As String
        Get
            Return Me._POSCC

        End Get
        Set(value As String)
            Me._POSCC = value

        End Set
    End Property

    Public Overridable Property Terminal As String
        Get
            Return Me._Terminal

        End Get
        Set(value As String)
            Me._Terminal = value

        End Set
    End Property

    Public Overridable Property DisplayTraceNr As String
        Get
            Dim result As String
            If Me._NullableTraceNr.HasValue Then
                result = Me._NullableTraceNr.Value.ToString()

            Else
                result = String.Empty
            End If

            Return result
        End Get
        Set(value As String)
            ' Only whole numbers within the Integer range are kept. "12a" or a value above
            ' 2147483647 leaves no trace number, and this property ignores ManualIn.
            If Not String.IsNullOrEmpty(value) Then
                Dim intResult As Integer
                If Integer.TryParse(value, intResult) Then
                    Me._NullableTraceNr = intResult
                Else
                    Me._NullableTraceNr = Nothing
                End If

            Else
                Me._NullableTraceNr = Nothing
            End If
        End Set
    End Property

    Public Overridable Property ARFD4 As cARFD4
        Get
            Return Me._arfd4

        End Get
        Set(value As cARFD4)
            Me._arfd4 = value

        End Set
    End Property

    Public Overloads Overridable Property DisplayTransAmt As String
        Get
            Dim p As String

            If Me._TransactionAmt.HasValue Then
                p = Me._TransactionAmt.Value.ToString("c")

            Else
                p = String.Empty

            End If

            Return p
        End Get
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then
                Dim negativeSymbol As String = String.Empty
                Dim decimalResult As Decimal

                ' Every "$" and "-" is removed before parsing, so the sign is dropped: "-$25.00"
                ' is stored as 25.00.
                If Decimal.TryParse(value.Replace("$", "").Replace("-", ""), decimalResult) Then
                    Me._TransactionAmt = decimalResult
                Else
                    Me._TransactionAmt = Nothing
                End If
            Else
                Me._TransactionAmt = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resets the values of both input modes and the ARFD4 link. ARFD4_ID becomes Guid.Empty rather
    ''' than Nothing. ID, EdBuy_ID, TransactionNr, ManualIn, the insert stamps and the two
    ''' LocalTxnDtTime side values are left as they were.
    ''' </summary>
    Public Sub ClearFieldValues()
        Me._ARFD4_ID = Guid.Empty
        Me._nullableTime = Nothing
        Me._NullableClaimedAmt = Nothing
        Me._NullableDiscountAmt = Nothing
        Me._NullablePaidAmt = Nothing
        Me._POSCC = String.Empty
        Me._MRCCd = String.Empty
        Me._MRCCodeDescription = String.Empty
        Me._nullableDate = Nothing
        Me._PANAsString = String.Empty
        Me._NullableTraceNr = Nothing
        Me._Terminal = String.Empty
        Me._arfd4 = Nothing
        Me._TransactionAmt = Nothing
        Me._cardNumber = String.Empty
        Me._DiscountAmt = Nothing
        Me._PaidAmt = Nothing
        Me._ClaimAmt = Nothing

        Me._TransactionAmt = Nothing
        Me._LocalTxnDtTime = Nothing
        Me._cardNumber = String.Empty
        Me._CardNr = Nothing


    End Sub

    Public Overridable Property ID As Guid
        Get
            Return Me._ID
        End Get
        Set(value As Guid)
            Me._ID = value
        End Set
    End Property

    Public Overridable Property EdBuy_ID As Guid
        Get
            Return Me._EdBuy_ID
        End Get
        Set(value As Guid)
            Me._EdBuy_ID = value
        End Set
    End Property

    Public Overridable Property TransactionNr As String
        Get
            Return Me._TransactionNr
        End Get
        Set(value As String)
            Me._TransactionNr = value
        End Set
    End Property

    Public Overridable Property TransactionAmt As Decimal?
        Get
            Return Me._TransactionAmt
        End Get
        Set(value As Decimal?)
            Me._TransactionAmt = value
        End Set
    End Property

    Public Overridable Property InsertStfpID As Guid
        Get
            Return Me._InsertStfpID
        End Get
        Set(value As Guid)
            Me._InsertStfpID = value
        End Set
    End Property

    Public Overridable Property InsertDt As Date
        Get
            Return Me._InsertDt
        End Get
        Set(value As Date)
            Me._InsertDt = value
        End Set
    End Property

    Public Overridable Property ARFD4_ID As Guid?
        Get
            Return Me._ARFD4_ID
        End Get
        Set(value As Guid?)
            Me._ARFD4_ID = value
        End Set
    End Property

    Public Overridable Property ManualIn As Boolean?
        Get
            Return Me._ManualIn
        End Get
        Set(value As Boolean?)
            Me._ManualIn = value
        End Set
    End Property

    Public Overridable Property CardNr As Decimal?
        Get
            Return Me._CardNr
        End Get
        Set(value As Decimal?)
            Me._CardNr = value
        End Set
    End Property

    Public Overridable Property LocalTxnDtTime As DateTimeOffset?
        Get
            Return Me._LocalTxnDtTime
        End Get
        Set(value As DateTimeOffset?)
            Me._LocalTxnDtTime = value
        End Set
    End Property

    Public Overridable Property LocalTxnDtTimeAsSaved As DateTimeOffset?
        Get
            Return Me._LocalTxnDtTimeAsSaved
        End Get
        Set(value As DateTimeOffset?)
            Me._LocalTxnDtTimeAsSaved = value
        End Set
    End Property

    Public Overridable Property LocalTxnDtTimeDate As Date?
        Get
            Return Me._LocalTxnDtTimeDate
        End Get
        Set(value As Date?)
            Me._LocalTxnDtTimeDate = value
        End Set
    End Property

    Public Overridable Property ClaimAmt As Decimal?
        Get
            Return Me._ClaimAmt
        End Get
        Set(value As Decimal?)
            Me._ClaimAmt = value
        End Set
    End Property

    Public Overridable Property PaidAmt As Decimal?
        Get
            Return Me._PaidAmt
        End Get
        Set(value As Decimal?)
            Me._PaidAmt = value
        End Set
    End Property

    Public Overridable Property DiscountAmt As Decimal?
        Get
            Return Me._DiscountAmt
        End Get
        Set(value As Decimal?)
            Me._DiscountAmt = value
        End Set
    End Property


    Public Overridable Function CheckIfSaveNeeded() As Boolean

        Return Me.isNew OrElse Me.isChanged
    End Function

    Public Overridable Function RemoveUnchanged() As Boolean

        Return Not (Me.isNew OrElse Me.isChanged)
    End Function

    ''' <summary>
    ''' Uses the parameterless constructor, so the key and stamps are copied rather than
    ''' regenerated. The display-only non-manual fields, the ARFD4 object, _cardNumber, the validity
    ''' flag and the redemption strings are not carried over.
    ''' </summary>
    Public Overridable Function CloneMe() As cEducationalBuyTransaction


        Dim p As cEducationalBuyTransaction = New cEducationalBuyTransaction

        p.ID = Me._ID
        p.EdBuy_ID = Me._EdBuy_ID
        p.TransactionNr = Me._TransactionNr
        p.TransactionAmt = Me._TransactionAmt
        p.InsertStfpID = Me._InsertStfpID
        p.InsertDt = Me._InsertDt
        p.ARFD4_ID = Me._ARFD4_ID
        p.ManualIn = Me._ManualIn
        p.CardNr = Me._CardNr
        p.LocalTxnDtTime = Me._LocalTxnDtTime
        p.LocalTxnDtTimeAsSaved = Me._LocalTxnDtTimeAsSaved
        p.LocalTxnDtTimeDate = Me._LocalTxnDtTimeDate
        p.ClaimAmt = Me._ClaimAmt
        p.PaidAmt = Me._PaidAmt
        p.DiscountAmt = Me._DiscountAmt
        Return p

    End Function


    ''' <summary>
    ''' A new record gets a fresh key, insert stamps, the parent link, an empty transaction number
    ''' and ManualIn False, so its Display properties start in non-manual mode. The parameterless
    ''' constructor leaves ManualIn Nothing, which GetValueOrDefault reads as False as well.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)

        MyBase.New()
        If (isNew) Then
            Me.SetKey()
            Me.SetInsertStamps()
            Me.SetDefaultValues(parentGuid)
        End If
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property CardNumber() As String
        Get
            If Me._cardNumber.Length > 0 Then
                ' Hyphens are removed, the text is read as a decimal and then regrouped by the
                ' custom format. "1234567890123456" reads back as "12345678-90123456". Text that
                ' is not numeric after stripping makes Convert.ToDecimal throw.
                Return Convert.ToDecimal(Me._cardNumber.Replace("-", "")).ToString("########-########")
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal Value As String)
            Me._cardNumber = Value
        End Set
    End Property

    Public Property IsValidTransactionNumber() As Boolean?
        Get
            Return Me._isValidTransactionNumber
        End Get
        Set(ByVal Value As Boolean?)
            Me._isValidTransactionNumber = Value
        End Set
    End Property

    Public Property RecNew As Boolean
        Get
            Return _recNew
        End Get
        Set(ByVal value As Boolean)
            _recNew = value
        End Set
    End Property

    Public Property RedemptionAmountString() As String
        Get
            Return Me._redemptionAmountString
        End Get
        Set(ByVal Value As String)
            Me._redemptionAmountString = Value
        End Set
    End Property

    Public Property D4() As String
        Get
            ' Always reads as the literal "D4", whatever is assigned.
            Return "D4"
        End Get
        Set(ByVal Value As String)
            Value = "D4"
        End Set
    End Property

    Public Property E2() As String
        Get
            ' Always reads as the literal "E2", whatever is assigned.
            Return "E2"
        End Get
        Set(ByVal Value As String)
            Value = "E2"
        End Set
    End Property

    Public Property MRCCdManual() As String
        Get
            Return Me._MRCCd
        End Get
        Set(ByVal Value As String)

            ' In manual mode any assigned value is replaced by an empty code.
            If Me.ManualIn.GetValueOrDefault Then
                Me._MRCCd = String.Empty
            Else
                Me._MRCCd = Value
            End If
        End Set
    End Property

    Public Property POSCCManual() As String
        Get
            Return Me._POSCC
        End Get
        Set(ByVal Value As String)
            If Me.ManualIn.GetValueOrDefault Then
                Me._POSCC = String.Empty
            Else
                Me._POSCC = Value
            End If
        End Set
    End Property

    Public Property TerminalManual() As String
        Get
            Return Me._Terminal
        End Get
        Set(ByVal Value As String)
            If Me.ManualIn.GetValueOrDefault Then
                Me._Terminal = String.Empty
            Else
                Me._Terminal = Value
            End If
        End Set
    End Property

    Public Property RedemptionDateString() As String
        Get
            Return Me._redemptionDateString
        End Get
        Set(ByVal Value As String)
            Me._redemptionDateString = Value
        End Set
    End Property

    Private Sub SetDefaultValues(ByVal parentGuid As Guid)
        Me.EdBuy_ID = parentGuid
        Me.TransactionNr = String.Empty
        Me.ManualIn = False
    End Sub
    Private Sub SetKey()
        Me.ID = Guid.NewGuid
    End Sub

    Private Sub SetInsertStamps()
        Me.InsertStfpID = Guid.NewGuid
        Me.InsertDt = Now

    End Sub
    Public Sub SetRedemptionValues(ByVal list As ClientList(Of cFiRedemption))
        Dim p2 As Date
        'Returns one Item
        If list.Count = 1 Then
            Dim p As cFiRedemption = list(0)
            Dim p1 As Decimal = 0D
            Dim p3 As String = String.Empty
            If p.RedemptionAmt.HasValue Then
                p1 = Convert.ToDecimal(p.RedemptionAmt)
            End If
            ' A missing redemption date leaves p2 at Date.MinValue, which the private overload
            ' treats as no date. A missing amount is passed as 0.
            If p.RedemptionDtDate.HasValue Then
                p2 = Convert.ToDateTime(p.RedemptionDtDate.Value)
            End If
            p3 = p.CardNr.ToString

            Me.SetRedemptionValues(p2, p1, p3)
        Else
            Me._isValidTransactionNumber = False
        End If

    End Sub

    Private Sub SetRedemptionValues(ByVal dt As Date, ByVal amount As Decimal, ByVal cardNumberValue As String)
        ' Without a date, the date and amount strings keep their current values. The "/" in the
        ' format is the current culture's date separator.
        If Not dt.Equals(Date.MinValue) Then

            Me.RedemptionDateString = dt.ToString("MM/dd/yyyy")
            Me.RedemptionAmountString = amount.ToString("c")
        End If
        ' The card number and the valid flag are set even when no date was found.
        Me.CardNumber = cardNumberValue
        Me.IsValidTransactionNumber = True
    End Sub

    Public Property TransactionNumber() As String
        Get
            ' Reads are trimmed, so a number made only of spaces counts as empty in Validate.
            ' Nothing reads as an empty string.
            Return If(Me.TransactionNr, String.Empty).Trim
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then
                Value = String.Empty
            End If
            ' The comparison is with the untrimmed stored number, so only a real change resets
            ' anything. After a reset IsValidTransactionNumber is Nothing, so Validate reports
            ' 20007 until SetRedemptionValues runs again.
            If Not Value.Equals(Me.TransactionNr) Then
                Me._TransactionNr = Value
                Me.IsValidTransactionNumber = Nothing
                Me._cardNumber = String.Empty
                Me._redemptionAmountString = String.Empty
                Me._redemptionDateString = String.Empty

            End If

        End Set
    End Property

    ''' <summary>
    ''' Runs through Enterprise Library self-validation. The two checks cannot both fire: 9001 needs
    ''' an empty trimmed number and 20007 needs a non-empty one.
    ''' </summary>
    <Microsoft.Practices.EnterpriseLibrary.Validation.Validators.SelfValidation()> _
    Public Sub Validate(ByVal results As Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults)
        Dim ValidationFieldList As List(Of String)

        If String.IsNullOrEmpty(Me.TransactionNumber) Then
            ValidationFieldList = New List(Of String)
            ValidationFieldList.Add("Food Benefit #")
            Dim vr As WICValidationResult = New WICValidationResult(ValidationFieldList, "9001", Me, "Food Benefit #", Nothing, Nothing)
            results.AddResult(vr)

        End If

        If Me.TransactionNumber.Length > 0 Then
            ' Both Nothing (not looked up since the last change) and False (lookup did not find
            ' exactly one redemption) produce error 20007.
            If Not Me.IsValidTransactionNumber.HasValue OrElse Not Convert.ToBoolean(Me.IsValidTransactionNumber) Then
                ValidationFieldList = New List(Of String)
                ValidationFieldList.Add("Food Benefit #")
                Dim vr As WICValidationResult = New WICValidationResult(ValidationFieldList, "20007", Me, "Food Benefit #", Nothing, Nothing)
                results.AddResult(vr)
            End If
        End If

    End Sub

End Class
