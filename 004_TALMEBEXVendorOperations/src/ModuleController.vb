Imports Microsoft.Practices.CompositeUI.EventBroker

Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.VMViewModule

''' <summary>
''' Controller for the operations module's work item. It opens the vendor operations screen from
''' its navigation node click.
''' </summary>
Public Class ModuleController
    Inherits WorkItemController

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The Run override gets called when the ModuleController is 
    ''' running in a Workitem. The operations entities are translated by the data module, so
    ''' there is nothing to register here.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Run()
    End Sub

    ''' <summary>
    ''' The OnShowOperations event handler gets called when Operations is selected.
    ''' </summary>
    ''' <remarks></remarks>
    <EventSubscription("nodeOperations", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowOperations(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As Operations = Nothing
        view = ShowViewInWorkspace(Of Operations)("MainWorkspace")
        DirectCast(view, BaseClass_Form).ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName

        WorkItem.SmartParts.Remove(view)
    End Sub

End Class
