' Drives the record-survey screen: it binds the view to a chosen price survey and builds each
' survey's included vendor list by joining survey vendors with vendors, peer-group vendors and
' local agencies. It filters those lists by chain and owner, and turns priced survey products into
' survey results. The current survey's list is built on the calling thread, and the other surveys'
' lists are built on thread-pool tasks kept in _tasks. Filter runs are chained through
' _filterTask, and each per-survey filter task is kept in _filterTasks. Saving drops the build
' tasks, and closing drops the build tasks and then waits for the filter chain before clearing it.
' The selected survey moves between units of work through the WorkItem state key "Survey ID",
' which is read and removed on bind and written on close or when results are requested.
Option Explicit On
Option Strict On


Imports TALMEBEX.VendorManagement.PriceSurveys.Interface
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports System.Collections
Imports System.Collections.Generic
Imports System.Threading
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementController.Interface
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports TALMEBEX.PeerGroupController.Interface
Imports TALMEBEX.PeerGroupController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface
Imports TALMEBEX.LAClinicCountiesController.Interface
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.Enums

Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.VendorManagement.PriceSurveys.Controllers

Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.ErrorMessageControllers.Interface
Imports Microsoft.Practices.CompositeUI.WinForms
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Library.UI

Public Class RecordSurveyPresenter
    Inherits SurveyBasePresenter(Of IRecordSurvey)


#Region "Private properties"

    ''' <summary>
    ''' Survey the main view is bound to: set from the state key "Survey ID" in BindViewWithContext
    ''' or from the view in SetViewContext, and written back to state by CloseView.
    ''' </summary>
    Private _mainViewedGuid As Guid
    ''' <summary>
    ''' Filled by the two-argument GetMyLocalAgencies; the included-vendor join keeps only vendors
    ''' whose LA_ID matches an agency in this list.
    ''' </summary>
    Private _localAgencies As ClientList(Of cLocalAgency)
    ''' <summary>
    ''' Build tasks keyed by survey ID. Nothing means no background build is tracked, which is what
    ''' makes MakeCurrent start one; save and close reset it to Nothing.
    ''' </summary>
    Private _tasks As Dictionary(Of Guid, Task)
    ''' <summary>
    ''' Latest filter task per survey ID; FilterAllSurveyVendors waits for a survey's earlier entry
    ''' before replacing it.
    ''' </summary>
    Private _filterTasks As New Dictionary(Of Guid, Task)
    ''' <summary>
    ''' Tail of the chain of FilterAllSurveyVendors runs; PrepareToClose spins on it.
    ''' </summary>
    Private _filterTask As Task

#End Region

#Region "Event"

    ''' <summary>
    ''' Published globally under the topic "StatusUpdate"; raised by RaiseStatusMessage with the
    ''' message text.
    ''' </summary>
    <EventPublication("StatusUpdate", PublicationScope.Global)> Public Event ShowStatus As EventHandler(Of EventArgs(Of String))

    <EventPublication("nodeSurveyResults", PublicationScope.Global)> Public Event SurveyResult As EventHandler(Of System.EventArgs)

#End Region

#Region "Overrides for Base Presenter view"

#Region "Bind View"

    ''' <summary>
    ''' Binds without a survey ID; BindViewWithContext is the path that passes one.
    ''' </summary>
    Protected Overrides Sub BindView()
        Me.View.BindAll()
    End Sub

    Protected Overrides Sub BindViewWithContext(ByVal makeReadOnly As Boolean)
        ' When no survey ID is in state, _mainViewedGuid keeps its previous value, which is
        ' Guid.Empty on the first bind. A non-GUID string makes New Guid throw
        ' FormatException. A survey handed over in state is taken once.
        Dim SurveyID As String = CStr(Me.WorkItem.State("Survey ID"))
        If Not String.IsNullOrEmpty(SurveyID) Then
            _mainViewedGuid = New Guid(SurveyID)
            Me.WorkItem.State.Remove("Survey ID")
        End If


        Me.View.BindAll(_mainViewedGuid)

        ' Only a true flag changes anything here; false leaves whatever read-only state the view
        ' already has.
        If (makeReadOnly) Then
            Me.View.MakeReadOnly(True)
        End If


    End Sub

#End Region

