' Represents one food line of a parent record, identified by VIAct_ID, with begin, end, invoice,
' sold and WIC-sold quantities and a shelf price. The flagged constructor gives a new line its own
' key, insert stamps and parent id. TotalQuantity, TotalCost and WicCost are computed from the
' stored quantities and price. Validate reads IsEBT to decide which lookup ids must be filled,
' then checks sales against stock. CloneMe copies only the eleven persisted fields.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
<Serializable(), HasSelfValidation()> _
Public Class cVendorInvestFood
Inherits cWICBusinessObject

#Region " Constructors "
Sub New()
Call MyBase.New()
End Sub
''' <summary>
''' With isNew False no step runs, so every Guid stays Guid.Empty until the caller sets it. With
''' True, the key, then the stamps, then the parent id are assigned.
''' </summary>
Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)
Call MyBase.New()
If (isNew) Then
	Call SetKey()
	Call SetInsertStamps()
	Call SetDefaultValues(parentGuid)
End If

End Sub

#End Region


#Region " Declarations "

#Region " Private "
Dim _ID As Guid
Dim _VIAct_ID As Guid
Dim _BeginQty As System.Nullable(Of System.Int16)
Dim _EndQty As System.Nullable(Of System.Int16)
Dim _InvoiceQty As System.Nullable(Of System.Int16)
Dim _SoldQty As System.Nullable(Of System.Int16)
Dim _WICSoldQty As System.Nullable(Of System.Int16)
Dim _ShelfPriceAmt As System.Nullable(Of decimal)
Dim _InsertStfpID As Guid
Dim _InsertDt As Date
Dim _DP_ID As Guid

#End Region

#End Region

#Region " Methods "

''' <summary>
''' These two always return opposite values, both built from the base class's isNew and isChanged
''' flags.
''' </summary>
Public Overridable Function CheckIfSaveNeeded() As Boolean
Return (isNew OrElse isChanged)
End Function
Public Overridable Function RemoveUnchanged() As Boolean
Return Not (isNew OrElse isChanged)
End Function
   
''' <summary>
''' FC_ID, Prod_Id, PCon_ID and IsEBT are not copied, so the copy has Guid.Empty and Nothing there
''' and can validate differently from the source. Values are set through the overridable properties.
''' </summary>
Public Overridable Function CloneMe() As cVendorInvestFood
Dim c As new cVendorInvestFood()
c.ID = _ID
c.VIAct_ID = _VIAct_ID
c.BeginQty = _BeginQty
c.EndQty = _EndQty
c.InvoiceQty = _InvoiceQty
c.SoldQty = _SoldQty
c.WICSoldQty = _WICSoldQty
c.ShelfPriceAmt = _ShelfPriceAmt
c.InsertStfpID = _InsertStfpID
c.InsertDt = _InsertDt
c.DP_ID = _DP_ID
Return c
End Function

#Region " Private "

#End Region


#End Region


#Region " Properties "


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


Public Overridable Property BeginQty() As System.Nullable(Of System.Int16)
Get
	Return _BeginQty
End Get
Set(ByVal value As System.Nullable(Of System.Int16))
	_BeginQty = value
End Set
End Property


Public Overridable Property EndQty() As System.Nullable(Of System.Int16)
Get
	Return _EndQty
End Get
Set(ByVal value As System.Nullable(Of System.Int16))
	_EndQty = value
End Set
End Property


Public Overridable Property InvoiceQty() As System.Nullable(Of System.Int16)
Get
	Return _InvoiceQty
End Get
Set(ByVal value As System.Nullable(Of System.Int16))
	_InvoiceQty = value
End Set
End Property


Public Overridable Property SoldQty() As System.Nullable(Of System.Int16)
Get
	Return _SoldQty
End Get
Set(ByVal value As System.Nullable(Of System.Int16))
	_SoldQty = value
End Set
End Property


Public Overridable Property WICSoldQty() As System.Nullable(Of System.Int16)
Get
	Return _WICSoldQty
End Get
Set(ByVal value As System.Nullable(Of System.Int16))
	_WICSoldQty = value
End Set
End Property


Public Overridable Property ShelfPriceAmt() As System.Nullable(Of decimal)
Get
	Return _ShelfPriceAmt
End Get
Set(ByVal value As System.Nullable(Of decimal))
	_ShelfPriceAmt = value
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

   
Public Overridable Property DP_ID() As Guid
Get
	Return _DP_ID
End Get
Set(ByVal value As Guid)
	_DP_ID = value
End Set
End Property

#Region " Private "

#End Region


#End Region


#Region " Validation "

#Region " Overrides "

#End Region 'Overrides

#End Region ' Validation

#Region " Properties "

''' <summary>
''' These ids and IsEBT are read only by Validate. The three Guids start as Guid.Empty, which
''' Validate treats as missing.
''' </summary>
Private _pcon_id As Guid = Guid.Empty
Private _fc_id As Guid = Guid.Empty
Private _prod_id As Guid = Guid.Empty
Public Property FC_ID() As Guid
	Get
		Return _fc_id
	End Get
	Set(ByVal value As Guid)
		_fc_id = value
	End Set
End Property

Public Property Prod_Id() As Guid
	Get
		Return _prod_id
	End Get
	Set(ByVal value As Guid)
		_prod_id = value

	End Set
End Property


Public Property PCon_ID() As Guid
	Get
		Return _pcon_id
	End Get
	Set(ByVal value As Guid)
		_pcon_id = value

	End Set
