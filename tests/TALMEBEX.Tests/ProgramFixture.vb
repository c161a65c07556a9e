Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.Services
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.VendorManagementProxyService
Imports TALMEBEX.VendorManagement.DataModule.Interface.Services
Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.CodeController.Services
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Services
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.SystemParameterController.Services
Imports TALMEBEX.CacheConfigController.Interface.Services
Imports TALMEBEX.CacheConfigController.Services
Imports TALMEBEX.ZipCodeLookUpController.Interface.Services
Imports TALMEBEX.ZipCodeLookUpController.Services
Imports TALMEBEX.FoodRuleController.Interface.Services
Imports TALMEBEX.FoodRuleController.Services
Imports TALMEBEX.PeerGroupController.Interface.Services
Imports TALMEBEX.PeerGroupController.Services
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.LAClinicCountiesController.Services
Imports TALMEBEX.SecurityController.Interface.Services
Imports TALMEBEX.SecurityController.Services
Imports TALMEBEX.UserController.Interface.Services
Imports TALMEBEX.UserController.Services
Imports TALMEBEX.ForwardFacingIDController.Interface.Services
Imports TALMEBEX.ForwardFacingIDController.Services
Imports TALMEBEX.UIOutputImageController.Interface.Services
Imports TALMEBEX.UIOutputImageController.Services
Imports TALMEBEX.VendorManagementController.Interface.Services
Imports TALMEBEX.VendorManagementController.Services
Imports TALMEBEX.PrintCheckController.Interface.Services
Imports TALMEBEX.PrintCheckController.Services

''' <summary>
''' The program as the shell joins it, without its window: a root work item holding the services
''' the shell registers (controllers on the Data files, sign-in, a fresh in-process server loaded
''' from its seed), with the data module (008) loaded through the module loader. Each instance has
''' its own server, so saves made in one test are not seen by another.
''' </summary>
Public Class ProgramFixture

    Public ReadOnly Property Root As WorkItem
    Public ReadOnly Property Server As VendorManagementServer

    Public Sub New()
        Root = New WorkItem()
        ' The seed beside the test assembly (test runs shadow-copy assemblies without it).
        Server = New VendorManagementServer(IO.Path.Combine(IO.Path.GetDirectoryName(New Uri(GetType(ProgramFixture).Assembly.CodeBase).LocalPath), "VendorManagementSeed.xml"))
        RegisterServices()
        LoadModules(GetType(TALMEBEX.VendorManagement.DataModule.ModuleInitializer).Assembly)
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
    ''' Loads further module assemblies into the root, after the data module.
    ''' </summary>
    Public Sub LoadModules(ByVal ParamArray assemblies As Reflection.Assembly())
        Dim loader As New ModuleLoaderService()
        loader.Load(Root, assemblies)
    End Sub

    ''' <summary>
    ''' The ID of the seed vendor with this vendor number (Guid.Empty when there is none).
    ''' </summary>
    Public Function VendorId(ByVal ffVendorId As Integer) As Guid
        Dim found = Server.GetAllVendorReadOnly().VendorReadOnlyList.FirstOrDefault(Function(v) v.FFVendorID = ffVendorId)
        Return If(found Is Nothing, Guid.Empty, found.ID)
    End Function

    Private Sub RegisterServices()
        Dim services As ServiceCollection = Root.Services
        Dim login As New LoginService()
        Dim foodRules As New FoodRuleService()
        Dim vendors As New VendorService(Server)

        services.Add(Of IEntityTranslatorService)(New TALMEBEX.Infrastructure.Library.Services.EntityTranslatorService())
        services.Add(Of ILoginService)(login)
        services.Add(Of IVendorManagementProxyService)(Server)
        services.Add(Of ICodeService)(New CodeService())
        services.Add(Of IErrorMessageService)(New ErrorMessageService())
        services.Add(Of ISystemParameterService)(New SystemParameterService())
        services.Add(Of IZipCodeService)(New ZipCodeService())
        services.Add(Of IFoodRuleService)(foodRules)
        services.Add(Of IPeerGroupService)(New PeerGroupService())
        services.Add(Of ILocalAgencyService)(New LocalAgencyService(login))
        services.Add(Of ISecurityService)(New SecurityService(login))
        services.Add(Of IUserService)(New UserService())
        services.Add(Of IForwardFacingIDService)(New ForwardFacingIDService())
        services.Add(Of IUIOutputImageService)(New UIOutputImageService())
        services.Add(Of IVendorService)(vendors)
        services.Add(Of ICacheConfigService)(New CacheConfigService(foodRules, vendors))
        services.Add(Of IPrintCheckService)(New PrintCheckService())
    End Sub

End Class
