' Converts one ARFD4 record between the client-side cARFD4 entity and the service ARFD4 object, in
' both directions. The ARFE2 child lists are passed to the supplied translator service. Going to
' the service, insert and modify audit fields are stamped with the current UTC time and a staff
' ID; that ID comes from the constructor or, when none was given, from a LoginService. Coming
' back, each persisted field is recorded in OriginalValues. Display-only local-time and user-name
' fields are added, and the raw saved timestamps are kept so unedited times can be sent back
' unchanged.
Imports TALMEBEX

Public Class ARFD4Translator
    Inherits TALMEBEX.Infrastructure.Library.EntityTranslators.EntityMapperTranslator(Of [Interface].BusinessEntities.cARFD4, TALMEBEX.Services.VendorManagement.BusinessObjects.ARFD4)

#Region " Vars "
    ''' <summary>
    ''' Staff ID used for audit stamps; Guid.Empty, which the parameterless constructor leaves,
    ''' makes GetStfpID ask the LoginService instead.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' User names keyed by staff ID; when Nothing, the first GetUserName call fills it from the
    ''' LoginService and later calls reuse it.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)
#End Region

#Region " Constructors "

    Public Sub New()
    End Sub

    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        Me._stfpId = stfpId
        Me._users = users
    End Sub

#End Region

#Region " Properties "

    Public Overridable Property StfpID() As Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal value As Guid)
            _stfpId = value
        End Set
    End Property

#End Region


#Region " Methods "
    ''' <summary>
    ''' Returns the set staff ID, or asks a newly created LoginService when the field is empty; that
    ''' lookup repeats on every call, so a new record triggers it for both the insert and the modify
    ''' stamp.
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim userStfpID As Guid = Guid.Empty
        If Me._stfpId.Equals(Nothing) OrElse _
            Me._stfpId.Equals(Guid.Empty) Then
            Dim loginService As LoginController.Interface.Services.ILoginService = New LoginController.Services.LoginService()
            userStfpID = loginService.GetStfpID()
        Else
            userStfpID = Me._stfpId
        End If
        Return userStfpID
    End Function

    ''' <summary>
    ''' Returns String.Empty when the ID is not in the map or the map could not be loaded; if the
    ''' LoginService returns Nothing, the load is retried on the next call.
    ''' </summary>
    Private Function GetUserName(ByVal id As Guid) As String
        Dim retName As String = String.Empty
        If Me._users Is Nothing Then
            Dim loginService As LoginController.Interface.Services.ILoginService = _
                    New LoginController.Services.LoginService
            Me._users = loginService.GetUserNames
        End If
        If Me._users IsNot Nothing AndAlso _
            Me._users.ContainsKey(id) Then
            retName = Me._users.Item(id)
        End If
        Return retName
    End Function

