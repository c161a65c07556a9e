' Converts vendor contact records both ways between the client-side cVendorContact and the
' service-side BusinessObjects.VendorContact, through the two overrides the EntityMapperTranslator
' base calls. Going to the service, BusinessToService copies every field and sets the insert and
' modify audit stamps from the current user id and the UTC clock, depending on the isNew and
' isChanged flags. Coming back, ServiceToBusiness copies the fields, records each one in
' OriginalValues, and adds local-time and display forms of the audit dates plus the modifying
' user's name. The user id and the id-to-name lookup can be passed to the constructor, or are
' fetched from a LoginService when first needed.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services

Public Class VendorContactTranslator
    Inherits TALMEBEX.Infrastructure.Library.EntityTranslators.EntityMapperTranslator(Of cVendorContact, BusinessObjects.VendorContact)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Passing the user id and name lookup here means GetStfpID and GetUserName need not create a
    ''' LoginService.
    ''' </summary>
    Public Sub New(ByVal stfpId As System.Guid, ByVal users As Dictionary(Of Guid, String))
        _StfpID = stfpId
        _Users = users
    End Sub

    ''' <summary>
    ''' Contains the StfpID for the current user.
    ''' </summary>
    Public Overridable Property StfpID As System.Guid
        Get
            Return _StfpID
        End Get
        Set(ByVal value As System.Guid)
            _StfpID = value
        End Set
    End Property
    Private _StfpID As System.Guid

    ''' <summary>
    ''' Returns the stored id, or asks a new LoginService when the field still holds Guid.Empty. The
    ''' fetched id is not kept, so every call in that case creates another service.
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim result As Guid = Guid.Empty

        If _StfpID.Equals(Nothing) OrElse _StfpID.Equals(Guid.Empty) Then
            Dim loginservice As ILoginService = New LoginService()
            result = loginservice.GetStfpID()
        Else
            result = _StfpID
        End If

        Return result
    End Function


    ''' <summary>
    ''' Id-to-name lookup that every translation done by this instance shares.
    ''' </summary>
    Private _Users As Dictionary(Of Guid, String)

    ''' <summary>
    ''' Loads the dictionary from a LoginService the first time it is Nothing, then returns the name
    ''' for id. If the id is not found, it returns an empty string. If the service returns Nothing,
    ''' it tries the load again on the next call.
    ''' </summary>
    Private Function GetUserName(ByVal id As Guid) As String
        Dim result As String = String.Empty

        If _Users Is Nothing Then
            Dim loginService As ILoginService = New LoginService()
            _Users = loginService.GetUserNames()
        End If

        If Not _Users Is Nothing AndAlso _Users.ContainsKey(id) Then
            result = _Users.Item(id)
        End If

        Return result
    End Function

    Protected Overrides Function BusinessToService(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As cVendorContact) As BusinessObjects.VendorContact
        Dim result As New BusinessObjects.VendorContact()

        result.isNew = value.isNew
        result.isChanged = value.isChanged

        result.ID = value.ID
        result.Vend_ID = value.Vend_ID
        result.FirstName = value.FirstName
        result.LastName = value.LastName
        result.ContactTypeCd = value.ContactTypeCd
        result.ContactTitle = value.ContactTitle
        result.BusPhoneNr = value.BusPhoneNr
        result.BusPhoneAreaCd = value.BusPhoneAreaCd
        result.BusFaxNr = value.BusFaxNr
        result.BusFaxAreaCd = value.BusFaxAreaCd
        result.EmailAddress = value.EmailAddress
        result.AddressTypeCd = value.AddressTypeCd

        ' Example: a contact added on the client (isNew True) gets the current user and UtcNow as
        ' both its insert and modify stamps. An edited existing contact (isNew False, isChanged
        ' True) keeps its insert stamps and gets new modify stamps. An untouched contact passes
        ' all four stamps through unchanged.
        If value.isNew Then
            'New record.  Set Valules.
            result.InsertStfpID = Me.GetStfpID
        Else
            result.InsertStfpID = value.InsertStfpID
        End If

        If value.isNew Then
            result.InsertDt = Date.UtcNow
        Else
            result.InsertDt = value.InsertDt
        End If

        If value.isChanged Or value.isNew Then
            'Set Modify values
            result.ModifyStfpID = Me.GetStfpID
        Else
            result.ModifyStfpID = value.ModifyStfpID
        End If

        If value.isChanged Or value.isNew Then
            'Set Modify values
            result.ModifyDt = Date.UtcNow
        Else
            result.ModifyDt = value.ModifyDt
        End If

        Return result
    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As BusinessObjects.VendorContact) As cVendorContact
        Dim result As New cVendorContact

        'clear the original values list
        result.OriginalValues.Clear()


        ' Each field is copied and also stored in OriginalValues under its property name, so the
        ' record keeps a snapshot of the values as they came from the service.
        result.ID = value.ID
        result.OriginalValues.Add("ID", value.ID)
        result.Vend_ID = value.Vend_ID
        result.OriginalValues.Add("Vend_ID", value.Vend_ID)
        result.FirstName = value.FirstName
        result.OriginalValues.Add("FirstName", value.FirstName)
        result.LastName = value.LastName
        result.OriginalValues.Add("LastName", value.LastName)
        result.ContactTypeCd = value.ContactTypeCd
        result.OriginalValues.Add("ContactTypeCd", value.ContactTypeCd)
        result.ContactTitle = value.ContactTitle
        result.OriginalValues.Add("ContactTitle", value.ContactTitle)
        result.BusPhoneNr = value.BusPhoneNr
        result.OriginalValues.Add("BusPhoneNr", value.BusPhoneNr)
        result.BusPhoneAreaCd = value.BusPhoneAreaCd
        result.OriginalValues.Add("BusPhoneAreaCd", value.BusPhoneAreaCd)
        result.BusFaxNr = value.BusFaxNr
        result.OriginalValues.Add("BusFaxNr", value.BusFaxNr)
        result.BusFaxAreaCd = value.BusFaxAreaCd
        result.OriginalValues.Add("BusFaxAreaCd", value.BusFaxAreaCd)
        result.EmailAddress = value.EmailAddress
        result.OriginalValues.Add("EmailAddress", value.EmailAddress)
        result.AddressTypeCd = value.AddressTypeCd
        result.OriginalValues.Add("AddressTypeCd", value.AddressTypeCd)

        result.InsertStfpID = value.InsertStfpID
        result.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        result.InsertDt = value.InsertDt
        result.OriginalValues.Add("InsertDt", value.InsertDt)
        ' ToLocalTime treats a value whose Kind is Unspecified as UTC, which matches the UtcNow
        ' stamps that BusinessToService writes.
        result.LocalInsertDt = value.InsertDt.ToLocalTime

        result.ModifyStfpID = value.ModifyStfpID
        result.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        result.ModifiedUserName = Me.GetUserName(value.ModifyStfpID)
        result.ModifyDt = value.ModifyDt
        result.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' ModifiedDate formats the stored UTC value, while LocalModifiedDate formats the converted
        ' one, so the two strings can show different days. The slashes print as the current
        ' culture's date separator.
        result.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        result.LocalModifiedDt = value.ModifyDt.ToLocalTime
        result.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

        Return result
    End Function
End Class
