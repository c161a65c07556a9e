' Presents a set of survey lists and their details, each detail tied to a DP supplement record.
' When a list becomes current, the first call builds the included details of that list and then of
' every other list, joining them to supplement data. If the shared load task is still running, the
' supplements come from the food rule service instead. Filtering by category runs at once on the
' current list, while the other lists are filtered on background tasks chained through _filterTask
' and tracked per list ID in _filterTasks. waitUntilSurveyDataIsReady and PrepareToClose spin
' until that work ends before the data is used or released.
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports System.Windows.Forms

Imports System.Linq
Imports System.ComponentModel
Imports System.Threading
Imports System.Threading.Tasks


Partial Public Class SurveyListPresenter
    Inherits SurveyBasePresenter(Of ISurveyList)

#Region "Variables"
    ''' <summary>
    ''' Filled by SetViewContext from the view and passed to BindAll in BindViewWithContext, so
    ''' SetViewContext must run before binding with context.
    ''' </summary>
    Private _mainViewedGuid As Guid
    ''' <summary>
    ''' Stays Nothing until InitializeIncludedSurveyList(list, True) creates it, so MakeCurrent
    ''' reads Nothing as "not yet initialized". PrepareToSave and PrepareToClose reset it to
    ''' Nothing, so the next MakeCurrent rebuilds the included details.
    ''' </summary>
    Private _tasks As Dictionary(Of Guid, Task)
    ''' <summary>
    ''' Holds the latest background filter task for each survey list ID, replaced each time
    ''' FilterAllSurveyListDetail starts a new one for that list.
    ''' </summary>
    Private _filterTasks As New Dictionary(Of Guid, Task)
    ''' <summary>
    ''' Tail of the chain of background filter runs; each new run is added with ContinueWith, so
    ''' runs never overlap.
    ''' </summary>
    Private _filterTask As Task

    ''' <summary>
    ''' Cache of supplements already effective, filled once by the first CreateNewSurveyList and
    ''' reused by later calls.
    ''' </summary>
    Private _activeDPSupplementsPlus As New ClientList(Of cDPSupplementPlus)

#End Region

#Region "Events"
    ''' <summary>
    ''' Published under the global topic "StatusUpdateWithLock"; the Boolean is True while data is
    ''' being fetched and False when the "Ready" message is sent.
    ''' </summary>
    <EventPublication("StatusUpdateWithLock", PublicationScope.Global)> _
    Public Event ShowStatusMessageWithLock As EventHandler(Of Infrastructure.Interface.EventArgs(Of String, Boolean))

#End Region

#Region "Protected Methods"
    ''' <summary>
    ''' Display Status Bar Updating Message when data is being retrieved
    ''' </summary>
    ''' <remarks>for screen shown up effect</remarks>
    Public Overrides Sub OnViewReady()
        ' The Finally block restores the "Ready" message and the default cursor even when the base
        ' load throws.
        Try
            'Show Getting Data message
            RaiseEvent ShowStatusMessageWithLock(Me, New Infrastructure.Interface.EventArgs(Of String, Boolean)("Getting Survey List ...", True))
            ' Pumps pending window messages so the status text is painted before the base load
            ' blocks the UI thread.
            Application.DoEvents()


            View.SetCursor(Cursors.WaitCursor)
            MyBase.OnViewReady()

        Finally
            'Hide Getting Data message
            RaiseEvent ShowStatusMessageWithLock(Me, New Infrastructure.Interface.EventArgs(Of String, Boolean)("Ready", False))
            Application.DoEvents()

            'Set cursor to pointer
            View.SetCursor(Cursors.Default)
        End Try
    End Sub

    Protected Overrides Sub BindView()
        View.BindAll()
    End Sub

    Protected Overrides Sub BindViewWithContext(ByVal makeReadOnly As Boolean)
        ' Binds the view to the record whose Guid was captured by SetViewContext.
        View.BindAll(_mainViewedGuid)

        If makeReadOnly Then
            View.MakeReadOnly(True)
        End If
    End Sub

    ''' <summary>
    ''' Returns the position of the list with the given ID in Data.cSurveyListList. The first call
    ''' with loaded data also builds the included details for that list and then for every other
    ''' list.
    ''' </summary>
    Public Function MakeCurrent(ByVal id As Guid) As Integer

        Dim currentSurveyList As cSurveyList = Nothing
        If Data IsNot Nothing AndAlso Data.cSurveyListList IsNot Nothing AndAlso Data.cSurveyListList.Count > 0 Then
            ' Holds Nothing when no list has this ID; InitializeIncludedSurveyList then skips the
            ' current list but still processes the others.
            currentSurveyList = Data.cSurveyListList.FirstOrDefault(Function(survey) (survey.ID.Equals(id)))

            'Lets see if I've instantiated the tasks collection
            'if i have then thats a good sign.. something has kicked off the loading of the surveyListDetail views
            If _tasks Is Nothing Then
                'itnt running yet, then load the first record
                InitializeIncludedSurveyList(currentSurveyList, True)
            End If
            Return Data.cSurveyListList.IndexOf(currentSurveyList)
        End If
    End Function

    Protected Overrides Sub PrepareControls()
        View.PrepareControls()
    End Sub

    Public Overrides Sub SetViewContext()
        _mainViewedGuid = View.CurrentMainViewedGuid()
    End Sub

    Protected Overrides Sub SetViewFocus()
        View.SetFocus()
    End Sub

    ''' <summary>
    ''' Dropping _tasks makes the next MakeCurrent call rebuild the included details after the save.
    ''' </summary>
    Protected Overrides Sub PrepareToSave()

        If _tasks IsNot Nothing Then
            _tasks.Clear()
            _tasks = Nothing
        End If

        MyBase.PrepareToSave()

    End Sub

    Private Function isFIlterTaskCompleted() As Boolean
        ' True once the filter chain has reached any final state; callers check _filterTask for
        ' Nothing before calling this.
        Return _filterTask.IsCompleted OrElse _filterTask.IsFaulted OrElse _filterTask.IsCanceled
    End Function


    ''' <summary>
    ''' Teardown order matters. The DP load is cancelled and awaited first, then the filter chain is
    ''' awaited, so no background work touches the collections after they are cleared.
    ''' </summary>
    Protected Overrides Sub PrepareToClose()

        MyBase.PrepareToClose()

        If _dptask IsNot Nothing Then
            ' Only a running task is cancelled through the token source; a task that has not
            ' started or has already finished is just awaited.
            If _dptask.Status = TaskStatus.Running Then
                _tokenSource.Cancel()
            End If

            ' Spins until the DP load reports done or faulted, so the task is never disposed while
            ' it is still running.
            SpinWait.SpinUntil(Function() (IsGettingDPDone() OrElse _dptask.IsFaulted))
            _dptask.Dispose()
            _dptask = Nothing
        End If

        If _tasks IsNot Nothing Then
            _tasks.Clear()
            _tasks = Nothing
        End If


        If _filterTask IsNot Nothing Then
            ' Waits for the whole chain of filter runs, since any of them may still be writing to
            ' _filterTasks.
            SpinWait.SpinUntil(Function() (isFIlterTaskCompleted()))
            If _filterTasks IsNot Nothing Then _filterTasks.Clear()
            _filterTasks = Nothing
            _filterTask = Nothing
        End If

        If _dpSupplements IsNot Nothing Then
            _dpSupplements.Clear()
            _dpSupplements = Nothing
        End If



        If _dpSupplementPlusList IsNot Nothing Then
            _dpSupplementPlusList.Clear()
            _dpSupplementPlusList = Nothing
        End If

        View.PrepareToClose()
    End Sub

#End Region


#Region "Public Methods"

    ''' <summary>
    ''' Returns a copy of the given detail, used when a supplement is ticked that the list never
    ''' held before.
    ''' </summary>
    Public Function CreateNewSurveyListDetail(ByVal item As cSurveyListDetail) As cSurveyListDetail
        Return New cSurveyListDetail(item)
    End Function

    ''' <summary>
    ''' Builds an unsaved survey list whose potential details cover every supplement in force today.
    ''' It blocks until the DP load finishes, because the cache is built from _dpSupplementPlusList.
    ''' </summary>
    Public Function CreateNewSurveyList() As cSurveyList
        Dim newSurveyList As New cSurveyList(True)


        SpinWait.SpinUntil(Function() (IsGettingDPDone()))

        ' Only EffectiveDt is checked here, so a supplement effective tomorrow is left out, while
        ' one whose EndDt has passed is kept.
        If _activeDPSupplementsPlus.Count = 0 Then
            _activeDPSupplementsPlus.AddRange((From dpSupplementplus In _dpSupplementPlusList
                                               Select dpSupplementplus Where dpSupplementplus.EffectiveDt.Date <= Date.Today))
        End If


        ' Each active supplement becomes a potential detail tagged with the new list's ID.
        Dim potentialSurveyListDetails = From dpSupplementPlus In _activeDPSupplementsPlus
                                         Select New cSurveyListDetail(newSurveyList.ID, dpSupplementPlus)


        newSurveyList.PotentialSurveyListDetails = New ClientList(Of cSurveyListDetail)
        newSurveyList.PotentialSurveyListDetails.AddRange(potentialSurveyListDetails)
        Return newSurveyList
    End Function

    ''' <summary>
    ''' value True includes the supplement in currentItem and False excludes it; item is matched by
    ''' DP_ID.
    ''' </summary>
    Public Sub UpdateSuveyListDetail(value As Boolean, ByVal currentItem As cSurveyList, ByVal item As cSurveyListDetail)

        If currentItem IsNot Nothing Then
            If value Then
                ' An item removed earlier is restored from the deleted list, so the existing
                ' record is kept rather than duplicated.
                Dim surveyItem = currentItem.cSurveyListDetailDeletedList.FirstOrDefault(Function(detail) detail.DP_ID.Equals(item.DP_ID))
                If surveyItem IsNot Nothing Then
                    currentItem.cSurveyListDetailDeletedList.Remove(surveyItem)
                    currentItem.cSurveyListDetailList.Add(surveyItem)
                    currentItem.IncludedSurveyListDetails.Add(surveyItem)
                Else
                    surveyItem = CreateNewSurveyListDetail(item)
                    currentItem.cSurveyListDetailList.Add(surveyItem)
                    currentItem.IncludedSurveyListDetails.Add(surveyItem)
                End If
                ' A non-empty saved list means a filter snapshot is active. The item is added
                ' there too, so clearing the filter still shows it.
                If currentItem.SavedSurveyListDetails.Count > 0 Then
                    currentItem.SavedSurveyListDetails.Add(surveyItem)
                End If
            Else
                Dim surveyItem = currentItem.cSurveyListDetailList.FirstOrDefault(Function(detail) detail.DP_ID.Equals(item.DP_ID))
                If surveyItem IsNot Nothing Then
                    currentItem.cSurveyListDetailList.Remove(surveyItem)
                    ' Items flagged isNew are dropped outright; only existing items are moved to
                    ' the deleted list.
                    If surveyItem.isNew = False Then
                        currentItem.cSurveyListDetailDeletedList.Add(surveyItem)
                    End If
                End If

                ' The item is also taken out of the displayed and snapshot lists, so neither a
                ' filter nor clearing it brings it back.
                surveyItem = currentItem.IncludedSurveyListDetails.FirstOrDefault(Function(detail) detail.DP_ID.Equals(item.DP_ID))
                If surveyItem IsNot Nothing Then
                    currentItem.IncludedSurveyListDetails.Remove(surveyItem)
                End If
                surveyItem = currentItem.SavedSurveyListDetails.FirstOrDefault(Function(detail) detail.DP_ID.Equals(item.DP_ID))
                If surveyItem IsNot Nothing Then
                    currentItem.SavedSurveyListDetails.Remove(surveyItem)
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds IncludedSurveyListDetails by joining the list's details to supplement records on DP
    ''' ID. Results are ordered by CategoryName, then Description, and each is flagged Include.
    ''' </summary>
    Private Sub InitializeIncludedSurveyList(ByVal surveyList As cSurveyList)

        If surveyList IsNot Nothing AndAlso surveyList.cSurveyListDetailList.Count > 0 Then


            Dim dpIds = From detail In surveyList.cSurveyListDetailList
                        Select detail.DP_ID


            Dim currentSurveyListDetaiList As IEnumerable(Of cSurveyListDetail) = Nothing

            'we can make call to webservice asychronously
            If _dptask.Status <> TaskStatus.Faulted AndAlso _dptask.Status <> TaskStatus.Canceled Then

                'Lets see if the previous thread is still running.. if so let wait a bit..
                If _dptask.Status = TaskStatus.Running Then
                    Dim dpsuplements = New ClientList(Of TALMEBEX.FoodRuleController.Interface.BusinessEntities.cDPSupplement)

                    'call the webservice
                    Dim service = WorkItem.Services.Get(Of TALMEBEX.FoodRuleController.Interface.Services.IFoodRuleService)(True)

                    ' The service is called synchronously on this thread, with the DP IDs selected
                    ' from the list's details.
                    dpsuplements.AddRange(service.GetDPSupplements(dpIds))   'This one will take time


                    'once we get past the above.. it means that the webservice call has finished
                    'so we convert the dpsupplements to dpsupplementsplus
                    Dim dpSupplementsPlus = New ClientList(Of cDPSupplementPlus)
                    dpsuplements.ForEach(Sub(dpSupplement)
                                             Dim dpSupplementPlus As New cDPSupplementPlus
                                             dpSupplementPlus.DPId = dpSupplement.DPId
                                             dpSupplementPlus.Description = dpSupplement.Description
                                             dpSupplementPlus.EffectiveDt = dpSupplement.EffectiveDt
                                             dpSupplementPlus.EndDt = dpSupplement.EndDt
                                             ' Each supplement makes its own peer group lookup
                                             ' here, so the cost grows with the number of
                                             ' supplements fetched.
                                             dpSupplementPlus.HasPGP = DoesContainerPeerGroupExist(dpSupplement.PConID)  'Not optimal but will work
                                             dpSupplementPlus.DPSupplement = dpSupplement
                                             'doing this so we wont have to make the heavy join again with the surveylistdetail list
                                             dpSupplementsPlus.Add(dpSupplementPlus)

                                         End Sub)
                    ' The join pairs every supplement with every detail and keeps matching DP IDs;
                    ' 40 supplements and 30 details give 1,200 comparisons. The query is deferred
                    ' and only runs when AddRange enumerates it below.
                    currentSurveyListdetaiList = From dpSupplementplus In dpSupplementsPlus
                                                 From surveyListDetail In surveyList.cSurveyListDetailList
                                                 Select dpSupplementplus, surveyListDetail Where dpSupplementplus.DPId = surveyListDetail.DP_ID _
                                                    Order By surveyListDetail.CategoryName, surveyListDetail.Description _
                                                    Select New cSurveyListDetail(surveyListDetail, dpSupplementplus) With {.Include = True}


                Else
                    ' Uses the supplements already loaded by the shared task instead of calling
                    ' the service.
                    currentSurveyListdetaiList = From dpSupplementplus In _dpSupplementPlusList
                                                 From surveyListDetail In surveyList.cSurveyListDetailList
                                                 Select dpSupplementplus, surveyListDetail Where dpSupplementplus.DPId = surveyListDetail.DP_ID _
                                                    Order By surveyListDetail.CategoryName, surveyListDetail.Description _
                                                    Select New cSurveyListDetail(surveyListDetail, dpSupplementplus) With {.Include = True}

                End If

            End If


            If currentSurveyListDetaiList IsNot Nothing Then
                ' The saved snapshot is cleared as well, so the next filter takes a fresh snapshot
                ' of the rebuilt list.
                surveyList.IncludedSurveyListDetails.Clear()
                surveyList.SavedSurveyListDetails.Clear()
                surveyList.IncludedSurveyListDetails.AddRange(currentSurveyListDetaiList)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Setup all the ClientLists
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitializeIncludedSurveyList(ByVal surveyList As cSurveyList, ByVal doForOtherSurvey As Boolean)

        Try


            If Data IsNot Nothing AndAlso Data.cSurveyListList.Count > 0 Then

                InitializeIncludedSurveyList(surveyList)
                If doForOtherSurvey Then

                    _tasks = New Dictionary(Of Guid, Task)
                    For index = 0 To Data.cSurveyListList.Count - 1
                        Dim listItem = Data.cSurveyListList(index)
                        ' The list already built above is skipped by reference.
                        If listItem IsNot surveyList Then
                            InitializeIncludedSurveyList(listItem)
                        End If
                    Next
                End If
            End If

        Catch ae As AggregateException
            ' Flattening merges nested task exceptions into one AggregateException before
            ' rethrowing.
            Throw ae.Flatten
        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Starts initialization from the first list in Data and processes all lists.
    ''' </summary>
    Public Sub InitializeIncludedSurveyList()

        If Data IsNot Nothing AndAlso Data.cSurveyListList.Count > 0 Then
            InitializeIncludedSurveyList(Data.cSurveyListList.Item(0), True)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds PotentialSurveyListDetails: the list's included details come first, then
    ''' supplements in force that the list does not yet hold, ordered by CategoryName and
    ''' Description.
    ''' </summary>
    Public Sub InitializePotentialSurveyList(ByVal surveyList As cSurveyList)

        With surveyList

            If .PotentialSurveyListDetails Is Nothing Then
                .PotentialSurveyListDetails = New ClientList(Of cSurveyListDetail)
            Else
                .PotentialSurveyListDetails.Clear()
            End If

            ' A supplement qualifies when EffectiveDt is on or before today and EndDt is empty or
            ' today or later. FirstOrDefault skips supplements whose DP ID is already in
            ' cSurveyListDetailList.
            Dim potentialSurveyListdetaiList = From dpSupplementplus In _dpSupplementPlusList
                    Where dpSupplementplus.EffectiveDt.Date <= Date.Now AndAlso (dpSupplementplus.EndDt Is Nothing OrElse (dpSupplementplus.EndDt IsNot Nothing AndAlso dpSupplementplus.EndDt.Value.Date >= Date.Now.Date)) _
                    AndAlso .cSurveyListDetailList.FirstOrDefault(Function(thisList) (thisList.DP_ID.Equals(dpSupplementplus.DPId))) Is Nothing _
                    Select New cSurveyListDetail(surveyList.ID, dpSupplementPlus)

            ' Refreshes HasPGP and IsActive on each existing detail from its matching supplement;
            ' a detail with no match keeps its current values.
            For Each surveyListDetail In .cSurveyListDetailList
                Dim matchFilter As New Hashtable
                matchFilter.Add("DPId", surveyListDetail.DP_ID)

                Dim dpSuppPlus As cDPSupplementPlus = Nothing
                _dpSupplementPlusList.FindFirstInTheList(matchFilter, dpSuppPlus)

                If dpSuppPlus IsNot Nothing Then
                    surveyListDetail.HasPGP = dpSuppPlus.HasPGP
                    ' IsActive needs EndDt strictly after today, so a supplement ending today is
                    ' offered by the query above but marks an existing detail inactive.
                    surveyListDetail.IsActive = (dpSuppPlus.EffectiveDt.Date <= Date.Now AndAlso (dpSuppPlus.EndDt Is Nothing OrElse (dpSuppPlus.EndDt IsNot Nothing AndAlso dpSuppPlus.EndDt.Value.Date > Date.Now.Date)))
                End If
            Next


            ' Included details are added before the sorted candidates, so they head the potential
            ' list.
            .PotentialSurveyListDetails.AddRange(surveyList.IncludedSurveyListDetails)

            potentialSurveyListdetaiList = From detail In potentialSurveyListdetaiList
                                            Order By detail.CategoryName, detail.Description

            .PotentialSurveyListDetails.AddRange(potentialSurveyListdetaiList)

            'Get the saved PotentialSurveyList
            .SavedPotentialSurveyListDetails.Clear()
        End With

    End Sub


    ''' <summary>
    ''' The parameters are typed Object and cast back to Guid for each task. Only included details
    ''' of the other lists are filtered, whatever the edit mode.
    ''' </summary>
    Private Sub FilterAllSurveyListDetail(ByVal currentSurveyList As Object, ByVal categoryId As Object, ByVal subCategoryId As Object)

        'the currentSurveyList is The Active One.. ui now
        'categoryId and subCategoryId are values of the active one
        Try
            Data.cSurveyListList.ForEach(Sub(surveyList)
                                             If Not surveyList Is currentSurveyList Then
                                                 'filter the surveylistdetail in it
                                                 'if currentSurveyList = surveyList then please leave it along because I already filtered it
                                                 Dim otherSurveyList As cSurveyList = surveyList

                                                 ' Waits for any recorded load task of this list, and
                                                 ' then for its previous filter, so two filters never
                                                 ' work on one list at the same time.
                                                 If _tasks IsNot Nothing AndAlso _tasks.ContainsKey(surveyList.ID) AndAlso Not _tasks(surveyList.ID).IsCompleted Then
                                                     SpinWait.SpinUntil(Function() _tasks(surveyList.ID).IsCompleted)
                                                 End If

                                                 If _filterTasks.ContainsKey(surveyList.ID) AndAlso Not _filterTasks(surveyList.ID).IsCompleted Then
                                                     SpinWait.SpinUntil(Function() _filterTasks(surveyList.ID).IsCompleted)
                                                 End If

                                                 ' otherSurveyList is declared inside the lambda, so
                                                 ' each task gets its own list rather than a variable
                                                 ' shared across iterations.
                                                 Dim filterTask As Task = Task.Factory.StartNew(Sub() FilterIncludedSurveyListDetail(otherSurveyList, CType(categoryId, Guid), CType(subCategoryId, Guid)))

                                                 If Not _filterTasks.ContainsKey(surveyList.ID) Then
                                                     _filterTasks.Add(surveyList.ID, filterTask)
                                                 Else
                                                     _filterTasks(surveyList.ID) = filterTask
                                                 End If
                                             End If

                                         End Sub)
        Catch ae As AggregateException
            Throw ae.Flatten
        Catch ex As Exception
            Throw

        End Try


    End Sub

    ''' <summary>
    ''' Filters potential details against a snapshot. The first call copies the full list into
    ''' SavedPotentialSurveyListDetails, and each later filter starts from that copy.
    ''' </summary>
    Private Sub FilterPotentialSurveyListDetail(ByVal surveyList As cSurveyList, ByVal categoryId As Guid, ByVal subcategoryId As Guid)

        ' The saved count is also checked, so a filter that left the visible list empty can still
        ' be widened or cleared.
        If surveyList IsNot Nothing AndAlso (surveyList.PotentialSurveyListDetails.Count > 0 OrElse surveyList.SavedPotentialSurveyListDetails.Count > 0) Then

            If surveyList.SavedPotentialSurveyListDetails.Count = 0 Then
                'then saved it
                surveyList.SavedPotentialSurveyListDetails.AddRange(surveyList.PotentialSurveyListDetails)
            End If

            ' An empty category Guid clears the filter by restoring the full snapshot.
            If categoryId.Equals(Guid.Empty) Then
                surveyList.PotentialSurveyListDetails.Clear()
                surveyList.PotentialSurveyListDetails.AddRange(surveyList.SavedPotentialSurveyListDetails)

            Else
                Dim filteredDetail As IEnumerable(Of cSurveyListDetail) = Nothing
                ' For example, category A with an empty subcategory keeps every detail whose fcId
                ' is A. Category A with subcategory B also requires ProdId B.
                If subcategoryId.Equals(Guid.Empty) Then

                    filteredDetail = From detail In surveyList.SavedPotentialSurveyListDetails _
                                     Where detail.fcId.Equals(categoryId)
                Else
                    filteredDetail = From detail In surveyList.SavedPotentialSurveyListDetails _
                                    Where detail.fcId.Equals(categoryId) AndAlso detail.ProdId.Equals(subcategoryId)

                End If

                surveyList.PotentialSurveyListDetails.Clear()
                surveyList.PotentialSurveyListDetails.AddRange(filteredDetail)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same snapshot pattern as FilterPotentialSurveyListDetail, applied to
    ''' IncludedSurveyListDetails and SavedSurveyListDetails.
    ''' </summary>
    Private Sub FilterIncludedSurveyListDetail(ByVal surveyList As cSurveyList, ByVal categoryId As Guid, ByVal subcategoryId As Guid)

        If surveyList IsNot Nothing AndAlso (surveyList.IncludedSurveyListDetails.Count > 0 OrElse surveyList.SavedSurveyListDetails.Count > 0) Then
            If surveyList.SavedSurveyListDetails.Count = 0 Then
                surveyList.SavedSurveyListDetails.AddRange(surveyList.IncludedSurveyListDetails)
            End If

            If categoryId.Equals(Guid.Empty) Then
                surveyList.IncludedSurveyListDetails.Clear()
                surveyList.IncludedSurveyListDetails.AddRange(surveyList.SavedSurveyListDetails)
            Else
                Dim filteredDetail As IEnumerable(Of cSurveyListDetail) = Nothing
                If subcategoryId.Equals(Guid.Empty) Then
                    filteredDetail = From detail In surveyList.SavedSurveyListDetails _
                                    Where detail.fcId.Equals(categoryId)
                Else
                    filteredDetail = From detail In surveyList.SavedSurveyListDetails _
                                    Where detail.fcId.Equals(categoryId) AndAlso detail.ProdId.Equals(subcategoryId)
                End If

                surveyList.IncludedSurveyListDetails.Clear()
                surveyList.IncludedSurveyListDetails.AddRange(filteredDetail)
            End If

        End If
    End Sub

    Public Sub FilterSurveyListDetail(ByVal currentSurveyList As cSurveyList, ByVal categoryId As Guid, ByVal subCategoryId As Guid, ByVal editMode As Boolean)


        ' In edit mode the potential list of the current list is filtered; otherwise its included
        ' list is.
        If editMode Then
            FilterPotentialSurveyListDetail(currentSurveyList, categoryId, subCategoryId)
        Else
            FilterIncludedSurveyListDetail(currentSurveyList, categoryId, subCategoryId)
        End If

        ' Only the current list is filtered synchronously. The other lists are filtered in the
        ' background, and _filterTask always holds the most recent run. A run starts once the one
        ' before it has ended, as both use _filterTasks.
        If _filterTask Is Nothing Then
            _filterTask = Task.Factory.StartNew(Sub() FilterAllSurveyListDetail(currentSurveyList, categoryId, subCategoryId))
        Else
            _filterTask = _filterTask.ContinueWith(Sub(previous) FilterAllSurveyListDetail(currentSurveyList, categoryId, subCategoryId))
        End If

    End Sub

    ''' <summary>
    ''' IsEbtFoodDelivery is set before validating, so the rules run against the current value. The
    ''' result is whatever ShowValidationResults returns for the results.
    ''' </summary>
    Public Function Validate(ByVal surveyList As cSurveyList) As Boolean

        surveyList.IsEbtFoodDelivery = IsEbtFoodDelivery()
        Dim results As ValidationResults = Validation.Validate(Of cSurveyList)(surveyList)

        Return ShowValidationResults(results)
    End Function

    ''' <summary>
    ''' Validates the list and one of its details together, giving the detail the list's
    ''' IsEbtFoodDelivery value. The return value is the isValid flag passed to both
    ''' ValidateWicObject calls; the return of ShowValidationResults is not used here.
    ''' </summary>
    Friend Function Validate(ByVal surveyList As cSurveyList, ByVal surveyListDetail As cSurveyListDetail, ByVal currentObject As Infrastructure.Interface.BusinessEntities.cWICBusinessObject) As Boolean
        surveyList.IsEbtFoodDelivery = IsEbtFoodDelivery()

        surveyListDetail.IsEbtFoodDelivery = surveyList.IsEbtFoodDelivery

        Dim results As New ValidationResults
        Dim isValid As Boolean = True
        ValidateWicObject(Of cSurveyList)(results, surveyList, currentObject, isValid)
        ValidateWicObject(Of cSurveyListDetail)(results, surveyListDetail, currentObject, isValid)

        ShowValidationResults(results)

        Return isValid

    End Function
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Blocks until the list's load and background filter have ended. During each wait it shows the
    ''' status message from error message 9559, formatted with the reason, and a wait cursor, then
    ''' restores "Ready".
    ''' </summary>
    Public Sub waitUntilSurveyDataIsReady(ByVal surveyList As cSurveyList)
        ' The background run must have started this list's filter before it can be waited for.
        If _filterTask IsNot Nothing Then SpinWait.SpinUntil(Function() isFIlterTaskCompleted())
        If _tasks IsNot Nothing Then
            If _tasks.ContainsKey(surveyList.ID) AndAlso Not _tasks(surveyList.ID).IsCompleted Then
                Dim msg As TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage = WorkItem.Services.Get(Of TALMEBEX.ErrorMessageController.Interface.Services.IErrorMessageService)(True).GetErrorMessage(9559)
                msg.PublicErrorDc = String.Format(msg.PublicErrorDc, "The system is loading food items. ")

                DisplayStatusMessage(msg.PublicErrorDc, Cursors.WaitCursor)
                ' This runs on the calling thread, so the UI does not respond until the task for
                ' this list completes.
                SpinWait.SpinUntil(Function() _tasks(surveyList.ID).IsCompleted)
                DisplayStatusMessage("Ready", Cursors.Default)
            End If
        End If

        If _filterTasks IsNot Nothing Then
            If _filterTasks.ContainsKey(surveyList.ID) AndAlso Not _filterTasks(surveyList.ID).IsCompleted Then
                Dim msg As TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage = WorkItem.Services.Get(Of TALMEBEX.ErrorMessageController.Interface.Services.IErrorMessageService)(True).GetErrorMessage(9559)
                msg.PublicErrorDc = String.Format(msg.PublicErrorDc, "The system is filtering food items. ")

                DisplayStatusMessage(msg.PublicErrorDc, Cursors.WaitCursor)
                ' Waits for the filter task recorded for this list by FilterAllSurveyListDetail.
                SpinWait.SpinUntil(Function() _filterTasks(surveyList.ID).IsCompleted)
                DisplayStatusMessage("Ready", Cursors.Default)
            End If

        End If
    End Sub


#End Region

End Class
