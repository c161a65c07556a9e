Namespace Control

    ''' <summary>
    ''' Date picker that can hold no date: NullableValue Nothing shows an empty box. A value below
    ''' MinDate (such as Date.MinValue from the designer) also counts as no date. While read-only the
    ''' picker takes no input.
    ''' </summary>
    Public Class WICDateTimePicker
        Inherits DateTimePicker

        ''' <summary>
        ''' What kind of date the picker edits.
        ''' </summary>
        Public Enum DateTypes
            DateAndTime
            CurrentDate
            dtDate
            DateTime
            Standard
            [Optional]
            DateOnly
        End Enum

        ''' <summary>
        ''' How the picker's value is bound.
        ''' </summary>
        Public Enum BindTypes
            UseDateOnly
            [Date]
            StringWithOffset
            Binded
            Normal
            Offset
            DateOnly
            NormalBind
        End Enum

        Private _isNull As Boolean
        Private _settingValue As Boolean
        Private _customFormat As String
        Private _readOnly As Boolean
        Private _canBeNull As Boolean
        Private _useTime As Boolean
        Private _bindType As BindTypes
        Private _dateType As DateTypes
        Private _incompleteDate As Boolean
        Private _suppressValidation As Boolean
        Private _useUTC As Boolean
        Private _usingShortDate As Boolean
        Private _dateOnly As Date
        Private _dateAsSaved As DateTimeOffset
        Private _nullableDateAsSaved As Nullable(Of DateTimeOffset)
        Private _offset As DateTimeOffset

        ''' <summary>
        ''' Raised when NullableValue (and NullableOffset) change, so bindings can write them.
        ''' </summary>
        Public Event NullableValueChanged As EventHandler
        Public Event NullableOffsetChanged As EventHandler

        Private Shared ReadOnly _monthCalendar As Reflection.FieldInfo = _
            GetType(DateTimePicker).GetField("month_calendar", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

        Private Shared ReadOnly _selectNextPart As Reflection.MethodInfo = _
            GetType(DateTimePicker).GetMethod("SelectNextPart", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Private Shared ReadOnly _endDateEdit As Reflection.MethodInfo = _
            GetType(DateTimePicker).GetMethod("EndDateEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Private Shared ReadOnly _editingPart As Reflection.FieldInfo = _
            GetType(DateTimePicker).GetField("editing_part_index", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Private Shared ReadOnly _selectedPart As Reflection.MethodInfo = _
            GetType(DateTimePicker).GetMethod("GetSelectedPartIndex", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

        Public Sub New()
            MyBase.Format = DateTimePickerFormat.Custom
            _customFormat = MyBase.CustomFormat
            ShowCalendarDays()
            RaiseCloseUpWhenCalendarHides()
        End Sub

        ''' <summary>
        ''' Mono's drop-down calendar draws its day names and day numbers with LineLimit in cells one
        ''' font height tall, too short for a whole line of the screens' font, so it draws none of
        ''' them; without LineLimit they show. (.NET's native calendar has no such format.)
        ''' </summary>
        Private Sub ShowCalendarDays()
            Dim format As Reflection.FieldInfo = GetType(MonthCalendar).GetField("centered_format", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If _monthCalendar Is Nothing OrElse format Is Nothing Then
                Exit Sub
            End If
            Dim dayFormat As StringFormat = DirectCast(format.GetValue(_monthCalendar.GetValue(Me)), StringFormat)
            dayFormat.FormatFlags = dayFormat.FormatFlags And Not StringFormatFlags.LineLimit
        End Sub

        ''' <summary>
        ''' CloseUp is raised whenever the drop-down calendar closes, as the framework's picker does;
        ''' Mono's hides its calendar without raising it, so a day clicked that was already the
        ''' calendar's (today, on an empty box) changed nothing and the box stayed empty.
        ''' </summary>
        Private Sub RaiseCloseUpWhenCalendarHides()
            If _monthCalendar IsNot Nothing Then
                AddHandler DirectCast(_monthCalendar.GetValue(Me), MonthCalendar).VisibleChanged, _
                    Sub(sender As Object, e As EventArgs) If Not DirectCast(sender, MonthCalendar).Visible Then OnCloseUp(EventArgs.Empty)
            End If
        End Sub

        ''' <summary>
        ''' The date shown, or Nothing when the box is empty. Without UseTime only the date part is
        ''' returned.
        ''' </summary>
        Public Property NullableValue() As Nullable(Of Date)
            Get
                If _isNull Then
                    Return Nothing
                End If
                Return If(_useTime, MyBase.Value, MyBase.Value.Date)
            End Get
            Set(ByVal value As Nullable(Of Date))
                If value.HasValue AndAlso value.Value >= Me.MinDate AndAlso value.Value <= Me.MaxDate Then
                    SetValue(value.Value, False)
                Else
                    SetValue(MyBase.Value, True)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The shown date as a DateTimeOffset, or Nothing when the box is empty.
        ''' </summary>
        Public Property NullableOffset() As Nullable(Of DateTimeOffset)
            Get
                Dim value As Nullable(Of Date) = Me.NullableValue
                If Not value.HasValue Then
                    Return Nothing
                End If
                Return New DateTimeOffset(value.Value)
            End Get
            Set(ByVal value As Nullable(Of DateTimeOffset))
                If value.HasValue Then
                    Me.NullableValue = value.Value.DateTime
                Else
                    Me.NullableValue = Nothing
                End If
            End Set
        End Property

        ''' <summary>
        ''' The shown date; a date outside MinDate..MaxDate empties the box.
        ''' </summary>
        Public Shadows Property Value() As Date
            Get
                Return MyBase.Value
            End Get
            Set(ByVal value As Date)
                Me.NullableValue = value
            End Set
        End Property

        Public Shadows Property CustomFormat() As String
            Get
                Return _customFormat
            End Get
            Set(ByVal value As String)
                _customFormat = value
                ApplyFormat()
            End Set
        End Property

        ''' <summary>
        ''' An empty color keeps the current one.
        ''' </summary>
        Public Shadows Property CalendarForeColor() As Color
            Get
                Return MyBase.CalendarForeColor
            End Get
            Set(ByVal value As Color)
                If Not value.IsEmpty Then
                    MyBase.CalendarForeColor = value
                End If
            End Set
        End Property

        Public Shadows Property CalendarMonthBackground() As Color
            Get
                Return MyBase.CalendarMonthBackground
            End Get
            Set(ByVal value As Color)
                If Not value.IsEmpty Then
                    MyBase.CalendarMonthBackground = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' True while the picker only displays its date.
        ''' </summary>
        Public Property [ReadOnly]() As Boolean
            Get
                Return _readOnly
            End Get
            Set(ByVal value As Boolean)
                _readOnly = value
                MyBase.Enabled = Not value
            End Set
        End Property

        ''' <summary>
        ''' True when Delete or Backspace may empty the box.
        ''' </summary>
        Public Property CanBeNull() As Boolean
            Get
                Return _canBeNull
            End Get
            Set(ByVal value As Boolean)
                _canBeNull = value
            End Set
        End Property

        ''' <summary>
        ''' True when the time of day is part of the value.
        ''' </summary>
        Public Property UseTime() As Boolean
            Get
                Return _useTime
            End Get
            Set(ByVal value As Boolean)
                _useTime = value
            End Set
        End Property

        Public Property BindType() As BindTypes
            Get
                Return _bindType
            End Get
            Set(ByVal value As BindTypes)
                _bindType = value
            End Set
        End Property

        Public Property DateType() As DateTypes
            Get
                Return _dateType
            End Get
            Set(ByVal value As DateTypes)
                _dateType = value
            End Set
        End Property

        Public Property IncompleteDate() As Boolean
            Get
                Return _incompleteDate
            End Get
            Set(ByVal value As Boolean)
                _incompleteDate = value
            End Set
        End Property

        Public Property SuppressValidation() As Boolean
            Get
                Return _suppressValidation
            End Get
            Set(ByVal value As Boolean)
                _suppressValidation = value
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

        Public Property UsingShortDate() As Boolean
            Get
                Return _usingShortDate
            End Get
            Set(ByVal value As Boolean)
                _usingShortDate = value
            End Set
        End Property

        Public Property DateOnly() As Date
            Get
                Return _dateOnly
            End Get
            Set(ByVal value As Date)
                _dateOnly = value
            End Set
        End Property

        Public Property DateAsSaved() As DateTimeOffset
            Get
                Return _dateAsSaved
            End Get
            Set(ByVal value As DateTimeOffset)
                _dateAsSaved = value
            End Set
        End Property

        Public Property NullableDateAsSaved() As Nullable(Of DateTimeOffset)
            Get
                Return _nullableDateAsSaved
            End Get
            Set(ByVal value As Nullable(Of DateTimeOffset))
                _nullableDateAsSaved = value
            End Set
        End Property

        Public Property Offset() As DateTimeOffset
            Get
                Return _offset
            End Get
            Set(ByVal value As DateTimeOffset)
                _offset = value
            End Set
        End Property

        Private Sub SetValue(ByVal value As Date, ByVal isNull As Boolean)
            Dim changed As Boolean = (isNull <> _isNull) OrElse (Not isNull AndAlso value <> MyBase.Value)
            _settingValue = True
            Try
                _isNull = isNull
                MyBase.Value = value
                ApplyFormat()
            Finally
                _settingValue = False
            End Try
            If changed Then
                OnNullableValueChanged()
            End If
        End Sub

        ''' <summary>
        ''' An empty box shows a blank format; otherwise the custom format is shown. The box is
        ''' painted again, as the framework's picker is on a new format (Mono's is not, and kept
        ''' showing the date it had when emptied).
        ''' </summary>
        Private Sub ApplyFormat()
            MyBase.CustomFormat = If(_isNull, " ", _customFormat)
            Me.Invalidate()
        End Sub

        Private Sub OnNullableValueChanged()
            RaiseEvent NullableValueChanged(Me, EventArgs.Empty)
            RaiseEvent NullableOffsetChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' A date picked by the user fills an empty box.
        ''' </summary>
        Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)
            If Not _settingValue Then
                _isNull = False
                ApplyFormat()
                MyBase.OnValueChanged(eventargs)
                OnNullableValueChanged()
                WriteBoundValue()
            Else
                MyBase.OnValueChanged(eventargs)
            End If
        End Sub

        ''' <summary>
        ''' Closing the calendar on an empty box takes the date it shows.
        ''' </summary>
        Protected Overrides Sub OnCloseUp(ByVal eventargs As EventArgs)
            If _isNull Then
                SetValue(MyBase.Value, False)
                WriteBoundValue()
            End If
            MyBase.OnCloseUp(eventargs)
        End Sub

        ''' <summary>
        ''' A date is typed into the box as into the framework's picker: its first part is selected
        ''' when it gets the focus, a part typed in full moves on to the next one, and a separator ends
        ''' the part being typed; a digit typed while no part is selected goes into the first part. Mono's
        ''' selects no part until one is clicked (a click on a separator or the blank after the date
        ''' unselects them all), drops a digit typed while none is, and stays on a part typed in full, so
        ''' a date typed after the navigator's Date was clicked went nowhere and one typed into a grid's
        ''' date cell lost its first digit.
        ''' </summary>
        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            If Not Me.ShowCheckBox AndAlso _selectNextPart IsNot Nothing Then
                _selectNextPart.Invoke(Me, Nothing)
            End If
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If _readOnly Then
                Exit Sub
            End If
            If _editingPart Is Nothing OrElse _selectNextPart Is Nothing OrElse _endDateEdit Is Nothing OrElse _selectedPart Is Nothing Then
                MyBase.OnKeyPress(e)
                Exit Sub
            End If
            If Char.IsDigit(e.KeyChar) AndAlso CInt(_selectedPart.Invoke(Me, Nothing)) < 0 Then
                _selectNextPart.Invoke(Me, Nothing)
            End If
            Dim typing As Boolean = CInt(_editingPart.GetValue(Me)) >= 0
            MyBase.OnKeyPress(e)
            If Char.IsDigit(e.KeyChar) AndAlso CInt(_editingPart.GetValue(Me)) < 0 Then
                _selectNextPart.Invoke(Me, Nothing)
            ElseIf typing AndAlso Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
                _endDateEdit.Invoke(Me, New Object() {True})
                _selectNextPart.Invoke(Me, Nothing)
            End If
        End Sub

        ''' <summary>
        ''' A read-only picker takes no keys (nor, in OnKeyPress, characters), as the framework's,
        ''' which is disabled and so gets none. Mono leaves the focus in a picker disabled while it has
        ''' it and passes it the keys, so Up, Down, digits, Delete and F4 (the calendar) changed the
        ''' record.
        ''' </summary>
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If _readOnly Then
                Exit Sub
            End If
            If e.Alt AndAlso (e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Up) Then
                e = New KeyEventArgs(Keys.F4)
            End If
            If _canBeNull AndAlso (e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back) Then
                Me.NullableValue = Nothing
                WriteBoundValue()
                e.Handled = True
            End If
            MyBase.OnKeyDown(e)
        End Sub

        ''' <summary>
        ''' Alt+Down and Alt+Up open the calendar, as F4 does and as the framework's picker does
        ''' (Mono's form took them as arrow keys and moved the focus on to its next control).
        ''' </summary>
        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Return keyData = (Keys.Alt Or Keys.Down) OrElse keyData = (Keys.Alt Or Keys.Up) OrElse MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>
        ''' A character typed in the picker is the picker's, as the framework's picker takes every
        ''' character: a letter presses no button of the form by its underlined letter (Mono's
        ''' picker left it to the form, so "r" asked to remove a row).
        ''' </summary>
        Protected Overrides Function IsInputChar(ByVal charCode As Char) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' A date the user picks or clears is written to the record at once, whatever the update mode
        ''' of the binding (the screens bind the picker's value with Never and leave the write to it).
        ''' </summary>
        Private Sub WriteBoundValue()
            For Each binding As Binding In Me.DataBindings
                If binding.PropertyName = "NullableValue" OrElse binding.PropertyName = "NullableOffset" Then
                    binding.WriteValue()
                End If
            Next
        End Sub

    End Class

End Namespace
