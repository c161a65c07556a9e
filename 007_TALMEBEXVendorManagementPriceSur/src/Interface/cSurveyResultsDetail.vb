Imports TALMEBEX.FoodRuleController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.PeerGroupController.Interface.BusinessEntities

Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' The result of a price survey for one product container and peer group: the number of price
    ''' samples, the calculated price (average or maximum of the unit prices) and standard deviation,
    ''' and the prices an analyst may put in their place. CPG_ID names the container peer group price
    ''' in force when the result was calculated, or the one created when the result was applied;
    ''' OLDCPG_ID the one it replaced. The "Last" values describe the price CPG_ID names and are
    ''' filled in by PopulateAfterRetrieval, together with the description and grouping keys.
    ''' </summary>
    <Serializable()> _
    Public Class cSurveyResultsDetail
        Inherits cWICBusinessObject

#Region "Constructors"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' A new detail of the survey result srId. Key and stamps are set only for a new detail.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal srId As Guid)
            If isNew Then
                SetKey()
                SetInsertStamps()
                SetModifyStamps()
                SR_ID = srId
            End If
        End Sub

#End Region

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ID() As System.Guid

        Public Overridable Property SR_ID() As System.Guid

        Public Overridable Property CPG_ID() As System.Nullable(Of System.Guid)

        Public Overridable Property OLDCPG_ID() As System.Nullable(Of System.Guid)

        Public Overridable Property Sample() As System.Int16

        Public Overridable Property AvgPriceAmt() As System.Nullable(Of System.Decimal)

        Public Overridable Property StandardDeviation() As System.Nullable(Of System.Decimal)

        Public Overridable Property OverridePriceAmt() As System.Nullable(Of System.Decimal)

        Public Overridable Property OverrideStandardDeviation() As System.Nullable(Of System.Decimal)

        Public Overridable Property InsertStfpID() As System.Guid

        Public Overridable Property InsertDt() As System.DateTime

        Public Overridable Property ModifyStfpID() As System.Guid

        Public Overridable Property ModifyDt() As System.DateTime

#End Region

#Region "Display Properties"

        Public Property HasBeenPopulatedAfterRetrieval() As Boolean

        Public Property PG_ID() As Guid

        Public Property PCon_ID() As Guid

        Public Property CategoryGuid() As Guid

        ''' <summary>
        ''' The factor of the container peer group price: the multiple of the price allowed under
        ''' percent pricing (1.10 allows 110 percent), the number of standard deviations allowed above
        ''' the price otherwise.
        ''' </summary>
        Public Property Factor() As Nullable(Of Decimal)

        Public Property Description() As String

        Public Property PeerGroupNumber() As Integer

        Public Property LastDate() As Nullable(Of Date)

        Public Property LastPrice() As Nullable(Of Decimal)

        Public Property LastStdDev() As Nullable(Of Decimal)

        Public Property LastMaxPrice() As Nullable(Of Decimal)

        Public Property SurveyMaxPrice() As Nullable(Of Decimal)

        ''' <summary>Ticked in the results grid: apply this result as the new price.</summary>
        Public Property Include() As Boolean

        ''' <summary>The number of samples of all details shown in this detail's grid row.</summary>
        Public Property AverageSample() As Integer

        ''' <summary>Description, then peer group number.</summary>
        Public ReadOnly Property SortString() As String
            Get
                Return If(Description, String.Empty).PadRight(200) & PeerGroupNumber.ToString("00000")
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Fills the description, the grouping keys, the factor and the "Last" values from the
        ''' container peer group price this detail refers to, and the maximum prices: under percent
        ''' pricing the price times Factor, otherwise the price plus Factor standard deviations (the
        ''' price alone while either is missing).
        ''' </summary>
        Public Sub PopulateAfterRetrieval(ByVal product As cProductReadOnly, ByVal container As cProdContainerReadOnly, _
                                          ByVal cpgRo As cContainerPeerGroupReadOnly, ByVal peerGroup As cPeerGroup, _
                                          ByVal isPercentPricing As Boolean)
            PG_ID = cpgRo.PG_ID
            PCon_ID = cpgRo.PCon_ID
            Factor = cpgRo.Factor
            If product IsNot Nothing Then
                CategoryGuid = product.FC_ID
                Description = product.Name
            End If
            If container IsNot Nothing AndAlso Not String.IsNullOrEmpty(container.FIDc) Then
                Description = container.FIDc
            End If
            If peerGroup IsNot Nothing Then
                PeerGroupNumber = peerGroup.PeerGroupNumber
            End If
            LastDate = cpgRo.EffectiveDt
            LastPrice = cpgRo.PriceAmt
            LastStdDev = cpgRo.StandardDeviation
            LastMaxPrice = MaximumPrice(cpgRo.PriceAmt, cpgRo.StandardDeviation, isPercentPricing)
            SurveyMaxPrice = MaximumPrice(AvgPriceAmt, StandardDeviation, isPercentPricing)
            HasBeenPopulatedAfterRetrieval = True
        End Sub

        Private Function MaximumPrice(ByVal price As Nullable(Of Decimal), ByVal standardDeviation As Nullable(Of Decimal), ByVal isPercentPricing As Boolean) As Nullable(Of Decimal)
            If Not price.HasValue Then
                Return Nothing
            End If
            If Not Factor.HasValue Then
                Return price
            End If
            If isPercentPricing Then
                Return price.Value * Factor.Value
            End If
            If Not standardDeviation.HasValue Then
                Return price
            End If
            Return price.Value + Factor.Value * standardDeviation.Value
        End Function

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

    End Class

End Namespace
