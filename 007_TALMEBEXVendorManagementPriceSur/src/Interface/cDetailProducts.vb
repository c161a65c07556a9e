Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' A detail product (UPC) of a product container, as the price survey data carries it.
    ''' </summary>
    <Serializable()> _
    Public Class cDetailProducts
        Inherits cWICBusinessObject

        ''' <summary>
        ''' Sets nothing, so ID and PCon_ID start as Guid.Empty and the strings as Nothing until the
        ''' row is filled.
        ''' </summary>
        Public Sub New()
        End Sub

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ID() As System.Guid

        Public Overridable Property PCon_ID() As System.Guid

        Public Overridable Property UPC() As System.String

        Public Overridable Property Description() As System.String

        Public Overridable Property Name() As System.String

        ''' <summary>
        ''' Nothing when no quantity is stored, so read HasValue before Value.
        ''' </summary>
        Public Overridable Property Quantity() As System.Nullable(Of System.Decimal)

        Public Overridable Property ContainerSizeCd() As System.String

#End Region

        ''' <summary>
        ''' A new or changed row makes the dataset's CheckIfSaveNeeded return True at once.
        ''' </summary>
        Public Overridable Function CheckIfSaveNeeded() As Boolean
            Return isNew OrElse isChanged
        End Function

        ''' <summary>
        ''' Exact negation of CheckIfSaveNeeded; True lets the dataset's PruneList remove and
        ''' dispose this row.
        ''' </summary>
        Public Overridable Function RemoveUnchanged() As Boolean
            Return Not (isNew OrElse isChanged)
        End Function

    End Class

End Namespace
