Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' One price sample of a survey calculation: the price a vendor asks for a product container,
    ''' counted under a peer group. Price / Quantity is the unit price.
    ''' </summary>
    Public Class SamplesCustom

        Public Property PCon_ID() As Guid

        Public Property PG_ID() As Guid

        Public Property Price() As Decimal

        Public Property Quantity() As Decimal

    End Class

End Namespace
