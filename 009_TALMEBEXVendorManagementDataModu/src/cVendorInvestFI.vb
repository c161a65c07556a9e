' Holds one transaction record keyed by ID under a parent VIAct_ID. It pairs the stored columns
' with text properties that parse input for display and format it back. Text setters fall back to
' no value when parsing fails, and getters then return an empty string. Setting TransactionNumber
' to a different value clears the card, redemption and validity details, and SetRedemptionValues
' fills them again from a list of lookup results. Validate reads those values: it checks PAN, date
' and D4 when IsEBT is True, and the transaction number and its validity flag otherwise.
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators


''' <summary>
''' HasSelfValidation lets the Enterprise Library Validation Application Block find the
''' SelfValidation-marked Validate method and call it whenever this object is validated.
''' </summary>
<Serializable(), HasSelfValidation()> _
Public Class cVendorInvestFI
    Inherits cWICBusinessObject

#Region "DisplayEntries"
    ''' <summary>
    ''' Holds the PAN as the DisplayPAN setter left it: when there are more than eight digits, there
    ''' is exactly one dash, placed before the last eight.
    ''' </summary>
    Private _PANAsString As String
    Private _nullableDate As Nullable(Of Date)    '10/03
    ''' <summary>
    ''' The DisplayTime setter parses text into this value; the date part is kept, but the getter
    ''' shows only the time of day.
    ''' </summary>
    Private _nullableTime As Nullable(Of Date)
    Private _NullableClaimedAmt As Nullable(Of Decimal)
    Private _NullableDiscountAmt As Nullable(Of Decimal)
    Private _NullablePaidAmt As Nullable(Of Decimal)
    Private _POSCC As String           '10/03
    Private _MRCCd As String
    Private _MRCCodeDescription As String
    Private _NullableTraceNr As Nullable(Of Integer)
    Private _Terminal As String
    ''' <summary>
    ''' This object reference is held apart from ARFD4_ID, and Validate checks only ARFD4_ID.
    ''' </summary>
    Private _ARFD4 As cARFD4


    '----------------------------------------------------------------------------------------------------------
    Public Overridable Property DisplayPAN() As String
        Get
            Return _PANAsString
        End Get
        Set(ByVal Value As String)
            Dim PANString As String
            Dim firstPart As String
            Dim secondPart As String
            If String.IsNullOrEmpty(Value) Then
                _PANAsString = String.Empty
            Else
                ' Dashes are removed before counting, so "1234-5678-9012-3456" and
                ' "1234567890123456" both give 16 digits and both store "12345678-90123456".
                PANString = Value.Replace("-", "")
                If PANString.Length > 8 Then
                    firstPart = PANString.Substring(0, PANString.Length - 8)
                    secondPart = PANString.Substring(firstPart.Length, 8)
                    _PANAsString = firstPart + "-" + secondPart
                Else
                    ' With eight or fewer digits the input is stored as typed, dashes included, so
                    ' "123-45" stays "123-45" rather than becoming "12345".
                    _PANAsString = Value
                End If
            End If
            ClearFields()
        End Set
    End Property
    '--------------------------------------------------------------------------------------
    Public Overridable Property DisplayDate() As Nullable(Of Date)   '10/03
        Get
            Return _nullableDate
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _nullableDate = Value
            ClearFields()
        End Set
    End Property
    '-----------------------------------------------------------------------------

    Public Overridable Property DisplayTime() As String
        Get
            If _nullableTime.HasValue Then
                ' "hh" with "tt" gives a 12-hour clock with the current culture's AM/PM
                ' designator, so 14:05:09 reads "02:05:09 PM" under en-US.
                Return _nullableTime.Value.ToString("hh:mm:ss tt")
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal Value As String)
            Dim tempTime As Date
            If Not String.IsNullOrEmpty(Value) Then
                ' Date.TryParse also accepts a full date and time; any text it rejects clears the
                ' time, so a bad entry reads back as empty and raises no error.
                If Date.TryParse(Value, tempTime) Then
                    _nullableTime = tempTime
                Else
                    _nullableTime = Nothing
                End If
            Else
                _nullableTime = Nothing
            End If
        End Set
    End Property

    '------------------------------------------------------------------------------

    Public Overridable Property DisplayClaimedAmt() As String      '10/03
        Get
            If _NullableClaimedAmt.HasValue Then

                ' "c" formats with the current culture's currency symbol and decimal places, so
                ' 12.5 shows as "$12.50" under en-US, text the setter below can read back.
                Return _NullableClaimedAmt.Value.ToString("c")
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal Value As String)
            Dim claimedAmt As Decimal
            If Not String.IsNullOrEmpty(Value) Then
                ' Currency number styles accept a plain number as well as text in the
                ' getter's own "c" format.
                If Decimal.TryParse(Value, System.Globalization.NumberStyles.Currency, System.Globalization.CultureInfo.CurrentCulture, claimedAmt) Then
                    _NullableClaimedAmt = claimedAmt
                Else
                    _NullableClaimedAmt = Nothing
                End If
            Else
                _NullableClaimedAmt = Nothing
            End If
        End Set
    End Property
    '------------------------------------------------------------------------------


    Public Overridable Property DisplayPaidAmt() As String      '10/03
        Get
            If _NullablePaidAmt.HasValue Then

                Return _NullablePaidAmt.Value.ToString("c")
            Else
                Return String.Empty
            End If
        End Get

        Set(ByVal Value As String)
            Dim paidAmt As Decimal
            If Not String.IsNullOrEmpty(Value) Then
                ' Works the same way as DisplayClaimedAmt: empty or unparseable text leaves no
                ' amount, and the getter then returns an empty string.
                If Decimal.TryParse(Value, System.Globalization.NumberStyles.Currency, System.Globalization.CultureInfo.CurrentCulture, paidAmt) Then
                    _NullablePaidAmt = paidAmt
                Else
                    _NullablePaidAmt = Nothing
                End If
            Else
                _NullablePaidAmt = Nothing
            End If
        End Set
    End Property
    '---------------------------------------------------------------------------------------
    Public Overridable Property DisplayDiscountAmt() As String        '10/03
        Get
            If _NullableDiscountAmt.HasValue Then
                Return _NullableDiscountAmt.Value.ToString("c")
            Else
                Return String.Empty
            End If
        End Get

        Set(ByVal Value As String)
            Dim discAmt As Decimal
            If Not String.IsNullOrEmpty(Value) Then
                If Decimal.TryParse(Value, System.Globalization.NumberStyles.Currency, System.Globalization.CultureInfo.CurrentCulture, discAmt) Then
                    _NullableDiscountAmt = discAmt
                Else
                    _NullableDiscountAmt = Nothing
                End If
            Else
                _NullableDiscountAmt = Nothing
            End If
        End Set
    End Property
    '---------------------------------------------------------------------------------------

    Public Overridable Property MRCCd() As String
        Get
            Return _MRCCd
        End Get

        Set(ByVal Value As String)
            _MRCCd = Value
        End Set
    End Property

    '---------------------------------------------------------------------------------------

    Public Overridable Property MRCDescription() As String
        Get
            Return _MRCCodeDescription
        End Get

        Set(ByVal Value As String)
            _MRCCodeDescription = Value

        End Set
    End Property

    '-------------------------------------------------------------------------------------
    Public Overridable Property POSCC() As String         '10/03
        Get
            Return _POSCC
        End Get
        Set(ByVal Value As String)
            _POSCC = Value
        End Set
    End Property

    '-------------------------------------------------------------------------------
    Public Overridable Property Terminal() As String         '10/03
        Get
            Return _Terminal
        End Get
        Set(ByVal Value As String)
            _Terminal = Value
        End Set
    End Property

    '--------------------------------------------------------------------------------------------

    Public Overridable Property DisplayTraceNr() As String      '10/03
        Get
            If _NullableTraceNr.HasValue Then

                Return _NullableTraceNr.Value.ToString
            Else
                Return String.Empty
            End If
        End Get

        Set(ByVal Value As String)
            Dim traceNr As Integer
            If Not String.IsNullOrEmpty(Value) Then
                ' Integer.TryParse with default styles rejects group separators and decimals, so
                ' "1,234" or "12.0" leaves no trace number, as does any value outside the Integer
                ' range.
                If Integer.TryParse(Value, traceNr) Then
                    _NullableTraceNr = traceNr
                Else
                    _NullableTraceNr = Nothing
                End If
            Else
                _NullableTraceNr = Nothing
            End If
        End Set
    End Property

    '------------------------------------------------------------------------------

    Public Overridable Property ARFD4() As cARFD4
        Get
            Return _ARFD4
        End Get
        Set(ByVal Value As cARFD4)
            _ARFD4 = Value
        End Set
    End Property

    Private Sub ClearFields()

    End Sub

    ''' <summary>
    ''' The parameterless constructor sets no key, stamps or parent; CloneMe uses it and copies the
    ''' values in afterwards.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub

