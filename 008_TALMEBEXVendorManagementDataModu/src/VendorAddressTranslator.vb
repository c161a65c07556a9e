' Maps vendor address records (address type and use codes, street lines, location, suite, PO box,
' city, state, ZIP and ZIP+4, county, location description and a no-distinct-physical-address
' indicator) between the business entity and the service object. BusinessToService copies these
' and sets the audit fields. New records get the current user and UTC now as inserter, and new or
' changed records get them as modifier; otherwise the stored audit values pass through.
' ServiceToBusiness copies everything back, records each value in OriginalValues keyed by property
' name, and derives the modifier's name and local-time dates for display. The user id and name map
' are fields filled by a constructor or fetched from LoginService when empty.
Imports TALMEBEX.Services.Base
Imports TALMEBEX.Infrastructure
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Library.DataEntities
Imports TALMEBEX.VendorManagement.DataModule
Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services

Public Class VendorAddressTranslator
    Inherits EntityMapperTranslator(Of cVendorAddress, VendorAddress)

#Region "Private Value"
    ''' <summary>
    ''' Audit user id; Guid.Empty defers to LoginService in GetStfpID.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' Id-to-name map for ModifiedUserName; Nothing until supplied or loaded on first lookup.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)
#End Region

#Region "Constructor"

    ''' <summary>
    ''' initiate translator object
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' initiate translator object
    ''' </summary>
    ''' <param name="stfpId">user id</param>
    ''' <param name="users">list of user</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        ' A non-empty id here is stamped on every insert and modify without asking LoginService.
        _stfpId = stfpId
        ' Stored by reference; Nothing postpones loading until GetUserName first needs it.
        _users = users

    End Sub
#End Region

#Region "Property"

    ''' <summary>
    ''' Gets or sets the Stfp identifier.
    ''' </summary>
    ''' <value>
    ''' The Stfp identifier.
    ''' </value>
    ''' <remarks></remarks>
    Public Overridable Property StfpID() As Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal value As Guid)
            ' Clearing it to Guid.Empty restores the LoginService fallback.
            _stfpId = value
        End Set
    End Property


#End Region

