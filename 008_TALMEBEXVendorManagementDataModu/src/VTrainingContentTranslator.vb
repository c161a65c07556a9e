Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.Services
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
''' <summary>
''' Maps vendor training content rows between cVTrainingContent and VTrainingContent. New rows get
''' the creating staff id and the UTC insert time.
''' </summary>
Public Class VTrainingContentTranslator : Inherits EntityMapperTranslator(Of cVTrainingContent, VTrainingContent)

#Region " Properties and Methods "

    ''' <summary>
    ''' Note that this class should not automatically load the logged in users stfpID
    ''' because the User Account Save form will utilize it. The system should have to specifically
    ''' use a method to get the stfpID of the logged in user.
    ''' </summary>
    Public Overridable Property StfpID() As System.Guid
    Private _users As Dictionary(Of System.Guid, String)

    ''' <summary>
    ''' Method will return logged in user stfpID by default, but
    ''' if the property was explicitly set, it will use that value instead.
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim id As Guid = Guid.Empty

        ' An unset StfpID is Guid.Empty, which is the same as CType(Nothing, Guid). Either way,
        ' the logged-in user's id is used.
        If (Me._stfpId.Equals(CType(Nothing, Guid)) OrElse Me._stfpId.Equals(Guid.Empty)) Then
            id = DirectCast(New LoginService(), ILoginService).GetStfpID()
        Else
            id = Me._stfpId
        End If

        Return id

    End Function

    ''' <summary>
    ''' Returns the user full name based on ID
    ''' </summary>
    ''' <param name="id">stfp Id</param>
    ''' <returns>full name of user for the given ID</returns>
    Private Function GetUserName(ByVal id As System.Guid) As String
        Dim userName As String = String.Empty

        ' The user names are fetched once and cached. If the fetch returns Nothing, the next call
        ' repeats it. Unknown ids give an empty string.
        If _users Is Nothing Then
            Dim loginService As ILoginService = New LoginService()
            _users = loginService.GetUserNames()
        End If

        If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
            userName = _users(id)
        End If

        Return userName
    End Function

#End Region

    Public Sub New()
    End Sub 'New

    ''' <summary>
    ''' Enables the ability to force the translator to use
    ''' a specified stfp id instead of the logged in user's id
    ''' </summary>
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of System.Guid, String))
        ' Same field as the StfpID property. A non-empty value here overrides the logged-in user
        ' on new rows.
        _stfpId = stfpId
        _users = users
    End Sub 'New

    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVTrainingContent) As VTrainingContent
        Dim vTrainingContentService As New VTrainingContent()
        vTrainingContentService.isNew = value.isNew
        vTrainingContentService.isChanged = value.isChanged

        vTrainingContentService.ID = value.ID
        vTrainingContentService.VT_ID = value.VT_ID
        vTrainingContentService.ContentCd = value.ContentCd
        ' The creator is set only on insert. Existing rows keep the stored InsertStfpID so that
        ' saving an edit does not reassign it.
        If(value.isNew) Then
           vTrainingContentService.InsertStfpID = Me.GetStfpID()
        Else
           vTrainingContentService.InsertStfpID = value.InsertStfpID
        End If
        ' The time is in UTC, e.g. 14:00 UTC regardless of the client's zone. Existing rows keep
        ' their stored time.
        If(value.isNew) Then
           vTrainingContentService.InsertDt = DateTime.UtcNow
        Else
           vTrainingContentService.InsertDt = value.InsertDt
        End If

        Return vTrainingContentService
    End Function 'BusinessToService

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VTrainingContent) As cVTrainingContent
        Dim vTrainingContentEntity As New cVTrainingContent()
        ' The OriginalValues keys match the property names, and the values are the ones just
        ' loaded.
        vTrainingContentEntity.OriginalValues.Clear()

        vTrainingContentEntity.ID = value.ID
        vTrainingContentEntity.OriginalValues.Add("ID", value.ID)
        vTrainingContentEntity.VT_ID = value.VT_ID
        vTrainingContentEntity.OriginalValues.Add("VT_ID", value.VT_ID)
        vTrainingContentEntity.ContentCd = value.ContentCd
        vTrainingContentEntity.OriginalValues.Add("ContentCd", value.ContentCd)
        vTrainingContentEntity.InsertStfpID = value.InsertStfpID
        vTrainingContentEntity.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        vTrainingContentEntity.InsertDt = value.InsertDt
        vTrainingContentEntity.OriginalValues.Add("InsertDt", value.InsertDt)
        ' Local copy for display, not added to OriginalValues. Unless its Kind is Local, InsertDt
        ' is read as UTC, so 14:00 becomes 09:00 at UTC-5.
        vTrainingContentEntity.LocalInsertDt = value.InsertDt.ToLocalTime()

        Return vTrainingContentEntity
    End Function 'ServiceToBusiness

End Class 'VTrainingContentTranslator
