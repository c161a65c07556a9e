Imports System.ComponentModel
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities

''' <summary>
''' The buy-transaction handlers of the routine monitoring screen (wired in the constructor) and
''' the view members the presenter calls after a D4 pick and after a save.
''' </summary>
Partial Public Class RoutineMonitoring

#Region "IRoutineMonitoring Members"

    Private Sub MakeViewReadOnly(ByVal value As Boolean) Implements IRoutineMonitoring.MakeReadOnly
        MakeReadOnly(value)
    End Sub

    ''' <summary>
    ''' Repaints the current transaction row after its values were filled from a chosen D4 and
    ''' validates it again, so the row's error state and the navigation follow the new values.
    ''' </summary>
    Private Sub InvalidateRow() Implements IRoutineMonitoring.InvalidateRow
        If grdTransactionManual.CurrentRow IsNot Nothing AndAlso grdTransactionManual.CurrentRow.Index > -1 Then

            grdTransactionManual.InvalidateRow(grdTransactionManual.CurrentRow.Index)
            grdTransactionManual.RowValid = ValidateData(CurrentBuyTransaction)

        End If
    End Sub

#End Region

#Region "Transaction Grid Handlers"

    Private Sub btnRemoveRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The count guard avoids queuing a Nothing row when the list is empty.
        If CurrentRoutineMonitoring.cRoutineMonitoringBuyTransactionList.Count > 0 AndAlso _presenter.GetDeleteConfirmation("Buy Transaction") Then

            ' Queue the row for deletion before removing it. After bsTransaction.Remove,
            ' CurrentBuyTransaction points at another row or Nothing.
            CurrentRoutineMonitoring.cRoutineMonitoringBuyTransactionDeletedList.Add(CurrentBuyTransaction)
            bsTransaction.Remove(CurrentBuyTransaction)
            grdTransactionManual.RowValid = True
            ValidateData(CurrentBuyTransaction)

        End If
    End Sub

    Private Sub bsTransaction_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
        ' Same checks as for actions: only edits and additions validate here; removals revalidate
        ' in btnRemoveRow_Click.
        If _enableValidate AndAlso _presenter IsNot Nothing AndAlso NavigatorControl.BindingSource IsNot Nothing Then
            If e.ListChangedType = ListChangedType.ItemChanged Or e.ListChangedType = ListChangedType.ItemAdded Then
                ValidateData(CurrentBuyTransaction)
            End If
        End If
    End Sub

    Private Sub grdTransaction_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs)
        ValidateData(CurrentBuyTransaction)

        ' The grid reuses one editing TextBox for its text cells, so the value type is set again
        ' for every cell.
        If TypeOf grdTransactionManual.EditingControl Is TextBox Then
            Dim editor As TextBox = CType(grdTransactionManual.EditingControl, TextBox)
            Select Case grdTransactionManual.CurrentCell.ColumnIndex

                Case colPan.Index
                    extBase.SetValueType(editor, AcceptedType.PAN)
                    extBase.SetIntegerLength(editor, 16)

                Case colclaimAmt.Index, colpaidAmt.Index, colDiscAmt.Index, colExpAmt.Index
                    extBase.SetValueType(editor, AcceptedType.MONEY)
                    extBase.SetIntegerLength(editor, 7)

                Case Else
                    extBase.SetValueType(editor, AcceptedType.Text)

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Manual column: switches a new row between manual entry and D4 lookup (saved rows keep
    ''' their mode). D4 link: looks the PAN and date up, in edit mode, for a lookup row. E2 link:
    ''' shows the E2 details of the row's D4, in either mode.
    ''' </summary>
    Private Sub grdTransaction_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

        If e.RowIndex < 0 OrElse CurrentBuyTransaction Is Nothing Then Return

        Dim transactionRow As cRoutineMonitoringBuyTransaction = CurrentBuyTransaction
        Dim isManual As Boolean = transactionRow.ManualIn.HasValue AndAlso transactionRow.ManualIn.Value

        If Not _bReadOnly Then
            If e.ColumnIndex = chkManual.Index AndAlso transactionRow.isNew Then
                OnClickManualIn(Not isManual, grdTransactionManual.Rows(e.RowIndex), True)

            ElseIf e.ColumnIndex = colD4Link.Index AndAlso Not isManual Then
                OnD4LinkClick()
            End If
        End If

        If e.ColumnIndex = colE2Link.Index AndAlso transactionRow.ARFD4_ID.HasValue Then
            OnE2LinkClick()
        End If

    End Sub

    ''' <summary>
    ''' The second click of a double click on the Manual box arrives here instead of as a content
    ''' click, so it switches the mode once more.
    ''' </summary>
    Private Sub grdTransactionManual_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

        If e.ColumnIndex = chkManual.Index Then
            grdTransaction_CellContentClick(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Sets which cells of the row can be typed in: time and amounts in manual mode; otherwise they
    ''' come from the chosen D4. When changeMode is True (the user ticked or cleared Manual), the
    ''' row's ManualIn is set and the values of the other mode are cleared first.
    ''' </summary>
    Private Sub OnClickManualIn(ByVal isManual As Boolean, ByVal dgvRow As DataGridViewRow, ByVal changeMode As Boolean)

        Dim transactionRow As cRoutineMonitoringBuyTransaction = CType(dgvRow.DataBoundItem, cRoutineMonitoringBuyTransaction)

        If changeMode Then
            grdTransactionManual.EndEdit()
            ' The display properties read the fields of the mode set here, so the values of
            ' the other mode are cleared rather than carried over.
            transactionRow.ManualIn = isManual
            transactionRow.ClearFieldValues()
        End If

        For Each column As DataGridViewColumn In New DataGridViewColumn() {colTime, colclaimAmt, colpaidAmt, colDiscAmt, colExpAmt}
            If isManual AndAlso column.ReadOnly Then
                ' A column locked as a whole (MakeReadOnly, DisableGridColumns) is opened for this
                ' row only: its other rows stay locked.
                For Each otherRow As DataGridViewRow In grdTransactionManual.Rows
                    otherRow.Cells(column.Index).ReadOnly = True
                Next
                column.ReadOnly = False
            End If
            dgvRow.Cells(column.Index).ReadOnly = Not isManual
        Next

        If changeMode Then
            bsTransaction.ResetItem(dgvRow.Index)
            grdTransactionManual.InvalidateRow(dgvRow.Index)
        End If

    End Sub

#End Region

End Class
