Imports TALMEBEX.FoodRuleController.Interface.BusinessEntities

Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' A food product (sub-category) with its category number, for product lists sorted by
    ''' category and sub-category.
    ''' </summary>
    Public Class cProductReadOnlyPlus

        Public Property cProductReadOnly() As cProductReadOnly

        Public Property ID() As Guid

        Public Property FC_ID() As Guid

        Public Property Status() As String

        Public Property SubCategoryDisplayNumberAndName() As String

        Public Property SubCategoryNr() As Short

        Public Property CategoryNbr() As Byte

        ''' <summary>
        ''' Category number, sub-category number and name; the blank entry (no name, numbers 0)
        ''' sorts first.
        ''' </summary>
        Public ReadOnly Property SortString() As String
            Get
                Return CategoryNbr.ToString("000") & SubCategoryNr.ToString("00000") & If(SubCategoryDisplayNumberAndName, String.Empty)
            End Get
        End Property

    End Class

End Namespace
