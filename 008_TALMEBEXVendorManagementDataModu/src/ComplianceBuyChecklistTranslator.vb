' Converts compliance buy checklist items between the business-side cComplianceBuyChecklist and
' the service-side ComplianceBuyChecklist. Outbound, BusinessToService copies the checklist fields
' and stamps the insert staffer and UTC time only for new items. Inbound, ServiceToBusiness copies
' the fields, snapshots each in OriginalValues keyed by property name, and derives a local insert
' time. The staffer ID is taken from the constructor or property when set, otherwise from the
' login service.
Option Explicit On
Option Strict On 

Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library.EntityTranslators


Public Class ComplianceBuyChecklistTranslator
    Inherits EntityMapperTranslator(Of cComplianceBuyChecklist, ComplianceBuyChecklist)


    ''' <summary>
    ''' Staffer ID for insert stamps; Guid.Empty makes GetStfpID fall back to the login service.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' Name map for staffer IDs; filled on first use by GetUserName if not given.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)


    ''' <summary>
    ''' Leaves the staffer ID empty and the map Nothing, so both come from the login service.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Lets a caller share one staffer ID and name map across translations instead of querying the
    ''' login service.
    ''' </summary>
    Public Sub New(stfpId As Guid, users As Dictionary(Of Guid, String))
        MyBase.New()
        Me._stfpId = stfpId
        Me._users = users
    End Sub

    Public Overridable Property StfpID() As Guid
        Get
            Return _stfpId
        End Get
        Set(value As Guid)
            _stfpId = value
        End Set
    End Property

    ''' <summary>
    ''' Falls back to a freshly created login service whenever no staffer ID has been set.
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim loggedOnStafferID As Guid = Guid.Empty
        If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
            Dim loginService As LoginController.Interface.Services.ILoginService = New LoginController.Services.LoginService()
            loggedOnStafferID = loginService.GetStfpID()
        Else
            loggedOnStafferID = _stfpId
        End If
        Return loggedOnStafferID
    End Function

    ''' <summary>
    ''' Gives an empty string when the ID is unknown or no map could be loaded.
    ''' </summary>
    Private Function GetUserName(id As Guid) As String
        Dim userName As String = String.Empty
        If _users Is Nothing Then
            Dim svc As LoginController.Interface.Services.ILoginService = New LoginController.Services.LoginService()
            ' Stored for reuse by later calls; a Nothing result means the service is asked again
            ' next time.
            _users = svc.GetUserNames()
        End If
        If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
            userName = _users(id)
        End If
        Return userName
    End Function

#Region " Overrides "

    Protected Overrides Function BusinessToService(service As IEntityTranslatorService, value As cComplianceBuyChecklist) As ComplianceBuyChecklist
        Dim newComplianceBuyChecklist As New ComplianceBuyChecklist()

        newComplianceBuyChecklist.isNew = value.isNew
        newComplianceBuyChecklist.isChanged = value.isChanged
        newComplianceBuyChecklist.ID = value.ID
        newComplianceBuyChecklist.VIAct_ID = value.VIAct_ID
        newComplianceBuyChecklist.ChecklistCd = value.ChecklistCd
        newComplianceBuyChecklist.ChecklistIn = value.ChecklistIn
        ' Example: an item with isNew True gets the current staffer and UtcNow, while one with
        ' isNew False keeps the InsertStfpID and InsertDt it was loaded with.
        If value.isNew Then
            newComplianceBuyChecklist.InsertStfpID = GetStfpID()
        Else
            newComplianceBuyChecklist.InsertStfpID = value.InsertStfpID
        End If

        If value.isNew Then
            newComplianceBuyChecklist.InsertDt = System.DateTime.UtcNow
        Else
            newComplianceBuyChecklist.InsertDt = value.InsertDt
        End If
        Return newComplianceBuyChecklist
    End Function

    Protected Overrides Function ServiceToBusiness(service As IEntityTranslatorService, value As ComplianceBuyChecklist) As cComplianceBuyChecklist
        Dim newComplianceBuyChecklist As New cComplianceBuyChecklist()
        ' Cleared so that the snapshot carries only the values set below.
        newComplianceBuyChecklist.OriginalValues.Clear()

        newComplianceBuyChecklist.ID = value.ID
        newComplianceBuyChecklist.OriginalValues.Add("ID", value.ID)
        newComplianceBuyChecklist.VIAct_ID = value.VIAct_ID
        newComplianceBuyChecklist.OriginalValues.Add("VIAct_ID", value.VIAct_ID)
        newComplianceBuyChecklist.ChecklistCd = value.ChecklistCd
        newComplianceBuyChecklist.OriginalValues.Add("ChecklistCd", value.ChecklistCd)
        newComplianceBuyChecklist.ChecklistIn = value.ChecklistIn
        newComplianceBuyChecklist.OriginalValues.Add("ChecklistIn", value.ChecklistIn)

        newComplianceBuyChecklist.InsertStfpID = value.InsertStfpID
        newComplianceBuyChecklist.OriginalValues.Add("InsertStfpID", value.InsertStfpID)

        newComplianceBuyChecklist.InsertDt = value.InsertDt
        newComplianceBuyChecklist.OriginalValues.Add("InsertDt", value.InsertDt)
        ' InsertDt holds UTC, as stamped outbound, and this copy is in the machine's local zone
        ' for display.
        newComplianceBuyChecklist.LocalInsertDt = value.InsertDt.ToLocalTime

        Return newComplianceBuyChecklist
    End Function

#End Region


End Class
