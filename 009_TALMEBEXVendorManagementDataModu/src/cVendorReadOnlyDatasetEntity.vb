' Wraps a list of cVendorReadOnly records and a list of records marked for deletion.
' CheckIfSaveNeeded asks each vendor, whose own check already covers its child lists, and treats
' any queued deletion as a pending save. RemoveUnchanged calls each vendor's RemoveUnchanged,
' which also prunes that vendor's children even when the vendor stays. It then drops vendors that
' report themselves unchanged, along with queued deletions still flagged new.
Imports TALMEBEX.Infrastructure.[Interface]
Imports TALMEBEX.Infrastructure.[Interface].BusinessEntities

Public Class cVendorReadOnlyDatasetEntity

#Region "Private member variables"
    Private _cVendorReadOnlyList As New ClientList(Of cVendorReadOnly)
    Private _cVendorReadOnlyDeletedList As New ClientList(Of cVendorReadOnly)
#End Region

#Region "Public Properties"

    Public Overridable Property cVendorReadOnlyList As ClientList(Of cVendorReadOnly)
        Get
            Return _cVendorReadOnlyList
        End Get
        Set(ByVal value As ClientList(Of cVendorReadOnly))
            _cVendorReadOnlyList = value
        End Set
    End Property
    Public Overridable Property cVendorReadOnlyDeletedList As ClientList(Of cVendorReadOnly)
        Get
            Return _cVendorReadOnlyDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorReadOnly))
            _cVendorReadOnlyDeletedList = value
        End Set
    End Property

    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Dim _needed As Boolean = False
        If Not (_needed) Then
            For Each item As cVendorReadOnly In _cVendorReadOnlyList
                ' Each vendor's answer already includes its child entries and their deletion
                ' lists.
                _needed = item.CheckIfSaveNeeded
                If _needed Then
                    Exit For
                End If
            Next
        End If

        _needed = _needed OrElse (_cVendorReadOnlyDeletedList.Count > 0)

        Return _needed
    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        Dim _removed As Boolean = True
        Dim index As Integer
        index = 0
        Do While index <= _cVendorReadOnlyList.Count - 1
            ' A vendor leaves the list only when it and all its children came back unchanged;
            ' removed vendors are not disposed here, and the index stays put because RemoveAt
            ' shifts the next vendor down.
            If _cVendorReadOnlyList(index).RemoveUnchanged Then
                _cVendorReadOnlyList.RemoveAt(index)
            Else
                index += 1
                _removed = False
            End If
        Loop
        index = 0
        Do While index <= _cVendorReadOnlyDeletedList.Count - 1
            ' Queued deletions still flagged new are dropped; any other entry is kept and makes
            ' the result False.
            If _cVendorReadOnlyDeletedList(index).isNew Then
                _cVendorReadOnlyDeletedList.RemoveAt(index)
            Else
                index += 1
                _removed = False
            End If
        Loop
        Return _removed
    End Function

#End Region


End Class
