' Holds one working set of vendor data: the vendors being edited, the vendors marked for deletion,
' and a list of message strings. CheckIfSaveNeeded and RemoveUnchanged both walk the two vendor
' lists and rely on each cVendor to report its own state. RemoveUnchanged also disposes of every
' vendor it drops, so call it only once nothing else still uses those objects.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Public Class cVendorDatasetEntity

    Dim _cServiceMessages As New ClientList(Of String)
    Public Overridable Property cServiceMessages() As ClientList(Of String)
        Get
            Return _cServiceMessages
        End Get
        Set(ByVal Value As ClientList(Of String))
            _cServiceMessages = Value
        End Set
    End Property

    Dim _cVendorList As New ClientList(Of cVendor)
    Public Overridable Property cVendorList() As ClientList(Of cVendor)
        Get
            Return _cVendorList
        End Get
        Set(ByVal Value As ClientList(Of cVendor))
            _cVendorList = Value
        End Set
    End Property

    Dim _cVendorDeletedList As New ClientList(Of cVendor)
    Public Overridable Property cVendorDeletedList() As ClientList(Of cVendor)
        Get
            Return _cVendorDeletedList
        End Get
        Set(ByVal Value As ClientList(Of cVendor))
            _cVendorDeletedList = Value
        End Set
    End Property

    ''' <summary>
    ''' True as soon as any live vendor reports a pending save, or when the deleted list has any
    ''' entry at all, since a non-empty deleted list counts as a change by itself.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Dim retVal As Boolean = False
        If Not retVal Then
            For Each v In _cVendorList
                retVal = v.CheckIfSaveNeeded
                If retVal Then Exit For
            Next
        End If
        retVal = retVal OrElse _cVendorDeletedList.Count > 0
        Return retVal
    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        Dim retVal As Boolean = True

        Dim i As Integer = 0
        ' The index moves on only when an item stays, because RemoveAt shifts the next item into
        ' slot i. For example, take three vendors where only the second changed: the first is
        ' removed, the changed one is kept at index 0, then the third is removed, leaving one item
        ' and returning False.
        While i <= _cVendorList.Count - 1
            If _cVendorList.Item(i).RemoveUnchanged Then
                Dim c = _cVendorList.Item(i)
                _cVendorList.RemoveAt(i)
                c.Dispose()
            Else
                i += 1
                retVal = False
            End If
        End While

        i = 0
        ' Deleted vendors that are still new are simply dropped and disposed. Any other deleted
        ' vendor is kept, and keeping it makes the result False.
        While i <= _cVendorDeletedList.Count - 1
            If _cVendorDeletedList.Item(i).isNew Then
                Dim c = _cVendorDeletedList.Item(i)
                _cVendorDeletedList.RemoveAt(i)
                c.Dispose()
            Else
                i += 1
                retVal = False
            End If
        End While
        Return retVal
    End Function

End Class
