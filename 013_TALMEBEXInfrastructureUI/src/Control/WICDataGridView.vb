Namespace Control

    ''' <summary>
    ''' Grid of a child list. It keeps the index of the row being edited (RowEditing, -1 for none),
    ''' and enables its Add Row and Remove Row buttons from the user's rights, its read-only state
    ''' and whether the current row is valid: a new row can only be added while the current one is
    ''' valid.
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
                _removeRowButton.Enabled = _canDelete AndAlso Not Me.ReadOnly AndAlso Me.Rows.Count > 0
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
            MyBase.OnDataSourceChanged(e)
        End Sub

    End Class

End Namespace
