' Converts a vendor address between the client-side entity and the service-side object. On the way
' out, the address fields and change flags are copied. The insert and modify audit fields are then
' either stamped with the current staff GUID and UTC time or carried over, depending on isNew and
' isChanged. On the way in, each service field is set on the entity and recorded in
' OriginalValues. Display-only values are also derived: the modifying user's name from a
' GUID-to-name map, plus local-time and MM/dd/yyyy forms of the audit dates.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services

Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

Imports Service = TALMEBEX.Services.VendorManagement.BusinessObjects
Imports BO = TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

Namespace EntityTranslators

    ' ''' <summary>
    ' ''' Entity Translator for VendorAddress service business object
    ' ''' </summary>
    ' ''' <remarks></remarks>
    Public Class VendorAddressTranslator
        Inherits EntityMapperTranslator(Of BO.cVendorAddress, Service.VendorAddress)

        'Define a Local variable to store the Stateless Field.
        Private _stfpId As Guid
        'Define a Local variable to store the Stateless Field.
        Private _users As Dictionary(Of Guid, String)
        Public Sub New()
            'Empty Constructor
            MyBase.New()
        End Sub

        Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
            Me._stfpId = stfpId
            Me._users = users
        End Sub

        Public Overridable Property StfpID() As Guid
            Get
                Return _stfpId
            End Get
            Set(ByVal value As Guid)
                _stfpId = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the stored staff GUID when it is set, otherwise asks a newly created
        ''' LoginService. The result is not kept, so a new address with no GUID supplied causes two
        ''' service calls, one for the insert stamp and one for the modify stamp.
        ''' </summary>
        Private Function GetStfpID() As Guid
            Dim rtnID As Guid = Guid.Empty

            If (Me._stfpId.Equals(Nothing) OrElse Me._stfpId.Equals(Guid.Empty)) Then
                Dim service As ILoginService = New LoginController.Services.LoginService()
                rtnID = service.GetStfpID
            Else
                rtnID = Me._stfpId
            End If

            Return rtnID

        End Function
        ''' <summary>
        ''' When no map was supplied, loads it from the login service once per translator. If the
        ''' service returns Nothing, the map stays Nothing and the next call asks again. An unknown
        ''' GUID, or no map at all, yields an empty string rather than an error.
        ''' </summary>
        Private Function GetUserName(ByVal id As Guid) As String

            Dim rtnStr As String = String.Empty

            If (Me._users Is Nothing) Then
                Dim service As ILoginService = New LoginController.Services.LoginService()
                Me._users = service.GetUserNames
            End If


            If ((Me._users IsNot Nothing) AndAlso Me._users.ContainsKey(id)) Then
                rtnStr = Me._users.Item(id)
            End If


            Return rtnStr

        End Function
        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVendorAddress) As Service.VendorAddress

            Dim rtnObj As New Service.VendorAddress

            rtnObj.isNew = value.isNew
            rtnObj.isChanged = value.isChanged
            rtnObj.ID = value.ID
            rtnObj.Vend_ID = value.Vend_ID
            rtnObj.AddressTypeCd = value.AddressTypeCd
            rtnObj.AddressUseCd = value.AddressUseCd
            rtnObj.StreetAddrLine1 = value.StreetAddrLine1
            rtnObj.StreetAddrLine2 = value.StreetAddrLine2
            rtnObj.Location = value.Location
            rtnObj.Suite = value.Suite
            rtnObj.POBox = value.POBox
            rtnObj.City = value.City
            rtnObj.State = value.State
            rtnObj.ZipCode = value.ZipCode
            rtnObj.ZipPlus4 = value.ZipPlus4
            rtnObj.CountyNm = value.CountyNm

            ' A new address gets the current staff GUID and UTC time as its insert stamp; an
            ' existing one keeps the insert stamp it arrived with.
            If (value.isNew) Then
                rtnObj.InsertStfpID = GetStfpID()
            Else
                rtnObj.InsertStfpID = value.InsertStfpID
            End If
            If (value.isNew) Then
                rtnObj.InsertDt = Date.UtcNow
            Else
                rtnObj.InsertDt = value.InsertDt
            End If

            ' Any new or changed address is stamped as modified. With isNew True and isChanged
            ' False, all four audit fields are stamped. With isNew False and isChanged True, the
            ' insert stamp is kept and only the modify stamp is refreshed. With both False, all
            ' four are copied as they are.
            If (value.isChanged Or value.isNew) Then
                rtnObj.ModifyStfpID = GetStfpID()
            Else
                rtnObj.ModifyStfpID = value.ModifyStfpID
            End If
            If (value.isChanged Or value.isNew) Then
                ' Date.UtcNow is read separately here and for InsertDt, so on a new address the
                ' two times can differ by a few ticks.
                rtnObj.ModifyDt = Date.UtcNow
            Else
                rtnObj.ModifyDt = value.ModifyDt
            End If

            Return rtnObj

        End Function

        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorAddress) As cVendorAddress

            Dim cVendorAddress As New cVendorAddress
            cVendorAddress.OriginalValues.Clear()

            cVendorAddress.ID = value.ID
            cVendorAddress.OriginalValues.Add("ID", value.ID)
            cVendorAddress.Vend_ID = value.Vend_ID
            cVendorAddress.OriginalValues.Add("Vend_ID", value.Vend_ID)
            cVendorAddress.AddressTypeCd = value.AddressTypeCd
            cVendorAddress.OriginalValues.Add("AddressTypeCd", value.AddressTypeCd)
            cVendorAddress.AddressUseCd = value.AddressUseCd
            cVendorAddress.OriginalValues.Add("AddressUseCd", value.AddressUseCd)
            cVendorAddress.StreetAddrLine1 = value.StreetAddrLine1
            cVendorAddress.OriginalValues.Add("StreetAddrLine1", value.StreetAddrLine1)
            cVendorAddress.StreetAddrLine2 = value.StreetAddrLine2
            cVendorAddress.OriginalValues.Add("StreetAddrLine2", value.StreetAddrLine2)
            cVendorAddress.Location = value.Location
            cVendorAddress.OriginalValues.Add("Location", value.Location)
            cVendorAddress.Suite = value.Suite
            cVendorAddress.OriginalValues.Add("Suite", value.Suite)
            cVendorAddress.POBox = value.POBox
            cVendorAddress.OriginalValues.Add("POBox", value.POBox)
            cVendorAddress.City = value.City
            cVendorAddress.OriginalValues.Add("City", value.City)
            cVendorAddress.State = value.State
            cVendorAddress.OriginalValues.Add("State", value.State)
            cVendorAddress.ZipCode = value.ZipCode
            cVendorAddress.OriginalValues.Add("ZipCode", value.ZipCode)
            cVendorAddress.ZipPlus4 = value.ZipPlus4
            cVendorAddress.OriginalValues.Add("ZipPlus4", value.ZipPlus4)
            cVendorAddress.CountyNm = value.CountyNm
            cVendorAddress.OriginalValues.Add("CountyNm", value.CountyNm)
            ' Only fields taken from the service object go into OriginalValues. The derived
            ' display fields below (local times, formatted dates and the user name) are not part
            ' of the snapshot.
            cVendorAddress.InsertStfpID = value.InsertStfpID
            cVendorAddress.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
            cVendorAddress.InsertDt = value.InsertDt
            cVendorAddress.OriginalValues.Add("InsertDt", value.InsertDt)
            ' ToLocalTime treats a value of unspecified kind as UTC, which fits the UTC times that
            ' BusinessToService writes.
            cVendorAddress.LocalInsertDt = value.InsertDt.ToLocalTime
            cVendorAddress.ModifyStfpID = value.ModifyStfpID
            cVendorAddress.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
            ' The name comes from GetUserName, so the first address translated without a supplied
            ' map triggers a login service lookup.
            cVendorAddress.ModifiedUserName = GetUserName(value.ModifyStfpID)
            cVendorAddress.ModifyDt = value.ModifyDt
            cVendorAddress.OriginalValues.Add("ModifyDt", value.ModifyDt)
            ' ModifiedDate formats the UTC time while LocalModifiedDate formats the local time, so
            ' near midnight the two strings can show different calendar days. The '/' in the
            ' pattern is replaced by the current culture's date separator.
            cVendorAddress.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
            cVendorAddress.LocalModifiedDt = value.ModifyDt.ToLocalTime
            cVendorAddress.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

            Return cVendorAddress
        End Function

    End Class
End Namespace
