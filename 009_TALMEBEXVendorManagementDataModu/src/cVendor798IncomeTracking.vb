' Represents one income tracking line for a vendor, linked through Vend_ID. It holds a transaction
' date, line code, description, amount, and an optional received date and received amount. The
' isNew constructor sets the key, the insert and modify stamps and the defaults. AmountDisplay and
' DisplayDate present Amount and TransactionDt in editable form. Validate checks the required
' fields and checks that the received amount and received date are given together.
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

<Serializable()> _
<HasSelfValidation()> _
Public Class cVendor798IncomeTracking
   Inherits cWICBusinessObject

   Public Sub New()
       MyBase.New()
   End Sub


   ''' <summary>
   ''' With isNew False every field keeps its type default, including an Amount of 0, which
   ''' AmountDisplay reads as empty.
   ''' </summary>
   Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)

       MyBase.New()

       If isNew Then
           SetKey()
           SetInsertStamps()
           SetModifyStamps()
           SetDefaultValues(parentGuid)
       End If

   End Sub

#Region " Scalar Properties"


   Public Overridable Property ID() As Guid
   Public Overridable Property TransactionDt() As DateTime
   Public Overridable Property LineCd() As String
   Public Overridable Property Description() As String
   Public Overridable Property Amount() As Decimal
   Public Overridable Property ReceivedDt() As Nullable(Of DateTime)
   Public Overridable Property ReceivedAmt() As Nullable(Of Decimal)
   Public Overridable Property Vend_ID() As Nullable(Of Guid)


   ''' <summary>
   ''' The "s" format gives yyyy-MM-ddTHH:mm:ss, so ordinal string order matches date order.
   ''' </summary>
   Public ReadOnly Property SortString As String
       Get
           Return TransactionDt.ToString("s")
       End Get
   End Property

   Public Overridable Property InsertStfpID() As Guid
   Public Overridable Property InsertDt() As DateTime
   Public Overridable Property ModifyStfpID() As Guid
   Public Overridable Property ModifyDt() As DateTime


#End Region

#Region "Methods"

   Public Overridable Function CheckIfSaveNeeded() As Boolean

       Return isNew OrElse isChanged

   End Function

   Public Overridable Function RemoveUnchanged() As Boolean

       Return Not (isNew OrElse isChanged)

   End Function

#End Region


   Public Overridable Function CloneMe() As cVendor798IncomeTracking
       Dim o As cVendor798IncomeTracking
       o = New cVendor798IncomeTracking
       With o
           .ID = Me.ID
           .TransactionDt = Me.TransactionDt
           .LineCd = Me.LineCd
           .Description = Me.Description
           .Amount = Me.Amount
           .ReceivedDt = Me.ReceivedDt
           .ReceivedAmt = Me.ReceivedAmt
           .Vend_ID = Me.Vend_ID
           .InsertStfpID = Me.InsertStfpID
           .InsertDt = Me.InsertDt
           .ModifyStfpID = Me.ModifyStfpID
           .ModifyDt = Me.ModifyDt
       End With
       Return o
   End Function

#Region "   Lookups"

#End Region

#Region "   Property Display Overrides"

   Public Property AmountDisplay() As Nullable(Of Decimal)
       Get
           ' Zero or negative amounts fall through and return Nothing, so Validate reports Amount
           ' as missing for them. For example, a stored -5 reads back as empty.
           If Amount > 0 Then Return Amount
       End Get
       Set(ByVal Value As Nullable(Of Decimal))
           If Value.HasValue Then
               Amount = Value
           Else
               Amount = 0
           End If
       End Set
   End Property

   Public Property DisplayDate() As String
       Get
           ' Only the date part is shown, and in a custom format the slash becomes the current
           ' culture's date separator. Writing the text back through the setter sets the time to
           ' midnight.
           Return TransactionDt.ToString("MM/dd/yyyy")
       End Get
       Set(ByVal value As String)
           ' DateTime.Parse reads the text using the current culture and throws a FormatException
           ' on text it cannot read, including an empty string.
           TransactionDt = DateTime.Parse(value)
       End Set
   End Property

#End Region

#Region "   Private Methods"

   Private Sub SetDefaultValues(ByVal parentGuid As Guid)
       Me.Vend_ID = parentGuid
       ' New lines default to the current moment with the time included; SortString keeps the time
       ' but DisplayDate drops it.
       Me.TransactionDt = DateTime.Now
       ' An empty line code fails Validate, so a value must be chosen before saving.
       Me.LineCd = String.Empty
   End Sub

   Private Sub SetKey()
       Me.ID = Guid.NewGuid
   End Sub

   Private Sub SetModifyStamps()
       Me.ModifyDt = Now()
       Me.ModifyStfpID = Guid.NewGuid
   End Sub

   Private Sub SetInsertStamps()
       Me.InsertStfpID = Guid.NewGuid
       Me.InsertDt = Now()
   End Sub

#End Region


   <SelfValidation()> _
   Public Sub Validate(ByVal results As ValidationResults)

       If String.IsNullOrEmpty(LineCd) Then
           Dim r As List(Of String) = New List(Of String)
           r.Add("798 Line")
           results.AddResult(New WICValidationResult(r, "9001", Me, "798 Line"))
       End If

       ' Nothing and whitespace-only text both add the same Description result.
       If Not Description Is Nothing Then
           If String.IsNullOrEmpty(Description.Trim()) Then
               Dim r As List(Of String) = New List(Of String)
               r.Add("Description")
               results.AddResult(New WICValidationResult(r, "9001", Me, "Description"))
           End If
       Else
               Dim r As List(Of String) = New List(Of String)
               r.Add("Description")
               results.AddResult(New WICValidationResult(r, "9001", Me, "Description"))

       End If

       If Not AmountDisplay.HasValue Then
           Dim r As List(Of String) = New List(Of String)
           r.Add("Amount")
           results.AddResult(New WICValidationResult(r, "9001", Me, "Amount"))
       End If

       ' The received amount and received date must be given together. Supplying exactly one of
       ' them adds a result, with the label of the missing field listed first.
       If ReceivedAmt.HasValue And Not ReceivedDt.HasValue Then
           Dim r As List(Of String) = New List(Of String)
           r.Add("Received Date")
           r.Add("Received Amount")
           results.AddResult(New WICValidationResult(r, "9003", Me, "Received Date"))
       End If

       If Not ReceivedAmt.HasValue And ReceivedDt.HasValue Then
           Dim r As List(Of String) = New List(Of String)
           r.Add("Received Amount")
           r.Add("Received Date")
           results.AddResult(New WICValidationResult(r, "9003", Me, "Received Amount"))
       End If
   End Sub

End Class
