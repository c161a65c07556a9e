Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' The price of a product container for one peer group from an effective date on, with its
    ''' standard deviation and the factor that turns the price into the maximum allowed price.
    ''' Applying survey results writes these rows.
    ''' </summary>
    <Serializable()> _
    Public Class cContainerPeerGroup
        Inherits cWICBusinessObject

        Public Sub New()
        End Sub

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ID() As System.Guid

        Public Overridable Property PG_ID() As System.Guid

        Public Overridable Property PCon_ID() As System.Guid

        Public Overridable Property EffectiveDt() As System.DateTime

        Public Overridable Property PriceAmt() As System.Decimal

        Public Overridable Property StandardDeviation() As System.Nullable(Of System.Decimal)

        Public Overridable Property Factor() As System.Nullable(Of System.Decimal)

        Public Overridable Property InsertStfpID() As System.Guid

        Public Overridable Property InsertDt() As System.DateTime

        Public Overridable Property ModifyStfpID() As System.Guid

        Public Overridable Property ModifyDt() As System.DateTime

#End Region

        Public Overridable Function CheckIfSaveNeeded() As Boolean
            Return isNew OrElse isChanged
        End Function

        ''' <summary>
        ''' True means the caller may drop this record, because it is neither new nor changed.
        ''' </summary>
        Public Overridable Function RemoveUnchanged() As Boolean
            Return Not (isNew OrElse isChanged)
        End Function

    End Class

End Namespace
