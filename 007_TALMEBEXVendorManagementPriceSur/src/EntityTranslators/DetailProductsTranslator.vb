' Converts a product detail record between the client-side cDetailProducts and the service's
' DetailProducts by copying seven data fields across. Loading from the service also records every
' loaded value in OriginalValues under its property name. Saving carries the isNew and isChanged
' flags along with the data. Neither direction stamps audit times or user ids, unlike the
' price-record translator.
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports VM = TALMEBEX.Services.VendorManagement
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.LoginController.Interface.Services

Namespace EntityTranslators
    Public Class DetailProductsTranslator
        Inherits EntityMapperTranslator(Of cDetailProducts, VM.BusinessObjects.DetailProducts)

        ''' <summary>
        ''' User id held for GetStfpID; it is empty when the parameterless constructor is used.
        ''' </summary>
        Private _stfpId As Guid
        Public Sub New()
        End Sub

        ''' <summary>
        ''' A caller that passes the id and a name map lets GetStfpID and GetUserName skip the login
        ''' service.
        ''' </summary>
        Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
            _stfpId = stfpId
            _users = users
        End Sub
        ''' <summary>
        ''' Setting this after construction changes the id GetStfpID returns. An empty value sends
        ''' GetStfpID back to the login service.
        ''' </summary>
        Public Overridable Property StfpID() As Guid
            Get
                Return _stfpId
            End Get
            Set(ByVal value As Guid)
                _stfpId = value
            End Set
        End Property
        Private Function GetStfpID() As Guid
            Dim stfpID As Guid = Guid.Empty
            ' Nothing for a Guid is Guid.Empty, so an unset id falls back to a new LoginService on
            ' every call, and the result is not stored.
            If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
                Dim loginService As ILoginService = New LoginService
                stfpID = loginService.GetStfpID()
            Else
                stfpID = _stfpId
            End If
            Return stfpID
        End Function
        Private _users As Dictionary(Of Guid, String)
        Private Function GetUserName(ByVal id As Guid) As String
            Dim ret As String = String.Empty
            ' When no map was supplied, it is fetched once from the login service. If that fetch
            ' returns Nothing, later calls try again.
            If _users Is Nothing Then
                Dim loginService As ILoginService = New LoginService
                _users = loginService.GetUserNames()
            End If

            ' An unknown id gives an empty string.
            If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
                ret = _users.Item(id)
            End If
            Return ret
        End Function
        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cDetailProducts) As VM.BusinessObjects.DetailProducts
            Dim detailProducts As New VM.BusinessObjects.DetailProducts
            ' Only the two state flags and the data fields are copied; no audit dates or user ids
            ' are set in this direction.
            detailProducts.isNew = value.isNew
            detailProducts.isChanged = value.isChanged
            detailProducts.UPC = value.UPC
            detailProducts.Description = value.Description
            detailProducts.Quantity = value.Quantity
            detailProducts.ContainerSizeCd = value.ContainerSizeCd
            detailProducts.Name = value.Name
            detailProducts.ID = value.ID
            detailProducts.PCon_ID = value.PCon_ID

            Return detailProducts
        End Function

        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VM.BusinessObjects.DetailProducts) As cDetailProducts
            Dim detailProducts As New cDetailProducts
            ' The snapshot is emptied first so it holds exactly the seven values loaded below,
            ' each keyed by the property it mirrors.
            detailProducts.OriginalValues.Clear()
            detailProducts.UPC = value.UPC
            detailProducts.OriginalValues.Add("UPC", value.UPC)
            detailProducts.Description = value.Description
            detailProducts.OriginalValues.Add("Description", value.Description)
            detailProducts.Quantity = value.Quantity
            detailProducts.OriginalValues.Add("Quantity", value.Quantity)
            detailProducts.ContainerSizeCd = value.ContainerSizeCd
            detailProducts.OriginalValues.Add("ContainerSizeCd", value.ContainerSizeCd)
            detailProducts.Name = value.Name
            detailProducts.OriginalValues.Add("Name", value.Name)
            detailProducts.ID = value.ID
            detailProducts.OriginalValues.Add("ID", value.ID)
            detailProducts.PCon_ID = value.PCon_ID
            detailProducts.OriginalValues.Add("PCon_ID", value.PCon_ID)

            Return detailProducts
        End Function


    End Class
End Namespace
