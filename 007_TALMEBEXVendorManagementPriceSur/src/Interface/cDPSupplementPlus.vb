Imports TALMEBEX.FoodRuleController.Interface.BusinessEntities

Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' A detail product's supplement with the dates copied out for filtering, and whether any
    ''' container peer group price exists for its container (HasPGP).
    ''' </summary>
    Public Class cDPSupplementPlus

        Public Property DPId() As Guid

        Public Property Description() As String

        Public Property EffectiveDt() As Date

        Public Property EndDt() As Nullable(Of Date)

        Public Property HasPGP() As Boolean

        Public Property DPSupplement() As cDPSupplement

    End Class

End Namespace
