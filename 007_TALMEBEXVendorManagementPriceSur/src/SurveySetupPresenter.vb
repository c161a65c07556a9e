' Builds and filters the vendor lists shown for price surveys, and flags survey lists whose foods
' are no longer active. For each survey, its vendor records are joined to the loaded vendors,
' their peer group records and the agencies in _localAgencies, giving an included list and a
' potential list (included plus addable active vendors). The current survey is handled on the
' calling thread and the others on background tasks kept in _tasks, _filterTasks and
' _surveyListTasks, with _filterTask chaining whole filter passes. MakeCurrent starts this work
' while _tasks is Nothing. PrepareToSave and PrepareToClose spin until it ends, then reset the
' task fields so the next MakeCurrent starts it again.
Imports TALMEBEX.Infrastructure.Interface
Imports System.Threading
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.SecurityController.Interface.Services
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.FoodRuleController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.CodeNames
Imports Microsoft.Practices.EnterpriseLibrary.Validation

''' <summary>
''' Presenter for the survey setup view; vendor joins need the base class's vendor load finished and
''' _localAgencies filled through GetMyLocalAgencies.
''' </summary>
Public Class SurveySetupPresenter
    Inherits SurveyBasePresenter(Of ISurveySetup)

    ''' <summary>
    ''' Set by SetViewContext from the view and handed back to the view in BindViewWithContext.
    ''' </summary>
    Private _mainViewedGuid As Guid

    ''' <summary>
    ''' Cached statewide peer group number and name, loaded once; InitializePG shows the name
    ''' instead of the number for vendors in this group.
    ''' </summary>
    Private _stateWidePeerGroupNumber As Int32?
    Private _stateWidePeerGroupName As String


    ''' <summary>
    ''' Inner-joined in every vendor query, so a vendor whose LA_ID has no entry here drops out of
    ''' all survey vendor lists.
    ''' </summary>
    Private _localAgencies As New ClientList(Of cLocalAgency)

    ''' <summary>
    ''' One task per non-current survey that rebuilds its included list; Nothing means that work
    ''' hasn't been started since the last save or close, which MakeCurrent relies on.
    ''' </summary>
    Private _tasks As Dictionary(Of Guid, Task)
    ''' <summary>
    ''' Latest FilterIncludedSurveyVendors task per survey ID, so a new filter of a survey waits for
    ''' the previous one.
    ''' </summary>
    Private _filterTasks As New Dictionary(Of Guid, Task)
    ''' <summary>
    ''' Tail of the chain of FilterAllSurveyVendors passes.
    ''' </summary>
    Private _filterTask As Task
    ''' <summary>
    ''' The most recently started survey list task; StartLoadingSurveyList and Validate test it.
    ''' </summary>
    Private _surveyListTask As Task
    ''' <summary>
    ''' Background active-food tasks keyed by survey list ID, so each list is tracked once and
    ''' waited on before save or close.
    ''' </summary>
    Private _surveyListTasks As New Dictionary(Of Guid, Task)


#Region " View Binding Methods "

    Protected Overrides Sub BindView()
        MyBase.View.BindAll()
    End Sub

    ''' <summary>
    ''' Binds for the remembered main guid; read-only mode is applied after binding.
    ''' </summary>
    Protected Overrides Sub BindViewWithContext(makeReadOnly As Boolean)
        MyBase.View.BindAll(_mainViewedGuid)

        If makeReadOnly Then
            MyBase.View.MakeReadOnly(True)
        End If
    End Sub

#End Region

