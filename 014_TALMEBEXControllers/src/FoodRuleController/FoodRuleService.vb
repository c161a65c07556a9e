Imports TALMEBEX.FoodRuleController.Interface.BusinessEntities
Imports TALMEBEX.FoodRuleController.Interface.Services

Namespace FoodRuleController.Services

    ''' <summary>
    ''' The food list read from Data\food.xml, where categories hold products, products hold
    ''' containers and containers hold detail products. Every call returns new objects.
    ''' </summary>
    Public Class FoodRuleService
        Implements IFoodRuleService

        ''' <summary>
        ''' Handed to ReferenceData.Load on every read. Nothing or empty means the Data folder
        ''' beside the assembly.
        ''' </summary>
        Private ReadOnly _dataFolder As String

        Public Sub New()
            Me.New(Nothing)
        End Sub

        ''' <param name="dataFolder">Folder holding food.xml; Nothing for the Data folder beside the assembly.</param>
        Public Sub New(ByVal dataFolder As String)
            _dataFolder = dataFolder
        End Sub

#Region " Containers and products "

        Public Function GetContainer(ByVal detailProductId As Guid) As cProdContainerReadOnly Implements IFoodRuleService.GetContainer
            ' Searches every detail product in the file, and the first id match wins.
            ' ReferenceData.Guid gives Guid.Empty for a missing id, so Guid.Empty finds the first
            ' detail product that has none. The container is simply the parent element.
            Dim detailProduct As XElement = DetailProductRows().FirstOrDefault(Function(d) ReferenceData.Guid(d, "id") = detailProductId)
            If detailProduct Is Nothing Then
                Return Nothing
            End If
            Return ToContainer(detailProduct.Parent)
        End Function

        ''' <summary>
        ''' Containers of all products, in file order. A container without a status attribute counts
        ''' as active. The blank entry has ID Guid.Empty and is added whatever activeOnly is.
        ''' </summary>
        Public Function GetContainers(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cProdContainerReadOnly) Implements IFoodRuleService.GetContainers
            Dim result As New ClientList(Of cProdContainerReadOnly)
            If withBlank Then
                result.Add(New cProdContainerReadOnly With {.FIDc = String.Empty, .Status = "A"})
            End If
            For Each container As XElement In ContainerRows().Where(Function(c) Not activeOnly OrElse ReferenceData.IsActive(c))
                result.Add(ToContainer(container))
            Next
            Return result
        End Function

        Public Function GetProduct(ByVal productId As Guid) As cProductReadOnly Implements IFoodRuleService.GetProduct
            ' Same lookup pattern as GetContainer, over product elements. Nothing comes back when
            ' no product has this id.
            Dim product As XElement = ProductRows().FirstOrDefault(Function(p) ReferenceData.Guid(p, "id") = productId)
            If product Is Nothing Then
                Return Nothing
            End If
            Return ToProduct(product)
        End Function

        Public Function GetProducts(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cProductReadOnly) Implements IFoodRuleService.GetProducts
            ' Products of every category, in file order.
            Return Products(ProductRows(), activeOnly, withBlank)
        End Function

        ''' <summary>
        ''' There is no activeOnly filter here. Retired detail products come back with Status "D".
        ''' </summary>
        Public Function GetAllDetailProducts(ByVal withBlank As Boolean) As ClientList(Of cDetailProductReadOnly) Implements IFoodRuleService.GetAllDetailProducts
            Dim result As New ClientList(Of cDetailProductReadOnly)
            If withBlank Then
                result.Add(New cDetailProductReadOnly With {.UPC = String.Empty, .Description = String.Empty, .Status = "A"})
            End If
            For Each detailProduct As XElement In DetailProductRows()
                result.Add(New cDetailProductReadOnly With {
                    .ID = ReferenceData.Guid(detailProduct, "id"),
                    .PCon_ID = ReferenceData.Guid(detailProduct.Parent, "id"),
                    .UPC = ReferenceData.Text(detailProduct, "upc"),
                    .Description = ReferenceData.Text(detailProduct, "description"),
                    .Status = StatusOf(detailProduct)})
            Next
            Return result
        End Function

