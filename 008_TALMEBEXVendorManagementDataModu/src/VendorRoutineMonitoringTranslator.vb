' Converts a routine monitoring record and its child collections between the client object
' cVendorRoutineMonitoring and the service object VendorRoutineMonitoring. Outgoing records get
' their audit fields set from the isNew and isChanged flags: the staff id comes from GetStfpID and
' the times from the UTC clock, while untouched records keep their existing values. Incoming
' records have each scalar field copied and also recorded in OriginalValues. They also get
' local-time and display-string forms of their audit dates, and the modifier's name looked up
' through GetUserName. In both directions, the action, checklist, violation and buy-transaction
' lists, current and deleted, pass through the translator service.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities

Public Class VendorRoutineMonitoringTranslator

    Inherits EntityMapperTranslator(Of cVendorRoutineMonitoring, VendorRoutineMonitoring)

#Region "Properties/Methods"

    'This information is contained in the Login Webservice:

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passing a non-empty staff id and a user-name map avoids login-service calls during
    ''' translation. If the map is Nothing, it is loaded on the first name lookup instead.
    ''' </summary>
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        MyBase.New()

        _stfpId = stfpId
        _users = users
    End Sub

    ''' <summary>
    ''' Staff id used for audit stamping. Guid.Empty means it is unset, and GetStfpID then asks the
    ''' login service.
    ''' </summary>
    Dim _stfpId As Guid
    Public Overridable Property StfpID() As Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal Value As Guid)
            _stfpId = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns _stfpId when it is set. When it is empty, a new LoginService is asked on each call
    ''' and the answer is not stored, so translating one new record makes two lookups, one for
    ''' InsertStfpID and one for ModifyStfpID.
    ''' </summary>
    Private Function GetStfpID() As Guid

        Dim value As Guid = Guid.Empty

        'if the state is undefined - then, ask the Login Service.

        If (_stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty)) Then

            Dim svc As ILoginService = New LoginService

            '
            '#1
            '
            value = svc.GetStfpID()

        Else

            '
            '#2
            '
            value = _stfpId

        End If

        Return value

    End Function

    ''' <summary>
    ''' Map from staff id to user name, filled either by the constructor or lazily by GetUserName.
    ''' </summary>
    Dim _users As Dictionary(Of Guid, String)
    ''' <summary>
    ''' Loads the map only while it is Nothing. If the service also returns Nothing, the load is
    ''' tried again on the next call. An id that is not in the map yields String.Empty rather than
    ''' an error.
    ''' </summary>
    Private Function GetUserName(ByVal id As Guid) As String
        Dim value = String.Empty

        If (_users Is Nothing) Then
            Dim s As ILoginService = New LoginService
            _users = s.GetUserNames
        End If

        If (_users IsNot Nothing AndAlso _users.ContainsKey(id)) Then
            value = _users(id)
        End If

        Return value
    End Function

#End Region

#Region "CTORS"

#End Region

#Region "TranslatorT"

    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVendorRoutineMonitoring) As VendorRoutineMonitoring
        Dim target As VendorRoutineMonitoring = New VendorRoutineMonitoring

        'Translate the Base - WICBusinessObject Properties...
        'Selectively translate only properties which we've made
        'available for Service :=>Client transport

        target.isNew = value.isNew
        target.isChanged = value.isChanged

        ' Only these business fields, the two state flags and the audit fields below are set on
        ' the service object.
        target.ID = value.ID
        target.Vend_ID = value.Vend_ID
        target.RecordedDt = value.RecordedDt
        target.ComplianceIn = value.ComplianceIn
        target.Comments = value.Comments


        '
        'Handle the Audit Information - using State 
        'and explicit functions, to get the Current StfpID 
        '- based upon the Security Context of the Current
        'User.
        '
        If (value.isNew) Then

            '
            ' If the State is New
            ' - Get the current StfpID from the User Identity
            '
            target.InsertStfpID = Me.GetStfpID

        Else

            '
            'Otherwise, transfer the original 
            '(i.e. it hasn't changed). 
            'This ;probably set by the Data Layer.
            '

            target.InsertStfpID = value.InsertStfpID

        End If

        ' The audit blocks combine as follows. A new record gets fresh insert and modify stamps. A
        ' changed existing record keeps its insert stamps and gets fresh modify stamps. An
        ' unchanged record keeps all four values. For example, isNew=False with isChanged=True
        ' sends the old InsertStfpID and InsertDt with a new ModifyStfpID and ModifyDt.
        ' DateTime.UtcNow is read separately for InsertDt and ModifyDt, so on a new record the two
        ' can differ slightly.
        If (value.isNew) Then
            target.InsertDt = DateTime.UtcNow
        Else
            target.InsertDt = value.InsertDt
        End If

        ' Or evaluates both flags. With plain Booleans this gives the same result as OrElse.
        If (value.isChanged Or value.isNew) Then
            target.ModifyStfpID = Me.GetStfpID

        Else

            target.ModifyStfpID = value.ModifyStfpID

        End If

        If (value.isChanged Or value.isNew) Then
            target.ModifyDt = DateTime.UtcNow
        Else
            target.ModifyDt = value.ModifyDt
        End If

        'Translate the Collections...

        target.RoutineMonitoringActionList =
            service.Translate(Of RoutineMonitoringAction())(value.cRoutineMonitoringActionList.ToArray)

        ' Each deleted list is converted to an array and translated exactly like its current list,
        ' so removed children still reach the service as full objects.
        target.RoutineMonitoringActionDeletedList =
            service.Translate(Of RoutineMonitoringAction())(value.cRoutineMonitoringActionDeletedList.ToArray)

        target.RoutineMonitoringChecklistList =
            service.Translate(Of RoutineMonitoringChecklist())(value.cRoutineMonitoringChecklistList.ToArray)

        target.RoutineMonitoringChecklistDeletedList =
            service.Translate(Of RoutineMonitoringChecklist())(value.cRoutineMonitoringChecklistDeletedList.ToArray)

        target.RoutineMonitoringViolationList =
            service.Translate(Of RoutineMonitoringViolation())(value.cRoutineMonitoringViolationList.ToArray)

        target.RoutineMonitoringViolationDeletedList =
            service.Translate(Of RoutineMonitoringViolation())(value.cRoutineMonitoringViolationDeletedList.ToArray)

        target.RoutineMonitoringBuyTransactionList =
            service.Translate(Of RoutineMonitoringBuyTransaction())(value.cRoutineMonitoringBuyTransactionList.ToArray)

        target.RoutineMonitoringBuyTransactionDeletedList =
            service.Translate(Of RoutineMonitoringBuyTransaction())(value.cRoutineMonitoringBuyTransactionDeletedList.ToArray)

        Return target
    End Function


    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VendorRoutineMonitoring) As cVendorRoutineMonitoring
        Dim target As cVendorRoutineMonitoring = New cVendorRoutineMonitoring

        'Translate the Base - WICBusinessObject Properties...
        'Selectively translate only properties which we've made
        'available for Service :=>Client transport
        '

        'Translate the Original Values 
        'Collection...

        target.OriginalValues.Clear()

        ' OriginalValues was cleared just before this line, so it holds only the values loaded in
        ' this call. Each field is added right after it is set, which keeps the snapshot equal to
        ' the loaded state.
        target.ID = value.ID
        target.OriginalValues.Add("ID", value.ID)

        target.Vend_ID = value.Vend_ID
        target.OriginalValues.Add("Vend_ID", value.Vend_ID)

        target.RecordedDt = value.RecordedDt
        target.OriginalValues.Add("RecordedDt", value.RecordedDt)

        target.ComplianceIn = value.ComplianceIn
        target.OriginalValues.Add("ComplianceIn", value.ComplianceIn)

        target.Comments = value.Comments
        target.OriginalValues.Add("Comments", value.Comments)

        target.InsertStfpID = value.InsertStfpID
        target.OriginalValues.Add("InsertStfpID", value.InsertStfpID)

        target.InsertDt = value.InsertDt
        target.OriginalValues.Add("InsertDt", value.InsertDt)

        ' ToLocalTime treats a value whose Kind is not Local as UTC and converts it to the
        ' machine's time zone. LocalInsertDt is not recorded in OriginalValues.
        target.LocalInsertDt = value.InsertDt.ToLocalTime

        target.ModifyStfpID = value.ModifyStfpID
        target.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)

        ' The modifying staff id is the only id turned into a name here. An unknown id gives an
        ' empty name.
        target.ModifiedUserName = Me.GetUserName(value.ModifyStfpID)

        target.ModifyDt = value.ModifyDt
        target.OriginalValues.Add("ModifyDt", value.ModifyDt)

        ' ModifiedDate formats the value as received, while LocalModifiedDate formats it after
        ' local conversion, so the two can name different days. For example, 02:00 UTC on a
        ' machine at UTC−5 becomes 21:00 on the previous local day. The "/" in the pattern is
        ' replaced by the current culture's date separator.
        target.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        target.LocalModifiedDt = value.ModifyDt.ToLocalTime
        target.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

        ' One array variable per child type is reused for the current list and then the deleted
        ' list. Each result is wrapped in a ClientList before the variable is reassigned.
        Dim actionList As cRoutineMonitoringAction()
        actionList = service.Translate(Of cRoutineMonitoringAction())(value.RoutineMonitoringActionList)
        target.cRoutineMonitoringActionList = New ClientList(Of cRoutineMonitoringAction)(actionList)
        actionList = service.Translate(Of cRoutineMonitoringAction())(value.RoutineMonitoringActionDeletedList)
        target.cRoutineMonitoringActionDeletedList = New ClientList(Of cRoutineMonitoringAction)(actionList)

        Dim checklist As cRoutineMonitoringChecklist()
        checklist = service.Translate(Of cRoutineMonitoringChecklist())(value.RoutineMonitoringChecklistList)
        target.cRoutineMonitoringChecklistList = New ClientList(Of cRoutineMonitoringChecklist)(checklist)
        checklist = service.Translate(Of cRoutineMonitoringChecklist())(value.RoutineMonitoringChecklistDeletedList)
        target.cRoutineMonitoringChecklistDeletedList = New ClientList(Of cRoutineMonitoringChecklist)(checklist)

        Dim violation As cRoutineMonitoringViolation()
        violation = service.Translate(Of cRoutineMonitoringViolation())(value.RoutineMonitoringViolationList)
        target.cRoutineMonitoringViolationList = New ClientList(Of cRoutineMonitoringViolation)(violation)
        violation = service.Translate(Of cRoutineMonitoringViolation())(value.RoutineMonitoringViolationDeletedList)
        target.cRoutineMonitoringViolationDeletedList = New ClientList(Of cRoutineMonitoringViolation)(violation)

        Dim buyTrans As cRoutineMonitoringBuyTransaction()
        buyTrans = service.Translate(Of cRoutineMonitoringBuyTransaction())(value.RoutineMonitoringBuyTransactionList)
        target.cRoutineMonitoringBuyTransactionList = New ClientList(Of cRoutineMonitoringBuyTransaction)(buyTrans)
        buyTrans = service.Translate(Of cRoutineMonitoringBuyTransaction())(value.RoutineMonitoringBuyTransactionDeletedList)
        target.cRoutineMonitoringBuyTransactionDeletedList = New ClientList(Of cRoutineMonitoringBuyTransaction)(buyTrans)

        Return target
    End Function
#End Region

End Class
