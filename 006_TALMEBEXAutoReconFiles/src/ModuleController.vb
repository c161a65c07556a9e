Imports Microsoft.Practices.CompositeUI.EventBroker

Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule

''' <summary>
''' Controller for the auto-recon module's work item. It opens the auto-recon files screen (for
''' offline EBT) or the daily activity screen (for online EBT) on the RSR vendor the search loaded,
''' and the E2 details and file adjustment popups.
''' </summary>
Public Class ModuleController
    Inherits WorkItemController

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The module has no translators of its own; the data module registers the RSR ones.
    ''' </summary>
    Public Overrides Sub Run()
    End Sub

    <EventSubscription("NodeAutoReconFiles", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowAutoReconFiles(ByVal sender As Object, ByVal e As EventArgs)
        ShowAutoReconFiles(e)
    End Sub

    <EventSubscription("nodeDailyActivity", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowDailyActivity(ByVal sender As Object, ByVal e As EventArgs)
        ShowAutoReconFiles(e)
    End Sub

    ''' <summary>
    ''' One screen serves both nodes; it lays itself out for daily activity when EBT is online.
    ''' </summary>
    Private Sub ShowAutoReconFiles(ByVal e As EventArgs)
        Dim view As AutoReconFiles = ShowViewInWorkspace(Of AutoReconFiles)("MainWorkspace")
        view.ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName

        WorkItem.SmartParts.Remove(view)
    End Sub

    ''' <summary>
    ''' The E2 lines of a D4 record (Data), with the vendor adjustment work area. Data2 True opens
    ''' it read-only (from an investigation or routine monitoring buy): no line can be ticked, so no
    ''' adjustment can be made. Show returns when the popup has closed.
    ''' </summary>
    <EventSubscription("ARFE2PopupRO", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowARFE2Popup(ByVal sender As Object, ByVal e As EventArgs(Of cARFD4, Boolean))
        Dim view As ARFE2Popup = WorkItem.SmartParts.AddNew(Of ARFE2Popup)()
        view.CurrentD4 = e.Data
        view.grdE2Records.ReadOnly = e.Data2

        Dim info As New DialogSmartPartInfo
        info.Title = "E2 Details"
        WorkItem.Workspaces("ModalWindows").Show(view, info)

        WorkItem.SmartParts.Remove(view)
    End Sub

    ''' <summary>
    ''' The vendor adjustment of an auto-recon file (Data). Show returns when the popup has closed.
    ''' </summary>
    <EventSubscription("ARFVendorAdjPopup", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowVendorARFAdjPopup(ByVal sender As Object, ByVal e As EventArgs(Of cARF))
        Dim view As VendorARFAdjPopup = WorkItem.SmartParts.AddNew(Of VendorARFAdjPopup)()
        view.CurrentArf = e.Data

        Dim info As New DialogSmartPartInfo
        info.Title = "Vendor Adjustment"
        WorkItem.Workspaces("ModalWindows").Show(view, info)

        WorkItem.SmartParts.Remove(view)
    End Sub

End Class
