Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' Conversions of nullable values for comparisons.
    ''' </summary>
    Public NotInheritable Class MyConvert

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The value, or the type's default (0, False, Date.MinValue) when there is none.
        ''' </summary>
        Public Shared Function Nullable(Of T As Structure)(ByVal value As Nullable(Of T)) As T
            If value.HasValue Then
                Return value.Value
            End If
            Return Nothing
        End Function

    End Class

End Namespace
