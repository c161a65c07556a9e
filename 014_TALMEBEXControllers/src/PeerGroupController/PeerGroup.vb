Imports TALMEBEX.PeerGroupController.Interface.BusinessEntities
Imports TALMEBEX.PeerGroupController.Interface.Services

Namespace PeerGroupController.Interface.BusinessEntities

    ''' <summary>
    ''' A peer group of vendors priced together. One group, numbered by the system parameter
    ''' Vendor.WIC50%PeerGroupNbr, is the statewide group.
    ''' </summary>
    <Serializable()> _
    Public Class cPeerGroup

        Private _id As Guid
        Private _peerGroupNumber As Integer

        Public Property ID() As Guid
            Get
                Return _id
            End Get
            Set(ByVal value As Guid)
                _id = value
            End Set
        End Property

        Public Property PeerGroupNumber() As Integer
            Get
                Return _peerGroupNumber
            End Get
            Set(ByVal value As Integer)
                _peerGroupNumber = value
            End Set
        End Property

        ''' <summary>
        ''' The number as shown; empty for the blank entry.
        ''' </summary>
        Public ReadOnly Property DisplayPGNumber() As String
            Get
                If _id = Guid.Empty Then
                    Return String.Empty
                End If
                Return _peerGroupNumber.ToString(Globalization.CultureInfo.InvariantCulture)
            End Get
        End Property

    End Class

End Namespace

Namespace PeerGroupController.Interface.Services

    Public Interface IPeerGroupService

        ''' <summary>
        ''' The peer groups ordered by number, with a blank entry (empty ID) first when withBlank.
        ''' </summary>
        Function GetPeerGroups(ByVal withBlank As Boolean) As ClientList(Of cPeerGroup)

    End Interface

End Namespace

Namespace PeerGroupController.Services

    ''' <summary>
    ''' Peer groups read from Data\peergroups.xml.
    ''' </summary>
    Public Class PeerGroupService
        Implements IPeerGroupService

        Private ReadOnly _dataFolder As String

        Public Sub New()
            Me.New(Nothing)
        End Sub

        ''' <param name="dataFolder">Folder holding peergroups.xml; Nothing for the Data folder beside the assembly.</param>
        Public Sub New(ByVal dataFolder As String)
            _dataFolder = dataFolder
        End Sub

        Public Function GetPeerGroups(ByVal withBlank As Boolean) As ClientList(Of cPeerGroup) Implements IPeerGroupService.GetPeerGroups
            Dim result As New ClientList(Of cPeerGroup)
            If withBlank Then
                result.Add(New cPeerGroup)
            End If
            For Each row As XElement In ReferenceData.Load(_dataFolder, "peergroups.xml").Elements("peerGroup").OrderBy(Function(p) ReferenceData.NullableInteger(p, "number").Value)
                result.Add(New cPeerGroup With {.ID = ReferenceData.Guid(row, "id"), .PeerGroupNumber = ReferenceData.NullableInteger(row, "number").Value})
            Next
            Return result
        End Function

    End Class

End Namespace
