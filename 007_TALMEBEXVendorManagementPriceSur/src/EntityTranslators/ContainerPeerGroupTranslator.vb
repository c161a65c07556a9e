' Translates container peer group price rows between the screens' cContainerPeerGroup and the
' service's ContainerPeerGroup. Outgoing rows are copied field by field, and their insert and
' modify stamps are set from isNew and isChanged. Incoming rows are copied with each stored value
' also recorded in OriginalValues, and they gain local-time and MM/dd/yyyy display values plus the
' modifying user's name. The staff id and the user name map come from the constructor, or else
' from a LoginService; the map is fetched once and then kept in _users.
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports VM = TALMEBEX.Services.VendorManagement
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.LoginController.Interface.Services

Namespace EntityTranslators
    ''' <summary>
    ''' Maps container peer group prices between cContainerPeerGroup and ContainerPeerGroup. It
    ''' stamps audit fields when sending and records the loaded values when receiving.
    ''' </summary>
    Public Class ContainerPeerGroupTranslator
        Inherits EntityMapperTranslator(Of cContainerPeerGroup, VM.BusinessObjects.ContainerPeerGroup)

        ''' <summary>
        ''' Staff id written into stamps. While it is Guid.Empty, as after the parameterless
        ''' constructor, GetStfpID asks a LoginService instead.
        ''' </summary>
        Private _stfpId As Guid
        ''' <summary>
        ''' Staff id to user name map. It stays Nothing until the constructor supplies it or
        ''' GetUserName loads it.
        ''' </summary>
        Private _users As Dictionary(Of Guid, String)

        Public Sub New()
        End Sub

        Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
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

        ''' <summary>
        ''' Each call with an empty _stfpId creates a new LoginService, so a new row asks twice:
        ''' once for InsertStfpID and once for ModifyStfpID.
        ''' </summary>
        Private Function GetStfpID() As Guid
            Dim stfpID As Guid = Guid.Empty
            If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
                Dim loginService As ILoginService = New LoginService
                stfpID = loginService.GetStfpID()
            Else
                stfpID = _stfpId
            End If
            Return stfpID
        End Function

        ''' <summary>
        ''' Returns String.Empty when the id is not in the map. If the login service returns
        ''' Nothing, _users stays Nothing and the next call tries again.
        ''' </summary>
        Private Function GetUserName(ByVal id As Guid) As String
            Dim ret As String = String.Empty
            If _users Is Nothing Then
                Dim loginService As ILoginService = New LoginService
                _users = loginService.GetUserNames()
            End If

            If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
                ret = _users.Item(id)
            End If
            Return ret
        End Function

        ''' <summary>
        ''' For example, an existing row with isChanged True keeps its stored InsertDt and
        ''' InsertStfpID but gets the current UTC time and staff id as ModifyDt and ModifyStfpID. A
        ''' row with both flags False passes all four stamps through as stored.
        ''' </summary>
        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cContainerPeerGroup) As VM.BusinessObjects.ContainerPeerGroup
            Dim containerPeerGroup As New VM.BusinessObjects.ContainerPeerGroup
            containerPeerGroup.isNew = value.isNew
            containerPeerGroup.isChanged = value.isChanged
            containerPeerGroup.ID = value.ID
            containerPeerGroup.PG_ID = value.PG_ID
            containerPeerGroup.PCon_ID = value.PCon_ID
            containerPeerGroup.EffectiveDt = value.EffectiveDt
            containerPeerGroup.PriceAmt = value.PriceAmt
            containerPeerGroup.StandardDeviation = value.StandardDeviation
            containerPeerGroup.Factor = value.Factor
            ' A new price gets the current UTC time and the acting staff member as its creator. An
            ' existing price keeps its stored creator fields.
            If value.isNew Then
                ' Stamps are written in UTC; ServiceToBusiness turns them back into local time for
                ' display.
                containerPeerGroup.InsertDt = Date.UtcNow
            Else
                containerPeerGroup.InsertDt = value.InsertDt
            End If
            If value.isNew Then
                containerPeerGroup.InsertStfpID = GetStfpID()
            Else
                containerPeerGroup.InsertStfpID = value.InsertStfpID
            End If
            ' New or changed prices are restamped.
            If value.isChanged Or value.isNew Then
                containerPeerGroup.ModifyDt = Date.UtcNow
            Else
                containerPeerGroup.ModifyDt = value.ModifyDt
            End If
            If value.isChanged Or value.isNew Then
                containerPeerGroup.ModifyStfpID = GetStfpID()
            Else
                containerPeerGroup.ModifyStfpID = value.ModifyStfpID
            End If
            Return containerPeerGroup
        End Function

        ''' <summary>
        ''' OriginalValues is cleared first, so it holds only the values loaded here, keyed by
        ''' property name.
        ''' </summary>
        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VM.BusinessObjects.ContainerPeerGroup) As cContainerPeerGroup
            Dim containerPeerGroup As New cContainerPeerGroup
            containerPeerGroup.OriginalValues.Clear()
            containerPeerGroup.ID = value.ID
            containerPeerGroup.OriginalValues.Add("ID", value.ID)
            containerPeerGroup.PG_ID = value.PG_ID
            containerPeerGroup.OriginalValues.Add("PG_ID", value.PG_ID)
            containerPeerGroup.PCon_ID = value.PCon_ID
            containerPeerGroup.OriginalValues.Add("PCon_ID", value.PCon_ID)
            containerPeerGroup.EffectiveDt = value.EffectiveDt
            containerPeerGroup.OriginalValues.Add("EffectiveDt", value.EffectiveDt)
            containerPeerGroup.PriceAmt = value.PriceAmt
            containerPeerGroup.OriginalValues.Add("PriceAmt", value.PriceAmt)
            containerPeerGroup.StandardDeviation = value.StandardDeviation
            containerPeerGroup.OriginalValues.Add("StandardDeviation", value.StandardDeviation)
            containerPeerGroup.Factor = value.Factor
            containerPeerGroup.OriginalValues.Add("Factor", value.Factor)
            containerPeerGroup.InsertDt = value.InsertDt
            containerPeerGroup.OriginalValues.Add("InsertDt", value.InsertDt)
            ' ToLocalTime treats a value of unspecified kind as UTC, which matches the UTC stamps
            ' written on save.
            containerPeerGroup.LocalInsertDt = value.InsertDt.ToLocalTime()
            containerPeerGroup.InsertStfpID = value.InsertStfpID
            containerPeerGroup.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
            containerPeerGroup.ModifyDt = value.ModifyDt
            containerPeerGroup.OriginalValues.Add("ModifyDt", value.ModifyDt)
            ' This formats the stored UTC date, while LocalModifiedDate formats the local one.
            ' Near midnight they differ: 02:00 UTC on 03/02, in a zone five hours behind UTC,
            ' gives "03/02/…" here but "03/01/…" there.
            containerPeerGroup.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
            containerPeerGroup.LocalModifiedDt = value.ModifyDt.ToLocalTime
            containerPeerGroup.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")
            containerPeerGroup.ModifyStfpID = value.ModifyStfpID
            containerPeerGroup.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
            ' The first row translated may trigger loading the whole user map; an unknown id
            ' leaves the name empty.
            containerPeerGroup.ModifiedUserName = GetUserName(value.ModifyStfpID)

            Return containerPeerGroup
        End Function

    End Class
End Namespace
