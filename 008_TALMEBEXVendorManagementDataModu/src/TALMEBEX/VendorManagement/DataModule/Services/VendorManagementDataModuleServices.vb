' Holds the working state of the vendor-management screens and carries their loads and saves to
' and from the vendor proxy service. Most fetch and save methods follow one cycle: register a
' batch of entity translators on the shared translator service, call the proxy, translate the
' server dataset into client entities (or back again), then remove those same translators. Loaded
' data lives in _data and _dataRSR. After each load or save, OnVendorChanged refreshes the
' read-only vendor list, sorts child lists, fills display-only properties from the code, food-rule
' and peer-group services, and raises VendorChanged. System parameters and code lists are fetched
' on first use and cached per instance, and SaveVendorRSR reuses the date range stored by
' GetVendorRSR.
Imports TALMEBEX.VendorManagement.DataModule.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.Services
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.VendorManagementProxyService
Imports TALMEBEX.Services.VendorManagement
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports System.ComponentModel

Namespace Global.TALMEBEX.VendorManagement.DataModule.Services
''' <summary>
''' CAB injects the dependencies through the ServiceDependency setters below. The methods read those
''' fields without testing them for Nothing, so every dependency has to be set before any load, save
''' or lookup runs.
''' </summary>
Public Class VendorManagementDataModuleServices
    Implements IVendorManagementDataModuleServices

#Region " module level variables "
    ''' <summary>
    ''' Address code list from category 17, loaded by Populate_CustomProperties and assigned by
    ''' reference to every address and contact entity, so all of them share one list instance.
    ''' </summary>
    Private _addressCodeList As ClientList(Of CodeController.Interface.BusinessEntities.cCode)
    Private _applicationId As System.Guid
    ''' <summary>
    ''' The three CMP values are cached with zero meaning "not yet read", so a parameter whose
    ''' stored value really is zero is fetched again on every call.
    ''' </summary>
    Private _cmpAverageMonthyRedemptionPercentage As Decimal
    Private _cmpMaximumAssessedAllowed As Decimal
    Private _cmpNumberOfMonthsToDetermineAverage As Integer
    Private _codeService As CodeController.Interface.Services.ICodeService
    Private _complianceBuyId As System.Guid
    ''' <summary>
    ''' The vendor dataset currently being edited. Vendor exposes its single vendor. GetVendor,
    ''' CreateNewVendor and SaveVendor replace the whole object rather than merging into it.
    ''' </summary>
    Private _data As cVendorDatasetEntity
    ''' <summary>
    ''' RSR dataset loaded by GetVendorRSR and replaced wholesale by SaveVendorRSR. VendorRSR reads
    ''' its single vendor.
    ''' </summary>
    Private _dataRSR As cVendorRSRDatasetEntity
    Private _dataReadOnly As cVendorReadOnlyDatasetEntity
    ''' <summary>
    ''' Cached whole parameter object. GetDefaultAreaCode normalizes its CharacterValue in place
    ''' right after the first load.
    ''' </summary>
    Private _defaultAreaCode As SystemParameterController.Interface.BusinessEntities.cSystemParameter   'use systemParameterService for default area code
    Private _disposedValue As Boolean = False        ' To detect redundant calls
    Private _feedbackID As System.Guid
    Private _foodRuleService As FoodRuleController.Interface.Services.IFoodRuleService
    Private _inventoryAuditId As System.Guid
    Private _investigationID As System.Guid
    ''' <summary>
    ''' Tri-state caches for the delivery and APL flags: Nothing until the matching method reads its
    ''' system parameter, then True or False for the rest of the instance's life.
    ''' </summary>
    Private _isEbtFoodDelivery As Nullable(Of Boolean)
    Private _isOnlineEBT As Nullable(Of Boolean)
    Private _isAPLTypeUsed As Nullable(Of Boolean)
    ''' <summary>
    ''' Cached strings that stay empty while the parameter is blank, so the parameter is read again
    ''' on each call until it yields a value.
    ''' </summary>
    Private _aplTypeDefault As String
    Private _ebtDeliveryHost As String
    Private _peerGroupService As PeerGroupController.Interface.Services.IPeerGroupService
    Private _rootWorkItem As WorkItem
    Private _routineMonitoringId As System.Guid
    Private _service As VendorManagementProxyService.IVendorManagementProxyService
    ''' <summary>
    ''' Session and staff ids are obtained from the login service the first time any
    ''' Register...Translators method runs while either is still empty. They are then passed into
    ''' every translator constructor.
    ''' </summary>
    Private _sessionId As System.Guid
    Private _staffPersonId As System.Guid
    Private _statusID As System.Guid = Guid.Empty
    Private _systemParameterService As SystemParameterController.Interface.Services.ISystemParameterService
    Private _trainingID As System.Guid
    Private _translator As Infrastructure.Interface.Services.IEntityTranslatorService
    Private _vendor As cVendor
    Private _vendorTrainingID As System.Guid
    Private _vendorReadonlyList As ClientList(Of cVendorReadOnly)
    Private _institutionActiveReadonlyList As ClientList(Of VendorManagementController.Interface.BusinessEntities.cInstitutionReadonly)
    Private _institutionReadonlyList As ClientList(Of VendorManagementController.Interface.BusinessEntities.cInstitutionReadonly)
    Private _vendorService As VendorManagementController.Interface.Services.IVendorService
    Private _wholesalerReadOnlyList As ClientList(Of VendorManagementController.Interface.BusinessEntities.cWholesalerReadOnly)
    Private _unitName As String
    ''' <summary>
    ''' The separate flag is needed because the computed cutoff can itself be the default Date value
    ''' (when the parameter is missing), and that value could not also mean "not computed".
    ''' </summary>
    Private _ARFCutoffDate As Date
    Private _ARFCutoffDateSet As Boolean = False
    'Dictionary of Users
    Private _users As Dictionary(Of Guid, String)
    ''' <summary>
    ''' Set by PopulateInvestigations to reference the live investigation list of the current
    ''' vendor, not a copy.
    ''' </summary>
    Private _investigation As ClientList(Of cVendorInvestigation)
    ''' <summary>
    ''' Set by PopulateD5AdjustmentDescriptions to the RSR vendor's adjustment list, which is
    ''' searched by id.
    ''' </summary>
    Private _adjustments As ClientList(Of cVendorAdjustment)
    ''' <summary>
    ''' Range of the most recent GetVendorRSR call, sent again by SaveVendorRSR. _startDate has its
    ''' time part removed; _endDate keeps whatever time it was given.
    ''' </summary>
    Private _startDate As Date
    Private _endDate As Date
    ''' <summary>
    ''' Code-list caches filled on the first call of their getter. Nothing means not loaded yet, and
    ''' the lists are never reloaded afterwards.
    ''' </summary>
    Private _accountTypeList As ClientList(Of CodeController.Interface.BusinessEntities.cCode)
    Private _activeAccountTypeList As ClientList(Of CodeController.Interface.BusinessEntities.cCode)
    Private _aplTypeList As ClientList(Of CodeController.Interface.BusinessEntities.cCode)
    Private _activeAplTypeList As ClientList(Of CodeController.Interface.BusinessEntities.cCode)

#End Region ' module level variables

