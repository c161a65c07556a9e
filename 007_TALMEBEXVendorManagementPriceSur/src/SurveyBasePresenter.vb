' Serves price-survey views by reading the dataset held by the injected Context and filling gaps
' from food rule, code, peer group, local agency, login and system parameter services, caching
' most lookups in fields. Vendors and detail-product supplements load on background tasks that
' callers poll or spin-wait on, so GetDetailProducts must run before PopulateSurveyListDetails.
' Container peer group rows are split into a current and a previous entry per container and peer
' group pair, both in the dataset's grouped lists and in private caches rebuilt after a save or
' when ReadSurvey is set. UpdateSurveyProducts writes a survey vendor's edited products back.
Imports TALMEBEX
Imports Microsoft.Practices.CompositeUI
Imports System.Windows.Forms

Imports VendorManagementProxy = VendorManagementProxyService

''' <summary>
''' Generic only so the base presenter can be typed to its view; nothing in this class touches TView
''' directly.
''' </summary>
Public Class SurveyBasePresenter(Of TView)
    Inherits VMViewModule.BasePresenter(Of TView)

#Region "Declarations"
    Private _appUserSetting As Infrastructure.Interface.BusinessEntities.cUserApplicationSettings
    Private _codeService As CodeController.Interface.Services.ICodeService


    ''' <summary>
    ''' Cache holding the first row kept for each container and peer group pair by
    ''' PopulateContainerPeerGroupCollections. Nothing means it must be rebuilt on the next read;
    ''' AfterSaveData and the ReadSurvey check both reset it to Nothing.
    ''' </summary>
    Private _currentContainerPeerGroupsRo As Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly)
    Private _context As Context
    Private _containers As Infrastructure.Interface.BusinessEntities.ClientList(Of FoodRuleController.Interface.BusinessEntities.cProdContainerReadOnly)
    Private _detailProducts As Infrastructure.Interface.BusinessEntities.ClientList(Of FoodRuleController.Interface.BusinessEntities.cDetailProductReadOnly)
    Private _foodRuleService As FoodRuleController.Interface.Services.IFoodRuleService
    ''' <summary>
    ''' These three nullable flags cache answers derived from system parameters. Nothing means the
    ''' parameter has not been read yet; once set, the answer is kept for the presenter's lifetime.
    ''' </summary>
    Private _isEbtFoodDelivery As Nullable(Of Boolean)
    Private _isMaxPricing As Nullable(Of Boolean)
    Private _isPercentPricing As Nullable(Of Boolean)
    Private _localAgency As LAClinicCountiesController.Interface.BusinessEntities.cLocalAgency
    ''' <summary>
    ''' History of survey products for the survey vendor last passed to InitializeSurveyProducts or
    ''' InitializeSurveyProductsForCalc; each of those calls replaces it.
    ''' </summary>
    Private _surveyProductsForVendor As VendorManagement.PriceSurveys.Interface.BusinessEntities.cPriceSurveyDatasetEntity

    ''' <summary>
    ''' Cache of the second row kept per container and peer group pair, filled together with the
    ''' current cache in one pass.
    ''' </summary>
    Private _previousContainerPeerGroupsRo As Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly)
    Private _categoryList As Infrastructure.Interface.BusinessEntities.ClientList(Of FoodRuleController.Interface.BusinessEntities.cFoodCategoryReadOnly)
    ''' <summary>
    ''' Full category list loaded once with activeOnly and withBlank both False, shared by
    ''' GetFoodCategoryName and GetFoodCategory.
    ''' </summary>
    Private _allCategoriesNoBlanks As Infrastructure.Interface.BusinessEntities.ClientList(Of FoodRuleController.Interface.BusinessEntities.cFoodCategoryReadOnly)
    ''' <summary>
    ''' Lazily copied from the dataset by GetPeerGroupVendor; an empty list is treated like Nothing
    ''' and copied again.
    ''' </summary>
    Private _peerGroupVendorList As Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cPeerGroupVendor)
    ''' <summary>
    ''' Wrapped product list built by PopulateProductReadOnlyPlusList; GetProducts filters and sorts
    ''' from it.
    ''' </summary>
    Private _productReadOnlyPlusList As Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cProductReadOnlyPlus)
#End Region

    ''' <summary>
    ''' Task started by GetDetailProducts. PopulateSurveyListDetails and InitializeSurveyProducts
    ''' wait on it before reading the supplement lists it fills.
    ''' </summary>
    Protected WithEvents _dptask As System.Threading.Tasks.Task
    ''' <summary>
    ''' Created and filled on the worker thread inside the detail-product task. The list is assigned
    ''' before it is filled, so a reader that sees it non-null must still wait for _dptask to
    ''' finish.
    ''' </summary>
    Protected _dpSupplements As Infrastructure.Interface.BusinessEntities.ClientList(Of FoodRuleController.Interface.BusinessEntities.cDPSupplement)
    Protected _dpSupplementPlusList As Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cDPSupplementPlus)
    Protected _vendors As Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.DataModule.Interface.BusinessEntities.cVendorReadOnly)
    Protected _vendorTask As System.Threading.Tasks.Task
    Protected _pgTask As System.Threading.Tasks.Task

    ''' <summary>
    ''' Nullable so the parameter is read only on the first call to GetStatewidePeerGroupNumber.
    ''' </summary>
    Private _stateWidePeerGroupNumber As Integer?
    Private _stateWidePeerGroupName As String
    ''' <summary>
    ''' Its token is passed to the detail-product task and checked inside the task's loop;
    ''' cancelling this source before the task starts leaves it cancelled, and cancelling mid-loop
    ''' ends the task normally with partial supplement lists.
    ''' </summary>
    Protected _tokenSource As New Threading.CancellationTokenSource()
    Protected _token As Threading.CancellationToken = _tokenSource.Token()

    ''' <summary>
    ''' Dropping both caches forces the next current or previous lookup to rebuild them from the
    ''' dataset as it stands after saving.
    ''' </summary>
    Private Sub AfterSaveData()

        _currentContainerPeerGroupsRo = Nothing
        _previousContainerPeerGroupsRo = Nothing

    End Sub

    ''' <summary>
    ''' Injected by the composite UI container; GetCodes relies on it being set before any code list
    ''' is requested.
    ''' </summary>
    <ServiceDependency()> _
    Public WriteOnly Property CodeService() As CodeController.Interface.Services.ICodeService
        Set(ByVal value As CodeController.Interface.Services.ICodeService)
            _codeService = value
        End Set
    End Property

    'My wic session context
    <ServiceDependency()> _
    Public Property Context() As Context
        Get
            Return _context
        End Get
        Set(ByVal value As Context)
            _context = value
        End Set
    End Property

    'My working dataset
    Public ReadOnly Property Data() As VendorManagement.PriceSurveys.Interface.BusinessEntities.cPriceSurveyDatasetEntity
        Get
            ' Each read asks the context again, so this presenter keeps no copy of the dataset
            ' itself.
            Return Me.Context.GetData
        End Get
    End Property

    ''' <summary>
    ''' Returns only the value cached by GetStatewidePeerGroupNumber, which IsDataAvailable also
    ''' calls; while the cache is empty the Nothing Integer? cannot convert to Integer, so read this
    ''' after one of those calls.
    ''' </summary>
    Public ReadOnly Property StatewidePeerGroupNumber() As Integer
        Get
            Return _stateWidePeerGroupNumber
        End Get
    End Property

    ''' <summary>
    ''' Nothing until GetStatewidePeerGroupName or IsDataAvailable has run; it is not loaded on
    ''' demand here.
    ''' </summary>
    Public ReadOnly Property StatewidePeerGroupName() As String
        Get
            Return _stateWidePeerGroupName
        End Get
    End Property

    ''' <summary>
    ''' Exposes the base class's Save to callers outside the presenter hierarchy and passes its
    ''' result through unchanged.
    ''' </summary>
    Public Function DoSave() As Boolean
        Return Save()
    End Function

    <ServiceDependency()> _
    Public WriteOnly Property FoodRuleService() As FoodRuleController.Interface.Services.IFoodRuleService
        Set(ByVal value As FoodRuleController.Interface.Services.IFoodRuleService)
            _foodRuleService = value
        End Set
    End Property

    ''' <summary>
    ''' Fetches the agency only when none is cached or the cached one has a different ID, so setting
    ''' the same ID again costs no service call. A value set here takes the place of the login
    ''' user's agency used by LocalAgency.
    ''' </summary>
    Public WriteOnly Property VendorLocalAgency() As System.Guid
        Set(ByVal value As Guid)
            If _localAgency Is Nothing Then
                _localAgency = GetLocalAgency(value)
            Else
                If _localAgency.ID.Equals(value) = False Then
                    _localAgency = GetLocalAgency(value)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Holds whatever history the last InitializeSurveyProducts call loaded; Nothing before the
    ''' first call.
    ''' </summary>
    Protected ReadOnly Property SurveyProductsForVendor() As VendorManagement.PriceSurveys.Interface.BusinessEntities.cPriceSurveyDatasetEntity
        Get
            Return _surveyProductsForVendor
        End Get
    End Property
    ''' <summary>
    ''' LocalAgency loads the agency on first use, so the address getters work even if
    ''' VendorLocalAgency was never set.
    ''' </summary>
    Public Function GetAgencyVendorManagerAddr1() As String
        Return LocalAgency.StreetAddrLine1
    End Function

    Public Function GetAgencyVendorManagerAddr2() As String
        Return LocalAgency.StreetAddrLine2
    End Function

    ''' <summary>
    ''' False while the task is missing, still running, or faulted. A cancelled task counts as
    ''' completed and not faulted, so it also yields True.
    ''' </summary>
    Protected Function IsGettingVendorDone() As Boolean
        Dim isDone = False
        If Not _vendorTask Is Nothing Then
            isDone = _vendorTask.IsCompleted AndAlso Not _vendorTask.IsFaulted
        End If
        Return isDone
    End Function

    ''' <summary>
    ''' Same rule as IsGettingVendorDone, applied to _pgTask.
    ''' </summary>
    Protected Function IsArrangingCPGDone() As Boolean
        Dim isDone = False
        If Not _pgTask Is Nothing Then
            isDone = _pgTask.IsCompleted AndAlso Not _pgTask.IsFaulted
        End If
        Return isDone
    End Function
    ''' <summary>
    ''' Besides the food-cache check it loads the statewide peer group name and number as a side
    ''' effect, so StatewidePeerGroupName and StatewidePeerGroupNumber are filled after this runs.
    ''' </summary>
    Public Function IsDataAvailable() As Boolean
        GetStatewidePeerGroupName()
        GetStatewidePeerGroupNumber()
        Dim isAvailable As Boolean = True

        ' The True argument asks the composite UI service collection to throw when the service is
        ' not registered instead of returning Nothing.
        Dim cacheConfigService As CacheConfigController.Interface.Services.ICacheConfigService = _
            WorkItem.Services.Get(Of CacheConfigController.Interface.Services.ICacheConfigService)(True)
        If Not cacheConfigService.IsDataAvailable(ComponentData.DataTypeCacheMaint.Foods) Then
            isAvailable = False
            Dim msgSvc As ErrorMessageController.Interface.Services.IErrorMessageService = _
                WorkItem.Services.Get(Of ErrorMessageController.Interface.Services.IErrorMessageService)(True)
            ' Message 9557 is used as a format template; its text is overwritten on the returned
            ' object with "Food" substituted into the placeholder before it is shown.
            Dim errObj As ErrorMessageController.Interface.BusinessEntities.cErrorMessage = msgSvc.GetErrorMessage(9557)
            errObj.PublicErrorDc = String.Format(errObj.PublicErrorDc, "Food")
            MessageBox.Show(errObj.PublicErrorDc, "Wait State")

        End If

        Return isAvailable


    End Function

    ''' <summary>
    ''' Builds "city state zip" with a "-zipPlus4" suffix only when the extension is present. With
    ''' city " Town ", state "ST", zip "12345" and extension "6789" the result is "Town ST
    ''' 12345-6789"; with no extension it is "Town ST 12345". Missing parts become empty strings, so
    ''' separating spaces remain.
    ''' </summary>
    Public Function GetAgencyVendorManagerAddr3() As String
        Dim newAddrLine3 As String = String.Empty
        Dim city As String = LocalAgency.City
        Dim state As String = LocalAgency.State
        Dim zip As String = LocalAgency.ZipCode
        Dim zipPlus4 As String = LocalAgency.ZipPlus4

        If String.IsNullOrEmpty(city) Then
            city = String.Empty
        Else
            city = city.Trim
        End If

        If String.IsNullOrEmpty(state) Then
            state = String.Empty
        Else
            state = state.Trim
        End If

        If String.IsNullOrEmpty(zip) Then
            zip = String.Empty
        Else
            zip = zip.Trim
        End If

        If String.IsNullOrEmpty(zipPlus4) Then
            zipPlus4 = String.Empty
        Else
            zipPlus4 = zipPlus4.Trim
        End If

        ' The extension is checked after trimming, so an all-blank extension falls to the shorter
        ' format.
        If zipPlus4.Length > 0 Then
            newAddrLine3 = String.Format("{0} {1} {2}-{3}", city, state, zip, zipPlus4)
        Else
            newAddrLine3 = String.Format("{0} {1} {2}", city, state, zip)
        End If

        Return newAddrLine3
    End Function

    Public Function GetAgencyRetailCoordinator() As String
        Return LocalAgency.RetailCoordinator
    End Function

    ''' <summary>
    ''' Produces one of four formats depending on whether area code and extension are present. Area
    ''' "555", number "5550100", extension "12" gives "(555) 555-0100 x12"; with no area code it
    ''' gives "555-0100 x12"; with neither, just "555-0100".
    ''' </summary>
    Public Function GetAgencyVendorManagerPhoneNumber() As String
        Dim newAreaCode As String = LocalAgency.BusinessAreaCode
        ' The number is split after its first three characters before any null or empty check, so
        ' BusinessPhoneNr must be set and at least three characters long.
        Dim newPhoneNbr As String = LocalAgency.BusinessPhoneNr.Substring(0, 3) + "-" + LocalAgency.BusinessPhoneNr.Substring(3)
        Dim newPhoneExt As String = LocalAgency.BusinessPhoneExt

        If String.IsNullOrEmpty(newAreaCode) Then
            newAreaCode = String.Empty
        Else
            newAreaCode = newAreaCode.Trim
        End If

        If String.IsNullOrEmpty(newPhoneNbr) Then
            newPhoneNbr = String.Empty
        Else
            newPhoneNbr = newPhoneNbr.Trim
        End If

        If String.IsNullOrEmpty(newPhoneExt) Then
            newPhoneExt = String.Empty
        Else
            newPhoneExt = newPhoneExt.Trim
        End If

        ' Area code decides the parenthesized prefix and the extension decides the " x" suffix;
        ' the four branches cover each combination.
        Dim newAddrLine2 As String = String.Empty
        If newAreaCode.Length > 0 Then
            If newPhoneExt.Length > 0 Then
                newAddrLine2 = String.Format("({0}) {1} x{2}", newAreaCode, newPhoneNbr, newPhoneExt)
            Else
                newAddrLine2 = String.Format("({0}) {1}", newAreaCode, newPhoneNbr)
            End If
        Else
            If newPhoneExt.Length > 0 Then
                newAddrLine2 = String.Format("{0} x{1}", newPhoneNbr, newPhoneExt)
            Else
                newAddrLine2 = newPhoneNbr
            End If
        End If

        Return newAddrLine2
    End Function

    ''' <summary>
    ''' The service takes withBlank before activeOnly, the reverse of this method's parameter order,
    ''' so arguments are swapped when forwarded.
    ''' </summary>
    Protected Function GetCodes(ByVal type As CodeController.Interface.CodeNames.CodeType, _
                             ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As Infrastructure.Interface.BusinessEntities.CLientList(Of CodeController.Interface.BusinessEntities.cCode)
        Dim response As CodeController.Interface.BusinessEntities.cCodeRequestResponse
        response = _codeService.GetCodeList(type, withBlank, activeOnly)
        Return response.cCodeList
    End Function

    ''' <summary>
    ''' FindFirstInTheList matches every key in the hashtable against the same-named property, so
    ''' all three of peer group, container and effective date must equal the row's values; the first
    ''' match or Nothing is returned.
    ''' </summary>
    Friend Function GetContainerPeerGroup(ByVal peerGroupGuid As Guid, _
                                            ByVal pconGuid As Guid, _
                                            ByVal effectiveDt As DateTime) As VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroup

        Dim containerPG As VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroup
        Dim containerPgSearch As Collections.Hashtable = New Collections.Hashtable
        containerpgSearch.Add("PG_ID", peerGroupGuid)
        containerpgSearch.Add("PCon_ID", pconGuid)
        containerpgSearch.Add("EffectiveDt", effectiveDt)

        containerPG = Me.Data.cContainerPeerGroupList.FindFirstInTheList(containerpgSearch)
        Return containerPG
    End Function
    ''' <summary>
    ''' Runs on the detail-product worker thread for each supplement, reading the dataset's
    ''' read-only container peer group list to decide HasPGP.
    ''' </summary>
    Friend Function DoesContainerPeerGroupExist(ByVal pconGuid As Guid) As Boolean

        Dim containerRoPgSearch As Collections.Hashtable = New Collections.Hashtable
        containerRoPgSearch.Add("PCon_ID", pconGuid)

        If Me.Data.cContainerPeerGroupReadOnlyList.FindFirstInTheList(containerRoPgSearch) Is Nothing Then
            Return False
        Else
            Return True

        End If

    End Function
    ''' <summary>
    ''' Looks up by the row's own ContainerPeerGroupID in the current cache, which is rebuilt first
    ''' if needed.
    ''' </summary>
    Private Function GetCurrentContainerPeerGroupRo(ByVal containerPeerGroupGuid As Guid) As VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly
        Dim containerPgSearch As Collections.Hashtable = New Collections.Hashtable
        containerPgSearch.Add("ContainerPeerGroupID", containerPeerGroupGuid)
        Return Me.GetCurrentContainerPeerGroupsRo.FindFirstInTheList(containerPgSearch)
    End Function

    Private Function GetPreviousContainerPeerGroupRo(ByVal containerPeerGroupGuid As Guid) As VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly
        Dim containerPgSearch As Collections.Hashtable = New Collections.Hashtable
        containerPgSearch.Add("ContainerPeerGroupID", containerPeerGroupGuid)
        Return Me.GetPreviousContainerPeerGroups.FindFirstInTheList(containerPgSearch)
    End Function
    ''' <summary>
    ''' Matches on peer group and container together, returning the current row for that pair or
    ''' Nothing.
    ''' </summary>
    Friend Function GetCurrentContainerPeerGroupRo(ByVal peerGroupGuid As Guid, ByVal pconGuid As Guid) As VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly

        Dim containerPgSearch As Collections.Hashtable = New Collections.Hashtable
        containerpgSearch.Add("PG_ID", peerGroupGuid)
        containerpgSearch.Add("PCon_ID", pconGuid)

        Return Me.GetCurrentContainerPeerGroupsRo.FindFirstInTheList(containerpgSearch)

    End Function
    ''' <summary>
    ''' Lazily builds both caches. The ReadSurvey flag set in the context means a survey was reread,
    ''' so the cache is dropped and the flag cleared; clearing it here is enough because the rebuild
    ''' fills both current and previous caches at once.
    ''' </summary>
    Private Function GetCurrentContainerPeerGroupsRo() As Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly)

        If Me.Context.ReadSurvey Then
            _currentContainerPeerGroupsRo = Nothing
            Me.Context.ReadSurvey = False
        End If
        'if the views have not been built, go ahead and build perform the build process.  Otherwise....used the stored data.

        If _currentContainerPeerGroupsRo Is Nothing Then
            PopulateContainerPeerGroupCollections()
        End If
        Return _currentContainerPeerGroupsRo


    End Function
    ''' <summary>
    ''' The full detail-product list is fetched once and kept; later lookups search it in memory by
    ''' ID and return Nothing when absent.
    ''' </summary>
    Public Function GetDetailProduct(ByVal id As Guid) As FoodRuleController.Interface.BusinessEntities.cDetailProductReadOnly

        If _detailProducts Is Nothing Then
            _detailProducts = _foodRuleService.GetAllDetailProducts(False)
        End If

        Dim thingsToSearch As New Collections.Hashtable
        thingsToSearch.Add("ID", id)

        Return _detailProducts.FindFirstInTheList(thingsToSearch)

    End Function
    ''' <summary>
    ''' Shares the same cached list as GetDetailProduct and scans it linearly, returning a new list
    ''' that is empty when no detail product uses the container.
    ''' </summary>
    Public Function GetDetailProductsForContainer(ByVal pcon_id As Guid) As Infrastructure.Interface.BusinessEntities.ClientList(Of FoodRuleController.Interface.BusinessEntities.cDetailProductReadOnly)

        If _detailProducts Is Nothing Then

            _detailProducts = _foodRuleService.GetAllDetailProducts(False)

        End If

        Dim resultant As New Infrastructure.Interface.BusinessEntities.ClientList(Of FoodRuleController.Interface.BusinessEntities.cDetailProductReadOnly)
        For Each detailProduct As FoodRuleController.Interface.BusinessEntities.cDetailProductReadOnly In _detailProducts
            If detailProduct.PCon_ID = pcon_id Then
                resultant.Add(detailProduct)
            End If
        Next

        Return resultant


    End Function
    ''' <summary>
    ''' Each call goes to the service; the result also overwrites _categoryList, the same field
    ''' GetFoodCategories writes.
    ''' </summary>
    Public Function GetFoodCategoriesAndSubcategories(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As Infrastructure.Interface.BusinessEntities.CLientList(Of FoodRuleController.Interface.BusinessEntities.cFoodCategoryReadOnly)
        Dim categoryList As Infrastructure.Interface.BusinessEntities.CLientList(Of FoodRuleController.Interface.BusinessEntities.cFoodCategoryReadOnly)
        categoryList = _foodRuleService.GetFoodCategoriesAndSubCategories(activeOnly, withBlank)
        _categoryList = categoryList
        Return categoryList
    End Function
    Public Function GetFoodCategories(ByVal activeonly As Boolean, ByVal withBlank As Boolean) As Infrastructure.Interface.BusinessEntities.CLientList(Of FoodRuleController.Interface.BusinessEntities.cFoodCategoryReadOnly)
        Dim categoryList As Infrastructure.Interface.BusinessEntities.CLientList(Of FoodRuleController.Interface.BusinessEntities.cFoodCategoryReadOnly)
        categoryList = _foodRuleService.GetFoodCategories(activeonly, withBlank)
        _categoryList = categoryList
        Return categoryList
    End Function

    ''' <summary>
    ''' Uses the shared no-blank category cache; the product's FC_ID must match a category, because
    ''' the name is read from the search result directly.
    ''' </summary>
    Public Function GetFoodCategoryName(ByVal product As FoodRuleController.Interface.BusinessEntities.cProductReadOnly) As String
        If _allCategoriesNoBlanks Is Nothing Then
            _allCategoriesNoBlanks = _foodRuleService.GetFoodCategories(False, False)
        End If
        Dim thingsToSearch As New Hashtable
        thingsToSearch.Add("ID", product.FC_ID)
        Return _allCategoriesNoBlanks.FindFirstInTheList(thingsToSearch).Name
    End Function
    ''' <summary>
    ''' Unlike GetFoodCategory, this fetches the category list from the service on every call rather
    ''' than using the cache.
    ''' </summary>
    Public Function GetCashValueVoucherIn1(ByVal product As FoodRuleController.Interface.BusinessEntities.cProductReadOnly) As Boolean
        Dim categorieslist = _foodRuleService.GetFoodCategories(False, False)
        Dim thingsToSearch = New Hashtable
        Dim foodCat As FoodRuleController.Interface.BusinessEntities.cFoodCategoryReadOnly
        thingsToSearch.Add("ID", product.FC_ID)
        foodCat = categorieslist.FindFirstInTheList(thingsToSearch)
        'handle possibility of null - set to false if so
        If foodCat.CashValueVoucherIn.HasValue Then
            Return foodCat.CashValueVoucherIn.Value
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Starts the vendor load in the background and returns at once; IsGettingVendorDone reports
    ''' when _vendors is ready.
    ''' </summary>
    Public Sub GetVendors()
        Try
            _vendorTask = System.Threading.Tasks.Task.Factory.StartNew(Sub()
                                                                           _vendors = Vendors

                                                                       End Sub)
        Catch ex As AggregateException
            ' Only exceptions raised while scheduling the task reach these handlers; a failure
            ' inside the task shows up as a faulted task, which IsGettingVendorDone reports as not
            ' done.
            Throw ex.Flatten()
        Catch ex As Exception
            Throw

        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the dataset's grouped current and previous lists used by GetSurveyProductPG and
    ''' GetPreviousProductPG. Both lists are cleared first, so a second call replaces rather than
    ''' appends.
    ''' </summary>
    Private Sub PopulateContainerPGs()

        Me.Data.CurrentContainerPeerGroupList.Clear()
        Me.Data.PreviousContainerPeerGroupList.Clear()

        Dim dataClientlist = Me.Data.cContainerPeerGroupReadOnlyList
        ' Grouping keeps the source order inside each group, so "most recent" depends on the
        ' read-only list already being ordered newest first; PopulateContainerPeerGroupCollections
        ' sorts it by SortString descending.
        Dim containerPgs = From cpg In dataClientlist Group By cpg.PG_ID, cpg.PCon_ID Into Group _
                           Select New VendorManagement.PriceSurveys.Interface.BusinessEntities.GroupedContainerPeerGroup() _
                               With {.PGId = PG_ID, .PConID = PCon_ID, .ContainerPeerGroups = Group}
        ' Every group has at least one row, so each container and peer group pair gets a current
        ' entry from its first row, and a previous entry from its second row only when the group
        ' has two or more.
        If Not containerPgs Is Nothing Then
            ' Add container peer groups having changes, current code & pg are pg containing most recent eff dt
            Dim cpgsWithChanges = From gcp In containerPgs Where gcp.ContainerPeerGroups.Count > 0 Select _
                New VendorManagement.PriceSurveys.Interface.BusinessEntities.GroupedContainerPeerGroup() _
                    With {.PConID = gcp.PConID, .PGId = gcp.PgId, .ContainerPeerGroup = gcp.ContainerPeerGroups(0)}
            If Not cpgsWithChanges Is Nothing Then
                If cpgsWithChanges.Count > 0 Then

                    Me.Data.CurrentContainerPeerGroupList.AddRange(cpgsWithChanges)


                End If
            End If
            ' add container peer groups that have had changes more than once
            ' previous code & pg is pg containing second most recent eff dt
            Dim cpgsWithMoreThanOneChange = From gcp In containerPgs Where gcp.ContainerPeerGroups.Count > 1 _
                Select New VendorManagement.PriceSurveys.Interface.BusinessEntities.GroupedContainerPeerGroup() _
                    With {.PConID = gcp.PConID, .PGId = gcp.PgId, .ContainerPeerGroup = gcp.ContainerPeerGroups(1)}
            ' Pairs with a single row never get a previous entry, so GetPreviousProductPG returns
            ' Nothing for them.
            If Not cpgsWithMoreThanOneChange Is Nothing Then
                If cpgsWithMoreThanOneChange.Count > 0 Then
                    Me.Data.PreviousContainerPeerGroupList.AddRange(cpgsWithMoreThanOneChange)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Public entry point for PopulateContainerPGs; call it before GetSurveyProductPG, which
    ''' otherwise finds nothing.
    ''' </summary>
    Public Sub ArrangeContainerPeerGroups()
        PopulateContainerPGs()
    End Sub
    ''' <summary>
    ''' Loads detail-product supplements once per presenter on a background task and wraps each in a
    ''' cDPSupplementPlus with its HasPGP flag.
    ''' </summary>
    Public Sub GetDetailProducts()
        Try
            Dim dataSet = Me.Context.GetData()
            ' The token passed here lets a cancellation before the task starts mark it cancelled;
            ' inside, the token is only polled, so later cancellation ends the task normally.
            _dptask = System.Threading.Tasks.Task.Factory.StartNew(Sub()
                                                                       If _token.IsCancellationRequested Then
                                                                           Return
                                                                       End If
                                                                       ' Runs the load only once; if _dpSupplements is
                                                                       ' already set, a second call starts a task that does
                                                                       ' nothing.
                                                                       If _dpSupplements Is Nothing Then
                                                                           _dpSupplements = New Infrastructure.Interface.BusinessEntities.ClientList(Of FoodRuleController.Interface.BusinessEntities.cDPSupplement)
                                                                           Dim foodSvc = Me.WorkItem.Services.Get(Of FoodRuleController.Interface.Services.IFoodRuleService)(True)
                                                                           _dpSupplements.AddRange(foodSvc.GetDPSupplements(True))
                                                                           _dpSupplementPlusList = New Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cDPSupplementPlus)
                                                                           For Each dpSupplement As FoodRuleController.Interface.BusinessEntities.cDPSupplement In _dpSupplements

                                                                               If _token.IsCancellationRequested Then
                                                                                   Exit For
                                                                               End If
                                                                               Dim dpPlus As New VendorManagement.PriceSurveys.Interface.BusinessEntities.cDPSupplementPlus
                                                                               dpPlus.DPId = dpSupplement.DPId
                                                                               dpPlus.Description = dpSupplement.Description
                                                                               dpPlus.EffectiveDt = dpSupplement.EffectiveDt
                                                                               dpPlus.EndDt = dpSupplement.EndDt
                                                                               ' HasPGP is true when any read-only container peer
                                                                               ' group row refers to the supplement's container.
                                                                               dpPlus.HasPGP = Me.DoesContainerPeerGroupExist(dpSupplement.PConID)
                                                                               dpPlus.DPSupplement = dpSupplement
                                                                               _dpSupplementPlusList.Add(dpPlus)
                                                                           Next

                                                                       End If
                                                                   End Sub, _token)

        Catch ex As AggregateException
            ' As in GetVendors, only scheduling failures land here; faults inside the task are
            ' reported through _dptask.IsFaulted.
            Throw ex.Flatten

        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Both overloads call the food rule service directly without touching the cached supplement
    ''' lists.
    ''' </summary>
    Public Function GetDPSupplements(ByVal dpIds As IEnumerable(Of Guid)) As IEnumerable(Of FoodRuleController.Interface.BusinessEntities.cDPSupplement)
        Return _foodRuleService.GetDPSupplements(dpIds)
    End Function

    Public Function GetDPSupplements(ByVal productId As Guid) As IEnumerable(Of FoodRuleController.Interface.BusinessEntities.cDPSupplement)
        Return _foodRuleService.GetDPSupplements(productId)
    End Function

    ''' <summary>
    ''' Returns an empty category object instead of Nothing when the product's FC_ID is not found,
    ''' so callers such as PopulateProductReadOnlyPlusList can read its fields without a check.
    ''' </summary>
    Public Function GetFoodCategory(ByVal product As FoodRuleController.Interface.BusinessEntities.cProductReadOnly) As FoodRuleController.Interface.BusinessEntities.cFoodCategoryReadOnly
        If _allCategoriesNoBlanks Is Nothing Then
            _allCategoriesNoBlanks = _foodRuleService.GetFoodCategories(False, False)
        End If
        Dim thingsToSearch As New Hashtable
        thingsToSearch.Add("ID", product.FC_ID)
        Dim foodCat As FoodRuleController.Interface.BusinessEntities.cFoodCategoryReadOnly = _allCategoriesNoBlanks.FindFirstInTheList(thingsToSearch)
        If foodCat Is Nothing Then
            foodCat = New FoodRuleController.Interface.BusinessEntities.cFoodCategoryReadOnly
        End If
        Return foodCat
    End Function
    ''' <summary>
    ''' Resolves the agency service from the work item on each call; LocalAgency and
    ''' VendorLocalAgency cache the result, this method does not.
    ''' </summary>
    Friend Function GetLocalAgency(ByVal laGuid As Guid)
        Return LocalAgencyService.GetLocalAgency(laGuid)
    End Function

    ''' <summary>
    ''' Fetches the whole peer group list (without blank) from the service on every call and
    ''' searches it by ID.
    ''' </summary>
    Private Function GetPeerGroup(ByVal id As Guid) As PeerGroupController.Interface.BusinessEntities.cPeerGroup

        Dim pgs As Infrastructure.Interface.BusinessEntities.ClientList(Of PeerGroupController.Interface.BusinessEntities.cPeerGroup)

        pgs = GetPeerGroups(False)
        Dim thingsToSearch As New Collections.Hashtable
        thingsToSearch.Add("ID", id)

        Return pgs.FindFirstInTheList(thingsToSearch)

    End Function
    ''' <summary>
    ''' Resolves the peer group service each time through PeerGroupService and returns its list
    ''' unchanged.
    ''' </summary>
    Protected Friend Function GetPeerGroups(ByVal withBlank As Boolean) As Infrastructure.Interface.BusinessEntities.ClientList(Of PeerGroupController.Interface.BusinessEntities.cPeerGroup)
        Return PeerGroupService.GetPeerGroups(withBlank)
    End Function
    ''' <summary>
    ''' Searches the vendor list by FFVendorID, returning the first match or Nothing.
    ''' </summary>
    Friend Function GetPeerGroupVendor(ByVal ffVendorID As Integer) As VendorManagement.PriceSurveys.Interface.BusinessEntities.cPeerGroupVendor

        Dim thingsToSearch = New Collections.Hashtable
        thingsToSearch.Add("FFVendorID", ffVendorID)
        ' The list is copied from the dataset only when missing or empty, so later dataset changes
        ' are not seen once it holds entries.
        If _peerGroupVendorList Is Nothing OrElse _peerGroupVendorList.Count = 0 Then
            _peerGroupVendorList = GetPeerGroupVendorList()

        End If
        Return _peerGroupVendorList.FindFirstInTheList(thingsToSearch)

    End Function
    Private Function GetPeerGroupVendorList() As Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cPeerGroupVendor)
        Return Me.Data.cPeerGroupVendorList

    End Function
    ''' <summary>
    ''' Same pair lookup as GetCurrentContainerPeerGroupRo but on the previous cache, which holds at
    ''' most one row per pair.
    ''' </summary>
    Friend Function GetPreviousContainerPeerGroup(ByVal peerGroupGuid As Guid, ByVal pconGuid As Guid) As VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly

        Dim containerPgSearch As Collections.Hashtable = New Collections.Hashtable
        containerpgSearch.Add("PG_ID", peerGroupGuid)
        containerpgSearch.Add("PCon_ID", pconGuid)

        Return Me.GetPreviousContainerPeerGroups.FindFirstInTheList(containerpgSearch)

    End Function
    ''' <summary>
    ''' Shares the ReadSurvey reset and rebuild with GetCurrentContainerPeerGroupsRo; whichever runs
    ''' first clears the flag and rebuilds both caches.
    ''' </summary>
    Private Function GetPreviousContainerPeerGroups() As Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly)


        If Me.Context.ReadSurvey Then
            _previousContainerPeerGroupsRo = Nothing
            Me.Context.ReadSurvey = False
        End If
        'if the views have not been built, go ahead and build perform the build process.  Otherwise....used the stored data.

        If _previousContainerPeerGroupsRo Is Nothing Then
            PopulateContainerPeerGroupCollections()
        End If
        Return _previousContainerPeerGroupsRo


    End Function
    ''' <summary>
    ''' Built on first use and kept; calling PopulateProductReadOnlyPlusList again rebuilds it.
    ''' </summary>
    Private Function GetProductReadOnlyPlusList() As Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cProductReadOnlyPlus)
        If _productReadOnlyPlusList Is Nothing Then
            PopulateProductReadOnlyPlusList()
        End If
        Return _productReadOnlyPlusList
    End Function
    ''' <summary>
    ''' Resolves the container through the cached container list using the detail product's PCon_ID.
    ''' </summary>
    Public Function GetProdContainer(ByVal detailProduct As FoodRuleController.Interface.BusinessEntities.cDetailProductReadOnly) As FoodRuleController.Interface.BusinessEntities.cProdContainerReadOnly

        Return GetProdContainer(detailProduct.PCon_ID)

    End Function

    Private Function GetProdContainer(ByVal id As Guid) As FoodRuleController.Interface.BusinessEntities.cProdContainerReadOnly

        If _containers Is Nothing Then
            _containers = _foodRuleService.GetContainers(False, False)

        End If

        Dim thingsToSearch As New System.Collections.Hashtable
        thingsToSearch.Add("ID", id)

        Return _containers.FindFirstInTheList(thingsToSearch)

    End Function
    ''' <summary>
    ''' Asks the service directly by detail product ID, bypassing the container cache.
    ''' </summary>
    Public Function GetProdContainerByDpId(ByVal detailProductId As Guid) As FoodRuleController.Interface.BusinessEntities.cProdContainerReadOnly

        Return _foodRuleService.GetContainer(detailProductId)

    End Function
    Private Function GetProduct(ByVal productId As Guid) As FoodRuleController.Interface.BusinessEntities.cProductReadOnly
        Return _foodRuleService.GetProduct(productId)
    End Function
    ''' <summary>
    ''' Filters the cached wrapped product list, then sorts by SortString ascending. The cache was
    ''' built active-only with a blank, so products(0) is taken as that blank entry. With
    ''' activeOnly, withBlank and a category all given, status "A" is filtered first with the blank
    ''' reinserted, then FC_ID is filtered with the first entry of that list reinserted.
    ''' </summary>
    Public Function GetProducts(ByVal foodCategoryID As System.Guid, ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cProductReadOnlyPlus)

        Dim products As New Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cProductReadOnlyPlus)

        products = GetProductReadOnlyPlusList()

        ' Only products with Status "A" survive; the filter returns a new list, so the blank must
        ' be inserted again by hand.
        If activeOnly Then
            Dim activeOnlylist As Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cProductReadOnlyPlus)
            Dim thingsToSearch As New Collections.Hashtable
            thingsToSearch.Add("Status", "A")
            activeOnlylist = products.FindIntheList(thingsToSearch)
            If withBlank Then

                'the blank entry is the first entry, and comes from an active product (because retired foods aren't in this list)
                activeOnlylist.Insert(0, products(0))

            End If
            products = activeOnlylist
        End If

        ' Guid.Empty means no category filter, so all products of the current stage are kept.
        If Not foodCategoryID.Equals(System.Guid.Empty) Then

            Dim sortedlist As Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cProductReadOnlyPlus)
            Dim thingsToSearch As New Collections.Hashtable
            thingsToSearch.Add("FC_ID", foodCategoryID)
            sortedlist = products.FindIntheList(thingsToSearch)
            'the blank entry is the first entry, and comes from an active product
            If withBlank Then
                sortedlist.Insert(0, products(0))
            End If
            products = sortedlist

        End If
        ' When neither filter applies, the list being sorted is the cached list itself.
        products.SortList("SortString", System.ComponentModel.ListSortDirection.Ascending)
        Return products

    End Function
    ''' <summary>
    ''' Forwards straight to the service; PopulateProductReadOnlyPlusList calls it with active-only
    ''' and blank both True.
    ''' </summary>
    Private Function GetProducts(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As Infrastructure.Interface.BusinessEntities.ClientList(Of FoodRuleController.Interface.BusinessEntities.cProductReadOnly)

        Dim products = _foodRuleService.GetProducts(activeOnly, withBlank)
        Return products

    End Function

    ''' <summary>
    ''' These state vendor manager getters read their system parameter on every call with no
    ''' caching, returning its character value.
    ''' </summary>
    Public Function GetStateVendorManagerAddr1() As String
        Return _systemParameterService.GetSystemParameter("Vendor.VendorManagerAddr1").CharacterValue
    End Function

    Public Function GetStateVendorManagerAddr2() As String
        Return _systemParameterService.GetSystemParameter("Vendor.VendorManagerAddr2").CharacterValue
    End Function

    Public Function GetStateVendorManagerAddr3() As String
        Return _systemParameterService.GetSystemParameter("Vendor.VendorManagerAddr3").CharacterValue
    End Function

    Public Function GetStateVendorManagerName() As String
        Return _systemParameterService.GetSystemParameter("Vendor.VendorManagerName").CharacterValue
    End Function

    Public Function GetStateVendorManagerPhoneNumber() As String
        Return _systemParameterService.GetSystemParameter("Vendor.VendorManagerPhoneNumber").CharacterValue
    End Function

    ''' <summary>
    ''' Reads the parameter each call and also stores it for the StatewidePeerGroupName property.
    ''' </summary>
    Public Function GetStatewidePeerGroupName() As String
        _stateWidePeerGroupName = _systemParameterService.GetSystemParameter("Vendor.WIC50%Name").CharacterValue
        Return _stateWidePeerGroupName
    End Function

    ''' <summary>
    ''' Reads the parameter only once; later calls return the cached integer.
    ''' </summary>
    Public Function GetStatewidePeerGroupNumber() As Integer
        If Not _stateWidePeerGroupNumber.HasValue Then

            _stateWidePeerGroupNumber = _systemParameterService.GetSystemParameter("Vendor.WIC50%PeerGroupNbr").IntegerValue

        End If
        Return _stateWidePeerGroupNumber.Value
    End Function
    ''' <summary>
    ''' Returns Nothing when no survey list in the dataset has that ID.
    ''' </summary>
    Protected Friend Function GetSurvey(ByVal surveyId As Guid) As VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyList
        Return Me.Context.GetData.cSurveyListList.FirstOrDefault(Function(surveyList) surveyList.ID.Equals(surveyId))
    End Function
    Friend Function GetSurveys() As Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyList)
        Return Me.Context.GetSurveys
    End Function
    ''' <summary>
    ''' Searches the context's vendor list each call, returning Nothing when the ID is not present.
    ''' </summary>
    Protected Function GetVendor(ByVal vendorGuid As Guid) As VendorManagement.DataModule.Interface.BusinessEntities.cVendorReadOnly
        Return Vendors.FirstOrDefault(Function(thisVendor) thisVendor.ID.Equals(vendorGuid))

    End Function
    ''' <summary>
    ''' Passes through to the context on each read; GetVendors copies it into _vendors on a
    ''' background task.
    ''' </summary>
    Public ReadOnly Property Vendors() As Infrastructure.Interface.BusinessEntities.clientList(Of VendorManagement.DataModule.Interface.BusinessEntities.cVendorReadOnly)
        Get

            Return Me.Context.GetVendors

        End Get
    End Property

    Public Function IsMySessionGood() As Boolean
        Return Me.Context.IsMySessionGood
    End Function
    ''' <summary>
    ''' Asks the dataset whether anything needs saving; the base presenter decides what to do with
    ''' the answer.
    ''' </summary>
    Protected Overrides Function IsDataChanged() As Boolean
        Return Data.CheckIfSaveNeeded()

    End Function
    ''' <summary>
    ''' Read once and cached. The trimmed parameter value "FI" in any letter case gives False; any
    ''' other value gives True.
    ''' </summary>
    Public Function IsEbtFoodDelivery() As Boolean
        If Not _isEbtFoodDelivery.HasValue Then
            Dim key As String = "System.FoodBenefitDeliveryMethod"
            Dim sysParam = _systemParameterService.GetSystemParameter(key)
            If (sysParam.CharacterValue.Trim.ToUpperInvariant.Equals("FI", StringComparison.InvariantCultureIgnoreCase)) Then
                _isEbtFoodDelivery = False
            Else
                _isEbtFoodDelivery = True
            End If
        End If
        Return _isEbtFoodDelivery
    End Function

    ''' <summary>
    ''' Read once and cached. Any value other than "AVG" (case-insensitive, trimmed) gives True, so
    ''' an unexpected value selects max pricing.
    ''' </summary>
    Public Function IsMaxPricing() As Boolean
        If Not _isMaxPricing.HasValue Then
            Dim key As String = "Vendor.PriceSurveyStateCalcType"
            Dim sysParam = _systemParameterService.GetSystemParameter(key)
            If Not (sysParam.CharacterValue.Trim.ToUpperInvariant.Equals("AVG", StringComparison.InvariantCultureIgnoreCase)) Then
                _isMaxPricing = True
            Else
                _isMaxPricing = False
            End If
        End If
        Return _isMaxPricing
    End Function
    ''' <summary>
    ''' Read once and cached. "SD" (case-insensitive, trimmed) gives False; any other value gives
    ''' True. PopulateSurveyResultDetail and PopulateBR pass this on.
    ''' </summary>
    Public Function IsPercentPricing() As Boolean
        If Not _isPercentPricing.HasValue Then
            Dim key As String = "Vendor.PricingStateType"
            Dim sysParam = _systemParameterService.GetSystemParameter(key)
            If (sysParam.CharacterValue.Trim.ToUpperInvariant.Equals("SD", StringComparison.InvariantCultureIgnoreCase)) Then
                _isPercentPricing = False
            Else
                _isPercentPricing = True
            End If
        End If
        Return _isPercentPricing
    End Function

    ''' <summary>
    ''' A context without a dataset counts as invalid, which the base presenter checks.
    ''' </summary>
    Protected Overrides Function HasValidContext() As Boolean

        Return Not (Me.Context.GetData Is Nothing)

    End Function
    ''' <summary>
    ''' On first use the agency is taken from the logged-in user's application settings, unless
    ''' VendorLocalAgency has already cached one.
    ''' </summary>
    Private Function LocalAgency() As LAClinicCountiesController.Interface.BusinessEntities.cLocalAgency

        If _localAgency Is Nothing Then
            _localAgency = GetLocalAgency(LoginService().GetUserApplicationSetting().LAID)
        End If

        Return _localAgency

    End Function
    ''' <summary>
    ''' These service accessors resolve from the work item on every call and throw when the service
    ''' is not registered.
    ''' </summary>
    Protected Function LocalAgencyService() As LAClinicCountiesController.Interface.Services.ILocalAgencyService
        Return WorkItem.Services.Get(Of LAClinicCountiesController.Interface.Services.ILocalAgencyService)(True)
    End Function

    Private Function LoginService() As LoginController.Interface.Services.ILoginService
        Return WorkItem.Services.Get(Of LoginController.Interface.Services.ILoginService)(True)
    End Function
    Protected Function PeerGroupService() As PeerGroupController.Interface.Services.IPeerGroupService
        Return WorkItem.Services.Get(Of PeerGroupController.Interface.Services.IpeerGroupService)(True)
    End Function
    ''' <summary>
    ''' True once the detail-product task has finished without fault, or was cancelled; False before
    ''' GetDetailProducts has been called.
    ''' </summary>
    Public Function IsGettingDPDone() As Boolean
        Dim isDone = False
        If Not _dptask Is Nothing Then
            isDone = (_dptask.IsCompleted AndAlso Not _dptask.IsFaulted) OrElse (_dptask.IsCanceled)
        End If
        Return isDone
    End Function
    ''' <summary>
    ''' True when any price survey in the dataset refers to the given survey list.
    ''' </summary>
    Public Function IsSurveyInPriceSurvey(ByVal slId As System.Guid) As Boolean

        Return Not (Me.Data.cPriceSurveyList.FirstOrDefault(Function(ps) ps.SL_ID.Equals(slId)) Is Nothing)


    End Function
    ''' <summary>
    ''' Blocks the calling thread until the detail-product task finishes or faults, so it belongs on
    ''' a background thread. If GetDetailProducts was never called, _dptask stays Nothing and the
    ''' wait does not end.
    ''' </summary>
    Public Sub PopulateSurveyListDetails(ByVal surveyList As VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyList)
        'To be run in Background Thread
        System.Threading.SpinWait.SpinUntil(Function() IsGettingDPDone() OrElse (Not _dptask Is Nothing AndAlso _dptask.IsFaulted))
        ' A faulted task surfaces here with its inner exceptions flattened into one
        ' AggregateException.
        If _dptask.IsFaulted Then
            Throw _dptask.Exception.Flatten()
        End If

        ' Nothing or an empty detail list leaves the survey list untouched.
        If Not surveyList Is Nothing AndAlso surveyList.cSurveyListDetailList.Count > 0 Then
            surveyList.cSurveyListDetailList.ForEach(Sub(surveyDetail)

                                                         'Collect the relevant product Information
                                                         Dim dpSupplementPlus = _dpSupplementPlusList.FirstOrDefault(Function(dps) dps.DPId.Equals(surveyDetail.DP_ID))
                                                         ' Details whose DP_ID has no matching supplement
                                                         ' wrapper are skipped and stay unpopulated.
                                                         If Not dpSupplementPlus Is Nothing Then
                                                             surveyDetail.PopulateMe(dpSupplementPlus)

                                                         End If



                                                     End Sub)
        End If

    End Sub
    ''' <summary>
    ''' Replaces the dataset's rows for this survey vendor with the vendor's edited list. Example:
    ''' priced P1, unpriced existing P2 and unpriced new P3 give P1 in cSurveyProductList and P2 in
    ''' the deleted list, while P3 is dropped because it was never stored.
    ''' </summary>
    Public Sub UpdateSurveyProducts(ByVal currentSurveyVendor As VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyVendor)
        '1.  Remove all records in data related to survey_vendor
        Me.Data.cSurveyProductList.RemoveAll(Function(surveyProduct) surveyProduct.SV_ID.Equals(currentSurveyVendor.ID))

        '2.  Add non-blank entries from currentSurveyVendor to data
        Dim survProdsNotRemoved = From surveyProduct In currentSurveyVendor.cSurveyProductList Where surveyProduct.PriceAmt.HasValue
        If Not survProdsNotRemoved Is Nothing And survProdsNotRemoved.Count > 0 Then
            Me.Data.cSurveyProductList.AddRange(survProdsNotRemoved)

        End If

        '3.  Add blank but not new entries from currentSurveyVendor to data.cSurveyProductDeletedList
        Me.Data.cSurveyProductDeletedList.RemoveAll(Function(surveyProduct) surveyProduct.SV_ID.Equals(currentSurveyVendor.ID))
        ' Removing this vendor's deleted rows first keeps repeated calls from piling up duplicates
        ' before the vendor's current deletions are added.
        Dim survProdsRemoved = From surveyProduct In currentSurveyVendor.cSurveyProductList Where (Not surveyProduct.PriceAmt.HasValue AndAlso Not surveyProduct.isNew)
        If Not survProdsRemoved Is Nothing And survProdsRemoved.Count > 0 Then
            Me.Data.cSurveyProductDeletedList.AddRange(survProdsRemoved)

        End If

        '4.  Add *all* records in currentSurveyVendor.cSurveyProductDeletedList
        Me.Data.cSurveyProductDeletedList.AddRange(currentSurveyVendor.cSurveyProductDeletedList)

    End Sub

    ''' <summary>
    ''' Searches the grouped current list filled by ArrangeContainerPeerGroups, returning the first
    ''' match or Nothing when arrangement has not run or no pair matches.
    ''' </summary>
    Public Function GetSurveyProductPG(ByVal pConId As System.Guid, ByVal pgId As System.Guid) As VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly
        Dim surveyProductPG As VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly = Nothing

        Dim eligibleItems = From cpg In Me.Data.CurrentContainerPeerGroupList _
                            Where cpg.PConID = pConId AndAlso cpg.PGId = pgId _
                            Select cpg.ContainerPeerGroup

        If Not eligibleItems Is Nothing AndAlso eligibleItems.Count > 0 Then
            surveyProductPG = eligibleItems(0)

        End If
        Return surveyProductPG

    End Function

    ''' <summary>
    ''' Same lookup on the grouped previous list; pairs with only one row have no entry here.
    ''' </summary>
    Public Function GetPreviousProductPG(ByVal pConId As System.Guid, ByVal pgId As System.Guid) As VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly
        Dim surveyProductPG As VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly = Nothing

        Dim eligibleItems = From cpg In Me.Data.PreviousContainerPeerGroupList _
                            Where cpg.PConID = pConId AndAlso cpg.PGId = pgId _
                            Select cpg.ContainerPeerGroup

        If Not eligibleItems Is Nothing AndAlso eligibleItems.Count > 0 Then
            surveyProductPG = eligibleItems(0)

        End If

        Return surveyProductPG

    End Function

    ''' <summary>
    ''' Builds the survey vendor's product list and its sorted filtered copy. Unless useExisting is
    ''' set and products are already present, the list is rebuilt from the dataset, the vendor's
    ''' saved history and the supplements for the price survey's survey list.
    ''' </summary>
    Public Sub InitializeSurveyProducts(ByVal priceSurvey As VendorManagement.PriceSurveys.Interface.BusinessEntities.cPriceSurvey, ByVal surveyVendor As VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyVendor, ByVal useExisting As Boolean)

        ' Clearing here makes the Count check below true, so useExisting False always triggers a
        ' rebuild.
        If Not useExisting Then
            surveyVendor.cSurveyProductList.Clear()
            surveyVendor.cSurveyProductDeletedList.Clear()
        End If

        ' With useExisting and a non-empty list, the existing products are kept and only the
        ' filtered list is rebuilt at the end.
        If useExisting = False OrElse surveyVendor.cSurveyProductList.Count = 0 Then

            ' Stored in the field so SurveyProductsForVendor exposes the same history used here.
            _surveyProductsForVendor = Me.Context.GetSurveyProduct(surveyVendor.ID)      'get the past history of the survey products for this survey vendor
            ' The price survey's SL_ID must match a survey list in the dataset; its detail rows
            ' supply the detail product IDs that define which products belong on the survey.
            Dim surveyContainerPGIds = From detail In Me.Data.cSurveyListList.FirstOrDefault(Function(list) list.ID.Equals(priceSurvey.SL_ID)).cSurveyListDetailList Select detail.DP_ID
            Dim dpSupplements As IEnumerable(Of FoodRuleController.Interface.BusinessEntities.cDPSupplement)
            ' Waits for any terminal state, including fault or cancellation, so the cached
            ' supplement list is not read while the worker is still filling it.
            If Not _dptask Is Nothing Then
                System.Threading.SpinWait.SpinUntil(Function() _dptask.IsCompleted)
            End If
            ' Uses the cached supplements joined to the survey's detail product IDs when
            ' available, otherwise asks the service for just those IDs.
            If Not _dpSupplements Is Nothing Then
                dpSupplements = From dp In _dpSupplements, dpId In surveyContainerPGIds
                                Where dp.DPId.Equals(dpId)
                                Select dp
            Else
                dpSupplements = Me.GetDPSupplements(surveyContainerPGIds)

            End If
            ' With saved history, products already in the dataset win, then history, then new
            ' blank rows; history rows for products no longer on the survey list become deletions.
            If _surveyProductsForVendor.cSurveyProductList.Count > 0 Then

                Dim temporarySurveyProductList As New Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyProduct)
                Dim surveyProducts As IEnumerable(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyProduct) = Nothing

                'Survey product entities already in data for this survey vendor
                surveyProducts = From product In Me.Data.cSurveyProductList Where product.SV_ID.Equals(surveyVendor.ID)

                ' Only when the dataset holds nothing for this vendor is history used, each
                ' history row paired with its supplement and given the current container peer
                ' group for the vendor's peer group.
                If surveyProducts Is Nothing OrElse surveyProducts.Count <= 0 Then

                    surveyProducts = From dp In dpSupplements, sp In _surveyProductsForVendor.cSurveyProductList Where dp.DPId.Equals(sp.DP_ID) Select New VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyProduct(sp, dp) With {.ContainerPeerGroup = Me.GetSurveyProductPG(dp.PConID, surveyVendor.PeerGroupID)}

                End If
                If surveyProducts.Count > 0 Then
                    temporarySurveyProductList.AddRange(surveyProducts)

                End If

                ' Adds a new product for each supplement not yet represented. The query is
                ' deferred, so Count and AddRange each run it and create fresh objects; the ones
                ' added are from the second run.
                surveyProducts = From dp In dpSupplements Where temporarySurveyProductList.FirstOrDefault(Function(thisProduct) thisProduct.DP_ID.Equals(dp.DPId)) Is Nothing Select New VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyProduct(surveyVendor.ID, dp) With {.ContainerPeerGroup = Me.GetSurveyProductPG(dp.PConID, surveyVendor.PeerGroupID)}
                If surveyProducts.Count > 0 Then
                    temporarySurveyProductList.AddRange(surveyProducts)

                End If

                ' A history row whose detail product is no longer among the survey's supplements
                ' is queued for deletion; this replaces the vendor's deleted list only when such
                ' rows exist.
                surveyProducts = From sp In _surveyProductsForVendor.cSurveyProductList Where dpSupplements.FirstOrDefault(Function(dp) dp.DPId.Equals(sp.DP_ID)) Is Nothing Select sp
                If surveyProducts.Count > 0 Then
                    surveyVendor.cSurveyProductDeletedList.Clear()
                    surveyVendor.cSurveyProductDeletedList.AddRange(surveyProducts)

                End If

                ' The vendor's list is swapped in one step after all sources are merged.
                surveyVendor.cSurveyProductList.Clear()
                surveyVendor.cSurveyProductList.AddRange(temporarySurveyProductList)
                temporarySurveyProductList = Nothing
                surveyProducts = Nothing
            Else
                ' Without history, products already in the dataset for this vendor are reused and
                ' supplements still missing get new blank products.
                Dim _surveyProductsForVendorInData As IEnumerable(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyProduct) = _
                    (From product In Me.Data.cSurveyProductList Where product.SV_ID.Equals(surveyVendor.ID))
                If Not _surveyProductsForVendorInData Is Nothing OrElse _surveyProductsForVendorInData.Count > 0 Then
                    surveyVendor.cSurveyProductList.Clear()
                    surveyVendor.cSurveyProductList.AddRange(_surveyProductsForVendorInData)

                    ' Compares against the vendor list just filled, so supplements already covered
                    ' by dataset rows are not added twice.
                    _surveyProductsForVendorInData = _
                        (From dp In dpSupplements Where surveyVendor.cSurveyProductList.FirstOrDefault(Function(thisProduct) thisProduct.DP_ID.Equals(dp.DPId)) Is Nothing Select New VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyProduct(surveyVendor.ID, dp) With {.ContainerPeerGroup = Me.GetSurveyProductPG(dp.PConID, surveyVendor.PeerGroupID)})
                    If _surveyProductsForVendorInData.Count > 0 Then
                        surveyVendor.cSurveyProductList.AddRange(_surveyProductsForVendorInData)
                    End If
                Else
                    _surveyProductsForVendorInData = _
                        (From dp In dpSupplements Select New VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyProduct(surveyVendor.ID, dp) With {.ContainerPeerGroup = Me.GetSurveyProductPG(dp.PConID, surveyVendor.PeerGroupID)})
                    If _surveyProductsForVendorInData.Count > 0 Then
                        surveyVendor.cSurveyProductList.Clear()
                        surveyVendor.cSurveyProductList.AddRange(_surveyProductsForVendorInData)

                    End If

                End If

            End If

        End If
        ' Sorted by Category, then Description, into FilteredSurveyProductList, which is rebuilt
        ' on every call including the useExisting path.
        If Not surveyVendor.cSurveyProductList Is Nothing Then
            'reorder products in alphabetical order
            surveyVendor.FilteredSurveyProductList.Clear()
            'Sort first by their category then by their description (variety)
            surveyVendor.FilteredSurveyProductList.AddRange(From product In surveyVendor.cSurveyProductList Order By product.Category, product.Description)


        End If


    End Sub

    ''' <summary>
    ''' Variant used for calculations: builds the vendor's products only from history rows with a
    ''' price above zero. It does not wait on the detail-product task before reading the cached
    ''' supplements.
    ''' </summary>
    Public Sub InitializeSurveyProductsForCalc(ByVal priceSurvey As VendorManagement.PriceSurveys.Interface.BusinessEntities.cPriceSurvey, ByVal surveyVendor As VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyVendor)

        Dim temporarySurveyProductList As New Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyProduct)
        Dim surveyProducts As IEnumerable(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyProduct) = Nothing

        'get the past history of the survey products for this survey vendor
        _surveyProductsForVendor = Me.Context.GetSurveyProduct(surveyVendor.ID)
        Dim surveyContainerPGIds = From detail In Me.Data.cSurveyListList.FirstOrDefault(Function(list) list.ID.Equals(priceSurvey.SL_ID)).cSurveyListDetailList Select detail.DP_ID
        Dim dpSupplements As IEnumerable(Of FoodRuleController.Interface.BusinessEntities.cDPSupplement)
        ' Same supplement source choice as InitializeSurveyProducts: cached list joined to survey
        ' IDs, else a direct service call.
        If Not _dpSupplements Is Nothing Then
            dpSupplements = From dp In _dpSupplements, dpId In surveyContainerPGIds
                            Where dp.DPId.Equals(dpId)
                            Select dp
        Else
            dpSupplements = Me.GetDPSupplements(surveyContainerPGIds)
        End If

        ' When the vendor has no history, its product lists are left exactly as they were.
        If _surveyProductsForVendor.cSurveyProductList.Count > 0 Then

            'only products that have a price greater than zero
            surveyProducts = From dp In dpSupplements, sp In _surveyProductsForVendor.cSurveyProductList
                             Where dp.DPId.Equals(sp.DP_ID) AndAlso sp.PriceAmt > 0
                             Select New VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyProduct(sp, dp) With {.ContainerPeerGroup = Me.GetSurveyProductPG(dp.PConID, surveyVendor.PeerGroupID)}
            If surveyProducts.Count > 0 Then
                temporarySurveyProductList.AddRange(surveyProducts)
            End If

            surveyVendor.cSurveyProductList.Clear()
            surveyVendor.cSurveyProductList.AddRange(temporarySurveyProductList)

            If surveyProducts.Count > 0 Then
                surveyVendor.cSurveyProductList.Clear()
                surveyVendor.cSurveyProductList.AddRange(surveyProducts)
            End If

            ' The filtered list is rebuilt only when priced products were found; otherwise it
            ' keeps its previous contents.
            If Not surveyVendor.cSurveyProductList Is Nothing AndAlso surveyVendor.cSurveyProductList.Count > 0 Then
                surveyVendor.FilteredSurveyProductList.Clear()
                'Sort first by their category then by their description (variety)
                surveyVendor.FilteredSurveyProductList.AddRange(From product In surveyVendor.cSurveyProductList Order By product.Category, product.Description)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills a results detail once, using any read-only container peer group row with the detail's
    ''' CPG_ID, not just current or previous ones.
    ''' </summary>
    Public Sub PopulateSurveyResultDetail(ByVal surveyResultsDetail As VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyResultsDetail)

        If Not surveyResultsDetail Is Nothing AndAlso Not surveyResultsDetail.HasBeenPopulatedAfterRetrieval Then
            ' Searches the dataset's full read-only list, so an older third or later row is still
            ' found here, unlike in PopulateBR.
            Dim currentCpgRo As VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly = Me.Data.cContainerPeerGroupReadOnlyList.FirstOrDefault(Function(cpg) cpg.ContainerPeerGroupID.Equals(surveyResultsDetail.CPG_ID))

            If Not currentCpgRo Is Nothing Then
                Dim peerGroup As PeerGroupController.Interface.BusinessEntities.cPeerGroup = GetPeerGroup(currentCpgRo.PG_ID)
                Dim productContainer As FoodRuleController.Interface.BusinessEntities.cProdContainerReadOnly = GetProdContainer(currentCpgRo.PCon_ID)
                Dim product As FoodRuleController.Interface.BusinessEntities.cProductReadOnly = GetProduct(productContainer.Prod_ID)
                surveyResultsDetail.PopulateAfterRetrieval(product, productContainer, currentCpgRo, peerGroup, IsPercentPricing)

            End If

        End If

    End Sub
    ''' <summary>
    ''' Like PopulateSurveyResultDetail but only accepts rows held in the current cache, then the
    ''' previous cache; a CPG_ID that is neither leaves the detail unpopulated. CPG_ID must have a
    ''' value.
    ''' </summary>
    Friend Sub PopulateBR(ByVal surveyResultsDetail As VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyResultsDetail)
        If Not surveyResultsDetail Is Nothing AndAlso Not surveyResultsDetail.HasBeenPopulatedAfterRetrieval Then
            ' Falls back to the previous cache only when the row is not a current one.
            Dim currentCpgRo As VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly = Me.GetCurrentContainerPeerGroupRo(surveyResultsDetail.CPG_ID.Value)
            If currentCpgRo Is Nothing Then
                currentCpgRo = Me.GetPreviousContainerPeerGroupRo(surveyResultsDetail.CPG_ID.Value)
            End If

            If Not currentCpgRo Is Nothing Then
                Dim peerGroup As PeerGroupController.Interface.BusinessEntities.cPeerGroup = GetPeerGroup(currentCpgRo.PG_ID)
                Dim productContainer As FoodRuleController.Interface.BusinessEntities.cProdContainerReadOnly = GetProdContainer(currentCpgRo.PCon_ID)
                Dim product As FoodRuleController.Interface.BusinessEntities.cProductReadOnly = GetProduct(productContainer.Prod_ID)
                surveyResultsDetail.PopulateAfterRetrieval(product, productContainer, currentCpgRo, peerGroup, IsPercentPricing)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only for a survey vendor not yet populated; the vendor's LA_ID and FFVendorID drive the
    ''' agency and peer group vendor lookups, and the vendor must exist for them to succeed.
    ''' </summary>
    Friend Sub Populate(ByVal surveyVendor As VendorManagement.PriceSurveys.Interface.BusinessEntities.cSurveyVendor, ByVal parent As VendorManagement.PriceSurveys.Interface.BusinessEntities.cPriceSurvey)

        If Not surveyVendor Is Nothing AndAlso Not surveyVendor.HasBeenPopulatedAfterRetrieval Then

            Dim vendor As VendorManagement.DataModule.Interface.BusinessEntities.cVendorReadOnly = GetVendor(surveyVendor.Vend_ID)
            Dim agency As LAClinicCountiesController.Interface.BusinessEntities.cLocalAgency = GetLocalAgency(vendor.LA_ID)
            Dim peerGroupVendor As VendorManagement.PriceSurveys.Interface.BusinessEntities.cPeerGroupVendor = GetPeerGroupVendor(vendor.FFVendorID)

        End If

    End Sub
    ''' <summary>
    ''' Single pass that fills both private caches from the read-only list. Rows for one container
    ''' and peer group must be adjacent after the sort, because each row is compared only with the
    ''' last kept row.
    ''' </summary>
    Private Sub PopulateContainerPeerGroupCollections()

        _currentContainerPeerGroupsRo = New Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly)
        _previousContainerPeerGroupsRo = New Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly)
        Dim cpgRoDataList As Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly) = Me.Data.cContainerPeerGroupReadOnlyList
        ' Descending SortString order is what puts the newest row of each pair first, making it
        ' the current one.
        cpgRoDataList.SortList("SortString", System.ComponentModel.ListSortDirection.Descending)

        ' Placeholder with minimum dates so the first row is compared against something.
        Dim lastCPG As New VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly
        lastCPG.EffectiveDt = Date.MinValue
        lastCPG.ModifiedDate = Date.MinValue
        Dim changePG As Boolean = False
        Dim changeEffDt As Boolean = False
        Dim changeFactorStdDev As Boolean = False
        Dim previousAdded As Boolean = False

        ' Trace for one pair with rows dated D3, D2, D1: D3 starts the pair and goes to current;
        ' D2 differs in effective date from D3, so it goes to previous and previousAdded blocks
        ' D1. A row equal to D3 in date, factor, deviation and price is skipped, and the next row
        ' is still compared with D3.
        For Each cpg As VendorManagement.PriceSurveys.Interface.BusinessEntities.cContainerPeerGroupReadOnly In cpgRoDataList

            Dim changeContainer As Boolean = Not cpg.PCon_ID.Equals(lastCPG.PCon_ID)
            changePG = Not cpg.PG_ID.Equals(lastCPG.PG_ID)
            changeEffDt = Not cpg.EffectiveDt.Equals(lastCPG.EffectiveDt)
            ' Standard deviation is compared as nullable decimals so two missing values count as
            ' equal.
            changeFactorStdDev = Not (cpg.Factor.Equals(lastCPG.Factor) AndAlso Vendormanagement.PriceSurveys.Interface.BusinessEntities.MyConvert.Nullable(Of Decimal)(cpg.StandardDeviation).Equals(VendorManagement.PriceSurveys.Interface.BusinessEntities.MyConvert.Nullable(Of Decimal)(lastCPG.StandardDeviation)) AndAlso cpg.PriceAmt.Equals(lastCPG.PriceAmt))

            ' A new container or peer group always starts a new pair, whatever its dates or
            ' amounts.
            If changeContainer OrElse changePG Then
                _currentContainerPeerGroupsRo.Add(cpg)
                lastCPG = cpg
                previousAdded = False
            Else
                ' Once a previous row is kept, the rest of the pair is ignored, so each pair has
                ' at most one previous row.
                If Not previousAdded Then
                    If changeFactorStdDev OrElse changeEffDt Then
                        _previousContainerPeerGroupsRo.Add(cpg)
                        lastCPG = cpg
                        previousAdded = True
                    End If
                End If

            End If


        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the wrapped product cache from scratch, so calling it again discards the earlier
    ''' list.
    ''' </summary>
    Public Sub PopulateProductReadOnlyPlusList()
        _productReadOnlyPlusList = New Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.PriceSurveys.Interface.BusinessEntities.cProductReadOnlyPlus)
        ' Active products with a blank entry; GetProducts relies on that blank being first.
        Dim productsList = GetProducts(True, True)

        For Each productReadOnly As FoodRuleController.Interface.BusinessEntities.cProductReadOnly In productsList
            Dim productReadOnlyPlus As New VendorManagement.PriceSurveys.Interface.BusinessEntities.cProductReadOnlyPlus
            productReadOnlyPlus.cProductReadOnly = productReadOnly
            productReadOnlyPlus.ID = productReadOnly.ID
            productReadOnlyPlus.FC_ID = productReadOnly.FC_ID
            productReadOnlyPlus.Status = productReadOnly.Status
            productReadOnlyPlus.SubCategoryDisplayNumberAndName = productReadOnly.SubCategoryDisplayNumberAndName
            productReadOnlyPlus.SubCategoryNr = productReadOnly.SubCategoryNr

            ' GetFoodCategory returns an empty category when none matches, so the blank entry
            ' still gets a category number.
            Dim foodCategoryReadOnly As FoodRuleController.Interface.BusinessEntities.cFoodCategoryReadOnly = GetFoodCategory(productReadOnly)
            productReadOnlyPlus.CategoryNbr = foodCategoryReadOnly.CategoryNr

            _productReadOnlyPlusList.Add(productReadOnlyPlus)
        Next
    End Sub
    ''' <summary>
    ''' Forwards to GetCodes, which handles the service's swapped parameter order.
    ''' </summary>
    Public Function SizeContainerCodes(ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As Infrastructure.Interface.BusinessEntities.CLientList(Of CodeController.Interface.BusinessEntities.cCode)
        Return GetCodes(CodeController.Interface.CodeNames.CodeType.SizeContainerCode, activeOnly, withBlank)
    End Function
    ''' <summary>
    ''' Delegates the reset entirely to the context; the presenter's own caches are not cleared
    ''' here.
    ''' </summary>
    Protected Overrides Sub ResetContext()
        Me.Context.Reset()
    End Sub

    ''' <summary>
    ''' The context saves first; clearing the peer group caches afterwards makes the next lookup
    ''' rebuild from the saved dataset.
    ''' </summary>
    Protected Overrides Sub SaveData()
        Me.Context.SaveData()
        AfterSaveData()
    End Sub

End Class
