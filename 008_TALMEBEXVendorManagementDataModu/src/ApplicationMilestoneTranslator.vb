' Translates application milestone records between client and service forms, filling audit fields
' on the way out and recording original values plus display fields on the way in. Outgoing, insert
' staff id and time are stamped only for new records, and modify staff id and time only for new or
' changed ones, all times in UTC. The staff id comes from the constructor or StfpID, or from a
' login service when that is empty. Incoming, each stored field is copied and also logged in
' OriginalValues under its property name, then local times, formatted dates and the modifier's
' user name are derived. User names come from the supplied dictionary or are fetched from the
' login service when first needed.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.Infrastructure.Interface.Services

Imports TALMEBEX.LoginController.Interface.Services

Public Class ApplicationMilestoneTranslator
    Inherits Infrastructure.Library.EntityTranslators.EntityMapperTranslator(Of cApplicationMilestone, ApplicationMilestone)

#Region "Private Variables"
    Private _stfpId As Guid
    ''' <summary>
    ''' Maps user ids to display names; when none is supplied it is loaded once from the login
    ''' service and then reused by every later lookup on this instance.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)

#End Region
#Region "Constructors"
    Sub New()
        MyBase.New()

    End Sub

    Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        Me._stfpId = stfpId
        Me._users = users

    End Sub

#End Region
#Region "Properties"
    ''' <summary>
    ''' used to represent particular stfpID  
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property StfpID() As Guid
        Get
            Return _stfpId

        End Get
        Set(ByVal value As Guid)
            _stfpId = value

        End Set
    End Property

#End Region
#Region "Private Methods"
    ''' <summary>
    ''' used to retrieve stfpID based on value
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetStfpID() As Guid
        Dim result As Guid = Guid.Empty
        ' Same fallback as for the session id: an unset staff id makes each call create a login
        ' service, so passing the id up front avoids those calls.
        If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
            Dim service As ILoginService = New LoginController.Services.LoginService
            result = service.GetStfpID
        Else
            result = _stfpId

        End If

        Return result

    End Function

    ''' <summary>
    ''' This function gets the username given the user id.
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetUserName(ByVal id As Guid) As String
        Dim result As String = String.Empty
        If _users Is Nothing Then
            Dim service As ILoginService = New LoginController.Services.LoginService
            ' If the login service returns Nothing, the next lookup tries again, and until then
            ' every id resolves to an empty string.
            _users = service.GetUserNames()
        End If

        If (_users IsNot Nothing) AndAlso _users.ContainsKey(id) Then
            result = _users(id)
        End If

        Return result
    End Function

#End Region
#Region "Override Methods"
    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, _
        ByVal value As cApplicationMilestone) As ApplicationMilestone

        Dim result As New ApplicationMilestone

        With value
            result.isNew = .isNew
            result.isChanged = .isChanged
            result.ID = .ID
            result.VApp_ID = .VApp_ID
            result.MilestoneCd = .MilestoneCd
            result.DueDt = .DueDt
            result.ActualDt = .ActualDt
            result.TicklerIn = .TicklerIn

            ' For example, a new record gets both insert fields and both modify fields stamped
            ' with the current staff id and UTC time; a changed but not new one keeps its insert
            ' fields and gets fresh modify fields; an unchanged one keeps all four as they were.
            If .isNew Then
                result.InsertStfpID = GetStfpID()
            Else
                result.InsertStfpID = .InsertStfpID
            End If

            If .isNew Then
                result.InsertDt = DateTime.UtcNow
            Else
                result.InsertDt = .InsertDt
            End If

            If .isChanged Or .isNew Then
                result.ModifyStfpID = GetStfpID()
            Else
                result.ModifyStfpID = .ModifyStfpID
            End If

            If .isChanged Or .isNew Then
                result.ModifyDt = DateTime.UtcNow
            Else
                result.ModifyDt = .ModifyDt
            End If

        End With

        Return result

    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, _
        ByVal value As ApplicationMilestone) As cApplicationMilestone

        Dim result As New cApplicationMilestone()
        ' Cleared first so OriginalValues holds only values read from this service record; only
        ' stored fields are recorded, never the derived display fields below.
        result.OriginalValues.Clear()
        With value
            result.ID = .ID
            result.OriginalValues.Add("ID", .ID)
            result.VApp_ID = .VApp_ID
            result.OriginalValues.Add("VApp_ID", .VApp_ID)
            result.MilestoneCd = .MilestoneCd
            result.OriginalValues.Add("MilestoneCd", .MilestoneCd)
            result.DueDt = .DueDt
            result.OriginalValues.Add("DueDt", .DueDt)
            result.ActualDt = .ActualDt
            result.OriginalValues.Add("ActualDt", .ActualDt)
            result.TicklerIn = .TicklerIn
            result.OriginalValues.Add("TicklerIn", .TicklerIn)

            result.InsertStfpID = .InsertStfpID
            result.OriginalValues.Add("InsertStfpID", .InsertStfpID)

            result.InsertDt = .InsertDt
            result.OriginalValues.Add("InsertDt", .InsertDt)

            ' ToLocalTime treats a value whose kind is unspecified as UTC, which matches the UTC
            ' times written by BusinessToService.
            result.LocalInsertDt = .InsertDt.ToLocalTime

            result.ModifyStfpID = .ModifyStfpID
            result.OriginalValues.Add("ModifyStfpID", .ModifyStfpID)
            result.ModifiedUserName = GetUserName(.ModifyStfpID)


            result.ModifyDt = .ModifyDt
            result.OriginalValues.Add("ModifyDt", .ModifyDt)
            ' ModifiedDate formats the stored UTC time while LocalModifiedDate formats the local
            ' one, so the two can show different days near midnight.
            result.ModifiedDate = .ModifyDt.ToString("MM/dd/yyyy")
            result.LocalModifiedDt = .ModifyDt.ToLocalTime
            result.LocalModifiedDate = (.ModifyDt.ToLocalTime).ToString("MM/dd/yyyy")

        End With

        Return result

    End Function

#End Region
End Class
