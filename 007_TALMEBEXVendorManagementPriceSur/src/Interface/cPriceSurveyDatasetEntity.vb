Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

    ''' <summary>
    ''' Everything the price survey screens load and save: survey lists, price surveys, the survey
    ''' products priced so far, the container peer group prices (current and past) and, read-only,
    ''' the detail products, the vendors' peer groups and the detail products' peer group prices.
    ''' CurrentContainerPeerGroupList and PreviousContainerPeerGroupList are working lists of the
    ''' current and the previous price of each container and peer group; they are never sent to the
    ''' service and play no part in the save checks.
    ''' </summary>
    Public Class cPriceSurveyDatasetEntity

#Region "Private member variables"

        ''' <summary>
        ''' Not read by CheckIfSaveNeeded or RemoveUnchanged, so messages here never mark the
        ''' dataset as needing a save and are never pruned.
        ''' </summary>
        Dim _cServiceMessages As New ClientList(Of String)
        ''' <summary>
        ''' From here on, each stored entity type has a live list and a deleted list.
        ''' CheckIfSaveNeeded and RemoveUnchanged handle them in matching pairs, and a deleted
        ''' list's items count as pending work even when no live row changed.
        ''' </summary>
        Dim _cSurveyListList As New ClientList(Of cSurveyList)
        Dim _cSurveyListDeletedList As New ClientList(Of cSurveyList)
        Dim _cDetailProductsList As New ClientList(Of cDetailProducts)
        Dim _cDetailProductsDeletedList As New ClientList(Of cDetailProducts)
        Dim _cPeerGroupVendorList As New ClientList(Of cPeerGroupVendor)
        Dim _cPeerGroupVendorDeletedList As New ClientList(Of cPeerGroupVendor)
        Dim _cContainerPeerGroupReadOnlyList As New ClientList(Of cContainerPeerGroupReadOnly)
        Dim _cContainerPeerGroupReadOnlyDeletedList As New ClientList(Of cContainerPeerGroupReadOnly)
        Dim _cPriceSurveyList As New ClientList(Of cPriceSurvey)
        Dim _cPriceSurveyDeletedList As New ClientList(Of cPriceSurvey)
        Dim _cContainerPeerGroupList As New ClientList(Of cContainerPeerGroup)
        Dim _cContainerPeerGroupDeletedList As New ClientList(Of cContainerPeerGroup)
        Dim _cDetailProductPGReadOnlyList As New ClientList(Of cDetailProductPGReadOnly)
        Dim _cDetailProductPGReadOnlyDeletedList As New ClientList(Of cDetailProductPGReadOnly)
        Dim _cSurveyProductList As New ClientList(Of cSurveyProduct)
        Dim _cSurveyProductDeletedList As New ClientList(Of cSurveyProduct)
        ''' <summary>
        ''' These two are reachable only through read-only properties, so the list objects last as
        ''' long as the dataset and can only be changed in place; their GroupedContainerPeerGroup
        ''' rows are never pruned or disposed by this class.
        ''' </summary>
        Dim _CurrentContainerPeerGroupList As New ClientList(Of GroupedContainerPeerGroup)
        Dim _PreviousContainerPeerGroupList As New ClientList(Of GroupedContainerPeerGroup)

#End Region

