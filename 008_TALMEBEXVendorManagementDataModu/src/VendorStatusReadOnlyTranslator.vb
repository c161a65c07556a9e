Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services

''' <summary>
''' Maps the read-only status view. Only the two flags and seven status fields are copied, with
''' no audit stamping and no child lists.
''' </summary>
Public Class VendorStatusReadOnlyTranslator : Inherits Infrastructure.Library.EntityTranslators.EntityMapperTranslator(Of cVendorStatusReadOnly, VendorStatusReadOnly)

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
    ''' Loads the full user map once, on first use, if none was given. An unknown id gives an
    ''' empty string, and a Nothing map is requested again on the next call.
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
    ''' Only identity and status fields are copied; no creator or modifier fields are set here.
    ''' </summary>
    Protected Overrides Function BusinessToService(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, value As cVendorStatusReadOnly) As VendorStatusReadOnly

        Dim service_VendorStatusReadOnly As New VendorStatusReadOnly
        service_VendorStatusReadOnly.isNew = value.isNew
        service_VendorStatusReadOnly.isChanged = value.isChanged

        service_VendorStatusReadOnly.ID = value.ID
        service_VendorStatusReadOnly.Vend_ID = value.Vend_ID
        service_VendorStatusReadOnly.VendorStatusCd = value.VendorStatusCd
        service_VendorStatusReadOnly.StatusChgReasonCd = value.StatusChgReasonCd
        ' RecordedDt and DisqualificationEndDt pass through as they are, with no UTC or local
        ' conversion.
        service_VendorStatusReadOnly.RecordedDt = value.RecordedDt
        service_VendorStatusReadOnly.AppealedIneligIn = value.AppealedIneligIn
        service_VendorStatusReadOnly.DisqualificationEndDt = value.DisqualificationEndDt

        Return service_VendorStatusReadOnly

    End Function


    ''' <summary>
    ''' Each copied field goes into OriginalValues under its property name, forming the baseline
    ''' that change tracking compares against. The keys are literal strings and must follow any
    ''' property rename.
    ''' </summary>
    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, value As VendorStatusReadOnly) As cVendorStatusReadOnly

        Dim business_VendorStatusReadOnly As New cVendorStatusReadOnly

        ' 'CLEAR THE ORIGINAL VALUE COLLECTION IN CASE THIS IS A CHANGE ON AN EXISTING OBJECT
        business_VendorStatusReadOnly.OriginalValues.Clear()

        business_VendorStatusReadOnly.ID = value.ID
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusReadOnly.OriginalValues.Add("ID", value.ID) 'VALUE TYPE
        business_VendorStatusReadOnly.Vend_ID = value.Vend_ID
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusReadOnly.OriginalValues.Add("Vend_ID", value.Vend_ID) 'VALUE TYPE
        business_VendorStatusReadOnly.VendorStatusCd = value.VendorStatusCd
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusReadOnly.OriginalValues.Add("VendorStatusCd", value.VendorStatusCd) 'VALUE TYPE
        business_VendorStatusReadOnly.StatusChgReasonCd = value.StatusChgReasonCd
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusReadOnly.OriginalValues.Add("StatusChgReasonCd", value.StatusChgReasonCd) 'VALUE TYPE
        business_VendorStatusReadOnly.RecordedDt = value.RecordedDt
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusReadOnly.OriginalValues.Add("RecordedDt", value.RecordedDt) 'VALUE TYPE
        business_VendorStatusReadOnly.AppealedIneligIn = value.AppealedIneligIn
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusReadOnly.OriginalValues.Add("AppealedIneligIn", value.AppealedIneligIn) 'VALUE TYPE
        business_VendorStatusReadOnly.DisqualificationEndDt = value.DisqualificationEndDt
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusReadOnly.OriginalValues.Add("DisqualificationEndDt", value.DisqualificationEndDt) 'VALUE TYPE

        Return business_VendorStatusReadOnly

    End Function

End Class
