Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.WinForms

Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.VMViewModule

''' <summary>
''' Controller for the vendor oversight module's work item. It opens the collections, risk,
''' feedback and routine monitoring screens from navigation node clicks, and the food waiver popup.
''' </summary>
Public Class ModuleController
    Inherits WorkItemController

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The module has no translators of its own; the data module registers the oversight ones.
    ''' </summary>
    Public Overrides Sub Run()
    End Sub

    ''' <summary>
    ''' The OnShowCollections event handler gets called when Collections is selected.
    ''' </summary>
    <EventSubscription("nodeCollections", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowCollections(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As Collections = Nothing
        view = ShowViewInWorkspace(Of Collections)("MainWorkspace")
        view.ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName

        WorkItem.SmartParts.Remove(view)
    End Sub

    ''' <summary>
    ''' The OnShowRisk event handler gets called when Risk is selected.
    ''' </summary>
    <EventSubscription("nodeRisk", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowRisk(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As Risk = Nothing
        view = ShowViewInWorkspace(Of Risk)("MainWorkspace")
        view.ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName

        WorkItem.SmartParts.Remove(view)
    End Sub

    ''' <summary>
    ''' The OnShowFeedback event handler gets called when Feedback is selected (also by a jump
    ''' from the alerts).
    ''' </summary>
    <EventSubscription("nodeFeedback", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowFeedback(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As Feedback = Nothing
        view = ShowViewInWorkspace(Of Feedback)("MainWorkspace")
        view.ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName

        WorkItem.SmartParts.Remove(view)
    End Sub

    ''' <summary>
    ''' The OnShowRoutineMonitoring event handler gets called when Routine Monitoring is selected
    ''' (also by a jump from the alerts).
    ''' </summary>
    <EventSubscription("nodeRoutineMonitoring", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowRoutineMonitoring(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As RoutineMonitoring = Nothing
        view = ShowViewInWorkspace(Of RoutineMonitoring)("MainWorkspace")
        view.ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName

        WorkItem.SmartParts.Remove(view)
    End Sub

    ''' <summary>
    ''' The routine monitoring screen's Food Waiver link: the current vendor's food waivers in a
    ''' popup. Show returns when the popup has closed.
    ''' </summary>
    <EventSubscription("FoodWaiver", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowFoodWaiver(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As FoodWaiverPopup = WorkItem.SmartParts.AddNew(Of FoodWaiverPopup)()

        Dim info As WindowSmartPartInfo = New DialogSmartPartInfo
        info.Title = "Food Waiver"
        WorkItem.Workspaces("ModalWindows").Show(view, info)

        WorkItem.SmartParts.Remove(view)
    End Sub

End Class
