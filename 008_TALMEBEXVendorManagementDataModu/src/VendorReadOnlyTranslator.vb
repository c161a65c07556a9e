' Converts vendor read-only records between the client-side cVendorReadOnly entity and the
' service-side VendorReadOnly object, in both directions, through the two overrides of the base
' mapper. Going to the service, the audit fields are stamped from the acting staff id and the
' current UTC time according to the isNew and isChanged flags. The four child lists are handed to
' the translator service for conversion. Coming back, each stored field is also recorded in
' OriginalValues for a later concurrency check, and display fields are derived from the audit
' values. The staff id and the id-to-name map are either injected through the second constructor
' or fetched on demand from a LoginService.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.LoginController.Interface.Services


Public Class VendorReadOnlyTranslator
    Inherits Infrastructure.Library.EntityTranslators.EntityMapperTranslator(Of _
        [Interface].BusinessEntities.cVendorReadOnly,  _
        TALMEBEX.Services.VendorManagement.BusinessObjects.VendorReadOnly)

    ''' <summary>
    ''' Staff id used to stamp the insert and modify audit fields; while it holds the default Guid,
    ''' GetStfpID asks the login service instead.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' Map from staff id to display name, filled by the constructor or on first use by GetUserName
    ''' and then reused for every later lookup on this instance.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)


    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Lets a caller supply the acting staff id and the name map up front, so neither lookup
    ''' reaches the login service; passing Nothing for users defers the map to the first GetUserName
    ''' call.
    ''' </summary>
    Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        _stfpId = stfpId
        _users = users
    End Sub


    Public Overridable Property StfpID() As Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal value As Guid)
            _stfpId = value
        End Set
    End Property

    Private Function GetStfpID() As Guid
        Dim currentStfpID As New Guid()
        ' Both comparisons test for the default Guid, meaning no id was set; only then is a new
        ' LoginService asked, and that happens on every call because the result is not kept in
        ' _stfpId.
        If (_stfpId.Equals(New Guid()) OrElse _stfpId.Equals(Guid.Empty)) Then
            Dim loginSvc As ILoginService = New LoginService()
            currentStfpID = loginSvc.GetStfpID()
        Else
            currentStfpID = _stfpId
        End If
        Return currentStfpID
    End Function

    Private Function GetUserName(ByVal id As Guid) As [String]
        Dim name As String = String.Empty
        ' The map is fetched once and kept; if the service returns Nothing, the next call tries
        ' again, and an id missing from the map gives an empty name rather than an error.
        If _users Is Nothing Then
            Dim service As ILoginService = New LoginService()
            _users = service.GetUserNames()
        End If
        If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
            name = _users(id)
        End If

        Return name
    End Function

    ''' <summary>
    ''' Plain properties and the two flags are copied as they are; only the audit fields and the
    ''' child lists need more than a copy.
    ''' </summary>
    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As [Interface].BusinessEntities.cVendorReadOnly) As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorReadOnly
        Dim svcVendorReadOnly As New TALMEBEX.Services.VendorManagement.BusinessObjects.VendorReadOnly

        'Metadata translation
        svcVendorReadOnly.isNew = value.isNew
        svcVendorReadOnly.isChanged = value.isChanged

        ' ''Property translation
        svcVendorReadOnly.ID = value.ID
        svcVendorReadOnly.LA_ID = value.LA_ID
        svcVendorReadOnly.VOwn_ID = value.VOwn_ID
        svcVendorReadOnly.Chain_ID = value.Chain_ID
        svcVendorReadOnly.FFVendorID = value.FFVendorID
        svcVendorReadOnly.StoreName = value.StoreName
        svcVendorReadOnly.AliasName = value.AliasName
        svcVendorReadOnly.RetailCoordinator = value.RetailCoordinator
        svcVendorReadOnly.RCPhoneAreaCd = value.RCPhoneAreaCd
        svcVendorReadOnly.RCPhoneNr = value.RCPhoneNr
        ' For example, isNew True stamps all four audit fields from GetStfpID and UtcNow, and may
        ' query the login service twice; isNew False with isChanged True keeps the insert pair
        ' from value and restamps only the modify pair; both False passes all four through
        ' unchanged.
        If value.isNew Then
            svcVendorReadOnly.InsertStfpID = GetStfpID()
        Else
            svcVendorReadOnly.InsertStfpID = value.InsertStfpID
        End If

        If value.isNew Then
            svcVendorReadOnly.InsertDt = DateTime.UtcNow
        Else
            svcVendorReadOnly.InsertDt = value.InsertDt
        End If

        If value.isChanged Or value.isNew Then
            svcVendorReadOnly.ModifyStfpID = GetStfpID()
        Else
            svcVendorReadOnly.ModifyStfpID = value.ModifyStfpID
        End If

        If value.isChanged Or value.isNew Then
            svcVendorReadOnly.ModifyDt = DateTime.UtcNow
        Else
            svcVendorReadOnly.ModifyDt = value.ModifyDt
        End If

        ' ''VendorStatusReadOnlyList
        svcVendorReadOnly.VendorStatusReadOnlyList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorStatusReadOnly())(value.cVendorStatusReadOnlyList.ToArray())

        ' ''VendorStatusReadOnlyDeletedList
        svcVendorReadOnly.VendorStatusReadOnlyDeletedList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorStatusReadOnly())(value.cVendorStatusReadOnlyDeletedList.ToArray())

        ' ''Vendor Operations Read Only
        svcVendorReadOnly.VendorOperationsReadOnlyList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorOperationsReadOnly())(value.cVendorOperationsReadOnlyList.ToArray)

        ' ''Vendor Operations Read Only Deleted List
        svcVendorReadOnly.VendorOperationsReadOnlyDeletedList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorOperationsReadOnly())(value.cVendorOperationsReadOnlyDeletedList.ToArray)

        ' Each child collection above was converted to service arrays by the shared translator
        ' service; every source list is read with ToArray, so none of them may be Nothing.
        Return svcVendorReadOnly

    End Function

    ''' <summary>
    ''' Each stored field is paired with an OriginalValues entry keyed by its property name, after
    ''' the collection is cleared so the new entity starts empty; the local, formatted and user-name
    ''' fields are derived for display and are not recorded.
    ''' </summary>
    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorReadOnly) As [Interface].BusinessEntities.cVendorReadOnly
        Dim busVendorReadOnly As New [Interface].BusinessEntities.cVendorReadOnly()
        Dim vendorStatusReadOnlyArray As [Interface].BusinessEntities.cVendorStatusReadOnly()
        Dim vendorStatusReadOnlyDeletedArray As [Interface].BusinessEntities.cVendorStatusReadOnly()
        Dim vendorOperationsReadOnlyArray As [Interface].BusinessEntities.cVendorOperationsReadOnly()
        Dim vendorOperationsReadOnlyDeletedArray As [Interface].BusinessEntities.cVendorOperationsReadOnly()
        'Add Original values for concurrency check
        busVendorReadOnly.OriginalValues.Clear()
        busVendorReadOnly.ID = value.ID
        busVendorReadOnly.OriginalValues.Add("ID", value.ID)
        busVendorReadOnly.LA_ID = value.LA_ID
        busVendorReadOnly.OriginalValues.Add("LA_ID", value.LA_ID)
        busVendorReadOnly.VOwn_ID = value.VOwn_ID
        busVendorReadOnly.OriginalValues.Add("VOwn_ID", value.VOwn_ID)
        busVendorReadOnly.Chain_ID = value.Chain_ID
        busVendorReadOnly.OriginalValues.Add("Chain_ID", value.Chain_ID)
        busVendorReadOnly.FFVendorID = value.FFVendorID
        busVendorReadOnly.OriginalValues.Add("FFVendorID", value.FFVendorID)
        busVendorReadOnly.StoreName = value.StoreName
        busVendorReadOnly.OriginalValues.Add("StoreName", value.StoreName)
        busVendorReadOnly.AliasName = value.AliasName
        busVendorReadOnly.OriginalValues.Add("AliasName", value.AliasName)
        busVendorReadOnly.RetailCoordinator = value.RetailCoordinator
        busVendorReadOnly.OriginalValues.Add("RetailCoordinator", value.RetailCoordinator)
        busVendorReadOnly.RCPhoneAreaCd = value.RCPhoneAreaCd
        busVendorReadOnly.OriginalValues.Add("RCPhoneAreaCd", value.RCPhoneAreaCd)
        busVendorReadOnly.RCPhoneNr = value.RCPhoneNr
        busVendorReadOnly.OriginalValues.Add("RCPhoneNr", value.RCPhoneNr)
        busVendorReadOnly.InsertStfpID = value.InsertStfpID
        busVendorReadOnly.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        busVendorReadOnly.InsertDt = value.InsertDt
        busVendorReadOnly.OriginalValues.Add("InsertDt", value.InsertDt)
        ' ToLocalTime converts from UTC to the machine's time zone; a DateTime whose Kind is
        ' Unspecified is treated as UTC here.
        busVendorReadOnly.LocalInsertDt = value.InsertDt.ToLocalTime

        busVendorReadOnly.ModifyStfpID = value.ModifyStfpID
        busVendorReadOnly.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        ' Looked up through the cached map, so an id that is not in the map yields an empty
        ' string.
        busVendorReadOnly.ModifiedUserName = GetUserName(value.ModifyStfpID)

        busVendorReadOnly.ModifyDt = value.ModifyDt
        busVendorReadOnly.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' ModifiedDate formats the stored value, while LocalModifiedDate formats its local
        ' conversion, so near midnight UTC the two can show different days; the slash in the
        ' pattern is replaced by the current culture's date separator.
        busVendorReadOnly.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        busVendorReadOnly.LocalModifiedDt = value.ModifyDt.ToLocalTime
        busVendorReadOnly.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

        ' ''Vendor Status Read Only
        vendorStatusReadOnlyArray = service.Translate(Of [Interface].BusinessEntities.cVendorStatusReadOnly())(value.VendorStatusReadOnlyList)
        ' The translated child array is wrapped in a ClientList built from it, and the same
        ' pattern is repeated for the deleted list and both operations lists.
        busVendorReadOnly.cVendorStatusReadOnlyList = New ClientList(Of [Interface].BusinessEntities.cVendorStatusReadOnly)(vendorStatusReadOnlyArray)

        ' ''Vendor Status Read Only Deleted List
        vendorStatusReadOnlyDeletedArray = service.Translate(Of [Interface].BusinessEntities.cVendorStatusReadOnly())(value.VendorStatusReadOnlyDeletedList)
        busVendorReadOnly.cVendorStatusReadOnlyDeletedList = New ClientList(Of [Interface].BusinessEntities.cVendorStatusReadOnly)(vendorStatusReadOnlyDeletedArray)

        ' ''Vendor Operations Read Only List
        vendorOperationsReadOnlyArray = service.Translate(Of [Interface].BusinessEntities.cVendorOperationsReadOnly())(value.VendorOperationsReadOnlyList)
        busVendorReadOnly.cVendorOperationsReadOnlyList = New ClientList(Of [Interface].BusinessEntities.cVendorOperationsReadOnly)(vendorOperationsReadOnlyArray)

        ' ''Vendor Operations Read Only Deleted List
        vendorOperationsReadOnlyDeletedArray = service.Translate(Of [Interface].BusinessEntities.cVendorOperationsReadOnly())(value.VendorOperationsReadOnlyDeletedList)
        busVendorReadOnly.cVendorOperationsReadOnlyDeletedList = New ClientList(Of [Interface].BusinessEntities.cVendorOperationsReadOnly)(vendorOperationsReadOnlyDeletedArray)

        Return busVendorReadOnly

    End Function

End Class