#Region "Function"

    ''' <summary>
    ''' Gets the user id.
    ''' </summary>
    ''' <returns>user id</returns>
    ''' <remarks></remarks>
    Private Function GetStfpID() As Guid
        Dim returnID As Guid = Guid.Empty

        ' The service path runs only for an empty id; each call builds a new LoginService and
        ' keeps nothing, so a new address queries it twice.
        If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
            Dim svcUserAccess As ILoginService = New TALMEBEX.LoginController.Services.LoginService
            returnID = svcUserAccess.GetStfpID

        Else
            returnID = _stfpId

        End If

        Return returnID
    End Function

    ''' <summary>
    ''' Gets the name of the user.
    ''' </summary>
    ''' <param name="id">user id</param>
    ''' <returns> user name</returns>
    ''' <remarks></remarks>
    Private Function GetUserName(ByVal id As Guid) As String
        Dim name As String = String.Empty

        ' Lazy load: the first lookup fills the map and later lookups reuse it; if the service
        ' returns Nothing, the next call tries again.
        If _users Is Nothing Then
            Dim svcLogin As ILoginService = New TALMEBEX.LoginController.Services.LoginService
            _users = svcLogin.GetUserNames()
        End If
        If _users IsNot Nothing Then
            ' Ids not in the map, including Guid.Empty, produce String.Empty.
            If _users.ContainsKey(id) Then
                name = _users(id)
            End If
        End If
        Return name
    End Function
#End Region

#Region "Mapping Method"

    ''' <summary>
    ''' Mapping Business Entity VendorAddress to Service Object VendorAddress.
    ''' </summary>
    ''' <param name="service">Entity Translator Service Interface</param>
    ''' <param name="value">Business Entity VendorAddress</param>
    ''' <returns>Service Object VendorAddress after mapping</returns>
    ''' <remarks></remarks>
    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVendorAddress) As VendorAddress

        Dim result As VendorAddress = New VendorAddress


        ' Copying the flags lets the receiver see the same new or changed state that picked the
        ' audit values below.
        result.isNew = value.isNew
        result.isChanged = value.isChanged
        result.ID = value.ID
        result.Vend_ID = value.Vend_ID
        result.AddressTypeCd = value.AddressTypeCd
        result.AddressUseCd = value.AddressUseCd
        result.StreetAddrLine1 = value.StreetAddrLine1
        result.StreetAddrLine2 = value.StreetAddrLine2
        result.Location = value.Location
        result.Suite = value.Suite
        result.POBox = value.POBox
        result.City = value.City
        result.State = value.State
        result.ZipCode = value.ZipCode
        result.ZipPlus4 = value.ZipPlus4
        result.CountyNm = value.CountyNm

        ' An existing address never has its creator or creation time rewritten here.
        If value.isNew Then
            result.InsertStfpID = GetStfpID()
        Else
            result.InsertStfpID = value.InsertStfpID
        End If

        If value.isNew Then
            result.InsertDt = Date.UtcNow
        Else
            result.InsertDt = value.InsertDt
        End If

        ' Example: with isNew False and isChanged True, the insert pair comes from the entity and
        ' the modify pair becomes the current user and UTC now; with both flags False, all four
        ' are copied as they are.
        If value.isChanged = True Or value.isNew = True Then
            result.ModifyStfpID = GetStfpID()
        Else
            result.ModifyStfpID = value.ModifyStfpID
        End If

        If value.isChanged = True Or value.isNew = True Then
            ' UtcNow is read again here, so on a new address ModifyDt may trail InsertDt slightly.
            result.ModifyDt = Date.UtcNow
        Else
            result.ModifyDt = value.ModifyDt
        End If

        ' These two fields are set after the audit block, but no step above reads them, so the
        ' order does not affect the result.
        result.LocationDescription = value.LocationDescription
        result.NoDistinctPhyAddrIn = value.NoDistinctPhyAddrIn

        Return result
    End Function

    ''' <summary>
    ''' Mapping Service Object VendorAddress to Business Entity VendorAddress.
    ''' </summary>
    ''' <param name="service">Entity Translator Service Interface</param>
    ''' <param name="value">Service Object VendorAddress</param>
    ''' <returns>Business Entity VendorAddress after mapping</returns>
    ''' <remarks></remarks>
    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VendorAddress) As cVendorAddress

        Dim result As cVendorAddress = New cVendorAddress

        ' Cleared first so that the snapshot contains only the keys added below, each named after
        ' its property.
        result.OriginalValues.Clear()


        result.ID = value.ID
        result.OriginalValues.Add("ID", value.ID)

        result.Vend_ID = value.Vend_ID
        result.OriginalValues.Add("Vend_ID", value.Vend_ID)

        result.AddressTypeCd = value.AddressTypeCd
        result.OriginalValues.Add("AddressTypeCd", value.AddressTypeCd)

        result.AddressUseCd = value.AddressUseCd
        result.OriginalValues.Add("AddressUseCd", value.AddressUseCd)

        result.StreetAddrLine1 = value.StreetAddrLine1
        result.OriginalValues.Add("StreetAddrLine1", value.StreetAddrLine1)

        result.StreetAddrLine2 = value.StreetAddrLine2
        result.OriginalValues.Add("StreetAddrLine2", value.StreetAddrLine2)

        result.Location = value.Location
        result.OriginalValues.Add("Location", value.Location)

        result.Suite = value.Suite
        result.OriginalValues.Add("Suite", value.Suite)

        result.POBox = value.POBox
        result.OriginalValues.Add("POBox", value.POBox)

        result.City = value.City
        result.OriginalValues.Add("City", value.City)

        result.State = value.State
        result.OriginalValues.Add("State", value.State)

        result.ZipCode = value.ZipCode
        result.OriginalValues.Add("ZipCode", value.ZipCode)

        result.ZipPlus4 = value.ZipPlus4
        result.OriginalValues.Add("ZipPlus4", value.ZipPlus4)

        result.CountyNm = value.CountyNm
        result.OriginalValues.Add("CountyNm", value.CountyNm)

        result.InsertStfpID = value.InsertStfpID
        result.OriginalValues.Add("InsertStfpID", value.InsertStfpID)

        result.InsertDt = value.InsertDt
        result.OriginalValues.Add("InsertDt", value.InsertDt)
        ' Only the display copy is converted; InsertDt stays as stored. ToLocalTime treats an
        ' Unspecified-kind value as UTC and leaves a Local one unchanged.
        result.LocalInsertDt = value.InsertDt.ToLocalTime()

        result.ModifyStfpID = value.ModifyStfpID
        result.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        ' Display name of the last modifier, empty when the id is not in the map.
        result.ModifiedUserName = GetUserName(value.ModifyStfpID)

        result.ModifyDt = value.ModifyDt
        result.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' Uses the stored time, which is UTC when stamped by BusinessToService, so it can name a
        ' different day than LocalModifiedDate. In a UTC+2 zone, 23:30 UTC is the next local day.
        result.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        result.LocalModifiedDt = value.ModifyDt.ToLocalTime()
        ' The "/" in the pattern is replaced by the current culture's date separator.
        result.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

        ' Like the other fields, these two are added to the snapshot under their property names,
        ' so OriginalValues holds one entry per copied property.
        result.LocationDescription = value.LocationDescription
        result.OriginalValues.Add("LocationDescription", value.LocationDescription)

        result.NoDistinctPhyAddrIn = value.NoDistinctPhyAddrIn
        result.OriginalValues.Add("NoDistinctPhyAddrIn", value.NoDistinctPhyAddrIn)


        Return result
    End Function

#End Region

End Class
