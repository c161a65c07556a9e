''' <summary>
''' What a click on a navigation node carries: the node's name (the topic its click publishes), the
''' security unit of the screen it opens, and, for a jump from another screen, the key and id of the
''' record the jump is about.
''' </summary>
Public Class NodeClickInfo

    Private _nodeName As String
    Private _unitName As String
    Private _key As String
    Private _value As Guid

    Public Sub New(ByVal nodeName As String, ByVal unitName As String)
        Me.New(nodeName, unitName, String.Empty, Guid.Empty)
    End Sub

    Public Sub New(ByVal nodeName As String, ByVal unitName As String, ByVal key As String, ByVal value As Guid)
        _nodeName = nodeName
        _unitName = unitName
        _key = key
        _value = value
    End Sub

    ''' <summary>
    ''' The node's name, which is also the event topic its click publishes.
    ''' </summary>
    Public ReadOnly Property NodeName() As String
        Get
            Return _nodeName
        End Get
    End Property

    ''' <summary>
    ''' The security unit of the screen the node opens; the screen keeps it as its ViewName. A jump
    ''' from a screen does not know it: the navigation tree fills it in from the node.
    ''' </summary>
    Public Property UnitName() As String
        Get
            Return _unitName
        End Get
        Set(ByVal value As String)
            _unitName = value
        End Set
    End Property

    ''' <summary>
    ''' The name of the id a jump carries (for example "Guid"); empty for a plain node click.
    ''' </summary>
    Public ReadOnly Property Key() As String
        Get
            Return _key
        End Get
    End Property

    ''' <summary>
    ''' The id a jump carries; Guid.Empty for a plain node click.
    ''' </summary>
    Public ReadOnly Property Value() As Guid
        Get
            Return _value
        End Get
    End Property

End Class

''' <summary>
''' Event arguments of the navigation node topics.
''' </summary>
Public Class NodeClickEventArgs
    Inherits System.EventArgs

    Private ReadOnly _nodeClickInfo As NodeClickInfo

    Public Sub New(ByVal nodeClickInfo As NodeClickInfo)
        _nodeClickInfo = nodeClickInfo
    End Sub

    Public ReadOnly Property NodeClickInfo() As NodeClickInfo
        Get
            Return _nodeClickInfo
        End Get
    End Property

    ''' <summary>
    ''' The node arguments of a topic handler's plain EventArgs. The topic must have been raised
    ''' with NodeClickEventArgs, or the cast throws.
    ''' </summary>
    Public Shared Function Convert(ByVal e As System.EventArgs) As NodeClickEventArgs
        Return DirectCast(e, NodeClickEventArgs)
    End Function

End Class
