' Converts vendor ineligible-reason records between the data module's cVendorIneligibleReason and
' the service's VendorIneligibleReason by overriding the EntityMapperTranslator pair.
' BusinessToService copies the data fields and sets the insert and modify audit fields from the
' IsNew and IsChanged flags, taking the staff ID from GetStfpID. ServiceToBusiness copies the
' fields back, records each loaded value in OriginalValues, and adds local-time, formatted-date
' and user-name display fields. Any value not supplied through the constructor or StfpID is
' fetched from a LoginService.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators

Public Class VendorIneligibleReasonTranslator
    Inherits EntityMapperTranslator(Of VendorManagement.DataModule.Interface.BusinessEntities.cVendorIneligibleReason, TALMEBEX.Services.VendorManagement.BusinessObjects.VendorIneligibleReason)

    ''' <summary>
    ''' Staff ID used for the audit stamps. If it is left at Guid.Empty, the default for a Guid
    ''' field, GetStfpID asks LoginService instead.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' Guid-to-name map behind ModifiedUserName. It stays Nothing until it is passed to the
    ''' constructor or loaded by the first GetUserName call.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)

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
        ' When no ID is set, each call creates a new LoginService, so one new item in
        ' BusinessToService triggers two lookups: one for the insert stamp and one for the modify
        ' stamp.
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
        ' The map is loaded once per translator instance. If GetUserNames returns Nothing, the
        ' load is tried again on the next call.
        If _users Is Nothing Then
            Dim ls As LoginController.Interface.Services.ILoginService = New LoginController.Services.LoginService
            _users = ls.GetUserNames
        End If
        If _users IsNot Nothing Then
            ' An ID that is not in the map, such as an unstamped Guid.Empty, gives String.Empty
            ' instead of an error.
            If _users.ContainsKey(id) Then
                name = _users.Item(id)
            End If
        End If
        Return name
    End Function

    Public Sub New()

    End Sub

    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        _stfpId = stfpId
        _users = users
    End Sub

    Protected Overrides Function BusinessToService(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, _
                                                   ByVal value As VendorManagement.DataModule.Interface.BusinessEntities.cVendorIneligibleReason) _
                                                   As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorIneligibleReason
        Dim newItem As New TALMEBEX.Services.VendorManagement.BusinessObjects.VendorIneligibleReason
        With newItem
            .isNew = value.IsNew
            .isChanged = value.IsChanged

            .ID = value.ID
            .VApp_ID = value.VApp_ID
            .IneligibleReasonCd = value.IneligibleReasonCd
            .ChecklistIn = value.ChecklistIn

            ' Insert stamps are generated only for new items; an existing record keeps its stored
            ' InsertStfpID and InsertDt.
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

            ' Either flag restamps ModifyStfpID and ModifyDt with the current UTC time. When both
            ' flags are False, the stored values pass through unchanged.
            If value.isChanged Or value.isNew Then
                .ModifyStfpID = GetStfpID()
            Else
                .ModifyStfpID = value.ModifyStfpID
            End If

            If value.isChanged Or value.isNew Then
                .ModifyDt = DateTime.UtcNow
            Else
                .ModifyDt = value.ModifyDt
            End If

        End With
        Return newItem
    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, _
                                                   ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorIneligibleReason) _
                                                   As VendorManagement.DataModule.Interface.BusinessEntities.cVendorIneligibleReason
        Dim newItem As New VendorManagement.DataModule.Interface.BusinessEntities.cVendorIneligibleReason

        With newItem

            ' The snapshot is emptied first so that it holds exactly the persisted values set
            ' below; the derived display fields are never added to it.
            .OriginalValues.Clear()

            .ID = value.ID
            .OriginalValues.Add("ID", value.ID)
            .VApp_ID = value.VApp_ID
            .OriginalValues.Add("VApp_ID", value.VApp_ID)
            .IneligibleReasonCd = value.IneligibleReasonCd
            .OriginalValues.Add("IneligibleReasonCd", value.IneligibleReasonCd)
            .ChecklistIn = value.ChecklistIn
            .OriginalValues.Add("ChecklistIn", value.ChecklistIn)

            .InsertStfpID = value.InsertStfpID
            .OriginalValues.Add("InsertStfpID", value.InsertStfpID)

            .InsertDt = value.InsertDt
            .OriginalValues.Add("InsertDt", value.InsertDt)

            ' ToLocalTime treats an Unspecified Kind as UTC, which matches the UtcNow stamps
            ' written by BusinessToService.
            .LocalInsertDt = value.InsertDt.ToLocalTime

            .ModifyStfpID = value.ModifyStfpID
            .OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)

            .ModifiedUserName = GetUserName(value.ModifyStfpID)

            .ModifyDt = value.ModifyDt
            .OriginalValues.Add("ModifyDt", value.ModifyDt)

            ' ModifiedDate formats the UTC value and LocalModifiedDate formats the local one, so
            ' they can show different days: 23:30 UTC read at UTC+2 becomes 01:30 on the next day.
            ' The / in the format string becomes the current culture's date separator.
            .ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
            .LocalModifiedDt = value.ModifyDt.ToLocalTime
            .LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

        End With

        Return newItem
    End Function


End Class
