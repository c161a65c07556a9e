' Runs the Owners module inside its WorkItem. Run registers the entity translators the module
' needs, and three event-topic handlers open the owner contacts, owner information and owner
' vendors views when the matching navigation node is clicked. Registration reads the staff ID,
' session ID and user-name map once from the login service and passes them to the translators.
' Translating owner entities through those translators depends on Run having registered them.
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.CompositeUI.EventBroker

Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.Presenters
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.VMViewModule

Public Class ModuleController
    Inherits WorkItemController

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The Run override gets called when the ModuleController is 
    ''' running in a Workitem
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Run()
        RegisterEntityTranslators()
    End Sub

    ''' <summary>
    ''' The OnShowOwnerContacts event handler gets called when an OwnerContacts is selected.
    ''' </summary>
    ''' <remarks></remarks>
    <EventSubscription("nodeOwnerContacts", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowOwnerContacts(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As OwnerContacts = Nothing
        view = ShowViewInWorkspace(Of OwnerContacts)("MainWorkspace")
        ' DirectCast throws InvalidCastException if the view does not derive from
        ' BaseClass_Header_Form; OwnerContacts uses this header base, while the other two views
        ' are cast to BaseClass_Form.
        DirectCast(view, BaseClass_Header_Form).ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName

        ' The view stays in MainWorkspace but is dropped from the WorkItem's SmartParts collection
        ' once ViewName is set.
        WorkItem.SmartParts.Remove(view)
    End Sub

    ''' <summary>
    ''' The OnShowOwnerInformation event handler gets called when an OwnerInformation is selected.
    ''' </summary>
    ''' <remarks></remarks>
    <EventSubscription("nodeOwnerInformation", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowOwnerInformation(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As Owner = Nothing
        view = ShowViewInWorkspace(Of Owner)("MainWorkspace")
        DirectCast(view, BaseClass_Form).ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName

        WorkItem.SmartParts.Remove(view)
    End Sub

    ''' <summary>
    ''' The OnShowOwnerVendors event handler gets called when an OwnerLists is selected.
    ''' </summary>
    ''' <remarks></remarks>
    <EventSubscription("nodeOwnerLists", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowOwnerVendors(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As OwnerVendors = Nothing
        view = ShowViewInWorkspace(Of OwnerVendors)("MainWorkspace")
        DirectCast(view, BaseClass_Form).ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName

        WorkItem.SmartParts.Remove(view)
    End Sub

    Private Sub RegisterEntityTranslators()
        ' The True argument makes a missing service an error instead of returning Nothing, so both
        ' services must already be available in the WorkItem.
        Dim loginservice As ILoginService = Me.WorkItem.Services.Get(Of ILoginService)(True)
        Dim StfpID As Guid = loginservice.GetStfpID()
        Dim sessionid As Guid = loginservice.GetSessionID()
        Dim translatorService As IEntityTranslatorService = Me.WorkItem.Services.Get(Of IEntityTranslatorService)(True)
        ' These values are fetched once and captured by each translator, so a translator given a
        ' non-empty staff ID and a map does not query the login service for them itself.
        Dim users As Dictionary(Of Guid, String) = loginservice.GetUserNames()

        translatorService.RegisterEntityTranslator(New EntityTranslators.OwnerAddressTranslator(StfpID, users))
        translatorService.RegisterEntityTranslator(New EntityTranslators.OwnerChainListTranslator(StfpID, users))
        translatorService.RegisterEntityTranslator(New EntityTranslators.OwnerContactTranslator(StfpID, users))
        ' The dataset translator takes the session ID instead of the staff ID and user map.
        translatorService.RegisterEntityTranslator(New EntityTranslators.OwnerDatasetTranslator(sessionid))
        translatorService.RegisterEntityTranslator(New EntityTranslators.OwnerVendorListTranslator(StfpID, users))
        translatorService.RegisterEntityTranslator(New EntityTranslators.VendorAddressTranslator(StfpID, users))
        translatorService.RegisterEntityTranslator(New EntityTranslators.VendorOwnerTranslator(StfpID, users))

    End Sub

End Class
