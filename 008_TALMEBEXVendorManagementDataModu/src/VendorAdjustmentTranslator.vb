' Converts vendor adjustment records both ways between the client cVendorAdjustment entity and the
' service VendorAdjustment object, through the two protected overrides of EntityMapperTranslator.
' BusinessToService copies each field outbound and stamps the insert and modify audit columns with
' the current staff id. That id comes from GetStfpID, which uses the constructor value or asks a
' LoginService. ServiceToBusiness copies fields inbound, records each loaded value in
' OriginalValues, and adds local-time and display fields, naming the modifier through GetUserName.
' Nested ARFD5 adjustment lists, current and deleted, go through the same translator service in
' both directions.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LoginController.Interface
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Infrastructure.Logging
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.VendorManagement.DataModule.EntityTranslator

Public Class VendorAdjustmentTranslator
    Inherits EntityMapperTranslator(Of cVendorAdjustment, VendorAdjustment)

#Region "class variables"
    ''' <summary>
    ''' Staff id used for audit stamping; while it holds Guid.Empty, each stamp asks LoginService
    ''' instead.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' Setting this changes the id stamped by later BusinessToService calls, but GetStfpID reads
    ''' the field directly, so an override of this property does not reach the stamping.
    ''' </summary>
    Public Overridable Property StfpID() As System.Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal value As System.Guid)
            _stfpId = value
        End Set
    End Property

    ''' <summary>
    ''' Staff id to user name map. It stays Nothing until the constructor supplies it or the first
    ''' GetUserName call loads it, and is then reused for every lookup on this instance.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)


#End Region


    ''' <summary>
    ''' Leaves the staff id empty and the user map unset, so both come from LoginService when first
    ''' needed.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Supplying the id and names up front avoids the LoginService lookups; a Guid.Empty id or a
    ''' Nothing map still falls back to them.
    ''' </summary>
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        _stfpId = stfpId
        _users = users
    End Sub

#Region "private support methods"

    ''' <summary>
    ''' The service result is not stored, so translating a new record without a configured id calls
    ''' LoginService twice: once for the insert stamp and once for the modify stamp.
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim stfpid As Guid = Guid.Empty
        If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
            Dim svc As ILoginService = New LoginService
            stfpid = svc.GetStfpID
        Else
            stfpid = _stfpId
        End If
        Return stfpid
    End Function

    ''' <summary>
    ''' Gives an empty string for an id missing from the map. If the LoginService load returns
    ''' Nothing, the next call tries the load again.
    ''' </summary>
    Private Function GetUserName(id As Guid) As String
        Dim userName As String = String.Empty
        If _users Is Nothing Then
            Dim svc As ILoginService = New LoginService
            _users = svc.GetUserNames
        End If
        If Not _users Is Nothing AndAlso _users.ContainsKey(id) Then userName = _users(id)
        Return userName
    End Function
#End Region