#Region "Public Properties"

        Public Overridable Property cServiceMessages() As ClientList(Of String)
            Get
                Return _cServiceMessages
            End Get
            Set(ByVal Value As ClientList(Of String))
                _cServiceMessages = Value
            End Set
        End Property

        ''' <summary>
        ''' Like every list setter here, this swaps the whole list object: a reference taken earlier
        ''' still points at the old list, which CheckIfSaveNeeded and RemoveUnchanged then no longer
        ''' see. The value must not be Nothing, since both methods enumerate the list or read its
        ''' Count.
        ''' </summary>
        Public Overridable Property cSurveyListList() As ClientList(Of cSurveyList)
            Get
                Return _cSurveyListList
            End Get
            Set(ByVal Value As ClientList(Of cSurveyList))
                _cSurveyListList = Value
            End Set
        End Property

        Public Overridable Property cSurveyListDeletedList() As ClientList(Of cSurveyList)
            Get
                Return _cSurveyListDeletedList
            End Get
            Set(ByVal Value As ClientList(Of cSurveyList))
                _cSurveyListDeletedList = Value
            End Set
        End Property

        Public Overridable Property cDetailProductsList() As ClientList(Of cDetailProducts)
            Get
                Return _cDetailProductsList
            End Get
            Set(ByVal Value As ClientList(Of cDetailProducts))
                _cDetailProductsList = Value
            End Set
        End Property

        Public Overridable Property cDetailProductsDeletedList() As ClientList(Of cDetailProducts)
            Get
                Return _cDetailProductsDeletedList
            End Get
            Set(ByVal Value As ClientList(Of cDetailProducts))
                _cDetailProductsDeletedList = Value
            End Set
        End Property

        Public Overridable Property cPeerGroupVendorList() As ClientList(Of cPeerGroupVendor)
            Get
                Return _cPeerGroupVendorList
            End Get
            Set(ByVal Value As ClientList(Of cPeerGroupVendor))
                _cPeerGroupVendorList = Value
            End Set
        End Property

        Public Overridable Property cPeerGroupVendorDeletedList() As ClientList(Of cPeerGroupVendor)
            Get
                Return _cPeerGroupVendorDeletedList
            End Get
            Set(ByVal Value As ClientList(Of cPeerGroupVendor))
                _cPeerGroupVendorDeletedList = Value
            End Set
        End Property

        ''' <summary>
        ''' Despite the name, rows here take part in the save checks and pruning like any other
        ''' list: a new or changed row makes CheckIfSaveNeeded return True.
        ''' </summary>
        Public Overridable Property cContainerPeerGroupReadOnlyList() As ClientList(Of cContainerPeerGroupReadOnly)
            Get
                Return _cContainerPeerGroupReadOnlyList
            End Get
            Set(ByVal Value As ClientList(Of cContainerPeerGroupReadOnly))
                _cContainerPeerGroupReadOnlyList = Value
            End Set
        End Property

        Public Overridable Property cContainerPeerGroupReadOnlyDeletedList() As ClientList(Of cContainerPeerGroupReadOnly)
            Get
                Return _cContainerPeerGroupReadOnlyDeletedList
            End Get
            Set(ByVal Value As ClientList(Of cContainerPeerGroupReadOnly))
                _cContainerPeerGroupReadOnlyDeletedList = Value
            End Set
        End Property

        Public Overridable Property cPriceSurveyList() As ClientList(Of cPriceSurvey)
            Get
                Return _cPriceSurveyList
            End Get
            Set(ByVal Value As ClientList(Of cPriceSurvey))
                _cPriceSurveyList = Value
            End Set
        End Property

        Public Overridable Property cPriceSurveyDeletedList() As ClientList(Of cPriceSurvey)
            Get
                Return _cPriceSurveyDeletedList
            End Get
            Set(ByVal Value As ClientList(Of cPriceSurvey))
                _cPriceSurveyDeletedList = Value
            End Set
        End Property

        Public Overridable Property cContainerPeerGroupList() As ClientList(Of cContainerPeerGroup)
            Get
                Return _cContainerPeerGroupList
            End Get
            Set(ByVal Value As ClientList(Of cContainerPeerGroup))
                _cContainerPeerGroupList = Value
            End Set
        End Property

        Public Overridable Property cContainerPeerGroupDeletedList() As ClientList(Of cContainerPeerGroup)
            Get
                Return _cContainerPeerGroupDeletedList
            End Get
            Set(ByVal Value As ClientList(Of cContainerPeerGroup))
                _cContainerPeerGroupDeletedList = Value
            End Set
        End Property

        ''' <summary>
        ''' Checked and pruned like the editable lists as well, even though its class is read-only
        ''' by name.
        ''' </summary>
        Public Overridable Property cDetailProductPGReadOnlyList() As ClientList(Of cDetailProductPGReadOnly)
            Get
                Return _cDetailProductPGReadOnlyList
            End Get
            Set(ByVal Value As ClientList(Of cDetailProductPGReadOnly))
                _cDetailProductPGReadOnlyList = Value
            End Set
        End Property

        Public Overridable Property cDetailProductPGReadOnlyDeletedList() As ClientList(Of cDetailProductPGReadOnly)
            Get
                Return _cDetailProductPGReadOnlyDeletedList
            End Get
            Set(ByVal Value As ClientList(Of cDetailProductPGReadOnly))
                _cDetailProductPGReadOnlyDeletedList = Value
            End Set
        End Property

        Public Overridable Property cSurveyProductList() As ClientList(Of cSurveyProduct)
            Get
                Return _cSurveyProductList
            End Get
            Set(ByVal Value As ClientList(Of cSurveyProduct))
                _cSurveyProductList = Value
            End Set
        End Property

        Public Overridable Property cSurveyProductDeletedList() As ClientList(Of cSurveyProduct)
            Get
                Return _cSurveyProductDeletedList
            End Get
            Set(ByVal Value As ClientList(Of cSurveyProduct))
                _cSurveyProductDeletedList = Value
            End Set
        End Property

        ''' <summary>
        ''' The newest price of each container and peer group.
        ''' </summary>
        Public ReadOnly Property CurrentContainerPeerGroupList() As ClientList(Of GroupedContainerPeerGroup)
            Get
                Return _CurrentContainerPeerGroupList
            End Get
        End Property

        ''' <summary>
        ''' The second newest price of each container and peer group that has had more than one.
        ''' </summary>
        Public ReadOnly Property PreviousContainerPeerGroupList() As ClientList(Of GroupedContainerPeerGroup)
            Get
                Return _PreviousContainerPeerGroupList
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' True when any row of any stored list needs saving, or any deleted list holds an item.
        ''' Stops at the first hit.
        ''' </summary>
        Public Overridable Function CheckIfSaveNeeded() As Boolean
            ' The loops run list by list in the same order as RemoveUnchanged; the order only
            ' decides how soon a hit is found, not the result.
            For Each item As cSurveyList In _cSurveyListList
                If item.CheckIfSaveNeeded() Then Return True
            Next
            For Each item As cDetailProducts In _cDetailProductsList
                If item.CheckIfSaveNeeded() Then Return True
            Next
            For Each item As cPeerGroupVendor In _cPeerGroupVendorList
                If item.CheckIfSaveNeeded() Then Return True
            Next
            For Each item As cContainerPeerGroupReadOnly In _cContainerPeerGroupReadOnlyList
                If item.CheckIfSaveNeeded() Then Return True
            Next
            ' cPriceSurvey's own check also walks its survey vendors and results and their deleted
            ' lists, so a single changed survey vendor is enough to return True here even when the
            ' survey row itself is unchanged.
            For Each item As cPriceSurvey In _cPriceSurveyList
                If item.CheckIfSaveNeeded() Then Return True
            Next
            For Each item As cContainerPeerGroup In _cContainerPeerGroupList
                If item.CheckIfSaveNeeded() Then Return True
            Next
            For Each item As cDetailProductPGReadOnly In _cDetailProductPGReadOnlyList
                If item.CheckIfSaveNeeded() Then Return True
            Next
            ' Survey products are the last live list checked; the deleted lists are looked at only
            ' after all eight live lists pass.
            For Each item As cSurveyProduct In _cSurveyProductList
                If item.CheckIfSaveNeeded() Then Return True
            Next
            ' Reached only when no live row needs saving. A deleted list that still holds items
            ' counts even if they are all isNew: one isNew survey list sitting in
            ' _cSurveyListDeletedList makes this return True until RemoveUnchanged drops it.
            Return _cSurveyListDeletedList.Count > 0 OrElse _
                _cDetailProductsDeletedList.Count > 0 OrElse _
                _cPeerGroupVendorDeletedList.Count > 0 OrElse _
                _cContainerPeerGroupReadOnlyDeletedList.Count > 0 OrElse _
                _cPriceSurveyDeletedList.Count > 0 OrElse _
                _cContainerPeerGroupDeletedList.Count > 0 OrElse _
                _cDetailProductPGReadOnlyDeletedList.Count > 0 OrElse _
                _cSurveyProductDeletedList.Count > 0
        End Function

        ''' <summary>
        ''' Drops and disposes rows with nothing to save, and deleted rows that were never saved,
        ''' from every stored list. Returns True only when nothing is left to send.
        ''' </summary>
        Public Overridable Function RemoveUnchanged() As Boolean
            ' Each pair is pruned by its own If statement, so all eight pairs are pruned even
            ' after one has left rows behind; retVal only records that something stayed.
            Dim retVal As Boolean = True

            If Not PruneList(_cSurveyListList, _cSurveyListDeletedList, Function(item) item.RemoveUnchanged()) Then retVal = False
            If Not PruneList(_cDetailProductsList, _cDetailProductsDeletedList, Function(item) item.RemoveUnchanged()) Then retVal = False
            If Not PruneList(_cPeerGroupVendorList, _cPeerGroupVendorDeletedList, Function(item) item.RemoveUnchanged()) Then retVal = False
            If Not PruneList(_cContainerPeerGroupReadOnlyList, _cContainerPeerGroupReadOnlyDeletedList, Function(item) item.RemoveUnchanged()) Then retVal = False
            ' cPriceSurvey.RemoveUnchanged first prunes the survey's own vendor and result lists
            ' and returns True only when the survey is unchanged and all four nested lists end
            ' empty. Only then is the survey removed and disposed here, so a survey with one
            ' changed vendor stays, carrying just that vendor.
            If Not PruneList(_cPriceSurveyList, _cPriceSurveyDeletedList, Function(item) item.RemoveUnchanged()) Then retVal = False
            If Not PruneList(_cContainerPeerGroupList, _cContainerPeerGroupDeletedList, Function(item) item.RemoveUnchanged()) Then retVal = False
            If Not PruneList(_cDetailProductPGReadOnlyList, _cDetailProductPGReadOnlyDeletedList, Function(item) item.RemoveUnchanged()) Then retVal = False
            ' The calls are independent, so reordering these lines would change only the order in
            ' which rows are disposed, not the returned value.
            If Not PruneList(_cSurveyProductList, _cSurveyProductDeletedList, Function(item) item.RemoveUnchanged()) Then retVal = False
            Return retVal
        End Function

        ''' <summary>
        ''' Prunes one live/deleted pair. The index advances only when an item stays, because
        ''' RemoveAt shifts the next item into its slot.
        ''' </summary>
        Private Shared Function PruneList(Of T As cWICBusinessObject)(ByVal list As ClientList(Of T), ByVal deletedList As ClientList(Of T), ByVal isUnchanged As Func(Of T, Boolean)) As Boolean
            Dim retVal As Boolean = True

            Dim i As Integer = 0
            ' Count is read again on every pass because RemoveAt shrinks the list. With [A
            ' unchanged, B unchanged, C changed]: i=0 removes A, i=0 removes B, i=0 keeps C and
            ' moves to 1, and the loop ends with only C left and retVal False.
            While i <= list.Count - 1
                ' isUnchanged is the item's own RemoveUnchanged, passed in by the caller so one
                ' method serves all eight entity types; the constraint T As cWICBusinessObject is
                ' what allows isNew and Dispose below.
                If isUnchanged(list.Item(i)) Then
                    Dim c As T = list.Item(i)
                    ' The item leaves the list before Dispose is called on it, so the list never
                    ' holds a disposed item.
                    list.RemoveAt(i)
                    c.Dispose()
                Else
                    i += 1
                    retVal = False
                End If
            End While

            i = 0
            While i <= deletedList.Count - 1
                ' Only isNew decides here and isUnchanged is not applied, so a deleted row that is
                ' not isNew stays whatever its change state and keeps the result False.
                If deletedList.Item(i).isNew Then
                    Dim c As T = deletedList.Item(i)
                    deletedList.RemoveAt(i)
                    c.Dispose()
                Else
                    i += 1
                    retVal = False
                End If
            End While

            ' True only when both lists ended empty, because every item that stays sets retVal to
            ' False.
            Return retVal
        End Function

#End Region

    End Class

End Namespace