#End Region

#Region " Categories "

        Public Function GetFoodCategories(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cFoodCategoryReadOnly) Implements IFoodRuleService.GetFoodCategories
            Dim result As New ClientList(Of cFoodCategoryReadOnly)
            If withBlank Then
                result.Add(New cFoodCategoryReadOnly With {.Name = String.Empty, .Status = "A"})
            End If
            For Each category As XElement In CategoryRows().Where(Function(c) Not activeOnly OrElse ReferenceData.IsActive(c))
                ' CByte throws for a nr that is not numeric or lies outside 0 to 255.
                result.Add(New cFoodCategoryReadOnly With {
                    .ID = ReferenceData.Guid(category, "id"),
                    .CategoryNr = CByte(ReferenceData.Text(category, "nr")),
                    .Name = ReferenceData.Text(category, "name"),
                    .CashValueVoucherIn = ReferenceData.NullableBoolean(category, "cashValueVoucher"),
                    .Status = StatusOf(category)})
            Next
            Return result
        End Function

        Public Function GetFoodCategoriesAndSubCategories(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cFoodCategoryReadOnly) Implements IFoodRuleService.GetFoodCategoriesAndSubCategories
            ' When withBlank, the blank category has ID Guid.Empty. Its product list therefore
            ' holds only products whose category lacks an id, normally none besides its own blank
            ' entry.
            Dim result As ClientList(Of cFoodCategoryReadOnly) = GetFoodCategories(activeOnly, withBlank)
            For Each category As cFoodCategoryReadOnly In result
                Dim categoryId As Guid = category.ID
                ' Reads the product rows again for each category, keeping only those whose parent
                ' category element has this id. The activeOnly and withBlank flags apply to each
                ' list separately, so every category gets its own blank product.
                category.ProductList = Products(ProductRows().Where(Function(p) ReferenceData.Guid(p.Parent, "id") = categoryId), activeOnly, withBlank)
            Next
            Return result
        End Function

#End Region

#Region " Supplements "

        Public Function GetDPSupplements(ByVal activeOnly As Boolean) As IEnumerable(Of cDPSupplement) Implements IFoodRuleService.GetDPSupplements
            ' activeOnly keeps rows whose dates contain today: the start counts, the end does not,
            ' and times of day are dropped. EffectiveDt today is kept; EndDt today is dropped.
            ' ToList runs the reads now, so parse errors surface here.
            Return Supplements(DetailProductRows()).Where(Function(s) Not activeOnly OrElse (s.EffectiveDt.Date <= Date.Today AndAlso (Not s.EndDt.HasValue OrElse s.EndDt.Value.Date > Date.Today))).ToList()
        End Function

        Public Function GetDPSupplements(ByVal detailProductIds As IEnumerable(Of Guid)) As IEnumerable(Of cDPSupplement) Implements IFoodRuleService.GetDPSupplements
            ' HashSet drops duplicate ids. A Nothing argument throws ArgumentNullException.
            ' Results follow file order, not the order of the ids given.
            Dim wanted As New HashSet(Of Guid)(detailProductIds)
            Return Supplements(DetailProductRows().Where(Function(d) wanted.Contains(ReferenceData.Guid(d, "id")))).ToList()
        End Function

        Public Function GetDPSupplements(ByVal productId As Guid) As IEnumerable(Of cDPSupplement) Implements IFoodRuleService.GetDPSupplements
            ' Guid.Empty returns every detail product. Otherwise the grandparent element, the
            ' product, must have this id.
            Return Supplements(DetailProductRows().Where(Function(d) productId = Guid.Empty OrElse ReferenceData.Guid(d.Parent.Parent, "id") = productId)).ToList()
        End Function

#End Region

