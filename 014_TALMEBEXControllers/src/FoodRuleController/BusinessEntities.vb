Namespace FoodRuleController.Interface.BusinessEntities

    ''' <summary>
    ''' A food category (the first level of the food list).
    ''' </summary>
    <Serializable()> _
    Public Class cFoodCategoryReadOnly

        Private _id As Guid
        Private _categoryNr As Byte
        Private _name As String
        Private _cashValueVoucherIn As Nullable(Of Boolean)
        Private _status As String
        Private _productList As New ClientList(Of cProductReadOnly)

        Public Property ID() As Guid
            Get
                Return _id
            End Get
            Set(ByVal value As Guid)
                _id = value
            End Set
        End Property

        Public Property CategoryNr() As Byte
            Get
                Return _categoryNr
            End Get
            Set(ByVal value As Byte)
                _categoryNr = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        ''' <summary>
        ''' True for a category bought with a cash-value voucher (fruits and vegetables).
        ''' </summary>
        Public Property CashValueVoucherIn() As Nullable(Of Boolean)
            Get
                Return _cashValueVoucherIn
            End Get
            Set(ByVal value As Nullable(Of Boolean))
                _cashValueVoucherIn = value
            End Set
        End Property

        ''' <summary>
        ''' "A" active, "D" retired.
        ''' </summary>
        Public Property Status() As String
            Get
                Return _status
            End Get
            Set(ByVal value As String)
                _status = value
            End Set
        End Property

        ''' <summary>
        ''' "02 - Cheese"; empty for the blank entry.
        ''' </summary>
        Public ReadOnly Property CategoryDisplayNumberAndName() As String
            Get
                If String.IsNullOrEmpty(_name) Then
                    Return String.Empty
                End If
                Return _categoryNr.ToString("00") & " - " & _name
            End Get
        End Property

        ''' <summary>
        ''' The category's sub-categories; filled only by GetFoodCategoriesAndSubCategories.
        ''' </summary>
        Public Property ProductList() As ClientList(Of cProductReadOnly)
            Get
                Return _productList
            End Get
            Set(ByVal value As ClientList(Of cProductReadOnly))
                _productList = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A food product, the sub-category of a food category.
    ''' </summary>
    <Serializable()> _
    Public Class cProductReadOnly

        Private _id As Guid
        Private _fcId As Guid
        Private _subCategoryNr As Short
        Private _name As String
        Private _status As String

        Public Property ID() As Guid
            Get
                Return _id
            End Get
            Set(ByVal value As Guid)
                _id = value
            End Set
        End Property

        ''' <summary>
        ''' The food category's ID.
        ''' </summary>
        Public Property FC_ID() As Guid
            Get
                Return _fcId
            End Get
            Set(ByVal value As Guid)
                _fcId = value
            End Set
        End Property

        Public Property SubCategoryNr() As Short
            Get
                Return _subCategoryNr
            End Get
            Set(ByVal value As Short)
                _subCategoryNr = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        ''' <summary>
        ''' "A" active, "D" retired.
        ''' </summary>
        Public Property Status() As String
            Get
                Return _status
            End Get
            Set(ByVal value As String)
                _status = value
            End Set
        End Property

        ''' <summary>
        ''' "001 - Whole milk"; empty for the blank entry.
        ''' </summary>
        Public ReadOnly Property SubCategoryDisplayNumberAndName() As String
            Get
                If String.IsNullOrEmpty(_name) Then
                    Return String.Empty
                End If
                Return _subCategoryNr.ToString("000") & " - " & _name
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A product container: the size of a product that a food instrument names.
    ''' </summary>
    <Serializable()> _
    Public Class cProdContainerReadOnly

        Private _id As Guid
        Private _prodId As Guid
        Private _fiDc As String
        Private _status As String

        Public Property ID() As Guid
            Get
                Return _id
            End Get
            Set(ByVal value As Guid)
                _id = value
            End Set
        End Property

        ''' <summary>
        ''' The product's ID.
        ''' </summary>
        Public Property Prod_ID() As Guid
            Get
                Return _prodId
            End Get
            Set(ByVal value As Guid)
                _prodId = value
            End Set
        End Property

        ''' <summary>
        ''' The description printed on food instruments.
        ''' </summary>
        Public Property FIDc() As String
            Get
                Return _fiDc
            End Get
            Set(ByVal value As String)
                _fiDc = value
            End Set
        End Property

        ''' <summary>
        ''' "A" active, "D" retired.
        ''' </summary>
        Public Property Status() As String
            Get
                Return _status
            End Get
            Set(ByVal value As String)
                _status = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A detail product: one UPC of a container.
    ''' </summary>
    <Serializable()> _
    Public Class cDetailProductReadOnly

        Private _id As Guid
        Private _pconId As Guid
        Private _upc As String
        Private _description As String
        Private _status As String

        Public Property ID() As Guid
            Get
                Return _id
            End Get
            Set(ByVal value As Guid)
                _id = value
            End Set
        End Property

        ''' <summary>
        ''' The container's ID.
        ''' </summary>
        Public Property PCon_ID() As Guid
            Get
                Return _pconId
            End Get
            Set(ByVal value As Guid)
                _pconId = value
            End Set
        End Property

        Public Property UPC() As String
            Get
                Return _upc
            End Get
            Set(ByVal value As String)
                _upc = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                _description = value
            End Set
        End Property

        ''' <summary>
        ''' "A" active, "D" retired.
        ''' </summary>
        Public Property Status() As String
            Get
                Return _status
            End Get
            Set(ByVal value As String)
                _status = value
            End Set
        End Property

        ''' <summary>
        ''' "070038000563 - Whole milk, 1 gal"; empty for the blank entry.
        ''' </summary>
        Public ReadOnly Property UPCWithDescription() As String
            Get
                If String.IsNullOrEmpty(_upc) Then
                    Return String.Empty
                End If
                Return _upc & " - " & _description
            End Get
        End Property

        ''' <summary>
        ''' "Whole milk, 1 gal (070038000563)"; empty for the blank entry.
        ''' </summary>
        Public ReadOnly Property DescriptionWithUpc() As String
            Get
                If String.IsNullOrEmpty(_upc) Then
                    Return String.Empty
                End If
                Return _description & " (" & _upc & ")"
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The dates between which a detail product may be bought with benefits.
    ''' </summary>
    <Serializable()> _
    Public Class cDPSupplement

        Private _dpId As Guid
        Private _pconId As Guid
        Private _description As String
        Private _effectiveDt As Date
        Private _endDt As Nullable(Of Date)
        Private _upc As String
        Private _quantity As Nullable(Of Decimal)
        Private _containerSizeCd As String
        Private _fcId As Guid
        Private _categoryName As String
        Private _prodId As Guid
        Private _cashValueVoucherIn As Nullable(Of Boolean)

        ''' <summary>
        ''' The detail product's ID.
        ''' </summary>
        Public Property DPId() As Guid
            Get
                Return _dpId
            End Get
            Set(ByVal value As Guid)
                _dpId = value
            End Set
        End Property

        ''' <summary>
        ''' The detail product's container ID.
        ''' </summary>
        Public Property PConID() As Guid
            Get
                Return _pconId
            End Get
            Set(ByVal value As Guid)
                _pconId = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                _description = value
            End Set
        End Property

        Public Property EffectiveDt() As Date
            Get
                Return _effectiveDt
            End Get
            Set(ByVal value As Date)
                _effectiveDt = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing while the product has no end date.
        ''' </summary>
        Public Property EndDt() As Nullable(Of Date)
            Get
                Return _endDt
            End Get
            Set(ByVal value As Nullable(Of Date))
                _endDt = value
            End Set
        End Property

        Public Property UPC() As String
            Get
                Return _upc
            End Get
            Set(ByVal value As String)
                _upc = value
            End Set
        End Property

        ''' <summary>
        ''' How many units of ContainerSizeCd the detail product holds (12 for a 12 oz box); the
        ''' price divided by it is the unit price. Nothing when not recorded.
        ''' </summary>
        Public Property Quantity() As Nullable(Of Decimal)
            Get
                Return _quantity
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                _quantity = value
            End Set
        End Property

        ''' <summary>
        ''' The unit of Quantity, a Size Container code ("OZ", "GAL", ...).
        ''' </summary>
        Public Property ContainerSizeCd() As String
            Get
                Return _containerSizeCd
            End Get
            Set(ByVal value As String)
                _containerSizeCd = value
            End Set
        End Property

        ''' <summary>
        ''' The food category's ID.
        ''' </summary>
        Public Property FC_ID() As Guid
            Get
                Return _fcId
            End Get
            Set(ByVal value As Guid)
                _fcId = value
            End Set
        End Property

        ''' <summary>
        ''' The food category's name.
        ''' </summary>
        Public Property CategoryName() As String
            Get
                Return _categoryName
            End Get
            Set(ByVal value As String)
                _categoryName = value
            End Set
        End Property

        ''' <summary>
        ''' The product's (sub-category's) ID.
        ''' </summary>
        Public Property Prod_ID() As Guid
            Get
                Return _prodId
            End Get
            Set(ByVal value As Guid)
                _prodId = value
            End Set
        End Property

        ''' <summary>
        ''' The category's flag: True for a cash-value-voucher food.
        ''' </summary>
        Public Property CashValueVoucherIn() As Nullable(Of Boolean)
            Get
                Return _cashValueVoucherIn
            End Get
            Set(ByVal value As Nullable(Of Boolean))
                _cashValueVoucherIn = value
            End Set
        End Property

    End Class

End Namespace
