' Converts a vendor record in both directions between the mid-tier business entity cRSRVendor and
' the service payload RSRVendor by overriding the two EntityMapperTranslator hooks.
' BusinessToService copies the fields, then fills the insert and modify audit stamps from the
' isNew and isChanged flags and the current staff id. ServiceToBusiness copies the fields back,
' saves each scalar in OriginalValues, derives local-time and formatted date fields, and looks up
' the modifier's name. Child collections in both directions are handed to the
' IEntityTranslatorService passed in. The staff id and user-name dictionary can be injected;
' otherwise they are fetched from a LoginService when needed.
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

'This describes how the rsrvendor service entity translates between the service payload
'and the bussines module entities.

Public Class RSRVendorTranslator
    Inherits EntityMapperTranslator(Of cRSRVendor, RSRVendor)

#Region "Constructors"

    ''' <summary>
    ''' With this constructor _stfpId stays Guid.Empty and _users stays Nothing, so GetStfpID asks
    ''' the login service on every call and GetUserName loads the names on first use.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' A non-empty stfpId makes every audit stamp use that id instead of the logged-in user; a
    ''' supplied dictionary means names are never loaded from the login service.
    ''' </summary>
    Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))

        _stfpId = stfpId
        _users = users

    End Sub

#End Region

#Region "Private Storage"
    ' The stfpID (staff person ID) so we can track who made this entity last
    Dim _stfpId As Guid
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Changing this affects later BusinessToService calls only; setting it back to Guid.Empty
    ''' returns to the login-service lookup.
    ''' </summary>
    Overridable Property StfpID() As Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal Value As Guid)
            _stfpId = Value
        End Set
    End Property

    ''' <summary>
    ''' Maps staff ids to display names for ModifiedUserName; once filled it is reused for the life
    ''' of the translator.
    ''' </summary>
    Dim _users As Dictionary(Of Guid, String)

#End Region
#Region "Methods for this class"

    ' This tries to get the current users GUID
    Private Function GetStfpID() As Guid

        Dim uid As Guid = Guid.Empty

        ' For a Guid, Nothing is the default value Guid.Empty, so both tests catch the same unset
        ' id.
        If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then ' if this value is NULL or Empty,
            ' A new LoginService is built per call, and for a new record BusinessToService calls
            ' this twice, once for the insert stamp and once for the modify stamp.
            uid = CType(New LoginService(), ILoginService).GetStfpID ' then use the logged in user"s id number from the session.
        Else ' Otherwise, 
            uid = _stfpId ' we trust that this value represents the current users id.
        End If

        Return uid

    End Function

    Private Function GetUserName(ByVal id As Guid) As String

        Dim UserName As String = String.Empty

        ' If the service returns Nothing, the dictionary stays Nothing, the next call tries again,
        ' and this call returns an empty name.
        If _users Is Nothing Then
            Dim svc As ILoginService = New LoginService
            _users = svc.GetUserNames
        End If

        If Not _users Is Nothing Then
            ' Checking the key first means an unknown id yields String.Empty instead of the
            ' exception the Item indexer would throw.
            If _users.ContainsKey(id) Then
                UserName = _users.Item(id)
            End If
        End If

        Return UserName

    End Function

#End Region

    ' This defines how to take a RSR business entity in midtier and turn it into a
    ' service Payload for all to use.
    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cRSRVendor) As RSRVendor

        Dim dto As New RSRVendor

        dto.isNew = value.isNew
        dto.isChanged = value.isChanged
        dto.ID = value.ID
        dto.LA_ID = value.LA_ID
        dto.VOwn_ID = value.VOwn_ID
        dto.Chain_ID = value.Chain_ID
        dto.FFVendorID = value.FFVendorID
        dto.StoreName = value.StoreName
        dto.AliasName = value.AliasName
        dto.RetailCoordinator = value.RetailCoordinator
        dto.RCPhoneAreaCd = value.RCPhoneAreaCd
        dto.RCPhoneNr = value.RCPhoneNr
        dto.FarmerIn = value.FarmerIn
        dto.FMNPIn = value.FMNPIn

        ' Only new records take the current staff id as inserter; existing records keep their
        ' stored insert stamp so it is never overwritten by later saves.
        If value.isNew Then
            dto.InsertStfpID = Me.GetStfpID
        Else
            dto.InsertStfpID = value.InsertStfpID
        End If

        If value.isNew Then
            ' Stored in UTC; ServiceToBusiness converts it to local time for display. InsertDt and
            ' ModifyDt each read the clock separately, so on a new record they can differ
            ' slightly.
            dto.InsertDt = Date.UtcNow
        Else
            dto.InsertDt = value.InsertDt
        End If

        ' Example: an existing record with isChanged True keeps its InsertStfpID and InsertDt but
        ' gets the current staff id and UtcNow as modify stamp; with both flags False all four
        ' audit values pass through unchanged.
        If value.isChanged Or value.isNew Then
            dto.ModifyStfpID = Me.GetStfpID
        Else
            dto.ModifyStfpID = value.ModifyStfpID
        End If

        If value.isChanged Or value.isNew Then
            dto.ModifyDt = Date.UtcNow
        Else
            dto.ModifyDt = value.ModifyDt
        End If
        dto.StatusCodeDc = value.StatusCodeDc
        dto.RecordedDt = value.RecordedDt
        dto.PeergroupNumber = value.PeergroupNumber

        dto.HR = value.HR

        ' Each child list and its deleted list are converted by the translator service rather than
        ' here, and the payload carries the deleted items separately from the live ones.
        dto.VendorAdjustmentList = service.Translate(Of VendorAdjustment())(value.cVendorAdjustmentList.ToArray())
        dto.VendorAdjustmentDeletedList = service.Translate(Of VendorAdjustment())(value.cVendorAdjustmentDeletedList.ToArray())

        dto.ARFList = service.Translate(Of ARF())(value.cARFList.ToArray())
        dto.ARFDeletedList = service.Translate(Of ARF())(value.cARFDeletedList.ToArray())

        dto.ClaimErrorFileList = service.Translate(Of ClaimErrorFile())(value.cClaimErrorFileList.ToArray())
        dto.ClaimErrorFileDeletedList = service.Translate(Of ClaimErrorFile())(value.cClaimErrorFileDeletedList.ToArray())

        dto.VendorNoticeofChangeList = service.Translate(Of VendorNoticeofChange())(value.cVendorNoticeofChangeList.ToArray())
        dto.VendorNoticeofChangeDeletedList = service.Translate(Of VendorNoticeofChange())(value.cVendorNoticeofChangeDeletedList.ToArray())

        dto.ScannedDocumentList = service.Translate(Of ScannedDocument())(value.cScannedDocumentList.ToArray())
        dto.ScannedDocumentDeletedList = service.Translate(Of ScannedDocument())(value.cScannedDocumentDeletedList.ToArray())

        Return dto

    End Function
    ' This defines how to take in a service Payload and then give the corresponding midtier
    ' business entity representation so everyone can use it.
    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As RSRVendor) As cRSRVendor

        Dim entity As New cRSRVendor

        ' Cleared first so the snapshot holds exactly the values received in this payload and
        ' nothing left from construction.
        entity.OriginalValues.Clear()

        ' Every scalar is set on the entity and also recorded under its property name, giving a
        ' baseline to compare later edits against.
        entity.ID = value.ID
        entity.OriginalValues.Add("ID", value.ID)
        entity.LA_ID = value.LA_ID
        entity.OriginalValues.Add("LA_ID", value.LA_ID)
        entity.VOwn_ID = value.VOwn_ID
        entity.OriginalValues.Add("VOwn_ID", value.VOwn_ID)
        entity.Chain_ID = value.Chain_ID
        entity.OriginalValues.Add("Chain_ID", value.Chain_ID)
        entity.FFVendorID = value.FFVendorID
        entity.OriginalValues.Add("FFVendorID", value.FFVendorID)
        entity.StoreName = value.StoreName
        entity.OriginalValues.Add("StoreName", value.StoreName)
        entity.AliasName = value.AliasName
        entity.OriginalValues.Add("AliasName", value.AliasName)
        entity.RetailCoordinator = value.RetailCoordinator
        entity.OriginalValues.Add("RetailCoordinator", value.RetailCoordinator)
        entity.RCPhoneAreaCd = value.RCPhoneAreaCd
        entity.OriginalValues.Add("RCPhoneAreaCd", value.RCPhoneAreaCd)
        entity.RCPhoneNr = value.RCPhoneNr
        entity.OriginalValues.Add("RCPhoneNr", value.RCPhoneNr)
        entity.FarmerIn = value.FarmerIn
        entity.OriginalValues.Add("FarmerIn", value.FarmerIn)
        entity.FMNPIn = value.FMNPIn
        entity.OriginalValues.Add("FMNPIn", value.FMNPIn)

        entity.InsertStfpID = value.InsertStfpID
        entity.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        entity.InsertDt = value.InsertDt
        entity.OriginalValues.Add("InsertDt", value.InsertDt)
        ' Only the display copy is converted to the machine's local time; InsertDt itself stays as
        ' received.
        entity.LocalInsertDt = value.InsertDt.ToLocalTime

        entity.ModifyStfpID = value.ModifyStfpID
        entity.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        ' The modifier's id is resolved through the cached dictionary; an id with no entry gives
        ' an empty name.
        entity.ModifiedUserName = Me.GetUserName(value.ModifyStfpID)
        entity.ModifyDt = value.ModifyDt
        entity.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' ModifiedDate formats the raw value while LocalModifiedDate formats local time, so near
        ' midnight they differ: 02:00 UTC on 03/02 shows 03/02 here but 03/01 in a zone five hours
        ' behind UTC.
        entity.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        entity.LocalModifiedDt = value.ModifyDt.ToLocalTime
        entity.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")
        entity.StatusCodeDc = value.StatusCodeDc
        entity.OriginalValues.Add("StatusCodeDc", value.StatusCodeDc)
        entity.RecordedDt = value.RecordedDt
        entity.OriginalValues.Add("RecordedDt", value.RecordedDt)
        entity.PeergroupNumber = value.PeergroupNumber
        entity.OriginalValues.Add("PeergroupNumber", value.PeergroupNumber)

        entity.HR = value.HR
        entity.OriginalValues.Add("HR", value.HR)

        Dim vendorAdjustments() As cVendorAdjustment
        ' Each payload array is translated back through the service and wrapped in a ClientList,
        ' done the same way for the live and deleted lists of each of the five child kinds.
        vendorAdjustments = service.Translate(Of cVendorAdjustment())(value.VendorAdjustmentList)
        entity.cVendorAdjustmentList = New ClientList(Of cVendorAdjustment)(vendorAdjustments)

        Dim vendorAdjustmentsDeleted() As cVendorAdjustment
        vendorAdjustmentsDeleted = service.Translate(Of cVendorAdjustment())(value.VendorAdjustmentDeletedList)
        entity.cVendorAdjustmentDeletedList = New ClientList(Of cVendorAdjustment)(vendorAdjustmentsDeleted)

        Dim ARF() As cARF
        ARF = service.Translate(Of cARF())(value.ARFList)
        entity.cARFList = New ClientList(Of cARF)(ARF)

        Dim ARFDeleted() As cARF
        ARFDeleted = service.Translate(Of cARF())(value.ARFDeletedList)
        entity.cARFDeletedList = New ClientList(Of cARF)(ARFDeleted)

        Dim ClaimErrorFile() As cClaimErrorFile
        ClaimErrorFile = service.Translate(Of cClaimErrorFile())(value.ClaimErrorFileList)
        entity.cClaimErrorFileList = New ClientList(Of cClaimErrorFile)(ClaimErrorFile)

        Dim ClaimErrorFileDeleted() As cClaimErrorFile
        ClaimErrorFileDeleted = service.Translate(Of cClaimErrorFile())(value.ClaimErrorFileDeletedList)
        entity.cClaimErrorFileDeletedList = New ClientList(Of cClaimErrorFile)(ClaimErrorFileDeleted)

        Dim VendorNoticeofChange() As cVendorNoticeofChange
        VendorNoticeofChange = service.Translate(Of cVendorNoticeofChange())(value.VendorNoticeofChangeList)
        entity.cVendorNoticeofChangeList = New ClientList(Of cVendorNoticeofChange)(VendorNoticeofChange)

        Dim VendorNoticeofChangeDeleted() As cVendorNoticeofChange
        VendorNoticeofChangeDeleted = service.Translate(Of cVendorNoticeofChange())(value.VendorNoticeofChangeDeletedList)
        entity.cVendorNoticeofChangeDeletedList = New ClientList(Of cVendorNoticeofChange)(VendorNoticeofChangeDeleted)

        ' Scanned Document Stuff
        Dim ScannedDocument() As cScannedDocument
        ' Scanned documents follow the same pattern, with their deleted list handled right after.
        ScannedDocument = service.Translate(Of cScannedDocument())(value.ScannedDocumentList)
        entity.cScannedDocumentList = New ClientList(Of cScannedDocument)(ScannedDocument)

        Dim ScannedDocumentDeleted() As cScannedDocument
        ScannedDocumentDeleted = service.Translate(Of cScannedDocument())(value.ScannedDocumentDeletedList)
        entity.cScannedDocumentDeletedList = New ClientList(Of cScannedDocument)(ScannedDocumentDeleted)

        Return entity

    End Function

End Class
