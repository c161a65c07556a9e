Imports TALMEBEX.FoodRuleController.Interface.BusinessEntities

Namespace FoodRuleController.Interface.Services

    ''' <summary>
    ''' The food list: categories, their products (sub-categories), the products' containers and the
    ''' containers' detail products (UPCs). A blank entry, when asked for, comes first; activeOnly
    ''' leaves out retired rows.
    ''' </summary>
    Public Interface IFoodRuleService

        ''' <summary>
        ''' The container of a detail product, or Nothing for an unknown detail product.
        ''' </summary>
        Function GetContainer(ByVal detailProductId As Guid) As cProdContainerReadOnly
        Function GetContainers(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cProdContainerReadOnly)

        ''' <summary>
        ''' The product with this ID, or Nothing.
        ''' </summary>
        Function GetProduct(ByVal productId As Guid) As cProductReadOnly
        Function GetProducts(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cProductReadOnly)

        ''' <summary>
        ''' Every detail product, retired ones included.
        ''' </summary>
        Function GetAllDetailProducts(ByVal withBlank As Boolean) As ClientList(Of cDetailProductReadOnly)

        Function GetFoodCategories(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cFoodCategoryReadOnly)

        ''' <summary>
        ''' The categories with their products in ProductList (each list with its own blank entry
        ''' when withBlank).
        ''' </summary>
        Function GetFoodCategoriesAndSubCategories(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cFoodCategoryReadOnly)

        ''' <summary>
        ''' The supplements of every detail product; with activeOnly only those in effect today.
        ''' </summary>
        Function GetDPSupplements(ByVal activeOnly As Boolean) As IEnumerable(Of cDPSupplement)

        ''' <summary>
        ''' The supplements of these detail products, in effect or not.
        ''' </summary>
        Function GetDPSupplements(ByVal detailProductIds As IEnumerable(Of Guid)) As IEnumerable(Of cDPSupplement)

        ''' <summary>
        ''' The supplements of the detail products of one product; Guid.Empty gives those of every
        ''' product.
        ''' </summary>
        Function GetDPSupplements(ByVal productId As Guid) As IEnumerable(Of cDPSupplement)

    End Interface

End Namespace
