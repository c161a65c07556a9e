Imports System.Text
Imports System.ComponentModel
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.SecurityController.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.VendorManagement.DataModule.Interface.Services

''' <summary>
''' What VMPresenter, VAPresenter and BasePresenter share: the screen's life (ready, save, close),
''' its rights, the display of validation messages and the jumps to other screens.
''' </summary>
''' <remarks>
''' A screen's changes are kept in the shared data set while the user moves between the screens of
''' one unit of work (the vendor's screens, the RSR screens, ...). When the shell asks the screen to
''' close (topics "CloseYourView" and "Close") and the user is leaving the unit of work with unsaved
''' changes, the user is asked whether to save them.
''' </remarks>
Public MustInherit Class ViewPresenter(Of TView)
    Inherits Presenter(Of TView)

#Region " Fields "

    ''' <summary>
    ''' The text of the blocking messages of the last validation shown; empty when there are none.
    ''' A save is refused while it holds text.
    ''' </summary>
    Protected _strErrorMsg As New StringBuilder()

    ''' <summary>
    ''' The unit of work ("Vendors", "RSR", "Owners", "Process Survey", ...) the screen belongs to,
    ''' taken from the root work item's "NextUnitOfWork" when the view is set.
    ''' </summary>
    Protected _currentUnitOfWork As String

    Private _dataService As IVendorManagementDataModuleServices
    Private _isClosed As Boolean
    Private _leavesUnitOfWork As Boolean

    Private Const NextUnitOfWorkKey As String = "NextUnitOfWork"
    Private Const RSRUnitOfWork As String = "RSR"

#End Region

#Region " Events "

    ''' <summary>
    ''' The messages of a validation, for the shell's message list; an empty list clears it.
    ''' </summary>
    <EventPublication("ShowMessages", PublicationScope.Global)> _
    Public Event SendMessages As EventHandler(Of EventArgs(Of ClientList(Of cErrorMessage)))

    ''' <summary>
    ''' A text for the shell's status bar.
    ''' </summary>
    <EventPublication("StatusUpdate", PublicationScope.Global)> _
    Public Event StatusUpdate As EventHandler(Of EventArgs(Of String))

    ''' <summary>
    ''' A jump to another screen: the shell's navigation tree finds the node, fills in its unit and
    ''' opens it as if it had been clicked.
    ''' </summary>
    <EventPublication("SimulateNodeClick", PublicationScope.Global)> _
    Public Event SimulateNodeClick As EventHandler(Of NodeClickEventArgs)

#End Region