End Property

Private _isEBT As Nullable(Of Boolean)
Public Property IsEBT() As Nullable(Of Boolean)
	Get
		Return _isEBT
	End Get
	Set(ByVal value As Nullable(Of Boolean))
		_isEBT = value
	End Set
End Property

#End Region

#Region " Private "

''' <summary>
''' Turns a null quantity into 0 and widens it to Integer. For example, Nothing gives 0 and 7 gives
''' 7.
''' </summary>
Private Function Unnull(ByVal value As Nullable(Of Int16)) As Integer
	Dim val As Integer
	If value.HasValue Then
		val = Convert.ToInt32(value)
	End If
	Return val

End Function

Private Sub SetDefaultValues(ByVal parentGuid As Guid)
	Me.VIAct_ID = parentGuid
End Sub
Private Sub SetKey()
	Me.ID = System.Guid.NewGuid
End Sub
Private Sub SetInsertStamps()
	Me.InsertStfpID = System.Guid.NewGuid
	Me.InsertDt = Now
End Sub

   
''' <summary>
''' EndQty is not used in this total.
''' </summary>
Public ReadOnly Property TotalQuantity() As Nullable(Of Integer)

	Get
		Dim TotQty As Nullable(Of Integer) = Nothing
		' A total is returned only when BeginQty, InvoiceQty, SoldQty and WICSoldQty all have
		' values; otherwise the result is Nothing. For example, Begin 10, Invoice 5, Sold 3 and
		' WIC 2 give 10 + 5 - (3 + 2) = 10.
		If Me.BeginQty.HasValue Then
			If Me.InvoiceQty.HasValue Then
				If Me.SoldQty.HasValue Then
					If Me.WICSoldQty.HasValue Then
						TotQty = CInt(Unnull(Me.BeginQty) + Unnull(Me.InvoiceQty) - (Unnull(Me.SoldQty) + Unnull(Me.WICSoldQty)))
					End If
				End If
			End If
		End If
		Return TotQty
	End Get
End Property

Public ReadOnly Property TotalCost() As decimal

	Get
		Dim totCost As decimal = Nothing
		' A Nothing quantity leaves the cost at 0. A null ShelfPriceAmt converts to 0, so a
		' quantity of 10 at price 1.25 gives 12.50, and at no price gives 0.
		If Not (Me.TotalQuantity Is Nothing) Then
			totCost = Me.TotalQuantity.Value * Convert.ToDecimal(Me.ShelfPriceAmt)
		End If

		Return totCost
	End Get
End Property
#End Region

#Region " Validation "

#Region " Overrides "
   <SelfValidationAttribute()> _
Public Sub Validate(ByVal results As Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults)

	'cannot have 'over sale" of WIC food II in Vendor Investigation
	Dim msg As List(Of String)

	' ebt or not
	If Me.IsEBT.HasValue AndAlso Me.IsEBT.Value Then
		' This branch runs only when IsEBT is True. Comparing a Guid with Nothing tests for
		' Guid.Empty. Each missing id adds its own "9001" result naming that field, so up to three
		' results can be added here.
		If Me.FC_ID = Nothing Then
			msg = New List(Of String)
			msg.Add("Category")
			results.AddResult(New WICValidationResult(msg, "9001", Me, "Category", Nothing, Nothing))
		End If

		If Me.Prod_Id = Nothing Then
			msg = New List(Of String)
			msg.Add("Subcategory")
			results.AddResult(New WICValidationResult(msg, "9001", Me, "Subcategory", Nothing, Nothing))
		End If

		If Me.DP_ID = Nothing Then
			msg = New List(Of String)
			msg.Add("UPC/PLU")
			results.AddResult(New WICValidationResult(msg, "9001", Me, "UPC/PLU", Nothing, Nothing))

		End If
	Else
		' A null or False IsEBT lands here. This branch requires PCon_ID and DP_ID instead of the
		' category pair.
		If Me.PCon_ID = Nothing Then
			msg = New List(Of String)
			msg.Add("Food Item")
			results.AddResult(New WICValidationResult(msg, "9001", Me, "Food Item", Nothing, Nothing))
		End If
		If Me.DP_ID = Nothing Then
			msg = New List(Of String)
			msg.Add("Detailed Product")
			results.AddResult(New WICValidationResult(msg, "9001", Me, "Detailed Product", Nothing, Nothing))
		End If

	End If

	' This check runs for both branches, and null quantities count as 0. For example, Begin 10,
	' Invoice 5 and End 4 leave 11 available. Sold 8 plus WIC 4 makes 12, which is more than 11,
	' so a "20008" result is added against "Detailed Product" with an empty message list.
	If Unnull(Me.SoldQty) + Unnull(Me.WICSoldQty) > Unnull(Me.BeginQty) + Unnull(Me.InvoiceQty) - Unnull(Me.EndQty) Then
		msg = New List(Of String)
		results.AddResult(New WICValidationResult(msg, "20008", Me, "Detailed Product", Nothing, Nothing))

	End If

End Sub


#End Region 'Overrides

#End Region ' Validation
   
	''' <summary>
	''' Unlike TotalQuantity, this never returns a null result. A null count or price counts as 0,
	''' so WIC 2 at 1.25 gives 2.50.
	''' </summary>
	Public ReadOnly Property WicCost() As Decimal
		Get
		Return Unnull(Me.WICSoldQty) * Convert.ToDecimal(Me.ShelfPriceAmt)


		End Get
	End Property
End Class
