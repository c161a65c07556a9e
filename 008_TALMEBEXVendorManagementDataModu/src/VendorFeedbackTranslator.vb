' Converts a vendor feedback record, together with its child action and violation lists, between
' the client-side cVendorFeedback and the service-side VendorFeedback. Outbound, the feedback's
' own fields are copied and the insert and modify audit fields are stamped from isNew and
' isChanged. The four child lists (current and deleted actions, current and deleted violations)
' are then passed to the IEntityTranslatorService as arrays. Inbound, fields are copied and
' snapshotted into OriginalValues, and display values are derived. Each child array comes back
' through the service and is wrapped in a new ClientList. The child element types match the type
' pairs of VendorFeedbackActionTranslator and VendorFeedbackViolationTranslator.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Public Class VendorFeedbackTranslator
    Inherits EntityMapperTranslator(Of cVendorFeedback, VendorFeedback)

    ''' <summary>
    ''' Staff id stamped into the audit fields of the feedback itself. Guid.Empty makes GetStfpID
    ''' ask LoginService.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' Staff id to user name map that supplies ModifiedUserName. If the constructor left it
    ''' Nothing, it is loaded on the first lookup.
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

        ' The looked-up id is not stored, so a new record with an unset id makes two LoginService
        ' calls, one for each audit id.
        If _stfpId.Equals(New Guid) OrElse _stfpId.Equals(Guid.Empty) Then
            stfpId = CType(New LoginService, ILoginService).GetStfpID
        Else
            stfpId = _stfpId
        End If

        Return stfpId

    End Function

    Private Function GetUserName(ByVal id As Guid) As String
        Dim usernName As String = String.Empty

        ' The map is loaded at most once per instance when the service returns one. A Nothing
        ' result leads to another attempt on the next call.
        If _users Is Nothing Then
            Dim service As ILoginService = New LoginService
            _users = service.GetUserNames
        End If

        ' An id that is not in the map, such as one for a user the service does not return, gives
        ' an empty name.
        If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
            usernName = _users(id)
        End If

        Return usernName
    End Function

