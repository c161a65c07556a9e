Imports TALMEBEX.FoodRuleController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' One detail product (UPC) on a survey list. Only ID, SL_ID, DP_ID and the stamps are stored;
    ''' the display values (quantity, size, description, UPC, category) and the filter keys (food
    ''' category fcId, product ProdId, container PconID) come from the detail product's supplement
    ''' through PopulateMe. Include is the grid's check box.
    ''' </summary>
    <Serializable()> _
    Public Class cSurveyListDetail
        Inherits cWICBusinessObject

#Region "Constructors"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' A new stored detail made from a row the user included: new key and stamps, the row's
        ''' list and detail product, and its display values.
        ''' </summary>
        Public Sub New(ByVal item As cSurveyListDetail)
            SetKey()
            SetInsertStamps()
            SetModifyStamps()
            SL_ID = item.SL_ID
            DP_ID = item.DP_ID
            CopyDisplayValues(item)
        End Sub

        ''' <summary>
        ''' A row offering a detail product for the survey list slId; it is not stored unless the
        ''' user includes it.
        ''' </summary>
        Public Sub New(ByVal slId As Guid, ByVal dpPlus As cDPSupplementPlus)
            SL_ID = slId
            DP_ID = dpPlus.DPId
            PopulateMe(dpPlus)
        End Sub

        ''' <summary>
        ''' A stored detail with its display values filled in. The copy keeps the stored detail's key,
        ''' stamps and loaded values, so it reports the same new and changed state.
        ''' </summary>
        Public Sub New(ByVal saved As cSurveyListDetail, ByVal dpPlus As cDPSupplementPlus)
            ID = saved.ID
            SL_ID = saved.SL_ID
            DP_ID = saved.DP_ID
            InsertStfpID = saved.InsertStfpID
            InsertDt = saved.InsertDt
            ModifyStfpID = saved.ModifyStfpID
            ModifyDt = saved.ModifyDt
            LocalInsertDt = saved.LocalInsertDt
            LocalModifiedDt = saved.LocalModifiedDt
            LocalModifiedDate = saved.LocalModifiedDate
            ModifiedDate = saved.ModifiedDate
            ModifiedUserName = saved.ModifiedUserName
            For Each original As KeyValuePair(Of String, Object) In saved.OriginalValues
                OriginalValues.Add(original.Key, original.Value)
            Next
            PopulateMe(dpPlus)
        End Sub

#End Region

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ID() As System.Guid

        Public Overridable Property SL_ID() As System.Guid

        Public Overridable Property DP_ID() As System.Guid

        Public Overridable Property InsertStfpID() As System.Guid

        Public Overridable Property InsertDt() As System.DateTime

        Public Overridable Property ModifyStfpID() As System.Guid

        Public Overridable Property ModifyDt() As System.DateTime

#End Region

#Region "Display Properties"

        Public Property Quantity() As Nullable(Of Decimal)

        Public Property ContainerSizeCd() As String

        Public Property Description() As String

        Public Property UPC() As String

        Public Property CategoryName() As String

        ''' <summary>The food category of the detail product.</summary>
        Public Property fcId() As Guid

        ''' <summary>The food product (sub-category) of the detail product.</summary>
        Public Property ProdId() As Guid

        ''' <summary>The product container of the detail product.</summary>
        Public Property PconID() As Guid

        ''' <summary>True when a container peer group price exists for the container.</summary>
        Public Property HasPGP() As Boolean

        Public Property IsActive() As Boolean

        Public Property Include() As Boolean

        Public Property IsEbtFoodDelivery() As Boolean

#End Region

#Region "Methods"

        ''' <summary>
        ''' Fills the display values and filter keys from the detail product's supplement.
        ''' </summary>
        Public Sub PopulateMe(ByVal dpPlus As cDPSupplementPlus)
            HasPGP = dpPlus.HasPGP
            Description = dpPlus.Description
            Dim supplement As cDPSupplement = dpPlus.DPSupplement
            If supplement IsNot Nothing Then
                Quantity = supplement.Quantity
                ContainerSizeCd = supplement.ContainerSizeCd
                UPC = supplement.UPC
                CategoryName = supplement.CategoryName
                fcId = supplement.FC_ID
                ProdId = supplement.Prod_ID
                PconID = supplement.PConID
            End If
        End Sub

        Private Sub CopyDisplayValues(ByVal item As cSurveyListDetail)
            Quantity = item.Quantity
            ContainerSizeCd = item.ContainerSizeCd
            Description = item.Description
            UPC = item.UPC
            CategoryName = item.CategoryName
            fcId = item.fcId
            ProdId = item.ProdId
            PconID = item.PconID
            HasPGP = item.HasPGP
            IsActive = item.IsActive
            Include = item.Include
        End Sub

        Private Sub SetKey()
            ID = Guid.NewGuid
        End Sub

        Private Sub SetInsertStamps()
            InsertStfpID = Guid.NewGuid
            InsertDt = Now
        End Sub

        Private Sub SetModifyStamps()
            ModifyDt = Now
            ModifyStfpID = Guid.NewGuid
        End Sub

        Public Overridable Function CheckIfSaveNeeded() As Boolean
            Return isNew OrElse isChanged
        End Function

        ''' <summary>
        ''' True means the caller may drop this record, because it is neither new nor changed.
        ''' </summary>
        Public Overridable Function RemoveUnchanged() As Boolean
            Return Not (isNew OrElse isChanged)
        End Function

#End Region

    End Class

End Namespace
