' Converts vendor feedback action records in both directions between the client-side
' cVendorFeedbackAction and the service-side VendorFeedbackAction. BusinessToService copies the
' action fields and fills the insert audit pair for new records. It takes the staff id from
' _stfpId, or from LoginService when that is unset, and the time from the UTC clock.
' ServiceToBusiness copies each field back, records it in OriginalValues and adds a local-time
' copy of InsertDt. The type has no modify audit fields, so isChanged alone leaves every audit
' value as it arrived.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Public Class VendorFeedbackActionTranslator
    Inherits EntityMapperTranslator(Of cVendorFeedbackAction, VendorFeedbackAction)

    ''' <summary>
    ''' Staff id used for InsertStfpID on new records. Guid.Empty means GetStfpID falls back to
    ''' LoginService.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' User names keyed by staff id for GetUserName. If the constructor passed Nothing, the map is
    ''' loaded from LoginService on the first lookup.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)


#Region "Constructors"
    Sub New()
    End Sub

    Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        _stfpId = stfpId
        _users = users
    End Sub
#End Region

#Region "properties"
    Public Overridable Property StfpID() As Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal value As Guid)
            _stfpId = value
        End Set
    End Property
#End Region

#Region "Methods"
    Private Function GetStfpID() As Guid
        Dim stfpId As Guid = Guid.Empty

        ' The LoginService result is not kept in _stfpId, so each call with an unset id asks the
        ' service again.
        If _stfpId.Equals(New Guid) OrElse _stfpId.Equals(Guid.Empty) Then
            stfpId = CType(New LoginService, ILoginService).GetStfpID
        Else
            stfpId = _stfpId
        End If

        Return stfpId

    End Function

    Private Function GetUserName(ByVal id As Guid) As String
        Dim usernName As String = String.Empty

        ' The map is cached after a successful load. A Nothing result leaves the field empty, so
        ' the next call retries.
        If _users Is Nothing Then
            Dim service As ILoginService = New LoginService
            _users = service.GetUserNames
        End If

        ' An id that is not in the map yields an empty string.
        If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
            usernName = _users(id)
        End If

        Return usernName
    End Function

#End Region

    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVendorFeedbackAction) As VendorFeedbackAction
        Dim vendorFeedbackAction As New VendorFeedbackAction
        vendorFeedbackAction.isNew = value.isNew
        vendorFeedbackAction.isChanged = value.isChanged
        vendorFeedbackAction.ID = value.ID
        vendorFeedbackAction.VFeed_ID = value.VFeed_ID
        vendorFeedbackAction.StartDt = value.StartDt
        vendorFeedbackAction.ExpectedEndDt = value.ExpectedEndDt
        vendorFeedbackAction.ActualEndDt = value.ActualEndDt
        vendorFeedbackAction.ActionCd = value.ActionCd
        vendorFeedbackAction.RefFSDt = value.RefFSDt
        vendorFeedbackAction.TicklerIn = value.TicklerIn
        ' Only a new record gets a fresh stamp. An existing record keeps its InsertStfpID and
        ' InsertDt whether or not isChanged is set.
        If value.isNew Then
            vendorFeedbackAction.InsertStfpID = GetStfpID()
        Else
            vendorFeedbackAction.InsertStfpID = value.InsertStfpID
        End If
        If value.isNew Then
            ' UtcNow keeps the stored value in UTC. ServiceToBusiness converts it to local time
            ' for display.
            vendorFeedbackAction.InsertDt = DateTime.UtcNow()
        Else
            vendorFeedbackAction.InsertDt = value.InsertDt
        End If
        vendorFeedbackAction.SASanctionsIn = value.SASanctionsIn
        Return vendorFeedbackAction
    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VendorFeedbackAction) As cVendorFeedbackAction
        Dim vendorFeedbackAction As New cVendorFeedbackAction
        ' Clearing first makes the snapshot hold only the values read from this service object.
        vendorFeedbackAction.OriginalValues.Clear()
        vendorFeedbackAction.ID = value.ID
        vendorFeedbackAction.OriginalValues.Add("ID", value.ID)
        vendorFeedbackAction.VFeed_ID = value.VFeed_ID
        vendorFeedbackAction.OriginalValues.Add("VFeed_ID", value.VFeed_ID)
        vendorFeedbackAction.StartDt = value.StartDt
        vendorFeedbackAction.OriginalValues.Add("StartDt", value.StartDt)
        vendorFeedbackAction.ExpectedEndDt = value.ExpectedEndDt
        vendorFeedbackAction.OriginalValues.Add("ExpectedEndDt", value.ExpectedEndDt)
        vendorFeedbackAction.ActualEndDt = value.ActualEndDt
        vendorFeedbackAction.OriginalValues.Add("ActualEndDt", value.ActualEndDt)
        vendorFeedbackAction.ActionCd = value.ActionCd
        vendorFeedbackAction.OriginalValues.Add("ActionCd", value.ActionCd)
        vendorFeedbackAction.RefFSDt = value.RefFSDt
        vendorFeedbackAction.OriginalValues.Add("RefFSDt", value.RefFSDt)
        vendorFeedbackAction.TicklerIn = value.TicklerIn
        vendorFeedbackAction.OriginalValues.Add("TicklerIn", value.TicklerIn)

        vendorFeedbackAction.InsertStfpID = value.InsertStfpID
        vendorFeedbackAction.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        vendorFeedbackAction.InsertDt = value.InsertDt
        vendorFeedbackAction.OriginalValues.Add("InsertDt", value.InsertDt)
        ' ToLocalTime treats an Unspecified-kind value as UTC. For example, 03:00 UTC is shown as
        ' 22:00 of the previous day on a machine at UTC-5.
        vendorFeedbackAction.LocalInsertDt = value.InsertDt.ToLocalTime

        vendorFeedbackAction.SASanctionsIn = value.SASanctionsIn
        ' With this entry, each field copied from the service object has a matching OriginalValues
        ' key under its own property name.
        vendorFeedbackAction.OriginalValues.Add("SASanctionsIn", value.SASanctionsIn)

        Return vendorFeedbackAction
    End Function
End Class
