' Holds one buy transaction that belongs to a parent routine-monitoring record. It pairs persisted
' "stored" fields with "display" properties that format values for the screen and parse them back.
' The ManualIn flag chooses, property by property, whether the display properties read and write
' the stored fields or a separate set of display-only fields. DisplayDate and DisplayTime share
' the single _LocalTxnDtTime value in manual mode, so each setter keeps the part the other one
' set. Enterprise Library validation finds Validate through the self-validation attributes and
' collects coded results; a record built with isNew True gets its key, insert stamps and parent id
' before any of this runs.
Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports System.Text.RegularExpressions
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

''' <summary>
''' HasSelfValidation lets the Enterprise Library validator find and run the method marked
''' SelfValidation below; without it Validate is never called by a validator.
''' </summary>
<Serializable()> _
<HasSelfValidation()> _
Public Class cRoutineMonitoringBuyTransaction
    Inherits cWICBusinessObject

#Region "Stored Attributes"

    ''' <summary>
    ''' Key of this record; set by SetKey only when the isNew constructor runs, otherwise Guid.Empty
    ''' until assigned.
    ''' </summary>
    Private _ID As Guid
    ''' <summary>
    ''' Parent record id, filled from the parentGuid passed to the isNew constructor.
    ''' </summary>
    Private _VRM_ID As Guid
    Private _TransactionNr As String
    ''' <summary>
    ''' Nullable, and every If test on it treats Nothing like False, so an unset flag behaves as
    ''' non-manual throughout the display properties and Validate.
    ''' </summary>
    Private _ManualIn As Boolean?
    Private _ARFD4_ID As Guid?
    ''' <summary>
    ''' Card number kept as a number, so leading zeros of the entered text are not preserved;
    ''' DisplayPAN rebuilds the dashed text from it in manual mode.
    ''' </summary>
    Private _CardNr As Decimal?
    ''' <summary>
    ''' Single value behind both DisplayDate and DisplayTime when ManualIn is True; the date part
    ''' and the time part are edited separately but stored together with one offset.
    ''' </summary>
    Private _LocalTxnDtTime As DateTimeOffset?
    Private _LocalTxnDtTimeAsSaved As DateTimeOffset?
    Private _LocalTxnDtTimeDate As Date?
    Private _ClaimAmt As Decimal?
    Private _PaidAmt As Decimal?
    Private _DiscountAmt As Decimal?
    Private _TransactionAmt As Decimal?
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
#End Region

#Region " Display Attributes "

    ''' <summary>
    ''' Several of these back the display properties when ManualIn is not True, while manual mode
    ''' uses the stored attributes above; the code, terminal and ARFD4 fields are used the same way
    ''' in both modes.
    ''' </summary>
    Private _PANAsString As String
    Private _nullableDate As Date?
    Private _NullableTraceNr As Integer?
    Private _nullableTime As Date?
    Private _NullableClaimedAmt As Decimal?
    Private _NullableDiscountAmt As Decimal?
    Private _NullablePaidAmt As Decimal?
    Private _POSCC As String
    Private _MRCCd As String
    Private _MRCCodeDescription As String
    Private _Terminal As String
    Private _arfd4 As cARFD4
