Namespace [Interface]

    ''' <summary>
    ''' Event arguments carrying one value.
    ''' </summary>
    Public Class EventArgs(Of T)
        Inherits System.EventArgs

        ''' <summary>
        ''' Not ReadOnly, unlike the fields of the two- and three-value classes, because Data has a
        ''' setter and a subscriber's answer is stored here.
        ''' </summary>
        Private _data As T

        ''' <summary>
        ''' Leaves Data at the default of T (Nothing for reference types, zero for numeric types)
        ''' until a publisher or subscriber sets it.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal data As T)
            _data = data
        End Sub

        ''' <summary>
        ''' The value; a subscriber may set it to answer the publisher.
        ''' </summary>
        Public Property Data() As T
            Get
                Return _data
            End Get
            Set(ByVal value As T)
                _data = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Event arguments carrying two values.
    ''' </summary>
    Public Class EventArgs(Of T1, T2)
        Inherits System.EventArgs

        ''' <summary>
        ''' Set only by the constructor, so both values stay as the publisher gave them for every
        ''' subscriber.
        ''' </summary>
        Private ReadOnly _data As T1
        Private ReadOnly _data2 As T2

        ''' <summary>
        ''' Both values must be given, since this class has no parameterless constructor, unlike the
        ''' one-value class.
        ''' </summary>
        Public Sub New(ByVal data As T1, ByVal data2 As T2)
            _data = data
            _data2 = data2
        End Sub

        Public ReadOnly Property Data() As T1
            Get
                Return _data
            End Get
        End Property

        Public ReadOnly Property Data2() As T2
            Get
                Return _data2
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Event arguments carrying three values.
    ''' </summary>
    Public Class EventArgs(Of T1, T2, T3)
        Inherits System.EventArgs

        ''' <summary>
        ''' As in the two-value class, all three fields are fixed at construction and subscribers
        ''' can only read them.
        ''' </summary>
        Private ReadOnly _data As T1
        Private ReadOnly _data2 As T2
        Private ReadOnly _data3 As T3

        ''' <summary>
        ''' The arguments go in order to Data, Data2 and Data3.
        ''' </summary>
        Public Sub New(ByVal data As T1, ByVal data2 As T2, ByVal data3 As T3)
            _data = data
            _data2 = data2
            _data3 = data3
        End Sub

        Public ReadOnly Property Data() As T1
            Get
                Return _data
            End Get
        End Property

        Public ReadOnly Property Data2() As T2
            Get
                Return _data2
            End Get
        End Property

        Public ReadOnly Property Data3() As T3
            Get
                Return _data3
            End Get
        End Property

    End Class

End Namespace