#Region " Services "

    ''' <summary>
    ''' The data module's services, shared by all screens; the vendor or RSR vendor being worked on.
    ''' </summary>
    Public ReadOnly Property DataService() As IVendorManagementDataModuleServices
        Get
            If _dataService Is Nothing Then
                _dataService = WorkItem.Services.Get(Of IVendorManagementDataModuleServices)(True)
            End If
            Return _dataService
        End Get
    End Property

    ''' <summary>
    ''' The popup window workspace; a popup's presenter sets its CanClose.
    ''' </summary>
    Public ReadOnly Property MyWorkspace() As WindowWorkspace
        Get
            Return CType(WorkItem.Workspaces("ModalWindows"), WindowWorkspace)
        End Get
    End Property

    Private Function ErrorMessageService() As IErrorMessageService
        Return WorkItem.Services.Get(Of IErrorMessageService)(True)
    End Function

    Protected Function SecurityService() As ISecurityService
        Return WorkItem.Services.Get(Of ISecurityService)(True)
    End Function

    ''' <summary>
    ''' The local agency of the logged-in user.
    ''' </summary>
    Protected Function UserLocalAgencyID() As Guid
        Return WorkItem.Services.Get(Of ILoginService)(True).GetUserApplicationSetting().LAID
    End Function

#End Region

#Region " The screen's life "

    ''' <summary>
    ''' Called by the view when it loads: adds the screen's commands, prepares its controls, binds it
    ''' (to the records of the context when there is one), sets the focus and shows its system message.
    ''' </summary>
    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
        AddCommands()
        PrepareControls()
        If HasValidContext() Then
            BindViewWithContext(False)
        Else
            BindView()
        End If
        SetViewFocus()
        ShowSystemMessage()
    End Sub

    ''' <summary>
    ''' The view has been set, before it loads: the screen takes the unit of work the shell is opening.
    ''' </summary>
    Protected Overrides Sub OnViewSet()
        _currentUnitOfWork = GetNextUnitOfWorkInRootWorkItem()
    End Sub

    ''' <summary>
    ''' The unit of work of the screen being opened, as the shell left it in the root work item.
    ''' </summary>
    Protected Function GetNextUnitOfWorkInRootWorkItem() As String
        Return CStr(WorkItem.RootWorkItem.State(NextUnitOfWorkKey))
    End Function

    ''' <summary>
    ''' True when the screen being opened belongs to this screen's unit of work, so the changes can
    ''' stay in the shared data set without asking to save them.
    ''' </summary>
    Protected Overridable ReadOnly Property IsGoingToSameUnitOfWork() As Boolean
        Get
            Return Not String.IsNullOrEmpty(_currentUnitOfWork) AndAlso _
                String.Equals(_currentUnitOfWork, GetNextUnitOfWorkInRootWorkItem(), StringComparison.Ordinal)
        End Get
    End Property

    ''' <summary>
    ''' The shell opens another screen. A refusal already given by another screen stands.
    ''' </summary>
    <EventSubscription("CloseYourView", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnCloseYourView(ByVal sender As Object, ByVal e As EventArgs(Of Boolean))
        If _isClosed OrElse Not e.Data Then Return
        CloseMyView(e)
    End Sub

    ''' <summary>
    ''' The program ends: the unit of work is left whatever screen was opened last.
    ''' </summary>
    <EventSubscription("Close", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnClose(ByVal sender As Object, ByVal e As EventArgs(Of Boolean))
        If _isClosed OrElse Not e.Data Then Return
        _leavesUnitOfWork = True
        Try
            CloseMyView(e)
        Finally
            _leavesUnitOfWork = False
        End Try
    End Sub

    ''' <summary>
    ''' The shell's Save command: the open screen saves its changes; e.Data tells whether they were saved.
    ''' </summary>
    <EventSubscription("Save", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnSave(ByVal sender As Object, ByVal e As EventArgs(Of Boolean))
        If _isClosed Then Return
        e.Data = Save()
        EndSave(e.Data)
    End Sub

    ''' <summary>
    ''' e.Data tells the shell whether the screen may close; it closes only when CheckAndSave allows it.
    ''' </summary>
    Protected Overridable Sub CloseMyView(ByVal e As EventArgs(Of Boolean))
        e.Data = CheckAndSave()
        If e.Data Then
            OnCloseView()
        End If
    End Sub

    ''' <summary>
    ''' True when the screen may be left. Unsaved changes are kept without asking while the user stays
    ''' in the unit of work, unless the screen's validation holds blocking messages: these are shown
    ''' and the screen stays (False), so its record can be completed. Otherwise the user saves them
    ''' (True when the save succeeds), drops them (True) or cancels (False).
    ''' </summary>
    Protected Function CheckAndSave() As Boolean
        If Not _leavesUnitOfWork AndAlso IsGoingToSameUnitOfWork Then
            If HasValidationErrors() AndAlso IsDataChanged() Then
                MessageBox.Show(_strErrorMsg.ToString(), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Return True
        End If
        If Not IsDataChanged() Then
            Return True
        End If
        Select Case MessageBox.Show("The changes have not been saved. Do you want to save them?", "Save", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case DialogResult.Yes
                Dim isDone As Boolean = Save()
                EndSave(isDone)
                Return isDone
            Case DialogResult.No
                ResetContext()
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Closes the screen once: removes its commands, lets it release its resources and takes it out
    ''' of its workspace, removes its system message, then disposes the view and this presenter (which
    ''' stops its event wiring). Nothing may use the presenter afterwards.
    ''' </summary>
    Public Overridable Sub OnCloseView()
        If _isClosed Then Return
        _isClosed = True
        RemoveCommands()
        CloseView()
        RemoveSystemMessage()
        Dim disposableView As IDisposable = TryCast(View, IDisposable)
        If disposableView IsNot Nothing Then
            disposableView.Dispose()
        End If
        Dispose()
    End Sub

    ''' <summary>
    ''' Sets the context (the ids of the records shown) from the view.
    ''' </summary>
    Public Overridable Sub SetViewContext()
    End Sub

    ''' <summary>
    ''' True when there is a vendor (the RSR vendor in the RSR unit of work) to bind the screen to.
    ''' </summary>
    Protected Overridable Function HasValidContext() As Boolean
        If IsRSRWork() Then
            Return DataService.VendorRSR IsNot Nothing
        End If
        Return DataService.Vendor IsNot Nothing
    End Function

    ''' <summary>
    ''' True when the vendor (the RSR vendor in the RSR unit of work) has changes to save.
    ''' </summary>
    Protected Overridable Function IsDataChanged() As Boolean
        If IsRSRWork() Then
            Return DataService.VendorRSR IsNot Nothing AndAlso DataService.VendorRSR.CheckIfSaveNeeded()
        End If
        Return DataService.Vendor IsNot Nothing AndAlso DataService.Vendor.CheckIfSaveNeeded()
    End Function

    ''' <summary>
    ''' Drops the unsaved changes: the vendor (or RSR vendor, for the same dates) is read again; a new
    ''' vendor never saved is dropped.
    ''' </summary>
    Protected Overridable Sub ResetContext()
        If IsRSRWork() Then
            If DataService.VendorRSR IsNot Nothing Then
                DataService.GetVendorRSR(DataService.VendorRSR.ID, CDate(WorkItem.RootWorkItem.State("StartDate")), CDate(WorkItem.RootWorkItem.State("EndDate")))
            End If
        ElseIf DataService.Vendor IsNot Nothing Then
            If DataService.Vendor.isNew Then
                DataService.ClearVendorDataset()
            Else
                DataService.GetVendor(DataService.Vendor.ID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The RSR screens work on the RSR vendor; a screen opened outside a known unit of work does so
    ''' when only an RSR vendor is loaded.
    ''' </summary>
    Private Function IsRSRWork() As Boolean
        If Not String.IsNullOrEmpty(_currentUnitOfWork) Then
            Return String.Equals(_currentUnitOfWork, RSRUnitOfWork, StringComparison.Ordinal)
        End If
        Return DataService.Vendor Is Nothing AndAlso DataService.VendorRSR IsNot Nothing
    End Function

    Protected Overridable Sub AddCommands()
    End Sub

    Protected Overridable Sub RemoveCommands()
    End Sub

    Protected Overridable Sub PrepareControls()
    End Sub

    Protected Overridable Sub BindView()
    End Sub

    Protected Overridable Sub BindViewWithContext(ByVal makeReadOnly As Boolean)
    End Sub

    Protected Overridable Sub SetViewFocus()
    End Sub

#End Region

#Region " Save "

    ''' <summary>
    ''' Saves the screen's data: refused, with the messages shown, while the last validation holds
    ''' blocking messages; otherwise the context is taken from the view, the view prepares, the data is
    ''' saved and the view is bound again, read-only. False when the save was refused or failed. The
    ''' caller ends the save with EndSave.
    ''' </summary>
    Protected Overridable Function Save() As Boolean
        If _strErrorMsg.Length > 0 Then
            MessageBox.Show(_strErrorMsg.ToString(), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        SetViewContext()
        PrepareToSave()
        Try
            SaveData()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Save", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        If HasValidContext() Then
            BindViewWithContext(True)
        Else
            BindView()
        End If
        Return True
    End Function

    Protected Overridable Sub PrepareToSave()
    End Sub

    ''' <summary>
    ''' Sends the vendor (the RSR vendor in the RSR unit of work) to the server.
    ''' </summary>
    Protected Overridable Sub SaveData()
        If IsRSRWork() Then
            DataService.SaveVendorRSR()
        Else
            DataService.SaveVendor()
        End If
    End Sub

    ''' <summary>
    ''' Follows every Save; isdone tells whether the data was saved.
    ''' </summary>
    Protected Overridable Sub EndSave(ByVal isdone As Boolean)
    End Sub

#End Region

#Region " Rights "

    ''' <summary>
    ''' The user's rights on the unit, for no particular local agency; Nothing for no access.
    ''' </summary>
    Public Overridable Function GetAccess(ByVal unitName As String) As IUnitAccess
        Return GetAccess(unitName, Guid.Empty)
    End Function

    ''' <summary>
    ''' The user's rights on the unit for records of the local agency laId; Nothing for no access.
    ''' </summary>
    Public Function GetAccess(ByVal unitName As String, ByVal laId As Guid) As IUnitAccess
        Return SecurityService().GetUnitPermission(unitName, laId)
    End Function

    ''' <summary>
    ''' As GetAccess(unitName, laId); a missing agency stands for no particular one.
    ''' </summary>
    Public Function GetAccess(ByVal unitName As String, ByVal laId As Nullable(Of Guid)) As IUnitAccess
        Return GetAccess(unitName, laId.GetValueOrDefault())
    End Function

    ''' <summary>
    ''' The user's rights on a function (unitName) of the application (as "VM"), for the local agency.
    ''' </summary>
    Public Function GetAccess(ByVal applicationName As String, ByVal unitName As String, ByVal laId As Guid) As IUnitAccess
        Return GetAccess(unitName, laId)
    End Function

    ''' <summary>
    ''' The user's rights on a function of the vendor-management application, for the user's own local
    ''' agency.
    ''' </summary>
    Public Function GetAccessForVM(ByVal unitName As String) As IUnitAccess
        Return GetAccess(unitName, UserLocalAgencyID())
    End Function

#End Region

#Region " Messages and validation "

    ''' <summary>
    ''' Validates entity (when there is one) and adds its results to results. isValid turns False
    ''' when entity is the object being validated (currentObject) and has blocking messages; the
    ''' results of the other objects are shown but leave isValid alone.
    ''' </summary>
    Public Sub ValidateWicObject(Of T)(ByVal results As ValidationResults, ByVal entity As T, ByVal currentObject As cWICBusinessObject, ByRef isValid As Boolean)
        If entity Is Nothing Then Return
        Dim entityResults As ValidationResults = Validation.Validate(Of T)(entity)
        results.AddAllResults(entityResults)
        If Object.ReferenceEquals(entity, currentObject) AndAlso ToMessages(entityResults).Any(AddressOf IsBlocking) Then
            isValid = False
        End If
    End Sub

    ''' <summary>
    ''' The parent record to validate: currentObject when it is the parent being edited, else parent.
    ''' </summary>
    Public Function GetParentToValidate(Of T)(ByVal currentObject As cWICBusinessObject, ByVal parent As T) As T
        If TypeOf currentObject Is T Then
            Return CType(CObj(currentObject), T)
        End If
        Return parent
    End Function

    ''' <summary>
    ''' The grid's child record to validate: currentObject when it is such a record, else the record of
    ''' the grid's current row; Nothing when the grid has none.
    ''' </summary>
    Public Function GetChildToValidate(Of T)(ByVal currentObject As cWICBusinessObject, ByVal grid As WICDataGridView) As T
        If TypeOf currentObject Is T Then
            Return CType(CObj(currentObject), T)
        End If
        If grid IsNot Nothing AndAlso grid.CurrentRow IsNot Nothing AndAlso TypeOf grid.CurrentRow.DataBoundItem Is T Then
            Return CType(grid.CurrentRow.DataBoundItem, T)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Turns the results into messages: each result's Message is a message id whose text is filled
    ''' with the result's parameters.
    ''' </summary>
    Protected Overridable Function ConvertValidationResults(ByVal valResults As ValidationResults) As ClientList(Of cErrorMessage)
        Return ToMessages(valResults)
    End Function

    Private Function ToMessages(ByVal valResults As ValidationResults) As ClientList(Of cErrorMessage)
        Dim messages As New ClientList(Of cErrorMessage)
        Dim service As IErrorMessageService = ErrorMessageService()
        For Each result As WICValidationResult In valResults
            Dim message As cErrorMessage = service.GetErrorMessage(Convert.ToInt32(CType(result, ValidationResult).Message))
            message.PublicErrorDc = String.Format(message.PublicErrorDc, result.Parameters)
            messages.Add(message)
        Next
        Return messages
    End Function

    ''' <summary>
    ''' Shows the messages of the results in the shell's message list and keeps the blocking ones for
    ''' HasValidationErrors and Save. True when there is no blocking message.
    ''' </summary>
    Public Function ShowValidationResults(ByVal results As ValidationResults) As Boolean
        Return ShowValidationResults(results, True)
    End Function

    ''' <summary>
    ''' As ShowValidationResults(results); with sendMessages False the messages are only kept, for a
    ''' popup that shows them itself.
    ''' </summary>
    Public Function ShowValidationResults(ByVal results As ValidationResults, ByVal sendMessages As Boolean) As Boolean
        Dim messages As ClientList(Of cErrorMessage) = ConvertValidationResults(results)
        _strErrorMsg.Length = 0
        For Each message As cErrorMessage In messages
            If IsBlocking(message) Then
                _strErrorMsg.Append(message.PublicErrorDc & vbCrLf)
            End If
        Next
        If sendMessages Then
            OnSendMessages(Me, New EventArgs(Of ClientList(Of cErrorMessage))(messages))
        End If
        Return _strErrorMsg.Length = 0
    End Function

    ''' <summary>
    ''' Only messages without a box type, or of box type 16, block; the others are warnings.
    ''' </summary>
    Private Shared Function IsBlocking(ByVal message As cErrorMessage) As Boolean
        Return Not message.MessageBoxType.HasValue OrElse message.MessageBoxType.Value = 16
    End Function

    ''' <summary>
    ''' True while the last validation shown holds blocking messages.
    ''' </summary>
    Public Function HasValidationErrors() As Boolean
        Return _strErrorMsg.Length > 0
    End Function

    ''' <summary>
    ''' Forgets the messages of the last validation and clears the shell's message list.
    ''' </summary>
    Public Sub ClearAllMessages()
        _strErrorMsg.Length = 0
        OnSendMessages(Me, New EventArgs(Of ClientList(Of cErrorMessage))(New ClientList(Of cErrorMessage)))
    End Sub

    ''' <summary>
    ''' Publishes the messages on "ShowMessages".
    ''' </summary>
    Protected Sub OnSendMessages(ByVal sender As Object, ByVal e As EventArgs(Of ClientList(Of cErrorMessage)))
        RaiseEvent SendMessages(sender, e)
    End Sub

    ''' <summary>
    ''' Shows the text in the shell's status bar and the cursor over the screen.
    ''' </summary>
    Public Sub DisplayStatusMessage(ByVal text As String, ByVal cursor As Cursor)
        RaiseEvent StatusUpdate(Me, New EventArgs(Of String)(text))
        Dim viewControl As Control = TryCast(View, Control)
        If viewControl IsNot Nothing Then
            viewControl.Cursor = cursor
        End If
        System.Windows.Forms.Cursor.Current = cursor
    End Sub

    ''' <summary>
    ''' Asks the user to confirm deleting the record named (as "Violation"); True when confirmed.
    ''' </summary>
    Public Function GetDeleteConfirmation(ByVal entityName As String) As Boolean
        Return MessageBox.Show(String.Format("Are you sure you want to delete this {0}?", entityName), "Delete " & entityName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
    End Function

#End Region

#Region " Controls "

    ''' <summary>
    ''' Gives a grid's drop-down editing control the list to choose from (the active codes) while it
    ''' keeps the cell's value; an empty cell keeps nothing selected, not the list's first item.
    ''' </summary>
    Public Sub OnShowGridCboColumn(Of T)(ByVal control As Control, ByVal list As ClientList(Of T))
        Dim comboBox As ComboBox = TryCast(control, ComboBox)
        If comboBox Is Nothing Then Return
        Dim value As Object = comboBox.SelectedValue
        comboBox.DataSource = list
        If value Is Nothing Then
            WICDataGridView.SelectIndex(comboBox, -1)
        ElseIf Not String.IsNullOrEmpty(comboBox.ValueMember) Then
            comboBox.SelectedValue = value
        End If
    End Sub

#End Region

#Region " Navigation and reports "

    ''' <summary>
    ''' Opens the screen of the node, as a click on it in the navigation tree would.
    ''' </summary>
    Protected Sub OnSimulateNodeClick(ByVal nodeName As String)
        OnSimulateNodeClick(nodeName, String.Empty, Guid.Empty)
    End Sub

    ''' <summary>
    ''' Opens the screen of the node for the record whose id (named key) is value.
    ''' </summary>
    Protected Sub OnSimulateNodeClick(ByVal nodeName As String, ByVal key As String, ByVal value As Guid)
        RaiseEvent SimulateNodeClick(Me, New NodeClickEventArgs(New NodeClickInfo(nodeName, String.Empty, key, value)))
    End Sub

    ''' <summary>
    ''' Hands the report number and its parameters to the report server.
    ''' </summary>
    Public Sub GenerateReport(ByVal reportId As Integer, ByVal parameters As Hashtable)
        RequestReport(reportId, parameters)
    End Sub

    ''' <summary>
    ''' As GenerateReport(reportId, parameters), for the report type. reportOption is passed as the
    ''' callers give it; the report server has no use for it.
    ''' </summary>
    Public Sub GenerateReport(ByVal reportType As SSRSReportType, ByVal parameters As Dictionary(Of Object, Object), ByVal reportOption As Boolean)
        RequestReport(CInt(reportType), parameters)
    End Sub

    Private Sub RequestReport(ByVal reportId As Integer, ByVal parameters As IDictionary)
        Dim fileName As String = New Global.ReportServer.ReportServerClient().RequestReport(reportId, parameters)
        RaiseEvent StatusUpdate(Me, New EventArgs(Of String)(String.Format("Report {0} requested: {1}", reportId, fileName)))
    End Sub

#End Region

End Class