#End Region

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    Public Overridable Property VRM_ID() As Guid
        Get
            Return _VRM_ID
        End Get
        Set(ByVal value As Guid)
            _VRM_ID = value
        End Set
    End Property

    Public Overridable Property TransactionNr() As String
        Get
            Return _TransactionNr
        End Get
        Set(ByVal value As String)
            _TransactionNr = value
        End Set
    End Property

    Public Overridable Property ManualIn() As Boolean?
        Get
            Return _ManualIn
        End Get
        Set(ByVal value As Boolean?)
            _ManualIn = value
        End Set
    End Property


    Public Overridable Property ARFD4_ID() As Guid?
        Get
            Return _ARFD4_ID
        End Get
        Set(ByVal value As Guid?)
            _ARFD4_ID = value
        End Set
    End Property

    Public Overridable Property CardNr() As Decimal?
        Get
            Return _CardNr
        End Get
        Set(ByVal value As Decimal?)
            _CardNr = value
        End Set
    End Property

    Public Overridable Property LocalTxnDtTime() As DateTimeOffset?
        Get
            Return _LocalTxnDtTime
        End Get
        Set(ByVal value As DateTimeOffset?)
            _LocalTxnDtTime = value
        End Set
    End Property

    Public Overridable Property LocalTxnDtTimeAsSaved() As DateTimeOffset?
        Get
            Return _LocalTxnDtTimeAsSaved
        End Get
        Set(ByVal value As DateTimeOffset?)
            _LocalTxnDtTimeAsSaved = value
        End Set
    End Property

    Public Overridable Property LocalTxnDtTimeDate() As Date?
        Get
            Return _LocalTxnDtTimeDate
        End Get
        Set(ByVal value As Date?)
            _LocalTxnDtTimeDate = value
        End Set
    End Property


    Public Overridable Property ClaimAmt() As Decimal?
        Get
            Return _ClaimAmt
        End Get
        Set(ByVal value As Decimal?)
            _ClaimAmt = value
        End Set
    End Property

    Public Overridable Property PaidAmt() As Decimal?
        Get
            Return _PaidAmt
        End Get
        Set(ByVal value As Decimal?)
            _PaidAmt = value
        End Set
    End Property

    Public Overridable Property DiscountAmt() As Decimal?
        Get
            Return _DiscountAmt
        End Get
        Set(ByVal value As Decimal?)
            _DiscountAmt = value
        End Set
    End Property

    Public Overridable Property TransactionAmt() As Decimal?
        Get
            Return _TransactionAmt
        End Get
        Set(ByVal value As Decimal?)
            _TransactionAmt = value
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

    Public Overridable Property InsertDt() As Date
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As Date)
            _InsertDt = value
        End Set
    End Property

    ''' <summary>
    ''' isNew and isChanged come from the base class; a record needs saving when either is set.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        ' return true/false if the entity needs to be saved
        Return isNew OrElse isChanged
    End Function

    ''' <summary>
    ''' Exact complement of CheckIfSaveNeeded, so a record is reported as removable only when it is
    ''' neither new nor changed.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        ' return true/false if the entity needs to be removed 
        Return Not (isNew OrElse isChanged)
    End Function

    ''' <summary>
    ''' Copies only the stored attributes, through the overridable property setters. Display-only
    ''' fields, the card number text, redemption strings, validity flag and the ARFD4 object are not
    ''' carried over, and the copy is always of this base type even when called on a subclass.
    ''' </summary>
    Public Overridable Function CloneMe() As cRoutineMonitoringBuyTransaction
        Dim retVal As New cRoutineMonitoringBuyTransaction

        With retVal
            .ID = _ID
            .VRM_ID = _VRM_ID
            .TransactionNr = _TransactionNr
            .ManualIn = _ManualIn
            .ARFD4_ID = _ARFD4_ID
            .CardNr = _CardNr
            .LocalTxnDtTime = _LocalTxnDtTime
            .LocalTxnDtTimeAsSaved = _LocalTxnDtTimeAsSaved
            .LocalTxnDtTimeDate = _LocalTxnDtTimeDate
            .ClaimAmt = _ClaimAmt
            .PaidAmt = _PaidAmt
            .DiscountAmt = _DiscountAmt
            .TransactionAmt = _TransactionAmt
            .InsertStfpID = _InsertStfpID
            .InsertDt = _InsertDt
        End With

        Return retVal
    End Function

    ''' <summary>
    ''' With isNew False nothing is assigned, so the key, parent id and stamps stay at their default
    ''' values until the caller fills them. With isNew True the key is created first, then the
    ''' stamps, then the defaults that attach the record to parentGuid.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)
        MyBase.New()
        If isNew Then
            SetKey()
            SetInsertStamps()
            SetDefaultValues(parentGuid)
        End If
    End Sub

