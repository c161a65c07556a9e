Imports System.ComponentModel
Imports TALMEBEX.Infrastructure.Interface

Namespace Control

    ''' <summary>
    ''' Record navigator over a BindingSource: a caption, a combo listing the records by
    ''' DisplayMember, Previous/Next (and, after ShowMoveFirstLast, First/Last) buttons, and Add,
    ''' Edit, Delete and date ("pen") buttons.
    ''' </summary>
    ''' <remarks>
    ''' Previous, Next and a choice in the combo raise their events when a host handles them, and the
    ''' host then calls OnMovePreviousItemClick, OnMoveNextItemClick or
    ''' OnCboNavigatorSelectedIndexChanged to move; with no handler the navigator moves by itself.
    ''' Add raises AddingNew (setting e.Data to True cancels), adds a record through the
    ''' BindingSource and raises AddNewItemClick. Edit and Delete only raise their events: removing a
    ''' record is the host's work. Once SetSecurity has given the user's rights, Add is enabled only
    ''' with the add right, Edit and Delete only with their right and a current record, and so again
    ''' at each move; until then the buttons keep the state they were given. While EnableNavigation is
    ''' False neither moving nor adding is possible.
    ''' </remarks>
    Public Class NavigatorUserControl
        Inherits UserControl

        ''' <summary>
        ''' The button strip. It is a BindingNavigator without a BindingSource of its own: the
        ''' navigator control moves and enables the items itself.
        ''' </summary>
        Private Class NavigatorStrip
            Inherits BindingNavigator

            Public Sub New()
                MyBase.New(False)
            End Sub

            Protected Overrides Sub RefreshItemsCore()
            End Sub
        End Class

        Private ReadOnly _strip As NavigatorStrip
        Private ReadOnly _label As ToolStripLabel
        Private WithEvents _combo As ToolStripComboBox
        Private WithEvents _first As ToolStripButton
        Private WithEvents _previous As ToolStripButton
        Private WithEvents _next As ToolStripButton
        Private WithEvents _last As ToolStripButton
        Private WithEvents _add As ToolStripButton
        Private WithEvents _edit As ToolStripButton
        Private WithEvents _delete As ToolStripButton
        Private WithEvents _pen As ToolStripButton
        ''' <summary>
        ''' The pen's date box; a day picked in its calendar is taken when the calendar closes (CloseUp).
        ''' </summary>
        Private WithEvents _datePicker As WICDateTimePicker
        Private ReadOnly _dateHost As ToolStripControlHost

        Private WithEvents _bindingSource As BindingSource
        Private _displayMember As String = String.Empty
        Private _valueMember As String = String.Empty
        Private _syncing As Boolean
        ''' <summary>
        ''' The record picked in the combo, taken when the pick happens: what is written before the
        ''' move, and the screen's own work on hearing of it (browse mode), change the current record,
        ''' and the combo then shows that record again (SelectCurrent).
        ''' </summary>
        Private _picked As Integer = -1

        Private _addUsed As Boolean = True
        Private _editUsed As Boolean = True
        Private _deleteUsed As Boolean = True
        Private _addEnabled As Boolean = True
        Private _editEnabled As Boolean = True
        Private _deleteEnabled As Boolean = True
        Private _penVisible As Boolean
        Private _penEnabled As Boolean
        Private _enableNavigation As Boolean = True

        Private _rightsKnown As Boolean
        Private _canAdd As Boolean
        Private _canEdit As Boolean
        Private _canDelete As Boolean

        Private _currentlyAdding As Boolean
        Private _currentlyEditing As Boolean
        Private _anyError As Boolean
        Private _dateValue As Date
        Private _useDateTimeOffset As Boolean
        Private _myParentNavigator As NavigatorUserControl
        Private _mychildNavigator As NavigatorUserControl

        Public Event AddNewItemClick As EventHandler
        Public Event EditItemClick As EventHandler
        Public Event DeleteItemClick As EventHandler
        Public Event MoveNextItemClick As EventHandler
        Public Event MovePreviousItemClick As EventHandler
        Public Event cboNavigatorSelectedIndexChanged As EventHandler
        ''' <summary>
        ''' Raised before a record is added; setting e.Data to True cancels the add.
        ''' </summary>
        Public Event AddingNew As EventHandler(Of EventArgs(Of Boolean))
        ''' <summary>
        ''' Raised with the date entered through the pen button.
        ''' </summary>
        Public Event DateEntered As EventHandler(Of EventArgs(Of Date))

        Public Sub New()
            _strip = New NavigatorStrip()
            _strip.GripStyle = ToolStripGripStyle.Hidden
            _strip.Dock = DockStyle.Fill
            _label = New ToolStripLabel()
            _first = NewButton("|<", "Move first")
            _previous = NewButton("<", "Move previous")
            _combo = New ToolStripComboBox()
            _combo.DropDownStyle = ComboBoxStyle.DropDownList
            _combo.Size = New Size(200, 25)
            _datePicker = New WICDateTimePicker()
            _datePicker.Format = DateTimePickerFormat.Short
            _dateHost = New ToolStripControlHost(_datePicker)
            _dateHost.Visible = False
            _next = NewButton(">", "Move next")
            _last = NewButton(">|", "Move last")
            _add = NewButton("Add", "Add new")
            _edit = NewButton("Edit", "Edit")
            _delete = NewButton("Delete", "Delete")
            _pen = NewButton("Date", "Change the date")
            _first.Visible = False
            _last.Visible = False
            _pen.Visible = False
            _pen.Enabled = False
            _strip.Items.AddRange(New ToolStripItem() {_label, _first, _previous, _combo, _dateHost, _next, _last, _add, _edit, _delete, _pen})
            _strip.AddNewItem = _add
            Me.Controls.Add(_strip)
            Me.Size = New Size(800, 25)
        End Sub

        Private Shared Function NewButton(ByVal text As String, ByVal toolTip As String) As ToolStripButton
            Dim button As New ToolStripButton(text)
            button.DisplayStyle = ToolStripItemDisplayStyle.Text
            button.ToolTipText = toolTip
            Return button
        End Function

