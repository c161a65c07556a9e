Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.Services
Imports TALMEBEX.VendorManagementProxyService
Imports TALMEBEX.VendorManagement.DataModule.Interface.Services

''' <summary>
''' The program as the shell starts it, without its window: a root work item with the services
''' the shell registers (a fresh in-process server loaded from its seed) and the modules the
''' shell loads, in its order. Each instance has its own server, so saves made in one test are
''' not seen by another.
''' </summary>
Public Class ProgramFixture

    Public ReadOnly Property Root As WorkItem
    Public ReadOnly Property Server As VendorManagementServer

    Public Sub New()
        Root = New WorkItem()
        TALMEBEX.Shell.Program.RegisterServices(Root)
        Server = DirectCast(Root.Services.Get(Of IVendorManagementProxyService)(True), VendorManagementServer)
        Dim loader As New ModuleLoaderService()
        loader.Load(Root, TALMEBEX.Shell.Program.Modules())
    End Sub

    ''' <summary>
    ''' The data module's service, as the screens take it from the root work item.
    ''' </summary>
    Public ReadOnly Property DataService As IVendorManagementDataModuleServices
        Get
            Return Root.Services.Get(Of IVendorManagementDataModuleServices)(True)
        End Get
    End Property

    ''' <summary>
    ''' The ID of the seed vendor with this vendor number (Guid.Empty when there is none).
    ''' </summary>
    Public Function VendorId(ByVal ffVendorId As Integer) As Guid
        Dim found = Server.GetAllVendorReadOnly().VendorReadOnlyList.FirstOrDefault(Function(v) v.FFVendorID = ffVendorId)
        Return If(found Is Nothing, Guid.Empty, found.ID)
    End Function

End Class
