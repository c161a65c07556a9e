' Translates records between the data module's cVendorInvestAction entity and the service's
' VendorInvestAction object through the two EntityMapperTranslator overrides. BusinessToService
' copies the action dates, codes and indicators, and uses IsNew to decide whether InsertStfpID and
' InsertDt are generated or passed through. ServiceToBusiness rebuilds the entity, records every
' persisted field in OriginalValues, and adds a local-time copy of InsertDt. GetStfpID uses the ID
' given through the constructor or StfpID and falls back to a LoginService when none was given.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators

Public Class VendorInvestActionTranslator
    Inherits EntityMapperTranslator(Of VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestAction, TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestAction)

    ''' <summary>
    ''' Guid.Empty here, the field default, sends GetStfpID to LoginService when a new item needs
    ''' its InsertStfpID.
    ''' </summary>
    Private _stfpId As Guid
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
        ' No instance is cached: each call without a supplied ID creates a new LoginService.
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
        If _users Is Nothing Then
            Dim ls As LoginController.Interface.Services.ILoginService = New LoginController.Services.LoginService
            _users = ls.GetUserNames
        End If
        If _users IsNot Nothing Then
            If _users.ContainsKey(id) Then
                name = _users.Item(id)
            End If
        End If
        Return name
    End Function

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Passing a non-empty stfpId removes the LoginService dependency from BusinessToService.
    ''' </summary>
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        _stfpId = stfpId
        _users = users
    End Sub


    Protected Overrides Function BusinessToService(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, _
                                                   ByVal value As VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestAction) _
                                                   As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestAction
        Dim newItem As New TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestAction
        With newItem
            ' IsNew controls the insert stamping below; IsChanged is copied but does not affect
            ' any other field in this method.
            .isNew = value.IsNew
            .isChanged = value.IsChanged

            .ID = value.ID
            .VIAct_ID = value.VIAct_ID
            ' StartDt, ExpectedEndDt, ActualEndDt and RefFSDt are copied without conversion,
            ' unlike InsertDt, which is generated in UTC for new items.
            .StartDt = value.StartDt
            .ExpectedEndDt = value.ExpectedEndDt
            .ActualEndDt = value.ActualEndDt
            .ActionCd = value.ActionCd
            .RefFSDt = value.RefFSDt
            .TicklerIn = value.TicklerIn

            ' New items get the resolved staff ID and DateTime.UtcNow. Existing items keep the
            ' stamps they were loaded with.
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

            .SASanctionsIn = value.SASanctionsIn

        End With
        Return newItem
    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, _
                                                   ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestAction) _
                                                   As VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestAction
        Dim newItem As New VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestAction

        With newItem

            ' The snapshot is cleared first so it holds only the values loaded below;
            ' LocalInsertDt is never added to it.
            .OriginalValues.Clear()

            .ID = value.ID
            .OriginalValues.Add("ID", value.ID)
            .VIAct_ID = value.VIAct_ID
            .OriginalValues.Add("VIAct_ID", value.VIAct_ID)
            .StartDt = value.StartDt
            .OriginalValues.Add("StartDt", value.StartDt)
            .ExpectedEndDt = value.ExpectedEndDt
            .OriginalValues.Add("ExpectedEndDt", value.ExpectedEndDt)
            .ActualEndDt = value.ActualEndDt
            .OriginalValues.Add("ActualEndDt", value.ActualEndDt)
            .ActionCd = value.ActionCd
            .OriginalValues.Add("ActionCd", value.ActionCd)
            .RefFSDt = value.RefFSDt
            .OriginalValues.Add("RefFSDt", value.RefFSDt)
            .TicklerIn = value.TicklerIn
            .OriginalValues.Add("TicklerIn", value.TicklerIn)

            .InsertStfpID = value.InsertStfpID
            .OriginalValues.Add("InsertStfpID", value.InsertStfpID)

            .InsertDt = value.InsertDt
            .OriginalValues.Add("InsertDt", value.InsertDt)

            ' ToLocalTime assumes UTC when the Kind is Unspecified, so an InsertDt of 12:00 read
            ' at UTC+1 becomes 13:00.
            .LocalInsertDt = value.InsertDt.ToLocalTime

            .SASanctionsIn = value.SASanctionsIn
            .OriginalValues.Add("SASanctionsIn", value.SASanctionsIn)

        End With

        Return newItem
    End Function

End Class
