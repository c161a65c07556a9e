Namespace Control

    ''' <summary>
    ''' Combo box whose items are checked in a drop-down check list. SelectedValues holds the value
    ''' members of the checked items joined by ValueSeparator (empty when none is checked); set, it
    ''' checks the items whose values it lists, separated by "," with surrounding spaces ignored. It
    ''' may be set before the data source, and takes effect once the items are there. The text shows
    ''' the checked items' display members.
    ''' </summary>
    Public Class WICCheckBoxComboBox
        Inherits ComboBox

        Private ReadOnly _checkedValues As New List(Of String)
        Private _valueSeparator As String = ", "
        Private _checkOnClick As Boolean
        Private WithEvents _list As CheckedListBox
        Private _dropDown As ToolStripDropDown
        Private _fillingList As Boolean

        ''' <summary>
        ''' Raised when SelectedValues changes, so a binding can write it.
        ''' </summary>
        Public Event SelectedValuesChanged As EventHandler

        Public Property ValueSeparator() As String
            Get
                Return _valueSeparator
            End Get
            Set(ByVal value As String)
                _valueSeparator = value
            End Set
        End Property

        ''' <summary>
        ''' True when a single click on an item checks it.
        ''' </summary>
        Public Property CheckOnClick() As Boolean
            Get
                Return _checkOnClick
            End Get
            Set(ByVal value As Boolean)
                _checkOnClick = value
            End Set
        End Property

        Public Property SelectedValues() As String
            Get
                Dim values As New List(Of String)
                If Me.Items.Count = 0 Then
                    values.AddRange(_checkedValues)
                Else
                    ' Listed in item order, and only values that have an item.
                    For Each item As Object In Me.Items
                        Dim value As String = ItemValue(item)
                        If _checkedValues.Contains(value) Then
                            values.Add(value)
                        End If
                    Next
                End If
                Return String.Join(_valueSeparator, values.ToArray())
            End Get
            Set(ByVal value As String)
                _checkedValues.Clear()
                If Not String.IsNullOrEmpty(value) Then
                    For Each part As String In value.Split(","c)
                        If part.Trim().Length > 0 Then
                            _checkedValues.Add(part.Trim())
                        End If
                    Next
                End If
                ShowChecked()
                RaiseEvent SelectedValuesChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Private Function ItemValue(ByVal item As Object) As String
            Return Convert.ToString(Me.FilterItemOnProperty(item, Me.ValueMember)).Trim()
        End Function

        ''' <summary>
        ''' Shows the checked items' display text.
        ''' </summary>
        Private Sub ShowChecked()
            Dim names As New List(Of String)
            For Each item As Object In Me.Items
                If _checkedValues.Contains(ItemValue(item)) Then
                    names.Add(Me.GetItemText(item))
                End If
            Next
            Me.SelectedIndex = -1
            Me.Text = String.Join(_valueSeparator, names.ToArray())
        End Sub

        Protected Overrides Sub OnDataSourceChanged(ByVal e As EventArgs)
            MyBase.OnDataSourceChanged(e)
            ShowChecked()
        End Sub

        ''' <summary>
        ''' Opens the check list in place of the combo's own list.
        ''' </summary>
        Protected Overrides Sub OnDropDown(ByVal e As EventArgs)
            MyBase.OnDropDown(e)
            If _dropDown Is Nothing Then
                _list = New CheckedListBox()
                _list.BorderStyle = BorderStyle.None
                _list.IntegralHeight = False
                Dim host As New ToolStripControlHost(_list)
                host.Margin = Padding.Empty
                host.Padding = Padding.Empty
                _dropDown = New ToolStripDropDown()
                _dropDown.Padding = Padding.Empty
                _dropDown.Items.Add(host)
                AddHandler _dropDown.Closed, AddressOf OnCheckListClosed
            End If
            _fillingList = True
            _list.CheckOnClick = _checkOnClick
            _list.Items.Clear()
            For Each item As Object In Me.Items
                _list.Items.Add(Me.GetItemText(item), _checkedValues.Contains(ItemValue(item)))
            Next
            _fillingList = False
            _list.Size = New Size(Me.Width, Math.Max(1, Math.Min(Me.Items.Count, Me.MaxDropDownItems)) * _list.ItemHeight + 4)
            _dropDown.Show(Me, New Point(0, Me.Height))
        End Sub

        ''' <summary>
        ''' An item ticked or unticked in the list changes SelectedValues at once, and is reported
        ''' then, as the framework's combo reports a choice in its list before the list closes: on a
        ''' click elsewhere Mono moves the focus (validating the combo) before it closes the list, so
        ''' a change reported only on closing was never written to the criteria.
        ''' </summary>
        Private Sub OnListItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles _list.ItemCheck
            If _fillingList Then
                Exit Sub
            End If
            Dim value As String = ItemValue(Me.Items(e.Index))
            _checkedValues.Remove(value)
            If e.NewValue = CheckState.Checked Then
                _checkedValues.Add(value)
            End If
            RaiseEvent SelectedValuesChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub OnCheckListClosed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs)
            ShowChecked()
            RaiseEvent SelectedValuesChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso _dropDown IsNot Nothing Then
                _dropDown.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