#Region "Save"

    ''' <summary>
    ''' Dropping the dictionary only releases the references; any build still running keeps running.
    ''' The next MakeCurrent sees Nothing and starts fresh builds.
    ''' </summary>
    Protected Overrides Sub PrepareToSave()
        If _tasks IsNot Nothing Then
            _tasks.Clear()
            _tasks = Nothing
        End If
        MyBase.PrepareToSave()
    End Sub

    ''' <summary>
    ''' Container peer groups are arranged after a successful base save, and only when the data has
    ''' none yet, so an existing arrangement is kept.
    ''' </summary>
    Protected Overrides Function Save() As Boolean
        Dim Result As Boolean = MyBase.Save()

        If Result Then
            If (Not Data Is Nothing AndAlso Data.CurrentContainerPeerGroupList.Count = 0) Then
                Me.ArrangeContainerPeerGroups()
            End If
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Task.IsCompleted is also true for faulted and canceled tasks. The caller checks that
    ''' _filterTask is not Nothing first.
    ''' </summary>
    Private Function isFIlterTaskCompleted() As Boolean
        Return (Me._filterTask.IsCompleted OrElse Me._filterTask.IsFaulted OrElse Me._filterTask.IsCanceled)
    End Function

#End Region

#Region "Close"

    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()

        If _tasks IsNot Nothing Then
            _tasks.Clear()
            _tasks = Nothing
        End If

        If Me._filterTask IsNot Nothing Then
            ' Each later run is chained with ContinueWith without options, so it starts after the
            ' one before it whatever that one's outcome. When the tail has ended, every earlier
            ' run in the chain has ended too.
            Call SpinWait.SpinUntil(Function() isFIlterTaskCompleted())

            If Me._filterTasks IsNot Nothing Then
                Me._filterTasks.Clear()
                Me._filterTasks = Nothing
            End If

            Me._filterTask = Nothing
        End If

        'Notify the view 
        Me.View.PrepareToClose()
    End Sub

#End Region

#End Region

