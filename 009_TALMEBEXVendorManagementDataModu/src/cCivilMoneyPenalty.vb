' Models one penalty installment tied to a parent investigation, with due and paid amounts and
' dates, insert and modify stamps, and wrapper properties for editing screens. The isNew
' constructor gives a fresh object its key, stamps and parent link, while the parameterless one
' leaves every field at its default. DueDtDisplay and PaidAmtDisplay translate between the stored
' fields and editable nullable values, and PaidAmtDisplay is the only setter that raises
' PropertyChanged. Enterprise Library runs Validate because of the SelfValidation attribute; it
' checks the due fields and checks that the paid date and paid amount are entered together.
Imports System
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

<Serializable()> _
<HasSelfValidation()> _
Public Class cCivilMoneyPenalty
    Inherits cWICBusinessObject
    Implements System.ComponentModel.INotifyPropertyChanged

#Region "Properties"
    Private _ID As System.Guid
    Private _VInv_ID As System.Guid
    Private _DueDt As System.DateTime
    Private _DueAmt As System.Nullable(Of Decimal)
    Private _PaidDt As System.Nullable(Of System.DateTime)
    Private _PaidAmt As System.Nullable(Of Decimal)
    Private _InsertStfpID As System.Guid
    Private _InsertDt As System.DateTime
    Private _ModifyStfpID As System.Guid
    Private _ModifyDt As System.DateTime
#End Region

#Region "Accessors"
    Public Overridable Property ID() As System.Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As System.Guid)
            _ID = value
        End Set
    End Property

    Public Overridable Property VInv_ID() As System.Guid
        Get
            Return _VInv_ID
        End Get
        Set(ByVal value As System.Guid)
            _VInv_ID = value
        End Set
    End Property

    Public Overridable Property DueDt() As System.DateTime
        Get
            Return _DueDt
        End Get
        Set(ByVal value As System.DateTime)
            _DueDt = value
        End Set
    End Property

    Public Overridable Property DueAmt() As System.Nullable(Of Decimal)
        Get
            Return _DueAmt
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            _DueAmt = value
        End Set
    End Property

    Public Overridable Property PaidDt() As System.Nullable(Of System.DateTime)
        Get
            Return _PaidDt
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            _PaidDt = value
        End Set
    End Property

    Public Overridable Property PaidAmt() As System.Nullable(Of Decimal)
        Get
            Return _PaidAmt
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            _PaidAmt = value
        End Set
    End Property

    Public Overridable Property InsertStfpID() As System.Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As System.Guid)
            _InsertStfpID = value
        End Set
    End Property

    Public Overridable Property InsertDt() As System.DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As System.DateTime)
            _InsertDt = value
        End Set
    End Property

    Public Overridable Property ModifyStfpID() As System.Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal value As System.Guid)
            _ModifyStfpID = value
        End Set
    End Property

    Public Overridable Property ModifyDt() As System.DateTime
        Get
            Return _ModifyDt
        End Get
        Set(ByVal value As System.DateTime)
            _ModifyDt = value
        End Set
    End Property

#End Region

#Region "Methods"

    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return (Me.isNew OrElse Me.isChanged)
    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (Me.isNew OrElse Me.isChanged)
    End Function

    Public Overridable Function CloneMe() As cCivilMoneyPenalty
        Return New cCivilMoneyPenalty() With {.ID = _ID, _
             .VInv_ID = _VInv_ID, _
             .DueDt = _DueDt, _
             .DueAmt = _DueAmt, _
             .PaidDt = _PaidDt, _
             .PaidAmt = _PaidAmt, _
             .InsertStfpID = _InsertStfpID, _
             .InsertDt = _InsertDt, _
             .ModifyStfpID = _ModifyStfpID, _
             .ModifyDt = _ModifyDt}
    End Function


