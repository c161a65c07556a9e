' Maps vendor violation records between the data module's cVendorInvActViolation and the service's
' VendorInvActViolation, overriding both EntityMapperTranslator conversions. On the way to the
' service, BusinessToService copies the violation data and three indicator fields and sets
' InsertStfpID and InsertDt for new items; it writes no modify fields. On the way back,
' ServiceToBusiness copies every field, records each one in OriginalValues under its property
' name, and adds LocalInsertDt. The staff ID for stamping comes from the constructor, the StfpID
' property, or, if neither set it, a LoginService.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators

Public Class VendorInvActViolationTranslator
    Inherits EntityMapperTranslator(Of VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvActViolation, TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvActViolation)

    ''' <summary>
    ''' If this field is left at Guid.Empty by the parameterless constructor, GetStfpID falls back
    ''' to LoginService.
    ''' </summary>
    Private _stfpId As Guid
    Private _users As Dictionary(Of Guid, String)

    ''' <summary>
    ''' Setting this after construction changes the InsertStfpID given to new items in later
    ''' BusinessToService calls.
    ''' </summary>
    Public Overridable Property StfpID As Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal value As Guid)
            _stfpId = value
        End Set
    End Property

    Private Function GetStfpID() As Guid
        Dim Id As Guid = Guid.Empty
        ' A supplied ID takes priority. Otherwise a new LoginService is created on every call and
        ' its GetStfpID result is returned.
        If _stfpId.Equals(New Guid) OrElse _stfpId.Equals(Guid.Empty) Then
            Dim ls As LoginController.Interface.Services.ILoginService = New LoginController.Services.LoginService
            Id = ls.GetStfpID
        Else
            Id = _stfpId
        End If
        Return Id
    End Function

    Private Function GetUserName(ByVal id As Guid) As String
        Dim name As String = String.Empty
        If _users Is Nothing Then
            Dim ls As LoginController.Interface.Services.ILoginService = New LoginController.Services.LoginService
            _users = ls.GetUserNames
        End If
        If _users IsNot Nothing Then
            If _users.ContainsKey(id) Then
                name = _users.Item(id)
            End If
        End If
        Return name
    End Function

    Public Sub New()

    End Sub

    ''' <summary>
    ''' A non-empty stfpId lets BusinessToService stamp new items without creating a LoginService.
    ''' </summary>
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        _stfpId = stfpId
        _users = users
    End Sub


    Protected Overrides Function BusinessToService(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, _
                                                   ByVal value As VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvActViolation) _
                                                   As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvActViolation
        Dim newItem As New TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvActViolation
        With newItem
            ' The flags are carried over unchanged, so the service object has the same new/changed
            ' state that controls the stamping below.
            .isNew = value.IsNew
            .isChanged = value.IsChanged

            .ID = value.ID
            .VIAct_ID = value.VIAct_ID
            .ViolationDt = value.ViolationDt
            .VVio_ID = value.VVio_ID
            .SanctionPts = value.SanctionPts
            .PtsEndDt = value.PtsEndDt
            .Details = value.Details

            ' A new item gets the resolved staff ID and the current UTC time. An existing item
            ' keeps its stored insert values, so saving it again never moves them.
            If value.isNew Then
                .InsertStfpID = GetStfpID()
            Else
                .InsertStfpID = value.InsertStfpID
            End If

            If value.isNew Then
                .InsertDt = DateTime.UtcNow
            Else
                .InsertDt = value.InsertDt
            End If

            ' These three indicators are copied whatever the IsNew and IsChanged flags are.
            .PatternEstablishedIn = value.PatternEstablishedIn
            .NotificationSentIn = value.NotificationSentIn
            .DocumentedNonNotificationIn = value.DocumentedNonNotificationIn

        End With
        Return newItem
    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, _
                                                   ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvActViolation) _
                                                   As VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvActViolation
        Dim newItem As New VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvActViolation

        With newItem

            ' The snapshot is emptied first so it holds one entry per persisted field loaded
            ' below, keyed by the matching property name.
            .OriginalValues.Clear()

            .ID = value.ID
            .OriginalValues.Add("ID", value.ID)
            .VIAct_ID = value.VIAct_ID
            .OriginalValues.Add("VIAct_ID", value.VIAct_ID)
            .ViolationDt = value.ViolationDt
            .OriginalValues.Add("ViolationDt", value.ViolationDt)
            .VVio_ID = value.VVio_ID
            .OriginalValues.Add("VVio_ID", value.VVio_ID)
            .SanctionPts = value.SanctionPts
            .OriginalValues.Add("SanctionPts", value.SanctionPts)
            ' PtsEndDt and ViolationDt are copied as they are, with no time-zone conversion;
            ' InsertDt is the only field that gets a local counterpart.
            .PtsEndDt = value.PtsEndDt
            .OriginalValues.Add("PtsEndDt", value.PtsEndDt)
            .Details = value.Details
            .OriginalValues.Add("Details", value.Details)

            .InsertStfpID = value.InsertStfpID
            .OriginalValues.Add("InsertStfpID", value.InsertStfpID)

            .InsertDt = value.InsertDt
            .OriginalValues.Add("InsertDt", value.InsertDt)

            ' LocalInsertDt is for display and is kept out of OriginalValues. ToLocalTime assumes
            ' UTC for an Unspecified Kind, so an InsertDt of 12:00 read at UTC-5 becomes 07:00.
            .LocalInsertDt = value.InsertDt.ToLocalTime

            .PatternEstablishedIn = value.PatternEstablishedIn
            .OriginalValues.Add("PatternEstablishedIn", value.PatternEstablishedIn)

            .NotificationSentIn = value.NotificationSentIn
            .OriginalValues.Add("NotificationSentIn", value.NotificationSentIn)

            .DocumentedNonNotificationIn = value.DocumentedNonNotificationIn
            .OriginalValues.Add("DocumentedNonNotificationIn", value.DocumentedNonNotificationIn)

        End With

        Return newItem
    End Function

End Class