#Region " Do Work Methods "

    ''' <summary>
    ''' Builds the peer group label. Example: pgNumber 0 gives an empty string; 3 with statewide
    ''' number 5 gives "3"; 5 with statewide number 5 gives the statewide name. A Nothing name
    ''' becomes an empty string, so the statewide label would then be blank.
    ''' </summary>
    Private Function InitializePG(ByVal pgNumber As Byte, ByVal swpgnumber As Int32?, ByVal swpgName As String) As String
        Dim swpgLabel As String = String.Empty
        Dim pgNumber2 As Int32

        ' Side effect: loads and caches the statewide number when the caller passes none.
        If Not swpgnumber.HasValue Then
            _stateWidePeerGroupNumber = GetStatewidePeerGroupNumber()
            swpgnumber = _stateWidePeerGroupNumber
        End If

        If swpgName Is Nothing Then
            swpgName = String.Empty
        End If

        If pgNumber > 0 Then
            swpgLabel = pgNumber.ToString

            pgNumber2 = pgNumber
            ' If the statewide number still has no value, this comparison yields Nothing, which If
            ' treats as False, so the numeric label stays.
            If (pgNumber2 = swpgnumber) Then
                swpgLabel = swpgName
            End If
        End If

        Return swpgLabel
    End Function

    ''' <summary>
    ''' Rebuilds a survey's included list. The query uses inner joins, so a survey vendor is dropped
    ''' unless its vendor is loaded, has a peer group record and an agency in _localAgencies. Each
    ''' row is marked Include, gets its PG label, IncludeInPrint from the first operations record
    ''' (False when there is none or the value is null), and a two-digit agency ID, e.g. 7 becomes
    ''' "07".
    ''' </summary>
    Private Overloads Sub InitializeIncludedSurveyVendorList(ByVal priceSurvey As cPriceSurvey, ByVal vendorPGs As ClientList(Of cPeerGroupVendor))
        Dim tempList = From surveyVendor In priceSurvey.cSurveyVendorList
                       From vendor In Me._vendors
                       Where vendor.ID.Equals(surveyVendor.Vend_ID)
                       From vendorPG In vendorPGs
                       Where vendorPG.ID.Equals(vendor.ID)
                       From agency In Me._localAgencies
                       Where agency.ID.Equals(vendor.LA_ID)
                       Select New cSurveyVendor(surveyVendor, vendor, vendorPG) With {.PG = InitializePG(vendorPG.PeerGroupNumber, _stateWidePeerGroupNumber, _stateWidePeerGroupName),
                                                                                       .Include = True,
                                                                                       .IncludeInPrint = If(vendor.cVendorOperationsReadOnlyList.Count > 0 AndAlso vendor.cVendorOperationsReadOnlyList(0).PriceSurveyPrintIn.HasValue, vendor.cVendorOperationsReadOnlyList(0).PriceSurveyPrintIn.Value, False),
                                                                                       .LaID = agency.FFLocalAgencyID.ToString.PadLeft(2, "0"c), .LaName = agency.LocalAgency_FFID_Name}

        ' The query is lazy and runs inside AddRange after Clear, which works because it reads
        ' cSurveyVendorList, not IncludedSurveyVendorList.
        tempList = From surveyVendor In tempList Order By surveyVendor.SortString

        priceSurvey.IncludedSurveyVendorList.Clear()
        priceSurvey.IncludedSurveyVendorList.AddRange(tempList)
    End Sub

    ''' <summary>
    ''' Waits for vendors, loads the statewide peer group values, and builds the given survey's
    ''' included list on this thread. With doForOtherSurveys, each other survey gets a background
    ''' task in a new _tasks dictionary, so survey IDs must be unique or Add throws.
    ''' </summary>
    Public Overloads Sub InitializeIncludedSurveyVendorList(ByVal currentPriceSurvey As cPriceSurvey, doForOtherSurveys As Boolean)
        ' Busy-waits the calling thread until the base class reports vendor loading done; the
        ' joins below read _vendors.
        SpinWait.SpinUntil(Function() IsGettingVendorDone())

        If Not _stateWidePeerGroupNumber.HasValue Then
            _stateWidePeerGroupNumber = GetStatewidePeerGroupNumber()
        End If

        If _stateWidePeerGroupName Is Nothing Then
            _stateWidePeerGroupName = GetStatewidePeerGroupName()
        End If

        If Data IsNot Nothing Then
            If Data.cPriceSurveyList.Count > 0 Then
                InitializeIncludedSurveyVendorList(currentPriceSurvey, Data.cPeerGroupVendorList)

                If doForOtherSurveys Then
                    Me._tasks = New Dictionary(Of Guid, Task)

                    For Each survey In Data.cPriceSurveyList
                        If survey IsNot currentPriceSurvey Then
                            ' Copy into a loop-local so each task captures its own survey.
                            Dim thisSurvey As cPriceSurvey = survey
                            Me._tasks.Add(thisSurvey.ID, Task.Factory.StartNew(Sub() Me.InitializeIncludedSurveyVendorList(thisSurvey, Data.cPeerGroupVendorList)))
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    Public Sub InititateGettingDP()
        ' Starts GetDPSupplements with Guid.Empty in the background; the result and any exception
        ' are not observed here.
        Task.Factory.StartNew(Sub() GetDPSupplements(Guid.Empty))
    End Sub

    ''' <summary>
    ''' Evaluates the first survey's list on this thread, then starts a background task for each
    ''' other survey's list and for every survey list not yet in _surveyListTasks.
    ''' </summary>
    Public Sub DetermineSurveyListActiveFoods()
        If Data IsNot Nothing Then
            If Data.cPriceSurveyList.Count > 0 Then
                Call DetermineSurveyListActiveFoods(Data.cPriceSurveyList.Item(0).SL_ID)

                If Me._surveyListTasks Is Nothing Then
                    Me._surveyListTasks = New Dictionary(Of Guid, Task)
                End If

                For Each survey In Me.Data.cPriceSurveyList
                    If survey IsNot Me.Data.cPriceSurveyList.Item(0) Then
                        Dim thisSurvey As cPriceSurvey = survey
                        ' The task starts before the key check, so two surveys sharing a list both
                        ' run it, but only the first task is stored and later waited on.
                        Me._surveyListTask = Task.Factory.StartNew(Sub() Call Me.DetermineSurveyListActiveFoods(thisSurvey.SL_ID))
                        If Not Me._surveyListTasks.ContainsKey(thisSurvey.SL_ID) Then
                            Call Me._surveyListTasks.Add(thisSurvey.SL_ID, Me._surveyListTask)
                        End If
                    End If
                Next

                ' Covers survey lists no survey refers to; the first survey's list is not in the
                ' dictionary, so it gets a background run here too if it appears in
                ' cSurveyListList.
                For Each surveyList In Me.Data.cSurveyListList
                    Dim surveyListId As Guid = surveyList.ID
                    If Not Me._surveyListTasks.ContainsKey(surveyListId) Then
                        Dim thisSurvey As cSurveyList = surveyList
                        Me._surveyListTask = Task.Factory.StartNew(Sub() Call Me.DetermineSurveyListActiveFoods(thisSurvey.ID))
                        Call Me._surveyListTasks.Add(thisSurvey.ID, Me._surveyListTask)
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the list's inactive-food flags from the supplements of its detail foods. Example: 4
    ''' supplements with 4 active gives both flags False; 0 active gives both True; 2 active gives
    ''' All False and OneOrMore True. If no supplements come back, 0 equals 0 and both flags become
    ''' False. A missing list or empty detail list leaves the flags unset, which Validate reads as
    ''' not yet evaluated.
    ''' </summary>
    Private Sub DetermineSurveyListActiveFoods(ByVal surveyListId As Guid)
        Dim currentSurveyList As cSurveyList = Me.GetSurvey(surveyListId)

        If currentSurveyList IsNot Nothing Then
            If currentSurveyList.cSurveyListDetailList.Count > 0 Then

                Dim surveyListDetailsDpIds = From detail In currentSurveyList.cSurveyListDetailList
                                             Select detail.DP_ID

                Dim foodSupplements As IEnumerable(Of cDPSupplement) = Me.GetDPSupplements(surveyListDetailsDpIds)
                Dim foodSupplementsCount As Int32 = foodSupplements.Count

                ' Active means the effective date is on or before now and the end date is absent
                ' or after today; an end date of today counts as inactive.
                Dim activeFoodSupplementsCount As Int32 = foodSupplements.Count(Function(thisDp) thisDp.EffectiveDt.Date <= Date.Now AndAlso (Not thisDp.EndDt.HasValue OrElse thisDp.EndDt.Value.Date > Date.Now.Date))

                If foodSupplementsCount = activeFoodSupplementsCount Then
                    currentSurveyList.AllInactiveFoods = False
                    currentSurveyList.OneOrMoreInactiveFoods = False
                ElseIf activeFoodSupplementsCount = 0 Then
                    currentSurveyList.AllInactiveFoods = True
                    currentSurveyList.OneOrMoreInactiveFoods = True
                Else
                    currentSurveyList.AllInactiveFoods = False
                    currentSurveyList.OneOrMoreInactiveFoods = True
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the first survey as current and also builds the others in the background.
    ''' </summary>
    Public Overloads Sub InitializeIncludedSurveyVendorList()
        If Data IsNot Nothing Then
            If Data.cPriceSurveyList.Count > 0 Then
                Call InitializeIncludedSurveyVendorList(Data.cPriceSurveyList.Item(0), True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the potential list as the included list plus vendors not already in the survey
    ''' whose first status is "A" or "PA" and that have a peer group and a listed agency. Included
    ''' rows sort first, then by SortString.
    ''' </summary>
    Public Sub InitializePotentialSurveyVendorList(ByVal priceSurvey As cPriceSurvey)
        If priceSurvey.PotentialSurveyVendorList Is Nothing Then
            priceSurvey.PotentialSurveyVendorList = New ClientList(Of cSurveyVendor)
        Else
            priceSurvey.PotentialSurveyVendorList.Clear()
        End If

        ' Excludes by cSurveyVendorList, so a vendor already on the survey but filtered out of the
        ' included list doesn't come back as addable.
        Dim surveyVendorList = From thisVendor In Me._vendors
                               Where priceSurvey.cSurveyVendorList.FirstOrDefault(Function(thisSurveyVendor) thisSurveyVendor.Vend_ID.Equals(thisVendor.ID)) Is Nothing AndAlso thisVendor.cVendorStatusReadOnlyList.Count > 0 AndAlso (thisVendor.cVendorStatusReadOnlyList(0).VendorStatusCd.EqualsMe("A") OrElse thisVendor.cVendorStatusReadOnlyList(0).VendorStatusCd.EqualsMe("PA"))
                               From vendorPG In Me.Data.cPeerGroupVendorList
                               Where vendorPG.ID.Equals(thisVendor.ID)
                               From agency In Me._localAgencies
                               Where agency.ID.Equals(thisVendor.LA_ID)
                               Select New cSurveyVendor(priceSurvey.ID, thisVendor, vendorPG) With {.PG = InitializePG(vendorPG.PeerGroupNumber, _stateWidePeerGroupNumber, _stateWidePeerGroupName),
                                                                                                     .IncludeInPrint = If(thisVendor.cVendorOperationsReadOnlyList.Count > 0 AndAlso thisVendor.cVendorOperationsReadOnlyList(0).PriceSurveyPrintIn.HasValue, thisVendor.cVendorOperationsReadOnlyList(0).PriceSurveyPrintIn.Value, False),
                                                                                                     .LaID = agency.FFLocalAgencyID.ToString.PadLeft(2, "0"c),
                                                                                                     .LaName = agency.LocalAgency_FFID_Name}

        priceSurvey.PotentialSurveyVendorList.AddRange(priceSurvey.IncludedSurveyVendorList)
        priceSurvey.PotentialSurveyVendorList.AddRange(surveyVendorList)

        Dim surveyVendorListSorted = From surveyVendor In priceSurvey.PotentialSurveyVendorList Order By surveyVendor.Include Descending, surveyVendor.SortString

        Dim surveyVendorList2 As New ClientList(Of cSurveyVendor)
        surveyVendorList2.AddRange(surveyVendorListSorted)
        ' A new list object replaces the old one, so anything still holding the old reference no
        ' longer sees changes.
        priceSurvey.PotentialSurveyVendorList = surveyVendorList2
        surveyVendorListSorted = Nothing
        surveyVendorList2 = Nothing

        ' Empties the unfiltered snapshot so the next FilterPotentialSurveyVendors takes it from
        ' the rebuilt list.
        priceSurvey.SavedPotentialSurveyVendorList.Clear()
    End Sub

    ''' <summary>
    ''' Creates a survey whose potential list holds every vendor with first status "A" or "PA", a
    ''' peer group record and a listed agency, sorted by SortString; the included list is not filled
    ''' here.
    ''' </summary>
    Public Function CreatePriceSurvey() As cPriceSurvey
        Dim newPriceSurvey As New cPriceSurvey(True)

        Dim surveyVendorList = From thisVendor In Me._vendors
                               From vendorPG In Me.Data.cPeerGroupVendorList
                               Where vendorPG.ID.Equals(thisVendor.ID)
                               From agency In Me._localAgencies
                               Where agency.ID.Equals(thisVendor.LA_ID) AndAlso thisVendor.cVendorStatusReadOnlyList.Count > 0 AndAlso (thisVendor.cVendorStatusReadOnlyList(0).VendorStatusCd.EqualsMe("A") OrElse thisVendor.cVendorStatusReadOnlyList(0).VendorStatusCd.EqualsMe("PA"))
                               Select New cSurveyVendor(newPriceSurvey.ID, thisVendor, vendorPG) With {.PG = InitializePG(vendorPG.PeerGroupNumber, _stateWidePeerGroupNumber, _stateWidePeerGroupName),
                                                                                                        .IncludeInPrint = If(thisVendor.cVendorOperationsReadOnlyList.Count > 0 AndAlso thisVendor.cVendorOperationsReadOnlyList(0).PriceSurveyPrintIn.HasValue, thisVendor.cVendorOperationsReadOnlyList(0).PriceSurveyPrintIn.Value, False),
                                                                                                        .LaID = agency.FFLocalAgencyID.ToString.PadLeft(2, "0"c),
                                                                                                        .LaName = agency.LocalAgency_FFID_Name}
        Dim surveyVendorListSorted = From surveyVendor In surveyVendorList Order By surveyVendor.SortString

        newPriceSurvey.PotentialSurveyVendorList = New ClientList(Of cSurveyVendor)
        newPriceSurvey.PotentialSurveyVendorList.AddRange(surveyVendorListSorted)

        Return newPriceSurvey
    End Function

    ''' <summary>
    ''' Value True adds the vendor: a record in the deleted list is moved back so it isn't
    ''' duplicated, otherwise a copy of item is added. Value False removes it from both lists; only
    ''' records that aren't new go to the deleted list, and new ones are simply dropped.
    ''' </summary>
    Public Sub UpdateSurveyVendorList(ByVal value As Boolean, ByVal priceSurvey As cPriceSurvey, ByVal item As cSurveyVendor)
        If priceSurvey IsNot Nothing Then
            Dim foundItem As cSurveyVendor
            If value Then
                foundItem = priceSurvey.cSurveyVendorDeletedList.FirstOrDefault(Function(surveyVendor) surveyVendor.Vend_ID.Equals(item.Vend_ID))

                If foundItem IsNot Nothing Then
                    priceSurvey.cSurveyVendorDeletedList.Remove(foundItem)
                    priceSurvey.cSurveyVendorList.Add(foundItem)
                    priceSurvey.IncludedSurveyVendorList.Add(foundItem)
                Else
                    foundItem = CreateNewSurveyVendor(item)

                    priceSurvey.cSurveyVendorList.Add(foundItem)
                    priceSurvey.IncludedSurveyVendorList.Add(foundItem)
                End If
            Else
                foundItem = priceSurvey.cSurveyVendorList.FirstOrDefault(Function(surveyVendor) surveyVendor.Vend_ID.Equals(item.Vend_ID))
                If foundItem IsNot Nothing Then
                    priceSurvey.cSurveyVendorList.Remove(foundItem)
                    If Not foundItem.IsNew Then
                        priceSurvey.cSurveyVendorDeletedList.Add(foundItem)
                    End If
                End If

                foundItem = priceSurvey.IncludedSurveyVendorList.FirstOrDefault(Function(surveyVendor) surveyVendor.Vend_ID.Equals(item.Vend_ID))
                If foundItem IsNot Nothing Then
                    priceSurvey.IncludedSurveyVendorList.Remove(foundItem)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Filters the potential list from a snapshot taken on the first call, so filters never stack.
    ''' Guid.Empty means no filter. Example: agency set and peer group empty fails the first three
    ''' cases and reaches Case Else, filtering by agency only.
    ''' </summary>
    Private Sub FilterPotentialSurveyVendors(ByVal priceSurvey As cPriceSurvey, ByVal agencyId As Guid, ByVal pgId As Guid)
        If priceSurvey IsNot Nothing AndAlso (priceSurvey.PotentialSurveyVendorList.Count > 0 OrElse priceSurvey.SavedPotentialSurveyVendorList.Count > 0) Then
            If priceSurvey.SavedPotentialSurveyVendorList.Count = 0 Then
                priceSurvey.SavedPotentialSurveyVendorList.AddRange(priceSurvey.PotentialSurveyVendorList)
            End If

            Dim surveyVendorList1 As IEnumerable(Of cSurveyVendor) = Nothing

            ' Select Case True takes the first case whose condition is True.
            Select Case True
                Case agencyId.Equals(Guid.Empty) AndAlso pgId.Equals(Guid.Empty)
                    surveyVendorList1 = priceSurvey.SavedPotentialSurveyVendorList.AsEnumerable
                Case Not (agencyId.Equals(Guid.Empty)) AndAlso Not (pgId.Equals(Guid.Empty))
                    surveyVendorList1 = From vendor In priceSurvey.SavedPotentialSurveyVendorList
                                        Where vendor.LaGuid.Equals(agencyId) AndAlso vendor.PeerGroupID.Equals(pgId)
                Case agencyId.Equals(Guid.Empty)
                    surveyVendorList1 = From vendor In priceSurvey.SavedPotentialSurveyVendorList
                                        Where vendor.PeerGroupID.Equals(pgId)
                Case Else
                    surveyVendorList1 = From vendor In priceSurvey.SavedPotentialSurveyVendorList
                                        Where vendor.LaGuid.Equals(agencyId)
            End Select

            ' The query reads the snapshot, not this list, so clearing first is safe for the lazy
            ' evaluation in AddRange.
            priceSurvey.PotentialSurveyVendorList.Clear()
            priceSurvey.PotentialSurveyVendorList.AddRange(surveyVendorList1)
        End If
    End Sub

    ''' <summary>
    ''' Same snapshot scheme as FilterPotentialSurveyVendors, applied to the included list; with
    ''' both IDs empty the full snapshot is restored.
    ''' </summary>
    Private Sub FilterIncludedSurveyVendors(ByVal priceSurvey As cPriceSurvey, ByVal agencyId As Guid, ByVal pgId As Guid)
        If priceSurvey IsNot Nothing AndAlso (priceSurvey.IncludedSurveyVendorList.Count > 0 OrElse priceSurvey.SavedIncludedSurveyVendorList.Count > 0) Then
            If priceSurvey.SavedIncludedSurveyVendorList.Count = 0 Then
                priceSurvey.SavedIncludedSurveyVendorList.AddRange(priceSurvey.IncludedSurveyVendorList)
            End If

            If agencyId.Equals(Guid.Empty) AndAlso pgId.Equals(Guid.Empty) Then
                priceSurvey.IncludedSurveyVendorList.Clear()
                priceSurvey.IncludedSurveyVendorList.AddRange(priceSurvey.SavedIncludedSurveyVendorList)
            Else
                Dim surveyVendorList1 As IEnumerable(Of cSurveyVendor) = Nothing

                Select Case True
                    Case Not (agencyId.Equals(Guid.Empty)) AndAlso Not (pgId.Equals(Guid.Empty))
                        surveyVendorList1 = From vendor In priceSurvey.SavedIncludedSurveyVendorList
                                            Where vendor.LaGuid.Equals(agencyId) AndAlso vendor.PeerGroupID.Equals(pgId)
                    Case agencyId.Equals(Guid.Empty)
                        surveyVendorList1 = From vendor In priceSurvey.SavedIncludedSurveyVendorList
                                            Where vendor.PeerGroupID.Equals(pgId)
                    Case Else
                        surveyVendorList1 = From vendor In priceSurvey.SavedIncludedSurveyVendorList
                                            Where vendor.LaGuid.Equals(agencyId)
                End Select

                priceSurvey.IncludedSurveyVendorList.Clear()
                priceSurvey.IncludedSurveyVendorList.AddRange(surveyVendorList1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Filters every other survey's included list in its own task, whatever the current edit mode.
    ''' Before starting, it waits for that survey's build task, since that task clears and refills
    ''' the included list, and for its previous filter task.
    ''' </summary>
    Private Sub FilterAllSurveyVendors(ByVal currentPriceSurvey As cPriceSurvey, ByVal agencyId As Guid, ByVal pgId As Guid)
        Try
            If Me._filterTasks Is Nothing Then
                Me._filterTasks = New Dictionary(Of Guid, Task)
            End If

            Me.Data.cPriceSurveyList.ForEach(Sub(priceSurvey)
                                                 If priceSurvey IsNot currentPriceSurvey Then
                                                     If Me._tasks IsNot Nothing AndAlso Me._tasks.ContainsKey(priceSurvey.ID) AndAlso Not Me._tasks(priceSurvey.ID).IsCompleted Then
                                                         SpinWait.SpinUntil(Function() Me._tasks(priceSurvey.ID).IsCompleted)
                                                     End If

                                                     If Me._filterTasks.ContainsKey(priceSurvey.ID) AndAlso Not Me._filterTasks(priceSurvey.ID).IsCompleted Then
                                                         SpinWait.SpinUntil(Function() Me._filterTasks(priceSurvey.ID).IsCompleted)
                                                     End If

                                                     Dim thisTask As Task = Task.Factory.StartNew(Sub() Me.FilterIncludedSurveyVendors(priceSurvey, agencyId, pgId))

                                                     If Not Me._filterTasks.ContainsKey(priceSurvey.ID) Then
                                                         Me._filterTasks.Add(priceSurvey.ID, thisTask)
                                                     Else
                                                         Me._filterTasks(priceSurvey.ID) = thisTask
                                                     End If
                                                 End If
                                             End Sub)
        Catch ex As AggregateException
            ' Flattens nested AggregateExceptions before rethrowing; other exceptions are rethrown
            ' with their stack intact.
            Throw ex.Flatten
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Edit mode filters the current survey's potential list; otherwise it filters its included
    ''' list.
    ''' </summary>
    Public Sub FilterSurveyVendors(ByVal priceSurvey As cPriceSurvey, ByVal agencyId As Guid, ByVal pgId As Guid, ByVal editMode As Boolean)
        If editMode Then
            FilterPotentialSurveyVendors(priceSurvey, agencyId, pgId)
        Else
            FilterIncludedSurveyVendors(priceSurvey, agencyId, pgId)
        End If

        ' The current survey is filtered synchronously; the others are filtered in the
        ' background, and PrepareToSave and PrepareToClose wait for that pass. A pass starts once
        ' the one before it has ended, as both use _filterTasks.
        If _filterTask Is Nothing Then
            _filterTask = Task.Factory.StartNew(Sub() FilterAllSurveyVendors(priceSurvey, agencyId, pgId))
        Else
            ' ContinueWith runs the next pass whether the previous one faulted or not, and that
            ' fault is not rethrown here.
            _filterTask = _filterTask.ContinueWith(Sub(previous) FilterAllSurveyVendors(priceSurvey, agencyId, pgId))
        End If
    End Sub

    Public Function CreateNewSurveyVendor(ByVal item As cSurveyVendor) As cSurveyVendor
        ' Copies item through cSurveyVendor's copy constructor.
        Dim lNewItem As New cSurveyVendor(item)
        Return lNewItem
    End Function

