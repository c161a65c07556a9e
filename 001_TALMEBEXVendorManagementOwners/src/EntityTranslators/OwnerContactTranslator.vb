' Converts owner contacts between cOwnerContact and the OwnerContact service object through the
' two EntityMapperTranslator overrides. Going out, the name, phone, fax, email and type fields are
' copied, and the audit columns are set from isNew and isChanged. The acting user comes from
' GetStfpID and the time from UtcNow. Coming in, each field is copied and snapshotted in
' OriginalValues, then local times, text dates and the modifier's display name are added. If the
' constructor got no id-to-name map, GetUserName fills one from LoginService the first time it is
' needed.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities


Namespace EntityTranslators
    Public Class OwnerContactTranslator

        Inherits EntityMapperTranslator(Of cOwnerContact, OwnerContact)

#Region "Constructor"

        ''' <summary>
        ''' With no arguments the id is empty, so saves use the logged-in user's id unless StfpID is
        ''' assigned.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Passing a non-empty id and a name map that is not Nothing avoids LoginService calls
        ''' during translation.
        ''' </summary>
        Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
            MyBase.New()
            _stfpId = stfpId
            _users = users
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Whenever this is not Guid.Empty, it replaces the logged-in user for audit stamping.
        ''' </summary>
        Public Overridable Property StfpID() As Guid
            Get
                Return _stfpId
            End Get
            Set(value As Guid)
                _stfpId = value
            End Set
        End Property
        Private _stfpId As Guid

        ''' <summary>
        ''' Reused once loaded, so one translator fetches names at most once unless the service
        ''' returns Nothing.
        ''' </summary>
        Private _users As Dictionary(Of Guid, String)

#End Region

#Region "Methods"

        ''' <summary>
        ''' Uses the stored id first; an empty one sends each call to a new LoginService, so
        ''' stamping a new contact without an id asks twice.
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
        ''' Returns an empty string for an id missing from the map, and that becomes the contact's
        ''' ModifiedUserName.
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
        ''' Insert columns change only for a new contact, and modify columns change for a new or
        ''' changed one. For example, isNew False with isChanged True keeps InsertStfpID and
        ''' InsertDt and sets ModifyStfpID and ModifyDt to the current user and time.
        ''' </summary>
        Protected Overrides Function BusinessToService(service As IEntityTranslatorService, value As cOwnerContact) As OwnerContact

            Dim entity = New OwnerContact()

            With entity
                .isNew = value.isNew
                .isChanged = value.isChanged
                .ID = value.ID
                .VOwn_id = value.VOwn_id
                .FirstName = value.FirstName
                .LastName = value.LastName
                .ContactTypeCd = value.ContactTypeCd
                .ContactTitle = value.ContactTitle
                .BusPhoneNr = value.BusPhoneNr
                .BusPhoneAreaCd = value.BusPhoneAreaCd
                .BusFaxNr = value.BusFaxNr
                .BusFaxAreaCd = value.BusFaxAreaCd
                .EmailAddress = value.EmailAddress
                .AddressTypeCd = value.AddressTypeCd

                If value.isNew Then
                    .InsertStfpID = GetStfpID()
                Else
                    .InsertStfpID = value.InsertStfpID
                End If

                If value.isNew Then
                    ' Each stamp reads UtcNow on its own, so InsertDt and ModifyDt on a new row
                    ' need not be identical.
                    .InsertDt = DateTime.UtcNow
                Else
                    .InsertDt = value.InsertDt
                End If

                If value.isChanged Or value.isNew Then
                    .ModifyStfpID = GetStfpID()
                Else
                    .ModifyStfpID = value.ModifyStfpID
                End If

                If value.isChanged Or value.isNew Then
                    .ModifyDt = DateTime.UtcNow
                Else
                    .ModifyDt = value.ModifyDt
                End If

            End With

            Return entity
        End Function

        ''' <summary>
        ''' The snapshot is rebuilt from scratch, so it reflects only the row just loaded.
        ''' </summary>
        Protected Overrides Function ServiceToBusiness(service As IEntityTranslatorService, value As OwnerContact) As cOwnerContact

            Dim entity = New cOwnerContact()

            With entity
                .OriginalValues.Clear()

                .ID = value.ID
                .OriginalValues.Add("ID", value.ID)

                .VOwn_id = value.VOwn_id
                .OriginalValues.Add("VOwn_id", value.VOwn_id)

                .FirstName = value.FirstName
                .OriginalValues.Add("FirstName", value.FirstName)
                .LastName = value.LastName
                .OriginalValues.Add("LastName", value.LastName)
                .ContactTypeCd = value.ContactTypeCd
                .OriginalValues.Add("ContactTypeCd", value.ContactTypeCd)
                .ContactTitle = value.ContactTitle
                .OriginalValues.Add("ContactTitle", value.ContactTitle)
                .BusPhoneNr = value.BusPhoneNr
                .OriginalValues.Add("BusPhoneNr", value.BusPhoneNr)
                .BusPhoneAreaCd = value.BusPhoneAreaCd
                .OriginalValues.Add("BusPhoneAreaCd", value.BusPhoneAreaCd)
                .BusFaxNr = value.BusFaxNr
                .OriginalValues.Add("BusFaxNr", value.BusFaxNr)
                .BusFaxAreaCd = value.BusFaxAreaCd
                .OriginalValues.Add("BusFaxAreaCd", value.BusFaxAreaCd)
                .EmailAddress = value.EmailAddress
                .OriginalValues.Add("EmailAddress", value.EmailAddress)
                .AddressTypeCd = value.AddressTypeCd
                .OriginalValues.Add("AddressTypeCd", value.AddressTypeCd)

                .InsertStfpID = value.InsertStfpID
                .OriginalValues.Add("InsertStfpID", value.InsertStfpID)
                .InsertDt = value.InsertDt
                .OriginalValues.Add("InsertDt", value.InsertDt)
                ' InsertDt and ModifyDt keep the service's UTC value; the Local copies use
                ' ToLocalTime, which treats an Unspecified kind as UTC.
                .LocalInsertDt = value.InsertDt.ToLocalTime()
                .ModifyStfpID = value.ModifyStfpID
                .OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
                ' Looked up by the modifier's id; the name is display data and is not recorded in
                ' OriginalValues.
                .ModifiedUserName = Me.GetUserName(value.ModifyStfpID)
                .ModifyDt = value.ModifyDt
                .OriginalValues.Add("ModifyDt", value.ModifyDt)
                ' The UTC and local date strings can differ: 23:30 UTC in a zone two hours ahead
                ' shows the next day locally.
                .ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
                .LocalModifiedDt = value.ModifyDt.ToLocalTime()
                .LocalModifiedDate = value.ModifyDt.ToLocalTime().ToString("MM/dd/yyyy")

            End With

            Return entity
        End Function

#End Region

    End Class
End Namespace
