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
''' Maps training delivery methods between cVTrainingMethod and VTrainingMethod. New rows are
''' stamped with the creating staff id and the UTC time.
''' </summary>
Public Class VTrainingMethodTranslator : Inherits EntityMapperTranslator(Of cVTrainingMethod, VTrainingMethod)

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

        ' Guid.Empty and CType(Nothing, Guid) are the same value. An id that was never set or was
        ' set empty means the logged-in user is used.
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

        ' The name cache is filled on first use only. A Nothing result leaves it empty for a
        ' retry, and a missing id returns an empty string.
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
        ' Sets the StfpID backing field. Any non-empty id is written as InsertStfpID on new rows.
        _stfpId = stfpId
        _users = users
    End Sub 'New

    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVTrainingMethod) As VTrainingMethod
        Dim vTrainingMethodService As New VTrainingMethod()
        vTrainingMethodService.isNew = value.isNew
        vTrainingMethodService.isChanged = value.isChanged

        vTrainingMethodService.ID = value.ID
        vTrainingMethodService.VT_ID = value.VT_ID
        vTrainingMethodService.DeliveryMethodCd = value.DeliveryMethodCd
        ' Existing rows must keep their original creator, so only new rows take GetStfpID.
        If(value.isNew) Then
           vTrainingMethodService.InsertStfpID = Me.GetStfpID()
        Else
           vTrainingMethodService.InsertStfpID = value.InsertStfpID
        End If
        ' New rows use the current UTC time, e.g. 14:00 for a 09:00 save at UTC-5. Existing rows
        ' keep their stored value.
        If(value.isNew) Then
           vTrainingMethodService.InsertDt = DateTime.UtcNow
        Else
           vTrainingMethodService.InsertDt = value.InsertDt
        End If

        Return vTrainingMethodService
    End Function 'BusinessToService

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VTrainingMethod) As cVTrainingMethod
        Dim vTrainingMethodEntity As New cVTrainingMethod()
        ' Holds the loaded values under their property names. It is cleared before filling.
        vTrainingMethodEntity.OriginalValues.Clear()

        vTrainingMethodEntity.ID = value.ID
        vTrainingMethodEntity.OriginalValues.Add("ID", value.ID)
        vTrainingMethodEntity.VT_ID = value.VT_ID
        vTrainingMethodEntity.OriginalValues.Add("VT_ID", value.VT_ID)
        vTrainingMethodEntity.DeliveryMethodCd = value.DeliveryMethodCd
        vTrainingMethodEntity.OriginalValues.Add("DeliveryMethodCd", value.DeliveryMethodCd)
        vTrainingMethodEntity.InsertStfpID = value.InsertStfpID
        vTrainingMethodEntity.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        vTrainingMethodEntity.InsertDt = value.InsertDt
        vTrainingMethodEntity.OriginalValues.Add("InsertDt", value.InsertDt)
        ' Display value only and not tracked in OriginalValues. InsertDt is read as UTC unless its
        ' Kind is Local, so 14:00 shows as 09:00 at UTC-5.
        vTrainingMethodEntity.LocalInsertDt = value.InsertDt.ToLocalTime()

        Return vTrainingMethodEntity
    End Function 'ServiceToBusiness

End Class 'VTrainingMethodTranslator
