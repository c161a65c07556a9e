' Represents one vendor sales report for a period, with food stamp sales, eligible food sales and
' a proof code. The isNew constructor stamps a fresh record and clears the optional period and
' amounts. The string DisplayDate property reads and writes RecordedDt. Validate runs through the
' Enterprise Library self-validation attributes and adds a result for each broken date or amount
' rule. CheckIfSaveNeeded, RemoveUnchanged and CloneMe let a caller decide what to save, prune or
' copy; the first two depend only on the base class isNew and isChanged flags.
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.VendorManagement.ControllerInterface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

<Serializable(), HasSelfValidation()> Public Class cVendorSales
    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _RecordedDt As Date
    Private _Vend_ID As Guid
    Private _ProofFSSalesCd As String
    ''' <summary>
    ''' Nullable so that an amount not yet entered stays distinct from zero; Validate skips any rule
    ''' whose inputs are Nothing.
    ''' </summary>
    Private _EligibleFoodSales As Nullable(Of Decimal)
    Private _SalesBeginDt As Nullable(Of Date)
    Private _SalesEndDt As Nullable(Of Date)
    Private _FoodStampSales As Nullable(Of Decimal)
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    Private _ModifyStfpID As Guid
    Private _ModifyDt As Date

    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)

        ' For a new record, ID and both stamp Guids are freshly generated and RecordedDt and both
        ' stamp dates take the current time. The period and amounts are set to Nothing, so no date
        ' or amount rule fires until they are entered.
        If isNew Then
            Me.ID = Guid.NewGuid
            Me.InsertStfpID = Guid.NewGuid
            Me.InsertDt = Now
            Me.ModifyDt = Now
            Me.ModifyStfpID = Guid.NewGuid
            Me.RecordedDt = DateTime.Now
            Vend_ID = parentGuid
            SalesBeginDt = New Date?
            SalesEndDt = New Date?
            FoodStampSales = New Decimal?
            EligibleFoodSales = New Decimal?
        End If
    End Sub


    ''' <summary>
    ''' The getter formats RecordedDt as month/day/year, e.g. 7 March 2021 gives 03/07/2021; in a
    ''' custom format the slash becomes the culture's date separator.
    ''' </summary>
    Public Property DisplayDate() As String
        Get
            Return RecordedDt.ToString("MM/dd/yyyy")

        End Get
        Set(ByVal value As String)
            Dim recordday As Date
            ' Parsing follows the current culture. Text that cannot be parsed, including empty
            ' text, sets RecordedDt to DateTime.MinValue instead of throwing.
            If Date.TryParse(value, recordday) Then
                Me.RecordedDt = recordday
            Else
                Me.RecordedDt = DateTime.MinValue

            End If

        End Set
    End Property

    ''' <summary>
    ''' Each rule is checked on its own and appends its own result, so one call can report several
    ''' errors; nothing is thrown and no field is changed.
    ''' </summary>
    <SelfValidation()> _
    Public Sub Validate(ByVal results As ValidationResults)


        'End date must be greater than Begin Date

        If (SalesBeginDt IsNot Nothing) AndAlso (SalesEndDt IsNot Nothing) Then

            ' Equal dates also fail here, e.g. a begin and end of 1 March gives code 29660.
            If (SalesEndDt.Value <= SalesBeginDt.Value) Then
                Dim lFieldNames As New List(Of String)
                lFieldNames.Add("Sales End date")
                lFieldNames.Add("Sales Start date")
                results.AddResult(New WICValidationResult(lFieldNames, "29660", Me, "Sales End Date", Nothing, Nothing))
            End If

        End If

        'If the End Date is provided, Begin Date must be provided

        If SalesEndDt IsNot Nothing Then
            ' A begin date alone is allowed; only an end date without a begin date is rejected.
            If SalesBeginDt Is Nothing Then
                Dim lFieldNames As New List(Of String)
                lFieldNames.Add("Sales Begin Date")
                results.AddResult(New WICValidationResult(lFieldNames, "9001", Me, "Sales Begin Date", Nothing, Nothing))
            End If
        End If


        'Begin date are first day of the month.
        If SalesBeginDt IsNot Nothing Then
            ' The begin date must be day 1 of its month, e.g. 2 March 2021 fails with 29800.
            If SalesBeginDt.Value.Day <> 1 Then
                Dim lFieldNames As New List(Of String)
                lFieldNames.Add("Begin Date")
                lFieldNames.Add("First day")
                results.AddResult(New WICValidationResult(lFieldNames, "29800", Me, "Begin Date", Nothing, Nothing))
            End If

            ' The comparison is against the current date and time, so a begin date of today at
            ' midnight passes.
            If SalesBeginDt.Value > Date.Now Then
                Dim lFieldNames As New List(Of String)
                lFieldNames.Add("Begin Date")
                results.AddResult(New WICValidationResult(lFieldNames, "9024", Me, "Begin Date", Nothing, Nothing))
            End If
        End If
        'End date are last day of the month. End Date cannot be future date

        If SalesEndDt IsNot Nothing Then
            ' The end date must be the last day of its month. DaysInMonth accounts for leap years,
            ' so 29 February 2020 passes while 28 February 2020 fails with 29800.
            If SalesEndDt.Value.Day <> Date.DaysInMonth(SalesEndDt.Value.Year, SalesEndDt.Value.Month) Then
                Dim lFieldNames As New List(Of String)
                lFieldNames.Add("End Date")
                lFieldNames.Add("Last day")
                results.AddResult(New WICValidationResult(lFieldNames, "29800", Me, "End Date", Nothing, Nothing))
            End If

            ' Date.Now carries the time of day, so an end date on the last day of the current
            ' month passes only once that day has begun; on 15 March, an end date of 31 March
            ' fails with 9024.
            If SalesEndDt.Value > Date.Now Then
                Dim lFieldNames As New List(Of String)
                lFieldNames.Add("End Date")
                results.AddResult(New WICValidationResult(lFieldNames, "9024", Me, "End Date", Nothing, Nothing))
            End If
        End If

        'Eligible Food Sales Amount is smaller than Food stamp sales 

        If FoodStampSales IsNot Nothing Then
            ' Both amounts must be present for this rule. Equal amounts pass, e.g. eligible 500
            ' against food stamp 500, while 400 against 500 gives 29801.
            If EligibleFoodSales IsNot Nothing Then
                If (EligibleFoodSales.Value < FoodStampSales.Value) Then
                    Dim lFieldNames As New List(Of String)
                    lFieldNames.Add("Food Stamp Eligible Sales")
                    lFieldNames.Add("Food Stamp Sales")
                    results.AddResult(New WICValidationResult(lFieldNames, "29801", Me, "Food Stamp Eligible Sales", Nothing, Nothing))
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Leaves every field at its default; CloneMe builds on this before copying values in.
    ''' </summary>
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

    Public Overridable Property RecordedDt() As Date
        Get
            Return _RecordedDt
        End Get
        Set(ByVal value As Date)
            _RecordedDt = value
        End Set
    End Property

    Public Overridable Property Vend_ID() As Guid
        Get
            Return _Vend_ID
        End Get
        Set(ByVal value As Guid)
            _Vend_ID = value
        End Set
    End Property

    Public Overridable Property ProofFSSalesCd() As String
        Get
            Return _ProofFSSalesCd
        End Get
        Set(ByVal value As String)
            _ProofFSSalesCd = value
        End Set
    End Property

    Public Overridable Property EligibleFoodSales() As Nullable(Of Decimal)
        Get
            Return _EligibleFoodSales
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _EligibleFoodSales = value
        End Set
    End Property

    Public Overridable Property SalesBeginDt() As Nullable(Of Date)
        Get
            Return _SalesBeginDt
        End Get
        Set(ByVal value As Nullable(Of Date))
            _SalesBeginDt = value
        End Set
    End Property

    Public Overridable Property SalesEndDt() As Nullable(Of Date)
        Get
            Return _SalesEndDt
        End Get
        Set(ByVal value As Nullable(Of Date))
            _SalesEndDt = value
        End Set
    End Property

    Public Overridable Property FoodStampSales() As Nullable(Of Decimal)
        Get
            Return _FoodStampSales
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _FoodStampSales = value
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

    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal value As Guid)
            _ModifyStfpID = value
        End Set
    End Property

    Public Overridable Property ModifyDt() As Date
        Get
            Return _ModifyDt
        End Get
        Set(ByVal value As Date)
            _ModifyDt = value
        End Set
    End Property

    ''' <summary>
    ''' Decides from the base class new and changed flags only, since this class has no child lists
    ''' to inspect.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return MyBase.isNew OrElse MyBase.isChanged
    End Function

    ''' <summary>
    ''' Exact negation of CheckIfSaveNeeded: True means the record is neither new nor changed, so a
    ''' caller may drop it.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (MyBase.isNew OrElse MyBase.isChanged)
    End Function

    ''' <summary>
    ''' Copies each declared field into an instance from the parameterless constructor; the base
    ''' class new and changed flags are not carried over.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorSales
        Return New cVendorSales() With {.ID = _ID, .RecordedDt = _RecordedDt, .Vend_ID = _Vend_ID, .ProofFSSalesCd = _ProofFSSalesCd, .EligibleFoodSales = _EligibleFoodSales, .SalesBeginDt = _SalesBeginDt, .SalesEndDt = _SalesEndDt, .FoodStampSales = _FoodStampSales, .InsertStfpID = _InsertStfpID, .InsertDt = _InsertDt, .ModifyStfpID = _ModifyStfpID, .ModifyDt = _ModifyDt}
    End Function
End Class
