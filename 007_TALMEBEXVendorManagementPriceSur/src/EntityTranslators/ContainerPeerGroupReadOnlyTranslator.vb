Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports VM = TALMEBEX.Services.VendorManagement
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.LoginController.Interface.Services

Namespace EntityTranslators
    ''' <summary>
    ''' Maps the read-only container peer group prices between cContainerPeerGroupReadOnly and
    ''' ContainerPeerGroupReadOnly. The rows are never edited, so nothing is stamped on the way
    ''' out; the stored stamps go back as loaded.
    ''' </summary>
    Public Class ContainerPeerGroupReadOnlyTranslator
        Inherits EntityMapperTranslator(Of cContainerPeerGroupReadOnly, VM.BusinessObjects.ContainerPeerGroupReadOnly)

        Private _stfpId As Guid
        ''' <summary>
        ''' Maps staff ids to user names. It stays Nothing until the second constructor supplies it
        ''' or GetUserName loads it on first use.
        ''' </summary>
        Private _users As Dictionary(Of Guid, String)

        ''' <summary>
        ''' Leaves _stfpId as Guid.Empty and _users as Nothing, so the first row that
        ''' ServiceToBusiness translates makes GetUserName load the names from the login service.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Takes the same arguments as the other price survey translators; the staff id backs
        ''' StfpID and the user-name map the modified-by names.
        ''' </summary>
        Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
            _stfpId = stfpId
            _users = users
        End Sub

        ''' <summary>
        ''' Overridable, so a derived translator can replace how the staff id is read or stored.
        ''' </summary>
        Public Overridable Property StfpID() As Guid
            Get
                Return _stfpId
            End Get
            Set(ByVal value As Guid)
                _stfpId = value
            End Set
        End Property

        ''' <summary>
        ''' ServiceToBusiness calls this once per row with the row's ModifyStfpID. Every later row
        ''' then reuses the map loaded for the first one.
        ''' </summary>
        Private Function GetUserName(ByVal id As Guid) As String
            Dim ret As String = String.Empty
            ' The map is loaded once. If the service returns Nothing, later calls try again.
            ' Unknown ids map to an empty string.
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
        ''' Copies each field one to one, including the isNew and isChanged flags, so the service
        ''' sees the row's state unchanged. The key travels as ContainerPeerGroupID rather than ID.
        ''' </summary>
        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cContainerPeerGroupReadOnly) As VM.BusinessObjects.ContainerPeerGroupReadOnly
            Dim containerPeerGroup As New VM.BusinessObjects.ContainerPeerGroupReadOnly
            containerPeerGroup.isNew = value.isNew
            containerPeerGroup.isChanged = value.isChanged
            containerPeerGroup.ContainerPeerGroupID = value.ContainerPeerGroupID
            containerPeerGroup.PG_ID = value.PG_ID
            containerPeerGroup.PCon_ID = value.PCon_ID
            containerPeerGroup.EffectiveDt = value.EffectiveDt
            containerPeerGroup.PriceAmt = value.PriceAmt
            containerPeerGroup.StandardDeviation = value.StandardDeviation
            containerPeerGroup.Factor = value.Factor
            containerPeerGroup.InsertStfpID = value.InsertStfpID
            containerPeerGroup.InsertDt = value.InsertDt
            containerPeerGroup.ModifyStfpID = value.ModifyStfpID
            containerPeerGroup.ModifyDt = value.ModifyDt
            Return containerPeerGroup
        End Function

        ''' <summary>
        ''' Each stored field is set and also recorded in OriginalValues under its own property
        ''' name. The derived display fields (LocalInsertDt, ModifiedDate, LocalModifiedDt,
        ''' LocalModifiedDate, ModifiedUserName) are set but not recorded.
        ''' </summary>
        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VM.BusinessObjects.ContainerPeerGroupReadOnly) As cContainerPeerGroupReadOnly
            Dim containerPeerGroup As New cContainerPeerGroupReadOnly
            ' Cleared first so the baseline holds only the values read below.
            containerPeerGroup.OriginalValues.Clear()
            containerPeerGroup.ContainerPeerGroupID = value.ContainerPeerGroupID
            containerPeerGroup.OriginalValues.Add("ContainerPeerGroupID", value.ContainerPeerGroupID)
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
            ' ToLocalTime treats a time of Unspecified kind as UTC and returns a Local time
            ' unchanged.
            containerPeerGroup.LocalInsertDt = value.InsertDt.ToLocalTime()
            containerPeerGroup.InsertStfpID = value.InsertStfpID
            containerPeerGroup.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
            containerPeerGroup.ModifyDt = value.ModifyDt
            containerPeerGroup.OriginalValues.Add("ModifyDt", value.ModifyDt)
            ' ModifiedDate takes the day of the service time as given, while LocalModifiedDate
            ' takes the day after conversion. For example, 01:00 UTC at an offset of minus five
            ' hours becomes 20:00 local time, so the two dates show different days.
            containerPeerGroup.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
            containerPeerGroup.LocalModifiedDt = value.ModifyDt.ToLocalTime
            containerPeerGroup.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")
            ' Only the modifier is resolved to a name; InsertStfpID stays an id.
            containerPeerGroup.ModifyStfpID = value.ModifyStfpID
            containerPeerGroup.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
            ' An id missing from the map, or a map the login service could not supply, leaves
            ' ModifiedUserName as an empty string.
            containerPeerGroup.ModifiedUserName = GetUserName(value.ModifyStfpID)

            Return containerPeerGroup
        End Function

    End Class
End Namespace
