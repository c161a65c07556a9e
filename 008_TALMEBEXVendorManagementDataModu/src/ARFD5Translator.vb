' Converts ARFD5 adjustment detail records between the client cARFD5 entity and the service ARFD5
' object. Going to the service, new records get an insert stamp from the current UTC time and a
' staff ID, taken from the constructor or from a LoginService. The two optional timestamps are
' sent back as saved unless the user changed them. Coming back, every persisted field is
' snapshotted into OriginalValues. Each optional timestamp is split into a local-time value for
' display, the raw saved value and its date part.
Imports TALMEBEX

Public Class ARFD5Translator
    Inherits TALMEBEX.Infrastructure.Library.EntityTranslators.EntityMapperTranslator(Of [Interface].BusinessEntities.cARFD5, TALMEBEX.Services.VendorManagement.BusinessObjects.ARFD5)

#Region " Vars "
    ''' <summary>
    ''' Staff ID for insert stamps; when left empty, GetStfpID falls back to a new LoginService.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' Name map by staff ID, loaded from the LoginService on the first GetUserName call when not
    ''' supplied.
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
    ''' Returns the set staff ID, or asks a newly created LoginService each time the field holds
    ''' Guid.Empty.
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
    ''' Returns String.Empty for an ID not in the map or when the map cannot be loaded; a Nothing
    ''' result from the service leaves the field Nothing, so the load is tried again next time.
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

    ''' <summary>
    ''' Copies data fields unchanged; only insert fields are stamped, as this record type carries no
    ''' modify stamp.
    ''' </summary>
    Protected Overrides Function BusinessToService(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As [Interface].BusinessEntities.cARFD5) As TALMEBEX.Services.VendorManagement.BusinessObjects.ARFD5
        Dim target As New TALMEBEX.Services.VendorManagement.BusinessObjects.ARFD5
        target.isNew = value.isNew
        target.isChanged = value.isChanged
        target.ID = value.ID
        target.ARF_ID = value.ARF_ID
        target.VendorAdj_ID = value.VendorAdj_ID
        target.AdjustCd = value.AdjustCd
        target.AdjustAmt = value.AdjustAmt
        target.CardNr = value.CardNr
        target.OrigMessageTypeCd = value.OrigMessageTypeCd
        target.OrigSysTraceAuditNr = value.OrigSysTraceAuditNr
        target.OrigAcqInstID = value.OrigAcqInstID
        target.AdjustMemo = value.AdjustMemo

        ' New records take the current staff ID and UTC time; existing ones keep the loaded insert
        ' stamp.
        If value.isNew Then
            target.InsertStfpID = GetStfpID()
        Else
            target.InsertStfpID = value.InsertStfpID
        End If
        If value.isNew Then
            target.InsertDt = Date.UtcNow
        Else
            target.InsertDt = value.InsertDt
        End If
        target.OrigDtTime = value.OrigDtTime
        target.MessageTypeCd = value.MessageTypeCd
        target.MRCCd = value.MRCCd
        ' There are three cases for the nullable transmission time. If both values are present and
        ' the saved one, converted to local time, equals the shown one, there was no edit, so the
        ' raw saved value goes back. If only one is present or they differ, the shown value is
        ' sent, which is Nothing when the user cleared it. If both are Nothing, Nothing is sent.
        ' Example: a saved 14:00 UTC shows as 09:00 in a UTC-5 zone, so an untouched 09:00 returns
        ' 14:00.
        If (value.TransmissionDtTime IsNot Nothing AndAlso _
            value.TransmissionDtTimeAsSaved IsNot Nothing AndAlso _
            value.TransmissionDtTimeAsSaved.Value.ToLocalTime.Equals(value.TransmissionDtTime.Value)) Then

            target.TransmissionDtTime = value.TransmissionDtTimeAsSaved
        ElseIf (value.TransmissionDtTime IsNot Nothing OrElse _
                value.TransmissionDtTimeAsSaved IsNot Nothing) Then

            target.TransmissionDtTime = value.TransmissionDtTime
        Else
            target.TransmissionDtTime = value.TransmissionDtTimeAsSaved
        End If

        ' Same three-way rule for the local transaction time.
        If (value.LocalTxnDtTime IsNot Nothing AndAlso _
            value.LocalTxnDtTimeAsSaved IsNot Nothing AndAlso _
            value.LocalTxnDtTimeAsSaved.Value.ToLocalTime.Equals(value.LocalTxnDtTime.Value)) Then

            target.LocalTxnDtTime = value.LocalTxnDtTimeAsSaved
        ElseIf (value.LocalTxnDtTime IsNot Nothing OrElse _
                value.LocalTxnDtTimeAsSaved IsNot Nothing) Then

            target.LocalTxnDtTime = value.LocalTxnDtTime
        Else
            target.LocalTxnDtTime = value.LocalTxnDtTimeAsSaved
        End If

        target.InitiatingUserID = value.InitiatingUserID
        target.WorkstationID = value.WorkstationID
        target.ARFName = value.ARFName

        Return target
    End Function

    ''' <summary>
    ''' Records each persisted field in OriginalValues by property name; derived display values are
    ''' left out of the snapshot.
    ''' </summary>
    Protected Overrides Function ServiceToBusiness(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.ARFD5) As [Interface].BusinessEntities.cARFD5
        Dim target As New [Interface].BusinessEntities.cARFD5

        target.OriginalValues.Clear()

        target.ID = value.ID
        target.OriginalValues.Add("ID", value.ID)
        target.ARF_ID = value.ARF_ID
        target.OriginalValues.Add("ARF_ID", value.ARF_ID)
        target.VendorAdj_ID = value.VendorAdj_ID
        target.OriginalValues.Add("VendorAdj_ID", value.VendorAdj_ID)
        target.AdjustCd = value.AdjustCd
        target.OriginalValues.Add("AdjustCd", value.AdjustCd)
        target.AdjustAmt = value.AdjustAmt
        target.OriginalValues.Add("AdjustAmt", value.AdjustAmt)
        target.CardNr = value.CardNr
        target.OriginalValues.Add("CardNr", value.CardNr)
        target.OrigMessageTypeCd = value.OrigMessageTypeCd
        target.OriginalValues.Add("OrigMessageTypeCd", value.OrigMessageTypeCd)
        target.OrigSysTraceAuditNr = value.OrigSysTraceAuditNr
        target.OriginalValues.Add("OrigSysTraceAuditNr", value.OrigSysTraceAuditNr)
        target.OrigAcqInstID = value.OrigAcqInstID
        target.OriginalValues.Add("OrigAcqInstID", value.OrigAcqInstID)
        target.AdjustMemo = value.AdjustMemo
        target.OriginalValues.Add("AdjustMemo", value.AdjustMemo)

        target.InsertStfpID = value.InsertStfpID
        target.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        target.InsertDt = value.InsertDt
        target.OriginalValues.Add("InsertDt", value.InsertDt)
        ' Local-time display copy of the insert time; not part of the snapshot.
        target.LocalInsertDt = value.InsertDt.ToLocalTime
        target.OrigDtTime = value.OrigDtTime
        target.OriginalValues.Add("OrigDtTime", value.OrigDtTime)
        target.MessageTypeCd = value.MessageTypeCd
        target.OriginalValues.Add("MessageTypeCd", value.MessageTypeCd)
        target.MRCCd = value.MRCCd
        target.OriginalValues.Add("MRCCd", value.MRCCd)
        ' A present value is shown in local time, kept raw in AsSaved for the edit check, and its
        ' raw date part is stored separately; a missing value sets all three to Nothing.
        If value.TransmissionDtTime IsNot Nothing Then
            target.TransmissionDtTime = value.TransmissionDtTime.Value.ToLocalTime
            target.TransmissionDtTimeAsSaved = value.TransmissionDtTime
            target.TransmissionDtTimeDate = value.TransmissionDtTime.Value.Date
        Else
            target.TransmissionDtTime = value.TransmissionDtTime
            target.TransmissionDtTimeAsSaved = value.TransmissionDtTime
            target.TransmissionDtTimeDate = Nothing
        End If
        ' The snapshot holds the converted local value, or Nothing, matching what the user sees.
        target.OriginalValues.Add("TransmissionDtTime", target.TransmissionDtTime)
        ' Same split into local, raw and date parts as for the transmission time.
        If value.LocalTxnDtTime IsNot Nothing Then
            target.LocalTxnDtTime = value.LocalTxnDtTime.Value.ToLocalTime
            target.LocalTxnDtTimeAsSaved = value.LocalTxnDtTime
            target.LocalTxnDtTimeDate = value.LocalTxnDtTime.Value.Date
        Else
            target.LocalTxnDtTime = value.LocalTxnDtTime
            target.LocalTxnDtTimeAsSaved = value.LocalTxnDtTime
            target.LocalTxnDtTimeDate = Nothing
        End If
        target.OriginalValues.Add("LocalTxnDtTime", target.LocalTxnDtTime)
        target.InitiatingUserID = value.InitiatingUserID
        target.OriginalValues.Add("InitiatingUserID", value.InitiatingUserID)
        target.WorkstationID = value.WorkstationID
        target.OriginalValues.Add("WorkstationID", value.WorkstationID)
        target.ARFName = value.ARFName
        target.OriginalValues.Add("ARFName", value.ARFName)

        Return target
    End Function
End Class
