Namespace Control

    ''' <summary>
    ''' Combo box of a code list. MyList holds every code, MyActiveList only the codes that may be
    ''' chosen now. While read-only the combo shows MyList and takes no input, so any stored code
    ''' displays; while editable it offers MyActiveList plus the code stored (or shown), so an
    ''' inactive code already stored is kept.
    ''' </summary>
    Public Class WICComboBox
        Inherits ComboBox

        Private Const WM_KEYDOWN As Integer = &H100
        Private Const WM_CHAR As Integer = &H102
        Private Const WM_SYSKEYDOWN As Integer = &H104
        Private Const WM_LBUTTONDOWN As Integer = &H201
        Private Const WM_LBUTTONDBLCLK As Integer = &H203
        Private Const WM_MOUSEWHEEL As Integer = &H20A

        Private _readOnly As Boolean
        Private _myList As IList
        Private _myActiveList As IList
        Private _allowNull As Boolean
        Private _type As AcceptedType = AcceptedType.All
        Private _settingList As Boolean
        Private _pickWritten As Binding

        ''' <summary>
        ''' Raised when NullableValue changes, so a binding can write it.
        ''' </summary>
        Public Event NullableValueChanged As EventHandler

        ''' <summary>
        ''' Each binding of the combo's value shows the stored value through OnBoundValueShown.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            AddHandler Me.DataBindings.CollectionChanged, AddressOf OnBindingsChanged
        End Sub

        ''' <summary>
        ''' True while the combo only displays its value.
        ''' </summary>
        Public Property [ReadOnly]() As Boolean
            Get
                Return _readOnly
            End Get
            Set(ByVal value As Boolean)
                If _readOnly <> value Then
                    _readOnly = value
                    ApplyList()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Every code, inactive ones included.
        ''' </summary>
        Public Property MyList() As IList
            Get
                Return _myList
            End Get
            Set(ByVal value As IList)
                _myList = value
                ApplyList()
            End Set
        End Property

        ''' <summary>
        ''' The codes that may be chosen.
        ''' </summary>
        Public Property MyActiveList() As IList
            Get
                Return _myActiveList
            End Get
            Set(ByVal value As IList)
                _myActiveList = value
                ApplyList()
            End Set
        End Property

        ''' <summary>
        ''' True when the selection may be emptied with Delete or Backspace.
        ''' </summary>
        Public Property AllowNull() As Boolean
            Get
                Return _allowNull
            End Get
            Set(ByVal value As Boolean)
                _allowNull = value
            End Set
        End Property

        ''' <summary>
        ''' The kind of value the combo holds.
        ''' </summary>
        Public Property Type() As AcceptedType
            Get
                Return _type
            End Get
            Set(ByVal value As AcceptedType)
                _type = value
            End Set
        End Property

        ''' <summary>
        ''' The selected value, or Nothing when nothing (or an empty value) is selected.
        ''' </summary>
        Public Property NullableValue() As Object
            Get
                If Me.SelectedIndex < 0 Then
                    Return Nothing
                End If
                Dim value As Object = Me.SelectedValue
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    Return Nothing
                End If
                Return value
            End Get
            Set(ByVal value As Object)
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    Me.SelectedIndex = -1
                Else
                    Me.SelectedValue = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Puts the list for the current mode in place and shows the bound value again; bound to a
        ''' list without a current record, the combo shows nothing, as the framework's binding
        ''' empties it (Mono's leaves the first item the new list selected).
        ''' </summary>
        Private Sub ApplyList()
            Dim list As IList = If(_readOnly OrElse _myActiveList Is Nothing, _myList, _myActiveList)
            If list Is Nothing Then
                Exit Sub
            End If
            Dim current As Object = Me.SelectedItem
            Dim currentValue As Object = Me.SelectedValue
            If list Is _myActiveList AndAlso current IsNot Nothing AndAlso Not HasValue(_myActiveList, currentValue) Then
                ' The stored code is not active: it stays selectable next to the active ones.
                Dim withCurrent As New ArrayList(_myActiveList)
                withCurrent.Add(current)
                list = withCurrent
            End If
            _settingList = True
            Me.DataSource = list
            If currentValue IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.ValueMember) Then
                Me.SelectedValue = currentValue
            End If
            For Each b As Binding In Me.DataBindings
                b.ReadValue()
                If b.BindingManagerBase IsNot Nothing AndAlso b.BindingManagerBase.Position = -1 Then
                    Me.SelectedIndex = -1
                End If
            Next
            _settingList = False
        End Sub

        Private Sub OnBindingsChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
            Dim binding As Binding = TryCast(e.Element, Binding)
            If e.Action = System.ComponentModel.CollectionChangeAction.Add AndAlso binding IsNot Nothing _
                AndAlso BindsValue(binding) Then
                AddHandler binding.Format, AddressOf OnBoundValueShown
                ' The binding showed its value as it was added, before this handler was there.
                binding.ReadValue()
            End If
        End Sub

        ''' <summary>
        ''' A binding is about to show the stored value. While editable, a stored code that is not
        ''' active is offered next to the active ones, so it shows and is kept (it is not selected
        ''' before it is offered).
        ''' </summary>
        Private Sub OnBoundValueShown(ByVal sender As Object, ByVal e As ConvertEventArgs)
            Dim offered As IList = TryCast(Me.DataSource, IList)
            If _readOnly OrElse _myList Is Nothing OrElse _myActiveList Is Nothing OrElse offered Is Nothing OrElse e.Value Is Nothing OrElse HasValue(offered, e.Value) Then
                Exit Sub
            End If
            For Each item As Object In _myList
                If Object.Equals(Me.FilterItemOnProperty(item, Me.ValueMember), e.Value) Then
                    Dim withStored As New ArrayList(_myActiveList)
                    withStored.Add(item)
                    Dim settingList As Boolean = _settingList
                    _settingList = True
                    Me.DataSource = withStored
                    _settingList = settingList
                    Exit For
                End If
            Next
        End Sub

        ''' <summary>
        ''' True for a binding of the combo's value (SelectedValue or NullableValue).
        ''' </summary>
        Private Shared Function BindsValue(ByVal binding As Binding) As Boolean
            Return binding.PropertyName = "SelectedValue" OrElse binding.PropertyName = "NullableValue"
        End Function

        Private Function HasValue(ByVal list As IList, ByVal value As Object) As Boolean
            For Each item As Object In list
                If Object.Equals(Me.FilterItemOnProperty(item, Me.ValueMember), value) Then
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' A code the user picks is written to the record at once, before the screen hears of the
        ''' change, so its SelectedValueChanged and SelectedIndexChanged handlers read the record's
        ''' new value (the binding would write it only when the combo is left).
        ''' </summary>
        Protected Overrides Sub OnSelectedValueChanged(ByVal e As EventArgs)
            If Me.ContainsFocus AndAlso Not _readOnly AndAlso Not _settingList AndAlso Me.SelectedIndex >= 0 Then
                For Each b As Binding In Me.DataBindings
                    If BindsValue(b) Then
                        b.WriteValue()
                        _pickWritten = b
                    End If
                Next
            End If
            MyBase.OnSelectedValueChanged(e)
            RaiseEvent NullableValueChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Once the screen has handled a pick written to the record, the record's other fields are
        ''' shown again, as the screen's handlers may have set them (such as the coordinator of the
        ''' agency picked).
        ''' </summary>
        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            Dim written As Binding = _pickWritten
            _pickWritten = Nothing
            If written IsNot Nothing AndAlso written.BindingManagerBase IsNot Nothing Then
                For Each b As Binding In written.BindingManagerBase.Bindings
                    If b IsNot written Then
                        b.ReadValue()
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Once the screen has handled a pick (SelectionChangeCommitted), the record is reported again,
        ''' so the screen checks it as its handlers left it: they may set the record's other fields
        ''' without reporting them (Investigation Details empties the Closed Date of a status that is
        ''' not closed). The framework's binding writes the pick only when the combo is left, after
        ''' those handlers; here it was written, and checked, before them.
        ''' </summary>
        Protected Overrides Sub OnSelectionChangeCommitted(ByVal e As EventArgs)
            MyBase.OnSelectionChangeCommitted(e)
            If Me.ContainsFocus AndAlso Not _readOnly Then
                For Each b As Binding In Me.DataBindings
                    Dim source As BindingSource = TryCast(b.DataSource, BindingSource)
                    If BindsValue(b) AndAlso source IsNot Nothing AndAlso source.Count > 0 Then
                        WicBinding.ReportCurrentItem(source)
                    End If
                Next
            End If
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If _allowNull AndAlso Not _readOnly AndAlso (e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back) Then
                Me.SelectedIndex = -1
                e.Handled = True
            End If
            Dim before As Integer = Me.SelectedIndex
            MyBase.OnKeyDown(e)
            CommitKeyedChange(before)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            Dim before As Integer = Me.SelectedIndex
            MyBase.OnKeyPress(e)
            CommitKeyedChange(before)
        End Sub

        ''' <summary>
        ''' A selection the user changes with the keys (arrow keys, Home/End, Page Up/Down, a letter
        ''' typed into the list) raises SelectionChangeCommitted, as a pick with the mouse does and as
        ''' the framework's combo does for either; Mono's raises it for a mouse pick only, so the
        ''' screen's handler of a pick never ran for a change made with the keys.
        ''' </summary>
        Private Sub CommitKeyedChange(ByVal before As Integer)
            If Me.SelectedIndex <> before Then
                OnSelectionChangeCommitted(EventArgs.Empty)
            End If
        End Sub

        ''' <summary>
        ''' A read-only combo takes no keys, clicks or wheel turns (Tab still moves on); nor Alt+Down,
        ''' which comes as a system key and opens Mono's list.
        ''' </summary>
        Protected Overrides Sub WndProc(ByRef m As Message)
            If _readOnly Then
                Select Case m.Msg
                    Case WM_KEYDOWN, WM_SYSKEYDOWN, WM_CHAR, WM_MOUSEWHEEL
                        Exit Sub
                    Case WM_LBUTTONDOWN, WM_LBUTTONDBLCLK
                        Me.Focus()
                        Exit Sub
                End Select
            End If
            MyBase.WndProc(m)
        End Sub

    End Class

End Namespace
