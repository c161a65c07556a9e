Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' A container peer group price as the survey screens read it: every price row a product
    ''' container has had for a peer group, the newest effective date being the current price.
    ''' </summary>
    <Serializable()> _
    Public Class cContainerPeerGroupReadOnly
        Inherits cWICBusinessObject

        Public Sub New()
        End Sub

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ContainerPeerGroupID() As System.Guid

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

        ''' <summary>
        ''' Container, peer group, effective date and modify date, in that order and of fixed width.
        ''' Sorted descending, the rows of one container and peer group come together with the
        ''' newest price first.
        ''' </summary>
        Public ReadOnly Property SortString() As String
            Get
                Return PCon_ID.ToString("N") & PG_ID.ToString("N") & _
                    EffectiveDt.ToString("yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture) & _
                    ModifyDt.ToString("yyyyMMddHHmmssfff", Globalization.CultureInfo.InvariantCulture)
            End Get
        End Property

        Public Overridable Function CheckIfSaveNeeded() As Boolean
            Return isNew OrElse isChanged
        End Function

        Public Overridable Function RemoveUnchanged() As Boolean
            Return Not (isNew OrElse isChanged)
        End Function

    End Class

End Namespace