#End Region

    ''' <summary>
    ''' Fills _localAgencies by the user's update level (when they can edit) or view level. None and
    ''' update-level Self append to the current list, adding a blank agency whose ID is Guid.Empty,
    ''' the value the filters treat as no agency filter. Other levels replace the list with the
    ''' service's result. Without access it returns the list unchanged.
    ''' </summary>
    Public ReadOnly Property GetMyLocalAgencies(ByVal viewName As String) As ClientList(Of cLocalAgency)
        Get
            Dim agencyId As Guid = Me.WorkItem.Services.Get(Of ILoginService)(True).GetUserApplicationSetting().LAID
            Dim localAgencyService As ILocalAgencyService = Me.WorkItem.Services.Get(Of ILocalAgencyService)()
            Dim securityService As ISecurityService = Me.WorkItem.Services.Get(Of ISecurityService)()

            Dim userAccess As IUnitAccess = MyBase.GetAccess(viewName, agencyId)

            If userAccess IsNot Nothing Then
                If userAccess.CanEdit Then
                    Select Case securityService.GetUpdatePermissionLevel(viewName)
                        Case Level.None
                            'New empty client.
                            Dim agency As New cLocalAgency()
                            agency.ID = Guid.Empty
                            agency.FFLocalAgencyID = 0
                            agency.Name = String.Empty
                            _localAgencies.Add(agency)
                        Case Level.Self
                            Dim loginService As ILoginService = Me.WorkItem.Services.Get(Of ILoginService)()

                            Dim userAgency As cLocalAgency = localAgencyService.GetLocalAgency(agencyId)
                            If _localAgencies Is Nothing Then
                                _localAgencies = New ClientList(Of cLocalAgency)
                            End If

                            'New empty client.
                            Dim agency As New cLocalAgency()
                            agency.ID = Guid.Empty
                            agency.FFLocalAgencyID = 0
                            agency.Name = String.Empty
                            _localAgencies.Add(agency)

                            'Add the user's Local Agency.
                            _localAgencies.Add(userAgency)
                        Case Level.Dependent
                            _localAgencies = localAgencyService.GetMyLocalAgencies(True)
                        Case Else
                    End Select
                Else
                    Select Case securityService.GetViewPermissionLevel(viewName)
                        Case Level.None
                            'New empty client.
                            Dim agency As New cLocalAgency()
                            agency.ID = Guid.Empty
                            agency.FFLocalAgencyID = 0
                            agency.Name = String.Empty
                            _localAgencies.Add(agency)
                        Case Level.Self
                            _localAgencies = localAgencyService.GetMyLocalAgencies(True)
                        Case Level.Dependent
                            _localAgencies = localAgencyService.GetLocalAgencies(True)
                        Case Else
                    End Select
                End If
            End If

            Return _localAgencies
        End Get
    End Property

    Public Function PeerGroupTypeCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return GetCodes(CodeType.PeerGroupType, activeOnly, withBlank)
    End Function

    ''' <summary>
    ''' Returns the index of the survey with the given ID. While _tasks is Nothing, it first starts
    ''' the active-food checks and the vendor list builds with that survey as current. With no
    ''' surveys it returns Nothing, which is 0 for Int32.
    ''' </summary>
    Public Function MakeCurrent(ByVal id As Guid) As Int32
        Dim priceSurvey As cPriceSurvey = Nothing
        If Me.Data IsNot Nothing AndAlso Me.Data.cPriceSurveyList IsNot Nothing AndAlso Me.Data.cPriceSurveyList.Count > 0 Then

            priceSurvey = Me.Data.cPriceSurveyList.FirstOrDefault(Function(survey) survey.ID.Equals(id))

            If _tasks Is Nothing Then
                DetermineSurveyListActiveFoods()
                InitializeIncludedSurveyVendorList(priceSurvey, True)
            End If

            Return Me.Data.cPriceSurveyList.IndexOf(priceSurvey)
        End If

        Return Nothing
    End Function

    Protected Overrides Sub PrepareControls()
        MyBase.View.PrepareControls()
    End Sub

    ''' <summary>
    ''' Before the base save, it spins until every survey list task, then every vendor list task,
    ''' then the filter chain has completed, faulted or been canceled. It then clears and nulls
    ''' those fields so the next MakeCurrent starts the work again.
    ''' </summary>
    Protected Overrides Sub PrepareToSave()
        If Me._surveyListTasks IsNot Nothing Then
            Dim complete As Boolean = False
            ' Rescans from the start after each unfinished task and doesn't sleep, so the thread
            ' stays busy until all are done.
            While Not complete
                complete = True
                For Each theTask In Me._surveyListTasks.Values
                    If Not theTask.IsCompleted AndAlso Not theTask.IsFaulted AndAlso Not theTask.IsCanceled Then
                        complete = False
                        Exit For
                    End If
                Next
            End While

            Me._surveyListTasks.Clear()
            Me._surveyListTasks = Nothing
        End If

        If Me._tasks IsNot Nothing Then
            Dim complete As Boolean = False

            While Not complete
                complete = True
                For Each theTask In Me._tasks.Values
                    If Not theTask.IsCompleted AndAlso Not theTask.IsFaulted AndAlso Not theTask.IsCanceled Then
                        complete = False
                        Exit For
                    End If
                Next
            End While

            Me._tasks.Clear()
            Me._tasks = Nothing
        End If

        If Me._filterTask IsNot Nothing Then
            SpinWait.SpinUntil(Function() isFIlterTaskCompleted())

            If Me._filterTasks IsNot Nothing Then
                Me._filterTasks.Clear()
                Me._filterTasks = Nothing
            End If

            Me._filterTask = Nothing
        End If

        MyBase.PrepareToSave()
    End Sub

    ''' <summary>
    ''' Reads _filterTask directly; callers must check it isn't Nothing first.
    ''' </summary>
    Private Function isFIlterTaskCompleted() As Boolean
        Return Me._filterTask.IsCompleted OrElse Me._filterTask.IsFaulted OrElse Me._filterTask.IsCanceled
    End Function

    ''' <summary>
    ''' Same waits as PrepareToSave, but the base close runs first and the view's PrepareToClose
    ''' runs last.
    ''' </summary>
    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()

        If Me._surveyListTasks IsNot Nothing Then
            Dim complete As Boolean = False

            While Not complete
                complete = True
                For Each theTask In Me._surveyListTasks.Values
                    If Not theTask.IsCompleted AndAlso Not theTask.IsFaulted AndAlso Not theTask.IsCanceled Then
                        complete = False
                        Exit For
                    End If
                Next
            End While

            Me._surveyListTasks.Clear()
            Me._surveyListTasks = Nothing
        End If

        If Me._tasks IsNot Nothing Then
            Dim complete As Boolean = False

            While Not complete
                complete = True
                For Each theTask In Me._tasks.Values
                    If Not theTask.IsCompleted AndAlso Not theTask.IsFaulted AndAlso Not theTask.IsCanceled Then
                        complete = False
                        Exit For
                    End If
                Next
            End While

            Me._tasks.Clear()
            Me._tasks = Nothing
        End If

        If Me._filterTask IsNot Nothing Then
            SpinWait.SpinUntil(Function() isFIlterTaskCompleted())

            If Me._filterTasks IsNot Nothing Then
                Me._filterTasks.Clear()
                Me._filterTasks = Nothing
            End If

            Me._filterTask = Nothing
        End If

        MyBase.View.PrepareToClose()
    End Sub

    Public Overrides Sub SetViewContext()
        ' Captures the guid that BindViewWithContext later passes to the view.
        Me._mainViewedGuid = MyBase.View.CurrentMainViewedGuid
    End Sub

    Protected Overrides Sub SetViewFocus()
        MyBase.View.SetFocus()
    End Sub

    Public Function SurveyTypeCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        Return GetCodes(CodeType.SurveyType, activeOnly, withBlank)
    End Function

    ''' <summary>
    ''' Starts the active-food checks only if no background survey list task has been started;
    ''' _surveyListTask is set only when such a task starts.
    ''' </summary>
    Public Sub StartLoadingSurveyList()
        If Me._surveyListTask Is Nothing Then
            DetermineSurveyListActiveFoods()
        End If
    End Sub

    ''' <summary>
    ''' Returns True for a Nothing survey, otherwise whatever ShowValidationResults returns.
    ''' IsEbtFoodDelivery is set before validation so rules reading it see the current value. A list
    ''' with an inactive food adds message "20015". A list not evaluated yet adds "20016" only while
    ''' the last started list task is still running.
    ''' </summary>
    Public Function Validate(ByVal priceSurvey As cPriceSurvey)
        Dim result As Boolean = True

        If Not priceSurvey Is Nothing Then
            priceSurvey.IsEbtFoodDelivery = IsEbtFoodDelivery()

            Dim results As ValidationResults = Validation.Validate(priceSurvey)
            If Not priceSurvey.SL_ID.Equals(Guid.Empty) Then
                Dim surveyList As cSurveyList = GetSurvey(priceSurvey.SL_ID)

                If surveyList.OneOrMoreInactiveFoods.HasValue Then
                    If surveyList.OneOrMoreInactiveFoods.Value Then
                        results.AddResult(New WICValidationResult(New List(Of String), "20015", Me, "Survey List Validate"))
                    End If
                Else
                    ' Tests the most recently started list task, which may not be the one
                    ' evaluating this survey's list.
                    If Me._surveyListTask IsNot Nothing AndAlso Not Me._surveyListTask.IsCompleted AndAlso Not Me._surveyListTask.IsFaulted Then
                        results.AddResult(New WICValidationResult(New List(Of String), "20016", Me, "Survey List Validate"))
                    End If
                End If
            End If

            result = MyBase.ShowValidationResults(results)
        End If

        Return result
    End Function

    Public Overrides Function GetAccess(ByVal unitName As String) As IUnitAccess
        ' Access is checked against the local agency in the user's application settings.
        Dim agencyId As Guid = Me.WorkItem.Services.Get(Of ILoginService)(True).GetUserApplicationSetting().LAID

        Return MyBase.GetAccess(unitName, agencyId)
    End Function
End Class
