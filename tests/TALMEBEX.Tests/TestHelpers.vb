Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.VMViewModule

''' <summary>
''' The shell as the tests start it and click its nodes.
''' </summary>
Friend Module TestHelpers

    ''' <summary>
    ''' Starts the shell on this root work item (a new one when none is given) and shows it.
    ''' </summary>
    Public Function StartShell(Optional ByVal root As WorkItem = Nothing) As TALMEBEX.Shell.ShellForm
        Dim shell As TALMEBEX.Shell.ShellForm = TALMEBEX.Shell.Program.Start(If(root, New WorkItem()))
        shell.Show()
        Application.DoEvents()
        Return shell
    End Function

    ''' <summary>
    ''' Clicks the node of a screen and returns the screen the shell then shows.
    ''' </summary>
    Public Function Open(ByVal shell As TALMEBEX.Shell.ShellForm, ByVal nodeName As String) As Form
        ClickNode(shell, nodeName)
        Return DirectCast(shell.MainWorkspace.Controls(0), Form)
    End Function

    ''' <summary>
    ''' Clicks the node of a screen and returns the screen of this type the shell then shows.
    ''' </summary>
    Public Function Open(Of T As Form)(ByVal shell As TALMEBEX.Shell.ShellForm, ByVal nodeName As String) As T
        ClickNode(shell, nodeName)
        Return shell.MainWorkspace.Controls.OfType(Of T)().Single()
    End Function

    ''' <summary>
    ''' Types the text into the control as the keyboard does, a character message (WM_CHAR) each.
    ''' </summary>
    Public Sub TypeChars(ByVal target As Control, ByVal text As String)
        For Each typed As Char In text
            Dim key As Message = Message.Create(target.Handle, &H102, New IntPtr(AscW(typed)), IntPtr.Zero)
            GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {key})
        Next
    End Sub

    ''' <summary>
    ''' A key pressed on a control, as the program's message loop passes it on (for a grid, to
    ''' whichever of the grid and its editor has the focus): its key-down (a system key-down with
    ''' Alt), and for a digit or a letter the character it types (a small letter).
    ''' </summary>
    Public Sub Press(ByVal control As Control, ByVal key As Keys)
        Dim messages As New List(Of Integer) From {If((key And Keys.Alt) = Keys.Alt, &H104, &H100)}
        If (key >= Keys.D0 AndAlso key <= Keys.D9) OrElse (key >= Keys.A AndAlso key <= Keys.Z) Then
            messages.Add(&H102)
        End If
        For Each kind As Integer In messages
            Dim grid As DataGridView = TryCast(control, DataGridView)
            Dim target As Control = If(grid IsNot Nothing AndAlso grid.EditingControl IsNot Nothing AndAlso grid.EditingControl.Focused, grid.EditingControl, control)
            Dim typed As Integer = If(kind = &H102, AscW(Char.ToLower(ChrW(key))), key)
            Dim m As Message = Message.Create(target.Handle, kind, New IntPtr(typed), IntPtr.Zero)
            If Not target.PreProcessMessage(m) Then
                GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {m})
            End If
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' One notch of the mouse wheel down over the grid.
    ''' </summary>
    Public Sub TurnTheWheelDown(ByVal grid As DataGridView)
        GetType(Control).GetMethod("OnMouseWheel", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {New MouseEventArgs(MouseButtons.None, 0, 10, 50, -120)})
    End Sub

    ''' <summary>
    ''' A click of the mouse near the control's top left corner, as the program's message loop
    ''' passes its button's down and up on.
    ''' </summary>
    Public Sub Click(ByVal control As Control)
        For Each kind As Integer In {&H201, &H202}
            Dim m As Message = Message.Create(control.Handle, kind, New IntPtr(If(kind = &H201, 1, 0)), New IntPtr(&H50005))
            If Not Application.FilterMessage(m) Then
                GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {m})
            End If
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Adds a contact row with the screen's Add Row button, edits the new row's Type and leaves it
    ''' with Tab; returns the text the Type editor showed.
    ''' </summary>
    Public Function TypeShownInANewRow(ByVal view As Form, ByVal grid As DataGridView) As String
        DirectCast(view.Controls.Find("btnAddRow", True)(0), Button).PerformClick()
        Application.DoEvents()
        grid.CurrentCell = grid.CurrentRow.Cells("grdContactTypeCd")
        grid.BeginEdit(False)
        Dim shown As String = grid.EditingControl.Text
        Press(grid, Keys.Tab)
        Return shown
    End Function

    Private Sub ClickNode(ByVal shell As TALMEBEX.Shell.ShellForm, ByVal nodeName As String)
        Dim tree As TreeView = DirectCast(shell.Controls.Find("tvNavigation", True)(0), TreeView)
        Dim node As TreeNode = tree.Nodes.Find(nodeName, True)(0)
        shell.OpenNode(node, New NodeClickInfo(node.Name, CStr(node.Tag)))
        Application.DoEvents()
    End Sub

End Module

''' <summary>
''' The shell's main workspace in a window of its own, on the program's root work item, and its
''' node clicks, for screens opened without the shell.
''' </summary>
Friend Class ScreenHost
    Implements IDisposable

    Private ReadOnly _program As ProgramFixture
    Private ReadOnly _unitOfWork As String
    Private ReadOnly _window As New Form()
    Private ReadOnly _workspace As New TALMEBEX.Shell.MainWorkspace()

    ''' <param name="unitOfWork">The unit of work set before a node is opened; Nothing for the node's name.</param>
    ''' <param name="modalWindows">Whether popups get a "ModalWindows" workspace.</param>
    Public Sub New(ByVal program As ProgramFixture, ByVal unitOfWork As String, ByVal size As Drawing.Size, Optional ByVal modalWindows As Boolean = False)
        _program = program
        _unitOfWork = unitOfWork
        _window.Size = size
        _workspace.Dock = DockStyle.Fill
        _window.Controls.Add(_workspace)
        program.Root.Workspaces.Add(_workspace, "MainWorkspace")
        If modalWindows Then program.Root.Workspaces.Add(New WindowWorkspace(), "ModalWindows")
        _window.Show()
    End Sub

    ''' <summary>
    ''' Closes the screen shown (as the shell does before opening another) and publishes the
    ''' node's topic.
    ''' </summary>
    Public Function Open(Of TView As Control)(ByVal nodeName As String, ByVal unitName As String) As TView
        Dim root As WorkItem = _program.Root
        root.State("NextUnitOfWork") = If(_unitOfWork, nodeName)
        root.EventTopics("CloseYourView").Fire(Nothing, New EventArgs(Of Boolean)(True), root, PublicationScope.Global)
        root.EventTopics(nodeName).Fire(Nothing, New NodeClickEventArgs(New NodeClickInfo(nodeName, unitName)), root, PublicationScope.Global)
        Application.DoEvents()
        Return _workspace.Controls.OfType(Of TView)().Single()
    End Function

    ''' <summary>
    ''' The shell's Save command; True when the screen saved.
    ''' </summary>
    Public Function Save() As Boolean
        Dim saving As New EventArgs(Of Boolean)(False)
        _program.Root.EventTopics("Save").Fire(Nothing, saving, _program.Root, PublicationScope.Global)
        Application.DoEvents()
        Return saving.Data
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _window.Close()
        _window.Dispose()
    End Sub

