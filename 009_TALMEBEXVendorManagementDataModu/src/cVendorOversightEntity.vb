' Groups the vendor oversight counts, status alerts and date alerts that travel together,
' alongside a list of service messages. Each kind is held in a live list plus a list of items
' marked for deletion. CheckIfSaveNeeded walks the three kinds in turn and reports a pending save
' as soon as one live item needs saving or any deletion list is non-empty. RemoveUnchanged prunes
' the lists in the same order, disposing each item it drops, and reports whether nothing was kept.
' The service message list plays no part in either check.
Imports TALMEBEX.Infrastructure.[Interface]
Imports TALMEBEX.Infrastructure.[Interface].BusinessEntities

Public Class cVendorOversightEntity

#Region "Private member variables"
    Private _cServiceMessages As New ClientList(Of String)
    Private _cVendorOversightCountsList As New ClientList(Of cVendorOversightCounts)
    ''' <summary>
    ''' Counts queued for deletion; while any remain, CheckIfSaveNeeded reports a save is needed
    ''' whatever the entries' own flags say.
    ''' </summary>
    Private _cVendorOversightCountsDeletedList As New ClientList(Of cVendorOversightCounts)
    Private _cVendorStatusAlertsList As New ClientList(Of cVendorStatusAlerts)
    Private _cVendorStatusAlertsDeletedList As New ClientList(Of cVendorStatusAlerts)
    Private _cVendorDateAlertsList As New ClientList(Of cVendorDateAlerts)
    Private _cVendorDateAlertsDeletedList As New ClientList(Of cVendorDateAlerts)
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
    ''' <summary>
    ''' Both save-tracking methods iterate the backing field directly, so this list must not be set
    ''' to Nothing.
    ''' </summary>
    Public Overridable Property cVendorOversightCountsList As ClientList(Of cVendorOversightCounts)
        Get
            Return _cVendorOversightCountsList
        End Get
        Set(ByVal value As ClientList(Of cVendorOversightCounts))
            _cVendorOversightCountsList = value
        End Set
    End Property
    Public Overridable Property cVendorOversightCountsDeletedList As ClientList(Of cVendorOversightCounts)
        Get
            Return _cVendorOversightCountsDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorOversightCounts))
            _cVendorOversightCountsDeletedList = value
        End Set
    End Property
    Public Overridable Property cVendorStatusAlertsList As ClientList(Of cVendorStatusAlerts)
        Get
            Return _cVendorStatusAlertsList
        End Get
        Set(ByVal value As ClientList(Of cVendorStatusAlerts))
            _cVendorStatusAlertsList = value
        End Set
    End Property
    Public Overridable Property cVendorStatusAlertsDeletedList As ClientList(Of cVendorStatusAlerts)
        Get
            Return _cVendorStatusAlertsDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorStatusAlerts))
            _cVendorStatusAlertsDeletedList = value
        End Set
    End Property
    Public Overridable Property cVendorDateAlertsList As ClientList(Of cVendorDateAlerts)
        Get
            Return _cVendorDateAlertsList
        End Get
        Set(ByVal value As ClientList(Of cVendorDateAlerts))
            _cVendorDateAlertsList = value
        End Set
    End Property
    Public Overridable Property cVendorDateAlertsDeletedList As ClientList(Of cVendorDateAlerts)
        Get
            Return _cVendorDateAlertsDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorDateAlerts))
            _cVendorDateAlertsDeletedList = value
        End Set
    End Property

    Public Overridable Function CheckIfSaveNeeded() As Boolean
        ' _needed starts False, so the first guard always passes; the later guards skip a
        ' section's scan once an earlier section has already decided the answer.
        Dim _needed As Boolean = False
        If Not (_needed) Then
            ' Stops at the first item that needs saving; a False result inside the loop only
            ' replaces an earlier False.
            For Each item As cVendorOversightCounts In _cVendorOversightCountsList
                _needed = item.CheckIfSaveNeeded
                If _needed Then
                    Exit For
                End If
            Next
        End If

        ' A non-empty deletion list alone forces True, even when every live item is unchanged.
        _needed = _needed OrElse (_cVendorOversightCountsDeletedList.Count > 0)

        If Not (_needed) Then
            For Each item As cVendorStatusAlerts In _cVendorStatusAlertsList
                _needed = item.CheckIfSaveNeeded
                If _needed Then
                    Exit For
                End If
            Next
        End If

        _needed = _needed OrElse (_cVendorStatusAlertsDeletedList.Count > 0)

        If Not (_needed) Then
            For Each item As cVendorDateAlerts In _cVendorDateAlertsList
                _needed = item.CheckIfSaveNeeded
                If _needed Then
                    Exit For
                End If
            Next
        End If

        _needed = _needed OrElse (_cVendorDateAlertsDeletedList.Count > 0)

        Return _needed
    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        ' Stays True only if every list ends up empty; any kept item in any list sets it False.
        Dim _removed As Boolean = True
        Dim index As Integer
        index = 0
        ' The index advances only when an item is kept, because RemoveAt shifts the next item into
        ' the current slot. For [A unchanged, B changed], A is removed at index 0, B moves to 0
        ' and is kept, and the loop ends at index 1.
        Do While index <= _cVendorOversightCountsList.Count - 1
            If _cVendorOversightCountsList(index).RemoveUnchanged Then
                Dim removedCount As cVendorOversightCounts = _cVendorOversightCountsList(index)
                ' The item leaves the list before Dispose runs, so the list never holds a disposed
                ' item; callers should not keep using a dropped item afterwards.
                _cVendorOversightCountsList.RemoveAt(index)
                removedCount.Dispose()
            Else
                index += 1
                _removed = False
            End If
        Loop
        index = 0
        Do While index <= _cVendorOversightCountsDeletedList.Count - 1
            ' In a deletion list only entries still flagged new are dropped; the others stay
            ' queued whatever their changed flag, and they keep _removed False.
            If _cVendorOversightCountsDeletedList(index).isNew Then
                Dim removedCount As cVendorOversightCounts = _cVendorOversightCountsDeletedList(index)
                _cVendorOversightCountsDeletedList.RemoveAt(index)
                removedCount.Dispose()
            Else
                index += 1
                _removed = False
            End If
        Loop
        index = 0
        Do While index <= _cVendorStatusAlertsList.Count - 1
            ' The alert's own RemoveUnchanged decides, so any side effect it has happens during
            ' this scan.
            If _cVendorStatusAlertsList(index).RemoveUnchanged Then
                Dim removedAlert As cVendorStatusAlerts = _cVendorStatusAlertsList(index)
                _cVendorStatusAlertsList.RemoveAt(index)
                removedAlert.Dispose()
            Else
                index += 1
                _removed = False
            End If
        Loop
        index = 0
        Do While index <= _cVendorStatusAlertsDeletedList.Count - 1
            If _cVendorStatusAlertsDeletedList(index).isNew Then
                Dim removedAlert As cVendorStatusAlerts = _cVendorStatusAlertsDeletedList(index)
                _cVendorStatusAlertsDeletedList.RemoveAt(index)
                removedAlert.Dispose()
            Else
                index += 1
                _removed = False
            End If
        Loop
        index = 0
        Do While index <= _cVendorDateAlertsList.Count - 1
            If _cVendorDateAlertsList(index).RemoveUnchanged Then
                Dim removedDateAlert As cVendorDateAlerts = _cVendorDateAlertsList(index)
                _cVendorDateAlertsList.RemoveAt(index)
                removedDateAlert.Dispose()
            Else
                index += 1
                _removed = False
            End If
        Loop
        index = 0
        Do While index <= _cVendorDateAlertsDeletedList.Count - 1
            If _cVendorDateAlertsDeletedList(index).isNew Then
                Dim removedDateAlert As cVendorDateAlerts = _cVendorDateAlertsDeletedList(index)
                _cVendorDateAlertsDeletedList.RemoveAt(index)
                removedDateAlert.Dispose()
            Else
                index += 1
                _removed = False
            End If
        Loop
        Return _removed
    End Function

#End Region


End Class
