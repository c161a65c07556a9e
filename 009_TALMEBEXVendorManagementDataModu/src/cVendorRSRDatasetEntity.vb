' Holds a live list of cRSRVendor items, a list of vendors marked for deletion and a list of
' service messages. CheckIfSaveNeeded reports True when any live vendor needs saving or any
' deletion is queued. RemoveUnchanged drops and disposes live vendors that report themselves
' unchanged, along with queued deletions still flagged new. It returns True only when both lists
' end empty.
Imports TALMEBEX.Infrastructure.[Interface]
Imports TALMEBEX.Infrastructure.[Interface].BusinessEntities

Public Class cVendorRSRDatasetEntity

#Region "Private member variables"
    Private _cServiceMessages As New ClientList(Of String)
    Private _cRSRVendorList As New ClientList(Of cRSRVendor)
    Private _cRSRVendorDeletedList As New ClientList(Of cRSRVendor)
#End Region

#Region "Public Properties"

    Public Overridable Property cServiceMessages As ClientList(Of String)
        Get
            Return _cServiceMessages
        End Get
        Set(ByVal value As ClientList(Of String))
            _cServiceMessages = value
        End Set
    End Property
    Public Overridable Property cRSRVendorList As ClientList(Of cRSRVendor)
        Get
            Return _cRSRVendorList
        End Get
        Set(ByVal value As ClientList(Of cRSRVendor))
            _cRSRVendorList = value
        End Set
    End Property
    Public Overridable Property cRSRVendorDeletedList As ClientList(Of cRSRVendor)
        Get
            Return _cRSRVendorDeletedList
        End Get
        Set(ByVal value As ClientList(Of cRSRVendor))
            _cRSRVendorDeletedList = value
        End Set
    End Property

    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Dim _needed As Boolean = False
        ' The guard always passes here because _needed was just set False.
        If Not (_needed) Then
            For Each item As cRSRVendor In _cRSRVendorList
                _needed = item.CheckIfSaveNeeded
                If _needed Then
                    Exit For
                End If
            Next
        End If

        ' Queued deletions force a save even when no live vendor changed.
        _needed = _needed OrElse (_cRSRVendorDeletedList.Count > 0)

        Return _needed
    End Function
    Public Overridable Function RemoveUnchanged() As Boolean
        Dim _removed As Boolean = True
        Dim index As Integer
        index = 0
        ' The index moves on only for a kept vendor, since RemoveAt shifts the next one into the
        ' same slot.
        Do While index <= _cRSRVendorList.Count - 1
            If _cRSRVendorList(index).RemoveUnchanged Then
                Dim removedVendor As cRSRVendor = _cRSRVendorList(index)
                _cRSRVendorList.RemoveAt(index)
                removedVendor.Dispose()
            Else
                index += 1
                _removed = False
            End If
        Loop
        index = 0
        Do While index <= _cRSRVendorDeletedList.Count - 1
            ' Only deletions still flagged new are dropped and disposed; any other entry stays
            ' queued and makes the result False.
            If _cRSRVendorDeletedList(index).isNew Then
                Dim removedVendor As cRSRVendor = _cRSRVendorDeletedList(index)
                _cRSRVendorDeletedList.RemoveAt(index)
                removedVendor.Dispose()
            Else
                index += 1
                _removed = False
            End If
        Loop
        Return _removed
    End Function
#End Region


End Class
