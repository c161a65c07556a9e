Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.ObjectBuilder

Imports TALMEBEX.Infrastructure.Interface

''' <summary>
''' The ModuleInitializer is the entry point for this module.
''' </summary>
''' <remarks></remarks>
Public Class ModuleInitializer
    Inherits ModuleInit

    Dim _rootWorkItem As WorkItem

    ''' <summary>
    ''' ObjectBuilder builds the module through this constructor and injects the root work item
    ''' as a service dependency.
    ''' </summary>
    <InjectionConstructor()> _
    Public Sub New( _
        <Microsoft.Practices.CompositeUI.ServiceDependency()> ByVal rootWorkItem As WorkItem _
    )
        _rootWorkItem = rootWorkItem
    End Sub

    ''' <summary>
    ''' The Load override gets called to initialize this module.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Load()
        MyBase.Load()

        ' Create a new Workitem and run the ModuleController in that workItem
        Dim workItem As ControlledWorkItem(Of ModuleController) = _rootWorkItem.WorkItems.AddNew(Of ControlledWorkItem(Of ModuleController))()
        workItem.Controller.Run()

    End Sub

End Class
