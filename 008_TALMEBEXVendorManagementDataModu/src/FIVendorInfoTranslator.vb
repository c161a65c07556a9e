' Converts vendor store records between the client-side cFIVendorInfo entity and the FIVendorInfo
' service object, field by field, through the two overrides that EntityMapperTranslator dispatches
' to. BusinessToService sends the isNew and isChanged flags outward along with the vendor, store,
' address and phone fields. ServiceToBusiness builds a fresh entity and records every loaded value
' in its OriginalValues under the property name. Each instance holds a staff id and a user-name
' map, which come from the two-argument constructor or are fetched from a new LoginService when
' needed.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Infrastructure.Interface.Services
Public Class FIVendorInfoTranslator
    Inherits EntityMapperTranslator(Of cFIVendorInfo, FIVendorInfo)
    ''' <summary>
    ''' Supplying both values here lets the lookup helpers skip LoginService; the dictionary
    ''' reference is kept, so later changes the caller makes to that dictionary are seen by this
    ''' translator.
    ''' </summary>
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        _stfpId = stfpId
        _users = users
    End Sub
    ''' <summary>
    ''' With this constructor the staff id stays Guid.Empty and the map stays Nothing, so both are
    ''' resolved lazily.
    ''' </summary>
    Public Sub New()
    End Sub

    Private _stfpId As Guid
    Public Overridable Property StfpID() As Guid
        Get
           Return _stfpId
        End Get
        Set(ByVal value As Guid)
            _stfpId = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored id when one is set; otherwise a new LoginService is asked on every call,
    ''' because the looked-up id is not written back to _stfpId.
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim retValue As Guid = Guid.Empty
        If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
            Dim loginService As ILoginService = New LoginService
            retValue = loginService.GetStfpID
        Else
            retValue = _stfpId
        End If
        Return retValue
    End Function

    Private _users As Dictionary(Of Guid, String)
    ''' <summary>
    ''' Loads the id-to-name map on first need and keeps it for later calls; an id missing from the
    ''' map, or a map still Nothing after loading, yields String.Empty rather than an exception.
    ''' </summary>
    Private Function GetUserName(ByVal id As Guid) As String
        Dim retValue As String = String.Empty
        If _users Is Nothing Then
            Dim loginSrv As ILoginService = New LoginService
            _users = loginSrv.GetUserNames()
        End If
        If Not _users Is Nothing AndAlso _users.ContainsKey(id) Then
            retValue = _users(id)
        End If
        Return retValue
    End Function

    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cFIVendorInfo) As FIVendorInfo
        ' The isNew and isChanged flags are copied alongside the data, so the outgoing object
        ' carries the state the client tracked; address and phone values pass through as is, with
        ' no trimming or checks.
        Dim retValue As New FIVendorInfo
        retValue.isNew = value.isNew
        retValue.isChanged = value.isChanged
        retValue.Vend_ID = value.Vend_ID
        retValue.FFVendorId = value.FFVendorId
        retValue.StoreName = value.StoreName
        retValue.VendorAchIn = value.VendorAchIn
        retValue.StreetAddrLine1 = value.StreetAddrLine1
        retValue.StreetAddrLine2 = value.StreetAddrLine2
        retValue.Location = value.Location
        retValue.Suite = value.Suite
        retValue.PoBox = value.PoBox
        retValue.City = value.City
        retValue.State = value.State
        retValue.ZipCode = value.ZipCode
        retValue.ZipPlus4 = value.ZipPlus4
        retValue.CountyNm = value.CountyNm
        retValue.PhoneNumber = value.PhoneNumber
        Return retValue
    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As FIVendorInfo) As cFIVendorInfo
        Dim retValue = New cFIVendorInfo
        ' Clearing first leaves the snapshot with only the values written below, as read from the
        ' service. The entity's isNew and isChanged are not touched here, so they keep whatever a
        ' new cFIVendorInfo starts with.
        retValue.OriginalValues.Clear()
        retValue.Vend_ID = value.Vend_ID
        retValue.OriginalValues.Add("Vend_ID", value.Vend_ID)
        retValue.FFVendorId = value.FFVendorId
        retValue.OriginalValues.Add("FFVendorId", value.FFVendorId)
        retValue.StoreName = value.StoreName
        retValue.OriginalValues.Add("StoreName", value.StoreName)
        retValue.VendorAchIn = value.VendorAchIn
        retValue.OriginalValues.Add("VendorAchIn", value.VendorAchIn)
        retValue.StreetAddrLine1 = value.StreetAddrLine1
        retValue.OriginalValues.Add("StreetAddrLine1", value.StreetAddrLine1)
        retValue.StreetAddrLine2 = value.StreetAddrLine2
        retValue.OriginalValues.Add("StreetAddrLine2", value.StreetAddrLine2)
        retValue.Location = value.Location
        retValue.OriginalValues.Add("Location", value.Location)
        retValue.Suite = value.Suite
        retValue.OriginalValues.Add("Suite", value.Suite)
        retValue.PoBox = value.PoBox
        retValue.OriginalValues.Add("PoBox", value.PoBox)
        retValue.City = value.City
        retValue.OriginalValues.Add("City", value.City)
        retValue.State = value.State
        retValue.OriginalValues.Add("State", value.State)
        retValue.ZipCode = value.ZipCode
        retValue.OriginalValues.Add("ZipCode", value.ZipCode)
        retValue.ZipPlus4 = value.ZipPlus4
        retValue.OriginalValues.Add("ZipPlus4", value.ZipPlus4)
        retValue.CountyNm = value.CountyNm
        retValue.OriginalValues.Add("CountyNm", value.CountyNm)
        retValue.PhoneNumber = value.PhoneNumber
        retValue.OriginalValues.Add("PhoneNumber", value.PhoneNumber)
        Return retValue
    End Function
End Class
