' Converts vendor event log records in both directions between the client-side cVendorEventLog and
' the service-side VendorEventLog. BusinessToService copies the data fields and uses the isNew and
' isChanged flags to decide which audit fields get a fresh staff id and UTC time. The staff id
' comes from _stfpId, or from LoginService when that is unset. ServiceToBusiness copies every
' field back and records each one in OriginalValues. It also adds local-time values, formatted
' date strings and the modifying user's name from a cached id-to-name map.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Public Class VendorEventLogTranslator
    Inherits EntityMapperTranslator(Of cVendorEventLog, VendorEventLog)

    ''' <summary>
    ''' Staff id stamped into the audit fields. While it is Guid.Empty, GetStfpID asks LoginService
    ''' instead.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' User names keyed by staff id, read by GetUserName. If the constructor leaves it Nothing, it
    ''' is filled on the first lookup.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)


#Region "Constructors"
    Sub New()
    End Sub

    ''' <summary>
    ''' With a non-empty staff id and a preloaded name map, neither GetStfpID nor GetUserName calls
    ''' LoginService.
    ''' </summary>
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

        ' The fallback result is not stored, so an unset id means one LoginService call per call
        ' of this method. A new record therefore triggers two calls, one for InsertStfpID and one
        ' for ModifyStfpID.
        If _stfpId.Equals(New Guid) OrElse _stfpId.Equals(Guid.Empty) Then
            stfpId = CType(New LoginService, ILoginService).GetStfpID
        Else
            stfpId = _stfpId
        End If

        Return stfpId

    End Function

    Private Function GetUserName(ByVal id As Guid) As String
        Dim usernName As String = String.Empty

        ' The map is loaded once per instance when the service returns one. If the service returns
        ' Nothing, the next call tries again.
        If _users Is Nothing Then
            Dim service As ILoginService = New LoginService
            _users = service.GetUserNames
        End If

        ' An id that is not in the map gives an empty string instead of an exception.
        If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
            usernName = _users(id)
        End If

        Return usernName
    End Function

#End Region

    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVendorEventLog) As VendorEventLog
        Dim vendorEventLog As New VendorEventLog
        vendorEventLog.isNew = value.isNew
        vendorEventLog.isChanged = value.isChanged
        vendorEventLog.ID = value.ID
        vendorEventLog.Vend_ID = value.Vend_ID
        vendorEventLog.EffectiveDt = value.EffectiveDt
        vendorEventLog.MethodOfContactCd = value.MethodOfContactCd
        vendorEventLog.SubjectCd = value.SubjectCd
        vendorEventLog.Comment = value.Comment
        ' Example: a loaded record that was then edited arrives with isNew False and isChanged
        ' True. It keeps its InsertStfpID and InsertDt but gets a fresh ModifyStfpID and ModifyDt.
        ' An untouched record passes all four through unchanged.
        If value.isNew Then
            vendorEventLog.InsertStfpID = GetStfpID()
        Else
            vendorEventLog.InsertStfpID = value.InsertStfpID
        End If
        If value.isNew Then
            ' UtcNow is read separately for InsertDt and ModifyDt, so on a new record the two
            ' values can differ by a few ticks.
            vendorEventLog.InsertDt = DateTime.UtcNow()
        Else
            vendorEventLog.InsertDt = value.InsertDt
        End If
        If value.isChanged Or value.isNew Then
            vendorEventLog.ModifyStfpID = GetStfpID()
        Else
            vendorEventLog.ModifyStfpID = value.ModifyStfpID
        End If
        If value.isChanged Or value.isNew Then
            vendorEventLog.ModifyDt = DateTime.UtcNow()
        Else
            vendorEventLog.ModifyDt = value.ModifyDt
        End If
        Return vendorEventLog
    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VendorEventLog) As cVendorEventLog
        Dim vendorEventLog As New cVendorEventLog
        ' Starting from an empty OriginalValues means the snapshot holds exactly the values read
        ' from this service object.
        vendorEventLog.OriginalValues.Clear()
        vendorEventLog.ID = value.ID
        vendorEventLog.OriginalValues.Add("ID", value.ID)
        vendorEventLog.Vend_ID = value.Vend_ID
        vendorEventLog.OriginalValues.Add("Vend_ID", value.Vend_ID)
        vendorEventLog.EffectiveDt = value.EffectiveDt
        vendorEventLog.OriginalValues.Add("EffectiveDt", value.EffectiveDt)
        vendorEventLog.MethodOfContactCd = value.MethodOfContactCd
        vendorEventLog.OriginalValues.Add("MethodOfContactCd", value.MethodOfContactCd)
        vendorEventLog.SubjectCd = value.SubjectCd
        vendorEventLog.OriginalValues.Add("SubjectCd", value.SubjectCd)
        vendorEventLog.Comment = value.Comment
        vendorEventLog.OriginalValues.Add("Comment", value.Comment)

        vendorEventLog.InsertStfpID = value.InsertStfpID
        vendorEventLog.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        vendorEventLog.InsertDt = value.InsertDt
        vendorEventLog.OriginalValues.Add("InsertDt", value.InsertDt)
        vendorEventLog.LocalInsertDt = value.InsertDt.ToLocalTime

        vendorEventLog.ModifyStfpID = value.ModifyStfpID
        vendorEventLog.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        vendorEventLog.ModifiedUserName = GetUserName(value.ModifyStfpID)
        vendorEventLog.ModifyDt = value.ModifyDt
        vendorEventLog.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' ModifiedDate formats the stored value as it is, while LocalModifiedDate converts it
        ' first. ToLocalTime treats an Unspecified-kind value as UTC, so 02:00 UTC on a machine at
        ' UTC-5 becomes 21:00 of the previous day, and the two strings show different days.
        vendorEventLog.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        vendorEventLog.LocalModifiedDt = value.ModifyDt.ToLocalTime
        vendorEventLog.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

        Return vendorEventLog
    End Function
End Class