#Region "protected methods"
    ''' <summary>
    ''' Copies isNew and isChanged unchanged and decides the four audit columns from those two
    ''' flags.
    ''' </summary>
    Protected Overrides Function BusinessToService(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorAdjustment) As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorAdjustment
        Dim param As New TALMEBEX.Services.VendorManagement.BusinessObjects.VendorAdjustment

        param.isNew = value.isNew
        param.isChanged = value.isChanged

        param.ID = value.ID
        param.Vend_ID = value.Vend_ID
        param.RecordedDt = value.RecordedDt
        param.Description = value.Description
        param.ApprovedIn = value.ApprovedIn
        param.ApprovedStfpID = value.ApprovedStfpID
        param.SentFileNm = value.SentFileNm
        param.SentDt = value.SentDt
        param.MessageTypeCd = value.MessageTypeCd
        param.AdjustCd = value.AdjustCd
        param.AdjustAmt = value.AdjustAmt
        param.MRCCd = value.MRCCd
        param.CardNr = value.CardNr
        param.Memo = value.Memo
        param.OrigMRCCd = value.OrigMRCCd
        param.OrigSysTraceAuditNr = value.OrigSysTraceAuditNr
        param.OrigDtTime = value.OrigDtTime
        param.OrigAcqInstId = value.OrigAcqInstId
        param.TraceNr = value.TraceNr
        param.Comment = value.Comment
        param.ManualCloseDt = value.ManualCloseDt
        ' A new record gets the current staff id and UTC now for both insert and modify. An
        ' existing record with isNew False and isChanged True keeps its InsertStfpID and InsertDt
        ' but gets a fresh ModifyStfpID and ModifyDt. An unchanged existing record keeps all four
        ' values as loaded.
        If value.isNew Then param.InsertStfpID = GetStfpID() Else param.InsertStfpID = value.InsertStfpID
        If value.isNew Then param.InsertDt = Date.UtcNow Else param.InsertDt = value.InsertDt
        If value.isChanged Or value.isNew Then param.ModifyStfpID = GetStfpID() Else param.ModifyStfpID = value.ModifyStfpID
        If value.isChanged Or value.isNew Then param.ModifyDt = Date.UtcNow Else param.ModifyDt = value.ModifyDt
        param.PaymentEffectiveDt = value.PaymentEffectiveDt
        ' Both client lists must be non-null, because ToArray is called on them directly.
        param.ARFD5AdjustmentList = CType(service.Translate(Of ARFD5Adjustment())(value.cARFD5AdjustmentList.ToArray), ARFD5Adjustment())
        param.ARFD5AdjustmentDeletedList = CType(service.Translate(Of ARFD5Adjustment())(value.cARFD5AdjustmentDeletedList.ToArray), ARFD5Adjustment())
        Return param
    End Function

    ''' <summary>
    ''' isNew and isChanged are not copied, so the result carries whatever the cVendorAdjustment
    ''' constructor sets.
    ''' </summary>
    Protected Overrides Function ServiceToBusiness( _
                ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, _
                ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorAdjustment) _
                As cVendorAdjustment
        Dim cVendorAdjustment As New cVendorAdjustment

        ' Starts the snapshot empty so that it holds only the persisted values added below.
        cVendorAdjustment.OriginalValues.Clear()

        cVendorAdjustment.ID = value.ID
        cVendorAdjustment.OriginalValues.Add("ID", value.ID)
        cVendorAdjustment.Vend_ID = value.Vend_ID
        cVendorAdjustment.OriginalValues.Add("Vend_ID", value.Vend_ID)
        cVendorAdjustment.RecordedDt = value.RecordedDt
        cVendorAdjustment.OriginalValues.Add("RecordedDt", value.RecordedDt)
        cVendorAdjustment.Description = value.Description
        cVendorAdjustment.OriginalValues.Add("Description", value.Description)
        cVendorAdjustment.ApprovedIn = value.ApprovedIn
        cVendorAdjustment.OriginalValues.Add("ApprovedIn", value.ApprovedIn)
        cVendorAdjustment.ApprovedStfpID = value.ApprovedStfpID
        cVendorAdjustment.OriginalValues.Add("ApprovedStfpID", value.ApprovedStfpID)
        cVendorAdjustment.SentFileNm = value.SentFileNm
        cVendorAdjustment.OriginalValues.Add("SentFileNm", value.SentFileNm)
        cVendorAdjustment.SentDt = value.SentDt
        cVendorAdjustment.OriginalValues.Add("SentDt", value.SentDt)
        cVendorAdjustment.MessageTypeCd = value.MessageTypeCd
        cVendorAdjustment.OriginalValues.Add("MessageTypeCd", value.MessageTypeCd)
        cVendorAdjustment.AdjustCd = value.AdjustCd
        cVendorAdjustment.OriginalValues.Add("AdjustCd", value.AdjustCd)
        cVendorAdjustment.AdjustAmt = value.AdjustAmt
        cVendorAdjustment.OriginalValues.Add("AdjustAmt", value.AdjustAmt)
        cVendorAdjustment.MRCCd = value.MRCCd
        cVendorAdjustment.OriginalValues.Add("MRCCd", value.MRCCd)
        cVendorAdjustment.CardNr = value.CardNr
        cVendorAdjustment.OriginalValues.Add("CardNr", value.CardNr)
        cVendorAdjustment.Memo = value.Memo
        cVendorAdjustment.OriginalValues.Add("Memo", value.Memo)
        cVendorAdjustment.OrigMRCCd = value.OrigMRCCd
        cVendorAdjustment.OriginalValues.Add("OrigMRCCd", value.OrigMRCCd)
        cVendorAdjustment.OrigSysTraceAuditNr = value.OrigSysTraceAuditNr
        cVendorAdjustment.OriginalValues.Add("OrigSysTraceAuditNr", value.OrigSysTraceAuditNr)
        cVendorAdjustment.OrigDtTime = value.OrigDtTime
        cVendorAdjustment.OriginalValues.Add("OrigDtTime", value.OrigDtTime)
        cVendorAdjustment.OrigAcqInstId = value.OrigAcqInstId
        cVendorAdjustment.OriginalValues.Add("OrigAcqInstId", value.OrigAcqInstId)
        cVendorAdjustment.TraceNr = value.TraceNr
        cVendorAdjustment.OriginalValues.Add("TraceNr", value.TraceNr)
        cVendorAdjustment.Comment = value.Comment
        cVendorAdjustment.OriginalValues.Add("Comment", value.Comment)
        cVendorAdjustment.ManualCloseDt = value.ManualCloseDt
        cVendorAdjustment.OriginalValues.Add("ManualCloseDt", value.ManualCloseDt)
        cVendorAdjustment.InsertStfpID = value.InsertStfpID
        cVendorAdjustment.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        cVendorAdjustment.InsertDt = value.InsertDt
        cVendorAdjustment.OriginalValues.Add("InsertDt", value.InsertDt)
        ' ToLocalTime treats an InsertDt whose Kind is Unspecified as UTC, which matches the
        ' UtcNow value BusinessToService writes; derived display fields like this one are not
        ' snapshotted.
        cVendorAdjustment.LocalInsertDt = value.InsertDt.ToLocalTime
        cVendorAdjustment.ModifyStfpID = value.ModifyStfpID
        cVendorAdjustment.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        cVendorAdjustment.ModifiedUserName = GetUserName(value.ModifyStfpID)
        cVendorAdjustment.ModifyDt = value.ModifyDt
        cVendorAdjustment.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' ModifiedDate formats the stored UTC value while LocalModifiedDate formats the local one,
        ' so the two can show different days. For example, a ModifyDt of 02:00 UTC in a zone five
        ' hours behind UTC gives a LocalModifiedDate one day earlier.
        cVendorAdjustment.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        cVendorAdjustment.LocalModifiedDt = value.ModifyDt.ToLocalTime
        cVendorAdjustment.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")
        cVendorAdjustment.PaymentEffectiveDt = value.PaymentEffectiveDt
        cVendorAdjustment.OriginalValues.Add("PaymentEffectiveDt", value.PaymentEffectiveDt)
        ' The translated arrays are wrapped in ClientList, the list type that BusinessToService
        ' later calls ToArray on.
        Dim cARFD5Adjustment = service.Translate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cARFD5Adjustment())(value.ARFD5AdjustmentList)
        cVendorAdjustment.cARFD5AdjustmentList = New ClientList(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cARFD5Adjustment)(cARFD5Adjustment)
        Dim DeletedcARFD5Adjustment = service.Translate(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cARFD5Adjustment())(value.ARFD5AdjustmentDeletedList)
        cVendorAdjustment.cARFD5AdjustmentDeletedList = New ClientList(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cARFD5Adjustment)(DeletedcARFD5Adjustment)
        Return cVendorAdjustment
    End Function

#End Region

End Class
