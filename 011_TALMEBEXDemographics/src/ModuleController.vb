Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker

Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.ZipCodeLookUpController.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule

''' <summary>
''' Controller for the demographics module's work item. It opens the vendor demographics screen
''' from its navigation node and serves the city, county and state choosers that the screens
''' raise when a ZIP code has several matches.
''' </summary>
Public Class ModuleController
    Inherits WorkItemController

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The OnShowVendorDemographics event handler gets called when VendorDemographics is selected.
    ''' </summary>
    ''' <remarks></remarks>
    <EventSubscription("nodeVendorDemographics", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowVendorDemographics(ByVal sender As Object, ByVal e As EventArgs)
        Dim view As Demographics = Nothing
        view = ShowViewInWorkspace(Of Demographics)("MainWorkspace")
        DirectCast(view, BaseClass_Form).ViewName = NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName

        WorkItem.SmartParts.Remove(view)
    End Sub

    <EventSubscription("PopupChooseCity", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnChooseCity(ByVal sender As Object, ByVal e As EventArgs)
        ShowChooser("Choose City", "CityName", New cCity())
    End Sub

    <EventSubscription("PopupChooseCounty", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnChooseCounty(ByVal sender As Object, ByVal e As EventArgs)
        ShowChooser("Choose County", "CountyName", New cCounty())
    End Sub

    <EventSubscription("PopupChooseState", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnChooseState(ByVal sender As Object, ByVal e As EventArgs)
        ShowChooser("Choose State", "StateName", New cState())
    End Sub

    ''' <summary>
    ''' Shows the candidates the publisher left in the root work item's "PopupInput" in a modal
    ''' chooser and, once it is closed, leaves the pick in "PopupOutput" for the publisher to read.
    ''' Closing without a pick leaves noPick, an empty item of the list's type, so the publisher
    ''' keeps its current value.
    ''' </summary>
    Private Sub ShowChooser(ByVal title As String, ByVal displayMember As String, ByVal noPick As Object)
        Dim root As WorkItem = WorkItem.RootWorkItem
        Dim view As PopupChooser = WorkItem.SmartParts.AddNew(Of PopupChooser)()
        view.SetChoices(CType(root.State("PopupInput"), IList), displayMember)

        Dim info As New DialogSmartPartInfo
        info.Title = title
        WorkItem.Workspaces("ModalWindows").Show(view, info)

        If view.Choice IsNot Nothing Then
            root.State("PopupOutput") = view.Choice
        Else
            root.State("PopupOutput") = noPick
        End If

        WorkItem.SmartParts.Remove(view)
        view.Dispose()
    End Sub

End Class
