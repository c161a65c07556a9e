Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace Global.TALMEBEX.VendorManagement.Search.Interface.BusinessEntities

    ''' <summary>
    ''' The rows of one vendor search, as the service returns them.
    ''' </summary>
    Public Class cVendorSearchDatasetEntity

#Region "Private member variables"

        ''' <summary>
        ''' Both lists are created along with the entity, so the getters return empty lists rather
        ''' than Nothing until a setter replaces them.
        ''' </summary>
        Dim _cSearchVendorDatasetList As New ClientList(Of cSearchVendorDataset)
        Dim _cSearchVendorDatasetDeletedList As New ClientList(Of cSearchVendorDataset)

#End Region

#Region "Public Properties"

        Public Overridable Property cSearchVendorDatasetList() As ClientList(Of cSearchVendorDataset)
            Get
                Return _cSearchVendorDatasetList
            End Get
            Set(ByVal Value As ClientList(Of cSearchVendorDataset))
                ' Stores Value as given, Nothing included, with no check and no merge with the
                ' list it replaces.
                _cSearchVendorDatasetList = Value
            End Set
        End Property

        ''' <summary>
        ''' Kept apart from cSearchVendorDatasetList, and nothing in this class moves rows from one
        ''' list to the other.
        ''' </summary>
        Public Overridable Property cSearchVendorDatasetDeletedList() As ClientList(Of cSearchVendorDataset)
            Get
                Return _cSearchVendorDatasetDeletedList
            End Get
            Set(ByVal Value As ClientList(Of cSearchVendorDataset))
                _cSearchVendorDatasetDeletedList = Value
            End Set
        End Property

#End Region

    End Class

End Namespace
