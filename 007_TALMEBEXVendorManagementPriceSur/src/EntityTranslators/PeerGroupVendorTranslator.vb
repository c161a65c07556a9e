' Converts a vendor's peer-group record between the client-side cPeerGroupVendor and the service's
' PeerGroupVendor. Both directions copy the same eight data fields. Saving also carries the isNew
' and isChanged flags, while loading records each loaded value in OriginalValues under its
' property name. The user id and name helpers follow the other translators' pattern, using
' constructor-supplied values first and LoginService as the fallback. Neither mapping stamps dates
' or user ids.
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports VM = TALMEBEX.Services.VendorManagement
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services

Namespace EntityTranslators
    Public Class PeerGroupVendorTranslator
        Inherits EntityMapperTranslator(Of cPeerGroupVendor, VM.BusinessObjects.PeerGroupVendor)

        ''' <summary>
        ''' User id returned by GetStfpID; the parameterless constructor leaves it empty.
        ''' </summary>
        Private _stfpId As Guid
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Passing the id and a name map up front lets the helpers avoid the login service.
        ''' </summary>
        Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
            _stfpId = stfpId
            _users = users
        End Sub
        ''' <summary>
        ''' Overridable, and settable after construction. An empty value sends GetStfpID back to the
        ''' login service.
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
            ' Both tests match the same value, because Nothing for a Guid is Guid.Empty. Each
            ' unset call asks a new LoginService and keeps no result.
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
            ' The map is loaded lazily once. If the service returns Nothing, the lookup is
            ' attempted again on the next call.
            If _users Is Nothing Then
                Dim loginService As ILoginService = New LoginService
                _users = loginService.GetUserNames()
            End If

            ' A missing id returns an empty string, not an exception.
            If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
                ret = _users.Item(id)
            End If
            Return ret
        End Function
        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cPeerGroupVendor) As VM.BusinessObjects.PeerGroupVendor
            Dim peerGroupVendor As New VM.BusinessObjects.PeerGroupVendor
            ' The flags travel unchanged, and nothing here stamps insert or modify data.
            peerGroupVendor.isNew = value.isNew
            peerGroupVendor.isChanged = value.isChanged
            peerGroupVendor.LA_ID = value.LA_ID
            peerGroupVendor.FFVendorID = value.FFVendorID
            peerGroupVendor.StoreName = value.StoreName
            peerGroupVendor.ID = value.ID
            peerGroupVendor.WIC50Percent = value.WIC50Percent
            peerGroupVendor.PeerGroupNumber = value.PeerGroupNumber
            peerGroupVendor.PGStoreTypeCd = value.PGStoreTypeCd
            peerGroupVendor.PeerGroupID = value.PeerGroupID

            Return peerGroupVendor
        End Function

        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VM.BusinessObjects.PeerGroupVendor) As cPeerGroupVendor
            Dim peerGroupVendor As New cPeerGroupVendor
            ' The snapshot is cleared so it holds exactly the eight values loaded below, keyed by
            ' the names of the properties they mirror.
            peerGroupVendor.OriginalValues.Clear()
            peerGroupVendor.LA_ID = value.LA_ID
            peerGroupVendor.OriginalValues.Add("LA_ID", value.LA_ID)
            peerGroupVendor.FFVendorID = value.FFVendorID
            peerGroupVendor.OriginalValues.Add("FFVendorID", value.FFVendorID)
            peerGroupVendor.StoreName = value.StoreName
            peerGroupVendor.OriginalValues.Add("StoreName", value.StoreName)
            peerGroupVendor.ID = value.ID
            peerGroupVendor.OriginalValues.Add("ID", value.ID)
            peerGroupVendor.WIC50Percent = value.WIC50Percent
            peerGroupVendor.OriginalValues.Add("WIC50Percent", value.WIC50Percent)
            peerGroupVendor.PeerGroupNumber = value.PeerGroupNumber
            peerGroupVendor.OriginalValues.Add("PeerGroupNumber", value.PeerGroupNumber)
            peerGroupVendor.PGStoreTypeCd = value.PGStoreTypeCd
            peerGroupVendor.OriginalValues.Add("PGStoreTypeCd", value.PGStoreTypeCd)
            peerGroupVendor.PeerGroupID = value.PeerGroupID
            peerGroupVendor.OriginalValues.Add("PeerGroupID", value.PeerGroupID)

            Return peerGroupVendor
        End Function


    End Class
End Namespace