#Region " Reading "

        Private Function CategoryRows() As IEnumerable(Of XElement)
            ' ReferenceData caches the parsed file, so every call walks the same shared element
            ' tree.
            Return ReferenceData.Load(_dataFolder, "food.xml").Elements("category")
        End Function

        Private Function ProductRows() As IEnumerable(Of XElement)
            ' Elements over a sequence yields the children of each category in turn, in document
            ' order. The same holds for the container and detail product levels below.
            Return CategoryRows().Elements("product")
        End Function

        Private Function ContainerRows() As IEnumerable(Of XElement)
            Return ProductRows().Elements("container")
        End Function

        Private Function DetailProductRows() As IEnumerable(Of XElement)
            Return ContainerRows().Elements("detailProduct")
        End Function

        Private Shared Function StatusOf(ByVal row As XElement) As String
            ' A missing status attribute, or "A" in any case with spaces, gives "A". Any other
            ' value gives "D".
            Return If(ReferenceData.IsActive(row), "A", "D")
        End Function

        ''' <summary>
        ''' Used by both GetProducts and the per-category lists. The blank product goes first and is
        ''' never filtered out.
        ''' </summary>
        Private Shared Function Products(ByVal rows As IEnumerable(Of XElement), ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cProductReadOnly)
            Dim result As New ClientList(Of cProductReadOnly)
            If withBlank Then
                result.Add(New cProductReadOnly With {.Name = String.Empty, .Status = "A"})
            End If
            For Each product As XElement In rows.Where(Function(p) Not activeOnly OrElse ReferenceData.IsActive(p))
                result.Add(ToProduct(product))
            Next
            Return result
        End Function

        Private Shared Function ToProduct(ByVal product As XElement) As cProductReadOnly
            Return New cProductReadOnly With {
                .ID = ReferenceData.Guid(product, "id"),
                .FC_ID = ReferenceData.Guid(product.Parent, "id"),
                .SubCategoryNr = CShort(ReferenceData.Text(product, "nr")),
                .Name = ReferenceData.Text(product, "name"),
                .Status = StatusOf(product)}
        End Function

        Private Shared Function ToContainer(ByVal container As XElement) As cProdContainerReadOnly
            Return New cProdContainerReadOnly With {
                .ID = ReferenceData.Guid(container, "id"),
                .Prod_ID = ReferenceData.Guid(container.Parent, "id"),
                .FIDc = ReferenceData.Text(container, "fiDc"),
                .Status = StatusOf(container)}
        End Function

        Private Shared Function Supplements(ByVal detailProducts As IEnumerable(Of XElement)) As IEnumerable(Of cDPSupplement)
            ' Select is lazy; each public caller ends with ToList. A missing or empty effectiveDt
            ' makes .Value throw InvalidOperationException during that enumeration. sizeCd is
            ' padded by ReferenceData.Code, the same way CodeService pads its codes. The parent is
            ' the container, the grandparent the product and the great-grandparent the category.
            Return detailProducts.Select(Function(d) New cDPSupplement With {
                .DPId = ReferenceData.Guid(d, "id"),
                .PConID = ReferenceData.Guid(d.Parent, "id"),
                .Description = ReferenceData.Text(d, "description"),
                .EffectiveDt = ReferenceData.NullableDate(d, "effectiveDt").Value,
                .EndDt = ReferenceData.NullableDate(d, "endDt"),
                .UPC = ReferenceData.Text(d, "upc"),
                .Quantity = ReferenceData.NullableDecimal(d, "quantity"),
                .ContainerSizeCd = ReferenceData.Code(d, "sizeCd"),
                .Prod_ID = ReferenceData.Guid(d.Parent.Parent, "id"),
                .FC_ID = ReferenceData.Guid(d.Parent.Parent.Parent, "id"),
                .CategoryName = ReferenceData.Text(d.Parent.Parent.Parent, "name"),
                .CashValueVoucherIn = ReferenceData.NullableBoolean(d.Parent.Parent.Parent, "cashValueVoucher")})
        End Function

#End Region

    End Class

End Namespace
