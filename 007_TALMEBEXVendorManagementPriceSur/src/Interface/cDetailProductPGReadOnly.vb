Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' The peer group price of one detail product (UPC), with its standard deviation, as the
    ''' price comparison report reads it. EffectiveDt is shown in local time; EffectiveDtAsSaved
    ''' keeps the stored value so an unedited date goes back unchanged, and EffectiveDtDate is the
    ''' plain date.
    ''' </summary>
    <Serializable()> _
    Public Class cDetailProductPGReadOnly
        Inherits cWICBusinessObject

        Public Sub New()
        End Sub

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ID() As System.Guid

        Public Overridable Property DP_ID() As System.Guid

        Public Overridable Property PG_ID() As System.Guid

        Public Overridable Property SubCatLevelIn() As System.Boolean

        Public Overridable Property PriceAmt() As System.Decimal

        Public Overridable Property StandardDeviation() As System.Nullable(Of System.Decimal)

        Public Overridable Property Factor() As System.Nullable(Of System.Decimal)

        Public Overridable Property EffectiveDt() As System.DateTimeOffset

        Public Overridable Property EffectiveDtAsSaved() As System.DateTimeOffset

        Public Overridable Property EffectiveDtDate() As System.DateTime

        Public Overridable Property InsertStfpID() As System.Guid

        Public Overridable Property InsertDt() As System.DateTime

        Public Overridable Property ModifyStfpID() As System.Guid

        Public Overridable Property ModifyDt() As System.DateTime

#End Region

        Public Overridable Function CheckIfSaveNeeded() As Boolean
            Return isNew OrElse isChanged
        End Function

        Public Overridable Function RemoveUnchanged() As Boolean
            Return Not (isNew OrElse isChanged)
        End Function

    End Class

End Namespace
