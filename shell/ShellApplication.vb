Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.Services
Imports TALMEBEX.Services.Finance.FinanceProxyService
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.SecurityController.Interface.Services
Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.Stubs

''' <summary>
''' Starts the program: the root work item, its services, the main window and the Caseload module.
''' </summary>
Public Module ShellApplication

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread.
    ''' </summary>
    <STAThread()> _
    Public Sub Main()
        ' This must run before any control is created, which is why it comes before CreateShell
        ' builds the form.
        Application.EnableVisualStyles()
        ' The message loop runs until ShellForm closes, and its OnFormClosing can cancel that.
        Application.Run(CreateShell(New WorkItem()))
    End Sub

    ''' <summary>
    ''' Registers the services in the root work item, builds the main window through it and loads
    ''' the module.
    ''' </summary>
    Public Function CreateShell(ByVal rootWorkItem As WorkItem) As ShellForm
        ' Services are added before the form and the module, so objects built through Items.AddNew
        ' below can find them in the root work item.
        rootWorkItem.Services.Add(Of IEntityTranslatorService)(New EntityTranslatorService())
        rootWorkItem.Services.Add(Of IFinanceProxyService)(New FinanceService())
        rootWorkItem.Services.Add(Of ILoginService)(New LoginService())
        rootWorkItem.Services.Add(Of ILocalAgencyService)(New LocalAgencyService())
        rootWorkItem.Services.Add(Of IErrorMessageService)(New ErrorMessageService())
        rootWorkItem.Services.Add(Of ISecurityService)(New SecurityService())
        rootWorkItem.Services.Add(Of ICodeService)(New CodeService())
        rootWorkItem.Services.Add(Of ISystemParameterService)(New SystemParameterService())

        ' AddNew builds the form through the work item, which connects its EventPublication and
        ' EventSubscription members to the event broker.
        Dim shell As ShellForm = rootWorkItem.Items.AddNew(Of ShellForm)()
        ' The workspace is registered under the name "MainWorkspace", so modules can look it up by
        ' that name.
        rootWorkItem.Workspaces.Add(shell.MainWorkspace, "MainWorkspace")
        ' Modules add their tool strip items through the MainToolbar site.
        rootWorkItem.UIExtensionSites.RegisterSite(UIExtensionSiteNames.MainToolbar, shell.MainToolStrip)

        ' The module loads last, once the workspace and the toolbar site exist, so its views and
        ' tool items have somewhere to go.
        rootWorkItem.Items.AddNew(Of TALMEBEX.Finance.CaseLoad.ModuleInitializer)().Load()
        Return shell
    End Function

End Module
