Imports TALMEBEX.FoodRuleController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' The price one surveyed vendor asks for one detail product (UPC). Only the key, the survey
    ''' vendor, the detail product, the price, the external flag and the stamps are stored. The
    ''' display values and the cash-value-voucher flag (cvv) come from the detail product's
    ''' supplement; ContainerPeerGroup is the current peer group price of the product's container
    ''' for the vendor's peer group, and DetailProductPG the peer group price of the UPC itself. A
    ''' row without a price is not saved.
    ''' </summary>
    <Serializable(), HasSelfValidation()> _
    Public Class cSurveyProduct
        Inherits cWICBusinessObject

        Private Const MaximumPrice As Decimal = 10000D

#Region "Constructors"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' A stored price with the supplement's display values. The copy keeps the stored row's
        ''' key, stamps and loaded values, so it reports the same new and changed state and can be
        ''' saved in its place.
        ''' </summary>
        Public Sub New(ByVal sp As cSurveyProduct, ByVal dp As cDPSupplement)
            ID = sp.ID
            SV_ID = sp.SV_ID
            DP_ID = sp.DP_ID
            PriceAmt = sp.PriceAmt
            ExternalIn = sp.ExternalIn
            InsertStfpID = sp.InsertStfpID
            InsertDt = sp.InsertDt
            ModifyStfpID = sp.ModifyStfpID
            ModifyDt = sp.ModifyDt
            LocalInsertDt = sp.LocalInsertDt
            LocalModifiedDt = sp.LocalModifiedDt
            LocalModifiedDate = sp.LocalModifiedDate
            ModifiedDate = sp.ModifiedDate
            ModifiedUserName = sp.ModifiedUserName
            For Each original As KeyValuePair(Of String, Object) In sp.OriginalValues
                OriginalValues.Add(original.Key, original.Value)
            Next
            SetSupplementValues(dp)
        End Sub

        ''' <summary>
        ''' A new, unpriced row of the survey vendor svId for the supplement's detail product.
        ''' </summary>
        Public Sub New(ByVal svId As Guid, ByVal dp As cDPSupplement)
            SetKey()
            SetInsertStamps()
            SetModifyStamps()
            SV_ID = svId
            DP_ID = dp.DPId
            SetSupplementValues(dp)
        End Sub

#End Region

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ID() As System.Guid

        Public Overridable Property SV_ID() As System.Guid

        Public Overridable Property DP_ID() As System.Guid

        Public Overridable Property PriceAmt() As System.Nullable(Of System.Decimal)

        Public Overridable Property ExternalIn() As System.Boolean

        Public Overridable Property InsertStfpID() As System.Guid

        Public Overridable Property InsertDt() As System.DateTime

        Public Overridable Property ModifyStfpID() As System.Guid

        Public Overridable Property ModifyDt() As System.DateTime

#End Region

#Region "Display Properties"

        Public Property Quantity() As Nullable(Of Decimal)

        Public Property ContainerSizeCd() As String

        Public Property Description() As String

        Public Property UPC() As String

        ''' <summary>The name of the food category, also the first sort key of the price grid.</summary>
        Public Property Category() As String

        Public Property CategoryGuid() As Guid

        ''' <summary>The product container of the detail product.</summary>
        Public Property ProductContainerID() As Guid

        ''' <summary>True for a cash-value-voucher food; no value when unknown.</summary>
        Public Property cvv() As Nullable(Of Boolean)

        Public Property ContainerPeerGroup() As cContainerPeerGroupReadOnly

        Public Property DetailProductPG() As cDetailProductPGReadOnly

        ''' <summary>Set by the presenter before validation: prices are compared by percent.</summary>
        Public Property IsPercentPricing() As Boolean

        ''' <summary>
        ''' The peer group of the container peer group price; empty without one.
        ''' </summary>
        Public ReadOnly Property PG_ID() As Guid
            Get
                If ContainerPeerGroup Is Nothing Then
                    Return Guid.Empty
                End If
                Return ContainerPeerGroup.PG_ID
            End Get
        End Property

        ''' <summary>
        ''' The price as the grid edits it: empty when there is none; blank text clears the price
        ''' and any other text is read as a number (the grid lets only numeric text through).
        ''' </summary>
        Public Property Price() As String
            Get
                If PriceAmt.HasValue Then
                    Return PriceAmt.Value.ToString("0.00####")
                End If
                Return String.Empty
            End Get
            Set(ByVal value As String)
                If String.IsNullOrWhiteSpace(value) Then
                    PriceAmt = Nothing
                Else
                    PriceAmt = CDec(value.Trim())
                End If
            End Set
        End Property

        Public ReadOnly Property ExternalString() As String
            Get
                Return If(ExternalIn, "Yes", "No")
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Copies the display values, the container and the cash-value-voucher flag from the detail
        ''' product's supplement.
        ''' </summary>
        Private Sub SetSupplementValues(ByVal dp As cDPSupplement)
            Description = dp.Description
            ProductContainerID = dp.PConID
            Quantity = dp.Quantity
            ContainerSizeCd = dp.ContainerSizeCd
            UPC = dp.UPC
            Category = dp.CategoryName
            CategoryGuid = dp.FC_ID
            cvv = dp.CashValueVoucherIn
        End Sub

        Private Sub SetKey()
            ID = Guid.NewGuid
        End Sub

        Private Sub SetInsertStamps()
            InsertStfpID = Guid.NewGuid
            InsertDt = Now
        End Sub

        Private Sub SetModifyStamps()
            ModifyDt = Now
            ModifyStfpID = Guid.NewGuid
        End Sub

        Public Overridable Function CheckIfSaveNeeded() As Boolean
            Return isNew OrElse isChanged
        End Function

        ''' <summary>
        ''' True means the caller may drop this record, because it is neither new nor changed.
        ''' </summary>
        Public Overridable Function RemoveUnchanged() As Boolean
            Return Not (isNew OrElse isChanged)
        End Function

#End Region

#Region "Validation"

        ''' <summary>
        ''' A price may be left out. A given price is not negative and fits the stored precision:
        ''' at most four digits before the decimal point and two after it.
        ''' </summary>
        <SelfValidation()> _
        Public Sub Validate(ByVal results As ValidationResults)
            If PriceAmt.HasValue Then
                Dim amount As Decimal = PriceAmt.Value
                If amount < 0D OrElse amount >= MaximumPrice OrElse Decimal.Round(amount, 2) <> amount Then
                    results.AddResult(New WICValidationResult(New List(Of String) From {"Price"}, "9002", Me, "Price", Nothing, Nothing))
                End If
            End If
        End Sub

#End Region

    End Class

End Namespace
