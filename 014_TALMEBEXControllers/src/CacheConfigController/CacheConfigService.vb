Imports TALMEBEX.CacheConfigController.Interface.Services
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.FoodRuleController.Interface.Services
Imports TALMEBEX.VendorManagementController.Services

Namespace CacheConfigController.Services

    ''' <summary>
    ''' Answers for the cached tables held by the food rule and vendor services.
    ''' </summary>
    Public Class CacheConfigService
        Implements ICacheConfigService

        Private ReadOnly _foodRuleService As IFoodRuleService
        Private ReadOnly _vendorService As VendorService

        ''' <param name="foodRuleService">The food tables asked about by IsDataAvailable.</param>
        ''' <param name="vendorService">The service whose owner cache UpdateOwner drops.</param>
        Public Sub New(ByVal foodRuleService As IFoodRuleService, ByVal vendorService As VendorService)
            _foodRuleService = foodRuleService
            _vendorService = vendorService
        End Sub

        ''' <summary>
        ''' Food is available once the food categories can be read and there is at least one.
        ''' </summary>
        Public Function IsDataAvailable(ByVal table As eCacheConfigTable) As Boolean Implements ICacheConfigService.IsDataAvailable
            Select Case table
                Case eCacheConfigTable.Food
                    Return _foodRuleService.GetFoodCategories(False, False).Count > 0
                Case Else
                    Return False
            End Select
        End Function

        Public Sub UpdateOwner() Implements ICacheConfigService.UpdateOwner
            _vendorService.ResetOwners()
        End Sub

    End Class

End Namespace
