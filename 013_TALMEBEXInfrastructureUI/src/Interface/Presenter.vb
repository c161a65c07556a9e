Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports TALMEBEX.Infrastructure.Library.UI

Namespace [Interface]

    ''' <summary>
    ''' Base of the presenters. A view gets its presenter through a CreateNew property and hands
    ''' itself back through View; the presenter is built in the view's work item, which is injected.
    ''' </summary>
    Public MustInherit Class Presenter(Of TView)
        Implements IDisposable

        Private _view As TView
        Private _workItem As WorkItem
        Private _viewClosed As Boolean
        Private _disposed As Boolean

        ''' <summary>
        ''' The work item the presenter was built in.
        ''' </summary>
        <ServiceDependency()> _
        Public Property WorkItem() As WorkItem
            Get
                Return _workItem
            End Get
            Set(ByVal value As WorkItem)
                _workItem = value
            End Set
        End Property

        ''' <summary>
        ''' The view. Setting it calls OnViewSet, which runs before the view's Load event.
        ''' </summary>
        Public Property View() As TView
            Get
                Return _view
            End Get
            Set(ByVal value As TView)
                _view = value
                OnViewSet()
            End Set
        End Property

        ''' <summary>
        ''' Called when the view has been set.
        ''' </summary>
        Protected Overridable Sub OnViewSet()
        End Sub

        ''' <summary>
        ''' Called by the view when it loads.
        ''' </summary>
        Public Overridable Sub OnViewReady()
        End Sub

        ''' <summary>
        ''' Called by CloseView before the view leaves its workspace.
        ''' </summary>
        Protected Overridable Sub PrepareToClose()
        End Sub

        ''' <summary>
        ''' Prepares the view for closing and takes it out of the workspace that shows it: the first
        ''' workspace among the controls holding the view, or the dialog of a WindowWorkspace. The
        ''' caller disposes the view afterwards. A second call does nothing.
        ''' </summary>
        Protected Overridable Sub CloseView()
            If _viewClosed Then
                Exit Sub
            End If
            _viewClosed = True
            PrepareToClose()

            Dim part As System.Windows.Forms.Control = TryCast(_view, System.Windows.Forms.Control)
            If part Is Nothing Then
                Exit Sub
            End If
            Dim host As System.Windows.Forms.Control = part.Parent
            Do While host IsNot Nothing
                If TypeOf host Is IWorkspace Then
                    DirectCast(host, IWorkspace).Close(part)
                    Exit Do
                End If
                If TypeOf host Is WindowWorkspace.HostDialog Then
                    DirectCast(host, WindowWorkspace.HostDialog).Workspace.Close(part)
                    Exit Do
                End If
                host = host.Parent
            Loop
        End Sub

        ''' <summary>
        ''' Shows the screen's system message. Presenters that have one override this.
        ''' </summary>
        Protected Overridable Sub ShowSystemMessage()
        End Sub

        ''' <summary>
        ''' Removes the screen's system message. Presenters that have one override this.
        ''' </summary>
        Protected Overridable Sub RemoveSystemMessage()
        End Sub

        ''' <summary>
        ''' Releases the presenter: it is taken out of its work item, which also stops its event
        ''' subscriptions and publications.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If _disposed Then
                Exit Sub
            End If
            _disposed = True
            If disposing AndAlso _workItem IsNot Nothing Then
                _workItem.Items.Remove(Me)
            End If
        End Sub

    End Class

End Namespace
