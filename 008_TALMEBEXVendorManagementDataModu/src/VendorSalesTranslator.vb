' Converts a vendor sales record between the client object cVendorSales and the service object
' VendorSales. Outgoing records carry their business fields and state flags, with the audit staff
' ids and UTC times set from isNew and isChanged. Incoming records have each field copied into
' both the property and OriginalValues. They also receive local-time and display forms of the
' audit dates and the modifier's user name. The staff id and the user-name map come from the
' constructor, or from the login service through GetStfpID and GetUserName when they are unset.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities

Public Class VendorSalesTranslator
    Inherits EntityMapperTranslator(Of cVendorSales, VendorSales)

#Region "Properties/Methods"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' A non-empty staff id and a non-Nothing map let translation run without calls to the login
    ''' service.
    ''' </summary>
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        MyBase.New()

        _stfpId = stfpId
        _users = users

    End Sub

    Private _stfpId As Guid

    Public Overridable Property StfpID() As Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal Value As Guid)
            _stfpId = Value
        End Set
    End Property

    ''' <summary>
    ''' When _stfpId is empty, a new LoginService is asked on each call and the answer is not
    ''' stored, so a new record causes two lookups.
    ''' </summary>
    Private Function GetStfpID() As Guid

        Dim value As Guid = Guid.Empty

        'if the state is undefined - then, ask the Login Service.

        If (_stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty)) Then

            Dim svc As ILoginService = New LoginService

            '
            '#1
            value = svc.GetStfpID()

        Else

            '
            '#2
            value = _stfpId

        End If

        Return value

    End Function

    Private _users As Dictionary(Of Guid, String)

    ''' <summary>
    ''' The map is fetched only while it is Nothing, so once a fetch returns a map it is reused. An
    ''' id missing from the map gives String.Empty.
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

#Region "TranslatorT"

    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVendorSales) As VendorSales
        Dim target As VendorSales = New VendorSales

        'Translate the Base - WICBusinessObject Properties...
        'Selectively translate only properties which
        'we've made available for Service :=>Client transport

        target.isNew = value.isNew
        target.isChanged = value.isChanged

        ' Only these fields, the state flags and the audit fields below are set on the service
        ' object.
        target.ID = value.ID
        target.RecordedDt = value.RecordedDt
        target.Vend_ID = value.Vend_ID
        target.ProofFSSalesCd = value.ProofFSSalesCd
        target.EligibleFoodSales = value.EligibleFoodSales
        target.SalesBeginDt = value.SalesBeginDt
        target.SalesEndDt = value.SalesEndDt
        target.FoodStampSales = value.FoodStampSales

        'Handle the Audit Information - using State 
        'and explicit functions, to get the Current StfpID 
        '- based upon the Security Context of the Current
        'User.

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

            target.InsertStfpID = value.InsertStfpID

        End If

        ' A new record gets fresh insert and modify stamps, and because UtcNow is read separately
        ' for each, InsertDt and ModifyDt can differ slightly. An existing record with
        ' isChanged=True keeps its insert stamps but gets new modify stamps. With both flags
        ' False, all four audit values pass through unchanged.
        If (value.isNew) Then
            target.InsertDt = DateTime.UtcNow
        Else
            target.InsertDt = value.InsertDt
        End If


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

        Return target
    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VendorSales) As cVendorSales
        Dim target As cVendorSales = New cVendorSales

        'Translate the Original Values 
        'Collection...

        target.OriginalValues.Clear()

        ' OriginalValues was cleared just above, and the twelve received fields are added one by
        ' one as they are set.
        target.ID = value.ID
        target.OriginalValues.Add("ID", value.ID)

        target.RecordedDt = value.RecordedDt
        target.OriginalValues.Add("RecordedDt", value.RecordedDt)

        target.Vend_ID = value.Vend_ID
        target.OriginalValues.Add("Vend_ID", value.Vend_ID)

        target.ProofFSSalesCd = value.ProofFSSalesCd
        target.OriginalValues.Add("ProofFSSalesCd", value.ProofFSSalesCd)

        target.EligibleFoodSales = value.EligibleFoodSales
        target.OriginalValues.Add("EligibleFoodSales", value.EligibleFoodSales)

        target.SalesBeginDt = value.SalesBeginDt
        target.OriginalValues.Add("SalesBeginDt", value.SalesBeginDt)

        target.SalesEndDt = value.SalesEndDt
        target.OriginalValues.Add("SalesEndDt", value.SalesEndDt)

        target.FoodStampSales = value.FoodStampSales
        target.OriginalValues.Add("FoodStampSales", value.FoodStampSales)

        target.InsertStfpID = value.InsertStfpID
        target.OriginalValues.Add("InsertStfpID", value.InsertStfpID)

        target.InsertDt = value.InsertDt
        target.OriginalValues.Add("InsertDt", value.InsertDt)

        ' Derived display fields such as this one are not recorded in OriginalValues. ToLocalTime
        ' treats a value whose Kind is not Local as UTC.
        target.LocalInsertDt = value.InsertDt.ToLocalTime

        target.ModifyStfpID = value.ModifyStfpID
        target.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        ' Resolves the modifier's name from the cached map. The inserting staff id is not turned
        ' into a name.
        target.ModifiedUserName = Me.GetUserName(value.ModifyStfpID)

        target.ModifyDt = value.ModifyDt
        target.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' This string uses the UTC value as received, while LocalModifiedDate converts it first,
        ' so near midnight the two can name different days. The "/" follows the current culture's
        ' date separator.
        target.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        target.LocalModifiedDt = value.ModifyDt.ToLocalTime
        target.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

        Return target
    End Function

#End Region

End Class