#End Region

#Region "Properties"
    Private _ID As Guid
    Private _VIAct_ID As Guid
    Private _TransactionNr As String
    ''' <summary>
    ''' A value below zero means no amount: ExpectedRedemptionAmount writes -1 for Nothing and reads
    ''' any negative value back as Nothing.
    ''' </summary>
    Private _ExpectedRedemptionAmt As Decimal
    Private _OutcomeCd As String
    Private _Comments As String
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    Private _ARFD4_ID As Nullable(Of Guid)
    ''' <summary>
    ''' Holds the card number text as it was stored; the CardNumber getter formats it on every read.
    ''' </summary>
    Private _cardNumber As String = String.Empty
    ''' <summary>
    ''' Starts as True. TransactionNumber sets it to Nothing when the number changes,
    ''' SetRedemptionValues sets True or False, and Validate reports an error only for False.
    ''' </summary>
    Private _isValidTransactionNumber As Nullable(Of Boolean) = True
    Private _redemptionDateString As String = String.Empty
    Private _redemptionAmountString As String = String.Empty
    ''' <summary>
    ''' Only True selects the PAN, date and D4 checks in Validate; Nothing and False both lead to
    ''' the transaction number checks.
    ''' </summary>
    Private _isEBT As Nullable(Of Boolean)

    '----------------------------------------------------------------------------------------------------------
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As Guid)
            _ID = Value
        End Set
    End Property
    '--------------------------------------------------------------------------------------
    Public Overridable Property VIAct_ID() As Guid
        Get
            Return _VIAct_ID
        End Get
        Set(ByVal Value As Guid)
            _VIAct_ID = Value
        End Set
    End Property
    '-----------------------------------------------------------------------------
    Public Overridable Property TransactionNr() As String
        Get
            Return _TransactionNr
        End Get
        Set(ByVal Value As String)
            _TransactionNr = Value
        End Set
    End Property
    '------------------------------------------------------------------------------
    Public Overridable Property ExpectedRedemptionAmt() As Decimal
        Get
            Return _ExpectedRedemptionAmt
        End Get
        Set(ByVal Value As Decimal)
            _ExpectedRedemptionAmt = Value
        End Set
    End Property
    '------------------------------------------------------------------------------
    Public Overridable Property OutcomeCd() As String
        Get
            Return _OutcomeCd
        End Get
        Set(ByVal Value As String)
            _OutcomeCd = Value
        End Set
    End Property
    '---------------------------------------------------------------------------------------
    Public Overridable Property Comments() As String        '10/03
        Get
            Return _Comments
        End Get
        Set(ByVal Value As String)
            _Comments = Value
        End Set
    End Property

    '---------------------------------------------------------------------------------------

    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal Value As Guid)
            _InsertStfpID = Value
        End Set
    End Property

    '---------------------------------------------------------------------------------------

    Public Overridable Property InsertDt() As Date
        Get
            Return _InsertDt
        End Get

        Set(ByVal Value As Date)
            _InsertDt = Value
        End Set
    End Property
    '-------------------------------------------------------------------------------------
    Public Overridable Property ARFD4_ID() As Nullable(Of Guid)
        Get
            Return _ARFD4_ID
        End Get
        Set(ByVal Value As Nullable(Of Guid))
            _ARFD4_ID = Value
        End Set
    End Property

    '-------------------------------------------------------------------------------

    Public Overridable Function CheckIfSaveNeeded() As Boolean
        'Can alternatively compare current and original values
        'if desired. Consideration should also be given to 
        'self-referenced child objects so that any child objects
        'that have been deleted from a collection, but not yet
        'removed from a collection are not missed.

        Return isNew OrElse isChanged

    End Function
    '--------------------------------------------------------------------------------------------
    Public Overridable Function RemoveUnchanged() As Boolean
        'Can alternatively compare current and original values
        'if desired. Consideration should also be given to 
        'self-referenced child objects so that any child objects
        'that have been deleted from a collection, but not yet
        'removed from a collection are not missed.
        Return Not (isNew OrElse isChanged)
    End Function

    '----------------------------------------------------------------------------------------------
    Public Overridable Function CloneMe() As cVendorInvestFI

        ' Only the stored columns are copied; the display values, card number, redemption strings,
        ' IsEBT and ARFD4 keep the constructor defaults on the clone, so its validity flag reads
        ' True.
        Dim clone As New cVendorInvestFI
        clone.ID = _ID
        clone.VIAct_ID = _VIAct_ID
        clone.TransactionNr = _TransactionNr
        clone.ExpectedRedemptionAmt = _ExpectedRedemptionAmt
        clone.OutcomeCd = _OutcomeCd
        clone.Comments = _Comments
        clone.InsertStfpID = _InsertStfpID
        clone.InsertDt = _InsertDt
        clone.ARFD4_ID = _ARFD4_ID
        Return clone
    End Function

    '------------------------------------------------------------------------------
    'End Properties

    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)
        ' When isNew is False nothing is set here, so ID and VIAct_ID stay Guid.Empty until the
        ' caller assigns them.
        If isNew Then
            ' The key comes first, then the insert stamps, then the defaults that tie the row to
            ' parentGuid.
            SetKey()
            SetInsertStamps()
            SetDefaultValues(parentGuid)
        End If
    End Sub

    Public Property CardNumber() As String
        Get

            ' Convert.ToDecimal needs the stored text to be a number in the current culture, or
            ' the getter throws. The pattern puts a dash before the last eight digits, so
            ' "1234567890123456" reads "12345678-90123456".
            If _cardNumber.Length > 0 Then
                Return Convert.ToDecimal(_cardNumber).ToString("########-########")
            Else
                Return String.Empty
            End If

        End Get
        Set(ByVal Value As String)
            _cardNumber = Value
        End Set
    End Property

    Public Property ExpectedRedemptionAmount() As Nullable(Of Decimal)
        Get
            Dim f As New Nullable(Of Decimal)
            ' Zero counts as a real amount; only negative values, such as the -1 written for
            ' Nothing, read back as Nothing.
            If Me._ExpectedRedemptionAmt >= 0 Then
                f = Me._ExpectedRedemptionAmt

            End If
            Return f
        End Get
        Set(ByVal Value As Nullable(Of Decimal))
            If Value.HasValue Then
                Me._ExpectedRedemptionAmt = Value.Value
            Else
                ' -1 marks no amount in the non-nullable field. Setting Nothing reads back as
                ' Nothing, while setting 0 reads back as 0.
                Me._ExpectedRedemptionAmt = -1
            End If
        End Set
    End Property

    Public Property IsValidTransactionNumber() As Nullable(Of Boolean)
        Get
            Return _isValidTransactionNumber
        End Get
        Set(ByVal Value As Nullable(Of Boolean))
            _isValidTransactionNumber = Value
        End Set
    End Property

    Public Property RedemptionAmountString() As String
        Get
            Dim f As String = String.Empty

            Return _redemptionAmountString

        End Get
        Set(ByVal Value As String)
            _redemptionAmountString = Value
        End Set
    End Property

    Public Property RedemptionDateString() As String
        Get
            Return _redemptionDateString
        End Get
        Set(ByVal Value As String)
            _redemptionDateString = Value
        End Set
    End Property

    Public Property IsEBT() As Nullable(Of Boolean)
        Get
            Return _isEBT
        End Get
        Set(value As Nullable(Of Boolean))
            _isEBT = value

        End Set
    End Property

    Private Sub SetDefaultValues(ByVal parentGuid As Guid)

        ' A new row starts under the given parent with an empty transaction number and no expected
        ' amount, stored as -1.
        Me.VIAct_ID = parentGuid
        Me.TransactionNr = String.Empty
        Me.ExpectedRedemptionAmount = Nothing

    End Sub

    Private Sub SetKey()
        Me.ID = Guid.NewGuid
    End Sub

    Private Sub SetInsertStamps()
        ' InsertStfpID gets a newly generated Guid on each call, and InsertDt gets the local time
        ' from Now.
        Me.InsertStfpID = Guid.NewGuid
        Me.InsertDt = Now
    End Sub


    Public Sub SetRedemptionValues(ByVal list As ClientList(Of cFiRedemption))
        ' Exactly one redemption must be in the list. An empty list or several entries mark the
        ' number invalid and leave the card, date and amount strings as they were.
        If list.Count = 1 Then
            Dim r As cFiRedemption = list(0)
            Dim dt As String = String.Empty
            Dim amount As New Decimal
            Dim cardNumber As String = String.Empty

            If r.RedemptionAmt.HasValue Then
                ' A redemption with no amount passes 0 on to the overload.
                amount = Convert.ToDecimal(r.RedemptionAmt)
            End If
            If r.RedemptionDtDate.HasValue Then
                ' In the custom format "/" becomes the current culture's date separator; a
                ' redemption with no date passes an empty string.
                dt = r.RedemptionDtDate.Value.ToString("MM/dd/yyyy")
            End If
            cardNumber = r.CardNr.ToString
            SetRedemptionValues(dt, amount, cardNumber)
        Else
            Me._isValidTransactionNumber = False
        End If

    End Sub

    Private Sub SetRedemptionValues(ByVal dt As String, ByVal amount As Decimal, ByVal cardNumber As String)
        Me.RedemptionDateString = dt
        ' The amount string is written only when there is a date. A redemption with amount 5 but
        ' no date therefore leaves the earlier amount string, which is empty after a change of
        ' TransactionNumber.
        If Not String.IsNullOrEmpty(dt) Then
            Me.RedemptionAmountString = amount.ToString("c")
        End If
        Me.CardNumber = cardNumber
        ' This overload is reached only from the single-entry path, so True here means exactly one
        ' redemption was found.
        Me.IsValidTransactionNumber = True
    End Sub

    Public Property TransactionNumber() As String
        Get
            ' Nothing in TransactionNr reads as an empty string. New entries get String.Empty from
            ' SetDefaultValues, and the setter turns Nothing into String.Empty.
            Return If(Me.TransactionNr, String.Empty).Trim
        End Get
        Set(ByVal Value As String)

            ' If display (show full GB number entry) or storion value has changed,
            ' clear the fields as we don't know how the entry will validate
            If Value Is Nothing Then Value = String.Empty
            ' String.Equals compares ordinally, case-sensitive and untrimmed, so " 123" differs
            ' from "123" and resets the lookup state even though TransactionNumber reads both as
            ' "123".
            If Not Value.Equals(Me.TransactionNr) Then
                Me._TransactionNr = Value

                ' Nothing means the number has not been checked yet, so Validate raises no lookup
                ' error until SetRedemptionValues sets True or False; the card and redemption
                ' strings must also be filled again.
                Me.IsValidTransactionNumber = Nothing
                Me._cardNumber = String.Empty
                Me._redemptionAmountString = String.Empty
                Me._redemptionDateString = String.Empty

            End If

        End Set
    End Property

    ''' <summary>
    ''' The SelfValidation attribute makes the Validation Application Block call this method and
    ''' gather its results with those from the attribute validators.
    ''' </summary>
    <SelfValidation()> _
    Public Sub Validate(ByVal results As ValidationResults)

        ' Only IsEBT equal to True runs the EBT checks and returns early; Nothing or False falls
        ' through to the transaction number checks.
        If Me.IsEBT IsNot Nothing Then

            If Me.IsEBT = True Then
                ' Each check adds its result on its own, so one call can report a missing PAN, a
                ' missing date and a missing D4 together.
                If String.IsNullOrEmpty(Me.DisplayPAN) Then

                    results.AddResult(New WICValidationResult(New List(Of String)({"PAN"}), "9001", Me, "PAN", Nothing, Nothing))

                ElseIf Me.DisplayPAN.Replace("-", "").Length <> 16 Then

                    ' Dashes are ignored when counting, so "12345678-90123456" passes, while a
                    ' 15-digit PAN gets result 9054 with "16" passed as its argument.
                    results.AddResult(New WICValidationResult(New List(Of String)({"PAN", "16"}), "9054", Me, "PAN", Nothing, Nothing))

                End If


                If Not Me.DisplayDate.HasValue Then
                    results.AddResult(New WICValidationResult(New List(Of String)({"Date"}), "9001", Me, "Date", Nothing, Nothing))
                End If

                ' For Nullable(Of Guid), Is Nothing is true when no value is set; an explicit
                ' Guid.Empty counts as missing as well.
                If Me.ARFD4_ID Is Nothing OrElse Me.ARFD4_ID.Equals(Guid.Empty) Then
                    results.AddResult(New WICValidationResult(New List(Of String)({"D4"}), "9001", Me, "D4", Nothing, Nothing))
                End If
                'Finally, do not need to check if regular FB#/GC#.
                Exit Sub
            End If
        End If


        ' TransactionNumber trims its value, so a number made only of spaces counts as empty.
        If String.IsNullOrEmpty(Me.TransactionNumber) Then
            results.AddResult(New WICValidationResult(New List(Of String)({"Food Benefit #"}), "9001", Me, "Food Benefit #", Nothing, Nothing))
        End If

        If Me.TransactionNumber.Length > 0 Then
            ' Nothing means the number changed but has not been looked up, and no error is added
            ' for it; only an explicit False adds 20007.
            If Me.IsValidTransactionNumber IsNot Nothing Then
                If Not Convert.ToBoolean(Me.IsValidTransactionNumber) Then
                    results.AddResult(New WICValidationResult(New List(Of String)({"Food Benefit #"}), "20007", Me, "Food Benefit #", Nothing, Nothing))
                End If
            End If
        End If

    End Sub

    Public Overridable Property DisplayTransAmt() As String        '10/03
        Get
            ' ExpectedRedemptionAmount turns the -1 marker and any other negative into Nothing, so
            ' those values show as an empty string.
            If Me.ExpectedRedemptionAmount.HasValue Then
                Return Me.ExpectedRedemptionAmount.Value.ToString("c")
            Else
                Return String.Empty
            End If


        End Get
        Set(ByVal Value As String)

            If Not String.IsNullOrEmpty(Value) Then
                Dim transAmtText As String = String.Empty
                Dim transAmt As Decimal
                ' "$" and "-" are removed before parsing with default number styles in the current
                ' culture, so "$1,234.50" gives 1234.50 and "-12" gives 12, and this setter never
                ' stores a negative that would read as the -1 marker.
                If Decimal.TryParse(Value.Replace("$", "").Replace("-", ""), transAmt) Then
                    Me.ExpectedRedemptionAmount = transAmt
                Else
                    ' Text that still fails to parse, such as "(12.50)" or another currency
                    ' symbol, clears the amount, which is then stored as -1.
                    Me.ExpectedRedemptionAmount = Nothing
                End If
            Else
                Me.ExpectedRedemptionAmount = Nothing
            End If


        End Set

    End Property

#End Region


End Class   'cVendorInvestFI
