Imports Microsoft.Practices.CompositeUI

Namespace [Interface]

    ''' <summary>
    ''' A work item that owns a controller. The controller is built inside the work item as soon as
    ''' the work item is wired into its parent, so it is ready when WorkItems.AddNew returns.
    ''' </summary>
    Public Class ControlledWorkItem(Of TController)
        Inherits WorkItem

        Private _controller As TController

        ''' <summary>
        ''' The controller of this work item.
        ''' </summary>
        Public ReadOnly Property Controller() As TController
            Get
                Return _controller
            End Get
        End Property

        Protected Overrides Sub OnBuiltUp(ByVal id As String)
            MyBase.OnBuiltUp(id)
            _controller = Me.Items.AddNew(Of TController)()
        End Sub

    End Class

End Namespace
