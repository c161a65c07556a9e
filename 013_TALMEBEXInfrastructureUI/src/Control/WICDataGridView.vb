Namespace Control

    ''' <summary>
    ''' Grid of a child list. It keeps the index of the row being edited (RowEditing, -1 for none),
    ''' and enables its Add Row and Remove Row buttons from the user's rights, its read-only state
    ''' and whether the current row is valid: a new row can only be added while the current one is
    ''' valid, and the user makes no other row current while it is not.
    ''' </summary>
    Public Class WICDataGridView
        Inherits DataGridView

        Private _rowValid As Boolean = True
        Private _rowEditing As Integer = -1
        Private _addRowButton As Button
        Private _removeRowButton As Button
        Private _canAdd As Boolean = True
        Private _canEdit As Boolean = True
        Private _canDelete As Boolean = True
        Private _boundSource As BindingSource
        Private _addingNew As Boolean
        Private _emptying As Boolean
        Private _settingCurrentCell As Boolean
        Private _movingByKey As Boolean
        Private _rowKept As Boolean
        Private _removeRowRefused As Boolean
        Private _enterAfterRemoval As Boolean

        ''' <summary>
        ''' The runtime's setter of a control's styles, for the grid's own scroll bars.
        ''' </summary>
        Private Shared ReadOnly _setStyle As Reflection.MethodInfo = _
            GetType(System.Windows.Forms.Control).GetMethod("SetStyle", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

        ''' <summary>
        ''' Mono's grid's first row and first column, from which it shows its rows and columns (hidden
        ''' ones skipped), and its setting of its scroll bars, shown only while the rows or columns
        ''' do not fit.
        ''' </summary>
        Private Shared ReadOnly _firstRow As Reflection.FieldInfo = _
            GetType(DataGridView).GetField("first_row_index", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Private Shared ReadOnly _firstColumn As Reflection.FieldInfo = _
            GetType(DataGridView).GetField("first_col_index", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Private Shared ReadOnly _refreshScrollBars As Reflection.MethodInfo = _
            GetType(DataGridView).GetMethod("RefreshScrollBars", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

        ''' <summary>
        ''' The grid shows the columns the screen gives it, none generated from the bound list. Its
        ''' scroll bars take no focus, as in the framework's grid (Mono's took it on a click, and the
        ''' keys then left the grid: arrows moved on to the screen's next control, letters pressed
        ''' its buttons' mnemonics).
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.AutoGenerateColumns = False
            For Each bar As ScrollBar In {Me.HorizontalScrollBar, Me.VerticalScrollBar}
                _setStyle.Invoke(bar, New Object() {ControlStyles.Selectable, False})
            Next
        End Sub

        ''' <summary>
        ''' Whether the current row passed validation.
        ''' </summary>
        Public Property RowValid() As Boolean
            Get
                Return _rowValid
            End Get
            Set(ByVal value As Boolean)
                _rowValid = value
                UpdateRowButtons()
            End Set
        End Property

        ''' <summary>
        ''' Index of the row being edited, -1 when no row is.
        ''' </summary>
        Public Property RowEditing() As Integer
            Get
                Return _rowEditing
            End Get
            Set(ByVal value As Integer)
                _rowEditing = value
            End Set
        End Property

        ''' <summary>
        ''' The button that adds a row to this grid, or Nothing.
        ''' </summary>
        Public Property AddRowButton() As Button
            Get
                Return _addRowButton
            End Get
            Set(ByVal value As Button)
                WatchRowButton(_addRowButton, value)
                _addRowButton = value
            End Set
        End Property

        ''' <summary>
        ''' The button that removes the current row of this grid, or Nothing.
        ''' </summary>
        Public Property RemoveRowButton() As Button
            Get
                Return _removeRowButton
            End Get
            Set(ByVal value As Button)
                WatchRowButton(_removeRowButton, value)
                _removeRowButton = value
            End Set
        End Property

        ''' <summary>
        ''' Applies the user's rights: no adding or removing of rows without them, and no editing of
        ''' cells without the edit or add right.
        ''' </summary>
        Public Sub SetSecurity(ByVal canAdd As Boolean, ByVal canEdit As Boolean, ByVal canDelete As Boolean)
            _canAdd = canAdd
            _canEdit = canEdit
            _canDelete = canDelete
            If Not (canAdd OrElse canEdit) Then
                Me.ReadOnly = True
            End If
            UpdateRowButtons()
        End Sub

        ''' <summary>
        ''' The standard look: read-only columns are shaded.
        ''' </summary>
        Public Sub SetGridStyle()
            For Each column As DataGridViewColumn In Me.Columns
                column.DefaultCellStyle.BackColor = If(column.ReadOnly, SystemColors.Control, Color.Empty)
            Next
        End Sub

        Private Sub UpdateRowButtons()
            If _addRowButton IsNot Nothing Then
                _addRowButton.Enabled = _canAdd AndAlso _rowValid AndAlso Not Me.ReadOnly
            End If
            If _removeRowButton IsNot Nothing Then
                _removeRowButton.Enabled = _canDelete AndAlso Not Me.ReadOnly AndAlso Me.Rows.Count > 0 AndAlso Not _removeRowRefused
            End If
        End Sub

        Private Sub WatchRowButton(ByVal previous As Button, ByVal button As Button)
            If previous IsNot Nothing Then
                RemoveHandler previous.EnabledChanged, AddressOf OnRowButtonEnabledChanged
            End If
            If button IsNot Nothing Then
                AddHandler button.EnabledChanged, AddressOf OnRowButtonEnabledChanged
            End If
        End Sub

        ''' <summary>
        ''' A row button that goes grey while it has the focus, or is to get it back when its window
        ''' does (after its question was answered), hands the focus to the grid, whoever greys it: the
        ''' grid, as Add Row on its own click when the new row fails its checks, or the screen, as CMP
        ''' Details' Remove Row when the paid payment becomes current. The keys then act on the
        ''' grid's rows (Mono's button kept the focus, and its arrow keys moved on to the screen's
        ''' other fields and changed them, or, given back to the grey button, took no keys at all).
        ''' </summary>
        Private Sub OnRowButtonEnabledChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim button As Button = DirectCast(sender, Button)
            Dim container As IContainerControl = button.GetContainerControl()
            If Not button.Enabled AndAlso (button.Focused OrElse (container IsNot Nothing AndAlso container.ActiveControl Is button)) Then
                Me.Focus()
            End If
        End Sub

        ''' <summary>
        ''' Remove Row follows the row made current: it is turned on as the grid's rules allow before
        ''' the screen's RowEnter handlers run, and one that turns it off for the row (a payment
        ''' already paid) keeps it off while the row stays current, also when the row is checked. The
        ''' row made current as the current row is removed from the bound list takes the removed row's
        ''' place once it is gone, as in the framework's grid: it is the current record, and it is
        ''' entered and edited under its new index (Mono's made it current before the removal, under
        ''' the index it had: the grid kept that index as the current cell's address and the bound
        ''' list's position, which then stood for the next row, and the edit began there, showing and
        ''' storing the next row's value, while the screens read another record, or none, at it).
        ''' </summary>
        Protected Overrides Sub OnRowEnter(ByVal e As DataGridViewCellEventArgs)
            If RowRemovedFromList() Then
                _enterAfterRemoval = True
                Return
            End If
            _removeRowRefused = False
            UpdateRowButtons()
            Dim allowed As Boolean = _removeRowButton IsNot Nothing AndAlso _removeRowButton.Enabled
            MyBase.OnRowEnter(e)
            _removeRowRefused = allowed AndAlso Not _removeRowButton.Enabled
        End Sub

        ''' <summary>
        ''' Whether the grid still shows a row that its bound list no longer holds: Mono's grid makes
        ''' another row current before it removes the row of a record removed from the list.
        ''' </summary>
        Private Function RowRemovedFromList() As Boolean
            Return _boundSource IsNot Nothing AndAlso Me.Rows.Count - If(Me.AllowUserToAddRows, 1, 0) > _boundSource.Count
        End Function

        ''' <summary>
        ''' Once the rows left after a removal all fit, the grid shows them from the first, with no
        ''' scroll bar, as the framework's grid does (Mono's kept showing them from the first row shown
        ''' before, and hid its scroll bar: the rows above stayed out of sight, as if removed).
        ''' </summary>
        Protected Overrides Sub OnRowsRemoved(ByVal e As DataGridViewRowsRemovedEventArgs)
            MyBase.OnRowsRemoved(e)
            If CInt(_firstRow.GetValue(Me)) > 0 Then
                _refreshScrollBars.Invoke(Me, Nothing)
                If Not Me.VerticalScrollBar.Visible Then
                    Me.VerticalScrollBar.Value = 0
                    _firstRow.SetValue(Me, 0)
                    OnScroll(New ScrollEventArgs(ScrollEventType.ThumbPosition, 0, ScrollOrientation.VerticalScroll))
                End If
            End If
            Dim entered As Boolean = _enterAfterRemoval
            _enterAfterRemoval = False
            If entered AndAlso Me.CurrentCell IsNot Nothing Then
                Dim editing As Boolean = Me.IsCurrentCellInEditMode
                Me.CancelEdit()
                Me.CurrentCell = Me.CurrentCell
                _boundSource.Position = Me.CurrentCell.RowIndex
                OnRowEnter(New DataGridViewCellEventArgs(Me.CurrentCell.ColumnIndex, Me.CurrentCell.RowIndex))
                If editing Then
                    Me.BeginEdit(True)
                End If
            End If
        End Sub

        Protected Overrides Sub OnReadOnlyChanged(ByVal e As EventArgs)
            MyBase.OnReadOnlyChanged(e)
            UpdateRowButtons()
        End Sub

        Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
            MyBase.OnCellBeginEdit(e)
            If Not e.Cancel Then
                _rowEditing = e.RowIndex
            End If
        End Sub

        Protected Overrides Sub OnRowValidated(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnRowValidated(e)
            _rowEditing = -1
        End Sub

        Protected Overrides Sub OnDataSourceChanged(ByVal e As EventArgs)
            _rowEditing = -1
            If _boundSource IsNot Nothing Then
                RemoveHandler _boundSource.DataSourceChanged, AddressOf OnBoundListReplaced
                RemoveHandler _boundSource.DataMemberChanged, AddressOf OnBoundListReplaced
                RemoveHandler _boundSource.AddingNew, AddressOf OnBoundAddingNew
                RemoveHandler _boundSource.ListChanged, AddressOf OnBoundListChanged
            End If
            _boundSource = TryCast(Me.DataSource, BindingSource)
            If _boundSource IsNot Nothing Then
                NavigatorUserControl.HandleListChangesFirst(_boundSource)
                AddHandler _boundSource.DataSourceChanged, AddressOf OnBoundListReplaced
                AddHandler _boundSource.DataMemberChanged, AddressOf OnBoundListReplaced
                AddHandler _boundSource.AddingNew, AddressOf OnBoundAddingNew
                AddHandler _boundSource.ListChanged, AddressOf OnBoundListChanged
            End If
            MyBase.OnDataSourceChanged(e)
        End Sub

        ''' <summary>
        ''' The binding source the grid is bound to was given another list (its DataSource or
        ''' DataMember set) or its list's properties changed (PropertyDescriptorChanged, as when a
        ''' chained list gets the items of its parent's first record): the grid is bound again, so
        ''' its columns take their values from the new list, as the framework's grid maps them again
        ''' (Mono's maps the columns to the list's properties only on binding: the cells of a list
        ''' bound while it had none of them kept what was entered to themselves).
        ''' </summary>
        Private Sub OnBoundListReplaced(ByVal sender As Object, ByVal e As EventArgs)
            Dim source As Object = Me.DataSource
            Me.DataSource = Nothing
            Me.DataSource = source
        End Sub

        ''' <summary>
        ''' A check box the user clicks is committed at once: the screens commit it when the cell
        ''' turns dirty, which Mono never reports, and a cell left in edit mode breaks when the bound
        ''' list is replaced (the box's edit ends with its own value: CheckCell). Only the current
        ''' cell's content takes a click, as in the framework's grid:
        ''' Mono's passes it to the cell under the mouse, also on the mouse-up of a click whose
        ''' mouse-down closed a date editor's drop-down calendar, and the box then showed a tick that
        ''' was never saved.
        ''' </summary>
        Protected Overrides Sub OnCellContentClick(ByVal e As DataGridViewCellEventArgs)
            If Me.CurrentCellAddress <> New Point(e.ColumnIndex, e.RowIndex) Then
                Return
            End If
            MyBase.OnCellContentClick(e)
            If TypeOf Me.CurrentCell Is DataGridViewCheckBoxCell AndAlso Me.IsCurrentCellInEditMode Then
                Me.EndEdit()
            End If
        End Sub

        Private Sub OnBoundAddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs)
            _addingNew = True
        End Sub

        ''' <summary>
        ''' A row added through the binding source's AddNew becomes the current record and row, as the
        ''' framework's binding source makes the new item current (Mono's leaves the position as it was).
        ''' A change of the list's properties binds the grid again (OnBoundListReplaced).
        ''' </summary>
        Private Sub OnBoundListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
            If e.ListChangedType = System.ComponentModel.ListChangedType.PropertyDescriptorChanged Then
                OnBoundListReplaced(sender, e)
            End If
            ' The edit Mono starts on the row shown after the list was reset is dropped: left open,
            ' it would be written into whatever record that row shows after the next reset.
            If e.ListChangedType = System.ComponentModel.ListChangedType.Reset AndAlso Me.IsCurrentCellInEditMode Then
                Me.CancelEdit()
            End If
            If _addingNew AndAlso e.ListChangedType = System.ComponentModel.ListChangedType.ItemAdded Then
                _addingNew = False
                _boundSource.Position = e.NewIndex
                If Me.CurrentCell Is Nothing AndAlso e.NewIndex < Me.Rows.Count Then
                    For Each cell As DataGridViewCell In Me.Rows(e.NewIndex).Cells
                        If cell.Visible Then
                            Me.CurrentCell = cell
                            Exit For
                        End If
                    Next
                End If
            End If
        End Sub

        ''' <summary>
        ''' A value entered in a row of the bound list is reported as a change of that item (ListChanged
        ''' ItemChanged), as the framework's binding source does for items that do not report their own
        ''' changes (Mono's does not), so the screens validate what was entered. A pick in a drop-down
        ''' column is stored as the ValueMember of the item picked (Mono stores the text shown). A cell
        ''' emptied in an edit holds Nothing, the null value the framework's grid commits for an empty
        ''' text (Mono's commits the empty text, which the records then check as a value); once, as a
        ''' record may give an empty text back for Nothing.
        ''' </summary>
        Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim column As DataGridViewComboBoxColumn = TryCast(Me.Columns(e.ColumnIndex), DataGridViewComboBoxColumn)
                Dim cell As DataGridViewCell = Me.Rows(e.RowIndex).Cells(e.ColumnIndex)
                If cell.IsInEditMode AndAlso Not _emptying AndAlso Object.Equals(cell.Value, String.Empty) Then
                    _emptying = True
                    cell.Value = Nothing
                    _emptying = False
                    Return
                End If
                If column IsNot Nothing AndAlso cell.Value IsNot Nothing AndAlso TypeOf column.DataSource Is IList _
                    AndAlso Not String.IsNullOrEmpty(column.ValueMember) AndAlso Not String.IsNullOrEmpty(column.DisplayMember) Then
                    Dim picked As Object = Nothing
                    For Each item As Object In DirectCast(column.DataSource, IList)
                        Dim properties As System.ComponentModel.PropertyDescriptorCollection = System.ComponentModel.TypeDescriptor.GetProperties(item)
                        If Object.Equals(properties(column.ValueMember).GetValue(item), cell.Value) Then
                            picked = Nothing
                            Exit For
                        End If
                        If picked Is Nothing AndAlso Object.Equals(properties(column.DisplayMember).GetValue(item), cell.Value) Then
                            picked = properties(column.ValueMember).GetValue(item)
                        End If
                    Next
                    If picked IsNot Nothing Then
                        cell.Value = picked
                        Return
                    End If
                End If
            End If
            MyBase.OnCellValueChanged(e)
            If _boundSource IsNot Nothing AndAlso e.RowIndex >= 0 AndAlso e.RowIndex < _boundSource.Count Then
                _boundSource.ResetItem(e.RowIndex)
            End If
        End Sub

        ''' <summary>
        ''' A pick in a drop-down column whose values are not text (such as ids) is stored as the
        ''' ValueMember of the item picked and ends the edit: Mono tries to store the text shown, which
        ''' fails, and would keep the cell in edit mode. The grid keeps the focus the editor had, as the
        ''' framework's EndEdit leaves it in the grid (Mono's drops the editor with the focus, which
        ''' went elsewhere, as to the navigator a new row's first type enabled, and took the keys
        ''' typed next). Other data errors reach the screen.
        ''' </summary>
        Protected Overrides Sub OnDataError(ByVal displayErrorDialogIfNoHandler As Boolean, ByVal e As DataGridViewDataErrorEventArgs)
            Dim picker As ComboBox = TryCast(Me.EditingControl, ComboBox)
            If picker IsNot Nothing AndAlso (e.Context And DataGridViewDataErrorContexts.Commit) <> 0 AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 _
                AndAlso TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn AndAlso Not String.IsNullOrEmpty(picker.ValueMember) Then
                Dim focused As Boolean = picker.ContainsFocus
                Me.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = picker.SelectedValue
                Me.CancelEdit()
                If focused Then
                    Me.Focus()
                End If
                e.ThrowException = False
                OnCellEndEdit(New DataGridViewCellEventArgs(e.ColumnIndex, e.RowIndex))
                Return
            End If
            MyBase.OnDataError(displayErrorDialogIfNoHandler, e)
        End Sub

        ''' <summary>
        ''' A cell made current while the grid does not have the focus (the bound list moved or was
        ''' reset) is not put in edit mode, as in the framework's grid (Mono's edits it at once, and
        ''' the edit then lands in whatever record the row shows next). A drop-down cell being edited
        ''' ends its edit first, OnDataError storing the pick, as the framework's grid commits the
        ''' pick and moves on (Mono's EndEdit reports the text shown as not parsed, and the move, as
        ''' by the Tab after a pick, was refused). An edit of a row whose record was removed from the
        ''' bound list goes with it (Mono's ended it as it moved off the row, once the record was gone,
        ''' and stored what was typed in the record that then stood at the row's index).
        ''' </summary>
        Protected Overrides Function SetCurrentCellAddressCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal setAnchorCellAddress As Boolean, _
                                                               ByVal validateCurrentCell As Boolean, ByVal throughMouseClick As Boolean) As Boolean
            If _movingByKey AndAlso KeepsFailingRow(rowIndex) Then
                _rowKept = True
                Return False
            End If
            If Me.IsCurrentCellInEditMode AndAlso RowRemovedFromList() Then
                Me.CancelEdit()
            End If
            If TypeOf Me.EditingControl Is ComboBox AndAlso Me.IsCurrentCellInEditMode AndAlso Me.CurrentCellAddress <> New Point(columnIndex, rowIndex) Then
                Me.EndEdit()
            End If
            _settingCurrentCell = True
            Try
                Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
            Finally
                _settingCurrentCell = False
            End Try
        End Function

        Public Overrides Function BeginEdit(ByVal selectAll As Boolean) As Boolean
            If _settingCurrentCell AndAlso Not Me.ContainsFocus Then
                Return False
            End If
            Return MyBase.BeginEdit(selectAll)
        End Function

        ''' <summary>
        ''' A click in the grid gives it the focus, as the framework's grid takes the focus on a
        ''' mouse-down (Mono's only makes it the active control, which gets the focus only while the
        ''' window holds it: after a message box, a popup or an edit cancelled with Escape the grid
        ''' took no keys, and started no edit, until another control was clicked). A drop-down cell
        ''' being edited ends its edit first, OnDataError storing the pick: Mono's EndEdit reports
        ''' the text shown as not parsed and dropped the click, so the cell clicked was not made
        ''' current and the next key opened the drop-down again, whose empty text then replaced the
        ''' pick.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left AndAlso Not Me.ContainsFocus Then
                Me.Focus()
            End If
            If TypeOf Me.EditingControl Is ComboBox AndAlso Me.IsCurrentCellInEditMode Then
                Me.EndEdit()
            End If
            If KeepsFailingRow(Me.HitTest(e.X, e.Y).RowIndex) Then
                Return
            End If
            MyBase.OnMouseDown(e)
        End Sub

        ''' <summary>
        ''' The editor of the cell being edited is placed on the cell again when the grid scrolls, as
        ''' the framework's grid places it, so what the keys change is seen (Mono's places it only when
        ''' the edit begins: a move by Home or a Tab to a cell out of view began the edit before the
        ''' grid scrolled to the cell, and the editor, placed on no cell, was not shown but took the
        ''' keys). While its cell is out of view the editor is hidden (Mono gives a row scrolled away
        ''' a place under the last row, where the editor was drawn).
        ''' </summary>
        Protected Overrides Sub OnScroll(ByVal e As ScrollEventArgs)
            MyBase.OnScroll(e)
            If Me.EditingControl IsNot Nothing AndAlso Me.IsCurrentCellInEditMode AndAlso Me.CurrentCell.EditType Is Me.EditingControl.GetType() Then
                Dim cell As DataGridViewCell = Me.CurrentCell
                cell.PositionEditingControl(True, True, Me.GetCellDisplayRectangle(cell.ColumnIndex, cell.RowIndex, False), Me.Bounds, cell.InheritedStyle, _
                                            False, False, cell.OwningColumn.DisplayIndex = 0, cell.RowIndex = 0)
                Me.EditingControl.Visible = IsShown(cell)
            End If
        End Sub

        ''' <summary>
        ''' Whether the cell is in the rows area: its place is not empty and meets the grid's client
        ''' area without the scroll bars.
        ''' </summary>
        Private Function IsShown(ByVal cell As DataGridViewCell) As Boolean
            Dim shown As Rectangle = Me.GetCellDisplayRectangle(cell.ColumnIndex, cell.RowIndex, False)
            Dim rowsArea As Rectangle = Me.ClientRectangle
            If Me.HorizontalScrollBar.Visible Then rowsArea.Height -= Me.HorizontalScrollBar.Height
            If Me.VerticalScrollBar.Visible Then rowsArea.Width -= Me.VerticalScrollBar.Width
            Return shown.Width > 0 AndAlso shown.Height > 0 AndAlso rowsArea.IntersectsWith(shown)
        End Function

        ''' <summary>
        ''' A key pressed in the grid or in its editor while the current cell is scrolled out of view
        ''' (by the mouse wheel or the scroll bars, down or sideways) brings the cell back into view
        ''' before the key acts, so no key changes a value that is not shown (Mono's moved on from the
        ''' cell, changed its text or its list's pick, or toggled its box, unseen). The scroll bars are
        ''' first set to the top of Mono's first row and the left of its first column, from which it
        ''' counts the rows and columns to scroll back to a cell (the wheel on the last page and the
        ''' arrows of the horizontal bar take them past it, and the cell, as one the key moved to, came
        ''' back only part of the way, or not at all). Mono counts the widths of hidden columns, and
        ''' its first column may be a hidden one before the first shown (set from the first shown, a
        ''' key scrolled a grid whose first columns are hidden sideways).
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            Dim offset As Integer = 0
            For index As Integer = 0 To Math.Min(CInt(_firstRow.GetValue(Me)), Me.Rows.Count) - 1
                If Me.Rows(index).Visible Then offset += Me.Rows(index).Height
            Next
            Me.VerticalScrollBar.Value = Math.Min(offset, Me.VerticalScrollBar.Maximum)
            offset = 0
            For index As Integer = 0 To CInt(_firstColumn.GetValue(Me)) - 1
                offset += Me.Columns(index).Width
            Next
            Me.HorizontalScrollBar.Value = Math.Min(offset, Me.HorizontalScrollBar.Maximum)
            If Me.CurrentCell IsNot Nothing AndAlso Not IsShown(Me.CurrentCell) Then
                Me.CurrentCell = Me.CurrentCell
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        ''' <summary>
        ''' True when a click or a key of the user would make another row current while the current
        ''' row fails its checks (RowValid False): the row is kept, with its messages, so it is not
        ''' saved until it is completed or removed (Mono's grid raises no RowValidating to refuse the
        ''' move, and the screens check only the current row). What is being entered in the row is
        ''' written first, as before any move to another row, which checks it again.
        ''' </summary>
        Private Function KeepsFailingRow(ByVal rowIndex As Integer) As Boolean
            If Me.ReadOnly OrElse rowIndex < 0 OrElse Me.CurrentCellAddress.Y < 0 OrElse rowIndex = Me.CurrentCellAddress.Y Then
                Return False
            End If
            If Me.IsCurrentCellInEditMode Then
                Me.EndEdit()
            End If
            Return Not _rowValid
        End Function

        ''' <summary>
        ''' Up and Down while a drop-down cell is edited move only within its list, open or closed, and
        ''' Alt+Up or Alt+Down opens or closes the list, as in the framework's grid; Home, End, Page Up
        ''' and Page Down move only within an open list. Mono's grid, which keeps the focus while the
        ''' cell is edited, handed the key to the list and then also moved to another row or cell,
        ''' ending the edit (and gave the list no Alt key at all). After Escape has cancelled an edit,
        ''' the grid keeps the keys, whatever the editor (Mono's CancelEdit gives the focus back to
        ''' nothing: a text editor took it away, and a hidden phone or date editor kept it). Left and
        ''' Shift+Tab move to the previous column shown, past hidden ones, as in the framework's grid
        ''' (Mono's moved to the hidden column and from it on to the next one shown: the same cell).
        ''' </summary>
        Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
            If Me.CurrentCell IsNot Nothing AndAlso ((e.KeyCode = Keys.Left AndAlso e.Modifiers = Keys.None) OrElse (e.KeyCode = Keys.Tab AndAlso e.Modifiers = Keys.Shift)) Then
                Dim place As Integer = Me.CurrentCell.OwningColumn.DisplayIndex
                Dim previous As DataGridViewColumn = (From column As DataGridViewColumn In Me.Columns
                                                      Where column.Visible AndAlso column.DisplayIndex < place
                                                      Order By column.DisplayIndex).LastOrDefault()
                If previous IsNot Nothing AndAlso previous.DisplayIndex < place - 1 Then
                    Me.CurrentCell = Me.CurrentRow.Cells(previous.Index)
                    Return True
                End If
            End If
            Dim picker As ComboBox = TryCast(Me.EditingControl, ComboBox)
            If picker IsNot Nothing AndAlso Me.IsCurrentCellInEditMode Then
                Select Case e.KeyCode
                    Case Keys.Up, Keys.Down
                        If e.Alt Then
                            picker.DroppedDown = Not picker.DroppedDown
                        End If
                        Return True
                    Case Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                        If picker.DroppedDown Then
                            Return True
                        End If
                End Select
            End If
            Dim focused As Boolean = Me.ContainsFocus
            _movingByKey = True
            _rowKept = False
            Try
                Return MyBase.ProcessDataGridViewKey(e)
            Finally
                _movingByKey = False
                ' The refused move cleared the selection; the row kept is shown selected again.
                If _rowKept AndAlso Me.CurrentCell IsNot Nothing Then
                    Me.CurrentCell.Selected = True
                End If
                ' An edit cancelled with Escape took the focus away with its editor, or left it in the
                ' hidden one; the grid takes it back, as after an edit that ended.
                If focused AndAlso Not Me.Focused AndAlso Not Me.IsCurrentCellInEditMode AndAlso e.KeyCode = Keys.Escape Then
                    Me.Focus()
                End If
            End Try
        End Function

        ''' <summary>
        ''' Home, End, Page Up and Page Down while a drop-down cell is edited with its list closed
        ''' move in the grid, and the list does not take them, as the framework's list editor leaves
        ''' them to the grid (Mono's grid handed them to the list first, which changed the value the
        ''' move then stored). While no cell is edited, a key or character that begins no edit is the
        ''' grid's alone, as in the framework's grid (Mono's handed it to the hidden editor of the last
        ''' edit as well: F4 after Escape in a date cell opened a calendar for no cell, which then
        ''' kept the keys).
        ''' </summary>
        Protected Overrides Function ProcessKeyEventArgs(ByRef m As Message) As Boolean
            Dim key As New KeyEventArgs(CType(m.WParam.ToInt32(), Keys) Or ModifierKeys)
            If (m.Msg = &H100 OrElse m.Msg = &H102) AndAlso Me.EditingControl IsNot Nothing AndAlso Not Me.IsCurrentCellInEditMode _
                AndAlso (Me.CurrentCell Is Nothing OrElse Not Me.CurrentCell.KeyEntersEditMode(key)) Then
                If m.Msg = &H102 Then
                    Dim pressed As New KeyPressEventArgs(ChrW(m.WParam.ToInt32()))
                    OnKeyPress(pressed)
                    Return pressed.Handled
                End If
                OnKeyDown(key)
                Return key.Handled
            End If
            Dim picker As ComboBox = TryCast(Me.EditingControl, ComboBox)
            If m.Msg = &H100 AndAlso picker IsNot Nothing AndAlso Me.IsCurrentCellInEditMode AndAlso Not picker.DroppedDown Then
                Select Case key.KeyCode
                    Case Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                        OnKeyDown(key)
                        Return key.Handled
                End Select
            End If
            Return MyBase.ProcessKeyEventArgs(m)
        End Function

        ''' <summary>
        ''' Alt+Up and Alt+Down in a cell's editor leave the keys with the grid, the editor staying
        ''' open (Mono's form took them as arrow keys and moved the focus on to its next control).
        ''' A date editor takes them itself and opens its calendar.
        ''' </summary>
        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If Me.IsCurrentCellInEditMode AndAlso (keyData = (Keys.Alt Or Keys.Down) OrElse keyData = (Keys.Alt Or Keys.Up)) Then
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        ''' <summary>
        ''' A drop-down cell's editing list is its column's list, with the cell's value selected, or
        ''' for an empty cell the list's blank item (none when it has no blank), when the screen gets
        ''' it, as the framework's grid does (Mono's may give rows bound later an empty list, and
        ''' leaves selected the first item or the item last picked in the column, which leaving the
        ''' cell then stored).
        ''' </summary>
        Protected Overrides Sub OnEditingControlShowing(ByVal e As DataGridViewEditingControlShowingEventArgs)
            Dim combo As ComboBox = TryCast(e.Control, ComboBox)
            Dim column As DataGridViewComboBoxColumn = Nothing
            If combo IsNot Nothing AndAlso Me.CurrentCell IsNot Nothing Then
                column = TryCast(Me.Columns(Me.CurrentCell.ColumnIndex), DataGridViewComboBoxColumn)
            End If
            If column IsNot Nothing AndAlso combo.DataSource Is Nothing AndAlso column.DataSource IsNot Nothing Then
                combo.DataSource = column.DataSource
                combo.ValueMember = column.ValueMember
                combo.DisplayMember = column.DisplayMember
            End If
            If column IsNot Nothing AndAlso (Me.CurrentCell.Value Is Nothing OrElse TypeOf Me.CurrentCell.Value Is DBNull) Then
                SelectIndex(combo, combo.FindStringExact(String.Empty))
            ElseIf column IsNot Nothing AndAlso Not String.IsNullOrEmpty(combo.ValueMember) Then
                Dim shown As Integer = combo.SelectedIndex
                combo.SelectedValue = Me.CurrentCell.Value
                If combo.SelectedIndex < 0 Then
                    combo.SelectedIndex = shown
                End If
            End If
            MyBase.OnEditingControlShowing(e)
        End Sub

        ''' <summary>
        ''' Selects the item at the index (-1 for none) in a drop-down bound to a list. Mono's moves
        ''' the list's position with its selection, taking a position of -1 as 0, and selects the
        ''' item at the position when it moves: from another position the move selected the first
        ''' item, which leaving the cell then stored. Set again, from the first item, nothing moves.
        ''' </summary>
        Public Shared Sub SelectIndex(ByVal combo As ComboBox, ByVal index As Integer)
            combo.SelectedIndex = index
            combo.SelectedIndex = index
        End Sub

        ''' <summary>
        ''' A drop-down column shows the text of the item its value stands for: the DisplayMember of
        ''' the list item whose ValueMember equals the cell's value (the runtime shows the raw value).
        ''' A link column that shows its own text shows it on every row, however the row was made
        ''' (Mono's link cell loses the setting when it is copied for a row: bound, or bound again
        ''' when the list is reset, as by a sort). The screen's own CellFormatting handlers run
        ''' afterwards.
        ''' </summary>
        Protected Overrides Sub OnCellFormatting(ByVal e As DataGridViewCellFormattingEventArgs)
            Dim column As DataGridViewComboBoxColumn = Nothing
            Dim link As DataGridViewLinkColumn = Nothing
            If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
                column = TryCast(Me.Columns(e.ColumnIndex), DataGridViewComboBoxColumn)
                link = TryCast(Me.Columns(e.ColumnIndex), DataGridViewLinkColumn)
            End If
            If link IsNot Nothing AndAlso link.UseColumnTextForLinkValue Then
                DirectCast(Me.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewLinkCell).UseColumnTextForLinkValue = True
                e.Value = link.Text
            End If
            If column IsNot Nothing AndAlso e.Value IsNot Nothing AndAlso TypeOf column.DataSource Is IList _
                AndAlso Not String.IsNullOrEmpty(column.ValueMember) AndAlso Not String.IsNullOrEmpty(column.DisplayMember) Then
                For Each item As Object In DirectCast(column.DataSource, IList)
                    Dim properties As System.ComponentModel.PropertyDescriptorCollection = System.ComponentModel.TypeDescriptor.GetProperties(item)
                    If Object.Equals(properties(column.ValueMember).GetValue(item), e.Value) Then
                        e.Value = properties(column.DisplayMember).GetValue(item)
                        e.FormattingApplied = True
                        Exit For
                    End If
                Next
            End If
            MyBase.OnCellFormatting(e)
        End Sub

        ''' <summary>
        ''' A text column's cells are TextCells, which write nothing from an editor that was not changed;
        ''' a check box column's are CheckCells, whose edit is their own value.
        ''' </summary>
        Protected Overrides Sub OnColumnAdded(ByVal e As DataGridViewColumnEventArgs)
            If e.Column.CellType Is GetType(DataGridViewTextBoxCell) Then
                e.Column.CellTemplate = New TextCell()
            ElseIf e.Column.CellType Is GetType(DataGridViewCheckBoxCell) Then
                e.Column.CellTemplate = New CheckCell()
            End If
            MyBase.OnColumnAdded(e)
        End Sub

        ''' <summary>
        ''' A text cell whose editor was not changed neither parses nor writes its text when the edit
        ''' ends, as the framework's grid commits only a changed cell (EditedTextCell.EditorUnchanged).
        ''' Mono's wrote the text shown back on every end of an edit: an amount shown as "$5.40" went
        ''' to a record that does not parse the "$" and was lost, and a price shown as "$4.99000",
        ''' which does not parse, kept the edit from ending, so no other cell could be reached.
        ''' </summary>
        Private Class TextCell
            Inherits DataGridViewTextBoxCell

            Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, _
                                                          ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, _
                                                          ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object
                If EditedTextCell.EditorUnchanged(Me) Then
                    Return Me.Value
                End If
                Return MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter)
            End Function

            Protected Overrides Function SetValue(ByVal rowIndex As Integer, ByVal value As Object) As Boolean
                Return Not EditedTextCell.EditorUnchanged(Me) AndAlso MyBase.SetValue(rowIndex, value)
            End Function
        End Class

        ''' <summary>
        ''' A check box cell's edit ends with the box's own ticked or cleared value, as in the framework's
        ''' grid, where a check box has no editing control. Mono's read the edited value from the editor
        ''' of the last other cell's edit, which it keeps: its text was not a check value, the edit did not
        ''' end, and no key or click left the box, while Add Row put in a row that was never checked.
        ''' </summary>
        Private Class CheckCell
            Inherits DataGridViewCheckBoxCell

            Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, _
                                                          ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, _
                                                          ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object
                If Me.IsInEditMode Then
                    formattedValue = Me.EditingCellFormattedValue
                End If
                Return MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter)
            End Function
        End Class

        ''' <summary>
        ''' A column given its data property after the grid was bound takes its values from it: the
        ''' grid is bound again (the runtime maps the columns to the list's properties only on binding).
        ''' </summary>
        Protected Overrides Sub OnColumnDataPropertyNameChanged(ByVal e As DataGridViewColumnEventArgs)
            MyBase.OnColumnDataPropertyNameChanged(e)
            If Me.DataSource IsNot Nothing Then
                Dim source As Object = Me.DataSource
                Me.DataSource = Nothing
                Me.DataSource = source
            End If
        End Sub

    End Class

End Namespace
