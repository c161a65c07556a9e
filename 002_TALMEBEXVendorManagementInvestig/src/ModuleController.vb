Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.WinForms

Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule

''' <summary>
''' Controller for the investigations module's work item. It opens the investigation, compliance
''' buy and inventory audit screens from navigation node clicks, and the D4 search popup.
''' </summary>
Public Class ModuleController
    Inherits WorkItemController

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The module has no translators of its own; the data module registers the investigation ones.
    ''' </summary>
    Public Overrides Sub Run()
    End Sub

    <EventSubscription("nodeInvestigationDetails", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowInvestigation(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As Investigation = ShowViewInWorkspace(Of Investigation)("MainWorkspace")
        view.ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName

        WorkItem.SmartParts.Remove(view)
    End Sub

    <EventSubscription("nodeComplianceActivity", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowComplianceBuy(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As ComplianceBuy = ShowViewInWorkspace(Of ComplianceBuy)("MainWorkspace")
        view.ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName

        WorkItem.SmartParts.Remove(view)
    End Sub

    <EventSubscription("nodeInventoryAudit", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowInventoryAudit(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As InventoryAudit = ShowViewInWorkspace(Of InventoryAudit)("MainWorkspace")
        view.ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName

        WorkItem.SmartParts.Remove(view)
    End Sub

    ''' <summary>
    ''' A screen asks to pick one of the D4 records found for a card and date (Data = card number,
    ''' Data2 = date, Data3 = the D4 records). The popup publishes the pick on
    ''' "ARFD4SearchPopUpReturn"; Show returns when it has closed.
    ''' </summary>
    <EventSubscription("ARFD4SearchPopUp", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowARFD4SearchPopUp(ByVal sender As Object, ByVal e As EventArgs(Of String, DateTime, ClientList(Of cARFD4)))
        Dim view As ARFD4SearchPopUp = WorkItem.SmartParts.AddNew(Of ARFD4SearchPopUp)()
        view.SetSearch(e.Data, e.Data2, e.Data3)

        Dim info As WindowSmartPartInfo = New DialogSmartPartInfo
        info.Title = "D4 Search"
        WorkItem.Workspaces("ModalWindows").Show(view, info)

        WorkItem.SmartParts.Remove(view)
    End Sub

End Class
