Namespace Control

    ''' <summary>
    ''' Check box bound through Selected, which may also hold no value (Nothing, shown as the
    ''' indeterminate state) when AllowNull is set. Reverse inverts the meaning of the check. While
    ''' read-only a click does not change it.
    ''' </summary>
    Public Class ToggleCheckBox
        Inherits CheckBox

        Private _readOnly As Boolean
        Private _isReadOnly As Boolean
        Private _allowNull As Boolean
        Private _reverse As Boolean
        Private _forceDisable As Boolean
        Private _activeControl As Boolean
        Private _childControl As System.Windows.Forms.Control
        Private _controlName As String

        ''' <summary>
        ''' Raised when Selected changes, so a binding can write it.
        ''' </summary>
        Public Event SelectedChanged As EventHandler

        ''' <summary>
        ''' The checked state as a value: True, False, or Nothing (indeterminate) when AllowNull is set.
        ''' </summary>
        Public Property Selected() As Object
            Get
                If _allowNull AndAlso Me.CheckState = CheckState.Indeterminate Then
                    Return Nothing
                End If
                Return Me.Checked Xor _reverse
            End Get
            Set(ByVal value As Object)
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    Me.CheckState = If(_allowNull, CheckState.Indeterminate, If(_reverse, CheckState.Checked, CheckState.Unchecked))
                Else
                    Me.CheckState = If(CBool(value) Xor _reverse, CheckState.Checked, CheckState.Unchecked)
                End If
            End Set
        End Property

        ''' <summary>
        ''' True while a click may not change the box.
        ''' </summary>
        Public Property [ReadOnly]() As Boolean
            Get
                Return _readOnly
            End Get
            Set(ByVal value As Boolean)
                _readOnly = value
            End Set
        End Property

        Public Property IsReadOnly() As Boolean
            Get
                Return _isReadOnly
            End Get
            Set(ByVal value As Boolean)
                _isReadOnly = value
            End Set
        End Property

        Public Property AllowNull() As Boolean
            Get
                Return _allowNull
            End Get
            Set(ByVal value As Boolean)
                _allowNull = value
            End Set
        End Property

        Public Property Reverse() As Boolean
            Get
                Return _reverse
            End Get
            Set(ByVal value As Boolean)
                _reverse = value
            End Set
        End Property

        Public Property ForceDisable() As Boolean
            Get
                Return _forceDisable
            End Get
            Set(ByVal value As Boolean)
                _forceDisable = value
            End Set
        End Property

        Public Property ActiveControl() As Boolean
            Get
                Return _activeControl
            End Get
            Set(ByVal value As Boolean)
                _activeControl = value
            End Set
        End Property

        ''' <summary>
        ''' A control that is enabled only while the box is checked, or Nothing.
        ''' </summary>
        Public Property ChildControl() As System.Windows.Forms.Control
            Get
                Return _childControl
            End Get
            Set(ByVal value As System.Windows.Forms.Control)
                _childControl = value
            End Set
        End Property

        Public Property ControlName() As String
            Get
                Return _controlName
            End Get
            Set(ByVal value As String)
                _controlName = value
            End Set
        End Property

        ''' <summary>
        ''' A click on a read-only box (or a forced-disabled one) changes nothing.
        ''' </summary>
        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            If _readOnly OrElse _isReadOnly OrElse _forceDisable Then
                Exit Sub
            End If
            MyBase.OnClick(e)
        End Sub

        ''' <summary>
        ''' A change of the box, clicked or set by the screen, is written to its record before the
        ''' screen hears of it (CheckedChanged, which comes first, or CheckStateChanged), so the
        ''' screen's handlers read the box's new value in the record (as Operations' online options and
        ''' days do); Mono's Checked setter raises no CheckStateChanged, so a day the screen ticked was
        ''' never written. A value the binding has just shown is not written back.
        ''' </summary>
        Protected Overrides Sub OnCheckedChanged(ByVal e As EventArgs)
            WriteSelected()
            MyBase.OnCheckedChanged(e)
        End Sub

        Protected Overrides Sub OnCheckStateChanged(ByVal e As EventArgs)
            WriteSelected()
            MyBase.OnCheckStateChanged(e)
            If _childControl IsNot Nothing Then
                _childControl.Enabled = Me.Checked
            End If
        End Sub

        Private Sub WriteSelected()
            RaiseEvent SelectedChanged(Me, EventArgs.Empty)
            Dim bound As Binding = Me.DataBindings("Selected")
            If bound IsNot Nothing AndAlso bound.IsBinding AndAlso bound.DataSourceUpdateMode = DataSourceUpdateMode.OnValidation Then
                bound.WriteValue()
            End If
        End Sub

    End Class

End Namespace