#Region "Properties"

        ''' <summary>
        ''' The records navigated. Setting it ends any add or edit and lists the records again.
        ''' </summary>
        Public Property BindingSource() As BindingSource
            Get
                Return _bindingSource
            End Get
            Set(ByVal value As BindingSource)
                _bindingSource = value
                If value IsNot Nothing Then
                    HandleListChangesFirst(value)
                End If
                ResetCurrent()
            End Set
        End Property

        Public Property DisplayMember() As String
            Get
                Return _displayMember
            End Get
            Set(ByVal value As String)
                _displayMember = If(value, String.Empty)
                RefreshList()
            End Set
        End Property

        Public Property ValueMember() As String
            Get
                Return _valueMember
            End Get
            Set(ByVal value As String)
                _valueMember = If(value, String.Empty)
            End Set
        End Property

        Public Property NavigatorLabelText() As String
            Get
                Return _label.Text
            End Get
            Set(ByVal value As String)
                _label.Text = value
            End Set
        End Property

        ''' <summary>
        ''' The combo that lists the records.
        ''' </summary>
        Public ReadOnly Property cboNavigator() As ToolStripComboBox
            Get
                Return _combo
            End Get
        End Property

        ''' <summary>
        ''' The button strip; its AddNewItem is the Add button.
        ''' </summary>
        Public ReadOnly Property baseNavigator() As BindingNavigator
            Get
                Return _strip
            End Get
        End Property

        Public Property NavigatorAddIsUsed() As Boolean
            Get
                Return _addUsed
            End Get
            Set(ByVal value As Boolean)
                _addUsed = value
                _add.Visible = value
            End Set
        End Property

        Public Property NavigatorEditIsUsed() As Boolean
            Get
                Return _editUsed
            End Get
            Set(ByVal value As Boolean)
                _editUsed = value
                _edit.Visible = value
            End Set
        End Property

        Public Property NavigatorDeleteIsUsed() As Boolean
            Get
                Return _deleteUsed
            End Get
            Set(ByVal value As Boolean)
                _deleteUsed = value
                _delete.Visible = value
            End Set
        End Property

        ''' <summary>
        ''' Whether Add is offered; it also needs EnableNavigation.
        ''' </summary>
        Public Property NavigatorAddIsEnabled() As Boolean
            Get
                Return _addEnabled
            End Get
            Set(ByVal value As Boolean)
                _addEnabled = value
                _add.Enabled = value AndAlso _enableNavigation
            End Set
        End Property

        Public Property NavigatorEditIsEnabled() As Boolean
            Get
                Return _editEnabled
            End Get
            Set(ByVal value As Boolean)
                _editEnabled = value
                _edit.Enabled = value
            End Set
        End Property

        Public Property NavigatorDeleteIsEnabled() As Boolean
            Get
                Return _deleteEnabled
            End Get
            Set(ByVal value As Boolean)
                _deleteEnabled = value
                _delete.Enabled = value
            End Set
        End Property

        ''' <summary>
        ''' False locks the current record: no moving to another one and no adding.
        ''' </summary>
        Public Property EnableNavigation() As Boolean
            Get
                Return _enableNavigation
            End Get
            Set(ByVal value As Boolean)
                _enableNavigation = value
                _first.Enabled = value
                _previous.Enabled = value
                _next.Enabled = value
                _last.Enabled = value
                _combo.Enabled = value
                _add.Enabled = _addEnabled AndAlso value
            End Set
        End Property

        ''' <summary>
        ''' Whether the date (pen) button is shown.
        ''' </summary>
        Public Property PenVisible() As Boolean
            Get
                Return _penVisible
            End Get
            Set(ByVal value As Boolean)
                _penVisible = value
                _pen.Visible = value
            End Set
        End Property

        Public Property PenEnabled() As Boolean
            Get
                Return _penEnabled
            End Get
            Set(ByVal value As Boolean)
                _penEnabled = value
                _pen.Enabled = value
                If Not value Then
                    _dateHost.Visible = False
                End If
            End Set
        End Property

        ''' <summary>
        ''' True from Add until the add ends (ResetCurrent, a move, a new BindingSource).
        ''' </summary>
        Public Property CurrentlyAdding() As Boolean
            Get
                Return _currentlyAdding
            End Get
            Set(ByVal value As Boolean)
                _currentlyAdding = value
            End Set
        End Property

        ''' <summary>
        ''' True from Edit until the edit ends (ResetCurrent, a move, a new BindingSource).
        ''' </summary>
        Public Property CurrentlyEditing() As Boolean
            Get
                Return _currentlyEditing
            End Get
            Set(ByVal value As Boolean)
                _currentlyEditing = value
            End Set
        End Property

        Public Property AnyError() As Boolean
            Get
                Return _anyError
            End Get
            Set(ByVal value As Boolean)
                _anyError = value
            End Set
        End Property

        ''' <summary>
        ''' The date last entered through the pen button.
        ''' </summary>
        Public Property DateValue() As Date
            Get
                Return _dateValue
            End Get
            Set(ByVal value As Date)
                _dateValue = value
            End Set
        End Property

        Public Property UseDateTimeOffset() As Boolean
            Get
                Return _useDateTimeOffset
            End Get
            Set(ByVal value As Boolean)
                _useDateTimeOffset = value
            End Set
        End Property

        Public Property MyParentNavigator() As NavigatorUserControl
            Get
                Return _myParentNavigator
            End Get
            Set(ByVal value As NavigatorUserControl)
                _myParentNavigator = value
            End Set
        End Property

        Public Property MychildNavigator() As NavigatorUserControl
            Get
                Return _mychildNavigator
            End Get
            Set(ByVal value As NavigatorUserControl)
                _mychildNavigator = value
            End Set
        End Property

        Private ReadOnly Property HasCurrent() As Boolean
            Get
                Return _bindingSource IsNot Nothing AndAlso _bindingSource.Current IsNot Nothing
            End Get
        End Property

#End Region

#Region "Public methods"

        ''' <summary>
        ''' Applies the user's rights to Add, Edit and Delete.
        ''' </summary>
        Public Sub SetSecurity(ByVal canAdd As Boolean, ByVal canEdit As Boolean, ByVal canDelete As Boolean)
            _rightsKnown = True
            _canAdd = canAdd
            _canEdit = canEdit
            _canDelete = canDelete
            UpdateButtons()
        End Sub

        ''' <summary>
        ''' Ends any add or edit, lists the records again and enables the buttons from the rights.
        ''' </summary>
        Public Sub ResetCurrent()
            _currentlyAdding = False
            _currentlyEditing = False
            _dateHost.Visible = False
            RefreshList()
            UpdateButtons()
        End Sub

        ''' <summary>
        ''' Shows First and Last as well.
        ''' </summary>
        Friend Sub ShowMoveFirstLast()
            _first.Visible = True
            _last.Visible = True
        End Sub

        ''' <summary>
        ''' Moves to the next record.
        ''' </summary>
        Public Sub OnMoveNextItemClick()
            If _bindingSource IsNot Nothing Then
                MoveTo(_bindingSource.Position + 1)
            End If
        End Sub

        ''' <summary>
        ''' Moves to the previous record.
        ''' </summary>
        Public Sub OnMovePreviousItemClick()
            If _bindingSource IsNot Nothing Then
                MoveTo(_bindingSource.Position - 1)
            End If
        End Sub

        ''' <summary>
        ''' Moves to the record chosen in the combo.
        ''' </summary>
        Public Sub OnCboNavigatorSelectedIndexChanged()
            If _bindingSource IsNot Nothing AndAlso _picked >= 0 AndAlso _picked < _bindingSource.Count Then
                MoveTo(_picked)
            End If
        End Sub

#End Region

#Region "Buttons"

        Private Sub OnFirstClick(ByVal sender As Object, ByVal e As EventArgs) Handles _first.Click
            If _enableNavigation AndAlso _bindingSource IsNot Nothing Then
                MoveTo(0)
            End If
        End Sub

        Private Sub OnLastClick(ByVal sender As Object, ByVal e As EventArgs) Handles _last.Click
            If _enableNavigation AndAlso _bindingSource IsNot Nothing Then
                MoveTo(_bindingSource.Count - 1)
            End If
        End Sub

        Private Sub OnPreviousClick(ByVal sender As Object, ByVal e As EventArgs) Handles _previous.Click
            If Not (_enableNavigation AndAlso EntryWritten()) Then
                Exit Sub
            End If
            If MovePreviousItemClickEvent IsNot Nothing Then
                RaiseEvent MovePreviousItemClick(Me, EventArgs.Empty)
            Else
                OnMovePreviousItemClick()
            End If
        End Sub

        Private Sub OnNextClick(ByVal sender As Object, ByVal e As EventArgs) Handles _next.Click
            If Not (_enableNavigation AndAlso EntryWritten()) Then
                Exit Sub
            End If
            If MoveNextItemClickEvent IsNot Nothing Then
                RaiseEvent MoveNextItemClick(Me, EventArgs.Empty)
            Else
                OnMoveNextItemClick()
            End If
        End Sub

        Private Sub OnComboSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _combo.SelectedIndexChanged
            If _syncing Then
                Exit Sub
            End If
            _picked = _combo.SelectedIndex
            If Not (_enableNavigation AndAlso EntryWritten()) Then
                SelectCurrent()
                Exit Sub
            End If
            If cboNavigatorSelectedIndexChangedEvent IsNot Nothing Then
                RaiseEvent cboNavigatorSelectedIndexChanged(Me, EventArgs.Empty)
            Else
                OnCboNavigatorSelectedIndexChanged()
            End If
        End Sub

        Private Sub OnAddClick(ByVal sender As Object, ByVal e As EventArgs) Handles _add.Click
            ' What is being entered is written to the record shown before the new record becomes
            ' current, as before a move (Routine Monitoring lost a comment typed before Add).
            If Not (_addEnabled AndAlso _enableNavigation) OrElse _bindingSource Is Nothing OrElse Not EntryWritten() Then
                Exit Sub
            End If
            Dim adding As New EventArgs(Of Boolean)(False)
            RaiseEvent AddingNew(Me, adding)
            If adding.Data Then
                Exit Sub
            End If
            _currentlyEditing = False
            _currentlyAdding = True
            ' A source the screen closed to new records (AllowNew False) still takes the record the
            ' screen supplies through AddingNew when Add is clicked.
            Dim allowNew As Boolean = _bindingSource.AllowNew
            _bindingSource.AllowNew = True
            Dim added As Object = _bindingSource.AddNew()
            _bindingSource.AllowNew = allowNew
            ' The new record becomes the current one (not every BindingSource moves to it itself).
            Dim index As Integer = _bindingSource.IndexOf(added)
            If index >= 0 Then
                _bindingSource.Position = index
            End If
            RaiseEvent AddNewItemClick(Me, EventArgs.Empty)
            ' What the screen found when it created the record was cleared as the record became
            ' current; now in edit mode, the screen checks the new record as it checks any change.
            WicBinding.ReportCurrentItem(_bindingSource)
        End Sub

        Private Sub OnEditClick(ByVal sender As Object, ByVal e As EventArgs) Handles _edit.Click
            If Not _editEnabled OrElse Not HasCurrent Then
                Exit Sub
            End If
            _currentlyEditing = True
            RaiseEvent EditItemClick(Me, EventArgs.Empty)
        End Sub

        Private Sub OnDeleteClick(ByVal sender As Object, ByVal e As EventArgs) Handles _delete.Click
            If Not _deleteEnabled OrElse Not HasCurrent Then
                Exit Sub
            End If
            RaiseEvent DeleteItemClick(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Opens the date box on the current record's date (its ValueMember when that is a date).
        ''' </summary>
        Private Sub OnPenClick(ByVal sender As Object, ByVal e As EventArgs) Handles _pen.Click
            If Not _penEnabled OrElse Not HasCurrent Then
                Exit Sub
            End If
            Dim current As Object = ItemValue(_bindingSource.Current, _valueMember)
            If TypeOf current Is Date Then
                _dateValue = DirectCast(current, Date)
            ElseIf TypeOf current Is DateTimeOffset Then
                _dateValue = DirectCast(current, DateTimeOffset).DateTime
            End If
            If _dateValue >= _datePicker.MinDate AndAlso _dateValue <= _datePicker.MaxDate Then
                _datePicker.Value = _dateValue
            End If
            _dateHost.Visible = True
            _datePicker.Focus()
        End Sub

        Private Sub OnDatePickerKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles _datePicker.KeyDown
            If e.KeyCode = Keys.Enter Then
                CommitDate()
            ElseIf e.KeyCode = Keys.Escape Then
                _dateHost.Visible = False
            End If
        End Sub

        Private Sub OnDatePickerCloseUp(ByVal sender As Object, ByVal e As EventArgs) Handles _datePicker.CloseUp
            CommitDate()
        End Sub

        ''' <summary>
        ''' Takes the date from the date box and raises DateEntered.
        ''' </summary>
        Private Sub CommitDate()
            If Not _dateHost.Visible Then
                Exit Sub
            End If
            _dateHost.Visible = False
            _dateValue = _datePicker.Value.Date
            RaiseEvent DateEntered(Me, New EventArgs(Of Date)(_dateValue))
            RefreshList()
        End Sub

#End Region

#Region "List"

        ''' <summary>
        ''' Ends the add or edit before the records move; what is being entered is first written to
        ''' its record (EndEntry). A move clicked in the navigator writes it before the screen hears
        ''' of the move, so the screen's own work (browse mode) finds it in the record.
        ''' </summary>
        Private Sub EndAddOrEdit()
            EndEntry(Me.FindForm())
            _currentlyAdding = False
            _currentlyEditing = False
        End Sub

        ''' <summary>
        ''' Ends the add or edit and moves to the record at the position, kept within the records. A
        ''' move to another record first gives Edit, Delete and Add again from the user's rights, before
        ''' the screen hears of the record: the screen's own handler of the record then turns off what
        ''' that record does not allow (a survey with recorded returns), so what it turned off for the
        ''' record before is on again for one that allows it.
        ''' </summary>
        Private Sub MoveTo(ByVal position As Integer)
            EndAddOrEdit()
            position = Math.Max(0, Math.Min(position, _bindingSource.Count - 1))
            If position <> _bindingSource.Position Then
                UpdateButtons()
                _bindingSource.Position = position
            End If
        End Sub

        ''' <summary>
        ''' Writes what is being entered (EndEntry) before a move or an Add clicked in the navigator; False
        ''' when the screen's check of what was written refused it and locked the records
        ''' (EnableNavigation False): the move is then not made, and the screen stays on its record
        ''' with the check's message, as after a Tab.
        ''' </summary>
        Private Function EntryWritten() As Boolean
            EndEntry(Me.FindForm())
            Return _enableNavigation
        End Function

        ''' <summary>
        ''' Before the records move, what is being entered in the screen is written to the record it
        ''' was typed into, as the framework's currency managers do when their position changes (the
        ''' records' ends its current edit, pulling the changed values of the controls bound to it, and
        ''' a list chained to the records pulls its own as their record changes): a grid cell being
        ''' edited is committed and a control changed since it was last left writes its value (its
        ''' binding's update mode is then OnValidation). Mono's write nothing, so the value was shown
        ''' in the record moved to, and saved there, or was lost.
        ''' </summary>
        Private Sub EndEntry(ByVal container As System.Windows.Forms.Control)
            If container Is Nothing Then
                Exit Sub
            End If
            For Each ctl As System.Windows.Forms.Control In container.Controls
                Dim grid As DataGridView = TryCast(ctl, DataGridView)
                If grid IsNot Nothing AndAlso grid.IsCurrentCellInEditMode AndAlso Follows(grid.DataSource) Then
                    grid.EndEdit()
                End If
                For Each bound As Binding In ctl.DataBindings
                    If bound.IsBinding AndAlso bound.DataSourceUpdateMode = DataSourceUpdateMode.OnValidation AndAlso Follows(bound.DataSource) Then
                        bound.WriteValue()
                    End If
                Next
                EndEntry(ctl)
            Next
        End Sub

        ''' <summary>
        ''' True when the data source is the records or a list chained below them.
        ''' </summary>
        Private Function Follows(ByVal dataSource As Object) As Boolean
            Dim source As BindingSource = TryCast(dataSource, BindingSource)
            Do While source IsNot Nothing
                If source Is _bindingSource Then
                    Return True
                End If
                source = TryCast(source.DataSource, BindingSource)
            Loop
            Return False
        End Function

        ''' <summary>
        ''' Enables the buttons from the rights; Add comes last, so a screen that answers Add being
        ''' turned on (Compliance Buys, for an investigation no longer ongoing) has the last word.
        ''' </summary>
        Private Sub UpdateButtons()
            If Not _rightsKnown Then
                Exit Sub
            End If
            Me.NavigatorEditIsEnabled = _canEdit AndAlso HasCurrent
            Me.NavigatorDeleteIsEnabled = _canDelete AndAlso HasCurrent
            Me.NavigatorAddIsEnabled = _canAdd
        End Sub

        Private Shared Function ItemValue(ByVal item As Object, ByVal member As String) As Object
            If item Is Nothing Then
                Return Nothing
            End If
            If String.IsNullOrEmpty(member) Then
                Return item
            End If
            Dim prop As PropertyDescriptor = TypeDescriptor.GetProperties(item).Find(member, True)
            If prop Is Nothing Then
                Return Nothing
            End If
            Return prop.GetValue(item)
        End Function

        Private Function ItemText(ByVal item As Object) As String
            Return Convert.ToString(ItemValue(item, _displayMember))
        End Function

        ''' <summary>
        ''' Lists the records in the combo and selects the current one.
        ''' </summary>
        Private Sub RefreshList()
            _syncing = True
            Try
                _combo.Items.Clear()
                If _bindingSource IsNot Nothing Then
                    For i As Integer = 0 To _bindingSource.Count - 1
                        _combo.Items.Add(ItemText(_bindingSource(i)))
                    Next
                End If
            Finally
                _syncing = False
            End Try
            SelectCurrent()
        End Sub

        Private Sub SelectCurrent()
            _syncing = True
            Try
                If _bindingSource IsNot Nothing AndAlso _bindingSource.Position < _combo.Items.Count Then
                    _combo.SelectedIndex = _bindingSource.Position
                Else
                    _combo.SelectedIndex = -1
                End If
            Finally
                _syncing = False
            End Try
        End Sub

        Private Sub OnListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs) Handles _bindingSource.ListChanged
            If e.ListChangedType = ListChangedType.ItemChanged AndAlso e.NewIndex >= 0 AndAlso e.NewIndex < _combo.Items.Count Then
                _syncing = True
                Try
                    _combo.Items(e.NewIndex) = ItemText(_bindingSource(e.NewIndex))
                Finally
                    _syncing = False
                End Try
                SelectCurrent()
            Else
                RefreshList()
            End If
        End Sub

        Private Sub OnPositionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _bindingSource.PositionChanged
            SelectCurrent()
        End Sub

