' Converts penalty records between the business-side cCivilMoneyPenalty and the service-side
' CivilMoneyPenalty, stamping audit fields on the way out and adding display fields on the way in.
' BusinessToService copies the data fields and fills the insert and modify stamps from the current
' staffer and the UTC clock when the isNew or isChanged flags call for it. ServiceToBusiness
' copies every field, records each one in OriginalValues, and derives local times, formatted dates
' and a user name for display. The staffer ID and the user-name map come from the constructor or,
' when absent, from the login service on first need.
Option Explicit On
Option Strict On 

Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library.EntityTranslators


Public Class CivilMoneyPenaltyTranslator
    Inherits EntityMapperTranslator(Of cCivilMoneyPenalty, CivilMoneyPenalty)


    ''' <summary>
    ''' Staffer ID used for audit stamps; Guid.Empty means GetStfpID asks the login service each
    ''' time a stamp is needed.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' Maps staffer IDs to names; Nothing until supplied or until GetUserName first loads it, after
    ''' which the loaded map is reused.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)


    ''' <summary>
    ''' Leaves both fields unset, so every stamp and every name lookup goes through the login
    ''' service.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Supplying both values lets the translator stamp and label records without calling the login
    ''' service.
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
    ''' Prefers the stored staffer ID and otherwise falls back to the login service's current
    ''' staffer, creating a new service on each fallback call.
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
    ''' Returns an empty string, not Nothing, when the ID is missing from the map or the map could
    ''' not be loaded.
    ''' </summary>
    Private Function GetUserName(id As Guid) As String
        Dim userName As String = String.Empty
        If _users Is Nothing Then
            Dim svc As LoginController.Interface.Services.ILoginService = New LoginController.Services.LoginService()
            ' Kept in the field, so later calls reuse it; if the service returns Nothing, the next
            ' call asks the service again.
            _users = svc.GetUserNames()
        End If
        If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
            userName = _users(id)
        End If
        Return userName
    End Function

#Region " Overrides "

    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cCivilMoneyPenalty) As CivilMoneyPenalty

        Dim newCivilMoneyPenalty As New CivilMoneyPenalty()

        'Or else you will get an error on the save.
        newCivilMoneyPenalty.isNew = value.isNew
        newCivilMoneyPenalty.isChanged = value.isChanged

        newCivilMoneyPenalty.ID = value.ID
        newCivilMoneyPenalty.VInv_ID = value.VInv_ID
        newCivilMoneyPenalty.DueDt = value.DueDt
        newCivilMoneyPenalty.DueAmt = value.DueAmt
        newCivilMoneyPenalty.PaidDt = value.PaidDt
        newCivilMoneyPenalty.PaidAmt = value.PaidAmt

        ' New records take the current staffer and time; existing ones keep the stamps they were
        ' loaded with, so saving an edit does not change who created the row.
        If value.isNew Then
            newCivilMoneyPenalty.InsertStfpID = GetStfpID
        Else
            newCivilMoneyPenalty.InsertStfpID = value.InsertStfpID
        End If
        If value.isNew Then
            newCivilMoneyPenalty.InsertDt = System.DateTime.UtcNow
        Else
            newCivilMoneyPenalty.InsertDt = value.InsertDt
        End If

        ' For example, isNew False with isChanged True keeps the insert stamps but sets fresh
        ' modify stamps, and both False passes all four stamps through unchanged. UtcNow is read
        ' separately here and for the insert stamp, so a new record's two times can differ
        ' slightly.
        If value.isChanged Or value.isNew Then
            newCivilMoneyPenalty.ModifyStfpID = GetStfpID
        Else
            newCivilMoneyPenalty.ModifyStfpID = value.ModifyStfpID
        End If
        If value.isChanged Or value.isNew Then
            newCivilMoneyPenalty.ModifyDt = System.DateTime.UtcNow
        Else
            newCivilMoneyPenalty.ModifyDt = value.ModifyDt
        End If

        Return newCivilMoneyPenalty
    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As CivilMoneyPenalty) As cCivilMoneyPenalty
        Dim newCivilMoneyPenalty As New cCivilMoneyPenalty()

        ' Cleared so that the snapshot holds only the values loaded below.
        newCivilMoneyPenalty.OriginalValues.Clear()

        newCivilMoneyPenalty.ID = value.ID
        newCivilMoneyPenalty.OriginalValues.Add("ID", value.ID)
        newCivilMoneyPenalty.VInv_ID = value.VInv_ID
        newCivilMoneyPenalty.OriginalValues.Add("VInv_ID", value.VInv_ID)
        newCivilMoneyPenalty.DueDt = value.DueDt
        newCivilMoneyPenalty.OriginalValues.Add("DueDt", value.DueDt)
        newCivilMoneyPenalty.DueAmt = value.DueAmt
        newCivilMoneyPenalty.OriginalValues.Add("DueAmt", value.DueAmt)
        newCivilMoneyPenalty.PaidDt = value.PaidDt
        newCivilMoneyPenalty.OriginalValues.Add("PaidDt", value.PaidDt)
        newCivilMoneyPenalty.PaidAmt = value.PaidAmt
        newCivilMoneyPenalty.OriginalValues.Add("PaidAmt", value.PaidAmt)

        newCivilMoneyPenalty.InsertStfpID = value.InsertStfpID
        newCivilMoneyPenalty.OriginalValues.Add("InsertStfpID", value.InsertStfpID)

        newCivilMoneyPenalty.InsertDt = value.InsertDt
        newCivilMoneyPenalty.OriginalValues.Add("InsertDt", value.InsertDt)
        ' Stored times are UTC, as BusinessToService writes them, and are shifted to the machine's
        ' time zone for display.
        newCivilMoneyPenalty.LocalInsertDt = value.InsertDt.ToLocalTime


        newCivilMoneyPenalty.ModifyStfpID = value.ModifyStfpID
        newCivilMoneyPenalty.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        ' Empty when the modifying staffer is not in the name map.
        newCivilMoneyPenalty.ModifiedUserName = GetUserName(value.ModifyStfpID)

        newCivilMoneyPenalty.ModifyDt = value.ModifyDt
        newCivilMoneyPenalty.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' Formatted from the UTC value, so it can fall a day apart from LocalModifiedDate: a
        ' modify time of 02:00 UTC viewed in a zone five hours behind lands on the previous local
        ' day. The "/" in the pattern becomes the current culture's date separator.
        newCivilMoneyPenalty.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        newCivilMoneyPenalty.LocalModifiedDt = value.ModifyDt.ToLocalTime
        newCivilMoneyPenalty.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

        Return newCivilMoneyPenalty
    End Function

#End Region


End Class
