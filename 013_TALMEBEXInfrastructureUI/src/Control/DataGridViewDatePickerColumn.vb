Imports System.ComponentModel

Namespace Control

    ''' <summary>
    ''' Grid column of dates, shown in CustomFormat and edited with a GridDatePickerControl. With
    ''' CanBeNull the date can be emptied.
    ''' </summary>
    Public Class DataGridViewDatePickerColumn
        Inherits DataGridViewColumn

        ''' <summary>
        ''' Default display format for the column's cells. DatePickerCell.CustomFormat returns the
        ''' same text when a cell's owning column is neither of the two picker column kinds.
        ''' </summary>
        Private _customFormat As String = "MM/dd/yyyy"
        Private _canBeNull As Boolean
        Private _useUTC As Boolean
        Private _bindType As WICDateTimePicker.BindTypes
        Private _dateType As WICDateTimePicker.DateTypes

        ''' <summary>
        ''' The cell template is a DatePickerCell, so every cell the grid creates for this column is
        ''' a copy of it.
        ''' </summary>
        Public Sub New()
            MyBase.New(New DatePickerCell())
        End Sub

        Public Property CustomFormat() As String
            Get
                Return _customFormat
            End Get
            Set(ByVal value As String)
                _customFormat = value
            End Set
        End Property

        Public Property CanBeNull() As Boolean
            Get
                Return _canBeNull
            End Get
            Set(ByVal value As Boolean)
                _canBeNull = value
            End Set
        End Property

        Public Property UseUTC() As Boolean
            Get
                Return _useUTC
            End Get
            Set(ByVal value As Boolean)
                _useUTC = value
            End Set
        End Property

        Public Property BindType() As WICDateTimePicker.BindTypes
            Get
                Return _bindType
            End Get
            Set(ByVal value As WICDateTimePicker.BindTypes)
                _bindType = value
            End Set
        End Property

        Public Property DateType() As WICDateTimePicker.DateTypes
            Get
                Return _dateType
            End Get
            Set(ByVal value As WICDateTimePicker.DateTypes)
                _dateType = value
            End Set
        End Property

        ''' <summary>
        ''' The base Clone copies only the base column's settings. Each field added here is copied
        ''' by hand; a field left out would go back to its default in the copied column.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim column As DataGridViewDatePickerColumn = DirectCast(MyBase.Clone(), DataGridViewDatePickerColumn)
            column.CustomFormat = _customFormat
            column.CanBeNull = _canBeNull
            column.UseUTC = _useUTC
            column.BindType = _bindType
            column.DateType = _dateType
            Return column
        End Function

    End Class

    ''' <summary>
    ''' Grid column of times of day, shown in CustomFormat and edited with an up-down time picker.
    ''' </summary>
    Public Class DataGridViewTimePickerColumn
        Inherits DataGridViewColumn

        ''' <summary>
        ''' Default time format: a value of 14:05 is shown as "02:05 PM".
        ''' </summary>
        Private _customFormat As String = "hh:mm tt"

        ''' <summary>
        ''' Uses the same cell type as the date column. The cell tells the two apart only by the
        ''' type of its OwningColumn (IsTime).
        ''' </summary>
        Public Sub New()
            MyBase.New(New DatePickerCell())
        End Sub

        Public Property CustomFormat() As String
            Get
                Return _customFormat
            End Get
            Set(ByVal value As String)
                _customFormat = value
            End Set
        End Property

        ''' <summary>
        ''' Copies CustomFormat into the clone, which the base Clone does not do.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim column As DataGridViewTimePickerColumn = DirectCast(MyBase.Clone(), DataGridViewTimePickerColumn)
            column.CustomFormat = _customFormat
            Return column
        End Function

    End Class

    ''' <summary>
    ''' Cell of the date and time columns. A date, DateTimeOffset or date text is shown in the
    ''' column's format; an empty edit gives Nothing.
    ''' </summary>
    Public Class DatePickerCell
        Inherits EditedTextCell

        ''' <summary>
        ''' The grid creates or reuses an editing control of this type when the cell enters edit
        ''' mode.
        ''' </summary>
        Public Overrides ReadOnly Property EditType() As Type
            Get
                Return GetType(GridDatePickerControl)
            End Get
        End Property

        ''' <summary>
        ''' The time column is checked first. A cell with no owning column of either kind uses the
        ''' default date format.
        ''' </summary>
        Friend ReadOnly Property CustomFormat() As String
            Get
                If TypeOf Me.OwningColumn Is DataGridViewTimePickerColumn Then
                    Return DirectCast(Me.OwningColumn, DataGridViewTimePickerColumn).CustomFormat
                End If
                If TypeOf Me.OwningColumn Is DataGridViewDatePickerColumn Then
                    Return DirectCast(Me.OwningColumn, DataGridViewDatePickerColumn).CustomFormat
                End If
                Return "MM/dd/yyyy"
            End Get
        End Property

        Friend ReadOnly Property IsTime() As Boolean
            Get
                ' Drives the picker's up-down style, UseTime, and the current-time start given to
                ' an empty cell.
                Return TypeOf Me.OwningColumn Is DataGridViewTimePickerColumn
            End Get
        End Property

        Friend ReadOnly Property CanBeNull() As Boolean
            Get
                ' True unless the owning column is a date column with CanBeNull False. A time
                ' column, or a cell with no date column, always lets the date be emptied.
                Dim column As DataGridViewDatePickerColumn = TryCast(Me.OwningColumn, DataGridViewDatePickerColumn)
                Return column Is Nothing OrElse column.CanBeNull
            End Get
        End Property

        ''' <summary>
        ''' The date in a cell value (Date, DateTimeOffset or date text), or Nothing.
        ''' </summary>
        Friend Shared Function ToDate(ByVal value As Object) As Nullable(Of Date)
            ' A DateTimeOffset gives its DateTime, the clock time with the offset dropped. Text is
            ' parsed by Date.TryParse in the current culture.
            If TypeOf value Is Date Then
                Return DirectCast(value, Date)
            End If
            If TypeOf value Is DateTimeOffset Then
                Return DirectCast(value, DateTimeOffset).DateTime
            End If
            Dim parsed As Date
            If TypeOf value Is String AndAlso Date.TryParse(DirectCast(value, String), parsed) Then
                Return parsed
            End If
            ' Anything else gives a Nullable with no value: Nothing, DBNull, other types and text
            ' that does not parse.
            Return Nothing
        End Function

        Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, _
                                                       ByVal valueTypeConverter As TypeConverter, ByVal formattedValueTypeConverter As TypeConverter, _
                                                       ByVal context As DataGridViewDataErrorContexts) As Object
            ' Only values that ToDate can read are formatted with the column's format; others fall
            ' back to the base cell's formatting.
            Dim dateValue As Nullable(Of Date) = ToDate(value)
            If dateValue.HasValue Then
                Return dateValue.Value.ToString(Me.CustomFormat)
            End If
            Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
        End Function

        Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, _
                                                      ByVal formattedValueTypeConverter As TypeConverter, ByVal valueTypeConverter As TypeConverter) As Object
            ' A blank or whitespace-only edit stores Nothing instead of going to the base parse.
            ' This is how an emptied picker clears the cell.
            If formattedValue Is Nothing OrElse String.IsNullOrEmpty(Convert.ToString(formattedValue).Trim()) Then
                Return Nothing
            End If
            Return MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter)
        End Function

        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            ' The base call comes first so the grid's editing control is set up; the TryCast
            ' guards against another control type being the editor.
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim picker As GridDatePickerControl = TryCast(Me.DataGridView.EditingControl, GridDatePickerControl)
            If picker Is Nothing Then
                Exit Sub
            End If
            ' A time column edits with an up-down spinner instead of a calendar drop-down.
            picker.ShowUpDown = Me.IsTime
            picker.UseTime = Me.IsTime
            picker.CanBeNull = Me.CanBeNull
            picker.CustomFormat = Me.CustomFormat
            ' The picker is loaded from the cell's stored value, not from initialFormattedValue,
            ' so parts that the display format leaves out are kept.
            Dim dateValue As Nullable(Of Date) = ToDate(Me.GetValue(rowIndex))
            ' An empty time cell starts at the current time. LoadValue leaves the cell unchanged,
            ' so EditedTextCell.SetValue writes nothing unless the user then changes the time.
            If Not dateValue.HasValue AndAlso Me.IsTime Then
                dateValue = Date.Now
            End If
            picker.LoadValue(dateValue)
        End Sub

    End Class

    ''' <summary>
    ''' The editing control of the date and time grid columns.
    ''' </summary>
    Public Class GridDatePickerControl
        Inherits WICDateTimePicker
        Implements IDataGridViewEditingControl

        Private _dataGridView As DataGridView
        Private _rowIndex As Integer
        ''' <summary>
        ''' Read by EditedTextCell.EditorUnchanged; while False, a commit writes nothing to the
        ''' cell.
        ''' </summary>
        Private _valueChanged As Boolean
        ''' <summary>
        ''' True only inside LoadValue, so that changes made in code are not taken as the user's.
        ''' </summary>
        Private _loading As Boolean

        Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
            Get
                Return _dataGridView
            End Get
            Set(ByVal value As DataGridView)
                _dataGridView = value
            End Set
        End Property

        Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
            Get
                ' The text uses the picker's own format and is empty when the picker has no date;
                ' DatePickerCell.ParseFormattedValue turns that empty text into Nothing.
                Return GetEditingControlFormattedValue(DataGridViewDataErrorContexts.Formatting)
            End Get
            Set(ByVal value As Object)
                ' Goes through ToDate and LoadValue: unparsable text loads no date, and the
                ' changed flag is reset.
                LoadValue(DatePickerCell.ToDate(value))
            End Set
        End Property

        Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
            Get
                Return _rowIndex
            End Get
            Set(ByVal value As Integer)
                _rowIndex = value
            End Set
        End Property

        Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
            Get
                Return _valueChanged
            End Get
            Set(ByVal value As Boolean)
                _valueChanged = value
            End Set
        End Property

        Public ReadOnly Property EditingPanelCursor() As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
            Get
                Return MyBase.Cursor
            End Get
        End Property

        Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
            Get
                ' A changed value never makes the grid move or resize the editor.
                Return False
            End Get
        End Property

        Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
            Dim value As Nullable(Of Date) = Me.NullableValue
            If Not value.HasValue Then
                Return String.Empty
            End If
            Return value.Value.ToString(Me.CustomFormat)
        End Function

        Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Me.Font = dataGridViewCellStyle.Font
        End Sub

        Public Function EditingControlWantsInputKey(ByVal keyData As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
            ' Modifier bits are masked off, so for example Shift+Left is matched as Left.
            Select Case keyData And Keys.KeyCode
                ' The arrow, paging and deletion keys stay with the picker so the user can move
                ' between the date's parts and change them. Other keys go to the grid whenever the
                ' grid wants them.
                Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp, Keys.Delete, Keys.Back
                    Return True
                Case Else
                    Return Not dataGridViewWantsInputKey
            End Select
        End Function

        ''' <summary>
        ''' The picker takes the focus from its grid, as the framework's grid gives it to its editing
        ''' control (Mono's keeps the focus and passes the keys on to the picker, then handles them
        ''' itself as well: Up and Down changed the part and also moved to another row, which took
        ''' what was typed next).
        ''' </summary>
        Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
            ' The picker takes the focus only while the grid holds it, so focus elsewhere is not
            ' taken. selectAll has no effect here.
            If _dataGridView IsNot Nothing AndAlso _dataGridView.ContainsFocus Then
                Me.Focus()
            End If
        End Sub

        ''' <summary>
        ''' Shows a cell's date; the cell counts as unchanged until the user changes it.
        ''' </summary>
        Friend Sub LoadValue(ByVal value As Nullable(Of Date))
            ' The flag is set before the value so OnPickerValueChanged ignores the change. Finally
            ' clears it even if setting the value throws; left set, the user's later changes would
            ' never mark the cell.
            _loading = True
            ' A value just loaded counts as not edited.
            _valueChanged = False
            Try
                Me.NullableValue = value
            Finally
                _loading = False
            End Try
        End Sub

        ''' <summary>
        ''' A date changed by the user marks the cell changed.
        ''' </summary>
        Private Sub OnPickerValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.NullableValueChanged
            ' Changes made by LoadValue leave the changed flag and the grid's dirty state as they
            ' are.
            If _loading Then
                Exit Sub
            End If
            ' Marks the edit as one to commit.
            _valueChanged = True
            If _dataGridView IsNot Nothing Then
                ' Tells the grid the current cell has uncommitted changes, so the grid commits the
                ' picker's value when the edit ends.
                _dataGridView.NotifyCurrentCellDirty(True)
            End If
        End Sub

    End Class

End Namespace
