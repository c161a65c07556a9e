Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' A vendor with its current peer group. ID is the vendor's ID. PeerGroupNumber 0 means the
    ''' vendor has no peer group yet.
    ''' </summary>
    <Serializable()> _
    Public Class cPeerGroupVendor
        Inherits cWICBusinessObject

        ''' <summary>
        ''' Sets nothing, so ID and PeerGroupID start as Guid.Empty and PeerGroupNumber as 0, the
        ''' no-peer-group value, until the row is filled.
        ''' </summary>
        Public Sub New()
        End Sub

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ID() As System.Guid

        Public Overridable Property LA_ID() As System.Guid

        Public Overridable Property FFVendorID() As System.Int32

        Public Overridable Property StoreName() As System.String

        Public Overridable Property WIC50Percent() As System.Boolean

        ''' <summary>
        ''' A Byte, so peer group numbers above 255 cannot be held here.
        ''' </summary>
        Public Overridable Property PeerGroupNumber() As System.Byte

        Public Overridable Property PGStoreTypeCd() As System.String

        Public Overridable Property PeerGroupID() As System.Guid

#End Region

        ''' <summary>
        ''' A new or changed vendor row makes the dataset's CheckIfSaveNeeded return True.
        ''' </summary>
        Public Overridable Function CheckIfSaveNeeded() As Boolean
            Return isNew OrElse isChanged
        End Function

        ''' <summary>
        ''' Always the opposite of CheckIfSaveNeeded; True lets the dataset's PruneList remove and
        ''' dispose the row.
        ''' </summary>
        Public Overridable Function RemoveUnchanged() As Boolean
            Return Not (isNew OrElse isChanged)
        End Function

    End Class

End Namespace
