' Plugs the price survey module into the composite UI host: ModuleInitializer receives the root
' WorkItem by injection, and its Load adds a ControlledWorkItem whose ModuleController runs at
' once. Run registers the module's entity translators with the shared translator service. Most of
' them get the current StfpID and user-name map from the login service, while the dataset
' translators get the session ID instead. Four event subscriptions respond to navigation-node
' clicks by showing a view in MainWorkspace and naming it after the clicked unit.
Imports System.Collections.Generic
Imports System.Text
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Services

''' <summary>
''' Registers the price survey entity translators and shows the price survey views.
''' </summary>
Public Class ModuleController
    Inherits WorkItemController


#Region " Responsibility:  Run "
    ''' <summary>
    ''' Runs this controller module.
    ''' </summary>
    ''' <remarks>
    ''' Registers the common Entity Translators.
    ''' </remarks>
    Public Overrides Sub Run()

        ' Register view entity translators
        RegisterEntityTranslators()

    End Sub

#End Region ' Runs this controller module.


#Region " EventSubscription Handler Methods "

    ''' <summary>
    ''' Handled on the UI thread for the nodeRecordSurvey topic; the event args must convert to
    ''' NodeClickEventArgs, whose UnitName becomes the view's name, and the view is then removed
    ''' from the work item's SmartParts collection.
    ''' </summary>
    <EventSubscription("nodeRecordSurvey", Thread:=ThreadOption.UserInterface)> _
  Public Sub OnShowRecordSurvey(ByVal sender As Object, ByVal e As EventArgs)

        Dim view As RecordSurvey = ShowViewInWorkspace(Of RecordSurvey)("MainWorkspace")
        view.ViewName = TALMEBEX.VMViewModule.NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName
        WorkItem.SmartParts.Remove(view)

    End Sub
    ''' <summary>
    ''' Same pattern for the nodeSetupSurvey topic, showing SurveySetup.
    ''' </summary>
    <EventSubscription("nodeSetupSurvey", Thread:=ThreadOption.UserInterface)> _
       Public Sub OnShowSetupSurvey(ByVal sender As Object, ByVal e As EventArgs)

        Dim view As SurveySetup = ShowViewInWorkspace(Of SurveySetup)("MainWorkspace")
        view.ViewName = TALMEBEX.VMViewModule.NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName
        WorkItem.SmartParts.Remove(view)

    End Sub

    ''' <summary>
    ''' Same pattern for the nodeSurveyList topic, showing Survey_List.
    ''' </summary>
    <EventSubscription("nodeSurveyList", Thread:=ThreadOption.UserInterface)> _