#End Region

    Protected Overrides Function BusinessToService(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As [Interface].BusinessEntities.cARFD4) As TALMEBEX.Services.VendorManagement.BusinessObjects.ARFD4
        Dim target As New TALMEBEX.Services.VendorManagement.BusinessObjects.ARFD4
        target.isNew = value.isNew
        target.isChanged = value.isChanged
        target.ID = value.ID
        target.ARF_ID = value.ARF_ID
        target.EBTC_ID = value.EBTC_ID
        target.EBTCI_ID = value.EBTCI_ID
        target.ClaimedAmt = value.ClaimedAmt
        target.DiscountAmt = value.DiscountAmt
        target.PaidAmt = value.PaidAmt
        target.MRCCd = Value.MRCCd
        target.RecSeqNr = value.RecSeqNr
        target.Terminal = value.Terminal
        target.IncludeVenAdjIn = value.IncludeVenAdjIn
        target.OutsideHoursCd = value.OutsideHoursCd

        ' A new record gets the current staff ID and UTC time as its insert stamp; an existing
        ' record keeps the stamp it was loaded with.
        If value.isNew Then
            target.InsertStfpID = GetStfpID()
        Else
            target.InsertStfpID = value.InsertStfpID
        End If
        If value.isNew Then
            ' Date.UtcNow is read again for ModifyDt, so on a new record the two times can differ
            ' by a few ticks.
            target.InsertDt = Date.UtcNow
        Else
            target.InsertDt = value.InsertDt
        End If
        ' The modify stamp is refreshed only for new or changed records; an unchanged record
        ' passes its loaded who-and-when through.
        If value.isChanged Or value.isNew Then
            target.ModifyStfpID = GetStfpID()
        Else
            target.ModifyStfpID = value.ModifyStfpID
        End If
        If value.isChanged Or value.isNew Then
            target.ModifyDt = Date.UtcNow
        Else
            target.ModifyDt = value.ModifyDt
        End If

        target.CardNr = value.CardNr
        target.MRCCodeDescription = value.MRCCodeDescription
        target.ARFFileName = value.ARFFileName
        target.X993VersionCd = value.X993VersionCd
        ' TransmissionDtTime holds the local value shown to the user, and AsSaved holds the raw
        ' service value. If the saved value converted to local time still equals the shown one,
        ' the user did not edit it, so the saved value goes back. Example: in a UTC-5 zone a saved
        ' 14:00 UTC shows as 09:00. If it is left at 09:00, 14:00 is sent. If it is edited to
        ' 10:00, the 10:00 is sent as it stands.
        If value.TransmissionDtTimeAsSaved.ToLocalTime.Equals(value.TransmissionDtTime) Then
            target.TransmissionDtTime = value.TransmissionDtTimeAsSaved
        Else
            target.TransmissionDtTime = value.TransmissionDtTime
        End If
        ' Same saved-versus-shown comparison as for the transmission time.
        If value.LocalTxnDtTimeAsSaved.ToLocalTime.Equals(value.LocalTxnDtTime) Then
            target.LocalTxnDtTime = value.LocalTxnDtTimeAsSaved
        Else
            target.LocalTxnDtTime = value.LocalTxnDtTime
        End If
        target.POSCC = value.POSCC
        target.TraceNr = value.TraceNr
        target.ARFName = value.ARFName

        ' ToArray is called on both the child list and the deleted list, so neither may be
        ' Nothing.
        target.ARFE2List = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.ARFE2())(value.cARFE2List.ToArray)
        target.ARFE2DeletedList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.ARFE2())(value.cARFE2DeletedList.ToArray)

        Return target
    End Function

    ''' <summary>
    ''' Snapshots each persisted field into OriginalValues under its property name, so later edits
    ''' can be compared against what was loaded.
    ''' </summary>
    Protected Overrides Function ServiceToBusiness(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.ARFD4) As [Interface].BusinessEntities.cARFD4
        Dim target As New [Interface].BusinessEntities.cARFD4

        target.OriginalValues.Clear()

        target.ID = value.ID
        target.OriginalValues.Add("ID", value.ID)
        target.ARF_ID = value.ARF_ID
        target.OriginalValues.Add("ARF_ID", value.ARF_ID)
        target.EBTC_ID = value.EBTC_ID
        target.OriginalValues.Add("EBTC_ID", value.EBTC_ID)
        target.EBTCI_ID = value.EBTCI_ID
        target.OriginalValues.Add("EBTCI_ID", value.EBTCI_ID)
        target.ClaimedAmt = value.ClaimedAmt
        target.OriginalValues.Add("ClaimedAmt", value.ClaimedAmt)
        target.DiscountAmt = value.DiscountAmt
        target.OriginalValues.Add("DiscountAmt", value.DiscountAmt)
        target.PaidAmt = value.PaidAmt
        target.OriginalValues.Add("PaidAmt", value.PaidAmt)
        target.MRCCd = Value.MRCCd
        target.OriginalValues.Add("MRCCd", value.MRCCd)
        target.RecSeqNr = value.RecSeqNr
        target.OriginalValues.Add("RecSeqNr", value.RecSeqNr)
        target.Terminal = value.Terminal
        target.OriginalValues.Add("Terminal", value.Terminal)
        target.IncludeVenAdjIn = value.IncludeVenAdjIn
        target.OriginalValues.Add("IncludeVenAdjIn", value.IncludeVenAdjIn)
        target.OutsideHoursCd = value.OutsideHoursCd
        target.OriginalValues.Add("OutsideHoursCd", value.OutsideHoursCd)

        target.InsertStfpID = value.InsertStfpID
        target.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        target.InsertDt = value.InsertDt
        target.OriginalValues.Add("InsertDt", value.InsertDt)
        ' Derived display fields such as this one, ModifiedUserName and the formatted dates are
        ' not added to OriginalValues.
        target.LocalInsertDt = value.InsertDt.ToLocalTime

        target.ModifyStfpID = value.ModifyStfpID
        target.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        target.ModifiedUserName = GetUserName(value.ModifyStfpID)
        target.ModifyDt = value.ModifyDt
        target.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' The "/" in the format becomes the current culture's date separator. ModifiedDate uses
        ' the UTC day and LocalModifiedDate the local day, so a ModifyDt of 02:00 UTC in a UTC-5
        ' zone gives the previous day locally.
        target.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        target.LocalModifiedDt = value.ModifyDt.ToLocalTime
        target.LocalModifiedDate = value.ModifyDt.ToLocalTime().ToString("MM/dd/yyyy")

        target.CardNr = value.CardNr
        target.OriginalValues.Add("CardNr", value.CardNr)
        target.MRCCodeDescription = value.MRCCodeDescription
        target.OriginalValues.Add("MRCCodeDescription", value.MRCCodeDescription)
        target.ARFFileName = value.ARFFileName
        target.OriginalValues.Add("ARFFileName", value.ARFFileName)
        target.X993VersionCd = value.X993VersionCd
        target.OriginalValues.Add("X993VersionCd", value.X993VersionCd)
        ' AsSaved keeps the raw value for the edit check in BusinessToService; the Date part comes
        ' from the raw value, so its day can differ from the local time shown.
        target.TransmissionDtTime = value.TransmissionDtTime.ToLocalTime
        target.TransmissionDtTimeAsSaved = value.TransmissionDtTime
        target.TransmissionDtTimeDate = value.TransmissionDtTime.Date
        ' The snapshot records the converted local value, matching what the user sees and edits.
        target.OriginalValues.Add("TransmissionDtTime", target.TransmissionDtTime)
        target.LocalTxnDtTime = value.LocalTxnDtTime.ToLocalTime
        target.LocalTxnDtTimeAsSaved = value.LocalTxnDtTime
        target.LocalTxnDtTimeDate = value.LocalTxnDtTime.Date
        target.OriginalValues.Add("LocalTxnDtTime", target.LocalTxnDtTime)
        target.POSCC = value.POSCC
        target.OriginalValues.Add("POSCC", value.POSCC)
        target.TraceNr = value.TraceNr
        target.OriginalValues.Add("TraceNr", value.TraceNr)
        target.ARFName = value.ARFName
        target.OriginalValues.Add("ARFName", value.ARFName)

        ' Translated child arrays are wrapped in ClientList collections for the client entity.
        Dim tl1 = service.Translate(Of [Interface].BusinessEntities.cARFE2())(value.ARFE2List)
        target.cARFE2List = New Infrastructure.Interface.BusinessEntities.ClientList(Of [Interface].BusinessEntities.cARFE2)(tl1)
        Dim tl2 = service.Translate(Of [Interface].BusinessEntities.cARFE2())(value.ARFE2DeletedList)
        target.cARFE2DeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of [Interface].BusinessEntities.cARFE2)(tl2)

        Return target
    End Function

End Class