#Region "Internal"

    ''' <summary>
    ''' The service takes withBlank before activeOnly. The result is sorted by Name ascending in
    ''' place before it is returned.
    ''' </summary>
    Friend Function GetChains(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cVendorChainReadOnly)
        Dim Result As ClientList(Of cVendorChainReadOnly) = Me.VendorService.GetChains(withBlank, activeOnly)
        Result.SortList("Name", System.ComponentModel.ListSortDirection.Ascending)
        Return Result
    End Function

    Friend Sub RaiseStatusMessage(ByVal message As String)
        RaiseEvent ShowStatus(Me, New EventArgs(Of String)(message))
        ' DoEvents lets the status text repaint before the caller's work on the UI thread goes on.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Passes the survey through the same state key that BindViewWithContext reads and removes,
    ''' then fires the simulated click on "nodeSurveyResults".
    ''' </summary>
    Friend Sub RaiseSurveyResultEvent(ByVal Id As Guid)
        Me.WorkItem.State("Survey ID") = Id.ToString
        Me.OnSimulateNodeClick("nodeSurveyResults")
    End Sub

    ''' <summary>
    ''' Select Case True takes the first true case, so the view level wins. With viewLevel Self and
    ''' updateLevel State, the result is the user's own agencies. The update level is consulted only
    ''' when the view level is neither Self nor State. The result is also stored in _localAgencies
    ''' for the vendor join.
    ''' </summary>
    Public Function GetMyLocalAgencies(ByVal viewLevel As Level, ByVal updateLevel As Level) As ClientList(Of cLocalAgency)
        Select Case True
            Case viewLevel = Level.Self
                _localAgencies = Me.LocalAgencyService.GetMyLocalAgencies(False)
            Case viewLevel = Level.State
                _localAgencies = Me.LocalAgencyService.GetLocalAgencies(False)
            Case Else
                Select Case True
                    Case updateLevel = Level.Self
                        ' Level Self narrows the agency list to the single entry whose ID equals
                        ' the logged-in user's LAID.
                        Dim Id As Guid = Me.WorkItem.Services.Get(Of ILoginService)(True).GetUserApplicationSetting.LAID
                        Dim localAgencies As Infrastructure.Interface.BusinessEntities.ClientList(Of cLocalAgency) = (Me.LocalAgencyService.GetMyLocalAgencies())
                        Dim params As New Hashtable
                        params.Add("ID", Id)
                        _localAgencies = localAgencies.FindIntheList(params)
                    Case updateLevel = Level.State
                        _localAgencies = Me.LocalAgencyService.GetMyLocalAgencies(False)
                    Case Else
                        _localAgencies = New ClientList(Of cLocalAgency)
                End Select
        End Select
        Return _localAgencies

    End Function

    ''' <summary>
    ''' Returns "" for peer group 0, the name for the statewide group, and otherwise the number as
    ''' text. For example, with statewide number 5, peer group 5 gives swpgName and peer group 3
    ''' gives "3". A missing statewide number falls back to StatewidePeerGroupNumber.
    ''' </summary>
    Private Function InitializePG(ByVal pgNumber As Byte, ByVal swpgnumber As Nullable(Of Integer), ByVal swpgName As String) As String
        Dim peerGroup As String = String.Empty

        If swpgnumber Is Nothing Then
            swpgnumber = CInt(Me.StatewidePeerGroupNumber())
        End If

        If pgNumber > 0 Then
            peerGroup = pgNumber.ToString

            If pgNumber = swpgnumber Then
                peerGroup = swpgName
            End If
        End If

        Return peerGroup
    End Function

    ''' <summary>
    ''' Inner join: a survey vendor is kept only when its vendor is in _vendors, has a peer-group
    ''' vendor row with the same ID, and belongs to an agency in _localAgencies. A duplicate in any
    ''' of those lists yields a duplicate row.
    ''' </summary>
    Private Sub InitializeIncludedSurveyVendorList(ByVal priceSurvey As cPriceSurvey, ByVal vendorPGs As ClientList(Of cPeerGroupVendor))

        ' IncludeInPrint comes from the first operations record and is false when there is none or
        ' its flag is null. LaID is padded to two digits, so agency 7 becomes "07".
        Dim listIncludedSurveyVendors As IEnumerable(Of cSurveyVendor) = From surveyVendor In priceSurvey.cSurveyVendorList
                                                                         From vendor In _vendors
                                                                         Where vendor.ID.Equals(surveyVendor.Vend_ID)
                                                                         From vendorPG In vendorPGs
                                                                         Where vendorPG.ID.Equals(vendor.ID)
                                                                         From agency In _localAgencies
                                                                         Where agency.ID.Equals(vendor.LA_ID)
                                                                         Select New cSurveyVendor(surveyVendor, vendor, vendorPG) With {.PG = Me.InitializePG(vendorPG.PeerGroupNumber, Me.StatewidePeerGroupNumber, StatewidePeerGroupName), .Include = True, .IncludeInPrint = If(vendor.cVendorOperationsReadOnlyList.Count > 0 AndAlso vendor.cVendorOperationsReadOnlyList(0).PriceSurveyPrintIn IsNot Nothing, CBool(vendor.cVendorOperationsReadOnlyList(0).PriceSurveyPrintIn), False), .LaID = agency.FFLocalAgencyID.ToString.PadLeft(2, "0"c), .LaName = agency.LocalAgency_FFID_Name}

        listIncludedSurveyVendors = From surveyVendor In listIncludedSurveyVendors
                                    Order By surveyVendor.SortString

        ' The query is lazy and runs during AddRange, after Clear, reading _vendors and
        ' _localAgencies as they are at that moment. Rows come out ordered by SortString.
        priceSurvey.IncludedSurveyVendorList.Clear()
        priceSurvey.IncludedSurveyVendorList.AddRange(listIncludedSurveyVendors)
    End Sub

    ''' <summary>
    ''' Blocks by spinning until vendor loading is done, because the join reads _vendors. Every call
    ''' replaces _tasks with a new dictionary. Surveys without survey vendors get no task and no
    ''' entry.
    ''' </summary>
    Public Sub InitializeIncludedSurveyVendorList(ByVal currentPriceSurvey As cPriceSurvey, ByVal doForOtherSurveys As Boolean)

        Call SpinWait.SpinUntil(Function() Me.IsGettingVendorDone())

        If Not Data Is Nothing AndAlso Data.cPriceSurveyList.Count > 0 Then
            Me.InitializeIncludedSurveyVendorList(currentPriceSurvey, Data.cPeerGroupVendorList)
            If doForOtherSurveys Then
                _tasks = New Dictionary(Of Guid, Task)
                For Each priceSurvey As cPriceSurvey In Data.cPriceSurveyList
                    If priceSurvey.cSurveyVendorList.Count > 0 Then
                        If Not priceSurvey Is currentPriceSurvey Then
                            ' Each background build reads Data.cPeerGroupVendorList when the task
                            ' runs, not when it is queued.
                            Dim t As Task = Task.Factory.StartNew(Sub() Me.InitializeIncludedSurveyVendorList(priceSurvey, Data.cPeerGroupVendorList))
                            _tasks.Add(priceSurvey.ID, t)
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Treats the first survey in the list as current.
    ''' </summary>
    Public Sub InitializeIncludedSurveyVendorList()

        If Not Data Is Nothing AndAlso Data.cPriceSurveyList.Count > 0 Then
            Me.InitializeIncludedSurveyVendorList(Data.cPriceSurveyList(0), True)
        End If
    End Sub

    ''' <summary>
    ''' Runs on a background task from FilterSurveyVendors. For each survey other than the current
    ''' one, it waits for that survey's build, then for its previous filter task, and only then
    ''' starts a new filter task. This ensures the filter snapshot is taken from a fully built list
    ''' and that two filters never run on one survey at once.
    ''' </summary>
    Private Sub FilterAllSurveyVendors(ByVal currentPriceSurvey As cPriceSurvey, ByVal chainId As Guid, ByVal ownerId As Guid)

        Try
            Data.cPriceSurveyList.ForEach(Sub(priceSurvey)
                                              If Not priceSurvey Is currentPriceSurvey Then

                                                  If _tasks IsNot Nothing Then
                                                      If _tasks.ContainsKey(priceSurvey.ID) Then
                                                          If _tasks(priceSurvey.ID).IsCompleted = False Then
                                                              SpinWait.SpinUntil(Function() _tasks(priceSurvey.ID).IsCompleted)
                                                          End If

                                                      End If
                                                  End If
                                                  If Me._filterTasks.ContainsKey(priceSurvey.ID) Then
                                                      If _filterTasks(priceSurvey.ID).IsCompleted = False Then
                                                          SpinWait.SpinUntil(Function() _filterTasks(priceSurvey.ID).IsCompleted)
                                                      End If
                                                  End If

                                                  Dim t As Task = Task.Factory.StartNew(Sub() Me.FilterIncludedSurveyVendors(priceSurvey, chainId, ownerId))
                                                  ' The dictionary holds only the newest task per
                                                  ' survey; an older one is overwritten once it has
                                                  ' finished.
                                                  If Not (Me._filterTasks.ContainsKey(priceSurvey.ID)) Then
                                                      Me._filterTasks.Add(priceSurvey.ID, t)
                                                  Else
                                                      Me._filterTasks(priceSurvey.ID) = t
                                                  End If
                                              End If
                                          End Sub)
        Catch ex As AggregateException

            ' A flattened AggregateException is rethrown; any other exception is rethrown
            ' unchanged by the bare Throw.
            Throw ex.Flatten()
        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' The saved list is filled only while it is empty, on the first filter of a survey, and from
    ''' then on it is the unfiltered source. A later rebuild of the included list therefore does not
    ''' change what filters draw from. Nothing happens when both lists are empty.
    ''' </summary>
    Private Sub FilterIncludedSurveyVendors(ByVal priceSurvey As cPriceSurvey, ByVal chainId As Guid, ByVal ownerId As Guid)
        ' IncludedSurveyVendorList is the list to be filtered and returned
        ' SavedIncludedSurveyVendorList is the list of vendors to use for filter
        ' VendorsToInclude is the list of vendors to return that match the filter criteria

        If priceSurvey IsNot Nothing Then


            If priceSurvey.IncludedSurveyVendorList.Count > 0 OrElse priceSurvey.SavedIncludedSurveyVendorList.Count > 0 Then

                If priceSurvey.SavedIncludedSurveyVendorList.Count = 0 Then
                    priceSurvey.SavedIncludedSurveyVendorList.AddRange(priceSurvey.IncludedSurveyVendorList)
                End If

                ' Both IDs empty means no filter, so the full saved list is restored.
                If chainId.Equals(Guid.Empty) AndAlso ownerId.Equals(Guid.Empty) Then
                    priceSurvey.IncludedSurveyVendorList.Clear()
                    priceSurvey.IncludedSurveyVendorList.AddRange(priceSurvey.SavedIncludedSurveyVendorList)
                    Exit Sub
                End If
                Dim VendorsToInclude As IEnumerable(Of cSurveyVendor) = Nothing
                ' Both IDs set requires both to match. With only an owner, vendors are matched on
                ' VOwn_ID, and with only a chain on Chain_ID. For example, chain C and an empty
                ' owner keep the vendors whose Chain_ID is C.
                Select Case True
                    Case Not chainId.Equals(Guid.Empty) AndAlso Not ownerId.Equals(Guid.Empty)
                        VendorsToInclude = From vendor In priceSurvey.SavedIncludedSurveyVendorList
                                           Where vendor.Chain_ID.Equals(chainId) AndAlso
                                                 vendor.VOwn_ID.Equals(ownerId)
                    Case chainId.Equals(Guid.Empty)
                        VendorsToInclude = From vendor In priceSurvey.SavedIncludedSurveyVendorList
                                           Where vendor.VOwn_ID.Equals(ownerId)
                    Case Else
                        VendorsToInclude = From vendor In priceSurvey.SavedIncludedSurveyVendorList
                                           Where vendor.Chain_ID.Equals(chainId)
                End Select

                priceSurvey.IncludedSurveyVendorList.Clear()
                priceSurvey.IncludedSurveyVendorList.AddRange(VendorsToInclude)
            End If

        End If
    End Sub

    ''' <summary>
    ''' In edit mode the current survey is left unfiltered. Other surveys are always filtered in
    ''' the background. _filterTask holds only the latest run, and it is the only one
    ''' PrepareToClose waits for. A run starts once the one before it has ended, as both use
    ''' _filterTasks.
    ''' </summary>
    Public Sub FilterSurveyVendors(ByVal priceSurvey As cPriceSurvey, ByVal chainId As Guid, ByVal ownerId As Guid, ByVal editMode As Boolean)


        If Not editMode Then
            Me.FilterIncludedSurveyVendors(priceSurvey, chainId, ownerId)
        End If

        ' ContinueWith ignores the previous task's outcome, so a faulted run does not stop later
        ' ones. Runs happen in call order, each with its own survey and IDs.
        If Me._filterTask Is Nothing Then
            Me._filterTask = Task.Factory.StartNew(Sub() Me.FilterAllSurveyVendors(priceSurvey, chainId, ownerId))
        Else
            Me._filterTask = Me._filterTask.ContinueWith(Sub(previous) Me.FilterAllSurveyVendors(priceSurvey, chainId, ownerId))
        End If
    End Sub

    ''' <summary>
    ''' Same choice as the update-level branch of the two-argument overload, but the result is not
    ''' stored in _localAgencies.
    ''' </summary>
    Public Function GetMyLocalAgencies(ByVal updateLevel As Level) As ClientList(Of cLocalAgency)
        Dim LAs As ClientList(Of cLocalAgency) = Nothing

        Select Case updateLevel
            Case Level.Self
                Dim Id As Guid = Me.WorkItem.Services.Get(Of ILoginService)(True).GetUserApplicationSetting.LAID
                Dim localAgencies As Infrastructure.Interface.BusinessEntities.ClientList(Of cLocalAgency) = (Me.LocalAgencyService.GetMyLocalAgencies())
                Dim params As New Hashtable
                params.Add("ID", Id)
                LAs = localAgencies.FindIntheList(params)

            Case Level.State
                LAs = Me.LocalAgencyService.GetMyLocalAgencies(False)

            Case Else
                LAs = New ClientList(Of cLocalAgency)
        End Select

        Return LAs
    End Function

    ''' <summary>
    ''' As with GetChains, the service takes withBlank first and the list is sorted by Name
    ''' ascending.
    ''' </summary>
    Friend Function GetOwners(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cVendorOwnerReadOnly)
        Dim Result As ClientList(Of cVendorOwnerReadOnly) = Me.VendorService.GetOwners(withBlank, activeOnly)
        Result.SortList("Name", System.ComponentModel.ListSortDirection.Ascending)
        Return Result
    End Function

    Friend Sub OpenRecordVendorPopup()
        ' Captures the survey shown in the main view so the rebind below returns to it.
        Me.SetViewContext()

        Dim Title As String = "Record Vendor Survey"

        Dim winInfo As WindowSmartPartInfo = New WindowSmartPartInfo
        winInfo.Title = Title

        Dim recordVendorSurveyPopup As RecordSurveyPopUp = ShowViewInWorkspace(Of RecordSurveyPopUp)(winInfo, "ModalWindows")

        ' The popup is dropped from the WorkItem's smart parts once Show returns.
        Me.WorkItem.SmartParts.Remove(recordVendorSurveyPopup)

        ' Rebinds the main view on the survey captured by SetViewContext.
        Me.BindViewWithContext(False)

    End Sub

    ''' <summary>
    ''' Builds included lists only when no build tasks are tracked, so switching surveys does not
    ''' restart builds that are already under way. Returns 0 when there is no survey data.
    ''' </summary>
    Public Function MakeCurrent(ByVal id As Guid) As Integer

        Dim currentIndex As Integer
        Dim currentSurvey As cPriceSurvey = Nothing

        If Not Data Is Nothing AndAlso Not Data.cPriceSurveyList Is Nothing AndAlso Data.cPriceSurveyList.Count > 0 Then
            currentSurvey = Data.cPriceSurveyList.FirstOrDefault(Function(survey) survey.ID.Equals(id))

            If _tasks Is Nothing Then
                Me.InitializeIncludedSurveyVendorList(currentSurvey, True)
            End If

            currentIndex = Data.cPriceSurveyList.IndexOf(currentSurvey)

        End If

        Return currentIndex

    End Function

#End Region

#Region " Protected "

    Protected Overrides Sub PrepareControls()
        Me.View.PrepareControls()
    End Sub


    Public Overrides Sub SetViewContext()
        ' Used before opening the popup and when closing toward "Process Survey".
        _mainViewedGuid = Me.View.CurrentMainViewedGuid
    End Sub

    Protected Overrides Sub SetViewFocus()
        Me.View.SetFocus()
    End Sub

#End Region

#Region " Private "

    ''' <summary>
    ''' Creates the view as a smart part of this WorkItem, then shows it in the named workspace with
    ''' the window info. Removing it is left to the caller.
    ''' </summary>
    Private Function ShowViewInWorkspace(Of TView)(ByVal info As WindowSmartPartInfo, ByVal workspaceName As String) As TView
        Dim view As TView = Me.WorkItem.SmartParts.AddNew(Of TView)
        Me.WorkItem.Workspaces(workspaceName).Show(view, info)
        Return view
    End Function

#End Region


#Region "Code Values Get"

    Friend Function SurveyTypeCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return Me.GetCodes(CodeNames.CodeType.SurveyType, activeOnly, withBlank)
    End Function

#End Region

#Region "Validate"


    ''' <summary>
    ''' The three objects are validated into one shared results collection, and failures are shown
    ''' together in one call. The survey list is flagged as validated from survey setup before its
    ''' check runs.
    ''' </summary>
    Friend Function Validate(ByVal priceSurvey As cPriceSurvey, ByVal surveyVendor As cSurveyVendor, ByVal surveyList As cSurveyList, ByVal currentObject As cWICBusinessObject) As Boolean
        Dim results As New Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults
        Dim isValid As Boolean = True

        If Not (surveyList Is Nothing) Then
            surveyList.IsValidatingFromSurveySetup = True
        End If

        Me.ValidateWicObject(results, priceSurvey, currentObject, isValid)
        Me.ValidateWicObject(results, surveyList, surveyList, isValid)
        Me.ValidateWicObject(results, surveyVendor, currentObject, isValid)

        If Not results.IsValid Then
            Me.ShowValidationResults(results)
        End If

        Return isValid
    End Function