#End Region

#Region "Records without a current one (Mono)"

        Private Shared ReadOnly _events As Reflection.PropertyInfo = _
            GetType(Component).GetProperty("Events", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Private Shared ReadOnly _listChangedEvent As Reflection.FieldInfo = _
            GetType(BindingSource).GetField("ListChangedEvent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Private Shared ReadOnly _listPosition As Reflection.FieldInfo = _
            GetType(CurrencyManager).GetField("listposition", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Private Shared ReadOnly _onCurrentChanged As Reflection.MethodInfo = _
            GetType(BindingManagerBase).GetMethod("OnCurrentChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Private Shared ReadOnly _setList As Reflection.MethodInfo = _
            GetType(BindingSource).GetMethod("SetList", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

        ''' <summary>
        ''' Has OnRecordsChanged handle each ListChanged of the records before any other handler,
        ''' their currency manager included (Mono's binding source; the framework's needs none of it).
        ''' The navigator's records, and the sources that bindings and grids show, are handled so.
        ''' </summary>
        Friend Shared Sub HandleListChangesFirst(ByVal records As BindingSource)
            If _listChangedEvent Is Nothing Then
                Exit Sub
            End If
            Dim handlers As EventHandlerList = DirectCast(_events.GetValue(records, Nothing), EventHandlerList)
            Dim key As Object = _listChangedEvent.GetValue(Nothing)
            Dim first As New ListChangedEventHandler(AddressOf OnRecordsChanged)
            handlers(key) = [Delegate].Combine(first, [Delegate].Remove(handlers(key), first))
        End Sub

        ''' <summary>
        ''' Does, before anyone hears of a change of the records' list, what the framework does and
        ''' Mono does not. A new list (PropertyDescriptorChanged, as when the parent record of a
        ''' chained list moves) gets its position at once: the first record when there was none, the
        ''' last when it was past the end. Mono's currency manager positions it only after telling,
        ''' and a list chained to the records then reads their current record outside the list and
        ''' fails ("list position"). Records that follow a parent's record and are left with none (a
        ''' new empty list, or their last record deleted) show nothing in the controls bound to them
        ''' (Mono's bindings keep the record shown before), and a new empty list reports that its
        ''' current record is gone (CurrentChanged; Mono's reports only the new position). A chained
        ''' list whose parent has no record is an empty list of the member's items, as the
        ''' framework's (Mono's lists the member's list type, whose properties the controls bound to
        ''' it then keep). The first record added to records without any becomes the current one and
        ''' is reported so (CurrentChanged, which Mono's raises only when a record was current before).
        ''' </summary>
        Private Shared Sub OnRecordsChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
            Dim records As BindingSource = DirectCast(sender, BindingSource)
            Dim manager As CurrencyManager = records.CurrencyManager
            Dim gone As Boolean = False
            If e.ListChangedType = ListChangedType.ItemAdded AndAlso manager.Count = 1 AndAlso manager.Position = -1 Then
                _listPosition.SetValue(manager, 0)
            End If
            If e.ListChangedType = ListChangedType.PropertyDescriptorChanged Then
                Dim listType As Type = ListBindingHelper.GetListItemType(records.List)
                If records.Count = 0 AndAlso GetType(IList).IsAssignableFrom(listType) Then
                    Dim itemType As Type = listType.GetProperty("Item", New Type() {GetType(Integer)}).PropertyType
                    _setList.Invoke(records, New Object() {Activator.CreateInstance(GetType(BindingList(Of )).MakeGenericType(itemType))})
                End If
                Dim position As Integer = Math.Min(Math.Max(manager.Position, 0), manager.Count - 1)
                gone = manager.Position >= 0 AndAlso position = -1
                _listPosition.SetValue(manager, position)
            End If
            If (gone OrElse e.ListChangedType = ListChangedType.ItemDeleted) AndAlso manager.Count = 0 _
                AndAlso TypeOf records.DataSource Is BindingSource Then
                ShowNoRecord(manager)
                If gone Then
                    _onCurrentChanged.Invoke(manager, New Object() {EventArgs.Empty})
                End If
            End If
        End Sub

        ''' <summary>
        ''' Empties the controls bound to records that have none, as the framework's bindings do: a
        ''' property of type Object gets DBNull (as Mono's bindings give it a null value), any other
        ''' Nothing. The bindings write nothing back meanwhile. DBNull is given twice: the first
        ''' time Mono's list control moves its list to the first item and selects that.
        ''' </summary>
        Private Shared Sub ShowNoRecord(ByVal manager As CurrencyManager)
            For Each binding As Binding In manager.Bindings
                Dim shown As PropertyDescriptor = TypeDescriptor.GetProperties(binding.BindableComponent).Find(binding.PropertyName, False)
                Dim mode As DataSourceUpdateMode = binding.DataSourceUpdateMode
                binding.DataSourceUpdateMode = DataSourceUpdateMode.Never
                If shown.PropertyType Is GetType(Object) Then
                    shown.SetValue(binding.BindableComponent, DBNull.Value)
                    shown.SetValue(binding.BindableComponent, DBNull.Value)
                Else
                    shown.SetValue(binding.BindableComponent, Nothing)
                End If
                binding.DataSourceUpdateMode = mode
            Next
        End Sub

#End Region

    End Class

End Namespace