End Class

''' <summary>
''' Answers the message boxes shown while it is in use, in order, and keeps their texts; a box
''' beyond the answers given gets the answer for the rest (Cancel unless Always or WithPopups gave
''' one). Made by WithPopups it also works the popups: each gets the next step, which must close
''' it; a step that fails closes its popup and Check rethrows the failure.
''' </summary>
Friend Class MessageBoxAnswers
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly _answers As Queue(Of DialogResult)
    Private _otherwise As DialogResult = DialogResult.Cancel
    Private _steps As Queue(Of Action(Of Form))
    Private ReadOnly _worked As New List(Of Form)
    Private ReadOnly _timer As New Timer()
    Private _failure As Exception

    Public Sub New(ByVal ParamArray answers As DialogResult())
        _answers = New Queue(Of DialogResult)(answers)
        _timer.Interval = 50
        AddHandler _timer.Tick, AddressOf OnTick
        _timer.Start()
    End Sub

    ''' <summary>
    ''' Gives every message box this answer.
    ''' </summary>
    Public Shared Function Always(ByVal answer As DialogResult) As MessageBoxAnswers
        Dim boxes As New MessageBoxAnswers()
        boxes._otherwise = answer
        Return boxes
    End Function

    ''' <summary>
    ''' Gives every message box this answer and each popup the next of these steps.
    ''' </summary>
    Public Shared Function WithPopups(ByVal answer As DialogResult, ByVal ParamArray steps As Action(Of Form)()) As MessageBoxAnswers
        Dim modals As MessageBoxAnswers = Always(answer)
        modals._steps = New Queue(Of Action(Of Form))(steps)
        Return modals
    End Function

    Private Sub OnTick(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each window As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If window.GetType().FullName.Contains("MessageBox") Then
                ' Mono's message box keeps its text in this field.
                Dim textField As FieldInfo = window.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Texts.Add(If(textField Is Nothing, window.Text, CStr(textField.GetValue(window))))
                window.DialogResult = If(_answers.Count > 0, _answers.Dequeue(), _otherwise)
                Continue For
            End If
            If _steps Is Nothing Then Continue For
            Dim popup As Form = window.Controls.OfType(Of BaseClass_Simple_Popup)().FirstOrDefault()
            If popup Is Nothing OrElse _worked.Contains(popup) Then Continue For
            _worked.Add(popup)
            _timer.Stop()
            Try
                If _steps.Count = 0 Then Throw New InvalidOperationException("A popup more than the steps given was shown.")
                _steps.Dequeue()(popup)
            Catch ex As Exception
                If _failure Is Nothing Then _failure = ex
                If Not popup.IsDisposed Then window.Close()
            Finally
                _timer.Start()
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Rethrows the first failure of a step, and fails when a step was left unused.
    ''' </summary>
    Public Sub Check()
        If _failure IsNot Nothing Then Throw New Exception("A popup step failed: " & _failure.Message, _failure)
        Assert.Empty(_steps)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
        _timer.Dispose()
    End Sub

End Class
