Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace Global.TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

    ''' <summary>
    ''' One chain of a vendor owner, as listed on the owner's chains and vendors screen. The row is
    ''' read-only: the server builds it from the chain and counts the chain's vendors. StatusName
    ''' is the description of the Status code, filled in by the owners context after loading.
    ''' </summary>
    <Serializable()> _
    Public Class cOwnerChainList
        Inherits cWICBusinessObject

        Public Sub New()
        End Sub

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"

        Public Overridable Property ID() As System.Guid

        Public Overridable Property ChainID() As System.Guid

        Public Overridable Property FFChainID() As System.Int32

        Public Overridable Property Name() As System.String

        Public Overridable Property StreetAddrLine1() As System.String

        Public Overridable Property City() As System.String

        Public Overridable Property Status() As System.String

        Public Overridable Property VendorCount() As System.Int32

#End Region

        Public Property StatusName() As String

        Public Overridable Function CheckIfSaveNeeded() As Boolean
            Return isNew OrElse isChanged
        End Function

        Public Overridable Function RemoveUnchanged() As Boolean
            Return Not (isNew OrElse isChanged)
        End Function

    End Class

End Namespace
