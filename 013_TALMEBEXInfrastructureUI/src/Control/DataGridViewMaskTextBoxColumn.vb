Namespace Control

    ''' <summary>
    ''' Grid column edited through a masked text box whose mask is the column's cell style Format,
    ''' for example "(999) 999-9999". An empty edit gives the mask's literals, "(   )    -".
    ''' </summary>
    Public Class DataGridViewMaskTextBoxColumn
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New MaskTextBoxCell())
        End Sub

    End Class

    ''' <summary>
    ''' Cell of DataGridViewMaskTextBoxColumn.
    ''' </summary>
    Public Class MaskTextBoxCell
        Inherits EditedTextCell

        Public Overrides ReadOnly Property EditType() As Type
            Get
                Return GetType(MaskTextBoxEditingControl)
            End Get
        End Property

        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim box As MaskTextBoxEditingControl = TryCast(Me.DataGridView.EditingControl, MaskTextBoxEditingControl)
            If box Is Nothing Then
                Exit Sub
            End If
            box.LoadText(If(dataGridViewCellStyle.Format, String.Empty), Convert.ToString(initialFormattedValue))
        End Sub

    End Class

    ''' <summary>
    ''' The editing control of DataGridViewMaskTextBoxColumn.
    ''' </summary>
    Public Class MaskTextBoxEditingControl
        Inherits MaskedTextBox
        Implements IDataGridViewEditingControl

        Private _dataGridView As DataGridView
        Private _rowIndex As Integer
        Private _valueChanged As Boolean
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
                Return Me.Text
            End Get
            Set(ByVal value As Object)
                ' Mono's grid sets the text again after PrepareEditingControlForEdit (the framework's
                ' gives it only through the cell's InitializeEditingControl): loaded again, the box
                ' lost the selection made there, and the digits typed went in front of the pre-filled
                ' ones instead of replacing them. The text the box already shows is left as it is.
                If Convert.ToString(value) <> Me.Text Then
                    LoadText(Me.Mask, Convert.ToString(value))
                End If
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
                Return Cursors.IBeam
            End Get
        End Property

        Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
            Get
                Return False
            End Get
        End Property

        Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
            Return Me.Text
        End Function

        Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Me.Font = dataGridViewCellStyle.Font
        End Sub

        Public Function EditingControlWantsInputKey(ByVal keyData As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.Delete, Keys.Back
                    Return True
                Case Keys.Up, Keys.Down
                    ' The box has one line: Up and Down go to the grid, as from a text cell (Mono's
                    ' grid asks without saying that it wants them, and the box kept them).
                    Return False
                Case Else
                    Return Not dataGridViewWantsInputKey
            End Select
        End Function

        ''' <summary>
        ''' The box takes the focus from its grid, as the framework's grid gives it to its editing control
        ''' (Mono's keeps the focus and passes the keys on to the box, then handles Home, End, Left and
        ''' Right itself: they moved to another cell, which took the digits typed next).
        ''' </summary>
        Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
            If _dataGridView IsNot Nothing AndAlso _dataGridView.ContainsFocus Then
                Me.Focus()
            End If
            If selectAll Then
                Me.SelectAll()
            End If
        End Sub

        ''' <summary>
        ''' Shows a cell's text under the mask; the cell counts as unchanged until the user changes it.
        ''' </summary>
        Friend Sub LoadText(ByVal mask As String, ByVal text As String)
            _loading = True
            _valueChanged = False
            Try
                Me.Mask = mask
                Me.Text = text
            Finally
                _loading = False
            End Try
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If _loading Then
                Exit Sub
            End If
            _valueChanged = True
            If _dataGridView IsNot Nothing Then
                _dataGridView.NotifyCurrentCellDirty(True)
            End If
        End Sub

    End Class

End Namespace