#Region " Public Events "

    ''' <summary>
    ''' Published globally through the CAB event broker, so subscribers to the "VendorChanged" topic
    ''' in any work item receive it. It is raised by ClearVendorDataset and by NotifyVendorChanged,
    ''' which OnVendorChanged calls last.
    ''' </summary>
    <EventPublication("VendorChanged", PublicationScope.Global)>
    Public Event VendorChanged As EventHandler(Of EventArgs) Implements IVendorManagementDataModuleServices.VendorChanged
    ''' <summary>
    ''' Raised by SaveVendor after unchanged rows are pruned and before _data is translated for the
    ''' server. Subscribers therefore run while the outgoing dataset can still be changed.
    ''' </summary>
    <EventPublication("Perform Screen Task", PublicationScope.Global)>
    Public Event PerformScreenTask As EventHandler(Of EventArgs) Implements IVendorManagementDataModuleServices.PerformScreenTask

#End Region ' Public Events

#Region " properties "
    ''' <summary>
    ''' These id properties are plain holders for the selected child record. ClearVendorDataset
    ''' resets ApplicationID, FeedbackID, InvestigationID and VendorTrainingID, but leaves
    ''' ComplianceBuyID, InventoryAuditID, RoutineMonitoringID and StatusID as they were.
    ''' </summary>
    Public Property ApplicationID() As System.Guid Implements IVendorManagementDataModuleServices.ApplicationID
        Get
            Return _applicationId
        End Get
        Set(ByVal value As System.Guid)
            _applicationId = value
        End Set
    End Property
    Public Property ComplianceBuyID() As System.Guid Implements IVendorManagementDataModuleServices.ComplianceBuyID
        Get
            Return _complianceBuyId
        End Get
        Set(ByVal value As System.Guid)
            _complianceBuyId = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the field itself, so changes callers make to this object are exactly what SaveVendor
    ''' later translates and sends.
    ''' </summary>
    Public ReadOnly Property Data() As cVendorDatasetEntity Implements IVendorManagementDataModuleServices.Data
        Get
            Return _data
        End Get
    End Property
    Public ReadOnly Property DataRSR() As cVendorRSRDatasetEntity Implements IVendorManagementDataModuleServices.DataRSR
        Get
            Return _dataRSR
        End Get
    End Property

    Public Property FeedbackID() As System.Guid Implements IVendorManagementDataModuleServices.FeedbackID
        Get
            Return _feedbackID
        End Get
        Set(ByVal value As System.Guid)
            _feedbackID = value
        End Set
    End Property
    Public Property InventoryAuditID() As System.Guid Implements IVendorManagementDataModuleServices.InventoryAuditID
        Get
            Return _inventoryAuditId
        End Get
        Set(ByVal value As System.Guid)
            _inventoryAuditId = value
        End Set
    End Property
    Public Property InvestigationID() As System.Guid Implements IVendorManagementDataModuleServices.InvestigationID
        Get
            Return _investigationID
        End Get
        Set(ByVal value As System.Guid)
            _investigationID = value
        End Set
    End Property
    Public Property RoutineMonitoringID() As System.Guid Implements IVendorManagementDataModuleServices.RoutineMonitoringID
        Get
            Return _routineMonitoringId
        End Get
        Set(ByVal value As System.Guid)
            _routineMonitoringId = value
        End Set
    End Property
    Public Property StatusID() As System.Guid Implements IVendorManagementDataModuleServices.StatusID
        Get
            Return _statusID
        End Get
        Set(ByVal value As System.Guid)
            _statusID = value
        End Set
    End Property
    Public Property UnitName() As String Implements IVendorManagementDataModuleServices.UnitName
        Get
            Return _unitName
        End Get
        Set(ByVal value As String)
            _unitName = value
        End Set
    End Property
    ''' <summary>
    ''' Yields the vendor only when the dataset holds exactly one; an empty list or two or more
    ''' vendors give Nothing. Many members below dereference this result without checking, so they
    ''' need a dataset with one vendor.
    ''' </summary>
    Public ReadOnly Property Vendor() As cVendor Implements IVendorManagementDataModuleServices.Vendor
        Get
            Dim _vend As cVendor = Nothing
            If _data Is Nothing = False AndAlso _data.cVendorList.Count = 1 Then
                _vend = _data.cVendorList(0)
            End If
            Return _vend
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the RSR dataset: exactly one RSR vendor, or Nothing.
    ''' </summary>
    Public ReadOnly Property VendorRSR() As cRSRVendor Implements IVendorManagementDataModuleServices.VendorRSR
        Get
            Dim _vend As cRSRVendor = Nothing
            If _dataRSR Is Nothing = False AndAlso _dataRSR.cRSRVendorList.Count = 1 Then
                _vend = _dataRSR.cRSRVendorList(0)
            End If
            Return _vend
        End Get
    End Property

    'Stores the lightweight list of nonclosed vendors for the pull down list on the main module screens.

    Public Property VendorReadonlyList() As ClientList(Of cVendorReadOnly) Implements IVendorManagementDataModuleServices.VendorReadonlyList
        Get
            Return _vendorReadonlyList
        End Get
        Set(ByVal value As ClientList(Of cVendorReadOnly))
            _vendorReadonlyList = value
        End Set
    End Property
    Public Property VendorTrainingID() As System.Guid Implements IVendorManagementDataModuleServices.VendorTrainingID
        Get
            Return _vendorTrainingID
        End Get
        Set(ByVal value As System.Guid)
            _vendorTrainingID = value
        End Set
    End Property
    ''' <summary>
    ''' Loaded on first read with GetInstitutions(True, True) and then cached. If the service
    ''' returns Nothing, the next read asks the service again.
    ''' </summary>
    Public ReadOnly Property InstitutionActiveReadOnlyList() As ClientList(Of VendorManagementController.Interface.BusinessEntities.cInstitutionReadonly) Implements IVendorManagementDataModuleServices.InstitutionActiveReadOnlyList
        Get
            If _institutionActiveReadonlyList Is Nothing Then
                SetActiveInstitutionReadonlyList()
            End If
            Return _institutionActiveReadonlyList
        End Get
    End Property
    ''' <summary>
    ''' Same lazy load as the active list, using GetInstitutions(True, False), in a separate cache.
    ''' </summary>
    Public ReadOnly Property InstitutionAllReadOnlyList() As ClientList(Of VendorManagementController.Interface.BusinessEntities.cInstitutionReadonly) Implements IVendorManagementDataModuleServices.InstitutionAllReadOnlyList
        Get
            If _institutionReadonlyList Is Nothing Then
                SetAllInstitutionReadOnlyList()
            End If
            Return _institutionReadonlyList

        End Get
    End Property
#End Region ' properties

#Region " Service Dependencies "
    ''' <summary>
    ''' CAB sets each ServiceDependency property when it builds this object. They are write-only, so
    ''' the injected services are reachable only through the private fields.
    ''' </summary>
    <ServiceDependency()> Public WriteOnly Property CodeService() As CodeController.Interface.Services.ICodeService Implements IVendorManagementDataModuleServices.CodeService
        Set(ByVal value As CodeController.Interface.Services.ICodeService)
            _codeService = value
        End Set
    End Property
    <ServiceDependency()> Public WriteOnly Property FoodRuleService() As FoodRuleController.Interface.Services.IFoodRuleService Implements IVendorManagementDataModuleServices.FoodRuleService
        Set(ByVal value As FoodRuleController.Interface.Services.IFoodRuleService)
            _foodRuleService = value
        End Set
    End Property

    <ServiceDependency()> Public WriteOnly Property PeerGroupService() As PeerGroupController.Interface.Services.IPeerGroupService Implements IVendorManagementDataModuleServices.PeerGroupService
        Set(ByVal value As PeerGroupController.Interface.Services.IPeerGroupService)
            _peerGroupService = value
        End Set
    End Property

    ''' <summary>
    ''' The root work item is used only to look up the login service the first time translators are
    ''' registered.
    ''' </summary>
    <ServiceDependency()> Public WriteOnly Property RootWorkItem() As WorkItem Implements IVendorManagementDataModuleServices.RootWorkItem
        Set(ByVal value As WorkItem)
            _rootWorkItem = value
        End Set
    End Property
    <ServiceDependency()> Public WriteOnly Property Service() As VendorManagementProxyService.IVendorManagementProxyService Implements IVendorManagementDataModuleServices.Service
        Set(ByVal value As VendorManagementProxyService.IVendorManagementProxyService)
            _service = value
        End Set
    End Property
    <ServiceDependency()> Public WriteOnly Property SystemParameterService() As SystemParameterController.Interface.Services.ISystemParameterService Implements IVendorManagementDataModuleServices.SystemParameterService
        Set(ByVal value As SystemParameterController.Interface.Services.ISystemParameterService)
            _systemParameterService = value
        End Set
    End Property
    <ServiceDependency()> Public WriteOnly Property TranslatorService() As Infrastructure.Interface.Services.IEntityTranslatorService Implements IVendorManagementDataModuleServices.TranslatorService
        Set(ByVal value As Infrastructure.Interface.Services.IEntityTranslatorService)
            _translator = value
        End Set
    End Property
    <ServiceDependency()> Public WriteOnly Property VendorService() As VendorManagementController.Interface.Services.IVendorService Implements IVendorManagementDataModuleServices.VendorService
        Set(ByVal value As VendorManagementController.Interface.Services.IVendorService)
            _vendorService = value
        End Set
    End Property
#End Region ' Service Dependencies

#Region " Public Methods "
    ''' <summary>
    ''' Drops both datasets and four child ids, then raises VendorChanged directly instead of going
    ''' through OnVendorChanged. As a result no read-only list refresh, sorting or population runs,
    ''' and afterwards Vendor and VendorRSR both return Nothing.
    ''' </summary>
    Sub ClearVendorDataset() Implements IVendorManagementDataModuleServices.ClearVendorDataset
        _data = Nothing
        _dataRSR = Nothing
        Me.ApplicationID = Guid.Empty
        Me.FeedbackID = Guid.Empty
        Me.InvestigationID = Guid.Empty
        Me.VendorTrainingID = Guid.Empty
        RaiseEvent VendorChanged(Me, New System.EventArgs)
    End Sub
    ''' <summary>
    ''' Fetches code category 196 with the second argument True once, then serves the cached list.
    ''' GetActiveAccountTypes requests the same category with an extra True argument and caches its
    ''' result separately, so the two lists can differ.
    ''' </summary>
    Function GetAccountTypes() As ClientList(Of CodeController.Interface.BusinessEntities.cCode) Implements IVendorManagementDataModuleServices.GetAccountTypes
        If _accountTypeList Is Nothing Then
            Dim lCodeCategoryAccountType As Int32 = 196
            _accountTypeList = _codeService.GetCodeList(lCodeCategoryAccountType, True).cCodeList
        End If
        Return _accountTypeList

    End Function
    Function GetActiveAccountTypes() As ClientList(Of CodeController.Interface.BusinessEntities.cCode) Implements IVendorManagementDataModuleServices.GetActiveAccountTypes
        If _activeAccountTypeList Is Nothing Then
            Dim lCodeCategoryAccountType As Int32 = 196
            _activeAccountTypeList = _codeService.GetCodeList(lCodeCategoryAccountType, True, True).cCodeList
        End If
        Return _activeAccountTypeList

    End Function
    ''' <summary>
    ''' Same pattern for code category 199. The full and active lists are cached independently.
    ''' </summary>
    Function GetAplTypes() As ClientList(Of CodeController.Interface.BusinessEntities.cCode) Implements IVendorManagementDataModuleServices.GetAplTypes
        If _aplTypeList Is Nothing Then
            Dim lCodeCategoryID As Int32 = 199
            _aplTypeList = _codeService.GetCodeList(lCodeCategoryID, True).cCodeList
        End If
        Return _aplTypeList
    End Function
    Function GetActiveAplTypes() As ClientList(Of CodeController.Interface.BusinessEntities.cCode) Implements IVendorManagementDataModuleServices.GetActiveAplTypes
        If _activeAplTypeList Is Nothing Then
            Dim lCodeCategoryID As Int32 = 199
            _activeAplTypeList = _codeService.GetCodeList(lCodeCategoryID, True, True).cCodeList
        End If
        Return _activeAplTypeList
    End Function
    ''' <summary>
    ''' Read from the system parameter on first use and then cached. Because zero marks "not
    ''' loaded", a stored zero is fetched again on every call. The parameter must exist, since
    ''' sysParam is dereferenced.
    ''' </summary>
    Function CmpAverageMonthyRedemptionPercentage() As Decimal Implements IVendorManagementDataModuleServices.CmpAverageMonthyRedemptionPercentage
        If _cmpAverageMonthyRedemptionPercentage = 0 Then
            Dim _param As String = "Vendor.RedemptionPercentageForCalculatingCMP"
            Dim sysParam As SystemParameterController.Interface.BusinessEntities.cSystemParameter
            sysParam = GetSystemParameter(_param)
            'Cmp % is decimal(5,2) what is stored in the 'Vendor.RedemptionPercentageForCalculatingCMP'
            '0.5000 stored we will display as 50.00% which is stored in the database as .5000 value
            _cmpAverageMonthyRedemptionPercentage = Convert.ToDecimal(sysParam.DecimalValue)
        End If
        Return _cmpAverageMonthyRedemptionPercentage
    End Function
    ''' <summary>
    ''' Cached maximum CMP amount, read from Vendor.MaximumAssessedCMP. The same zero-means-unread
    ''' rule applies, and the parameter must exist.
    ''' </summary>
    Private Function CmpMaximumAssessedAllowed() As Decimal
        If _cmpMaximumAssessedAllowed = 0 Then
            'maximum assessed cmp
            Dim _param As String = "Vendor.MaximumAssessedCMP"
            Dim sysParam As SystemParameterController.Interface.BusinessEntities.cSystemParameter
            sysParam = GetSystemParameter(_param)
            _cmpMaximumAssessedAllowed = Convert.ToDecimal(sysParam.DecimalValue)
        End If
        Return _cmpMaximumAssessedAllowed
    End Function
    ''' <summary>
    ''' Cached month count for averaging. Convert.ToInt32 maps a missing IntegerValue to 0, which
    ''' also keeps the value uncached.
    ''' </summary>
    Private Function CmpNumberOfMonthsToDetermineAverage() As Integer
        If _cmpNumberOfMonthsToDetermineAverage = 0 Then
            'cmp months to average of transactions
            Dim _param As String = "Vendor.MonthsForCalculatingCMP"
            Dim sysParam As SystemParameterController.Interface.BusinessEntities.cSystemParameter
            sysParam = GetSystemParameter(_param)
            _cmpNumberOfMonthsToDetermineAverage = Convert.ToInt32(sysParam.IntegerValue)
        End If
        Return _cmpNumberOfMonthsToDetermineAverage
    End Function
    ''' <summary>
    ''' Starts a new dataset holding one new vendor, built with the default area code and both
    ''' delivery flags. Translators are registered even though nothing is translated here, because
    ''' OnVendorChanged refreshes the read-only vendor list through the translator service.
    ''' </summary>
    Sub CreateNewVendor() Implements IVendorManagementDataModuleServices.CreateNewVendor
        Dim _t As List(Of Infrastructure.Interface.Services.IEntityTranslator)
        _t = RegisterTranslators()
        _data = New cVendorDatasetEntity
        _data.cVendorList.Add(New cVendor(True, GetDefaultAreaCode, IsEbtFoodDelivery, IsOnlineEBT))


        OnVendorChanged(Nothing)
        RemoveTranslators(_t)

    End Sub
    ''' <summary>
    ''' Translates the FI dataset for one FI number. The result is assigned to the function name
    ''' before the translators are removed, so removing them does not affect the value returned.
    ''' </summary>
    Function GetFiEntity(ByVal fINumber As Integer) As cFIDatasetEntity Implements IVendorManagementDataModuleServices.GetFiEntity
        Dim _fiDsd As TALMEBEX.Services.VendorManagement.BusinessObjects.FIDatasetEntity
        Dim _t2 As List(Of Infrastructure.Interface.Services.IEntityTranslator)
        _t2 = RegisterFIDatasetTranslators()
        _fiDsd = _service.GetFI(fINumber)
        GetFiEntity = _translator.Translate(Of cFIDatasetEntity)(_fiDsd)
        RemoveTranslators(_t2)
    End Function
    ''' <summary>
    ''' Returns the vendor-info rows of the first FI in the result, or an empty list when there is
    ''' no FI or the first FI has no vendor rows. If the server returns two FI rows, only the first
    ''' row's vendors come back.
    ''' </summary>
    Function GetFiVendor(ByVal fINumber As Integer) As ClientList(Of cFIVendorInfo) Implements IVendorManagementDataModuleServices.GetFiVendor
        Dim _fiDsd As TALMEBEX.Services.VendorManagement.BusinessObjects.FIDatasetEntity
        Dim _fiDse As cFIDatasetEntity
        Dim _FiList As New ClientList(Of cFIVendorInfo)
        Dim _t2 As List(Of Infrastructure.Interface.Services.IEntityTranslator)
        _t2 = RegisterFIDatasetTranslators()
        _fiDsd = _service.GetFI(fINumber)
        _fiDse = _translator.Translate(Of cFIDatasetEntity)(_fiDsd)
        If _fiDse.cFIList.Count > 0 Then
            If _fiDse.cFIList(0).cFIVendorInfoList.Count > 0 Then
                _FiList = _fiDse.cFIList(0).cFIVendorInfoList
            End If
        End If
        GetFiVendor = _FiList
        RemoveTranslators(_t2)
    End Function
    ''' <summary>
    ''' Fetches redemptions for one vendor and transaction number, with its own small translator
    ''' set. Population calls it once per buy transaction and per investigation FI, so each such row
    ''' costs one service round trip.
    ''' </summary>
    Function GetFiTransactionRedemption(ByVal vendorID As System.Nullable(Of System.Guid), ByVal transactionNumber As String) As ClientList(Of cFiRedemption) Implements IVendorManagementDataModuleServices.GetFiTransactionRedemption
        Dim _redemptionList As ClientList(Of cFiRedemption)
        Dim _fiDsd As TALMEBEX.Services.VendorManagement.BusinessObjects.FIEBTRedemptionDataSetEntity
        Dim _fiDse As cFIEBTRedemptionDataSetEntity
        _redemptionList = New ClientList(Of cFiRedemption)
        Dim _t2 As List(Of Infrastructure.Interface.Services.IEntityTranslator)
        _t2 = RegisterFIEBTRedemptionDatasetEntityTranslators()
        _fiDsd = _service.GetFIRedemption(vendorID, transactionNumber)
        _fiDse = _translator.Translate(Of cFIEBTRedemptionDataSetEntity)(_fiDsd)
        _redemptionList = _fiDse.cFiRedemptionList
        GetFiTransactionRedemption = _redemptionList
        RemoveTranslators(_t2)
    End Function
    ''' <summary>
    ''' Thin wrapper used by the three CMP getters. The other parameter readers call the system
    ''' parameter service directly.
    ''' </summary>
    Private Function GetSystemParameter(ByVal name As String) As SystemParameterController.Interface.BusinessEntities.cSystemParameter
        Return _systemParameterService.GetSystemParameter(name)
    End Function
    'Populates data for specific vendor from database when user selects a vendor from the list
    '  _data holds the current state of records that have been added or updated.
    Function GetVendor(ByVal id As System.Guid) As cVendor Implements IVendorManagementDataModuleServices.GetVendor
        Dim _d As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorDatasetEntity
        Dim _t As List(Of Infrastructure.Interface.Services.IEntityTranslator)

        ' The full translator set is needed because the vendor dataset spans many child entity
        ' types, and OnVendorChanged also translates the read-only vendor list while these are
        ' registered.
        _t = RegisterTranslators()
        _d = _service.GetVendor(id)
        _data = _translator.Translate(Of cVendorDatasetEntity)(_d)
        ' Delivery flags are pushed into the first vendor before OnVendorChanged, so population
        ' sees them. The method returns Vendor, which is Nothing if the server sent zero or
        ' several vendors.
        If _data Is Nothing = False AndAlso _data.cVendorList.Count > 0 Then
            _data.cVendorList(0).SetDeliveryMethods(IsEbtFoodDelivery, IsOnlineEBT)
        End If
        OnVendorChanged(id)
        RemoveTranslators(_t)
        Return Vendor
    End Function
    ''' <summary>
    ''' Loads the RSR view of one vendor for a date range and keeps the range so SaveVendorRSR can
    ''' send it back with the saved data.
    ''' </summary>
    Sub GetVendorRSR(ByVal id As System.Guid, ByVal StartDate As Date, ByVal EndDate As Date) Implements IVendorManagementDataModuleServices.GetVendorRSR
        Dim _d As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorRSRDatasetEntity
        Dim _t As List(Of Infrastructure.Interface.Services.IEntityTranslator)
        _t = RegisterTranslators()
        ' Only the stored start is truncated to midnight. The service call below still receives
        ' the original StartDate, time included.
        _startDate = StartDate.Date
        _endDate = EndDate
        _d = _service.GetRSRVendor(id, StartDate, EndDate)
        _dataRSR = _translator.Translate(Of cVendorRSRDatasetEntity)(_d)
        ' Refreshed here explicitly because OnVendorChanged refreshes the list only when Vendor is
        ' non-Nothing, and an RSR load need not have filled _data. When _data is also loaded, the
        ' list is fetched twice.
        SetVendorReadonlyList()
        OnVendorChanged(id)
        RemoveTranslators(_t)
    End Sub
    ''' <summary>
    ''' Builds the date-alert list by passing four code category names and the sanction-points
    ''' threshold to the proxy, then translating the oversight dataset and returning only its
    ''' date-alert list.
    ''' </summary>
    Function GetVendorDateAlerts() As ClientList(Of cVendorDateAlerts) Implements IVendorManagementDataModuleServices.GetVendorDateAlerts
        Dim _v As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorOversightEntity
        Dim _t As List(Of Infrastructure.Interface.Services.IEntityTranslator)

        Dim _SanctionPointsThreshold As System.Nullable(Of Integer) = 4
        ' The parameter's value replaces the initial 4. The threshold is nullable, so a parameter
        ' without an integer value reaches the service as Nothing.
        _SanctionPointsThreshold = _systemParameterService.GetSystemParameter("Vendor.SanctionPointsThreshold").IntegerValue

        Dim _VendorComplaintType As String = "Vnd Cmplnt Type"

        Dim _InvestigationReason As String = "Investigation Reason"

        Dim _VendorAuthorizationMilestone As String = "Authorization Milestone"

        Dim _VendorTraining As String = "Vendor Training"

        'build the list of code categories to get current alerts from.
        _t = RegisterVendorOversightEntityTranslators()

        ' The four strings are passed to the service verbatim as category names. The oversight
        ' translator set must be registered before this call so the reply can be translated.
        _v = _service.VendorDateAlerts(_VendorComplaintType, _InvestigationReason, _VendorAuthorizationMilestone, _VendorTraining, _SanctionPointsThreshold)
        Dim _vot As cVendorOversightEntity
        _vot = _translator.Translate(Of cVendorOversightEntity)(_v)
        GetVendorDateAlerts = _vot.cVendorDateAlertsList
        RemoveTranslators(_t)
    End Function
    ''' <summary>
    ''' Counts oversight records for the two codes passed as _p1 and _p2, from the start of the
    ''' current federal fiscal year up to now.
    ''' </summary>
    Function GetVendorOversightCounts() As ClientList(Of cVendorOversightCounts) Implements IVendorManagementDataModuleServices.GetVendorOversightCounts
        Dim _v As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorOversightEntity
        Dim _t As List(Of Infrastructure.Interface.Services.IEntityTranslator)
        Dim _p1 As String
        Dim _p2 As String
        Dim _lookBackDate As System.Nullable(Of Date)
        Dim today = Date.Now
        _p1 = "COMP"
        _p2 = "AUDT"

        Dim iFedFiscalMonthStart As Integer
        Dim syscodeFiscalMonth As SystemParameterController.Interface.BusinessEntities.cSystemParameter
        ' The fiscal start month must be 1 to 12. If the parameter has no integer value,
        ' iFedFiscalMonthStart stays 0, and New Date below rejects month 0.
        syscodeFiscalMonth = _systemParameterService.GetSystemParameter("System.FederalFiscalMonthStart")
        If (syscodeFiscalMonth.IntegerValue.HasValue) Then
            If (Not String.IsNullOrWhiteSpace(syscodeFiscalMonth.IntegerValue.ToString)) Then
                iFedFiscalMonthStart = Convert.ToInt32(syscodeFiscalMonth.IntegerValue)
            End If
        End If

        ' Picks the latest first day of the fiscal month that is not after now. With month 10 and
        ' today in March, this year's October 1 is still ahead, so the look-back is October 1 of
        ' the previous year; in November it is this year's October 1. Date.Now carries the time,
        ' so on the 1st itself the current year is chosen.
        If today > New Date(today.Year, iFedFiscalMonthStart, 1) Then
            _lookBackDate = New Date(today.Year, iFedFiscalMonthStart, 1)
        Else
            _lookBackDate = New Date((today.Year - 1), iFedFiscalMonthStart, 1)
        End If

        'get all alerts and evaluate based on code id.
        _t = RegisterVendorOversightEntityTranslators()

        _v = _service.GetAllVendorOversights(_p1, _p2, _lookBackDate)
        Dim _vot As cVendorOversightEntity
        _vot = _translator.Translate(Of cVendorOversightEntity)(_v)

        GetVendorOversightCounts = _vot.cVendorOversightCountsList
        RemoveTranslators(_t)
    End Function
    ''' <summary>
    ''' Requests pending-status and contract-expiration alerts, passing "PA" and "P" unchanged as
    ''' the status and _NumDaysAfterDateAdded arguments together with two day counts.
    ''' </summary>
    Function GetVendorStatusAlerts() As ClientList(Of cVendorStatusAlerts) Implements IVendorManagementDataModuleServices.GetVendorStatusAlerts
        Dim _v As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorOversightEntity
        Dim _t As List(Of Infrastructure.Interface.Services.IEntityTranslator)
        Dim _PeriodForSubsequentAlerts As Integer
        Dim _status As String
        Dim _NumDaysAfterDateAdded As String
        Dim _numberOfDaysContractAlerts As Integer

        _status = "PA"
        _NumDaysAfterDateAdded = "P"
        'add the number of days a pending status should send an alert (today plus addeddate will be checked against this value)
        'the name of the system parameter and set initial default value in case the name is changed or the parameter is deleted. Expect number of days.
        Dim _param = "Vendor.NumberofDaysAlertPendingStatus"
        _PeriodForSubsequentAlerts = 20
        'number of days before contract expiration to send an alert. Expect number of days.
        Dim _paramContractAlerts = "Vendor.NumberofDaysAlertContractExpiration"
        '31 days before the contract ends create an alert.
        _numberOfDaysContractAlerts = 31

        ' The parameter values replace the initial 20 and 31. Convert.ToInt32 maps a missing
        ' IntegerValue to 0, so a parameter without a value sends 0 days rather than the initial
        ' number.
        _PeriodForSubsequentAlerts = Convert.ToInt32(_systemParameterService.
            GetSystemParameter(_param).IntegerValue)
        _numberOfDaysContractAlerts = Convert.ToInt32(_systemParameterService.
            GetSystemParameter(_paramContractAlerts).IntegerValue)

        _t = RegisterVendorOversightEntityTranslators()

        _v = _service.VendorStatusAlerts(_status, _NumDaysAfterDateAdded, _PeriodForSubsequentAlerts, _numberOfDaysContractAlerts)
        Dim _vot As cVendorOversightEntity
        _vot = _translator.Translate(Of cVendorOversightEntity)(_v)

        GetVendorStatusAlerts = _vot.cVendorStatusAlertsList
        RemoveTranslators(_t)

    End Function

    ''' <summary>
    ''' Returns False unconditionally; no vendor or investigation state is consulted.
    ''' </summary>
    Public Function InvestigationReasonIsKnown() As Boolean Implements IVendorManagementDataModuleServices.InvestigationReasonIsKnown
        Return False
    End Function

    ''' <summary>
    ''' Also returns False unconditionally.
    ''' </summary>
    Public Function InvestigationStatusIsOnGoingOrCompleted() As Boolean Implements IVendorManagementDataModuleServices.InvestigationStatusIsOnGoingOrCompleted
        Return False
    End Function

    ''' <summary>
    ''' Private, but callable through the interface because it implements NotifyVendorChanged.
    ''' OnVendorChanged calls it as its final step.
    ''' </summary>
    Private Sub NotifyVendorChanged() Implements IVendorManagementDataModuleServices.NotifyVendorChanged
        RaiseEvent VendorChanged(Me, New System.EventArgs)
    End Sub


    ''' <summary>
    ''' Sets Vendor.StatusLongDc from the vendor status code list, matching on VendorStatusCd. When
    ''' no code matches, the raw StatusCd is shown instead. StatusCd must not be Nothing, since its
    ''' Length is read.
    ''' </summary>
    Private Sub RefreshVendorStatusLongDc() Implements IVendorManagementDataModuleServices.RefreshVendorStatusDc
        ' The hashtable carries the field name and value that FindFirstInTheList searches on. The
        ' key is added once here with no value, and the value is filled in below.
        Dim hT2 As New Hashtable              ' used for finding objects in lists
        hT2.Add("VendorStatusCd", Nothing)         ' first part of key, hold place in key

        If Vendor Is Nothing = False AndAlso Vendor.StatusCd.Length > 0 Then
            hT2.Item("VendorStatusCd") = Vendor.StatusCd
            ' GetVendorStatusCode is called twice, once to test for a match and once to read its
            ' description.
            If _vendorService.GetVendorStatusCode.FindFirstInTheList(hT2) Is Nothing = False Then
                Vendor.StatusLongDc = _vendorService.GetVendorStatusCode.FindFirstInTheList(hT2).StatusCodeDc
            Else
                Vendor.StatusLongDc = Vendor.StatusCd
            End If
        End If
    End Sub

    'Note: this sub is only called for adding/editing individual vendors, not for bulk changes

    Sub SaveFI(_fiNum As String, _fientity As cFIDatasetEntity) Implements IVendorManagementDataModuleServices.SaveFI

        ' Translates the caller's entity into a server dataset, saves it under _fiNum, then clears
        ' and refills the caller's cFIList with the saved rows. The caller's entity object stays
        ' the same while its FI rows are replaced.
        Dim _d As TALMEBEX.Services.VendorManagement.BusinessObjects.FIDatasetEntity
        Dim _t As List(Of Infrastructure.Interface.Services.IEntityTranslator)

        _t = RegisterFIDatasetTranslators()
        _d = _service.SaveFI(_fiNum, _translator.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.FIDatasetEntity)(_fientity))
        _fientity.cFIList.Clear()
        _fientity.cFIList.AddRange(_translator.Translate(Of cFIDatasetEntity)(_d).cFIList)
        RemoveTranslators(_t)

    End Sub
    ''' <summary>
    ''' Saves only when the vendor reports pending changes; otherwise nothing is sent and no event
    ''' fires. A single loaded vendor is required, since Vendor is dereferenced without a check.
    ''' </summary>
    Sub SaveVendor() Implements IVendorManagementDataModuleServices.SaveVendor
        Dim _d As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorDatasetEntity
        Dim _t As List(Of Infrastructure.Interface.Services.IEntityTranslator)

        If Vendor.CheckIfSaveNeeded = True Then
            _t = RegisterTranslators()
            ' Unchanged child rows are pruned before translation, so only changed rows go to the
            ' server.
            Vendor.RemoveUnchanged()

            RaiseEvent PerformScreenTask(Me, New EventArgs)
            _d = _translator.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorDatasetEntity)(_data)
            ' The server's reply replaces _data entirely. References held to the old vendor object
            ' no longer point at the current vendor after this.
            _d = _service.SaveVendor(Vendor.ID, _d)
            _data = _translator.Translate(Of cVendorDatasetEntity)(_d)
            OnVendorChanged(Nothing) ' populate custom and list properties.
            RemoveTranslators(_t)
        End If
    End Sub
    ''' <summary>
    ''' Same save cycle as SaveVendor, for the RSR dataset. It requires a prior GetVendorRSR, both
    ''' for VendorRSR to be set and for the stored _startDate and _endDate it sends.
    ''' </summary>
    Sub SaveVendorRSR() Implements IVendorManagementDataModuleServices.SaveVendorRSR
        Dim _d As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorRSRDatasetEntity
        Dim _t As List(Of Infrastructure.Interface.Services.IEntityTranslator)

        If VendorRSR.CheckIfSaveNeeded = True Then
            _t = RegisterTranslators()
            VendorRSR.RemoveUnchanged()

            _d = _translator.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorRSRDatasetEntity)(_dataRSR)
            _d = _service.SaveRSRVendor(VendorRSR.ID, _startDate, _endDate, _d)
            _dataRSR = _translator.Translate(Of cVendorRSRDatasetEntity)(_d)
            OnVendorChanged(Nothing) ' populate custom and list properties.
            RemoveTranslators(_t)
        End If
    End Sub