#End Region

    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVendorFeedback) As VendorFeedback
        Dim vendorFeedback As New VendorFeedback
        vendorFeedback.isNew = value.isNew
        vendorFeedback.isChanged = value.isChanged
        vendorFeedback.ID = value.ID
        vendorFeedback.Vend_ID = value.Vend_ID
        vendorFeedback.RecordedDt = value.RecordedDt
        vendorFeedback.ComplaintTypeCd = value.ComplaintTypeCd
        vendorFeedback.ComplaintSourceCd = value.ComplaintSourceCd
        vendorFeedback.Comment = value.Comment
        vendorFeedback.ClosedDt = value.ClosedDt
        vendorFeedback.TicklerIn = value.TicklerIn
        ' A new record gets a fresh insert stamp. Every other record keeps the InsertStfpID and
        ' InsertDt it was loaded with.
        If value.isNew Then
            vendorFeedback.InsertStfpID = GetStfpID()
        Else
            vendorFeedback.InsertStfpID = value.InsertStfpID
        End If
        If value.isNew Then
            vendorFeedback.InsertDt = DateTime.UtcNow()
        Else
            vendorFeedback.InsertDt = value.InsertDt
        End If
        ' Both new and edited records get a fresh modify stamp. A record with both flags False
        ' passes its stored ModifyStfpID and ModifyDt through.
        If value.isChanged Or value.isNew Then
            vendorFeedback.ModifyStfpID = GetStfpID()
        Else
            vendorFeedback.ModifyStfpID = value.ModifyStfpID
        End If
        If value.isChanged Or value.isNew Then
            vendorFeedback.ModifyDt = DateTime.UtcNow()
        Else
            vendorFeedback.ModifyDt = value.ModifyDt
        End If
        ' Each client list is copied to an array and handed to the service, so none of the four
        ' lists may be Nothing. Deleted children travel in their own arrays beside the current
        ' ones.
        vendorFeedback.VendorFeedbackActionList = service.Translate(Of VendorFeedbackAction())(value.cVendorFeedbackActionList.ToArray())
        vendorFeedback.VendorFeedbackActionDeletedList = service.Translate(Of VendorFeedbackAction())(value.cVendorFeedbackActionDeletedList.ToArray())
        vendorFeedback.VendorFeedbackViolationList = service.Translate(Of VendorFeedbackViolation())(value.cVendorFeedbackViolationList.ToArray())
        vendorFeedback.VendorFeedbackViolationDeletedList = service.Translate(Of VendorFeedbackViolation())(value.cVendorFeedbackViolationDeletedList.ToArray())
        Return vendorFeedback
    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VendorFeedback) As cVendorFeedback
        Dim vendorFeedback As New cVendorFeedback
        ' Clearing first makes the snapshot hold exactly the values read from this service object.
        vendorFeedback.OriginalValues.Clear()
        vendorFeedback.ID = value.ID
        vendorFeedback.OriginalValues.Add("ID", value.ID)
        vendorFeedback.Vend_ID = value.Vend_ID
        vendorFeedback.OriginalValues.Add("Vend_ID", value.Vend_ID)
        vendorFeedback.RecordedDt = value.RecordedDt
        vendorFeedback.OriginalValues.Add("RecordedDt", value.RecordedDt)
        vendorFeedback.ComplaintTypeCd = value.ComplaintTypeCd
        vendorFeedback.OriginalValues.Add("ComplaintTypeCd", value.ComplaintTypeCd)
        vendorFeedback.ComplaintSourceCd = value.ComplaintSourceCd
        vendorFeedback.OriginalValues.Add("ComplaintSourceCd", value.ComplaintSourceCd)
        vendorFeedback.Comment = value.Comment
        vendorFeedback.OriginalValues.Add("Comment", value.Comment)
        vendorFeedback.ClosedDt = value.ClosedDt
        vendorFeedback.OriginalValues.Add("ClosedDt", value.ClosedDt)
        vendorFeedback.TicklerIn = value.TicklerIn
        vendorFeedback.OriginalValues.Add("TicklerIn", value.TicklerIn)
        vendorFeedback.InsertStfpID = value.InsertStfpID
        vendorFeedback.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        vendorFeedback.InsertDt = value.InsertDt
        vendorFeedback.OriginalValues.Add("InsertDt", value.InsertDt)
        vendorFeedback.LocalInsertDt = value.InsertDt.ToLocalTime

        vendorFeedback.ModifyStfpID = value.ModifyStfpID
        vendorFeedback.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        ' The name is looked up from ModifyStfpID in the cached map. An unknown id leaves
        ' ModifiedUserName empty.
        vendorFeedback.ModifiedUserName = GetUserName(value.ModifyStfpID)
        vendorFeedback.ModifyDt = value.ModifyDt
        vendorFeedback.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' ModifiedDate formats the stored value, while LocalModifiedDate formats it after
        ' ToLocalTime. At UTC-5, a value of 01:00 UTC gives a LocalModifiedDate one day earlier
        ' than ModifiedDate.
        vendorFeedback.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        vendorFeedback.LocalModifiedDt = value.ModifyDt.ToLocalTime
        vendorFeedback.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

        ' Inbound children go through the same service in the reverse direction, and each
        ' resulting array seeds a new ClientList.
        vendorFeedback.cVendorFeedbackActionList = New ClientList(Of cVendorFeedbackAction)(service.Translate(Of cVendorFeedbackAction())(value.VendorFeedbackActionList))
        vendorFeedback.cVendorFeedbackActionDeletedList = New ClientList(Of cVendorFeedbackAction)(service.Translate(Of cVendorFeedbackAction())(value.VendorFeedbackActionDeletedList))
        vendorFeedback.cVendorFeedbackViolationList = New ClientList(Of cVendorFeedbackViolation)(service.Translate(Of cVendorFeedbackViolation())(value.VendorFeedbackViolationList))
        vendorFeedback.cVendorFeedbackViolationDeletedList = New ClientList(Of cVendorFeedbackViolation)(service.Translate(Of cVendorFeedbackViolation())(value.VendorFeedbackViolationDeletedList))
        Return vendorFeedback
    End Function
End Class
