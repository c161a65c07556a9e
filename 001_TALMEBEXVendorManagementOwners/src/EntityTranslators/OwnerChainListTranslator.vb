' Maps owner chain list rows between cOwnerChainList and the OwnerChainList service object through
' the two EntityMapperTranslator overrides. Going out, the isNew and isChanged flags and the list
' columns are copied with no audit stamping. Coming in, each column is copied and snapshotted in
' OriginalValues under its property name. The acting user id and the id-to-name map are held the
' same way as in the other owner translators, loaded from LoginService when not supplied.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

Namespace EntityTranslators

    ''' <summary>
    ''' Translates between the owner chain list business entity and its service entity
    ''' </summary>
    Public Class OwnerChainListTranslator
        Inherits EntityMapperTranslator(Of cOwnerChainList, OwnerChainList)

#Region "Constructor"

        ''' <summary>
        ''' Leaves the id empty and the name map Nothing, so both are filled from LoginService when
        ''' first needed.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Stores the acting user id and the id-to-name map that GetStfpID and GetUserName read.
        ''' </summary>
        Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
            MyBase.New()
            _stfpId = stfpId
            _users = users
        End Sub

#End Region

#Region "Properties"

        Public Overridable Property StfpID() As Guid
            Get
                Return _stfpId
            End Get
            Set(value As Guid)
                _stfpId = value
            End Set
        End Property
        ''' <summary>
        ''' Guid.Empty, the default, counts as no id.
        ''' </summary>
        Private _stfpId As Guid

        Private _users As Dictionary(Of Guid, String)

#End Region

#Region "Methods"

        ''' <summary>
        ''' Uses the stored id when set; otherwise each call asks a new LoginService for the current
        ''' user.
        ''' </summary>
        Private Function GetStfpID() As Guid

            'declare a variable
            Dim localStfpID = Guid.Empty

            'Check if the stored user id is empty
            If Me._stfpId.Equals(New Guid) OrElse Me._stfpId.Equals(Guid.Empty) Then

                'declare and instantiate a service that can return the current user's id
                Dim svc As ILoginService = New LoginService()

                'Retrieve the current user's id
                localStfpID = svc.GetStfpID()
            Else

                'use the stored user id
                localStfpID = Me._stfpId

            End If

            'return the current user's Id
            Return localStfpID

        End Function

        ''' <summary>
        ''' Loads the name map on first call when none was given; an id that is not a key gives an
        ''' empty string.
        ''' </summary>
        Private Function GetUserName(id As Guid) As String

            Dim userNameStr As String = String.Empty

            If _users Is Nothing Then

                Dim loginSvc As ILoginService = New LoginService()

                _users = loginSvc.GetUserNames()

            End If

            If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then

                userNameStr = _users.Item(id)

            End If

            Return userNameStr

        End Function

        ''' <summary>
        ''' Only the flags and the list columns cross over; no insert or modify columns are set for
        ''' this entity.
        ''' </summary>
        Protected Overrides Function BusinessToService(service As IEntityTranslatorService, value As cOwnerChainList) As OwnerChainList

            Dim entity = New OwnerChainList()

            With entity
                .isNew = value.isNew
                .isChanged = value.isChanged

                .ID = value.ID
                .ChainID = value.ChainID
                .FFChainID = value.FFChainID
                .Name = value.Name
                .StreetAddrLine1 = value.StreetAddrLine1
                .City = value.City
                .Status = value.Status
                .VendorCount = value.VendorCount

            End With

            Return entity
        End Function

        Protected Overrides Function ServiceToBusiness(service As IEntityTranslatorService, value As OwnerChainList) As cOwnerChainList

            Dim entity = New cOwnerChainList()

            With entity
                ' Cleared first so the snapshot holds only this row's loaded values.
                .OriginalValues.Clear()

                .ID = value.ID
                .OriginalValues.Add("ID", value.ID)

                .ChainID = value.ChainID
                .OriginalValues.Add("ChainID", value.ChainID)

                .FFChainID = value.FFChainID
                .OriginalValues.Add("FFChainID", value.FFChainID)

                .Name = value.Name
                .OriginalValues.Add("Name", value.Name)
                .StreetAddrLine1 = value.StreetAddrLine1
                .OriginalValues.Add("StreetAddrLine1", value.StreetAddrLine1)
                .City = value.City
                .OriginalValues.Add("City", value.City)
                .Status = value.Status
                .OriginalValues.Add("Status", value.Status)
                .VendorCount = value.VendorCount
                .OriginalValues.Add("VendorCount", value.VendorCount)

            End With

            Return entity
        End Function

#End Region

    End Class
End Namespace
