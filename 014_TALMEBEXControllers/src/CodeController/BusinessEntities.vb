Namespace CodeController.Interface.BusinessEntities

    ''' <summary>
    ''' One row of a code table: the stored code, its description, its place in lists and its status
    ''' ("A" active, "D" inactive).
    ''' </summary>
    <Serializable()> _
    Public Class cCode

        Private _assignedCd As String
        Private _longDc As String
        Private _displaySeqNr As Nullable(Of Integer)
        Private _status As String

        ''' <summary>
        ''' The code as stored on the records, padded to the code width.
        ''' </summary>
        Public Property AssignedCd() As String
            Get
                Return _assignedCd
            End Get
            Set(ByVal value As String)
                _assignedCd = value
            End Set
        End Property

        Public Property LongDc() As String
            Get
                Return _longDc
            End Get
            Set(ByVal value As String)
                _longDc = value
            End Set
        End Property

        Public Property DisplaySeqNr() As Nullable(Of Integer)
            Get
                Return _displaySeqNr
            End Get
            Set(ByVal value As Nullable(Of Integer))
                _displaySeqNr = value
            End Set
        End Property

        Public Property Status() As String
            Get
                Return _status
            End Get
            Set(ByVal value As String)
                _status = value
            End Set
        End Property

        Friend Function CloneMe() As cCode
            Return DirectCast(Me.MemberwiseClone(), cCode)
        End Function

    End Class

    ''' <summary>
    ''' The answer to a code list request.
    ''' </summary>
    <Serializable()> _
    Public Class cCodeRequestResponse

        Private _cCodeList As New ClientList(Of cCode)

        Public Property cCodeList() As ClientList(Of cCode)
            Get
                Return _cCodeList
            End Get
            Set(ByVal value As ClientList(Of cCode))
                _cCodeList = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Cached tables whose loading can be asked about.
    ''' </summary>
    Public Enum eCacheConfigTable
        Food = 1
    End Enum

End Namespace
