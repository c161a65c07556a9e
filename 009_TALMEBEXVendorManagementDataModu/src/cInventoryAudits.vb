''' <summary>
''' Shows the activities of a shared list whose trimmed ActivityTypeCd is AUDT as an observable
''' collection and mirrors every change into that list. Inserts add to the shared list only if
''' absent, so the constructor's own Add calls create no duplicates. Clear snapshots the items
''' before the base clear empties the collection, then removes each from the shared list. Replace
''' drops the old item and appends the new one at the shared list's end.
''' </summary>
Public Class cInventoryAudits
    Inherits ObjectModel.ObservableCollection(Of cVendorInvestActivity)
    Dim _parentList As List(Of cVendorInvestActivity)
    Public Sub New(ByVal parentList As List(Of cVendorInvestActivity))


        _parentList = parentList

        For Each item As cVendorInvestActivity In _parentList
            If item.ActivityTypeCd.Trim.Equals("AUDT") Then
                Me.Add(item)
            End If
        Next
    End Sub


    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As cVendorInvestActivity)
        MyBase.InsertItem(index, item)
        If Not _parentList.Contains(item) Then
            _parentList.Add(item)
        End If

    End Sub

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        _parentList.Remove(MyBase.Item(index))
        MyBase.RemoveItem(index)
    End Sub

    Protected Overrides Sub ClearItems()
        Dim removed As New List(Of cVendorInvestActivity)(Me)
        MyBase.ClearItems()
        For Each audit As cVendorInvestActivity In removed
            _parentList.Remove(audit)
        Next
    End Sub

    Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As cVendorInvestActivity)
        Dim oldItem As cVendorInvestActivity = MyBase.Item(index)
        MyBase.SetItem(index, item)
        _parentList.Remove(oldItem)
        If Not _parentList.Contains(item) Then
            _parentList.Add(item)
        End If
    End Sub
  
End Class
