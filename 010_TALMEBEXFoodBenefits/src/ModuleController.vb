Imports Microsoft.Practices.CompositeUI.EventBroker

Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.VMViewModule

''' <summary>
''' Controller for the food benefits module's work item. It opens the FI lookup and the reissue
''' of an FI to a vendor from their navigation nodes.
''' </summary>
Public Class ModuleController
    Inherits WorkItemController

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The OnShowFIDetail event handler gets called when FIDetail is selected.
    ''' </summary>
    ''' <remarks></remarks>
    <EventSubscription("nodeFIDetail", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowFIDetail(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As FIDetail = Nothing
        view = ShowViewInWorkspace(Of FIDetail)("MainWorkspace")
        DirectCast(view, BaseClass_Form).ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName

        WorkItem.SmartParts.Remove(view)
    End Sub

    ''' <summary>
    ''' The OnShowReissueFI event handler gets called when ReissueFI is selected.
    ''' </summary>
    ''' <remarks></remarks>
    <EventSubscription("nodeReissueFI", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowReissueFI(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As ReissueFItoVendor = Nothing
        view = ShowViewInWorkspace(Of ReissueFItoVendor)("MainWorkspace")
        DirectCast(view, BaseClass_Form).ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName

        WorkItem.SmartParts.Remove(view)
    End Sub

End Class
