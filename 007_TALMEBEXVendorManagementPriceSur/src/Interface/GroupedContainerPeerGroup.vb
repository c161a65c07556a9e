Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' The container peer group prices of one peer group and product container. ContainerPeerGroups
    ''' holds every price row of the pair; ContainerPeerGroup is the one row picked from them (the
    ''' current or the previous price).
    ''' </summary>
    Public Class GroupedContainerPeerGroup

        Public Property PGId() As Guid

        Public Property PConID() As Guid

        Public Property ContainerPeerGroups() As IEnumerable(Of cContainerPeerGroupReadOnly)

        Public Property ContainerPeerGroup() As cContainerPeerGroupReadOnly

    End Class

End Namespace
