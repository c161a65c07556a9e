' Converts vendor feedback violation records in both directions between the client-side
' cVendorFeedbackViolation and the service-side VendorFeedbackViolation. BusinessToService copies
' the violation fields and, for new records only, stamps InsertStfpID and InsertDt. The staff id
' comes from _stfpId, or from LoginService when that is unset. ServiceToBusiness copies every
' field back, records each in OriginalValues and adds a local-time copy of InsertDt. The type has
' no modify audit fields, so an edited record keeps the insert pair it was loaded with.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Public Class VendorFeedbackViolationTranslator
    Inherits EntityMapperTranslator(Of cVendorFeedbackViolation, VendorFeedbackViolation)

    ''' <summary>
    ''' Staff id for new records. Guid.Empty makes GetStfpID fall back to LoginService.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' User names keyed by staff id for GetUserName. If the constructor passed Nothing, the map is
    ''' loaded on the first lookup.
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

        ' The fallback id is not stored, so each call with an unset _stfpId asks LoginService
        ' again.
        If _stfpId.Equals(New Guid) OrElse _stfpId.Equals(Guid.Empty) Then
            stfpId = CType(New LoginService, ILoginService).GetStfpID
        Else
            stfpId = _stfpId
        End If

        Return stfpId

    End Function

    Private Function GetUserName(ByVal id As Guid) As String
        Dim usernName As String = String.Empty

        ' The map is cached once the service returns one. A Nothing result is retried on the next
        ' call.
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

    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVendorFeedbackViolation) As VendorFeedbackViolation
        Dim vendorFeedbackViolation As New VendorFeedbackViolation
        vendorFeedbackViolation.isNew = value.isNew
        vendorFeedbackViolation.isChanged = value.isChanged
        vendorFeedbackViolation.ID = value.ID
        vendorFeedbackViolation.VFeed_ID = value.VFeed_ID
        vendorFeedbackViolation.ViolationDt = value.ViolationDt
        vendorFeedbackViolation.VVio_ID = value.VVio_ID
        vendorFeedbackViolation.SanctionPts = value.SanctionPts
        vendorFeedbackViolation.PtsEndDt = value.PtsEndDt
        vendorFeedbackViolation.Details = value.Details
        ' Only isNew selects a fresh stamp. isChanged is copied across but plays no part in
        ' choosing any audit value.
        If value.isNew Then
            vendorFeedbackViolation.InsertStfpID = GetStfpID()
        Else
            vendorFeedbackViolation.InsertStfpID = value.InsertStfpID
        End If
        If value.isNew Then
            ' The insert time is stored in UTC, and ServiceToBusiness converts it for display.
            vendorFeedbackViolation.InsertDt = DateTime.UtcNow()
        Else
            vendorFeedbackViolation.InsertDt = value.InsertDt
        End If
        Return vendorFeedbackViolation
    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VendorFeedbackViolation) As cVendorFeedbackViolation
        Dim vendorFeedbackViolation As New cVendorFeedbackViolation
        ' Clearing first means the snapshot holds only the values read from this service object,
        ' under their property names.
        vendorFeedbackViolation.OriginalValues.Clear()
        vendorFeedbackViolation.ID = value.ID
        vendorFeedbackViolation.OriginalValues.Add("ID", value.ID)
        vendorFeedbackViolation.VFeed_ID = value.VFeed_ID
        vendorFeedbackViolation.OriginalValues.Add("VFeed_ID", value.VFeed_ID)
        vendorFeedbackViolation.ViolationDt = value.ViolationDt
        vendorFeedbackViolation.OriginalValues.Add("ViolationDt", value.ViolationDt)
        vendorFeedbackViolation.VVio_ID = value.VVio_ID
        vendorFeedbackViolation.OriginalValues.Add("VVio_ID", value.VVio_ID)
        vendorFeedbackViolation.SanctionPts = value.SanctionPts
        vendorFeedbackViolation.OriginalValues.Add("SanctionPts", value.SanctionPts)
        vendorFeedbackViolation.PtsEndDt = value.PtsEndDt
        vendorFeedbackViolation.OriginalValues.Add("PtsEndDt", value.PtsEndDt)
        vendorFeedbackViolation.Details = value.Details
        vendorFeedbackViolation.OriginalValues.Add("Details", value.Details)

        vendorFeedbackViolation.InsertStfpID = value.InsertStfpID
        vendorFeedbackViolation.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        vendorFeedbackViolation.InsertDt = value.InsertDt
        vendorFeedbackViolation.OriginalValues.Add("InsertDt", value.InsertDt)
        ' ToLocalTime treats an Unspecified-kind value as UTC. For example, 04:00 UTC appears as
        ' 23:00 of the previous day on a machine at UTC-5.
        vendorFeedbackViolation.LocalInsertDt = value.InsertDt.ToLocalTime

        Return vendorFeedbackViolation
    End Function
End Class
