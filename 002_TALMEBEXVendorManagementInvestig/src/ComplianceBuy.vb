' Drives the compliance buy screen of a vendor investigation, editing one buy and its violations,
' actions, transactions and checklist. BindData wires a chain of binding sources: vendor, then
' investigation, then compliance buy, and under the buy the violation, action and transaction
' lists, which feed the three grids. The presenter supplies the data service, code lists,
' validation, delete prompts and lookups. Grid and navigator events route through ValidateData,
' which sets each grid's RowValid and locks navigation while the presenter reports errors.
' PrepareToSave and EndSave bracket a save, and PrepareToClose releases the binding sources.
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Microsoft.Practices.ObjectBuilder

''' <summary>
''' Hosted form implementing IComplianceBuy; the presenter reaches the current investigation, buy
''' and transaction through the interface properties at the end of the class.
''' </summary>
Public Class ComplianceBuy
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_HeaderNavigator_Form
    Implements IComplianceBuy

#Region "Class Variables"
    Private _currentActivityId As Guid = Guid.Empty
    Private _isLoading As Boolean = False
    ''' <summary>
    ''' Add button of the base navigator, held so its EnabledChanged handler can be attached in
    ''' BindData and removed in Dispose.
    ''' </summary>
    Private WithEvents _addnewbutton As ToolStripButton
    ''' <summary>
    ''' Points at the base class navigator so its DateEntered event can be handled with a Handles
    ''' clause.
    ''' </summary>
    WithEvents MyNavigator As Infrastructure.Control.NavigatorUserControl
    Private _presenter As ComplianceBuyPresenter
    ''' <summary>
    ''' Violation type of the current violation when its type cell starts editing, compared in
    ''' grdViolation_CellEndEdit to detect a real change.
    ''' </summary>
    Private _violationTypeID As System.Guid = Guid.Empty
    ''' <summary>
    ''' PAN of the current transaction when its PAN cell starts editing, used in
    ''' grdTransaction_CellEndEdit to tell whether the PAN changed.
    ''' </summary>
    Private _displayPAN As String = String.Empty
    ''' <summary>
    ''' Date of the current transaction when its date cell starts editing, used the same way as
    ''' _displayPAN.
    ''' </summary>
    Private _displayDate As Date
    Private _bDataBound As Boolean = False
    ''' <summary>
    ''' Mirrors the last MakeReadOnly value; grdTransaction_CellContentClick reads it to allow the
    ''' D4 link only while editing.
    ''' </summary>
    Private _bReadOnly As Boolean = True
#End Region

