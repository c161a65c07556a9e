' Converts a cFI business entity to a ProxyServices.FI service object and back, through the two
' overrides that the EntityMapperTranslator base exposes. Going out, each nullable date is sent as
' its saved server value unless the user changed it. New records are stamped with the inserting
' staff id and the current UTC time, and the child vendor and participant lists are passed to the
' translator service. Coming in, dates are converted to local time for display, the raw value is
' kept in an AsSaved twin, and every copied property is recorded in OriginalValues. The staff id
' and user names come from the constructor or, when absent, from a new LoginService.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.Services
Imports ProxyServices = TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities


''' <summary>
''' Holds only the staff id and a user-name cache, so one instance can translate many entities; both
''' values are filled lazily when the constructor does not supply them.
''' </summary>
Public Class FITranslator
    Inherits EntityMapperTranslator(Of [Interface].BusinessEntities.cFI, ProxyServices.FI)


    ''' <summary>
    ''' Staff id stamped as InsertStfpID on new records; the parameterless constructor leaves it at
    ''' its default, which makes GetStfpID ask the login service instead.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' Map of user names keyed by user id; Nothing until the constructor supplies it or GetUserName
    ''' first loads it.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)


    Public Sub New()
    End Sub

    ''' <summary>
    ''' Lets a caller supply the staff id and the name map up front, so translation makes no
    ''' login-service calls for them.
    ''' </summary>
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        _stfpId = stfpId
        _users = users
    End Sub

    ''' <summary>
    ''' Overridable so a subclass can supply the staff id differently; setting it changes what later
    ''' new-record translations stamp.
    ''' </summary>
    Public Overridable Property StfpID() As Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal value As Guid)
            _stfpId = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the explicitly set staff id, or otherwise the logged-in user's id from a fresh
    ''' LoginService. The fetched id is not stored back into _stfpId, so each new record translated
    ''' without an explicit id queries the service again.
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim id As Guid = Guid.Empty
        If _stfpId.Equals(New Guid()) OrElse _stfpId.Equals(Guid.Empty) Then
            'We need to get the current logged in user's STFP_ID
            id = CType(New LoginController.Services.LoginService(), ILoginService).GetStfpID()
        Else
            id = _stfpId
        End If
        Return id
    End Function

    ''' <summary>
    ''' Looks up a display name for a user id and loads the whole name map from the login service
    ''' the first time it is needed, keeping it in _users for later calls. An unknown id yields an
    ''' empty string rather than an exception.
    ''' </summary>
    Private Function GetUserName(ByVal id As Guid) As String
        Dim result As String = String.Empty
        If _users Is Nothing Then
            Dim ser As ILoginService = New LoginController.Services.LoginService()
            _users = ser.GetUserNames()
        End If
        ' Guards against GetUserNames having returned Nothing; in that case _users stays Nothing
        ' and the next call tries the service again.
        If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
            result = _users(id)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Builds the outgoing service object from the client entity. Ids, amounts, codes and flags
    ''' copy straight across, dates and insert audit fields follow the rules below, and the
    ''' translator service converts the child lists.
    ''' </summary>
    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As [Interface].BusinessEntities.cFI) As ProxyServices.FI
        Dim ser As New ProxyServices.FI()

        ' The isNew flag also decides, further down, whether the insert audit fields are generated
        ' or carried over.
        ser.isNew = value.isNew
        ser.isChanged = value.isChanged

        'primitives
        ser.ID = value.ID
        ser.FI_Nr = value.FI_Nr
        ser.Cln_ID = value.Cln_ID
        ser.SFI_ID = value.SFI_ID
        ser.Vend_ID = value.Vend_ID
        ser.Part_ID = value.Part_ID
        ser.Stfp_ID = value.Stfp_ID
        ser.PRX_ID = value.PRX_ID

        ' AndAlso binds tighter than OrElse, so this reads as: both values set and the saved UTC
        ' value, shown in local time, still equals the edited value, or both values Nothing. In
        ' that case the saved server value goes back rather than its local-time form. For example,
        ' a value saved as 14:00 UTC shows as 09:00 at UTC-5, and if left at 09:00 it sends 14:00.
        ' Otherwise the edited value is sent, including Nothing when a saved date was cleared.
        If value.CreateDt IsNot Nothing _
            AndAlso value.CreateDtAsSaved IsNot Nothing _
            AndAlso (value.CreateDtAsSaved.Value.ToLocalTime().Equals(value.CreateDt.Value)) _
            OrElse (value.CreateDt Is Nothing AndAlso value.CreateDtAsSaved Is Nothing) Then

            ser.CreateDt = value.CreateDtAsSaved
        Else
            ser.CreateDt = value.CreateDt
        End If
        ' The same saved-versus-edited rule repeats for each nullable date below; a new date field
        ' needs an AsSaved twin on the entity and a matching block here.
        If value.ExpirationDt IsNot Nothing _
            AndAlso value.ExpirationDtAsSaved IsNot Nothing _
            AndAlso (value.ExpirationDtAsSaved.Value.ToLocalTime().Equals(value.ExpirationDt.Value)) _
            OrElse (value.ExpirationDt Is Nothing AndAlso value.ExpirationDtAsSaved Is Nothing) Then

            ser.ExpirationDt = value.ExpirationDtAsSaved
        Else
            ser.ExpirationDt = value.ExpirationDt
        End If
        If value.FirstUseDt IsNot Nothing _
            AndAlso value.FirstUseDtAsSaved IsNot Nothing _
            AndAlso (value.FirstUseDtAsSaved.Value.ToLocalTime().Equals(value.FirstUseDt.Value)) _
            OrElse (value.FirstUseDt Is Nothing AndAlso value.FirstUseDtAsSaved Is Nothing) Then

            ser.FirstUseDt = value.FirstUseDtAsSaved
        Else
            ser.FirstUseDt = value.FirstUseDt
        End If
        If value.LastUseDt IsNot Nothing _
            AndAlso value.LastUseDtAsSaved IsNot Nothing _
            AndAlso (value.LastUseDtAsSaved.Value.ToLocalTime().Equals(value.LastUseDt.Value)) _
            OrElse (value.LastUseDt Is Nothing AndAlso value.LastUseDtAsSaved Is Nothing) Then

            ser.LastUseDt = value.LastUseDtAsSaved
        Else
            ser.LastUseDt = value.LastUseDt
        End If
        If value.RedemptionDt IsNot Nothing _
            AndAlso value.RedemptionDtAsSaved IsNot Nothing _
            AndAlso (value.RedemptionDtAsSaved.Value.ToLocalTime().Equals(value.RedemptionDt.Value)) _
            OrElse (value.RedemptionDt Is Nothing AndAlso value.RedemptionDtAsSaved Is Nothing) Then

            ser.RedemptionDt = value.RedemptionDtAsSaved
        Else
            ser.RedemptionDt = value.RedemptionDt
        End If

        ' Amounts, codes and indicators have no local-time form, so they are copied without
        ' comparison.
        ser.RedemptionAmt = value.RedemptionAmt
        ser.NotToExceedAmt = value.NotToExceedAmt
        ser.AvgPriceAmt = value.AvgPriceAmt
        ser.VoidReasonCd = value.VoidReasonCd
        If value.VoidDt IsNot Nothing _
            AndAlso value.VoidDtAsSaved IsNot Nothing _
            AndAlso (value.VoidDtAsSaved.Value.ToLocalTime().Equals(value.VoidDt.Value)) _
            OrElse (value.VoidDt Is Nothing AndAlso value.VoidDtAsSaved Is Nothing) Then

            ser.VoidDt = value.VoidDtAsSaved
        Else
            ser.VoidDt = value.VoidDt
        End If
        ser.ReissuedFIIn = value.ReissuedFIIn
        ser.ComplianceBuyIn = value.ComplianceBuyIn
        ser.BankExtractIn = value.BankExtractIn
        ser.BankExtractCtr = value.BankExtractCtr
        If value.BankExtractDt IsNot Nothing _
            AndAlso value.BankExtractDtAsSaved IsNot Nothing _
            AndAlso (value.BankExtractDtAsSaved.Value.ToLocalTime().Equals(value.BankExtractDt.Value)) _
            OrElse (value.BankExtractDt Is Nothing AndAlso value.BankExtractDtAsSaved Is Nothing) Then

            ser.BankExtractDt = value.BankExtractDtAsSaved
        Else
            ser.BankExtractDt = value.BankExtractDt
        End If
        ser.OriginalFINr = value.OriginalFINr
        ser.MailedIn = value.MailedIn
        If value.BankRejectDt IsNot Nothing _
            AndAlso value.BankRejectDtAsSaved IsNot Nothing _
            AndAlso (value.BankRejectDtAsSaved.Value.ToLocalTime().Equals(value.BankRejectDt.Value)) _
            OrElse (value.BankRejectDt Is Nothing AndAlso value.BankRejectDtAsSaved Is Nothing) Then

            ser.BankRejectDt = value.BankRejectDtAsSaved
        Else
            ser.BankRejectDt = value.BankRejectDt
        End If
        ser.BankRejectCd = value.BankRejectCd
        ser.BankRejectAmt = value.BankRejectAmt
        If value.BankPayRequestDt IsNot Nothing _
            AndAlso value.BankPayRequestDtAsSaved IsNot Nothing _
            AndAlso (value.BankPayRequestDtAsSaved.Value.ToLocalTime().Equals(value.BankPayRequestDt.Value)) _
            OrElse (value.BankPayRequestDt Is Nothing AndAlso value.BankPayRequestDtAsSaved Is Nothing) Then

            ser.BankPayRequestDt = value.BankPayRequestDtAsSaved
        Else
            ser.BankPayRequestDt = value.BankPayRequestDt
        End If
        If value.RebateProcDt IsNot Nothing _
            AndAlso value.RebateProcDtAsSaved IsNot Nothing _
            AndAlso (value.RebateProcDtAsSaved.Value.ToLocalTime().Equals(value.RebateProcDt.Value)) _
            OrElse (value.RebateProcDt Is Nothing AndAlso value.RebateProcDtAsSaved Is Nothing) Then

            ser.RebateProcDt = value.RebateProcDtAsSaved
        Else
            ser.RebateProcDt = value.RebateProcDt
        End If
        ser.DBSource = value.DBSource
        ser.ReissuedToVendorIn = value.ReissuedToVendorIn
        ser.CheckMailedRsnCd = value.CheckMailedRsnCd
        ser.FISeqNr = value.FISeqNr
        ser.ProrationOverrideCd = value.ProrationOverrideCd
        ser.ProrationCd = value.ProrationCd
        ser.DirectShipIn = value.DirectShipIn
        ser.CashValueVoucherIn = value.CashValueVoucherIn

        'interface implementations
        If value.isNew Then
            ser.InsertStfpID = GetStfpID()
        Else
            ser.InsertStfpID = value.InsertStfpID
        End If
        If value.isNew Then
            ' UtcNow matches ServiceToBusiness, which treats InsertDt as UTC and derives
            ' LocalInsertDt from it with ToLocalTime.
            ser.InsertDt = DateTime.UtcNow
        Else
            ser.InsertDt = value.InsertDt
        End If

        'navigation properties
        ser.FIVendorInfoList = service.Translate(Of ProxyServices.FIVendorInfo())(value.cFIVendorInfoList.ToArray())
        ser.FIVendorInfoDeletedList = service.Translate(Of ProxyServices.FIVendorInfo())(value.cFIVendorInfoDeletedList.ToArray())
        ser.FIParticipantInfoList = service.Translate(Of ProxyServices.FIParticipantInfo())(value.cFIParticipantInfoList.ToArray())
        ser.FIParticipantInfoDeletedList = service.Translate(Of ProxyServices.FIParticipantInfo())(value.cFIParticipantInfoDeletedList.ToArray())

        Return ser
    End Function


    ''' <summary>
    ''' Builds a fresh client entity from a server object. isNew and isChanged are not assigned
    ''' here, so they keep whatever the cFI constructor gives them.
    ''' </summary>
    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As ProxyServices.FI) As [Interface].BusinessEntities.cFI
        Dim ent As New [Interface].BusinessEntities.cFI

        'Never copy original values from service object, they are only
        'used for communicating a change from the entity to the server.
        'When receiving entity instance data from the server always
        'synchronize the client's original values with the property
        'values from the server.  For example magic timestamp data
        'record modification flags from the server will change with
        'each server update and will need to be reflected in the
        'client's original values so that it will match the server's.
        ent.OriginalValues.Clear()

        'primitives
        ent.ID = value.ID
        ' Each entry is keyed by the property's name and holds the value just assigned, so the
        ' entity's current and original values agree when translation finishes.
        ent.OriginalValues.Add("ID", value.ID)
        ent.FI_Nr = value.FI_Nr
        ent.OriginalValues.Add("FI_Nr", value.FI_Nr)
        ent.Cln_ID = value.Cln_ID
        ent.OriginalValues.Add("Cln_ID", value.Cln_ID)
        ent.SFI_ID = value.SFI_ID
        ent.OriginalValues.Add("SFI_ID", value.SFI_ID)
        ent.Vend_ID = value.Vend_ID
        ent.OriginalValues.Add("Vend_ID", value.Vend_ID)
        ent.Part_ID = value.Part_ID
        ent.OriginalValues.Add("Part_ID", value.Part_ID)
        ent.Stfp_ID = value.Stfp_ID
        ent.OriginalValues.Add("Stfp_ID", value.Stfp_ID)
        ent.PRX_ID = value.PRX_ID
        ent.OriginalValues.Add("PRX_ID", value.PRX_ID)
        ' Incoming dates are treated as UTC. The property gets the local-time form for display,
        ' AsSaved keeps the server value for BusinessToService to compare and send back, and the
        ' Date twin takes the calendar day of the value as received, before conversion. For
        ' example, 03:00 UTC at UTC-5 shows as 22:00 on the previous local day, while the Date
        ' twin keeps the UTC day.
        If value.CreateDt IsNot Nothing Then
            ent.CreateDt = value.CreateDt.Value.ToLocalTime()
            ent.CreateDtAsSaved = value.CreateDt
            ent.CreateDtDate = value.CreateDt.Value.Date
        Else
            ' A missing date stays Nothing in all three forms, which is exactly the both-Nothing
            ' case that BusinessToService treats as unchanged.
            ent.CreateDt = value.CreateDt
            ent.CreateDtAsSaved = value.CreateDt
            ent.CreateDtDate = Nothing
        End If
        ' The local value, not the server value, is recorded as the original, so it compares like
        ' for like with the property the user edits.
        ent.OriginalValues.Add("CreateDt", ent.CreateDt)
        If value.ExpirationDt IsNot Nothing Then
            ent.ExpirationDt = value.ExpirationDt.Value.ToLocalTime()
            ent.ExpirationDtAsSaved = value.ExpirationDt
            ent.ExpirationDtDate = value.ExpirationDt.Value.Date
        Else
            ent.ExpirationDt = value.ExpirationDt
            ent.ExpirationDtAsSaved = value.ExpirationDt
            ent.ExpirationDtDate = Nothing
        End If
        ent.OriginalValues.Add("ExpirationDt", ent.ExpirationDt)
        If value.FirstUseDt IsNot Nothing Then
            ent.FirstUseDt = value.FirstUseDt.Value.ToLocalTime()
            ent.FirstUseDtAsSaved = value.FirstUseDt
            ent.FirstUseDtDate = value.FirstUseDt.Value.Date
        Else
            ent.FirstUseDt = value.FirstUseDt
            ent.FirstUseDtAsSaved = value.FirstUseDt
            ent.FirstUseDtDate = Nothing
        End If
        ent.OriginalValues.Add("FirstUseDt", ent.FirstUseDt)
        If value.LastUseDt IsNot Nothing Then
            ent.LastUseDt = value.LastUseDt.Value.ToLocalTime()
            ent.LastUseDtAsSaved = value.LastUseDt
            ent.LastUseDtDate = value.LastUseDt.Value.Date
        Else
            ent.LastUseDt = value.LastUseDt
            ent.LastUseDtAsSaved = value.LastUseDt
            ent.LastUseDtDate = Nothing
        End If
        ent.OriginalValues.Add("LastUseDt", ent.LastUseDt)
        If value.RedemptionDt IsNot Nothing Then
            ent.RedemptionDt = value.RedemptionDt.Value.ToLocalTime()
            ent.RedemptionDtAsSaved = value.RedemptionDt
            ent.RedemptionDtDate = value.RedemptionDt.Value.Date
        Else
            ent.RedemptionDt = value.RedemptionDt
            ent.RedemptionDtAsSaved = value.RedemptionDt
            ent.RedemptionDtDate = Nothing
        End If
        ent.OriginalValues.Add("RedemptionDt", ent.RedemptionDt)
        ' Non-date fields copy across unchanged and record that same value as their original.
        ent.RedemptionAmt = value.RedemptionAmt
        ent.OriginalValues.Add("RedemptionAmt", value.RedemptionAmt)
        ent.NotToExceedAmt = value.NotToExceedAmt
        ent.OriginalValues.Add("NotToExceedAmt", value.NotToExceedAmt)
        ent.AvgPriceAmt = value.AvgPriceAmt
        ent.OriginalValues.Add("AvgPriceAmt", value.AvgPriceAmt)
        ent.VoidReasonCd = value.VoidReasonCd
        ent.OriginalValues.Add("VoidReasonCd", value.VoidReasonCd)
        If value.VoidDt IsNot Nothing Then
            ent.VoidDt = value.VoidDt.Value.ToLocalTime()
            ent.VoidDtAsSaved = value.VoidDt
            ent.VoidDtDate = value.VoidDt.Value.Date
        Else
            ent.VoidDt = value.VoidDt
            ent.VoidDtAsSaved = value.VoidDt
            ent.VoidDtDate = Nothing
        End If
        ent.OriginalValues.Add("VoidDt", ent.VoidDt)
        ent.ReissuedFIIn = value.ReissuedFIIn
        ent.OriginalValues.Add("ReissuedFIIn", value.ReissuedFIIn)
        ent.ComplianceBuyIn = value.ComplianceBuyIn
        ent.OriginalValues.Add("ComplianceBuyIn", value.ComplianceBuyIn)
        ent.BankExtractIn = value.BankExtractIn
        ent.OriginalValues.Add("BankExtractIn", value.BankExtractIn)
        ent.BankExtractCtr = value.BankExtractCtr
        ent.OriginalValues.Add("BankExtractCtr", value.BankExtractCtr)
        If value.BankExtractDt IsNot Nothing Then
            ent.BankExtractDt = value.BankExtractDt.Value.ToLocalTime()
            ent.BankExtractDtAsSaved = value.BankExtractDt
            ent.BankExtractDtDate = value.BankExtractDt.Value.Date
        Else
            ent.BankExtractDt = value.BankExtractDt
            ent.BankExtractDtAsSaved = value.BankExtractDt
            ent.BankExtractDtDate = Nothing
        End If
        ent.OriginalValues.Add("BankExtractDt", ent.BankExtractDt)
        ent.OriginalFINr = value.OriginalFINr
        ent.OriginalValues.Add("OriginalFINr", value.OriginalFINr)
        ent.MailedIn = value.MailedIn
        ent.OriginalValues.Add("MailedIn", value.MailedIn)
        If value.BankRejectDt IsNot Nothing Then
            ent.BankRejectDt = value.BankRejectDt.Value.ToLocalTime()
            ent.BankRejectDtAsSaved = value.BankRejectDt
            ent.BankRejectDtDate = value.BankRejectDt.Value.Date
        Else
            ent.BankRejectDt = value.BankRejectDt
            ent.BankRejectDtAsSaved = value.BankRejectDt
            ent.BankRejectDtDate = Nothing
        End If
        ent.OriginalValues.Add("BankRejectDt", ent.BankRejectDt)
        ent.BankRejectCd = value.BankRejectCd
        ent.OriginalValues.Add("BankRejectCd", value.BankRejectCd)
        ent.BankRejectAmt = value.BankRejectAmt
        ent.OriginalValues.Add("BankRejectAmt", value.BankRejectAmt)
        If value.BankPayRequestDt IsNot Nothing Then
            ent.BankPayRequestDt = value.BankPayRequestDt.Value.ToLocalTime()
            ent.BankPayRequestDtAsSaved = value.BankPayRequestDt
            ent.BankPayRequestDtDate = value.BankPayRequestDt.Value.Date
        Else
            ent.BankPayRequestDt = value.BankPayRequestDt
            ent.BankPayRequestDtAsSaved = value.BankPayRequestDt
            ent.BankPayRequestDtDate = Nothing
        End If
        ent.OriginalValues.Add("BankPayRequestDt", ent.BankPayRequestDt)
        If value.RebateProcDt IsNot Nothing Then
            ent.RebateProcDt = value.RebateProcDt.Value.ToLocalTime()
            ent.RebateProcDtAsSaved = value.RebateProcDt
            ent.RebateProcDtDate = value.RebateProcDt.Value.Date
        Else
            ent.RebateProcDt = value.RebateProcDt
            ent.RebateProcDtAsSaved = value.RebateProcDt
            ent.RebateProcDtDate = Nothing
        End If
        ent.OriginalValues.Add("RebateProcDt", ent.RebateProcDt)
        ent.DBSource = value.DBSource
        ent.OriginalValues.Add("DBSource", value.DBSource)
        ent.ReissuedToVendorIn = value.ReissuedToVendorIn
        ent.OriginalValues.Add("ReissuedToVendorIn", value.ReissuedToVendorIn)
        ent.CheckMailedRsnCd = value.CheckMailedRsnCd
        ent.OriginalValues.Add("CheckMailedRsnCd", value.CheckMailedRsnCd)
        ent.FISeqNr = value.FISeqNr
        ent.OriginalValues.Add("FISeqNr", value.FISeqNr)
        ent.ProrationOverrideCd = value.ProrationOverrideCd
        ent.OriginalValues.Add("ProrationOverrideCd", value.ProrationOverrideCd)
        ent.ProrationCd = value.ProrationCd
        ent.OriginalValues.Add("ProrationCd", value.ProrationCd)
        ent.DirectShipIn = value.DirectShipIn
        ent.OriginalValues.Add("DirectShipIn", value.DirectShipIn)
        ent.CashValueVoucherIn = value.CashValueVoucherIn
        ent.OriginalValues.Add("CashValueVoucherIn", value.CashValueVoucherIn)
        'interface implementations
        ent.InsertStfpID = value.InsertStfpID
        ent.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        ent.InsertDt = value.InsertDt
        ent.OriginalValues.Add("InsertDt", value.InsertDt)
        ' InsertDt is used without .Value, so unlike the other dates it is not nullable.
        ' LocalInsertDt is its display form and is not tracked in OriginalValues.
        ent.LocalInsertDt = value.InsertDt.ToLocalTime()

        'navigation properties
        Dim ar1() As [Interface].BusinessEntities.cFIVendorInfo = service.Translate(Of [Interface].BusinessEntities.cFIVendorInfo())(value.FIVendorInfoList)
        ' Each translated array, live or deleted, is wrapped in a new ClientList of the matching
        ' child type, which is the list type the cFI properties hold.
        ent.cFIVendorInfoList = New Infrastructure.Interface.BusinessEntities.ClientList(Of [Interface].BusinessEntities.cFIVendorInfo)(ar1)
        Dim ar2() As [Interface].BusinessEntities.cFIVendorInfo = service.Translate(Of [Interface].BusinessEntities.cFIVendorInfo())(value.FIVendorInfoDeletedList)
        ent.cFIVendorInfoDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of [Interface].BusinessEntities.cFIVendorInfo)(ar2)
        Dim ar3() As [Interface].BusinessEntities.cFIParticipantInfo = service.Translate(Of [Interface].BusinessEntities.cFIParticipantInfo())(value.FIParticipantInfoList)
        ent.cFIParticipantInfoList = New Infrastructure.Interface.BusinessEntities.ClientList(Of [Interface].BusinessEntities.cFIParticipantInfo)(ar3)
        Dim ar4() As [Interface].BusinessEntities.cFIParticipantInfo = service.Translate(Of [Interface].BusinessEntities.cFIParticipantInfo())(value.FIParticipantInfoDeletedList)
        ent.cFIParticipantInfoDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of [Interface].BusinessEntities.cFIParticipantInfo)(ar4)

        Return ent
    End Function


End Class
