' Maps a vendor PG factors record between the client object cVendorPGFactors and the service
' object VendorPGFactors, field by field. On the way out, it fills the audit columns itself: the
' insert pair is stamped only for new records, and the modify pair for new or changed ones. Those
' stamps use the staff id from the constructor or property, or from the login service when none
' was set. On the way in, every persisted field is recorded in OriginalValues under its property
' name. It then adds display-only fields: local-time copies of the audit dates, formatted date
' strings, and the modifier's user name from a lazily loaded id-to-name map.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services

' "Public class to translate the cVendorPGFactors BusinessObject to VendorPGFactors EntityObject. "
Public Class VendorPGFactorsTranslator
    Inherits EntityMapperTranslator(Of cVendorPGFactors, VendorPGFactors)

    ''' <summary>
    ''' Staff id used for audit stamps; Guid.Empty means it is resolved from the login service.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' Cache of user id to display name. When Nothing, the first GetUserName call fills it from the
    ''' login service, and later calls reuse it.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        MyBase.New()
        '     "Initializes to the values specified by StfpID." 
        _stfpId = stfpId
        _users = users
    End Sub

    Public Overridable Property StfpID() As Guid
        Get
            '"Gets or Sets the StfpID."
            Return _stfpId
        End Get
        Set(ByVal Value As Guid)
            _stfpId = Value
        End Set
    End Property

    Private Function GetStfpID() As Guid
        Dim _stfId As System.Guid = System.Guid.Empty

        ' With no explicit id, each call creates a new LoginService. A new record therefore
        ' triggers two lookups, one for InsertStfpID and one for ModifyStfpID.
        If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
            _stfId = DirectCast(New LoginService(), ILoginService).GetStfpID()
        Else
            _stfId = _stfpId
        End If

        Return _stfId
    End Function

    Private Function GetUserName(ByVal id As Guid) As String
        Dim _userName As String = String.Empty

        ' Loaded at most once per successful load; if the login service returns Nothing, the load
        ' is tried again on the next call.
        If _users Is Nothing Then
            Dim loginService As ILoginService = New LoginService()
            _users = loginService.GetUserNames()
        End If

        ' Ids missing from the map yield String.Empty rather than an exception.
        If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
            _userName = _users(id)
        End If

        Return _userName
    End Function


    '"Method that allows translations from the cVendorPGFactors object to VendorPGFactors object. "
    Protected Overrides Function BusinessToService(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As cVendorPGFactors) As VendorPGFactors
        '"Create a return value class"
        Dim vendorPGFactors As New VendorPGFactors()
        With value
            vendorPGFactors.isNew = .isNew
            vendorPGFactors.isChanged = .isChanged

            vendorPGFactors.ID = .ID
            vendorPGFactors.RecordedDt = .RecordedDt
            vendorPGFactors.Vend_ID = .Vend_ID
            vendorPGFactors.PGStoreTypeCd = .PGStoreTypeCd
            vendorPGFactors.PharmacyIn = .PharmacyIn
            vendorPGFactors.StructureCd = .StructureCd
            vendorPGFactors.NumOfRegisters = .NumOfRegisters
            vendorPGFactors.SqFootage = .SqFootage
            vendorPGFactors.GeographicCd = .GeographicCd
            vendorPGFactors.PG_ID = .PG_ID

            ' With isNew True, both the insert and modify fields get the current staff id and UTC
            ' time. With isNew False and isChanged True, the stored insert pair is kept and only
            ' the modify pair is restamped. With both False, all four audit fields are copied
            ' unchanged. The UtcNow reads are separate calls, so InsertDt and ModifyDt on a new
            ' record can differ by a few ticks.
            If value.isNew Then
                vendorPGFactors.InsertStfpID = GetStfpID()
            Else
                vendorPGFactors.InsertStfpID = .InsertStfpID
            End If

            If value.isNew Then
                vendorPGFactors.InsertDt = System.DateTime.UtcNow
            Else
                vendorPGFactors.InsertDt = .InsertDt
            End If

            If value.isChanged Or value.isNew Then
                vendorPGFactors.ModifyStfpID = GetStfpID()
            Else
                vendorPGFactors.ModifyStfpID = .ModifyStfpID
            End If

            If value.isChanged Or value.isNew Then
                vendorPGFactors.ModifyDt = System.DateTime.UtcNow
            Else
                vendorPGFactors.ModifyDt = .ModifyDt
            End If

            vendorPGFactors.WIC50Percent = .WIC50Percent
        End With

        '    "Return the newly created target object."
        Return vendorPGFactors

    End Function

    '"Method that allows translations from the VendorPGFactors object to cVendorPGFactors object."
    Protected Overrides Function ServiceToBusiness(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As VendorPGFactors) As cVendorPGFactors

        '   "Create a return value object"
        Dim vendorPGFactors As New cVendorPGFactors()
        ' Starting the snapshot empty means it holds exactly the values read from the service
        ' below, keyed by property name.
        vendorPGFactors.OriginalValues.Clear()


        ' isNew and isChanged are not assigned here, so the returned object keeps whatever
        ' defaults cVendorPGFactors gives them.
        vendorPGFactors.ID = value.ID
        vendorPGFactors.OriginalValues.Add("ID", value.ID)
        vendorPGFactors.RecordedDt = value.RecordedDt
        vendorPGFactors.OriginalValues.Add("RecordedDt", value.RecordedDt)
        vendorPGFactors.Vend_ID = value.Vend_ID
        vendorPGFactors.OriginalValues.Add("Vend_ID", value.Vend_ID)
        vendorPGFactors.PGStoreTypeCd = value.PGStoreTypeCd
        vendorPGFactors.OriginalValues.Add("PGStoreTypeCd", value.PGStoreTypeCd)
        vendorPGFactors.PharmacyIn = value.PharmacyIn
        vendorPGFactors.OriginalValues.Add("PharmacyIn", value.PharmacyIn)
        vendorPGFactors.StructureCd = value.StructureCd
        vendorPGFactors.OriginalValues.Add("StructureCd", value.StructureCd)
        vendorPGFactors.NumOfRegisters = value.NumOfRegisters
        vendorPGFactors.OriginalValues.Add("NumOfRegisters", value.NumOfRegisters)
        vendorPGFactors.SqFootage = value.SqFootage
        vendorPGFactors.OriginalValues.Add("SqFootage", value.SqFootage)
        vendorPGFactors.GeographicCd = value.GeographicCd
        vendorPGFactors.OriginalValues.Add("GeographicCd", value.GeographicCd)
        vendorPGFactors.PG_ID = value.PG_ID
        vendorPGFactors.OriginalValues.Add("PG_ID", value.PG_ID)
        vendorPGFactors.InsertStfpID = value.InsertStfpID
        vendorPGFactors.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        vendorPGFactors.InsertDt = value.InsertDt
        vendorPGFactors.OriginalValues.Add("InsertDt", value.InsertDt)
        ' Derived display fields such as LocalInsertDt get no OriginalValues entry. The snapshot
        ' therefore covers only the columns that BusinessToService sends back.
        vendorPGFactors.LocalInsertDt = value.InsertDt.ToLocalTime()
        vendorPGFactors.ModifyStfpID = value.ModifyStfpID
        vendorPGFactors.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        vendorPGFactors.ModifiedUserName = GetUserName(value.ModifyStfpID)
        vendorPGFactors.ModifyDt = value.ModifyDt
        vendorPGFactors.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' ModifiedDate formats the stored value as is, while LocalModifiedDate formats it after
        ' ToLocalTime, so the two can show different days. For example, a 02:00 value of Utc or
        ' unspecified kind, in a zone five hours behind, becomes 21:00 on the previous day. The
        ' slash in the pattern is replaced by the current culture's date separator.
        vendorPGFactors.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        vendorPGFactors.LocalModifiedDt = value.ModifyDt.ToLocalTime()
        vendorPGFactors.LocalModifiedDate = value.ModifyDt.ToLocalTime().ToString("MM/dd/yyyy")
        vendorPGFactors.WIC50Percent = value.WIC50Percent
        vendorPGFactors.OriginalValues.Add("WIC50Percent", value.WIC50Percent)

        '  "Return the newly created target object"
        Return vendorPGFactors

    End Function


End Class