#Region " Risk items not yet stored "
    '3 cases for D9 search:
    'Case 1: PAN (card) and transaction date are provided. Result list on D9 will be filtered on these two.
    '            Selecting a transaction on D9 brings up values for 
    '                card #
    '                transaction date
    '                transaction id
    '            if the redemption was removed or corrected, transaction amount, and the processing date and result code from web service will be shown.
    'Case 2: Selecting an item from the D9 transactions list brings up 
    '                transaction id
    '                transaction date
    '                card #
    'Case 3: If no values are provided they are retrieved via the web service. The amount may not match the 
    '             remaining balance on the card because of merchant corrections and this must be explicitly noted


    Private _cardNumber As String = String.Empty
    ''' <summary>
    ''' The setter stores the text as given; the getter strips dashes and reformats on every read,
    ''' so text holding anything Convert.ToDecimal cannot parse makes the read throw. Reading
    ''' DisplayPAN in manual mode also overwrites this same field.
    ''' </summary>
    Public Property CardNumber() As String
        Get
            If _cardNumber.Length > 0 Then
                ' Fills from the right around a dash, so "1234567812345678" displays as
                ' "12345678-12345678". Dashes already in _cardNumber are ignored.
                Return Convert.ToDecimal(_cardNumber.Replace("-", "")).ToString("########-########")
            End If
            Return String.Empty
        End Get
        Set(ByVal value As String)
            _cardNumber = value
        End Set
    End Property

    Private _isValidTransactionNumber As Boolean? = True
    ''' <summary>
    ''' Starts as True; TransactionNumber sets it to Nothing whenever the number changes, and
    ''' SetRedemptionValues sets it back to True.
    ''' </summary>
    Public Property IsValidTransactionNumber() As Boolean?
        Get
            Return _isValidTransactionNumber
        End Get
        Set(ByVal value As Boolean?)
            _isValidTransactionNumber = value
        End Set
    End Property

    Private _recNew As Boolean = False
    Public Property RecNew() As Boolean
        Get
            Return _recNew
        End Get
        Set(ByVal value As Boolean)
            _recNew = value
        End Set
    End Property

    Private _redemptionDateString As String = String.Empty
    Public Property RedemptionDateString() As String
        Get
            Return _redemptionDateString
        End Get
        Set(ByVal value As String)
            _redemptionDateString = value
        End Set
    End Property


    Private _redemptionAmountString As String = String.Empty
    Public Property RedemptionAmountString() As String
        Get
            Return _redemptionAmountString
        End Get
        Set(ByVal value As String)
            _redemptionAmountString = value
        End Set
    End Property

    Private _D4 As String = String.Empty
    ''' <summary>
    ''' The getter always returns the literal "D4"; the setter only reassigns its own parameter, so
    ''' neither the field nor the returned value changes.
    ''' </summary>
    Public Property D4() As String
        Get
            Return "D4"
        End Get
        Set(ByVal value As String)
            value = "D4"
        End Set
    End Property

    Private _E2 As String = String.Empty
    ''' <summary>
    ''' Same pattern as D4: the getter always returns "E2" and assigning a value leaves everything
    ''' unchanged.
    ''' </summary>
    Public Property E2() As String
        Get
            Return "E2"
        End Get
        Set(ByVal value As String)
            value = "E2"
        End Set
    End Property


    Private _mrcCdManual As String = String.Empty
    ''' <summary>
    ''' Reads and writes the same _MRCCd field as the MRCCd property. When ManualIn is True the
    ''' setter stores an empty string instead of the given value; when it is False or Nothing the
    ''' value is stored.
    ''' </summary>
    Public Property MRCCdManual() As String
        Get
            Return _MRCCd
        End Get
        Set(ByVal value As String)
            If ManualIn Then
                _MRCCd = String.Empty
            Else
                _MRCCd = value
            End If
        End Set
    End Property

    Private _POSCCManual As String = String.Empty
    ''' <summary>
    ''' Shares _POSCC with POSCC; a manual record always ends up with an empty value through this
    ''' setter, whatever is passed in.
    ''' </summary>
    Public Property POSCCManual() As String
        Get
            Return _POSCC
        End Get
        Set(ByVal value As String)
            If ManualIn Then
                _POSCC = String.Empty
            Else
                _POSCC = value
            End If
        End Set
    End Property

    Private _TerminalManual As String = String.Empty
    ''' <summary>
    ''' Shares _Terminal with Terminal; like the other Manual setters, it empties the value for
    ''' manual records and stores it otherwise.
    ''' </summary>
    Public Property TerminalManual() As String
        Get
            Return _Terminal
        End Get
        Set(ByVal value As String)
            If ManualIn Then
                _Terminal = String.Empty
            Else
                _Terminal = value
            End If

        End Set
    End Property

