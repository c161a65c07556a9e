Imports Microsoft.Practices.CompositeUI.SmartParts

Namespace Library.UI

    ''' <summary>
    ''' Workspace that shows each smart part in a modal dialog of its own (the shell registers one as
    ''' "ModalWindows"). Show returns when the dialog has closed. While CanClose is False the dialog
    ''' refuses to close, except when the smart part itself closes or Close is called for it.
    ''' </summary>
    Public Class WindowWorkspace
        Implements IWorkspace

        Private ReadOnly _dialogs As New Dictionary(Of Object, HostDialog)
        Private _canClose As Boolean = True

        ''' <summary>
        ''' Whether the user may close the dialog now. Each Show starts with True; a popup sets it from
        ''' its validation so that a popup with errors stays open.
        ''' </summary>
        Public Property CanClose() As Boolean
            Get
                Return _canClose
            End Get
            Set(ByVal value As Boolean)
                _canClose = value
            End Set
        End Property

        Public Sub Show(ByVal smartPart As Object) Implements IWorkspace.Show
            Me.Show(smartPart, Nothing)
        End Sub

        ''' <summary>
        ''' Hosts the smart part (a Form is turned into a child form) in a new dialog sized to it,
        ''' titled from the info, and shows the dialog modally.
        ''' </summary>
        Public Sub Show(ByVal smartPart As Object, ByVal smartPartInfo As ISmartPartInfo) Implements IWorkspace.Show
            Dim part As System.Windows.Forms.Control = DirectCast(smartPart, System.Windows.Forms.Control)
            _canClose = True
            Using dialog As New HostDialog(Me, part)
                If smartPartInfo IsNot Nothing AndAlso Not String.IsNullOrEmpty(smartPartInfo.Title) Then
                    dialog.Text = smartPartInfo.Title
                End If
                _dialogs(part) = dialog
                Try
                    dialog.ShowDialog()
                Finally
                    _dialogs.Remove(part)
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Closes the dialog that shows the smart part.
        ''' </summary>
        Public Sub Close(ByVal smartPart As Object) Implements IWorkspace.Close
            Dim dialog As HostDialog = Nothing
            If smartPart IsNot Nothing AndAlso _dialogs.TryGetValue(smartPart, dialog) Then
                dialog.CloseForPart()
            End If
        End Sub

        ''' <summary>
        ''' The dialog around one smart part.
        ''' </summary>
        Friend Class HostDialog
            Inherits Form

            Private ReadOnly _workspace As WindowWorkspace
            Private ReadOnly _part As System.Windows.Forms.Control
            Private _partClosed As Boolean
            Private _closingPart As Boolean

            Friend Sub New(ByVal workspace As WindowWorkspace, ByVal part As System.Windows.Forms.Control)
                _workspace = workspace
                _part = part
                Me.FormBorderStyle = FormBorderStyle.FixedDialog
                Me.MaximizeBox = False
                Me.MinimizeBox = False
                Me.ShowInTaskbar = False
                Me.StartPosition = FormStartPosition.CenterParent
                Dim partForm As Form = TryCast(part, Form)
                If partForm IsNot Nothing Then
                    partForm.TopLevel = False
                    partForm.FormBorderStyle = FormBorderStyle.None
                    AddHandler partForm.FormClosed, AddressOf OnPartClosed
                End If
                AddHandler part.Disposed, AddressOf OnPartClosed
                Me.ClientSize = part.Size
                part.Dock = DockStyle.Fill
                Me.Controls.Add(part)
            End Sub

            ''' <summary>
            ''' The smart part is made visible once the dialog exists, so it loads before it is shown.
            ''' </summary>
            Protected Overrides Sub OnLoad(ByVal e As EventArgs)
                MyBase.OnLoad(e)
                _part.Visible = True
            End Sub

            Friend ReadOnly Property Workspace() As WindowWorkspace
                Get
                    Return _workspace
                End Get
            End Property

            Friend Sub CloseForPart()
                _partClosed = True
                If Not _closingPart Then
                    Me.Close()
                End If
            End Sub

            Private Sub OnPartClosed(ByVal sender As Object, ByVal e As EventArgs)
                If Not _partClosed Then
                    CloseForPart()
                End If
            End Sub

            ''' <summary>
            ''' A close asked for by the user is refused while CanClose is False; otherwise the smart
            ''' part gets its own closing first, and the dialog stays when the part stays.
            ''' </summary>
            Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
                If Not _partClosed Then
                    If Not _workspace.CanClose Then
                        e.Cancel = True
                    Else
                        Dim partForm As Form = TryCast(_part, Form)
                        If partForm IsNot Nothing AndAlso Not partForm.IsDisposed Then
                            _closingPart = True
                            Try
                                partForm.Close()
                            Finally
                                _closingPart = False
                            End Try
                        Else
                            _partClosed = True
                        End If
                        e.Cancel = Not _partClosed
                    End If
                End If
                MyBase.OnFormClosing(e)
            End Sub

            Protected Overrides Sub Dispose(ByVal disposing As Boolean)
                If disposing Then
                    RemoveHandler _part.Disposed, AddressOf OnPartClosed
                End If
                MyBase.Dispose(disposing)
            End Sub

        End Class

    End Class

End Namespace
