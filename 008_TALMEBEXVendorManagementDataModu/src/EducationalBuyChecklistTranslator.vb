' Converts educational buy checklist items between the business-side cEducationalBuyChecklist and
' the service-side EducationalBuyChecklist. BusinessToService copies the item fields, carries over
' the isNew and isChanged flags, and stamps the insert staffer and UTC time only when the item is
' new. ServiceToBusiness copies the fields back, stores each in OriginalValues under its property
' name, and adds a local-time insert date. The staffer ID and name map are supplied up front or
' else fetched from the login service when first needed.
Option Explicit On
Option Strict On 

Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library.EntityTranslators


Public Class EducationalBuyChecklistTranslator
    Inherits EntityMapperTranslator(Of cEducationalBuyChecklist, EducationalBuyChecklist)

    ''' <summary>
    ''' Staffer ID stamped on new items; left as Guid.Empty, GetStfpID asks the login service.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' Staffer names by ID, loaded on demand by GetUserName when not supplied.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)

    ''' <summary>
    ''' Both fields stay unset here, so lookups go through the login service.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Supplying the staffer ID and map spares the translator from calling the login service.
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
    ''' Uses the set staffer ID if present; otherwise a new login service is created and its current
    ''' staffer returned.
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
    ''' Falls back to an empty string for an ID that is not in the map.
    ''' </summary>
    Private Function GetUserName(id As Guid) As String
        Dim userName As String = String.Empty
        If _users Is Nothing Then
            Dim svc As LoginController.Interface.Services.ILoginService = New LoginController.Services.LoginService()
            ' Kept in the field after the first load; if it comes back Nothing, later calls retry
            ' the service.
            _users = svc.GetUserNames()
        End If
        If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
            userName = _users(id)
        End If
        Return userName
    End Function

#Region " Overrides "

    Protected Overrides Function BusinessToService(service As IEntityTranslatorService, value As cEducationalBuyChecklist) As EducationalBuyChecklist
        Dim newEducationalBuyChecklist As New EducationalBuyChecklist()

        newEducationalBuyChecklist.isNew = value.isNew
        newEducationalBuyChecklist.isChanged = value.isChanged
        newEducationalBuyChecklist.ID = value.ID
        newEducationalBuyChecklist.EdBuy_ID = value.EdBuy_ID
        newEducationalBuyChecklist.ChecklistCd = value.ChecklistCd
        newEducationalBuyChecklist.ChecklistIn = value.ChecklistIn
        ' New items are stamped with the current staffer and UtcNow; existing items pass their
        ' loaded stamps through, so saving an edit leaves the creation audit unchanged.
        If value.isNew Then
            newEducationalBuyChecklist.InsertStfpID = GetStfpID()
        Else
            newEducationalBuyChecklist.InsertStfpID = value.InsertStfpID
        End If

        If value.isNew Then
            newEducationalBuyChecklist.InsertDt = System.DateTime.UtcNow
        Else
            newEducationalBuyChecklist.InsertDt = value.InsertDt
        End If
        Return newEducationalBuyChecklist
    End Function

    Protected Overrides Function ServiceToBusiness(service As IEntityTranslatorService, value As EducationalBuyChecklist) As cEducationalBuyChecklist
        Dim newEducationalBuyChecklist As New cEducationalBuyChecklist()
        ' Cleared so that no earlier values remain in the snapshot.
        newEducationalBuyChecklist.OriginalValues.Clear()

        newEducationalBuyChecklist.ID = value.ID
        newEducationalBuyChecklist.OriginalValues.Add("ID", value.ID)
        newEducationalBuyChecklist.EdBuy_ID = value.EdBuy_ID
        newEducationalBuyChecklist.OriginalValues.Add("EdBuy_ID", value.EdBuy_ID)
        newEducationalBuyChecklist.ChecklistCd = value.ChecklistCd
        newEducationalBuyChecklist.OriginalValues.Add("ChecklistCd", value.ChecklistCd)
        newEducationalBuyChecklist.ChecklistIn = value.ChecklistIn
        newEducationalBuyChecklist.OriginalValues.Add("ChecklistIn", value.ChecklistIn)

        newEducationalBuyChecklist.InsertStfpID = value.InsertStfpID
        newEducationalBuyChecklist.OriginalValues.Add("InsertStfpID", value.InsertStfpID)

        newEducationalBuyChecklist.InsertDt = value.InsertDt
        newEducationalBuyChecklist.OriginalValues.Add("InsertDt", value.InsertDt)
        ' InsertDt is kept in UTC, matching the outbound stamp, and this copy is converted to
        ' local time for display.
        newEducationalBuyChecklist.LocalInsertDt = value.InsertDt.ToLocalTime

        Return newEducationalBuyChecklist
    End Function

#End Region

End Class