#End Region

#Region " Set Values Methods "
    ''' <summary>
    ''' ManualIn starts as False, so a new record's display properties work on the display-only
    ''' fields until the flag is switched on.
    ''' </summary>
    Private Sub SetDefaultValues(ByVal parentGuid As Guid)
        VRM_ID = parentGuid
        TransactionNr = String.Empty
        ManualIn = False
    End Sub

    Private Sub SetKey()
        ID = Guid.NewGuid
    End Sub

    ''' <summary>
    ''' InsertStfpID gets a fresh random Guid here, and InsertDt takes local time from Now.
    ''' </summary>
    Private Sub SetInsertStamps()
        InsertStfpID = Guid.NewGuid
        InsertDt = Now
    End Sub

    ''' <summary>
    ''' A dt equal to Date.MinValue marks no redemption date: the date and amount strings are left
    ''' as they were, but the card number is still stored and the transaction number is still marked
    ''' valid. Both strings are formatted in the current culture, the amount with the "c" currency
    ''' format.
    ''' </summary>
    Private Sub SetRedemptionValues(ByVal dt As Date, ByVal amount As Decimal, ByVal cardNumber As String)
        If Not dt.Equals(Date.MinValue) Then
            RedemptionDateString = dt.ToString("MM/dd/yyyy")
            RedemptionAmountString = amount.ToString("c")
        End If
        CardNumber = cardNumber
        IsValidTransactionNumber = True

    End Sub

#End Region

#Region " Methods "
    ''' <summary>
    ''' Changing the number discards everything derived from the previous number: validity becomes
    ''' unknown and the card number and redemption strings are emptied.
    ''' </summary>
    Public Property TransactionNumber() As String
        Get
            ' Nothing in TransactionNr reads as an empty string. Only the isNew constructor
            ' and this setter make it an empty string.
            Return If(TransactionNr, String.Empty).Trim
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                value = String.Empty
            End If
            ' The comparison is exact and untrimmed, so " 123" and "123" count as different and
            ' still clear the derived values, even though the getter would return both as "123".
            If Not value.Equals(TransactionNr) Then
                _TransactionNr = value
                IsValidTransactionNumber = Nothing
                _cardNumber = String.Empty
                _redemptionAmountString = String.Empty
                _redemptionDateString = String.Empty
            End If
        End Set
    End Property

#End Region

#Region " Validation "

    ''' <summary>
    ''' Runs through the self-validation hook and only adds results; it never throws for missing
    ''' data. Each result carries a code, the field list shown to the user, and the property name.
    ''' </summary>
    <SelfValidation()> _
    Public Sub Validate(ByVal results As ValidationResults)
        ' Reading DisplayPAN here uses the same ManualIn choice as the screen, and in manual mode
        ' the read also rewrites the card number text.
        If String.IsNullOrEmpty(Me.DisplayPAN) Then
            Dim displayField As New List(Of String)
            displayField.Add("PAN")
            results.AddResult(New WICValidationResult(displayField, "9001", Me, "PAN", Nothing, Nothing))
        Else
            ' Only the digit count is checked after dashes are removed: "1234-5678-9012-3456"
            ' passes with 16, while "12345678-9012345" has 15 and gets code 9054 with "16" added
            ' as the expected length.
            If Not (Me.DisplayPAN.Replace("-", "").Length = 16) Then
                Dim displayField As New List(Of String)
                displayField.Add("PAN")
                displayField.Add("16")
                results.AddResult(New WICValidationResult(displayField, "9054", Me, "PAN", Nothing, Nothing))
            End If
        End If

        ' Date.MinValue counts as missing, which matters because ClearFieldValues sets the
        ' non-manual date to Date.MinValue rather than Nothing.
        If (DisplayDate Is Nothing) OrElse (DisplayDate Is Nothing) OrElse (DisplayDate.HasValue AndAlso DisplayDate.Value.Date.Equals(Date.MinValue)) Then
            Dim displayField As New List(Of String)
            displayField.Add("Date")
            results.AddResult(New WICValidationResult(displayField, "9001", Me, "Date", Nothing, Nothing))
        End If

        ' The D4 reason is required unless ManualIn is explicitly True; Nothing is handled like
        ' False here.
        If (Not ManualIn.HasValue) OrElse (Not ManualIn) Then
            ' Guid.Empty is treated like no value, matching ClearFieldValues, which sets this id
            ' to Guid.Empty.
            If (Not ARFD4_ID.HasValue) OrElse (ARFD4_ID = Guid.Empty) Then
                Dim displayField As New List(Of String)
                displayField.Add("D4")
                results.AddResult(New WICValidationResult(displayField, "9001", Me, "D4", Nothing, Nothing))
            End If
        End If
        ' we do not need to be able to set seperately at this time
        ' Case 1: PAN and Transaction date: By choosing either Post Date (date of transaction) and D4 verification reason (no original transaction number) the
        'Me, as the user, is asserting that he/she has( accessed the PAN and Date submitted by a vendor to verify that a transaction ID exists.
        ''Case 2: Transaction ID. Me, the user, is asserting that he/she has accessed the transaction ID  submitted by a vendor to verify that a transaction ID exists.
        'Case 3: Partial: By choosing the D4 verification reason (no original transaction number) the Me, as the user, is asserting that he/she has accessed partial
        'information about a card holder's purchase of  instruments(s) in order to help ensure that the vendor's ID # is a valid ID number

    End Sub

#End Region

#Region " Display Properties "

    ''' <summary>
    ''' In manual mode the getter derives the text from the numeric CardNr and also stores it in
    ''' _cardNumber, so reading this property changes what CardNumber returns. In non-manual mode it
    ''' returns the already formatted _PANAsString.
    ''' </summary>
    Public Overridable Property DisplayPAN() As String
        Get
            Dim retVal As String = String.Empty
            If ManualIn Then
                If _CardNr.HasValue Then
                    Dim firstPart As String
                    Dim lastPart As String
                    ' Numbers longer than 8 digits get a dash before the last 8: 1234567812345678
                    ' becomes "12345678-12345678". Shorter numbers are returned without a dash.
                    If _CardNr.Value.ToString().Length > 8 Then
                        Dim digits As String = _CardNr.Value.ToString().Replace("-", "")
                        ' The decimal's string form has no dashes, so its length equals the length
                        ' of digits and the split point is the same.
                        firstPart = digits.Substring(0, _CardNr.Value.ToString().Length - 8)
                        lastPart = digits.Substring(firstPart.Length, 8)
                        _cardNumber = firstPart & "-" & lastPart
                    Else
                        _cardNumber = _CardNr.Value.ToString()
                    End If
                    retVal = _cardNumber
                End If
            Else
                retVal = _PANAsString
            End If
            Return retVal
        End Get
        Set(ByVal value As String)
            ' A manual PAN is converted to a number, so non-numeric text makes Convert.ToDecimal
            ' throw. Empty input clears both the number and the text instead.
            If ManualIn Then
                If String.IsNullOrEmpty(value) Then
                    _cardNumber = String.Empty
                    _CardNr = Nothing
                    Return
                End If
                Dim digits As String = value.Replace("-", "")
                _CardNr = Convert.ToDecimal(digits)
                ' "1234-5678-9012-3456" becomes the digits "1234567890123456", which are stored as
                ' "12345678-90123456". Input of 8 digits or fewer is kept exactly as typed, dashes
                ' included.
                If digits.Length > 8 Then
                    Dim firstPart As String = digits.Substring(0, digits.Length - 8)
                    Dim lastPart As String = digits.Substring(firstPart.Length, 8)
                    _cardNumber = firstPart & "-" & lastPart
                Else
                    _cardNumber = value
                End If
            Else
                ' The non-manual path never converts to a number, so any text is accepted and only
                ' dashes are moved; Validate later checks the digit count.
                If String.IsNullOrEmpty(value) Then
                    _PANAsString = String.Empty
                    Return
                End If
                Dim digits As String = value.Replace("-", "")
                If digits.Length > 8 Then
                    Dim firstPart As String = digits.Substring(0, digits.Length - 8)
                    Dim lastPart As String = digits.Substring(firstPart.Length, 8)
                    _PANAsString = firstPart & "-" & lastPart
                Else
                    _PANAsString = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' In manual mode the getter returns the full date and time of _LocalTxnDtTime, not only its
    ''' date, so DisplayDate and DisplayTime read the same value.
    ''' </summary>
    Public Overridable Property DisplayDate() As Date?
        Get
            If _ManualIn Then
                If _LocalTxnDtTime.HasValue Then
                    Return _LocalTxnDtTime.Value.DateTime
                Else
                    Return Nothing
                End If
            Else
                Return _nullableDate
            End If
        End Get
        Set(ByVal value As Date?)
            ' Setting the date in manual mode keeps any time already set: with 14:30 at +02:00
            ' stored, a new day keeps 14:30 and +02:00. With nothing stored, the value starts at
            ' midnight with the offset the DateTimeOffset constructor derives from the date's
            ' Kind.
            If _ManualIn Then
                If value.HasValue Then
                    If Not _LocalTxnDtTime.HasValue Then
                        _LocalTxnDtTime = New DateTimeOffset(value.Value.Date)
                    Else
                        _LocalTxnDtTime = New DateTimeOffset(New Date(value.Value.Year, value.Value.Month, value.Value.Day) + _LocalTxnDtTime.Value.TimeOfDay, _LocalTxnDtTime.Value.Offset)
                    End If
                Else
                    _LocalTxnDtTime = Nothing
                End If
            Else
                ' Non-manual dates are truncated to midnight and stored apart from the time, which
                ' lives in _nullableTime.
                If value.HasValue Then
                    _nullableDate = value.Value.Date
                Else
                    _nullableDate = Nothing
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shares _LocalTxnDtTime with DisplayDate in manual mode, so setting the date and then the
    ''' time, or the time and then the date, ends with both parts kept.
    ''' </summary>
    Public Overridable Property DisplayTime() As Date?
        Get
            If ManualIn Then
                If _LocalTxnDtTime.HasValue Then
                    Return _LocalTxnDtTime.Value.DateTime
                Else
                    Return Nothing
                End If
            Else
                Return _nullableTime
            End If
        End Get
        Set(ByVal value As Date?)
            If ManualIn Then
                ' With no stored date yet, the time is attached to today's local date and offset;
                ' otherwise only the time of day changes, for example 09:15 on the stored day
                ' becomes 14:30 on that same day.
                If value.HasValue Then
                    If Not _LocalTxnDtTime.HasValue Then
                        _LocalTxnDtTime = New DateTimeOffset(Date.Now.Date + value.Value.TimeOfDay, DateTimeOffset.Now.Offset)
                    Else
                        _LocalTxnDtTime = New DateTimeOffset(_LocalTxnDtTime.Value.Date + value.Value.TimeOfDay, _LocalTxnDtTime.Value.Offset)
                    End If
                ElseIf _LocalTxnDtTime.HasValue Then
                    ' Clearing the time keeps the date at midnight and the previous offset.
                    _LocalTxnDtTime = New DateTimeOffset(_LocalTxnDtTime.Value.Date, _LocalTxnDtTime.Value.Offset)
                End If
            Else
                ' The non-manual value is turned into text and parsed back with the current
                ' culture; a failed parse or an empty value stores Nothing.
                If value.HasValue AndAlso Not String.IsNullOrEmpty(CStr(value.Value)) AndAlso value.HasValue Then
                    Dim parsedTime As Date
                    If Date.TryParse(CStr(value.Value), parsedTime) Then
                        _nullableTime = parsedTime
                    Else
                        _nullableTime = Nothing
                    End If
                Else
                    _nullableTime = Nothing
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Manual records show the persisted ClaimAmt; others show a display-only value. Both are
    ''' formatted with "c" in the current culture, and an empty string means no value.
    ''' </summary>
    Public Overridable Property DisplayClaimedAmt() As String
        Get
            If ManualIn Then
                If _ClaimAmt.HasValue Then
                    Return _ClaimAmt.Value.ToString("c")
                Else
                    Return String.Empty
                End If
            ElseIf _NullableClaimedAmt.HasValue Then
                Return _NullableClaimedAmt.Value.ToString("c")
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            If ManualIn Then
                If Not String.IsNullOrEmpty(value) Then
                    Dim amount As Decimal
                    ' Currency style in the current culture accepts symbols and grouping, so under
                    ' a culture using "$" and comma grouping "$1,234.50" becomes 1234.50. Text
                    ' that does not parse clears the amount rather than keeping the previous one.
                    If Decimal.TryParse(value, System.Globalization.NumberStyles.Currency, System.Globalization.CultureInfo.CurrentCulture, amount) Then
                        _ClaimAmt = amount
                    Else
                        _ClaimAmt = Nothing
                    End If
                Else
                    _ClaimAmt = Nothing
                End If
            Else
                If Not String.IsNullOrEmpty(value) Then
                    Dim amount As Decimal
                    If Decimal.TryParse(value, System.Globalization.NumberStyles.Currency, System.Globalization.CultureInfo.CurrentCulture, amount) Then
                        _NullableClaimedAmt = amount
                    Else
                        _NullableClaimedAmt = Nothing
                    End If
                Else
                    _NullableClaimedAmt = Nothing
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as DisplayClaimedAmt, switching between the persisted PaidAmt and the
    ''' display-only paid amount on ManualIn.
    ''' </summary>
    Public Overridable Property DisplayPaidAmt() As String
        Get
            If ManualIn Then
                If _PaidAmt.HasValue Then
                    Return _PaidAmt.Value.ToString("c")
                Else
                    Return String.Empty
                End If
            ElseIf _NullablePaidAmt.HasValue Then
                Return _NullablePaidAmt.Value.ToString("c")
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            If ManualIn Then
                If Not String.IsNullOrEmpty(value) Then
                    Dim amount As Decimal
                    If Decimal.TryParse(value, System.Globalization.NumberStyles.Currency, System.Globalization.CultureInfo.CurrentCulture, amount) Then
                        _PaidAmt = amount
                    Else
                        _PaidAmt = Nothing
                    End If
                Else
                    _PaidAmt = Nothing
                End If
            Else
                If Not String.IsNullOrEmpty(value) Then
                    Dim amount As Decimal
                    If Decimal.TryParse(value, System.Globalization.NumberStyles.Currency, System.Globalization.CultureInfo.CurrentCulture, amount) Then
                        _NullablePaidAmt = amount
                    Else
                        _NullablePaidAmt = Nothing
                    End If
                Else
                    _NullablePaidAmt = Nothing
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern again for the discount: manual records edit the persisted DiscountAmt, others
    ''' the display-only copy.
    ''' </summary>
    Public Overridable Property DisplayDiscountAmt() As String
        Get
            If ManualIn Then
                If _DiscountAmt.HasValue Then
                    Return _DiscountAmt.Value.ToString("c")
                Else
                    Return String.Empty
                End If
            ElseIf _NullableDiscountAmt.HasValue Then
                Return _NullableDiscountAmt.Value.ToString("c")
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            If ManualIn Then
                If Not String.IsNullOrEmpty(value) Then
                    Dim amount As Decimal
                    If Decimal.TryParse(value, System.Globalization.NumberStyles.Currency, System.Globalization.CultureInfo.CurrentCulture, amount) Then
                        _DiscountAmt = amount
                    Else
                        _DiscountAmt = Nothing
                    End If
                Else
                    _DiscountAmt = Nothing
                End If
            Else
                If Not String.IsNullOrEmpty(value) Then
                    Dim amount As Decimal
                    If Decimal.TryParse(value, System.Globalization.NumberStyles.Currency, System.Globalization.CultureInfo.CurrentCulture, amount) Then
                        _NullableDiscountAmt = amount
                    Else
                        _NullableDiscountAmt = Nothing
                    End If
                Else
                    _NullableDiscountAmt = Nothing
                End If
            End If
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

    Public Overridable Property MRCDescription() As String
        Get
            Return _MRCCodeDescription
        End Get
        Set(ByVal value As String)
            _MRCCodeDescription = value
        End Set
    End Property

    Public Overridable Property POSCC() As String
        Get
            Return _POSCC
        End Get
        Set(ByVal value As String)
            _POSCC = value
        End Set
    End Property

    Public Overridable Property Terminal() As String
        Get
            Return _Terminal
        End Get
        Set(ByVal value As String)
            _Terminal = value
        End Set
    End Property

    ''' <summary>
    ''' Not affected by ManualIn; text that is not a whole number within Integer range clears the
    ''' trace number.
    ''' </summary>
    Public Overridable Property DisplayTraceNr() As String
        Get
            If _NullableTraceNr.HasValue Then
                Return _NullableTraceNr.Value.ToString()
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                Dim traceNr As Integer
                If Integer.TryParse(value, traceNr) Then
                    _NullableTraceNr = traceNr
                Else
                    _NullableTraceNr = Nothing
                End If
            Else
                _NullableTraceNr = Nothing
            End If
        End Set
    End Property

    Public Overridable Property ARFD4() As cARFD4
        Get
            Return _arfd4
        End Get
        Set(ByVal value As cARFD4)
            _arfd4 = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other amounts, TransactionAmt is used in both modes and is always the persisted
    ''' field.
    ''' </summary>
    Public Overridable Property DisplayTransAmt() As String
        Get
            If _TransactionAmt.HasValue Then
                Return _TransactionAmt.Value.ToString("c")
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                Dim amount As Decimal
                ' "$" and "-" are removed before parsing with the default number style, so
                ' "-$12.00" is stored as 12.00, and a value whose currency symbol is not "$" may
                ' fail to parse and be cleared.
                If Decimal.TryParse(value.Replace("$", "").Replace("-", ""), amount) Then
                    _TransactionAmt = amount
                Else
                    _TransactionAmt = Nothing
                End If
            Else
                _TransactionAmt = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resets the display fields and the persisted amounts, card number, date and time, and ARFD4
    ''' link. The key, parent id, transaction number, ManualIn, insert stamps, the other saved date
    ''' fields and the validity and redemption values are left unchanged.
    ''' </summary>
    Public Sub ClearFieldValues()
        ' Set to Guid.Empty rather than Nothing; Validate treats both as a missing D4 reason.
        _ARFD4_ID = Guid.Empty
        _nullableTime = Nothing
        _NullableClaimedAmt = Nothing
        _NullableDiscountAmt = Nothing
        _NullablePaidAmt = Nothing
        _POSCC = String.Empty
        _MRCCd = String.Empty
        _MRCCodeDescription = String.Empty
        ' Date.MinValue rather than Nothing, so a non-manual DisplayDate returns Date.MinValue
        ' after clearing, and Validate still reports the date as missing.
        _nullableDate = Date.MinValue
        _PANAsString = String.Empty
        _NullableTraceNr = Nothing
        _Terminal = String.Empty
        _arfd4 = Nothing
        _TransactionAmt = Nothing
        _cardNumber = String.Empty
        _DiscountAmt = Nothing
        _PaidAmt = Nothing
        _ClaimAmt = Nothing
        _TransactionAmt = Nothing
        ' Clearing this one value empties both DisplayDate and DisplayTime for manual records.
        _LocalTxnDtTime = Nothing
        _cardNumber = String.Empty
        _CardNr = Nothing
    End Sub

#End Region
End Class