#Region "Constructor"

    Public Sub New()
        ' A form with TopLevel False can be placed inside another container as a child control.
        Me.TopLevel = False
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Set after InitializeComponent because the base navigator control must exist first.
        MyNavigator = MyBase.NavigatorControl

    End Sub
    ''' <summary>
    ''' Switches the transaction grid between two layouts: the EBT food delivery layout shows the
    ''' PAN, date, D4/E2 link and amount columns and hides the transaction number columns, and the
    ''' other layout does the reverse. The frozen column moves too, so the row key (PAN or
    ''' transaction number) stays in view while scrolling. Called on load and again on each edit
    ''' click, so the layout follows the data service's current mode.
    ''' </summary>
    Private Sub SetTransactionGridColumns()
        If (_Presenter.DataService.IsEbtFoodDelivery()) Then
            lblGrid3.Text = "Trip Through the Lane Transactions"
            colTransactionNumber.Visible = False
            colTransactionNumber.Frozen = False
            colCard.Visible = False
            colExpectedAmt.Visible = False
            colDate.Visible = False
            colActualAmt.Visible = False

            colPAN.Visible = True
            colPAN.Frozen = True
            colEBTDate.Visible = True
            colD4Link.Visible = True
            colTime.Visible = True
            colTime.ReadOnly = True
            colClaimAmt.Visible = True
            colClaimAmt.ReadOnly = True
            colPaidAmt.Visible = True
            colPaidAmt.ReadOnly = True
            colDiscAmt.Visible = True
            colDiscAmt.ReadOnly = True
            colMRC.Visible = True
            colMRC.ReadOnly = True
            colPOSCC.Visible = True
            colPOSCC.ReadOnly = True
            colTerminal.Visible = True
            colTerminal.ReadOnly = True
            colTrace.Visible = True
            colTrace.ReadOnly = True
            colExpAmt.Visible = True
            colE2Link.Visible = True
            colOutcome.Visible = True
            colComments.Visible = True
            colComments.MinimumWidth = 200
            colComments.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' Online EBT is a further case inside food delivery that also hides the POSCC and
            ' trace columns.
            If (_Presenter.DataService.IsOnlineEBT()) Then
                colPOSCC.Visible = False
                colTrace.Visible = False
            End If
        Else
            lblGrid3.Text = "Observations During Compliance Buy"
            colTransactionNumber.Visible = True
            colTransactionNumber.Frozen = True
            colCard.Visible = False
            colExpectedAmt.Visible = True
            colDate.Visible = True
            colActualAmt.Visible = True
            colComments.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            colPAN.Visible = False
            colPAN.Frozen = False
            colEBTDate.Visible = False
            colD4Link.Visible = False
            colTime.Visible = False
            colClaimAmt.Visible = False
            colPaidAmt.Visible = False
            colDiscAmt.Visible = False
            colMRC.Visible = False
            colPOSCC.Visible = False
            colTerminal.Visible = False
            colTrace.Visible = False
            colExpAmt.Visible = False
            colE2Link.Visible = False

            colComments.MinimumWidth = 40
            colComments.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        End If
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The flag stays set while the presenter prepares the view and the grids are styled.
        _isLoading = True
        ' The presenter is told the view is ready before the base OnLoad runs.
        _presenter.OnViewReady()
        MyBase.OnLoad(e)
        Me.grdAction.SetGridStyle()
        Me.grdViolation.SetGridStyle()
        Me.grdTransaction.SetGridStyle()

        ' Runs after SetGridStyle so the column visibility and sizing set here are not overwritten
        ' by the grid style.
        SetTransactionGridColumns()

        _isLoading = False
    End Sub

    ''' <summary>
    ''' Loads code lists into the combo and grid columns, builds the binding source chain, positions
    ''' it on the investigation and buy IDs held by the data service, and leaves the screen
    ''' read-only. _bDataBound is False for the whole run and True only at the end.
    ''' </summary>
    Public Sub BindData() Implements IComplianceBuy.BindData

        _bDataBound = False

        ' Two lists built from the same outcome codes; they differ only in the second argument
        ' passed to Codes.
        cboOutcome.MyList = _Presenter.Codes(eCodeType.Outcome, False, True)
        cboOutcome.MyActiveList = _Presenter.Codes(eCodeType.Outcome, True, True)
        With colViolationType
            .ValueMember = "ID"
            .DisplayMember = "Name"
            .DataSource = _Presenter.VendorViolationList(False, True)
        End With
        With colActionType
            .ValueMember = "AssignedCd"
            .DisplayMember = "LongDc"
            .DataSource = _Presenter.Codes(eCodeType.investigationAction, False, True)
        End With
        With colOutcome
            .ValueMember = "AssignedCd"
            .DisplayMember = "LongDc"
            .DataSource = _Presenter.Codes(eCodeType.Outcome, False, True)
        End With

        ' The designer's type data source leaves the data members unset on this runtime. The first
        ' time, the chain is set up again from the vendor down, the child sources unhooked meanwhile.
        If String.IsNullOrEmpty(bsVendor.DataMember) Then
            bsTransaction.DataSource = Nothing
            bsViolation.DataSource = Nothing
            bsAction.DataSource = Nothing
            bsComplianceBuy.DataSource = Nothing
            bsInvestigation.DataSource = Nothing
            bsVendor.DataSource = _Presenter.DataService.Data
            bsVendor.DataMember = "cVendorList"
            bsInvestigation.DataMember = "cVendorInvestigationList"
            bsInvestigation.DataSource = bsVendor
            bsComplianceBuy.DataMember = "cComplianceBuyList"
            bsComplianceBuy.DataSource = bsInvestigation
            bsTransaction.DataMember = "cVendorInvestFIList"
            bsTransaction.DataSource = bsComplianceBuy
            bsViolation.DataMember = "cVendorInvActViolationList"
            bsViolation.DataSource = bsComplianceBuy
            bsAction.DataMember = "cVendorInvestActionList"
            bsAction.DataSource = bsComplianceBuy
        End If
        ' Reassigned on every call, so a repeated BindData rebinds the whole chain to the data
        ' service's current data.
        bsVendor.DataSource = _Presenter.DataService.Data

        With bngPrimary

            .DisplayMember = "DisplayDate"
            .ValueMember = "RecordedDt"
            .NavigatorDeleteIsUsed = False
            .NavigatorEditIsUsed = False
            .NavigatorAddIsUsed = False

        End With

        With MyBase.NavigatorControl

            .DisplayMember = "BuyDisplayDate"
            .ValueMember = "BuyDt"
            .PenEnabled = False

        End With

        ' The handler enforces that nothing can be added, edited or deleted while the current
        ' investigation is not ongoing, even when the base class re-enables the add button.
        _addnewbutton = MyBase.NavigatorControl.baseNavigator.AddNewItem
        AddHandler _addnewbutton.EnabledChanged, AddressOf Me.addNewButton_EnabledChanged
        ' The investigation is positioned first because the compliance buy list is the child of
        ' whichever investigation is current; positioning the buy first would search the wrong
        ' investigation's list.
        _presenter.MakeCurrent(bsInvestigation, _Presenter.DataService.InvestigationID, "ID")
        ' ResetBindings(False) refreshes bound controls with the new values without treating the
        ' list schema as changed.
        bsInvestigation.ResetBindings(False)

        _presenter.MakeCurrent(bsComplianceBuy, _Presenter.DataService.ComplianceBuyID, "ID")
        bsComplianceBuy.ResetBindings(False)

        BindCheckList()

        _bDataBound = True

        ' The screen always starts read-only after binding; editing begins through the navigator.
        MakeReadOnly(True)

    End Sub

    ''' <summary>
    ''' Whenever the add button becomes enabled on an investigation that is not ongoing, add, edit
    ''' and delete are all switched off again. The static isUpdating flag makes any nested call
    ''' during these three assignments do nothing, so a change of the button's state made here
    ''' cannot start the same work again.
    ''' </summary>
    Private Sub addNewButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Static isUpdating As Boolean

        If (Not CurrentInvestigation Is Nothing) AndAlso Not CurrentInvestigation.IsOngoing() AndAlso _addnewbutton.Enabled AndAlso Not isUpdating Then
            isUpdating = True
            MyBase.NavigatorControl.NavigatorAddIsEnabled = False
            MyBase.NavigatorControl.NavigatorEditIsEnabled = False
            MyBase.NavigatorControl.NavigatorDeleteIsEnabled = False
            isUpdating = False
        End If
    End Sub

#Region "BindCheckList"
    ''' <summary>
    ''' Configures the checklist control's display, value and check members; the list itself is
    ''' supplied per buy in bsComplianceBuy_CurrentChanged.
    ''' </summary>
    Private Sub BindCheckList()
        With chkList
            .DataBindings.Clear()
            .DisplayMember = "DisplayName"
            .ValueMember = "ChecklistCd"
            .CheckBoxValueMember = "ChecklistIn"
        End With
    End Sub
    ''' <summary>
    ''' Builds one unchecked checklist entry per compliance checklist code, copying the code's
    ''' assigned code, description and display sequence as the sort order.
    ''' </summary>
    Private Function DefaultComplianceCheckList() As ClientList(Of cComplianceBuyChecklist)

        Dim ret As Object = New ClientList(Of cComplianceBuyChecklist)

        For Each code As cCode In _Presenter.Codes(eCodeType.ComplianceChecklist, True, False)

            Dim complianceBuyCheck As New cComplianceBuyChecklist()
            complianceBuyCheck.ChecklistCd = code.AssignedCd
            complianceBuyCheck.DisplayName = code.LongDc
            complianceBuyCheck.ChecklistIn = False
            complianceBuyCheck.SortOrder = Convert.ToInt16(code.DisplaySeqNr)
            ret.Add(complianceBuyCheck)

        Next

        Return ret
    End Function

#End Region

    ''' <summary>
    ''' Detaches the EnabledChanged handler added in BindData before the base class disposes the
    ''' form.
    ''' </summary>
    Public Overrides Sub Dispose()

        RemoveHandler _addnewbutton.EnabledChanged, AddressOf Me.addNewButton_EnabledChanged
        _addnewbutton = Nothing
        MyBase.Dispose()

    End Sub

    ''' <summary>
    ''' Sets the editable controls to the given state, shows the navigator's pen only while
    ''' editable, and records the state in _bReadOnly. The points, actual amount, card and date
    ''' columns are set read-only in both states, so they never accept typed input.
    ''' </summary>
    Protected Overrides Sub MakeReadOnly(ByVal value As Boolean) Implements IComplianceBuy.MakeReadOnly

        chkList.ReadOnly = value
        chkList.TabStop = Not value
        grdViolation.ReadOnly = value
        grdViolation.TabStop = Not value
        Me.cboOutcome.ReadOnly = value
        cboOutcome.TabStop = Not value
        grdAction.ReadOnly = value
        grdAction.TabStop = Not value
        grdTransaction.ReadOnly = value
        grdTransaction.TabStop = Not value

        MyBase.NavigatorControl.PenEnabled = Not value

        colPoints.ReadOnly = True
        colActualAmt.ReadOnly = True
        colCard.ReadOnly = True
        colDate.ReadOnly = True

        _bReadOnly = value

    End Sub

#End Region

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
    End Sub

#Region "MyNavigator Event Handlers"

    ''' <summary>
    ''' A date typed into the navigator becomes the current buy's display date and is validated at
    ''' once, which can lock navigation if it is invalid.
    ''' </summary>
    Private Sub MyNavigator_DateEntered(ByVal sender As Object, ByVal e As TALMEBEX.Infrastructure.Interface.EventArgs(Of Date)) Handles MyNavigator.DateEntered

        CurrentComplianceBuy.BuyDisplayDate = e.Data
        ValidateData(CurrentComplianceBuy)

    End Sub
#End Region

#Region "Add Button Handlers"

    ''' <summary>
    ''' Validates the object just changed together with its context: the presenter resolves the
    ''' current violation, action and transaction from the grids and the parent activity, then
    ''' validates them all with the current investigation. Only the grid whose current item is the
    ''' changed object gets its RowValid updated. Navigation follows the presenter's overall error
    ''' state rather than this result, so a violation that passes while another object still has
    ''' errors leaves navigation locked. Returns whether the object passed.
    ''' </summary>
    Private Function ValidateData(ByVal currentObject As cWICBusinessObject) As Boolean


        Dim violation As cVendorInvActViolation = _Presenter.GetChildToValidate(Of cVendorInvActViolation)(currentObject, grdViolation)
        Dim action As cVendorInvestAction = _Presenter.GetChildToValidate(Of cVendorInvestAction)(currentObject, grdAction)
        Dim transaction As cVendorInvestFI = _Presenter.GetChildToValidate(Of cVendorInvestFI)(currentObject, grdTransaction)

        Dim bResult As Boolean = _presenter.Validate(CurrentInvestigation, _
                        _Presenter.GetParentToValidate(Of cVendorInvestActivity)(currentObject, CurrentComplianceBuy), _
                        violation, action, transaction, currentObject)
        If (currentObject Is violation) Then
            grdViolation.RowValid = bResult
        End If

        If (currentObject Is action) Then
            grdAction.RowValid = bResult
        End If

        If (currentObject Is transaction) Then
            grdTransaction.RowValid = bResult
        End If

        CanNavigate = Not _Presenter.HasValidationErrors()


        Return bResult

    End Function

#End Region

    ''' <summary>
    ''' After the base class starts editing, the column layout is applied again and focus goes to
    ''' the checklist, the first editable control.
    ''' </summary>
    Protected Overrides Sub OnEditItemClick()

        MyBase.OnEditItemClick()
        SetTransactionGridColumns()
        chkList.Focus()

    End Sub

#Region "Investigation Binding Source Handlers"

    ''' <summary>
    ''' On a new current investigation both navigators are reset to its buys and the screen returns
    ''' to read-only. Add is allowed only for an ongoing investigation, and edit and delete also
    ''' need at least one compliance buy. The handler can run before the presenter is set or the
    ''' navigator is bound, and then does nothing.
    ''' </summary>
    Private Sub bsInvestigation_CurrentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bsInvestigation.CurrentChanged

        If (Not _Presenter Is Nothing) AndAlso Not Me.bngPrimary.BindingSource Is Nothing Then
            Me.bngPrimary.ResetCurrent()
            MyBase.NavigatorControl.ResetCurrent()
            MakeReadOnly(True)

            Dim ok As Boolean = (Not CurrentInvestigation Is Nothing) AndAlso CurrentInvestigation.IsOngoing()
            MyBase.NavigatorControl.NavigatorAddIsEnabled = ok
            MyBase.NavigatorControl.NavigatorDeleteIsEnabled = ok AndAlso Not CurrentInvestigation.cComplianceBuyList Is Nothing AndAlso CurrentInvestigation.cComplianceBuyList.Count > 0
            MyBase.NavigatorControl.NavigatorEditIsEnabled = ok AndAlso Not CurrentInvestigation.cComplianceBuyList Is Nothing AndAlso CurrentInvestigation.cComplianceBuyList.Count > 0
        End If

    End Sub

#End Region

#Region "Compliance Buy Binding Source Handlers"

    ''' <summary>
    ''' A new buy is created for the current investigation with the active checklist codes, and is
    ''' also added to the investigation's activity list. On each child grid add is enabled and
    ''' remove is disabled, since the new buy has no child rows yet.
    ''' </summary>
    Private Sub bsComplianceBuy_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsComplianceBuy.AddingNew

        Dim tmp As cVendorInvestActivity = New cVendorInvestActivity(True, CurrentInvestigation.ID, _Presenter.Codes(eCodeType.ComplianceChecklist, True, False))

        e.NewObject = tmp
        CurrentInvestigation.cVendorInvestActivityList.Add(tmp)
        ValidateData(CurrentInvestigation)
        Me.grdTransaction.AddRowButton.Enabled = True
        Me.grdTransaction.RemoveRowButton.Enabled = False

        Me.grdViolation.AddRowButton.Enabled = True
        Me.grdViolation.RemoveRowButton.Enabled = False

        Me.grdAction.AddRowButton.Enabled = True
        Me.grdAction.RemoveRowButton.Enabled = False

        Me.chkList.Focus()

    End Sub

    ''' <summary>
    ''' Asks for confirmation and returns the answer, even when there is no current buy. A buy that
    ''' was already saved is put on the investigation's deleted list; a new one is simply dropped.
    ''' Clearing the messages and marking every grid row valid stop errors from the removed buy from
    ''' keeping navigation locked.
    ''' </summary>
    Protected Overrides Function DeleteItem() As Boolean

        Dim ret As Boolean = _Presenter.GetDeleteConfirmation("Compliance Buy")

        If (ret) Then


            If Not CurrentComplianceBuy Is Nothing Then

                If (Not CurrentComplianceBuy.isNew) Then
                    CurrentInvestigation.cVendorInvestActivityDeletedList.Add(CurrentComplianceBuy)
                End If

                CurrentInvestigation.cVendorInvestActivityList.Remove(CurrentComplianceBuy)
                bsComplianceBuy.RemoveCurrent()

                _Presenter.ClearAllMessages()
                grdViolation.RowValid = True
                grdAction.RowValid = True
                grdTransaction.RowValid = True
                CanNavigate = True

            End If

        End If

        Return ret
    End Function

    ''' <summary>
    ''' The local chkList holds the list; Me.chkList is the control. Without a current buy an empty
    ''' list is bound, so the checklist shows no entries. Otherwise the buy's own checklist is
    ''' sorted by SortOrder before binding.
    ''' </summary>
    Private Sub bsComplianceBuy_CurrentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bsComplianceBuy.CurrentChanged

        Dim chkList As New ClientList(Of cComplianceBuyChecklist)()

        If (Not bsComplianceBuy.Current Is Nothing) Then
            chkList = CType(bsComplianceBuy.Current, cVendorInvestActivity).cComplianceBuyChecklistList
        End If

        chkList.SortList("SortOrder", System.ComponentModel.ListSortDirection.Ascending)
        Me.chkList.DataSource = chkList

    End Sub

    ''' <summary>
    ''' Validation runs only while _enableValidate is set, so list changes made during binding or
    ''' resets are not validated.
    ''' </summary>
    Private Sub bsComplianceBuy_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsComplianceBuy.ListChanged

        If (_enableValidate) Then
            ValidateData(CurrentComplianceBuy)
        End If
    End Sub

#End Region

#Region "Violation Binding Source and Buttons Handlers"

    ''' <summary>
    ''' New violations carry the current buy's ID so they link to it.
    ''' </summary>
    Private Sub bsViolation_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsViolation.AddingNew

        e.NewObject = New cVendorInvActViolation(True, CurrentComplianceBuy.ID)

    End Sub

    ''' <summary>
    ''' Only edits and additions trigger validation; resets, moves and deletions do not. The
    ''' presenter and navigator checks skip changes raised before the view is fully wired.
    ''' </summary>
    Private Sub bsViolation_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsViolation.ListChanged
        If _enableValidate AndAlso Not _Presenter Is Nothing AndAlso Not MyBase.NavigatorControl.BindingSource Is Nothing Then
            If (e.ListChangedType = ListChangedType.ItemChanged) Or (e.ListChangedType = ListChangedType.ItemAdded) Then
                ValidateData(CurrentViolation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A new row is added only when the current violation validates, so at most one invalid row is
    ''' pending at a time. Beginning and ending an edit on the first cell of the new row makes it
    ''' the current row with focus on that cell.
    ''' </summary>
    Private Sub btnAddViolation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddViolation.Click

        If (ValidateData(CurrentViolation)) Then

            bsViolation.AddNew()
            grdViolation.CurrentCell = grdViolation(0, grdViolation.CurrentRow.Index)
            grdViolation.BeginEdit(False)
            grdViolation.EndEdit()

        End If
    End Sub

    ''' <summary>
    ''' Nothing happens when the buy has no violations or the user declines. The violation goes on
    ''' the buy's deleted list before it leaves the binding source, and validation then runs against
    ''' whichever row becomes current.
    ''' </summary>
    Private Sub btnRemoveViolation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveViolation.Click
        If (CurrentComplianceBuy.cVendorInvActViolationList.Count > 0) AndAlso _Presenter.GetDeleteConfirmation("Violation") Then

            CurrentComplianceBuy.cVendorInvActViolationDeletedList.Add(CurrentViolation)
            bsViolation.Remove(CurrentViolation)
            grdViolation.RowValid = True
            ValidateData(CurrentViolation)
        End If
    End Sub

    ''' <summary>
    ''' The type combo is filled with VendorViolationList(True, True), while the column itself is
    ''' bound to VendorViolationList(False, True) in BindData. The type in place before editing is
    ''' stored for the change check in CellEndEdit.
    ''' </summary>
    Private Sub grdViolation_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdViolation.EditingControlShowing
        ValidateData(CurrentViolation)

        If grdViolation.CurrentCell.ColumnIndex = colViolationType.Index Then

            _violationTypeID = CurrentViolation.VVio_ID
            _presenter.OnShowGridCboColumn(Of cVendorViolationType)(e.Control, _Presenter.VendorViolationList(True, True))

        ElseIf TypeOf grdViolation.EditingControl Is TextBox Then
            extbase.SetValueType(DirectCast(grdViolation.EditingControl, TextBox), AcceptedType.Text)
        End If

    End Sub
    ''' <summary>
    ''' When a violation's type actually changes to a non-empty value, its sanction points are
    ''' copied from that violation type. For example, a new type with 3 sanction points sets
    ''' SanctionPts to 3. Ending the edit with the same type keeps the existing points.
    ''' </summary>
    Private Sub grdViolation_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdViolation.CellEndEdit
        If e.ColumnIndex = colViolationType.Index AndAlso CurrentViolation.VVio_ID <> _violationTypeID Then
            'update input field

            If Not CurrentViolation.VVio_ID.Equals(Guid.Empty) Then

                CurrentViolation.SanctionPts = _Presenter.GetVendorViolation(CurrentViolation.VVio_ID).SanctionPts

                ValidateData(CurrentViolation)
            End If

        End If
    End Sub

    ''' <summary>
    ''' With a DataError handler attached, DataGridView does not show its default error dialog for
    ''' formatting or parsing failures in this grid.
    ''' </summary>
    Private Sub grdViolation_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles grdViolation.DataError

    End Sub
#End Region

#Region "Action Binding Source and Buttons Handlers"

    Private Sub bsAction_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsAction.AddingNew

        e.NewObject = New cVendorInvestAction(True, CurrentComplianceBuy.ID)

    End Sub

    ''' <summary>
    ''' Same rules as bsViolation_ListChanged, applied to the action list.
    ''' </summary>
    Private Sub bsAction_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsAction.ListChanged
        If _enableValidate AndAlso Not _Presenter Is Nothing AndAlso Not MyBase.NavigatorControl.BindingSource Is Nothing Then
            If (e.ListChangedType = ListChangedType.ItemChanged) Or (e.ListChangedType = ListChangedType.ItemAdded) Then
                ValidateData(CurrentAction)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same add pattern as btnAddViolation_Click: add only when the current action validates, then
    ''' focus the new row's first cell.
    ''' </summary>
    Private Sub btnAddAction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAction.Click

        If (ValidateData(CurrentAction)) Then

            bsAction.AddNew()
            grdAction.CurrentCell = grdAction(0, grdAction.CurrentRow.Index)
            grdAction.BeginEdit(False)
            grdAction.EndEdit()

        End If
    End Sub

    ''' <summary>
    ''' After an action is removed, the whole buy is validated instead of the action that becomes
    ''' current.
    ''' </summary>
    Private Sub btnRemoveAction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAction.Click

        If (CurrentComplianceBuy.cVendorInvestActionList.Count > 0) AndAlso _Presenter.GetDeleteConfirmation("Action") Then

            CurrentComplianceBuy.cVendorInvestActionDeletedList.Add(CurrentAction)
            bsAction.Remove(CurrentAction)
            grdAction.RowValid = True
            ValidateData(CurrentComplianceBuy)
        End If

    End Sub

    ''' <summary>
    ''' The action type combo gets the presenter's action codes for editing, which can differ from
    ''' the investigationAction codes bound to the column.
    ''' </summary>
    Private Sub grdAction_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdAction.EditingControlShowing
        ValidateData(CurrentAction)
        If grdAction.CurrentCell.ColumnIndex = colActionType.Index Then
            _presenter.OnShowGridCboColumn(Of cCode)(e.Control, _Presenter.VendorActionCodes(True, True))
        End If
    End Sub

#End Region

#Region "FI Transaction Binding Source and Buttons Handlers"
    Private Sub bsTransaction_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsTransaction.AddingNew

        Dim NewFITransaction As cVendorInvestFI _
                          = New cVendorInvestFI(True, CurrentComplianceBuy.ID)

        e.NewObject = NewFITransaction
    End Sub

    ''' <summary>
    ''' Same rules as bsViolation_ListChanged, applied to the transaction list.
    ''' </summary>
    Private Sub bsTransaction_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsTransaction.ListChanged
        If _enableValidate AndAlso Not _Presenter Is Nothing AndAlso Not MyBase.NavigatorControl.BindingSource Is Nothing Then
            If (e.ListChangedType = ListChangedType.ItemChanged) Or (e.ListChangedType = ListChangedType.ItemAdded) Then
                ValidateData(CurrentTransaction)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The cell that takes focus in the new row follows the layout from SetTransactionGridColumns:
    ''' PAN for EBT food delivery, transaction number otherwise.
    ''' </summary>
    Private Sub btnAddTransaction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTransaction.Click


        If ValidateData(CurrentTransaction) Then

            bsTransaction.AddNew()

            If (_Presenter.DataService.IsEbtFoodDelivery()) Then
                grdTransaction.CurrentCell = grdTransaction(colPAN.Index, grdTransaction.CurrentRow.Index)
            Else
                grdTransaction.CurrentCell = grdTransaction(colTransactionNumber.Index, grdTransaction.CurrentRow.Index)

            End If

            grdTransaction.BeginEdit(False)
            grdTransaction.EndEdit()

        End If
    End Sub

    Private Sub btnRemoveTransaction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveTransaction.Click
        If (CurrentComplianceBuy.cVendorInvestFIList.Count > 0) AndAlso _Presenter.GetDeleteConfirmation("Food Item") Then

            CurrentComplianceBuy.cVendorInvestFIDeletedList.Add(CurrentTransaction)
            bsTransaction.Remove(CurrentTransaction)
            grdTransaction.RowValid = True
            ValidateData(CurrentTransaction)

        End If

    End Sub

    ''' <summary>
    ''' Limits what each transaction text cell accepts: integers for the transaction number, money
    ''' with at most 7 integer digits for expected amount, time and the EBT expected amount, the PAN
    ''' type with a length of 16 for PAN, plain text for the rest. The PAN and EBT date in place
    ''' before editing are stored so CellEndEdit can tell whether they changed.
    ''' </summary>
    Private Sub grdTransaction_EditControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdTransaction.EditingControlShowing
        ValidateData(CurrentTransaction)

        If Not grdTransaction.EditingControl Is Nothing AndAlso TypeOf grdTransaction.EditingControl Is TextBox Then
            Select Case grdTransaction.CurrentCell.ColumnIndex

                Case colTransactionNumber.Index
                    extbase.SetValueType(DirectCast(grdTransaction.EditingControl, TextBox), AcceptedType.INTEGER)

                Case colExpectedAmt.Index
                    extbase.SetValueType(DirectCast(grdTransaction.EditingControl, TextBox), TALMEBEX.Infrastructure.Control.AcceptedType.MONEY)
                    extbase.SetIntegerLength(DirectCast(grdTransaction.EditingControl, TextBox), 7)

                Case colPAN.Index
                    extbase.SetValueType(DirectCast(grdTransaction.EditingControl, TextBox), TALMEBEX.Infrastructure.Control.AcceptedType.PAN)
                    extbase.SetIntegerLength(DirectCast(grdTransaction.EditingControl, TextBox), 16)
                    _displayPAN = CurrentTransaction.DisplayPAN

                Case colTime.Index
                    extbase.SetValueType(DirectCast(grdTransaction.EditingControl, TextBox), TALMEBEX.Infrastructure.Control.AcceptedType.MONEY)
                    extbase.SetIntegerLength(DirectCast(grdTransaction.EditingControl, TextBox), 7)

                Case colExpAmt.Index
                    extbase.SetValueType(DirectCast(grdTransaction.EditingControl, TextBox), TALMEBEX.Infrastructure.Control.AcceptedType.MONEY)
                    extbase.SetIntegerLength(DirectCast(grdTransaction.EditingControl, TextBox), 7)

                Case Else
                    If TypeOf grdTransaction.EditingControl Is TextBox Then
                        extbase.SetValueType(DirectCast(grdTransaction.EditingControl, TextBox), AcceptedType.Text)
                    End If

            End Select
        End If
        If TypeOf grdTransaction.EditingControl Is ComboBox AndAlso _
                grdTransaction.CurrentCell.ColumnIndex = Me.colOutcome.Index Then

            ' The outcome combo is refilled with the same code list used for the column in
            ' BindData.
            _presenter.OnShowGridCboColumn(Of cCode)(e.Control, _Presenter.Codes(eCodeType.Outcome, False, True))

        End If

        If TypeOf grdTransaction.EditingControl Is GridDatePickerControl AndAlso _
               grdTransaction.CurrentCell.ColumnIndex = Me.colEBTDate.Index Then
            If (Not CurrentTransaction.DisplayDate Is Nothing) Then
                _displayDate = CurrentTransaction.DisplayDate.Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' On the transaction number column, redemption values are fetched for the vendor and number
    ''' only when the number's validity has not been settled yet and the screen is not in EBT food
    ''' delivery mode. In that mode, changing the PAN or date of a row already linked to a D4 record
    ''' clears every field copied from that record and revalidates the row.
    ''' </summary>
    Private Sub grdTransaction_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTransaction.CellEndEdit

        If (e.ColumnIndex = colTransactionNumber.Index) Then

            If (Not (CurrentTransaction.IsValidTransactionNumber.HasValue) AndAlso Not _Presenter.DataService.IsEbtFoodDelivery) Then

                CurrentTransaction.SetRedemptionValues(_Presenter.DataService.GetFiTransactionRedemption(CurrentVendor.ID, CurrentTransaction.TransactionNr))

            End If

        End If

        ' Column 0 and header cells are skipped, and nothing is cleared while _enableValidate is
        ' off.
        If (e.ColumnIndex > 0) AndAlso (e.RowIndex >= 0) AndAlso _
            (_enableValidate) Then

            If (_Presenter.DataService.IsEbtFoodDelivery) Then
                If (grdTransaction.CurrentCell.ColumnIndex = colPAN.Index Or _
                grdTransaction.CurrentCell.ColumnIndex = colEBTDate.Index) Then

                    If (Not CurrentTransaction Is Nothing) Then
                        ' Clearing applies only when the row holds a D4 record or its ID.
                        If (Not (CurrentTransaction.ARFD4 Is Nothing) Or (CurrentTransaction.ARFD4_ID.HasValue())) Then
                            ' AndAlso binds tighter than Or, so this reads as (PAN column and PAN
                            ' changed) or (date column and date changed or cleared). Re-entering the
                            ' same value keeps the looked-up record.
                            If (grdTransaction.CurrentCell.ColumnIndex = colPAN.Index) AndAlso _
                                (CurrentTransaction.DisplayPAN <> _displayPAN) Or _
                                (grdTransaction.CurrentCell.ColumnIndex = colEBTDate.Index) AndAlso _
                                (Not CurrentTransaction.DisplayDate.HasValue OrElse CurrentTransaction.DisplayDate.Value.Date <> _displayDate) Then

                                ' Clears the link and every field filled from it, so the row
                                ' cannot keep values from a record that no longer matches its PAN
                                ' and date.
                                CurrentTransaction.ARFD4 = Nothing
                                CurrentTransaction.ARFD4_ID = Guid.Empty
                                CurrentTransaction.DisplayTransAmt = String.Empty
                                CurrentTransaction.OutcomeCd = String.Empty
                                CurrentTransaction.Comments = String.Empty
                                CurrentTransaction.DisplayTime = Nothing
                                CurrentTransaction.DisplayClaimedAmt = Nothing
                                CurrentTransaction.DisplayDiscountAmt = Nothing
                                CurrentTransaction.DisplayPaidAmt = Nothing
                                CurrentTransaction.POSCC = String.Empty
                                CurrentTransaction.MRCCd = String.Empty
                                CurrentTransaction.MRCDescription = String.Empty
                                CurrentTransaction.DisplayTraceNr = Nothing
                                CurrentTransaction.Terminal = String.Empty
                                ' Repaints and revalidates the row; while it is invalid, the
                                ' follow-up columns are locked by FormatTransactionColumns.
                                InvalidateRow()

                            End If
                        End If
                    End If

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The D4 link opens a search only while editing, and only when the row has a PAN and a date,
    ''' because both feed the search. The E2 link works in read-only mode too, but only when the row
    ''' is linked to a D4 record.
    ''' </summary>
    Private Sub grdTransaction_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTransaction.CellContentClick
        If Not (_bReadOnly) Then
            If (e.RowIndex > -1) Then
                Dim ti As cVendorInvestFI = Nothing

                ti = CurrentTransaction
                If e.ColumnIndex = colD4Link.Index AndAlso _
                    Not (String.IsNullOrEmpty(ti.DisplayPAN)) AndAlso ti.DisplayPAN.Length > 0 Then
                    If (Not (ti.DisplayDate Is Nothing)) Then
                        OnD4LinkClick()
                    End If
                End If
            End If
        End If

        If (e.RowIndex > -1) Then
            Dim ti As cVendorInvestFI = Nothing

            ti = CurrentTransaction
            If e.ColumnIndex = colE2Link.Index Then
                If (ti.ARFD4_ID.HasValue()) Then
                    OnE2LinkClick()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Link columns show the fixed text D4 and E2 in every data row, and the MRC cell's tooltip
    ''' shows that row's MRC description.
    ''' </summary>
    Private Sub grdTransaction_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles grdTransaction.CellFormatting
        If (e.ColumnIndex = colD4Link.Index) AndAlso (e.RowIndex > -1) Then
            e.Value = "D4"
        End If

        If (e.ColumnIndex = colE2Link.Index) AndAlso (e.RowIndex > -1) Then
            e.Value = "E2"
        End If

        If (e.ColumnIndex = Me.colMRC.Index) AndAlso (e.RowIndex > -1) Then
            Me.grdTransaction.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = DirectCast(Me.grdTransaction.Rows(e.RowIndex).DataBoundItem, cVendorInvestFI).MRCDescription
        End If

    End Sub
    ''' <summary>
    ''' Locks (True) or unlocks (False) the columns filled in after a row is linked: expected
    ''' amount, outcome, E2 link and comments.
    ''' </summary>
    Private Sub FormatTransactionColumns(ByVal value As Boolean)
        colExpAmt.ReadOnly = value
        colOutcome.ReadOnly = value
        colE2Link.ReadOnly = value
        colComments.ReadOnly = value

    End Sub

    ''' <summary>
    ''' Searches for D4 records by vendor, PAN and date behind a wait cursor. DisplayDate.Value is
    ''' read without a check because the only caller already tested that the date is set.
    ''' </summary>
    Private Sub OnD4LinkClick()

        If (Not (grdTransaction.CurrentRow Is Nothing) AndAlso
            TypeOf Me.grdTransaction.CurrentRow.DataBoundItem Is cVendorInvestFI) Then
            Dim invFI As cVendorInvestFI = CType(grdTransaction.CurrentRow.DataBoundItem, cVendorInvestFI)
            If Not String.IsNullOrWhiteSpace(invFI.DisplayPAN) Then

                Cursor = Cursors.WaitCursor
                _presenter.SearchARFD4Popup(CurrentVendor.ID, invFI.DisplayPAN, invFI.DisplayDate.Value)
                Cursor = Cursors.Default
            End If
        End If


    End Sub
    ''' <summary>
    ''' Repaints the current transaction row and revalidates it, then uses the one result for the
    ''' row's validity, navigation and column locking. A failing row therefore locks both navigators
    ''' and the follow-up columns until it passes.
    ''' </summary>
    Public Sub InvalidateRow() Implements IComplianceBuy.InvalidateRow
        If (Not grdTransaction.CurrentRow Is Nothing) AndAlso grdTransaction.CurrentRow.Index > -1 Then

            grdTransaction.InvalidateRow(grdTransaction.CurrentRow.Index)
            Dim ok As Boolean = ValidateData(CurrentTransaction)
            grdTransaction.RowValid = ok
            CanNavigate = ok
            FormatTransactionColumns(Not ok)

        End If

    End Sub


    ''' <summary>
    ''' Shows the E2 details for the current row's transaction behind a wait cursor.
    ''' </summary>
    Private Sub OnE2LinkClick()

        If (Not (grdTransaction.CurrentRow Is Nothing) AndAlso
            TypeOf Me.grdTransaction.CurrentRow.DataBoundItem Is cVendorInvestFI) Then
            Dim invFI As cVendorInvestFI = CType(grdTransaction.CurrentRow.DataBoundItem, cVendorInvestFI)

            Cursor = Cursors.WaitCursor
            _presenter.DisplayARFE2Details(invFI)
            Cursor = Cursors.Default
        End If

    End Sub

#End Region

#Region " IComplianceBuy interface "

    ''' <summary>
    ''' Clears the buy ID so a later BindData does not reposition to this buy. List change events
    ''' are then stopped on each binding source, from the child lists up to the vendor, before the
    ''' reference is dropped. The Current properties that check for Nothing return Nothing
    ''' afterwards.
    ''' </summary>
    Private Sub PrepareToClose() Implements IComplianceBuy.PrepareToClose

        _presenter.SetViewContext()

        _Presenter.DataService.ComplianceBuyID = Guid.Empty

        If Not bsViolation Is Nothing Then
            bsViolation.RaiseListChangedEvents = False
            bsViolation = Nothing
        End If

        If Not bsAction Is Nothing Then
            bsAction.RaiseListChangedEvents = False
            bsAction = Nothing
        End If

        If Not bsTransaction Is Nothing Then
            bsTransaction.RaiseListChangedEvents = False
            bsTransaction = Nothing
        End If

        If Not bsComplianceBuy Is Nothing Then
            bsComplianceBuy.RaiseListChangedEvents = False
            bsComplianceBuy = Nothing
        End If

        If Not bsInvestigation Is Nothing Then
            bsInvestigation.RaiseListChangedEvents = False
            bsInvestigation = Nothing
        End If

        If Not bsVendor Is Nothing Then
            bsVendor.RaiseListChangedEvents = False
            bsVendor = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Moving focus to txtFocus takes it off any editor, which commits that editor's pending value.
    ''' Bindings on the control that is then active are also written to the data source, except
    ''' those set to never update it.
    ''' </summary>
    Public Sub SetFocus() Implements IComplianceBuy.SetFocus

        Me.txtFocus.Focus()

        If (Not ActiveControl Is Nothing) AndAlso (ActiveControl.DataBindings.Count > 0) Then

            For Each binding As Binding In ActiveControl.DataBindings

                If (Not binding.DataSourceUpdateMode = DataSourceUpdateMode.Never) Then
                    binding.WriteValue()
                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Rights come from the presenter for this view and the vendor's LA_ID; with no rights object,
    ''' add, edit and delete are all denied. The same rights go to the three grids and the
    ''' navigator. Add is then further limited to when at least one investigation exists.
    ''' </summary>
    Protected Overrides Sub SetSecurity()

        Dim accessRights As IUnitAccess = _Presenter.GetAccess(ViewName, CurrentVendor.LA_ID)

        If Not accessRights Is Nothing Then

            _canAdd = accessRights.CanAdd
            _canEdit = accessRights.CanEdit
            _canDelete = accessRights.CanDelete


        Else

            _canAdd = False
            _canEdit = False
            _canDelete = False

        End If

        With grdViolation
            .SetSecurity(_canAdd, _canEdit, _canDelete)
        End With

        With grdTransaction
            .SetSecurity(_canAdd, _canEdit, _canDelete)
        End With

        With grdAction
            .SetSecurity(_canAdd, _canEdit, _canDelete)
        End With

        MyBase.NavigatorControl.SetSecurity(_canAdd, _canEdit, _canDelete)
        MyBase.SetSecurity()

        MyBase.NavigatorControl.NavigatorAddIsEnabled = _canAdd AndAlso bsInvestigation.Count > 0

    End Sub

    ''' <summary>
    ''' The grids are detached from their binding sources during a save; EndSave must follow to
    ''' reattach them.
    ''' </summary>
    Public Sub PrepareToSave() Implements IComplianceBuy.PrepareToSave
        grdAction.DataSource = Nothing
        grdViolation.DataSource = Nothing
        grdTransaction.DataSource = Nothing

    End Sub
    ''' <summary>
    ''' Reattaches the grids detached by PrepareToSave and turns navigation back on, which may have
    ''' been locked by validation errors before the save.
    ''' </summary>
    Public Sub EndSave() Implements IComplianceBuy.EndSave

        grdAction.DataSource = bsAction
        grdViolation.DataSource = bsViolation
        grdTransaction.DataSource = bsTransaction

        MyBase.NavigatorControl.EnableNavigation = True

    End Sub

#End Region

#Region " IComplianceBuy Properties "

    ''' <summary>
    ''' ObjectBuilder creates a new presenter for this property; the setter also links the presenter
    ''' back to this view.
    ''' </summary>
    <CreateNew()> Public WriteOnly Property Presenter() As ComplianceBuyPresenter

        Set(ByVal value As ComplianceBuyPresenter)

            _presenter = value

            _Presenter.View = Me

        End Set

    End Property


    ''' <summary>
    ''' Returns the binding source's current item without a Nothing check, unlike the properties
    ''' below.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private ReadOnly Property CurrentVendor() As cVendor

        Get
            Return bsVendor.Current
        End Get

    End Property

    <DebuggerNonUserCode()> _
    Private ReadOnly Property CurrentInvestigation() As cVendorInvestigation Implements IComplianceBuy.CurrentInvestigation

        Get
            Dim ret As cVendorInvestigation = Nothing

            If Not bsInvestigation Is Nothing AndAlso Not bsInvestigation.Current Is Nothing Then
                ret = bsInvestigation.Current
            End If

            Return ret

        End Get

    End Property

    <DebuggerNonUserCode()> _
    Private ReadOnly Property CurrentComplianceBuy() As cVendorInvestActivity Implements IComplianceBuy.CurrentComplianceBuy

        Get
            Dim ret As cVendorInvestActivity = Nothing

            If Not bsComplianceBuy Is Nothing AndAlso Not bsComplianceBuy.Current Is Nothing Then
                ret = bsComplianceBuy.Current
            End If

            Return ret

        End Get

    End Property


    <DebuggerNonUserCode()> _
    Private ReadOnly Property CurrentViolation() As cVendorInvActViolation

        Get
            Dim ret As cVendorInvActViolation = Nothing

            If Not bsViolation Is Nothing AndAlso Not bsViolation.Current Is Nothing Then
                ret = bsViolation.Current
            End If

            Return ret

        End Get

    End Property

    <DebuggerNonUserCode()> _
    Private ReadOnly Property CurrentAction() As cVendorInvestAction

        Get
            Dim ret As cVendorInvestAction = Nothing

            If Not bsAction Is Nothing AndAlso Not bsAction.Current Is Nothing Then
                ret = bsAction.Current
            End If

            Return ret

        End Get

    End Property

    <DebuggerNonUserCode()> _
    Private ReadOnly Property CurrentTransaction() As cVendorInvestFI Implements IComplianceBuy.CurrentTransaction

        Get
            Dim ret As cVendorInvestFI = Nothing

            If Not bsTransaction Is Nothing AndAlso Not bsTransaction.Current Is Nothing Then
                ret = bsTransaction.Current
            End If

            Return ret

        End Get

    End Property


    ''' <summary>
    ''' Enables or disables the navigation of both the record navigator and the buy navigator
    ''' together, so neither can move while the other is locked.
    ''' </summary>
    Private WriteOnly Property CanNavigate() As Boolean

        Set(ByVal value As Boolean)

            Me.bngPrimary.EnableNavigation = value
            MyBase.NavigatorControl.EnableNavigation = value

        End Set

    End Property


#End Region

End Class