#End Region

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The parent is stored even when isNew is False. For a new object the steps run in this order:
    ''' key, insert stamps, modify stamps, then defaults. The last step reads parent.ID, so passing
    ''' Nothing with isNew True throws a NullReferenceException after the key and stamps are already
    ''' set. DueDt is not set here and stays at DateTime.MinValue, which DueDtDisplay reports as no
    ''' date.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parent As cVendorInvestigation)
        _parent = parent
        If isNew Then
            Me.SetKey()
            Me.SetInsertStamps()
            Me.SetModifyStamps()
            SetDefaultValues(parent)
        End If
    End Sub
    ''' <summary>
    ''' Subtracts PaidAmt from StartingBalance, not from DueAmt. StartingBalance 500 and PaidAmt 125
    ''' give 375, and with no PaidAmt the result is the full 500. A paid amount above the balance
    ''' gives a negative result.
    ''' </summary>
    Public ReadOnly Property BalanceDue() As Decimal
        Get
            Dim value As Decimal

            If PaidAmt.HasValue Then
                value = StartingBalance - PaidAmt.Value
            Else
                value = StartingBalance
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' Neither constructor sets it and CloneMe does not copy it, so it stays 0 until a caller
    ''' assigns it.
    ''' </summary>
    Private _StartingBalance As Decimal
    Public Property StartingBalance() As Decimal
        Get
            Return _StartingBalance
        End Get
        Set(value As Decimal)
            _StartingBalance = value
        End Set
    End Property

    ''' <summary>
    ''' Turns an absent PaidDt into DateTime.MinValue, giving a non-nullable value that sorts before
    ''' any real date.
    ''' </summary>
    Public ReadOnly Property PaidDate() As DateTime
        Get
            Dim value As DateTime

            If PaidDt.HasValue Then
                value = PaidDt.Value
            Else
                value = DateTime.MinValue
            End If

            Return value
        End Get
    End Property
    ''' <summary>
    ''' DateTime.MinValue in DueDt stands for no date: the getter reports it as Nothing, and the
    ''' setter writes MinValue back when given Nothing. A real date round-trips unchanged, and
    ''' Validate relies on this mapping to catch a missing due date.
    ''' </summary>
    Public Property DueDtDisplay() As System.Nullable(Of DateTime)
        Get
            Dim value As System.Nullable(Of DateTime)

            If DueDt.Equals(DateTime.MinValue) Then
                value = Nothing
            Else
                value = New Nullable(Of DateTime)(DueDt)
            End If

            Return value
        End Get
        Set(value As System.Nullable(Of DateTime))
            If value.HasValue Then
                DueDt = Convert.ToDateTime(value)
            Else
                DueDt = DateTime.MinValue
            End If
        End Set
    End Property
    Private Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises PropertyChanged under the name PaidAmt, not PaidAmtDisplay, so only listeners bound
    ''' to PaidAmt hear about the change. Setting PaidAmt directly raises nothing, and BalanceDue
    ''' gets no notification of its own.
    ''' </summary>
    Public Property PaidAmtDisplay() As System.Nullable(Of Decimal)
        Get
            Return PaidAmt
        End Get
        Set(value As System.Nullable(Of Decimal))

            PaidAmt = value
            OnPropertyChanged("PaidAmt")
        End Set
    End Property

    ''' <summary>
    ''' Set by the second constructor or by this setter; CloneMe does not copy it.
    ''' </summary>
    Private _parent As cVendorInvestigation
    Public Property Parent() As cVendorInvestigation
        Get
            Return _parent
        End Get
        Set(value As cVendorInvestigation)
            _parent = value
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Private Sub SetDefaultValues(ByVal parent As cVendorInvestigation)
        VInv_ID = parent.ID
    End Sub

    Private Sub SetKey()
        ID = System.Guid.NewGuid()
    End Sub

    ''' <summary>
    ''' InsertStfpID receives a freshly generated Guid rather than a value passed in, and InsertDt
    ''' receives the local clock time from Now().
    ''' </summary>
    Private Sub SetInsertStamps()
        InsertStfpID = System.Guid.NewGuid()
        InsertDt = Now()
    End Sub

    Private Sub SetModifyStamps()
        ModifyDt = Now()
        ModifyStfpID = System.Guid.NewGuid()
    End Sub

    ''' <summary>
    ''' Adds one result for each failed rule, each built with the code string 9001 and with the
    ''' field label used as both message parameter and key. The checks are independent, so several
    ''' results can come back at once. PaidAmt 100 with no PaidDt adds Date Paid, PaidDt with no
    ''' PaidAmt adds Amt Collected, and both absent adds neither.
    ''' </summary>
    <SelfValidation()> _
    Public Sub Validate(ByVal results As ValidationResults)

        If (Not DueDtDisplay.HasValue) Then
            Dim keyValue As String = "Due Date"

            Dim msgParams As New List(Of String)
            msgParams.Add(keyValue)

            results.AddResult(New WICValidationResult(msgParams, "9001", Me, keyValue, Nothing, Nothing))
        End If

        If (Not DueAmt.HasValue) Then
            Dim keyValue As String = "Installment Amt Due"

            Dim msgParams As New List(Of String)
            msgParams.Add(keyValue)

            results.AddResult(New WICValidationResult(msgParams, "9001", Me, keyValue, Nothing, Nothing))
        End If

        If (PaidAmt.HasValue) Then
            If (Not PaidDt.HasValue()) Then
                Dim keyValue As String = "Date Paid"

                Dim msgParams As New List(Of String)
                msgParams.Add(keyValue)

                results.AddResult(New WICValidationResult(msgParams, "9001", Me, keyValue, Nothing, Nothing))
            End If
        End If

        If (PaidDt.HasValue) Then
            If (Not PaidAmt.HasValue) Then
                Dim keyValue As String = "Amt Collected"

                Dim msgParams As New List(Of String)
                msgParams.Add(keyValue)

                results.AddResult(New WICValidationResult(msgParams, "9001", Me, keyValue, Nothing, Nothing))
            End If
        End If

    End Sub

End Class
