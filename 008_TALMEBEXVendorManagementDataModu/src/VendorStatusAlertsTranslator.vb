Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services

''' <summary>
''' Maps the alert row type in both directions with plain field copies. There is no audit
''' stamping and no date conversion.
''' </summary>
Public Class VendorStatusAlertsTranslator : Inherits Infrastructure.Library.EntityTranslators.EntityMapperTranslator(Of cVendorStatusAlerts, VendorStatusAlerts)

#Region "Custom Constructors"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Optional preset staff id and user-name map. An empty id falls back to the login service
    ''' whenever a staff id is needed.
    ''' </summary>
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        _stfpId = stfpId
        _users = users
    End Sub
#End Region

#Region "Custom Proteries"

    Private _stfpId As Guid
    ''' <summary>
    ''' OPTIONAL
    ''' Sets StfpID.
    ''' </summary>
    ''' <value>StfpID</value>
    ''' <remarks>Useful when code and controller for Client is distributed on two sides of a web service. It is more community relevant value on the service side of the Client.</remarks>
    Public Overridable Property StfpID() As Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal value As Guid)
            _stfpId = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the preset id unless it is empty. Otherwise a newly created login service is
    ''' asked on each call.
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim id As Guid = Nothing
        If Not _stfpId.Equals(Nothing) AndAlso Not _stfpId.Equals(Guid.Empty) Then
            id = _stfpId
        Else
            id = DirectCast(New LoginController.Services.LoginService(), LoginController.Interface.Services.ILoginService).GetStfpID()
        End If
        Return id
    End Function

    Dim _users As Dictionary(Of Guid, String)

    ''' <summary>
    ''' Loads the user map once, on first use, when none was supplied. Unknown ids give an empty
    ''' string, and a Nothing map is requested again next time.
    ''' </summary>
    Private Function GetUserName(id As Guid) As String
        Dim userName As String = String.Empty
        If _users Is Nothing Then
            Dim service As LoginController.Interface.Services.ILoginService = New LoginController.Services.LoginService()
            _users = service.GetUserNames()
        End If
        If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
            userName = _users(id)
        End If
        Return userName
    End Function
#End Region

    ''' <summary>
    ''' isNew and isChanged pass through as they stand; nothing is stamped here.
    ''' </summary>
    Protected Overrides Function BusinessToService(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, value As cVendorStatusAlerts) As VendorStatusAlerts

        Dim service_VendorStatusAlerts As New VendorStatusAlerts
        service_VendorStatusAlerts.isNew = value.isNew
        service_VendorStatusAlerts.isChanged = value.isChanged

        service_VendorStatusAlerts.ID = value.ID
        service_VendorStatusAlerts.FFVendorID = value.FFVendorID
        service_VendorStatusAlerts.Name = value.Name
        service_VendorStatusAlerts.Address = value.Address
        service_VendorStatusAlerts.City = value.City
        service_VendorStatusAlerts.Status = value.Status
        service_VendorStatusAlerts.LocalAgency = value.LocalAgency
        service_VendorStatusAlerts.LA_ID = value.LA_ID

        Return service_VendorStatusAlerts

    End Function


    ''' <summary>
    ''' Records all eight copied fields in OriginalValues, keyed by property name, as the
    ''' baseline for change tracking. The keys are literal strings, so a renamed property needs
    ''' its key changed by hand.
    ''' </summary>
    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, value As VendorStatusAlerts) As cVendorStatusAlerts

        Dim business_VendorStatusAlerts As New cVendorStatusAlerts

        ' 'CLEAR THE ORIGINAL VALUE COLLECTION IN CASE THIS IS A CHANGE ON AN EXISTING OBJECT
        business_VendorStatusAlerts.OriginalValues.Clear()

        business_VendorStatusAlerts.ID = value.ID
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAlerts.OriginalValues.Add("ID", value.ID) 'VALUE TYPE
        business_VendorStatusAlerts.FFVendorID = value.FFVendorID
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAlerts.OriginalValues.Add("FFVendorID", value.FFVendorID) 'VALUE TYPE
        business_VendorStatusAlerts.Name = value.Name
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAlerts.OriginalValues.Add("Name", value.Name) 'VALUE TYPE
        business_VendorStatusAlerts.Address = value.Address
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAlerts.OriginalValues.Add("Address", value.Address) 'VALUE TYPE
        business_VendorStatusAlerts.City = value.City
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAlerts.OriginalValues.Add("City", value.City) 'VALUE TYPE
        business_VendorStatusAlerts.Status = value.Status
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAlerts.OriginalValues.Add("Status", value.Status) 'VALUE TYPE
        business_VendorStatusAlerts.LocalAgency = value.LocalAgency
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAlerts.OriginalValues.Add("LocalAgency", value.LocalAgency) 'VALUE TYPE
        business_VendorStatusAlerts.LA_ID = value.LA_ID
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAlerts.OriginalValues.Add("LA_ID", value.LA_ID) 'VALUE TYPE

        Return business_VendorStatusAlerts

    End Function

End Class
