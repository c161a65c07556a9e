' Hooks the vendor management data module into the application. The constructor receives the root
' work item by injection and registers the module's services on it. Load then adds a child work
' item driven by ModuleController under that root and starts it. Services are registered at
' construction, so they are already in place when Load runs.
Imports TALMEBEX.VendorManagement.DataModule.EntityTranslators
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.Collections
Imports Microsoft.Practices.ObjectBuilder
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.Services
Imports TALMEBEX.Services.WIC
Imports TALMEBEX.Services.Base
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.Services
Imports TALMEBEX.VendorManagement.DataModule.Services
Namespace Global.TALMEBEX.VendorManagement.DataModule
Public Class ModuleInitializer : Inherits ModuleInit

    Private _rootWorkItem As WorkItem


    <InjectionConstructor()> _
    Public Sub New( _
        <ServiceDependency()> ByVal rootWorkItem As WorkItem)

        MyBase.New()
        ' Kept so that Load, which takes no arguments, can reach the same root work item.
        Me._rootWorkItem = rootWorkItem

        'Add services to root work item
        rootWorkItem.Services.AddNew(Of VendorManagementDataModuleServices, IVendorManagementDataModuleServices)()

    End Sub

    Public Overrides Sub Load()

        MyBase.Load()

        ' The child work item is created under the root before its controller's Run is called;
        ' ModuleController.Run is empty, so nothing else happens here.
        Me._rootWorkItem.WorkItems.AddNew(Of ControlledWorkItem(Of ModuleController)).Controller.Run()

    End Sub

End Class
End Namespace
