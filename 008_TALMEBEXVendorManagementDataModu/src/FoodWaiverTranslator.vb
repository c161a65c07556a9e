' Converts food waiver records between the client entity cFoodWaiver and the service object
' FoodWaiver, and stamps audit fields on the way out. BusinessToService copies the waiver data and
' uses isNew and isChanged to decide whether the insert and modify stamps are kept or replaced
' with the current UTC time and the staff id from GetStfpID. ServiceToBusiness rebuilds the
' entity, snapshots each stored value in OriginalValues, derives local-time and MM/dd/yyyy display
' copies of the audit dates, and resolves the modifier's name through GetUserName. The staff id
' and the user-name map are per-instance state, given to the constructor or fetched lazily from
' LoginService.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Infrastructure.Interface.Services
Public Class FoodWaiverTranslator
    Inherits EntityMapperTranslator(Of cFoodWaiver, FoodWaiver)
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        _stfpId = stfpId
        _users = users
    End Sub
    Public Sub New()
    End Sub

    Private _stfpId As Guid
    Public Overridable Property StfpID() As Guid
        Get
           Return _stfpId
        End Get
        Set(ByVal value As Guid)
            _stfpId = value
        End Set
    End Property

    ''' <summary>
    ''' While no staff id has been set, each save that needs a stamp asks a new LoginService again,
    ''' since the result is not cached.
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim retValue As Guid = Guid.Empty
        If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
            Dim loginService As ILoginService = New LoginService
            retValue = loginService.GetStfpID
        Else
            retValue = _stfpId
        End If
        Return retValue
    End Function

    Private _users As Dictionary(Of Guid, String)
    ''' <summary>
    ''' After the first load the map stays on the instance, so one translator reused across many
    ''' waivers queries LoginService once, unless the service returned Nothing, in which case the
    ''' next call retries.
    ''' </summary>
    Private Function GetUserName(ByVal id As Guid) As String
        Dim retValue As String = String.Empty
        If _users Is Nothing Then
            Dim loginSrv As ILoginService = New LoginService
            _users = loginSrv.GetUserNames()
        End If
        If Not _users Is Nothing AndAlso _users.ContainsKey(id) Then
            retValue = _users(id)
        End If
        Return retValue
    End Function

    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cFoodWaiver) As FoodWaiver
        Dim retValue As New FoodWaiver
        retValue.isNew = value.isNew
        retValue.isChanged = value.isChanged
        retValue.ID = value.ID
        retValue.Vend_ID = value.Vend_ID
        retValue.RecordedDt = value.RecordedDt
        retValue.WaiverType = value.WaiverType
        retValue.BeginDt = value.BeginDt
        retValue.EndDt = value.EndDt
        retValue.Comment = value.Comment
        ' With isNew True, both the insert and modify stamps are fresh. With isNew False and
        ' isChanged True, InsertStfpID and InsertDt are kept but ModifyDt and ModifyStfpID are
        ' restamped. With both False, all four stamps are copied unchanged.
        retValue.InsertStfpID = If((value.isNew), GetStfpID(), value.InsertStfpID)
        retValue.InsertDt = If((value.isNew), DateTime.UtcNow, value.InsertDt)
        retValue.ModifyDt = If(value.isChanged Or value.isNew, DateTime.UtcNow, value.ModifyDt)
        retValue.ModifyStfpID = If(value.isChanged Or value.isNew, GetStfpID(), value.ModifyStfpID)

        Return retValue
    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As FoodWaiver) As cFoodWaiver
        Dim retValue = New cFoodWaiver
        retValue.OriginalValues.Clear()
        retValue.ID = value.ID
        retValue.OriginalValues.Add("ID", value.ID)
        retValue.Vend_ID = value.Vend_ID
        retValue.OriginalValues.Add("Vend_ID", value.Vend_ID)
        retValue.RecordedDt = value.RecordedDt
        retValue.OriginalValues.Add("RecordedDt", value.RecordedDt)
        retValue.WaiverType = value.WaiverType
        retValue.OriginalValues.Add("WaiverType", value.WaiverType)
        retValue.BeginDt = value.BeginDt
        retValue.OriginalValues.Add("BeginDt", value.BeginDt)
        retValue.EndDt = value.EndDt
        retValue.OriginalValues.Add("EndDt", value.EndDt)
        retValue.Comment = value.Comment
        retValue.OriginalValues.Add("Comment", value.Comment)
        retValue.InsertStfpID = value.InsertStfpID
        retValue.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        retValue.InsertDt = value.InsertDt
        retValue.OriginalValues.Add("InsertDt", value.InsertDt)
        ' Saved dates are stamped from UtcNow, so ToLocalTime gives the display value while the
        ' snapshot keeps the stored one.
        retValue.LocalInsertDt = value.InsertDt.ToLocalTime
        retValue.ModifyDt = value.ModifyDt
        retValue.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' This formats the UTC value while LocalModifiedDate formats the local one, so the two can
        ' differ by a day; 02:00 UTC, for example, falls on the previous day in a zone five hours
        ' behind.
        retValue.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        retValue.LocalModifiedDt = value.ModifyDt.ToLocalTime
        retValue.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")
        retValue.ModifyStfpID = value.ModifyStfpID
        retValue.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        ' An id that is not in the map yields String.Empty for the name.
        retValue.ModifiedUserName = GetUserName(value.ModifyStfpID)

        Return retValue
    End Function

End Class
