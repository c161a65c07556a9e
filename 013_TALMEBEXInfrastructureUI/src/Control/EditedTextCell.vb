Namespace Control

    ''' <summary>
    ''' Base of the cells edited through their own editing control. The cell shows its formatted
    ''' value as text; the editing control is the one named by EditType (a text box cell would put
    ''' its own text box in its place).
    ''' </summary>
    Public MustInherit Class EditedTextCell
        Inherits DataGridViewCell

        Public Overrides ReadOnly Property FormattedValueType() As Type
            Get
                Return GetType(String)
            End Get
        End Property

        ''' <summary>
        ''' Typing a letter or digit starts editing, as in a text cell.
        ''' </summary>
        Public Overrides Function KeyEntersEditMode(ByVal e As KeyEventArgs) As Boolean
            Dim editMode As DataGridViewEditMode = Me.DataGridView.EditMode
            Return (editMode = DataGridViewEditMode.EditOnKeystroke OrElse editMode = DataGridViewEditMode.EditOnKeystrokeOrF2) _
                   AndAlso Not e.Alt AndAlso Not e.Control _
                   AndAlso ((e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.Z) OrElse (e.KeyCode >= Keys.NumPad0 AndAlso e.KeyCode <= Keys.NumPad9))
        End Function

        ''' <summary>
        ''' The editing control is hidden when the edit ends, as the framework's grid hides it (Mono's
        ''' only takes away the controls of its own cells). Left shown over the cell it took the clicks
        ''' meant for the grid; after an edit cancelled with Escape it kept what was typed and took the
        ''' next edit, which was lost.
        ''' </summary>
        Public Overrides Sub DetachEditingControl()
            MyBase.DetachEditingControl()
            Me.DataGridView.EditingControl.Visible = False
        End Sub

        ''' <summary>
        ''' An edit whose editor was not changed writes nothing (EditorUnchanged).
        ''' </summary>
        Protected Overrides Function SetValue(ByVal rowIndex As Integer, ByVal value As Object) As Boolean
            Return Not EditorUnchanged(Me) AndAlso MyBase.SetValue(rowIndex, value)
        End Function

        ''' <summary>
        ''' Whether the cell is being edited and its editor was not changed: the edit then writes
        ''' nothing, as the framework's grid commits only a changed cell; Mono's writes the editor's
        ''' value on every commit, so a time cell only passed through stored the time its editor
        ''' starts at, and a text cell the text it shows (WICDataGridView's TextCell).
        ''' </summary>
        Friend Shared Function EditorUnchanged(ByVal cell As DataGridViewCell) As Boolean
            Dim editor As IDataGridViewEditingControl = If(cell.IsInEditMode, TryCast(cell.DataGridView.EditingControl, IDataGridViewEditingControl), Nothing)
            Return editor IsNot Nothing AndAlso Not editor.EditingControlValueChanged
        End Function

        Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer, _
                                      ByVal cellState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, _
                                      ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle, _
                                      ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)
            Dim selected As Boolean = (cellState And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected
            If (paintParts And DataGridViewPaintParts.Background) = DataGridViewPaintParts.Background Then
                Using brush As New SolidBrush(If(selected, cellStyle.SelectionBackColor, cellStyle.BackColor))
                    graphics.FillRectangle(brush, cellBounds)
                End Using
            End If
            If (paintParts And DataGridViewPaintParts.Border) = DataGridViewPaintParts.Border Then
                Me.PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
            End If
            If (paintParts And DataGridViewPaintParts.ContentForeground) = DataGridViewPaintParts.ContentForeground AndAlso formattedValue IsNot Nothing Then
                Dim textBounds As Rectangle = Rectangle.Inflate(cellBounds, -2, -1)
                TextRenderer.DrawText(graphics, Convert.ToString(formattedValue), cellStyle.Font, textBounds, _
                                      If(selected, cellStyle.SelectionForeColor, cellStyle.ForeColor), _
                                      TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)
            End If
        End Sub

    End Class

End Namespace
