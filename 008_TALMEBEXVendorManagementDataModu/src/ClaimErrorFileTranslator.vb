' Converts claim error file records between the business-side cClaimErrorFile and the service-side
' ClaimErrorFile. BusinessToService copies the file fields and fills the insert stamps with the
' current staffer and UTC time only when the record is new. ServiceToBusiness copies the fields,
' records each in OriginalValues under its property name, and adds a local-time copy of the insert
' time. The staffer ID comes from the constructor or property, or else from the login service at
' stamping time.
Option Explicit On
Option Strict On 

Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library.EntityTranslators


Public Class ClaimErrorFileTranslator
    Inherits EntityMapperTranslator(Of cClaimErrorFile, ClaimErrorFile)


    ''' <summary>
    ''' Audit staffer ID; while it is Guid.Empty, GetStfpID asks the login service instead.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' Staffer-ID-to-name map, loaded lazily by GetUserName when not passed in.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)


    ''' <summary>
    ''' With no arguments, staffer and user names are resolved through the login service when
    ''' needed.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passing the staffer ID and name map avoids a login-service call for each of them.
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
    ''' Returns the stored ID if one was set, otherwise the login service's current staffer from a
    ''' newly created service.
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
    ''' An unknown ID or a map that fails to load yields an empty string.
    ''' </summary>
    Private Function GetUserName(id As Guid) As String
        Dim userName As String = String.Empty
        If _users Is Nothing Then
            Dim svc As LoginController.Interface.Services.ILoginService = New LoginController.Services.LoginService()
            ' The result is cached in the field; a Nothing result leaves the field empty, so the
            ' next call tries again.
            _users = svc.GetUserNames()
        End If
        If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
            userName = _users(id)
        End If
        Return userName
    End Function


#Region " Overrides "

    Protected Overrides Function BusinessToService(service As IEntityTranslatorService, value As cClaimErrorFile) As ClaimErrorFile
        Dim newClaimErrorFile As New ClaimErrorFile()

        ' The flags travel with the record, since they decide how the insert stamps below are
        ' filled.
        newClaimErrorFile.isNew = value.isNew
        newClaimErrorFile.isChanged = value.isChanged
        newClaimErrorFile.ID = value.ID
        newClaimErrorFile.Vend_ID = value.Vend_ID
        newClaimErrorFile.ClaimErrorFileNm = value.ClaimErrorFileNm
        newClaimErrorFile.ClaimFileNm = value.ClaimFileNm
        newClaimErrorFile.X993VersionCd = value.X993VersionCd
        newClaimErrorFile.FileCreateDtTime = value.FileCreateDtTime
        newClaimErrorFile.ErrorCd = value.ErrorCd

        ' Only a new record gets the current staffer and time; an existing record keeps its loaded
        ' stamps, so an edit leaves the creation audit as it was.
        If value.isNew Then
            newClaimErrorFile.InsertStfpID = GetStfpID()
        Else
            newClaimErrorFile.InsertStfpID = value.InsertStfpID
        End If

        If value.isNew Then
            newClaimErrorFile.InsertDt = System.DateTime.UtcNow
        Else
            newClaimErrorFile.InsertDt = value.InsertDt
        End If
        Return newClaimErrorFile
    End Function

    Protected Overrides Function ServiceToBusiness(service As IEntityTranslatorService, value As ClaimErrorFile) As cClaimErrorFile
        Dim newClaimErrorFile As New cClaimErrorFile()
        ' Emptied first so that the snapshot reflects only this load.
        newClaimErrorFile.OriginalValues.Clear()

        newClaimErrorFile.ID = value.ID
        newClaimErrorFile.OriginalValues.Add("ID", value.ID)
        newClaimErrorFile.Vend_ID = value.Vend_ID
        newClaimErrorFile.OriginalValues.Add("Vend_ID", value.Vend_ID)
        newClaimErrorFile.ClaimErrorFileNm = value.ClaimErrorFileNm
        newClaimErrorFile.OriginalValues.Add("ClaimErrorFileNm", value.ClaimErrorFileNm)
        newClaimErrorFile.ClaimFileNm = value.ClaimFileNm
        newClaimErrorFile.OriginalValues.Add("ClaimFileNm", value.ClaimFileNm)
        newClaimErrorFile.X993VersionCd = value.X993VersionCd
        newClaimErrorFile.OriginalValues.Add("X993VersionCd", value.X993VersionCd)
        newClaimErrorFile.FileCreateDtTime = value.FileCreateDtTime
        newClaimErrorFile.OriginalValues.Add("FileCreateDtTime", value.FileCreateDtTime)
        newClaimErrorFile.ErrorCd = value.ErrorCd
        newClaimErrorFile.OriginalValues.Add("ErrorCd", value.ErrorCd)

        newClaimErrorFile.InsertStfpID = value.InsertStfpID
        newClaimErrorFile.OriginalValues.Add("InsertStfpID", value.InsertStfpID)

        newClaimErrorFile.InsertDt = value.InsertDt
        newClaimErrorFile.OriginalValues.Add("InsertDt", value.InsertDt)
        ' InsertDt is kept in UTC, matching the UtcNow stamp, and is shifted to local time for
        ' display.
        newClaimErrorFile.LocalInsertDt = value.InsertDt.ToLocalTime

        Return newClaimErrorFile
    End Function

#End Region


End Class