Public Sub OnShowSurveyList(ByVal sender As Object, ByVal e As EventArgs)

        Dim view As Survey_List = ShowViewInWorkspace(Of Survey_List)("MainWorkspace")
        view.ViewName = TALMEBEX.VMViewModule.NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName
        WorkItem.SmartParts.Remove(view)

    End Sub

    ''' <summary>
    ''' Same pattern for the nodeSurveyResults topic, showing ApplyResults.
    ''' </summary>
    <EventSubscription("nodeSurveyResults", Thread:=ThreadOption.UserInterface)> _
 Public Sub OnShowSurveyResults(ByVal sender As Object, ByVal e As EventArgs)

        Dim view As ApplyResults = ShowViewInWorkspace(Of ApplyResults)("MainWorkspace")
        view.ViewName = TALMEBEX.VMViewModule.NodeClickEventArgs.Convert(e).NodeClickInfo.UnitName
        WorkItem.SmartParts.Remove(view)

    End Sub

#End Region

#Region " Entity Translators "

    ''' <summary>
    ''' Registers common entity translators.
    ''' </summary>
    Private Sub RegisterEntityTranslators()

        ' Get login service
        Dim loginService As LoginController.Interface.Services.ILoginService = Me.WorkItem.Services.[Get](Of LoginController.Interface.Services.ILoginService)(True)

        ' Get current application user
        Dim id As System.Guid = loginService.GetStfpID()
        ' The dataset translators receive this session ID rather than the StfpID.
        Dim idApp As System.Guid = loginService.GetSessionID()


        ' Get entity translator service
        Dim translatorService As Infrastructure.Interface.Services.IEntityTranslatorService = WorkItem.Services.[Get](Of TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService)(True)

        ' The name map is fetched once, and this same dictionary object is passed to every
        ' translator below, so their GetUserName calls only load their own map if this one is
        ' Nothing.
        Dim userList As Dictionary(Of Guid, String) = loginService.GetUserNames

        ' The StfpID and the name map are captured here when Run executes and are kept by each
        ' translator afterwards; a non-empty id means SurveyResultTranslator and
        ' SurveyVendorTranslator never create their own LoginService when stamping.
        translatorService.RegisterEntityTranslator(New EntityTranslators.ContainerPeerGroupTranslator(id, userList))
        translatorService.RegisterEntityTranslator(New EntityTranslators.ContainerPeerGroupReadOnlyTranslator(id, userList))
        translatorService.RegisterEntityTranslator(New EntityTranslators.DetailProductPGReadOnlyTranslator(id, userList))
        translatorService.RegisterEntityTranslator(New EntityTranslators.DetailProductsTranslator(id, userList))
        translatorService.RegisterEntityTranslator(New EntityTranslators.PeerGroupVendorTranslator(id, userList))
        translatorService.RegisterEntityTranslator(New EntityTranslators.PriceSurveyDatasetTranslator(idApp))
        translatorService.RegisterEntityTranslator(New EntityTranslators.PriceSurveyTranslator(id, userList))
        translatorService.RegisterEntityTranslator(New EntityTranslators.SurveyListDetailTranslator(id, userList))
        translatorService.RegisterEntityTranslator(New EntityTranslators.SurveyListTranslator(id, userList))
        translatorService.RegisterEntityTranslator(New EntityTranslators.SurveyProductTranslator(id, userList))
        translatorService.RegisterEntityTranslator(New EntityTranslators.SurveyResultsDetailTranslator(id, userList))
        translatorService.RegisterEntityTranslator(New EntityTranslators.SurveyResultTranslator(id, userList))
        translatorService.RegisterEntityTranslator(New EntityTranslators.SurveyVendorTranslator(id, userList))
        ' The vendor translators from DataModule follow the same split: the dataset translator
        ' takes the session ID, and the others take the StfpID and the name map.
        translatorService.RegisterEntityTranslator(New DataModule.EntityTranslators.VendorReadOnlyDatasetTranslator(idApp))
        translatorService.RegisterEntityTranslator(New DataModule.EntityTranslators.VendorReadOnlyTranslator(id, userList))
        translatorService.RegisterEntityTranslator(New DataModule.EntityTranslators.VendorOperationsReadOnlyTranslator(id, userList))
        translatorService.RegisterEntityTranslator(New DataModule.EntityTranslators.VendorStatusReadOnlyTranslator(id, userList))
    End Sub

#End Region 'Entity Translators
End Class

''' <summary>
''' Module entry point, built through the injection constructor, which receives the root WorkItem as
''' a service dependency.
''' </summary>
Public Class ModuleInitializer
    Inherits ModuleInit

#Region " Constructor "

    Private _rootWorkItem As WorkItem

    <InjectionConstructor()> _
    Public Sub New(<ServiceDependency()> ByVal rootWorkItem As WorkItem)
        ' Kept so that Load can add the module's controlled work item under the root and start its
        ' controller.
        _rootWorkItem = rootWorkItem
    End Sub

#End Region ' Constructor

#Region " Responsibility:  Load "

    ''' <summary>
    ''' Creates and starts the common controller.
    ''' </summary>
    Public Overrides Sub Load()

        ' Call base class method
        MyBase.Load()

        ' Create and start common controller
        _rootWorkItem.WorkItems.AddNew(Of TALMEBEX.Infrastructure.Interface.ControlledWorkItem(Of ModuleController))().Controller.Run()

    End Sub

#End Region ' Creates and starts the common controller.

End Class
