' Converts vendor risk records between the client-side cVendorRisk entity and the service-side
' VendorRisk object in both directions. Going to the service, it stamps the audit fields from the
' acting staff id and the current UTC time according to the isNew and isChanged flags. Coming
' back, it records each stored field in OriginalValues for a concurrency check and derives display
' fields from the audit values. There are no child lists, so the translator service argument is
' not used.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.LoginController.Interface.Services


Public Class VendorRiskTranslator
    Inherits Infrastructure.Library.EntityTranslators.EntityMapperTranslator(Of _
        [Interface].BusinessEntities.cVendorRisk,  _
        TALMEBEX.Services.VendorManagement.BusinessObjects.VendorRisk)

    ''' <summary>
    ''' Acting staff id; the default Guid makes GetStfpID fall back to the login service.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' Cached staff id to name map, loaded on first use when not passed to the constructor.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)


    Sub New()
        MyBase.New()
    End Sub

    Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        _stfpId = stfpId
        _users = users
    End Sub


    Public Overridable Property StfpID() As Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal value As Guid)
            _stfpId = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the injected id when one is set; otherwise a new LoginService is queried on each
    ''' call, since nothing is stored.
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim currentStfpID As New Guid()
        If (_stfpId.Equals(New Guid()) OrElse _stfpId.Equals(Guid.Empty)) Then
            Dim loginSvc As ILoginService = New LoginService()
            currentStfpID = loginSvc.GetStfpID()
        Else
            currentStfpID = _stfpId
        End If
        Return currentStfpID
    End Function

    ''' <summary>
    ''' An id missing from the map, or a map the service could not return, gives an empty name.
    ''' </summary>
    Private Function GetUserName(ByVal id As Guid) As [String]
        Dim name As String = String.Empty
        If _users Is Nothing Then
            Dim service As ILoginService = New LoginService()
            _users = service.GetUserNames()
        End If
        If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
            name = _users(id)
        End If

        Return name
    End Function

    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As [Interface].BusinessEntities.cVendorRisk) As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorRisk
        Dim svcVendorRiskType As New TALMEBEX.Services.VendorManagement.BusinessObjects.VendorRisk

        'Metadata translation
        svcVendorRiskType.isNew = value.isNew
        svcVendorRiskType.isChanged = value.isChanged

        ' ''Property translation
        svcVendorRiskType.ID = value.ID
        svcVendorRiskType.Vend_ID = value.Vend_ID
        svcVendorRiskType.EffectiveDt = value.EffectiveDt
        svcVendorRiskType.EndDt = value.EndDt
        svcVendorRiskType.VRT_ID = value.VRT_ID
        svcVendorRiskType.VInv_ID = value.VInv_ID

        ' A new record gets insert and modify stamps; a changed one keeps its insert pair and gets
        ' only a fresh modify pair; an unchanged one keeps all four values.
        If value.isNew Then
            svcVendorRiskType.InsertStfpID = GetStfpID()
        Else
            svcVendorRiskType.InsertStfpID = value.InsertStfpID
        End If

        If value.isNew Then
            svcVendorRiskType.InsertDt = DateTime.UtcNow
        Else
            svcVendorRiskType.InsertDt = value.InsertDt
        End If

        If value.isChanged Or value.isNew Then
            svcVendorRiskType.ModifyStfpID = GetStfpID()
        Else
            svcVendorRiskType.ModifyStfpID = value.ModifyStfpID
        End If

        If value.isChanged Or value.isNew Then
            svcVendorRiskType.ModifyDt = DateTime.UtcNow
        Else
            svcVendorRiskType.ModifyDt = value.ModifyDt
        End If

        Return svcVendorRiskType

    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorRisk) As [Interface].BusinessEntities.cVendorRisk
        Dim busVendorRisk As New [Interface].BusinessEntities.cVendorRisk()
        'Add Original values for concurrency check
        busVendorRisk.OriginalValues.Clear()
        busVendorRisk.ID = value.ID
        busVendorRisk.OriginalValues.Add("ID", value.ID)
        busVendorRisk.Vend_ID = value.Vend_ID
        busVendorRisk.OriginalValues.Add("Vend_ID", value.Vend_ID)
        busVendorRisk.EffectiveDt = value.EffectiveDt
        busVendorRisk.OriginalValues.Add("EffectiveDt", value.EffectiveDt)
        busVendorRisk.EndDt = value.EndDt
        busVendorRisk.OriginalValues.Add("EndDt", value.EndDt)
        busVendorRisk.VRT_ID = value.VRT_ID
        busVendorRisk.OriginalValues.Add("VRT_ID", value.VRT_ID)
        busVendorRisk.VInv_ID = value.VInv_ID
        busVendorRisk.OriginalValues.Add("VInv_ID", value.VInv_ID)

        busVendorRisk.InsertStfpID = value.InsertStfpID
        busVendorRisk.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        busVendorRisk.InsertDt = value.InsertDt
        busVendorRisk.OriginalValues.Add("InsertDt", value.InsertDt)
        ' Local and formatted fields are for display only and are not added to OriginalValues;
        ' ToLocalTime treats an Unspecified Kind as UTC.
        busVendorRisk.LocalInsertDt = value.InsertDt.ToLocalTime

        busVendorRisk.ModifyStfpID = value.ModifyStfpID
        busVendorRisk.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        busVendorRisk.ModifiedUserName = GetUserName(value.ModifyStfpID)

        busVendorRisk.ModifyDt = value.ModifyDt
        busVendorRisk.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' The stored value and its local conversion can fall on different days near midnight UTC,
        ' so ModifiedDate and LocalModifiedDate may differ.
        busVendorRisk.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        busVendorRisk.LocalModifiedDt = value.ModifyDt.ToLocalTime
        busVendorRisk.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

        Return busVendorRisk

    End Function

End Class
