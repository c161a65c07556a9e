Imports Microsoft.Practices.CompositeUI

Namespace [Interface]

    ''' <summary>
    ''' Controller of a module's work item. It is built inside its ControlledWorkItem, so the work
    ''' item is injected and its event subscriptions are wired; Run is called once the module loads.
    ''' </summary>
    Public Class WorkItemController

        Private _workItem As WorkItem

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The work item this controller runs in.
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
        ''' Called by the module initializer right after the work item is created.
        ''' </summary>
        Public Overridable Sub Run()
        End Sub

        ''' <summary>
        ''' Builds a new view in this work item (so its presenter is created and injected) and shows
        ''' it in the named workspace, which is looked up here or in a parent work item.
        ''' </summary>
        Protected Function ShowViewInWorkspace(Of TView)(ByVal workspaceName As String) As TView
            Dim view As TView = Me.WorkItem.SmartParts.AddNew(Of TView)()
            Me.WorkItem.Workspaces(workspaceName).Show(view)
            Return view
        End Function

    End Class

End Namespace
