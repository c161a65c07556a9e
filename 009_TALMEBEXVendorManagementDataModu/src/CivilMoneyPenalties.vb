''' <summary>
''' Keeps an observable view of the parent investigation's cCivilMoneyPenaltyList in step with that
''' list. The constructor starts from the parent's items and hooks the parent's
''' HandlePropertyChanged to each one, so edits to any penalty reach the parent. Insert, remove,
''' replace and clear each repeat the change on the parent's list and attach or detach that handler
''' before the base collection raises its own event. InsertItem reuses the same index in the
''' parent's list, so both lists must keep one order. After a remove, replace or clear the parent is
''' told PaidAmt changed; an insert sends no such notice.
''' </summary>
Public Class CivilMoneyPenalties
    Inherits ObjectModel.ObservableCollection(Of cCivilMoneyPenalty)
    Dim _parent As cVendorInvestigation

    Public Sub New(ByVal parent As cVendorInvestigation)
        MyBase.New(parent.cCivilMoneyPenaltyList)
        _parent = parent
        For Each item As cCivilMoneyPenalty In Me
            AddHandler item.PropertyChanged, AddressOf _parent.HandlePropertyChanged
        Next
    End Sub

 

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As cCivilMoneyPenalty)
        _parent.cCivilMoneyPenaltyList.Insert(index, item)
        AddHandler item.PropertyChanged, AddressOf _parent.HandlePropertyChanged
        MyBase.InsertItem(index, item)
    End Sub

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        RemoveHandler Me.Item(index).PropertyChanged, AddressOf _parent.HandlePropertyChanged
        _parent.cCivilMoneyPenaltyList.Remove(Me.Item(index))
        MyBase.RemoveItem(index)
        _parent.HandlePropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("PaidAmt"))
    End Sub

    Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As cCivilMoneyPenalty)
        ' The old item's handler is detached and the new item takes its place in both lists.
        RemoveHandler Me.Item(index).PropertyChanged, AddressOf _parent.HandlePropertyChanged
        Dim parentIndex As Integer = _parent.cCivilMoneyPenaltyList.IndexOf(Me.Item(index))
        If parentIndex >= 0 Then
            _parent.cCivilMoneyPenaltyList(parentIndex) = item
        Else
            _parent.cCivilMoneyPenaltyList.Add(item)
        End If
        AddHandler item.PropertyChanged, AddressOf _parent.HandlePropertyChanged
        MyBase.SetItem(index, item)
        _parent.HandlePropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("PaidAmt"))
    End Sub

    Protected Overrides Sub ClearItems()
        ' Handlers are detached and the items leave the parent's list before this list is emptied.
        For Each item As cCivilMoneyPenalty In Me
            RemoveHandler item.PropertyChanged, AddressOf _parent.HandlePropertyChanged
            _parent.cCivilMoneyPenaltyList.Remove(item)
        Next
        MyBase.ClearItems()
        _parent.HandlePropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("PaidAmt"))
    End Sub

End Class
