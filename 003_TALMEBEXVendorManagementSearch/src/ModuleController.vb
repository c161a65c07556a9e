Imports Microsoft.Practices.CompositeUI.EventBroker

Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.VendorManagement.Search.Interface
Imports TALMEBEX.VMViewModule

''' <summary>
''' Controller for the search module's work item. It registers the search translators and the
''' Criteria service and opens the vendor search, vendor list and alerts screens from navigation
''' node clicks.
''' </summary>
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
        ' Registered in the root work item, so the search screens share one set of criteria.
        WorkItem.RootWorkItem.Services.AddNew(Of Criteria)()
    End Sub

    ''' <summary>
    ''' The OnShowVendorSearch event handler gets called when the vendor search is selected.
    ''' </summary>
    <EventSubscription("nodeVendorSearch", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowVendorSearch(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As Basic = ShowViewInWorkspace(Of Basic)("MainWorkspace")
        view.ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName
        WorkItem.SmartParts.Remove(view)
    End Sub

    ''' <summary>
    ''' The OnShowVendorList event handler gets called when the vendor list is selected.
    ''' </summary>
    <EventSubscription("nodeVendorList", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowVendorList(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As VendorList = ShowViewInWorkspace(Of VendorList)("MainWorkspace")
        view.ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName
        WorkItem.SmartParts.Remove(view)
    End Sub

    ''' <summary>
    ''' The OnShowAlerts event handler gets called when the alerts are selected.
    ''' </summary>
    <EventSubscription("nodeAlerts", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowAlerts(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As Alerts = ShowViewInWorkspace(Of Alerts)("MainWorkspace")
        view.ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName
        WorkItem.SmartParts.Remove(view)
    End Sub

    Private Sub RegisterEntityTranslators()
        Dim loginservice As ILoginService = Me.WorkItem.Services.Get(Of ILoginService)(True)
        Dim StfpID As Guid = loginservice.GetStfpID()
        Dim sessionid As Guid = loginservice.GetSessionID()
        Dim translatorService As IEntityTranslatorService = Me.WorkItem.Services.Get(Of IEntityTranslatorService)(True)
        Dim users As Dictionary(Of Guid, String) = loginservice.GetUserNames()

        translatorService.RegisterEntityTranslator(New EntityTranslators.SearchVendorDatasetTranslator(StfpID, users))
        translatorService.RegisterEntityTranslator(New EntityTranslators.VendorSearchDatasetTranslator(sessionid))
    End Sub

End Class
