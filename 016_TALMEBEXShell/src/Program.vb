Imports System.Reflection
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.Services
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.Services
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.VendorManagementProxyService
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
''' The program's start: builds the root work item, registers the services, loads the modules in
''' order (the data module first) and shows the shell form.
''' </summary>
Public Module Program

    <STAThread()> _
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
        AddHandler Application.ThreadException, AddressOf OnThreadException
        Application.Run(Start(New WorkItem()))
    End Sub

    ''' <summary>
    ''' An error a screen did not handle is shown, and the program goes on, as the framework's own
    ''' exception dialog would let it (Mono ends the program instead).
    ''' </summary>
    Private Sub OnThreadException(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        MessageBox.Show(e.Exception.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Everything the program does before its window opens, on the given root work item.
    ''' </summary>
    Public Function Start(ByVal rootWorkItem As WorkItem) As ShellForm
        RegisterServices(rootWorkItem)

        Dim shell As New ShellForm()
        rootWorkItem.Workspaces.Add(shell.MainWorkspace, "MainWorkspace")
        rootWorkItem.Workspaces.Add(New WindowWorkspace(), "ModalWindows")
        rootWorkItem.Items.Add(shell)

        Dim loader As New ModuleLoaderService()
        loader.Load(rootWorkItem, Modules())
        Return shell
    End Function

    ''' <summary>
    ''' The modules, in the order they load.
    ''' </summary>
    Public Function Modules() As Assembly()
        Return New Assembly() { _
            GetType(TALMEBEX.VendorManagement.DataModule.ModuleInitializer).Assembly, _
            GetType(TALMEBEX.VendorManagement.Search.ModuleInitializer).Assembly, _
            GetType(TALMEBEX.Demographics.ModuleInitializer).Assembly, _
            GetType(TALMEBEX.VendorManagement.Owners.ModuleInitializer).Assembly, _
            GetType(TALMEBEX.VendorOperations.ModuleInitializer).Assembly, _
            GetType(TALMEBEX.VendorManagement.Investigations.ModuleInitializer).Assembly, _
            GetType(TALMEBEX.VendorManagement.Oversight.ModuleInitializer).Assembly, _
            GetType(TALMEBEX.AutoReconFiles.ModuleInitializer).Assembly, _
            GetType(TALMEBEX.VendorManagement.PriceSurveys.ModuleInitializer).Assembly, _
            GetType(TALMEBEX.FoodBenefits.ModuleInitializer).Assembly _
        }
    End Function

    ''' <summary>
    ''' Registers the services the modules take from the root work item: the translator service,
    ''' sign-in, the vendor-management server and the controllers, which read the data files in
    ''' the Data folder beside the program.
    ''' </summary>
    Public Sub RegisterServices(ByVal rootWorkItem As WorkItem)
        Dim services As ServiceCollection = rootWorkItem.Services
        Dim login As New LoginService()
        Dim server As New VendorManagementServer()
        Dim foodRules As New FoodRuleService()
        Dim vendors As New VendorService(server)

        services.Add(Of IEntityTranslatorService)(New EntityTranslatorService())
        services.Add(Of ILoginService)(login)
        services.Add(Of IVendorManagementProxyService)(server)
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

End Module
