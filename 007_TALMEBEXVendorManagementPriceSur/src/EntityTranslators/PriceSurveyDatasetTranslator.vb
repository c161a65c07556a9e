' Translates a price-survey dataset between the client-side cPriceSurveyDatasetEntity and the
' VendorManagement service's PriceSurveyDatasetEntity, in both directions. The dataset is a set of
' paired collections (survey lists, detail products, peer group vendors, container peer groups,
' price surveys, read-only peer group views and survey products), each with a matching deleted
' list. The translator maps only the container. It passes every collection to the injected
' IEntityTranslatorService, which turns it into an array of the target element type. A session ID
' is stamped on outgoing data, either the one supplied to the translator or one fetched from the
' login service.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports VM = TALMEBEX.Services.VendorManagement
Imports LoginInterface = TALMEBEX.LoginController.Interface.Services
Imports Services2 = TALMEBEX.LoginController.Services

Namespace EntityTranslators
    ''' <summary>
    ''' Both overrides work on the whole dataset, so one call carries every collection of a save or
    ''' load together instead of each entity type going over separately.
    ''' </summary>
    Public Class PriceSurveyDatasetTranslator
        Inherits EntityMapperTranslator(Of cPriceSurveyDatasetEntity, VM.BusinessObjects.PriceSurveyDatasetEntity)

        ''' <summary>
        ''' Session ID stamped onto outgoing entities; when left at Guid.Empty, GetSessionID asks
        ''' the login service on each outgoing translation instead.
        ''' </summary>
        Private _sessionId As Guid

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Fixes the session ID, so BusinessToService stamps this value and never calls the login
        ''' service.
        ''' </summary>
        Public Sub New(ByVal sessionId As Guid)
            Me._sessionId = sessionId
        End Sub

        ''' <summary>
        ''' Can be set after construction; setting it to Guid.Empty brings back the login-service
        ''' lookup.
        ''' </summary>
        Public Overridable Property SessionID() As Guid
            Get
                Return Me._sessionId
            End Get
            Set(ByVal value As Guid)
                Me._sessionId = value
            End Set
        End Property

        ''' <summary>
        ''' Resolves the session ID to stamp: the stored value if set, otherwise one from a new
        ''' LoginService. Nothing is cached, so an unset translator makes a fresh LoginService call
        ''' on every BusinessToService.
        ''' </summary>
        Private Function GetSessionID() As Guid
            Dim sid As Guid = Guid.Empty

            ' For a Guid, Nothing converts to its default, Guid.Empty, so both tests catch the
            ' same unset value.
            If (Me._sessionId = Nothing OrElse Me._sessionId = Guid.Empty) Then
                sid = CType(New Services2.LoginService, LoginInterface.ILoginService).GetSessionID()
            Else
                sid = Me._sessionId
            End If

            Return sid
        End Function

        ''' <summary>
        ''' Builds the service entity with one array per client list. ToArray is called on each
        ''' client list, so every one of the sixteen lists must be non-null, even when empty.
        ''' ServiceMessages are not sent in this direction.
        ''' </summary>
        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cPriceSurveyDatasetEntity) As VM.BusinessObjects.PriceSurveyDatasetEntity
            ' Live and deleted lists of the same element type go through separate Translate calls
            ' into separate fields, so items keep the list they were in; an empty client list
            ' becomes an empty array.
            Return New VM.BusinessObjects.PriceSurveyDatasetEntity With _
                   {.SessionID = Me.GetSessionID(), _
                    .SurveyListList = service.Translate(Of VM.BusinessObjects.SurveyList())(value.cSurveyListList.ToArray()), _
                    .SurveyListDeletedList = service.Translate(Of VM.BusinessObjects.SurveyList())(value.cSurveyListDeletedList.ToArray()), _
                    .DetailProductsList = service.Translate(Of VM.BusinessObjects.DetailProducts())(value.cDetailProductsList.ToArray()), _
                    .DetailProductsDeletedList = service.Translate(Of VM.BusinessObjects.DetailProducts())(value.cDetailProductsDeletedList.ToArray()), _
                    .PeerGroupVendorList = service.Translate(Of VM.BusinessObjects.PeerGroupVendor())(value.cPeerGroupVendorList.ToArray()), _
                    .PeerGroupVendorDeletedList = service.Translate(Of VM.BusinessObjects.PeerGroupVendor())(value.cPeerGroupVendorDeletedList.ToArray()), _
                    .ContainerPeerGroupReadOnlyList = service.Translate(Of VM.BusinessObjects.ContainerPeerGroupReadOnly())(value.cContainerPeerGroupReadOnlyList.ToArray()), _
                    .ContainerPeerGroupReadOnlyDeletedList = service.Translate(Of VM.BusinessObjects.ContainerPeerGroupReadOnly())(value.cContainerPeerGroupReadOnlyDeletedList.ToArray()), _
                    .PriceSurveyList = service.Translate(Of VM.BusinessObjects.PriceSurvey())(value.cPriceSurveyList.ToArray()), _
                    .PriceSurveyDeletedList = service.Translate(Of VM.BusinessObjects.PriceSurvey())(value.cPriceSurveyDeletedList.ToArray()), _
                    .ContainerPeerGroupList = service.Translate(Of VM.BusinessObjects.ContainerPeerGroup())(value.cContainerPeerGroupList.ToArray()), _
                    .ContainerPeerGroupDeletedList = service.Translate(Of VM.BusinessObjects.ContainerPeerGroup())(value.cContainerPeerGroupDeletedList.ToArray()), _
                    .DetailProductPGReadOnlyList = service.Translate(Of VM.BusinessObjects.DetailProductPGReadOnly())(value.cDetailProductPGReadOnlyList.ToArray()), _
                    .DetailProductPGReadOnlyDeletedList = service.Translate(Of VM.BusinessObjects.DetailProductPGReadOnly())(value.cDetailProductPGReadOnlyDeletedList.ToArray()), _
                    .SurveyProductList = service.Translate(Of VM.BusinessObjects.SurveyProduct())(value.cSurveyProductList.ToArray()), _
                    .SurveyProductDeletedList = service.Translate(Of VM.BusinessObjects.SurveyProduct())(value.cSurveyProductDeletedList.ToArray())}
        End Function

        ''' <summary>
        ''' Rebuilds the client entity, wrapping each translated array in a new ClientList. It
        ''' carries back the service messages but not the session ID, which only travels outward.
        ''' </summary>
        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VM.BusinessObjects.PriceSurveyDatasetEntity) As cPriceSurveyDatasetEntity
            ' ServiceMessages is copied into a new ClientList(Of String) instead of sharing the
            ' service array.
            Dim business = New cPriceSurveyDatasetEntity With _
                   {.cServiceMessages = New Infrastructure.Interface.BusinessEntities.ClientList(Of String)(value.ServiceMessages)}

            ' Each translate-then-wrap pair hands the service array directly to Translate, so
            ' unlike the outgoing direction there is no ToArray call on a client list here.
            Dim tempcSurveyListList = service.Translate(Of cSurveyList())(value.SurveyListList)
            business.cSurveyListList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cSurveyList)(tempcSurveyListList)
            Dim tempcSurveyListDeletedList = service.Translate(Of cSurveyList())(value.SurveyListDeletedList)
            business.cSurveyListDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cSurveyList)(tempcSurveyListDeletedList)
            Dim tempcDetailProductsList = service.Translate(Of cDetailProducts())(value.DetailProductsList)
            business.cDetailProductsList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cDetailProducts)(tempcDetailProductsList)
            Dim tempcDetailProductsDeletedList = service.Translate(Of cDetailProducts())(value.DetailProductsDeletedList)
            business.cDetailProductsDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cDetailProducts)(tempcDetailProductsDeletedList)
            Dim tempcPeerGroupVendorList = service.Translate(Of cPeerGroupVendor())(value.PeerGroupVendorList)
            business.cPeerGroupVendorList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cPeerGroupVendor)(tempcPeerGroupVendorList)
            Dim tempcPeerGroupVendorDeletedList = service.Translate(Of cPeerGroupVendor())(value.PeerGroupVendorDeletedList)
            business.cPeerGroupVendorDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cPeerGroupVendor)(tempcPeerGroupVendorDeletedList)
            Dim tempcContainerPeerGroupReadOnlyList = service.Translate(Of cContainerPeerGroupReadOnly())(value.ContainerPeerGroupReadOnlyList)
            business.cContainerPeerGroupReadOnlyList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cContainerPeerGroupReadOnly)(tempcContainerPeerGroupReadOnlyList)
            Dim tempcContainerPeerGroupReadOnlyDeletedList = service.Translate(Of cContainerPeerGroupReadOnly())(value.ContainerPeerGroupReadOnlyDeletedList)
            business.cContainerPeerGroupReadOnlyDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cContainerPeerGroupReadOnly)(tempcContainerPeerGroupReadOnlyDeletedList)
            Dim tempcPriceSurveyList = service.Translate(Of cPriceSurvey())(value.PriceSurveyList)
            business.cPriceSurveyList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cPriceSurvey)(tempcPriceSurveyList)
            Dim tempcPriceSurveyDeletedList = service.Translate(Of cPriceSurvey())(value.PriceSurveyDeletedList)
            business.cPriceSurveyDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cPriceSurvey)(tempcPriceSurveyDeletedList)
            Dim tempcContainerPeerGroupList = service.Translate(Of cContainerPeerGroup())(value.ContainerPeerGroupList)
            business.cContainerPeerGroupList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cContainerPeerGroup)(tempcContainerPeerGroupList)

            ' Deleted lists come back as their own ClientList, separate from the live container
            ' peer groups.
            Dim tempcContainerPeerGroupDeletedList = service.Translate(Of cContainerPeerGroup())(value.ContainerPeerGroupDeletedList)
            business.cContainerPeerGroupDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cContainerPeerGroup)(tempcContainerPeerGroupDeletedList)

            Dim tempcDetailProductPGReadOnlyList = service.Translate(Of cDetailProductPGReadOnly())(value.DetailProductPGReadOnlyList)
            business.cDetailProductPGReadOnlyList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cDetailProductPGReadOnly)(tempcDetailProductPGReadOnlyList)

            Dim tempcDetailProductPGReadOnlyDeletedList = service.Translate(Of cDetailProductPGReadOnly())(value.DetailProductPGReadOnlyDeletedList)
            business.cDetailProductPGReadOnlyDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cDetailProductPGReadOnly)(tempcDetailProductPGReadOnlyDeletedList)


            ' Survey products are the last pair and follow the same translate-and-wrap steps as
            ' every list above.
            Dim tempcSurveyProductList = service.Translate(Of cSurveyProduct())(value.SurveyProductList)
            business.cSurveyProductList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cSurveyProduct)(tempcSurveyProductList)

            Dim tempcSurveyProductDeletedList = service.Translate(Of cSurveyProduct())(value.SurveyProductDeletedList)
            business.cSurveyProductDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cSurveyProduct)(tempcSurveyProductDeletedList)

            ' All sixteen lists plus the messages are set by this point, so callers receive a
            ' fully populated dataset.
            Return business
        End Function
    End Class
End Namespace
