' Holds one violation found during a vendor investigation action: its date, violation type key,
' sanction points, points end date, details and three optional yes/no answers. Display properties
' turn the stored sentinels into Nothing, so a blank field shows empty. The sentinels are
' Date.MinValue for dates and anything below 1 for points. Validate reads those same display
' properties. IsInCurrentFederalFiscalYear checks the violation date against the
' October-to-October year containing today.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities

Imports TALMEBEX.Infrastructure.Interface.Process

<Serializable()> _
<HasSelfValidation()> _
Public Class cVendorInvActViolation
    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _VIAct_ID As Guid
    Private _ViolationDt As Date
    Private _VVio_ID As Guid
    Private _SanctionPts As Short
    ''' <summary>
    ''' Nullable, unlike ViolationDt, so either Nothing or Date.MinValue can mean no end date;
    ''' PtsEndDtDisplay maps both to Nothing.
    ''' </summary>
    Private _PtsEndDt As Nullable(Of Date)
    Private _Details As String
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    Private _PatternEstablishedIn As Nullable(Of Boolean)
    Private _NotificationSentIn As Nullable(Of Boolean)
    Private _DocumentedNonNotificationIn As Nullable(Of Boolean)

    Public Sub New()
    End Sub

    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    Public Overridable Property VIAct_ID() As Guid
        Get
            Return _VIAct_ID
        End Get
        Set(ByVal value As Guid)
            _VIAct_ID = value
        End Set
    End Property

    Public Overridable Property ViolationDt() As Date
        Get
            Return _ViolationDt
        End Get
        Set(ByVal value As Date)
            _ViolationDt = value
        End Set
    End Property

    Public Overridable Property VVio_ID() As Guid
        Get
            Return _VVio_ID
        End Get
        Set(ByVal value As Guid)
            _VVio_ID = value
        End Set
    End Property

    Public Overridable Property SanctionPts() As Short
        Get
            Return _SanctionPts
        End Get
        Set(ByVal value As Short)
            _SanctionPts = value
        End Set
    End Property

    Public Overridable Property PtsEndDt() As Nullable(Of Date)
        Get
            Return _PtsEndDt
        End Get
        Set(ByVal value As Nullable(Of Date))
            _PtsEndDt = value
        End Set
    End Property

    Public Overridable Property Details() As String
        Get
            Return _Details
        End Get
        Set(ByVal value As String)
            _Details = value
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
    ''' Whether the violation established a pattern; Nothing when not answered. The two flags below
    ''' record whether the vendor was notified, or why not.
    ''' </summary>
    Public Overridable Property PatternEstablishedIn() As Nullable(Of Boolean)
        Get
            Return _PatternEstablishedIn
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            _PatternEstablishedIn = value
        End Set
    End Property

    Public Overridable Property NotificationSentIn() As Nullable(Of Boolean)
        Get
            Return _NotificationSentIn
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            _NotificationSentIn = value
        End Set
    End Property

    Public Overridable Property DocumentedNonNotificationIn() As Nullable(Of Boolean)
        Get
            Return _DocumentedNonNotificationIn
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            _DocumentedNonNotificationIn = value
        End Set
    End Property

    ''' <summary>
    ''' Leaf version: answers only from isNew and isChanged, and RemoveUnchanged below is its exact
    ''' negation.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Dim blnResult As Boolean
        blnResult = isNew OrElse isChanged

        Return blnResult

    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (isNew OrElse isChanged)
    End Function

    ''' <summary>
    ''' Copies every stored field, including the nullable answers as they are, so Nothing stays
    ''' Nothing in the copy.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorInvActViolation
        Dim myObj As New cVendorInvActViolation

        myObj.ID = _ID
        myObj.VIAct_ID = _VIAct_ID
        myObj.ViolationDt = _ViolationDt
        myObj.VVio_ID = _VVio_ID
        myObj.SanctionPts = _SanctionPts
        myObj.PtsEndDt = _PtsEndDt
        myObj.Details = _Details
        myObj.InsertStfpID = _InsertStfpID
        myObj.InsertDt = _InsertDt
        myObj.PatternEstablishedIn = _PatternEstablishedIn
        myObj.NotificationSentIn = _NotificationSentIn
        myObj.DocumentedNonNotificationIn = _DocumentedNonNotificationIn

        Return myObj
    End Function

    ''' <summary>
    ''' Only the key, insert stamps and parent link are set for a new record. ViolationDt starts at
    ''' Date.MinValue, which ViolationDtDisplay reports as Nothing until a date is entered.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)
        If isNew Then
            SetKey()
            SetInsertStamps()
            SetDefaultValues(parentGuid)
        End If
    End Sub
    ''' <summary>
    ''' With no violation date, dtChkDate keeps Date.MaxValue, which no range can contain, so the
    ''' function returns False.
    ''' </summary>
    Public Function IsInCurrentFederalFiscalYear() As Boolean
        ' This function returns True if ViolationDt() is within the Federal Fiscal Year of the current date.
        ' This is done by determining the starting and ending dates of the fiscal year.
        ' The actual range check is then performed by a "between" check that includes the start date.

        Dim dtChkDate As Date = Date.MaxValue
        Dim dtRngMin As Date
        Dim dtRngMax As Date

        ' Make sure we have a date to check.
        If ViolationDtDisplay.HasValue Then dtChkDate = ViolationDtDisplay

        ' Determine the range to check.
        dtRngMin = New Date((Date.Now.Year - 1), 10, 1)
        ' Worked case: on a day in March of year Y the range is 1 October Y-1 up to 1 October Y.
        ' On a day in November of year Y, Date.Now is later than 1 October Y, so both bounds move
        ' forward. The range then becomes 1 October Y up to 1 October Y+1.
        dtRngMax = New Date(Date.Now.Year, 10, 1)
        ' In a single-line If, the colon puts both assignments under Then, so the two bounds only
        ' ever shift together.
        If Date.Now > dtRngMax Then dtRngMin = dtRngMin.AddYears(1) : dtRngMax = dtRngMax.AddYears(1)

        ' Check whether or not our date is in the target range. (Start date included, end date excluded.)
        Return ((dtChkDate >= dtRngMin) AndAlso (dtChkDate < dtRngMax))
    End Function

    ''' <summary>
    ''' The getter returns Nothing both when PtsEndDt is Nothing and when it holds Date.MinValue.
    ''' Comparing Nothing with MinValue yields Nothing, which If treats as false, so PtsEndDt
    ''' itself, Nothing, is returned.
    ''' </summary>
    Public Property PtsEndDtDisplay() As Nullable(Of Date)
        Get
            If PtsEndDt = Date.MinValue Then Return Nothing
            Return PtsEndDt
        End Get
        Set(ByVal value As Nullable(Of Date))
            If value.HasValue Then
                PtsEndDt = [Convert].ToDateTime(value)
            Else
                PtsEndDt = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Zero or negative points display as blank. The setter stores 0 for Nothing or any value below
    ''' 1, so entering -3 stores 0, which the getter then reports as Nothing.
    ''' </summary>
    Public Property SanctionPtsDisplay() As Nullable(Of Short)
        Get
            If SanctionPts < 1 Then Return Nothing
            Return [Convert].ToInt16(SanctionPts)
        End Get
        Set(ByVal value As Nullable(Of Short))
            If value.HasValue AndAlso [Convert].ToInt16(value) >= 1 Then
                SanctionPts = [Convert].ToInt16(value)
            Else
                SanctionPts = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing to the non-nullable ViolationDt stores Date.MinValue, which the getter
    ''' reports as Nothing, so clearing the field round-trips.
    ''' </summary>
    Public Property ViolationDtDisplay() As Nullable(Of Date)
        Get
            If ViolationDt.Equals(Date.MinValue) Then Return Nothing
            Return [Convert].ToDateTime(ViolationDt)
        End Get
        Set(ByVal value As Nullable(Of Date))
            If value.HasValue Then
                ViolationDt = [Convert].ToDateTime(value)
            Else
                ViolationDt = Nothing
            End If
        End Set
    End Property

    Private Sub SetDefaultValues(ByVal parentGuid As Guid)
        VIAct_ID = parentGuid
    End Sub

    Private Sub SetKey()
        ID = System.Guid.NewGuid()
    End Sub
    Private Sub SetInsertStamps()
        InsertStfpID = System.Guid.NewGuid()
        InsertDt = Now
    End Sub


    ''' <summary>
    ''' A missing violation date or type each adds a 9001 result. The end-date rule adds 9022 and
    ''' lists both field labels. It runs only when a violation date exists and compares date parts
    ''' only, so an end date on the same day passes whatever its time.
    ''' </summary>
    <SelfValidation()> _
    Public Sub Validate(ByVal results As ValidationResults)
        Dim lstFields As List(Of String)
        Dim lstFieldsGrp1 As List(Of String)

        If Not ViolationDtDisplay.HasValue Then
            lstFields = New List(Of String)
            lstFields.Add("Violation Date")
            results.AddResult(New WICValidationResult(lstFields, "9001", Me, "Violation Date", Nothing, Nothing))
        End If

        ' There should be a violation.
        If VVio_ID = Guid.Empty Then
            lstFields = New List(Of String)
            lstFields.Add("Violation Type")
            results.AddResult(New WICValidationResult(lstFields, "9001", Me, "Violation Type", Nothing, Nothing))
        End If

        ' Perform the rest of the validations only if ViolationDtDisplay has a real value.
        If ViolationDtDisplay.HasValue Then

            ' End date can not be before the violation date.
            If PtsEndDtDisplay.HasValue AndAlso ViolationDt.Date > PtsEndDt.Value.Date Then
                lstFieldsGrp1 = New List(Of String)
                lstFieldsGrp1.Add("Points End Date")
                lstFieldsGrp1.Add("Violation Date")
                results.AddResult(New WICValidationResult(lstFieldsGrp1, "9022", Me, "Points End Date", Nothing, Nothing))
            End If

        End If
    End Sub

End Class