#End Region ' Public Methods

#Region " Private Methods "

    ''' <summary>
    ''' Central refresh after every load and save. The read-only list refresh and sorting run only
    ''' when exactly one vendor is loaded. Populate_CustomProperties always runs because it also
    ''' handles the RSR dataset. The event fires last, so subscribers see fully populated entities.
    ''' </summary>
    Private Sub OnVendorChanged(ByVal id As System.Guid)
        If Vendor Is Nothing = False Then
            'If the dataset is filled with applicable records. 
            SetVendorReadonlyList()
            RemoveChildEntities()
            SortChildLists()
        End If
        Populate_CustomProperties()

        Me.NotifyVendorChanged()
    End Sub
    ''' <summary>
    ''' Gives every address the shared address code list, then sorts the addresses by
    ''' AddressTypeSort. It relies on Populate_CustomProperties having loaded _addressCodeList
    ''' first.
    ''' </summary>
    Private Sub PopulateAddresses()
        For Each _entity In Vendor.cVendorAddressList
            _entity.AddressCodeList = _addressCodeList
        Next
        ''default sort on Addresses collection
        Vendor.cVendorAddressList.SortList("AddressTypeSort")

    End Sub
    ''' <summary>
    ''' For each application, resolves checklist, ineligible-reason, milestone and limiting-criteria
    ''' codes against code categories 29, 75, 32 and 84, reusing the shared AssignedCd key. A code
    ''' with no match leaves its entity unchanged.
    ''' </summary>
    Private Sub PopulateApplications(ByVal codeHT As Hashtable)
        Dim _cache As CodeController.Interface.BusinessEntities.cCode

        For Each _entity In Vendor.cVendorApplicationList
            'get codes for vendor application
            'ApplicationType - this is on the list
            'ApplicationType - food coverage contract quarter - not on the list
            'Application event type no codes - return applicationeventtype?
            'IneligibleReason - on this list
            'Milestones - on this list
            'Selection Criteria - on this list
            'Limiting criteria - on this page - no standard code - searching purpose only AAT will not modify this list, always be 'active'
            'on the list - applicationType,vendorStatus, applicationStatus, selection criteria item, application status (milestone), application event type, ineligible reason, limit criteria
            For Each _entity2 As cSelectionCriteriaChecklist In _entity.cSelectionCriteriaChecklistList
                codeHT.Item("AssignedCd") = _entity2.ChecklistCd
                ' Only the AssignedCd value changes between searches; the same hashtable is reused
                ' across lists and across the other Populate methods.
                _cache = _codeService.GetCodeList(29).cCodeList.
                    FindFirstInTheList(codeHT)
                If _cache Is Nothing = False Then
                    _entity2.SetCodeValues(_cache)
                End If
            Next
            For Each _entity2 As cVendorIneligibleReason In _entity.cVendorIneligibleReasonList
                codeHT.Item("AssignedCd") = _entity2.IneligibleReasonCd
                _cache = _codeService.GetCodeList(75).cCodeList.
                    FindFirstInTheList(codeHT)
                If _cache Is Nothing = False Then
                    _entity2.SetCodeValues(_cache)
                End If
            Next
            For Each _entity2 As cApplicationMilestone In _entity.cApplicationMilestoneList
                codeHT.Item("AssignedCd") = _entity2.MilestoneCd
                _cache = _codeService.GetCodeList(32).cCodeList.
                    FindFirstInTheList(codeHT)
                If _cache Is Nothing = False Then
                    _entity2.SetCodeValues(_cache)
                End If
            Next
            ' Milestones are re-sorted after their code values are set. SortChildLists sorted them
            ' earlier as well.
            _entity.cApplicationMilestoneList.SortList("SortOrder")
            For Each _entity2 As cLimitingCriteriaChecklist In _entity.cLimitingCriteriaChecklistList
                codeHT.Item("AssignedCd") = _entity2.ChecklistCd
                _cache = _codeService.GetCodeList(84).cCodeList.
                    FindFirstInTheList(codeHT)
                If _cache Is Nothing = False Then
                    _entity2.SetCodeValues(_cache)
                End If
            Next
        Next

    End Sub ' PopulateApplications
    ''' <summary>
    ''' Resolves educational-buy checklist codes from category 54. Only when benefits are not
    ''' delivered by EBT does it also attach FI redemption data to each buy transaction.
    ''' </summary>
    Private Sub PopulateEducationalBuys(ByVal codeHT As Hashtable)
        Dim _cache As CodeController.Interface.BusinessEntities.cCode

        For Each _entity In Vendor.cVendorEducationalBuyList
            'each educational buy has educationalBuyChecklistItems, channel type, buy type, violation type
            '   and educationalEducationalBuyTransaction
            'educationalBuyChecklist, channeltype, educationalBuyType are on list (not selection list)
            'educational violation type is control on educationalBuyTrasaction
            For Each _entity2 As cEducationalBuyChecklist In _entity.cEducationalBuyChecklistList
                codeHT.Item("AssignedCd") = _entity2.ChecklistCd
                _cache = _codeService.GetCodeList(54).cCodeList.
                    FindFirstInTheList(codeHT)
                If _cache Is Nothing = False Then
                    _entity2.SetCodeValues(_cache)
                End If
            Next

            If Not IsEbtFoodDelivery() Then
                For Each _entity2 As cEducationalBuyTransaction In _entity.cEducationalBuyTransactionList
                    ' Transaction numbers are trimmed before lookup, and each call registers and
                    ' removes its own redemption translators.
                    _entity2.SetRedemptionValues(GetFiTransactionRedemption(Me.Vendor.ID, _entity2.TransactionNr.Trim))
                Next
            End If

        Next
    End Sub
    ''' <summary>
    ''' Walks the food rows of every investigation activity. Each row's DP_ID is resolved to its
    ''' container and that container's product, and the container id, product id and FC_ID are
    ''' copied onto the row. A container must come back for every DP_ID, since it is dereferenced.
    ''' </summary>
    Private Sub PopulateInventorydAudits()
        For Each _entity In Vendor.cVendorInvestigationList
            For Each _entity2 As cVendorInvestActivity In _entity.cVendorInvestActivityList
                For Each _entity3 As cVendorInvestFood In _entity2.cVendorInvestFoodList
                    Dim _container As FoodRuleController.Interface.BusinessEntities.cProdContainerReadOnly
                    Dim _product As FoodRuleController.Interface.BusinessEntities.cProductReadOnly
                    _container = _foodRuleService.GetContainer(_entity3.DP_ID)
                    _product = _foodRuleService.GetProduct(_container.Prod_ID)
                    _entity3.PCon_ID = _container.ID
                    _entity3.Prod_Id = _product.ID
                    _entity3.FC_ID = _product.FC_ID
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Each investigation gets the three CMP values and a Parent link to the vendor. Activities are
    ''' sorted newest BuyDt first, checklist codes resolve against category 43, and the status
    ''' against category 80. Penalties are sorted by DueDt and linked back to their investigation.
    ''' This must run before PopulateRisks, which reads StatusDisplay.
    ''' </summary>
    Private Sub PopulateInvestigations(ByVal codeHT As Hashtable)
        Dim _complianceBuyCache As ClientList(Of CodeController.Interface.BusinessEntities.cCode)
        Dim _statusCodeCache As CodeController.Interface.BusinessEntities.cCode


        _investigation = Vendor.cVendorInvestigationList

        For Each _entity In Vendor.cVendorInvestigationList
            _entity.CmpAverageMonthyRedemptionPercentage = CmpAverageMonthyRedemptionPercentage()
            _entity.CmpMaximumAssessedAllowed = CmpMaximumAssessedAllowed()
            _entity.CmpNumberOfMonthsToDetermineAverage = CmpNumberOfMonthsToDetermineAverage()
            _entity.Parent = Vendor
            _entity.cVendorInvestActivityList.SortList("BuyDt", ListSortDirection.Descending)
            For Each _entity2 As cVendorInvestActivity In _entity.cVendorInvestActivityList
                ' Category 43 is fetched once per activity and reused for every checklist row in
                ' that activity.
                _complianceBuyCache = _codeService.GetCodeList(43).cCodeList

                For Each _entity3 As cComplianceBuyChecklist In _entity2.cComplianceBuyChecklistList
                    codeHT.Item("AssignedCd") = _entity3.ChecklistCd
                    _statusCodeCache = _complianceBuyCache.FindFirstInTheList(codeHT)
                    If _statusCodeCache Is Nothing = False Then
                        _entity3.SetCodeValues(_statusCodeCache)
                    End If
                Next
                For Each _entity3 As cVendorInvestFI In _entity2.cVendorInvestFIList

                    ' FI redemption data is attached only when food benefits are not delivered by
                    ' EBT, with one service call per FI row.
                    If Not IsEbtFoodDelivery Then
                        _entity3.SetRedemptionValues(GetFiTransactionRedemption(Me.Vendor.ID, _entity3.TransactionNr.Trim))
                    End If

                Next

            Next
            ' The same variable is reused for category 80 to map InvestigativeStatusCd to its long
            ' description. An empty status leaves StatusDisplay untouched.
            _complianceBuyCache = _codeService.GetCodeList(80).cCodeList
            If String.IsNullOrEmpty(_entity.InvestigativeStatusCd) = False Then
                codeHT.Item("AssignedCd") = _entity.InvestigativeStatusCd
                _statusCodeCache = _complianceBuyCache.FindFirstInTheList(codeHT)
                If _statusCodeCache Is Nothing = False Then
                    _entity.StatusDisplay = _statusCodeCache.LongDc
                End If
            End If
            'not for list, set the parent property on the penalties so it can access the violations
            _entity.cCivilMoneyPenaltyList.SortList("DueDt")
            For Each _entity2 As cCivilMoneyPenalty In _entity.cCivilMoneyPenaltyList
                _entity2.Parent = _entity
            Next
        Next
    End Sub

    ''' <summary>
    ''' Copies status and closed-date display text from each risk's linked investigation, found by
    ''' VInv_ID. Risks with an empty id, or an id that matches no investigation, keep their current
    ''' values. The local _investigation hides the field of the same name.
    ''' </summary>
    Private Sub PopulateRisks()
        Dim hT As New Hashtable              ' hashtable used for finding objects in lists
        hT.Add("ID", Nothing)         ' first part of key, hold place in key
        Dim _investigation As cVendorInvestigation = Nothing
        For Each _entity As cVendorRisk In Vendor.cVendorRiskList
            If _entity.VInv_ID.Equals(Guid.Empty) = False Then
                hT.Item("ID") = _entity.VInv_ID
                _investigation = Vendor.cVendorInvestigationList.
                    FindFirstInTheList(hT)
                If _investigation Is Nothing = False Then
                    _entity.InvestigationStatusDisplay = _investigation.StatusDisplay
                    If _investigation.ClosedDt Is Nothing = False Then
                        ' The closed date is shown as two-digit month, two-digit day and
                        ' four-digit year, so the fifth of March becomes 03/05 followed by the
                        ' year.
                        _entity.InvestigationClosedDisplay = Convert.ToDateTime(_investigation.ClosedDt).ToString("MM/dd/yyyy")
                    End If
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Refreshes the status description, then gives every peer-group factor row the same peer group
    ''' list, fetched once with the False argument.
    ''' </summary>
    Private Sub PopulateVendor()
        RefreshVendorStatusLongDc()

        Dim _peerCache As ClientList(Of PeerGroupController.Interface.BusinessEntities.cPeerGroup)
        _peerCache = _peerGroupService.GetPeerGroups(False)
        For Each _entity As cVendorPGFactors In Vendor.cVendorPGFactorsList
            _entity.PeerGroups = _peerCache
        Next

    End Sub

    ''' <summary>
    ''' Each contact receives the shared address code list, and its contact type is resolved against
    ''' code category 45. An unmatched type leaves the contact's code values unchanged.
    ''' </summary>
    Private Sub PopulateVendorContacts(ByVal codeHT As Hashtable)
        Dim _cache As CodeController.Interface.BusinessEntities.cCode
        For Each _entity In Vendor.cVendorContactList
            _entity.AddressCodeList = _addressCodeList
            codeHT.Item("AssignedCd") = _entity.ContactTypeCd

            _cache = _codeService.GetCodeList(45).cCodeList.
                FindFirstInTheList(codeHT)
            If _cache Is Nothing = False Then
                _entity.SetCodeValues(_cache)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Resolves each routine monitoring checklist code against category 127. Unmatched codes leave
    ''' the row as it was.
    ''' </summary>
    Private Sub PopulateRoutineMonitorings(ByVal codeHT As Hashtable)
        Dim _cache As CodeController.Interface.BusinessEntities.cCode

        For Each _entity In Vendor.cVendorRoutineMonitoringList
            For Each _entity2 As cRoutineMonitoringChecklist In _entity.cRoutineMonitoringChecklistList
                codeHT.Item("AssignedCd") = _entity2.ChecklistCd
                _cache = _codeService.GetCodeList(127).cCodeList.
                    FindFirstInTheList(codeHT)
                If _cache Is Nothing = False Then
                    _entity2.SetCodeValues(_cache)
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' For each D5 row in each ARF of the RSR vendor, copies the Description of the first
    ''' adjustment whose ID equals the row's adjustment id. Rows whose id matches no adjustment keep
    ''' their Description. The search is linear, so cost grows with D5 rows times adjustments.
    ''' </summary>
    Private Sub PopulateD5AdjustmentDescriptions()

        _adjustments = VendorRSR.cVendorAdjustmentList

        For Each _entityARF In VendorRSR.cARFList
            For Each _entityD5 In _entityARF.cARFD5List
                ' VendorAdj_ID is nullable, so both Nothing and Guid.Empty are treated as having
                ' no adjustment.
                If Not (_entityD5.VendorAdj_ID Is Nothing) Then
                    If _entityD5.VendorAdj_ID <> Guid.Empty Then
                        For Each _entityVendorAdjustment In _adjustments
                            If _entityVendorAdjustment.ID = _entityD5.VendorAdj_ID Then
                                _entityD5.Description = _entityVendorAdjustment.Description
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
        Next


    End Sub

    ''' <summary>
    ''' Fills display-only properties, and the order matters. Address codes are loaded before
    ''' PopulateAddresses and PopulateVendorContacts use them. PopulateInvestigations sets
    ''' StatusDisplay before PopulateRisks copies it. The RSR part runs independently, so an
    ''' RSR-only load still gets D5 descriptions.
    ''' </summary>
    Private Sub Populate_CustomProperties()

        If Vendor Is Nothing = False Then
            'used for getting codes from the code service.
            _addressCodeList = _codeService.GetCodeList(17, False, False).cCodeList
            Dim _hT As New Hashtable              ' hold the second part of the 
            _hT.Add("AssignedCd", Nothing)           ' key to match on the uniqe key for the search service
            PopulateVendor()
            PopulateApplications(_hT)
            PopulateAddresses()
            PopulateVendorContacts(_hT)
            PopulateEducationalBuys(_hT)
            PopulateInventorydAudits()
            PopulateInvestigations(_hT)
            PopulateRisks()
            PopulateRoutineMonitorings(_hT)

        End If

        If VendorRSR Is Nothing = False Then
            PopulateD5AdjustmentDescriptions()
        End If
    End Sub
    ''' <summary>
    ''' Unregisters each translator in the order it appears in the list, which is the order it was
    ''' registered. Setting the loop variable to Nothing only clears that local variable, not the
    ''' list entry.
    ''' </summary>
    Private Sub RemoveTranslators(ByVal translators As List(Of Infrastructure.Interface.Services.IEntityTranslator))
        For Each _entity In translators
            _translator.RemoveEntityTranslator(_entity)
            _entity = Nothing
        Next
    End Sub
    Private Sub RemoveChildEntities()
    End Sub
    ''' <summary>
    ''' Set the Active Readonly Institution list
    ''' </summary>
    Private Sub SetActiveInstitutionReadonlyList()
        _institutionActiveReadonlyList = _vendorService.GetInstitutions(True, True)
    End Sub
    ''' <summary>
    ''' Sets the Readonly Institution list
    ''' </summary>
    Private Sub SetAllInstitutionReadOnlyList()
        _institutionReadonlyList = _vendorService.GetInstitutions(True, False)
    End Sub
    ''' <summary>
    ''' Sets the vendor Readonly list.
    ''' Calls the service to retrieve the Readonly list from the database and translates 
    ''' the list to the user interface.
    ''' </summary>
    Private Sub SetVendorReadonlyList()
        ' Registers no translators of its own. It relies on being called while the
        ' RegisterTranslators set, which includes the read-only dataset translators, is
        ' registered, as happens in OnVendorChanged and GetVendorRSR.
        Dim _d As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorReadOnlyDatasetEntity
        Dim _de As cVendorReadOnlyDatasetEntity
        _d = _service.GetAllVendorReadOnly()
        _de = _translator.Translate(Of cVendorReadOnlyDatasetEntity)(_d)
        _vendorReadonlyList = _de.cVendorReadOnlyList

    End Sub
    ''' <summary>
    ''' Sets the wholesaler Readonly list.
    ''' </summary>
    Public Sub SetWholesalerReadonlyList() Implements IVendorManagementDataModuleServices.SetWholesalerReadonlyList
        ' Translates the wholesaler dataset into _wholesalerReadOnlyList. Like
        ' SetVendorReadonlyList, it registers no translators of its own.
        Dim _d As TALMEBEX.Services.VendorManagement.BusinessObjects.WholesalerDatasetReadOnlyEntity
        Dim _de As VendorManagementController.Interface.BusinessEntities.cWholesalerDatasetReadOnlyEntity
        _d = _service.GetWholesalers()
        _de = _translator.Translate(Of VendorManagementController.Interface.BusinessEntities.cWholesalerDatasetReadOnlyEntity)(_d)
        _wholesalerReadOnlyList = _de.cWholesalerReadOnlyList
    End Sub

    ''' <summary>
    ''' Sorts child lists for every vendor in _data, as follows. Monthly sales, applications and
    ''' statuses are newest first. Checklists, reasons and milestones are sorted by SortOrder.
    ''' Peer-group and income rows are sorted by SortString descending. ARF D4 rows are sorted by
    ''' sequence and D5 rows by description. _data must be set, which OnVendorChanged ensures by
    ''' calling this only when Vendor is non-Nothing.
    ''' </summary>
    Private Sub SortChildLists()
        For Each _entity In _data.cVendorList
            _entity.cVendorMonthlySalesList.SortList("CountMonth", ListSortDirection.Descending)
            For Each _entity2 In _entity.cVendorApplicationList
                _entity2.cSelectionCriteriaChecklistList.SortList("SortOrder")
                _entity2.cVendorIneligibleReasonList.SortList("SortOrder")
                _entity2.cApplicationMilestoneList.SortList("SortOrder")
                _entity2.cLimitingCriteriaChecklistList.SortList("SortOrder")
            Next
            For Each _entity2 In _entity.cVendorEducationalBuyList
                _entity2.cEducationalBuyChecklistList.SortList("SortOrder")
            Next
            For Each _entity2 In _entity.cVendorRoutineMonitoringList
                _entity2.cRoutineMonitoringChecklistList.SortList("SortOrder")
            Next
            _entity.cVendorApplicationList.SortList("RecordedDt", ListSortDirection.Descending)
            _entity.cVendorStatusList.SortList("RecordedDt", ListSortDirection.Descending)
            _entity.cVendorPGFactorsList.SortList("SortString", ListSortDirection.Descending)
            _entity.cVendor798IncomeTrackingList.SortList("SortString", ListSortDirection.Descending)
            For Each _entityArf As cARF In _entity.cARFList
                _entityArf.cARFD4List.SortList("RecSeqNr", ListSortDirection.Ascending)
                _entityArf.cARFD5List.SortList("Description", ListSortDirection.Ascending)
            Next
            ' The RSR claim error files are sorted inside the vendor loop, so they are sorted once
            ' for each vendor in _data.
            If VendorRSR Is Nothing = False AndAlso VendorRSR.cClaimErrorFileList.Count > 0 Then
                VendorRSR.cClaimErrorFileList.SortList("ClaimErrorFileNm", ListSortDirection.Descending)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the vendor service's status code list as it is.
    ''' </summary>
    Function VendorStatusList(ByVal withBlank As Boolean) As ClientList(Of VendorManagementController.Interface.BusinessEntities.cVendorStatusCode) Implements IVendorManagementDataModuleServices.VendorStatusList
        Return _vendorService.GetVendorStatusCode()
    End Function
    ''' <summary>
    ''' True only when the first investigation in the list is marked appealed. No vendor, or no
    ''' investigations, gives False. Which investigation counts as first depends on the list's
    ''' current order.
    ''' </summary>
    Function IsInvestigationAppealed() As Boolean Implements IVendorManagementDataModuleServices.IsInvestigationAppealed
        Dim isInvAppealed As Boolean = False
        If Not Vendor Is Nothing AndAlso Not Vendor.cVendorInvestigationList Is Nothing AndAlso Vendor.cVendorInvestigationList.Count > 0 Then
            isInvAppealed = Vendor.cVendorInvestigationList(0).AppealedIn
        End If

        Return isInvAppealed
    End Function

    ''' <summary>
    ''' Reads System.FoodBenefitDeliveryMethod once. The result is True only when its character
    ''' value matches "EBT" under the IsEqual extension, and False for a missing or blank parameter.
    ''' It is cached for the instance's life.
    ''' </summary>
    Public Function IsEbtFoodDelivery() As Boolean Implements IVendorManagementDataModuleServices.IsEbtFoodDelivery
        If (Not _isEbtFoodDelivery.HasValue) Then
            Dim _id As SystemParameterController.Interface.BusinessEntities.cSystemParameter
            _id = _systemParameterService.GetSystemParameter("System.FoodBenefitDeliveryMethod")
            _isEbtFoodDelivery = _id IsNot Nothing AndAlso (Not String.IsNullOrWhiteSpace(_id.CharacterValue)) AndAlso (_id.CharacterValue.IsEqual("EBT"))
        End If
        Return Convert.ToBoolean(_isEbtFoodDelivery)
    End Function

    ''' <summary>
    ''' Same caching pattern, using EBT.EBTDeliveryMethod and "Online". The Nullable result always
    ''' has a value once this method has run.
    ''' </summary>
    Public Function IsOnlineEBT() As Nullable(Of Boolean) Implements IVendorManagementDataModuleServices.IsOnlineEBT
        If (Not _isOnlineEBT.HasValue) Then
            Dim e As SystemParameterController.Interface.BusinessEntities.cSystemParameter
            e = _systemParameterService.GetSystemParameter("EBT.EBTDeliveryMethod")
            _isOnlineEBT = e IsNot Nothing AndAlso (Not String.IsNullOrWhiteSpace(e.CharacterValue)) AndAlso (e.CharacterValue.IsEqual("Online"))
        End If
        Return _isOnlineEBT
    End Function

    ''' <summary>
    ''' Same pattern, using System.EBT.APLTypeIsUsed and "YES"; a missing parameter gives False.
    ''' </summary>
    Public Function IsAPLTypeUsed() As Nullable(Of Boolean) Implements IVendorManagementDataModuleServices.IsAPLTypeUsed
        If (Not _isAPLTypeUsed.HasValue) Then
            Dim e As SystemParameterController.Interface.BusinessEntities.cSystemParameter
            e = _systemParameterService.GetSystemParameter("System.EBT.APLTypeIsUsed")
            _isAPLTypeUsed = e IsNot Nothing AndAlso (Not String.IsNullOrWhiteSpace(e.CharacterValue)) AndAlso (e.CharacterValue.IsEqual("YES"))
        End If
        Return _isAPLTypeUsed
    End Function

    ''' <summary>
    ''' Loads the default APL type and left-pads it with zeros to four characters: 7 becomes 0007,
    ''' and 12345 stays 12345. A missing or blank parameter leaves the cache empty, so Nothing is
    ''' returned and the parameter is read again on the next call.
    ''' </summary>
    Public Function APLTypeDefault() As String Implements IVendorManagementDataModuleServices.APLTypeDefault
        If (String.IsNullOrWhiteSpace(_aplTypeDefault)) Then
            Dim e As SystemParameterController.Interface.BusinessEntities.cSystemParameter
            e = _systemParameterService.GetSystemParameter("System.EBT.APLTypeDefault")
            If (e IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(e.CharacterValue)) Then
                _aplTypeDefault = e.CharacterValue.ToString.PadLeft(4, Char.Parse("0"))
            End If
        End If
        Return _aplTypeDefault
    End Function

    ''' <summary>
    ''' Cached once non-blank. The parameter must exist, because its CharacterValue is read without
    ''' a check, and a blank value is re-read on every call.
    ''' </summary>
    Public Function EBTDeliveryHost() As String Implements IVendorManagementDataModuleServices.EBTDeliveryHost
        If (String.IsNullOrWhiteSpace(_ebtDeliveryHost)) Then
            Dim e As SystemParameterController.Interface.BusinessEntities.cSystemParameter
            e = _systemParameterService.GetSystemParameter("EBT.EBTDeliveryHost")
            _ebtDeliveryHost = e.CharacterValue
        End If
        Return _ebtDeliveryHost
    End Function


    ''' <summary>
    ''' The cutoff is today minus Vendor.MaxNumberRSRDaysAllowed days, so a value of 90 gives the
    ''' date 90 days before today. A missing, empty or non-positive value gives the default Date. It
    ''' is computed once per instance, so it does not move forward if the instance outlives that
    ''' day.
    ''' </summary>
    Function ARFCutoffDate() As Date Implements IVendorManagementDataModuleServices.ARFCutoffDate
        If _ARFCutoffDateSet = False Then
            Dim _ARFCutoffDate2 As Date = Nothing
            Dim _day As SystemParameterController.Interface.BusinessEntities.cSystemParameter
            _day = _systemParameterService.GetSystemParameter("Vendor.MaxNumberRSRDaysAllowed")
            If _day Is Nothing = False Then
                If _day.IntegerValue Is Nothing = False AndAlso _day.IntegerValue > 0 Then
                    Dim iDay As Integer = _day.IntegerValue
                    _ARFCutoffDate2 = Date.Today.AddDays(-iDay)
                End If
            End If
            _ARFCutoffDate = _ARFCutoffDate2
            _ARFCutoffDateSet = True
        End If
        Return _ARFCutoffDate
    End Function
    ''' <summary>
    ''' Loads System.DefaultAreaCode once and normalizes CharacterValue on the cached parameter
    ''' object: Nothing becomes an empty string, and any other value is trimmed. The parameter must
    ''' exist.
    ''' </summary>
    Private Function GetDefaultAreaCode() As String
        If _defaultAreaCode Is Nothing Then
            Dim _param As String = "System.DefaultAreaCode"
            _defaultAreaCode = _systemParameterService.GetSystemParameter(_param)
            If _defaultAreaCode.CharacterValue Is Nothing Then
                _defaultAreaCode.CharacterValue = String.Empty
            Else
                _defaultAreaCode.CharacterValue = _defaultAreaCode.CharacterValue.Trim
            End If
        End If
        Return _defaultAreaCode.CharacterValue
    End Function
    ''' <summary>
    ''' Registers the full translator set used for vendor, RSR, FI, oversight and ARF data, and
    ''' returns it so the caller can remove exactly these instances. Dataset-level translators
    ''' receive the session id; entity translators receive the staff id and the users dictionary.
    ''' </summary>
    Private Function RegisterTranslators() As List(Of Infrastructure.Interface.Services.IEntityTranslator)
        'Register this language too.
        Dim _list As List(Of Infrastructure.Interface.Services.IEntityTranslator)
        Dim _t As Infrastructure.Interface.Services.IEntityTranslator

        _list = New List(Of Infrastructure.Interface.Services.IEntityTranslator)

        ' Login details are fetched only while either id is still empty. After the first
        ' successful fetch they, together with _users, are reused by all four Register methods.
        If _sessionId.Equals(Guid.Empty) OrElse _staffPersonId.Equals(Guid.Empty) Then
            ' Assuming the these translators are being registered because we needed the Sessionid so will have to go through login at some point.
            Dim _loginService As LoginController.Interface.Services.ILoginService
            ' Passing True to Services.Get makes the CAB services collection require the login
            ' service to be present.
            _loginService = _rootWorkItem.Services.Get(Of LoginController.Interface.Services.ILoginService)(True)
            _sessionId = _loginService.GetSessionID()
            _staffPersonId = _loginService.GetStfpID()
            'If needed, retrieve the USERS dictionary from the login service before we remove its translators!!
            _users = _loginService.GetUserNames()
        End If

        With _translator
            'Note: Translators are usually created in alphabetical order by Business Entity.
            '      A page using mutliple business entities determines the order that the translators are registered.
            '      The translators will be removed by external code in the reverse order of registration.

            _t = New VendorManagement.DataModule.EntityTranslators.ApplicationMilestoneTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            'in language alphabetical order within this vm area
            _t = New VendorManagement.DataModule.EntityTranslators.CivilMoneyPenaltyTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            'in language alphabetical order within this vm area
            _t = New VendorManagement.DataModule.EntityTranslators.ComplianceBuyChecklistTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.EducationalBuyChecklistTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.EducationalBuyTransactionTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.EventLogsTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            ' The FI dataset and FI EBT redemption dataset translators are dataset-level and take
            ' the session id, unlike the entity translators around them.
            _t = New VendorManagement.DataModule.EntityTranslators.FIDatasetTranslator(_sessionId)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.FIEBTRedemptionDataSetTranslator(_sessionId)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)
            _t = New VendorManagement.DataModule.EntityTranslators.FiRedemptionTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)
            _t = New VendorManagement.DataModule.EntityTranslators.FITranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.FIVendorInfoTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.FIParticipantInfoTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)


            ''in language alphabetical order within this vm area
            _t = New VendorManagement.DataModule.EntityTranslators.FoodWaiverTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.LimitingCriteriaChecklistTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.RoutineMonitoringActionTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.RoutineMonitoringBuyTransactionTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.RoutineMonitoringChecklistTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.RoutineMonitoringViolationTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.SelectionCriteriaChecklistTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.Vendor798IncomeTrackingTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorAddressTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorApplicationTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorContactTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorDatasetTranslator(_sessionId)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorDateAlertsTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorEducationalBuyTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorEventLogTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorFeedbackActionTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorFeedbackTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorFeedbackViolationTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorIneligibleReasonTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorInvActViolationTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorInvestActionTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorInvestActivityTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorInvestAppealTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorInvestFITranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorInvestFoodTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorInvestigationTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorMonthlySalesTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorOperationsReadOnlyTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorOperationsTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorOversightCountsTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)
            ' The oversight dataset translator takes the session id; the oversight counts
            ' translator just above takes the staff id and users.
            _t = New VendorManagement.DataModule.EntityTranslators.VendorOversightTranslator(_sessionId)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorPGFactorsTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorReadOnlyDatasetTranslator(_sessionId)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorReadOnlyTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorRiskTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorRoutineMonitoringTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorSalesTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorStatusAlertsTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorStatusAppealTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorStatusReadOnlyTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorStatusTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorTerminationTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorTrainingTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorViolationSummaryTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorWholesalerTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VTrainingContentTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VTrainingMethodTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.ARFTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.ARFD5Translator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.ARFD4Translator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.ARFE2Translator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorAdjustmentTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)
            _t = New VendorManagement.DataModule.EntityTranslators.ARFD5AdjustmentTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.ClaimErrorFileTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorNoticeofChangeTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.RSRVendorTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            ' The RSR dataset and ARF D4 search dataset translators take the session id.
            ' SearchARFD4 relies on the search translator being part of this set.
            _t = New VendorManagement.DataModule.EntityTranslators.VendorRSRDatasetTranslator(_sessionId)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.ARFD4SearchDatasetTranslator(_sessionId)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.ScannedDocumentTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

        End With

        Return _list
    End Function
    ''' <summary>
    ''' Minimal set for redemption lookups: the redemption dataset translator plus the redemption
    ''' row translator. GetFiTransactionRedemption uses it for each transaction it looks up.
    ''' </summary>
    Private Function RegisterFIEBTRedemptionDatasetEntityTranslators() As List(Of Infrastructure.Interface.Services.IEntityTranslator)
        'Register this language too.
        Dim _list As List(Of Infrastructure.Interface.Services.IEntityTranslator)
        Dim _t As Infrastructure.Interface.Services.IEntityTranslator

        _list = New List(Of Infrastructure.Interface.Services.IEntityTranslator)

        If _sessionId.Equals(Guid.Empty) OrElse _staffPersonId.Equals(Guid.Empty) Then
            ' Assuming the these translators are being registered because we needed the Sessionid so will have to go through login at some point
            Dim _loginService As LoginController.Interface.Services.ILoginService
            _loginService = _rootWorkItem.Services.Get(Of LoginController.Interface.Services.ILoginService)(True)
            _sessionId = _loginService.GetSessionID()
            _staffPersonId = _loginService.GetStfpID()
            'If needed, retrieve the USERS dictionary from the login service before we remove its translators!!
            _users = _loginService.GetUserNames()
        End If

        With _translator
            'Note: Translators are usually created in alphabetical order by Business Entity.
            '      A page using mutliple business entities determines the order that the translators are registered.
            '      The translators will be removed by external code in the reverse order of registration.

            'in language alphabetical order within this vm area
            _t = New VendorManagement.DataModule.EntityTranslators.FIEBTRedemptionDataSetTranslator(_sessionId)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.FiRedemptionTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

        End With

        Return _list
    End Function
    ''' <summary>
    ''' FI dataset set used by GetFiEntity, GetFiVendor and SaveFI, covering the dataset, FI rows,
    ''' vendor info and participant info.
    ''' </summary>
    Private Function RegisterFIDatasetTranslators() As List(Of Infrastructure.Interface.Services.IEntityTranslator)
        'Register this language too.
        Dim _list As List(Of Infrastructure.Interface.Services.IEntityTranslator)
        Dim _t As Infrastructure.Interface.Services.IEntityTranslator

        _list = New List(Of Infrastructure.Interface.Services.IEntityTranslator)

        If _sessionId.Equals(Guid.Empty) OrElse _staffPersonId.Equals(Guid.Empty) Then
            ' Assuming the these translators are being registered because we needed the Sessionid so will have to go through login at some point
            Dim _loginService As LoginController.Interface.Services.ILoginService
            _loginService = _rootWorkItem.Services.Get(Of LoginController.Interface.Services.ILoginService)(True)
            _sessionId = _loginService.GetSessionID()
            _staffPersonId = _loginService.GetStfpID()
            'If needed, retrieve the USERS dictionary from the login service before we remove its translators!!
            _users = _loginService.GetUserNames()
        End If

        With _translator
            'Note: Translators are usually created in alphabetical order by Business Entity.
            '      A page using mutliple business entities determines the order that the translators are registered.
            '      The translators will be removed by external code in the reverse order of registration.

            'in language alphabetical order within this vm area
            _t = New VendorManagement.DataModule.EntityTranslators.FIDatasetTranslator(_sessionId)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.FITranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.FIVendorInfoTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.FIParticipantInfoTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)


        End With

        Return _list
    End Function
    ''' <summary>
    ''' Registers the EntityTranslators that are needed to translate datasets that contain a Vendor Oversight DatasetEntity
    ''' </summary>
    ''' <returns>List of registered translators.</returns>
    Private Function RegisterVendorOversightEntityTranslators() As List(Of Infrastructure.Interface.Services.IEntityTranslator)
        'Register this language too.
        Dim _list As List(Of Infrastructure.Interface.Services.IEntityTranslator)
        Dim _t As Infrastructure.Interface.Services.IEntityTranslator

        _list = New List(Of Infrastructure.Interface.Services.IEntityTranslator)

        If _sessionId.Equals(Guid.Empty) OrElse _staffPersonId.Equals(Guid.Empty) Then
            ' Assuming the these translators are being registered because we needed the Sessionid so will have to go through login at some point
            Dim _loginService As LoginController.Interface.Services.ILoginService
            _loginService = _rootWorkItem.Services.Get(Of LoginController.Interface.Services.ILoginService)(True)
            _sessionId = _loginService.GetSessionID()
            _staffPersonId = _loginService.GetStfpID()
            'If needed, retrieve the USERS dictionary from the login service before we remove its translators!!
            _users = _loginService.GetUserNames()
        End If

        With _translator
            'Note: Translators are usually created in alphabetical order by Business Entity.
            '      A page using mutliple business entities determines the order that the translators are registered.
            '      The translators will be removed by external code in the reverse order of registration.

            _t = New VendorManagement.DataModule.EntityTranslators.VendorOversightTranslator(_sessionId)
            ' The same four translators serve GetVendorDateAlerts, GetVendorOversightCounts and
            ' GetVendorStatusAlerts; each of those reads a different list from the translated
            ' oversight entity.
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorOversightCountsTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorStatusAlertsTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)

            _t = New VendorManagement.DataModule.EntityTranslators.VendorDateAlertsTranslator(_staffPersonId, _users)
            _list.Add(_t)
            _translator.RegisterEntityTranslator(_t)
        End With

        Return _list
    End Function

    ''' <summary>
    ''' Searches ARF D4 rows by vendor, card number and date range. When the translated result is
    ''' Nothing, it returns Nothing rather than an empty list.
    ''' </summary>
    Function SearchARFD4(ByVal VendorID As System.Guid, ByVal CardNr As Decimal, ByVal StartDate As Date, ByVal EndDate As Date) _
        As ClientList(Of cARFD4) Implements IVendorManagementDataModuleServices.SearchARFD4

        Dim _ARFD4 As ClientList(Of cARFD4)
        Dim _d As TALMEBEX.Services.VendorManagement.BusinessObjects.ARFD4SearchDatasetEntity
        Dim _de As cARFD4SearchDatasetEntity
        Dim _t2 As List(Of Infrastructure.Interface.Services.IEntityTranslator)

        _ARFD4 = Nothing
        _t2 = RegisterTranslators()

        _d = _service.SearchARFD4(VendorID, CardNr, StartDate, EndDate)
        'if nothing was found return nothing not a no record found dataset.
        _de = _translator.Translate(Of cARFD4SearchDatasetEntity)(_d)
        If _de Is Nothing = False Then
            _ARFD4 = _de.cARFD4List
        End If
        RemoveTranslators(_t2)

        Return _ARFD4
    End Function
    ''' <summary>
    ''' Reads System.VendorIDLength and caps it at 9, so 12 becomes 9. A missing parameter leaves
    ''' the length at 0.
    ''' </summary>
    Public Function GetVendorIdLength() As Integer Implements IVendorManagementDataModuleServices.GetVendorIdLength
        Dim vendorIdLength As Integer
        Dim vendorIDLen As SystemParameterController.Interface.BusinessEntities.cSystemParameter
        vendorIDLen = _systemParameterService.GetSystemParameter("System.VendorIDLength")
        If (Not vendorIDLen Is Nothing) Then
            vendorIdLength = vendorIDLen.IntegerValue
            If (vendorIdLength > 9) Then
                vendorIdLength = 9
            End If
        End If
        Return vendorIdLength
    End Function
    ''' <summary>
    ''' Left-pads the number with zeros to the configured length, so 123 with a length of 6 gives
    ''' 000123. A number already that long or longer, or a length of 0, is returned without padding.
    ''' The cap at 9 matches the one applied inside GetVendorIdLength.
    ''' </summary>
    Public Function GetFormattedVendorId(vednorID As Integer) As String Implements IVendorManagementDataModuleServices.GetFormattedVendorId
        Dim vendorIdLength As Integer
        Dim vendorCharLength As Integer
        vendorIdLength = Me.GetVendorIdLength
        vendorCharLength = vednorID.ToString.Trim.Length
        If (vendorIdLength > 9) Then
            vendorIdLength = 9
        End If
        Return vednorID.ToString.PadLeft(vendorIdLength, "0")
    End Function
#End Region ' Private Methods

End Class
End Namespace