#End Region

#Region "Service get"

    Protected Function VendorService() As TALMEBEX.VendorManagementController.Interface.Services.IVendorService
        ' Looked up on every call. With ensureExists True, the CAB services collection throws if
        ' the service is not registered.
        Return Me.WorkItem.Services.Get(Of TALMEBEX.VendorManagementController.Interface.Services.IVendorService)(True)
    End Function

#End Region

#Region "Code Values Get"

    Friend Function YesNoCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return Me.GetCodes(CodeNames.CodeType.YesNo, activeOnly, withBlank)
    End Function

#End Region

    ''' <summary>
    ''' Order matters: container peer groups are arranged, then included vendor lists are rebuilt,
    ''' and only then is a new result computed from the current survey's included vendors.
    ''' </summary>
    Friend Sub CreateSurveyResult(ByVal PriceSurvey As cPriceSurvey)

        Me.ArrangeContainerPeerGroups()

        Me.InitializeIncludedSurveyVendorList(PriceSurvey, True)

        Dim Result As New cSurveyResult(True, PriceSurvey.ID)

        Me.CreateSurveyResult(PriceSurvey, Result)
    End Sub

    Private Sub CreateSurveyResult(ByVal PriceSurvey As cPriceSurvey, ByVal SurveyResult As cSurveyResult)

        Dim productTypes As New ClientList(Of Guid)

        ' The survey list details decide which product containers count toward the result.
        Dim surveyList As cSurveyList = Me.GetSurvey(PriceSurvey.SL_ID)

        Me.PopulateSurveyListDetails(surveyList)

        Dim Today As Date = Date.Now

        ' Products are initialised for every included vendor before their cSurveyProductList is
        ' read below.
        PriceSurvey.IncludedSurveyVendorList.ForEach(Sub(surveyVendor) Me.InitializeSurveyProductsForCalc(PriceSurvey, surveyVendor))

        Dim productContainers = From surveyDetail In surveyList.cSurveyListDetailList
                                       Select surveyDetail.PconID Distinct


        Dim productsForSurveyResult As New ClientList(Of cSurveyProduct)

        ' Keeps a product unless its cvv flag is True, requires a price above zero (a missing
        ' price is dropped), and requires its container to be among the survey list's distinct
        ' containers.
        Dim surveyProductList = From surveyVendor In PriceSurvey.IncludedSurveyVendorList
                                From prodList In surveyVendor.cSurveyProductList
                                Where (Not prodList.cvv Or prodList.cvv Is Nothing) AndAlso
                                      (prodList.PriceAmt > 0 And prodList.PriceAmt IsNot Nothing)
                                From pconId In productContainers
                                Where pconId = prodList.ProductContainerID
                                Select prodList

        productsForSurveyResult.AddRange(surveyProductList)

        Dim samplesList As New ClientList(Of SamplesCustom)

        productsForSurveyResult.ForEach(
            Sub(surveyProduct)
                Dim samplesCustom As New SamplesCustom

                samplesCustom.PCon_ID = surveyProduct.ProductContainerID
                samplesCustom.Price = CDec(surveyProduct.PriceAmt)
                samplesCustom.PG_ID = surveyProduct.PG_ID
                ' A missing or zero quantity counts as 1, so the unit price is then the price
                ' itself.
                samplesCustom.Quantity = If(surveyProduct.Quantity.GetValueOrDefault() > 0D, surveyProduct.Quantity.GetValueOrDefault(), 1D)

                samplesList.Add(samplesCustom)
            End Sub
            )

        If (samplesList.Count > 0) Then
            ' Every product is added a second time under the statewide peer group, so the
            ' statewide pair for a container pools products from all peer groups. When no peer
            ' group carries the statewide number, this step is skipped.
            Dim statewidePG As cPeerGroup = (From PG In Me.GetPeerGroups(False)
                                             Where PG.PeerGroupNumber = Me.StatewidePeerGroupNumber).FirstOrDefault

            If statewidePG IsNot Nothing Then
                productsForSurveyResult.ForEach(
                    Sub(surveyProduct)
                        Dim samplesCustom As New SamplesCustom

                        samplesCustom.PCon_ID = surveyProduct.ProductContainerID
                        samplesCustom.Price = CDec(surveyProduct.PriceAmt)
                        samplesCustom.PG_ID = CType(statewidePG.ID, Guid)
                        samplesCustom.Quantity = If(surveyProduct.Quantity.GetValueOrDefault() > 0D, surveyProduct.Quantity.GetValueOrDefault(), 1D)

                        samplesList.Add(samplesCustom)
                    End Sub
                    )
            End If

            ' Groups samples by (container, peer group). Processed makes each pair produce
            ' exactly one result detail, even though the loop visits every sample in the pair.
            ' Unit price is Price / Quantity, so price 3.00 for quantity 2 gives 1.50; a
            ' product with no quantity counts its price as the unit price.
            Dim Processed As New List(Of ProcessedItems)
            samplesList.ForEach(
             Sub(sample)
                 Dim scustomQuery As IEnumerable(Of SamplesCustom) = From scustom In samplesList
                                   Where scustom.PCon_ID = sample.PCon_ID And scustom.PG_ID = sample.PG_ID

                 Dim MaxPrice As Decimal = 0
                 Dim Sum As Decimal = 0
                 Dim count As Integer = 0

                 If Not scustomQuery Is Nothing Then

                     Dim searchProcessed = Processed.FindIndex(Function(x As ProcessedItems) (x.PG_ID = sample.PG_ID AndAlso x.PCon_ID = sample.PCon_ID))
                     If searchProcessed < 0 Then
                         Dim item As New ProcessedItems
                         item.PCon_ID = sample.PCon_ID
                         item.PG_ID = sample.PG_ID
                         ' For samples 3.00 for 2 and 4.00 for 1, this gives a sum of 5.50, a max
                         ' of 4.00 and a count of 2. Count is at least 1 because the sample itself
                         ' matches.
                         Sum = scustomQuery.Sum(Function(samplecustom) samplecustom.Price / samplecustom.Quantity)
                         MaxPrice = scustomQuery.Max(Function(samplecustom) samplecustom.Price / samplecustom.Quantity)
                         count = scustomQuery.Count
                         Processed.Add(item)

                         Me.CreateSurveyResultDetail(SurveyResult, sample, count, MaxPrice, Sum)
                     End If
                 End If


             End Sub
            )
            ' Standard deviation is computed only when pricing is not percent based, using the
            ' samples of each detail's (container, peer group) pair.
            If Not Me.IsPercentPricing Then
                If SurveyResult.cSurveyResultsDetailList.Count > 0 Then
                    SurveyResult.cSurveyResultsDetailList.ForEach(
                        Sub(resultDetail)

                            Dim detailSamples As New ClientList(Of SamplesCustom)
                            detailSamples.AddRange(From sample In samplesList Where sample.PCon_ID = resultDetail.PCon_ID AndAlso sample.PG_ID = resultDetail.PG_ID)
                            resultDetail.StandardDeviation = Convert.ToDecimal(StdDev.CalculateStandardDeviation(detailSamples))

                        End Sub
                    )
                End If
            End If

            ' The result is attached to the survey only when at least one detail was produced.
            If (SurveyResult.cSurveyResultsDetailList.Count > 0) Then
                PriceSurvey.cSurveyResultList.Add(SurveyResult)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the current and previous container peer group for the pair; when a lookup returns
    ''' Nothing, its ID is left unset.
    ''' </summary>
    Private Sub CreateSurveyResultDetail(ByVal parent As cSurveyResult, ByVal samples As SamplesCustom, ByVal count As Integer, ByVal MaxPrice As Decimal, ByVal Sum As Decimal)
        Dim cpgPrd As cContainerPeerGroupReadOnly = Me.GetSurveyProductPG(samples.PCon_ID, samples.PG_ID)
        Dim oldContainerPeerGroup As cContainerPeerGroupReadOnly = Me.GetPreviousProductPG(samples.PCon_ID, samples.PG_ID)
        Dim surveyResultsDetail As New cSurveyResultsDetail(True, parent.ID)
        surveyResultsDetail.PCon_ID = samples.PCon_ID
        surveyResultsDetail.PG_ID = samples.PG_ID

        If Not cpgPrd Is Nothing Then
            surveyResultsDetail.CPG_ID = cpgPrd.ContainerPeerGroupID
        End If

        If Not oldContainerPeerGroup Is Nothing Then
            surveyResultsDetail.OLDCPG_ID = oldContainerPeerGroup.ContainerPeerGroupID
        End If

        ' CShort throws OverflowException for counts above 32767.
        surveyResultsDetail.Sample = CShort(count)

        ' Max pricing stores the highest unit price. Otherwise the mean is stored, so 5.50 over 2
        ' samples gives 2.75.
        If Me.IsMaxPricing Then
            surveyResultsDetail.AvgPriceAmt = MaxPrice

        Else
            surveyResultsDetail.AvgPriceAmt = Sum / CDec(count)

        End If
        parent.cSurveyResultsDetailList.Add(surveyResultsDetail)

    End Sub

    Public Overrides Function GetAccess(ByVal unitName As String) As IUnitAccess
        ' Access is resolved for the logged-in user's local agency.
        Dim LAid As Guid = Me.WorkItem.Services.Get(Of ILoginService)(True).GetUserApplicationSetting.LAID
        Dim iua As IUnitAccess = MyBase.GetAccess(unitName, LAid)
        Return iua
    End Function

    Protected Overrides Sub CloseView()
        ' Only a next unit of "Process Survey" receives the current survey through state. Any
        ' other next unit gets the key removed, so a later bind does not pick up an old ID.
        Dim NextUnitOfWork As String = CStr(Me.WorkItem.RootWorkItem.State("NextUnitOfWork"))

        If NextUnitOfWork IsNot Nothing AndAlso NextUnitOfWork = "Process Survey" Then
            Me.SetViewContext()
            Me.WorkItem.State("Survey ID") = _mainViewedGuid.ToString
        Else
            Me.WorkItem.State.Remove("Survey ID")
        End If

        MyBase.CloseView()
    End Sub

    ''' <summary>
    ''' Key pair recording which (peer group, container) already has a result detail.
    ''' </summary>
    Public Class ProcessedItems
        Public PG_ID As Guid
        Public PCon_ID As Guid
    End Class

End Class
