' Converts a price record between the client-side cDetailProductPGReadOnly and the service's
' DetailProductPGReadOnly, in both directions. Loading from the service copies every field,
' records the loaded values in OriginalValues, converts stored times to local time, and adds
' display strings and the modifying user's name. Saving copies the fields back and fills the audit
' data: UTC stamps, plus a user id from GetStfpID, which uses the id given to the constructor or
' asks LoginService. The effective date keeps its stored value unless the user changed it, so an
' unedited date is not shifted by the trip through local time.
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports VM = TALMEBEX.Services.VendorManagement
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.LoginController.Interface.Services

Namespace EntityTranslators
    Public Class DetailProductPGReadOnlyTranslator
        Inherits EntityMapperTranslator(Of cDetailProductPGReadOnly, VM.BusinessObjects.DetailProductPGReadOnly)

        ''' <summary>
        ''' User id written into the audit fields on save. The parameterless constructor leaves it
        ''' empty, and GetStfpID then asks the login service.
        ''' </summary>
        Private _stfpId As Guid
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Supplying both the id and a prepared name map means GetStfpID and GetUserName never need
        ''' the login service.
        ''' </summary>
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
        Private Function GetStfpID() As Guid
            Dim stfpID As Guid = Guid.Empty
            ' For a Guid, Nothing is the default value Guid.Empty, so both tests catch the same
            ' unset case.
            If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
                ' The fallback result is not stored in _stfpId. Each call with no id set therefore
                ' creates a LoginService and asks again, and saving a new record asks twice.
                Dim loginService As ILoginService = New LoginService
                stfpID = loginService.GetStfpID()
            Else
                stfpID = _stfpId
            End If
            Return stfpID
        End Function
        ''' <summary>
        ''' Id-to-name map used for ModifiedUserName. If the constructor got none, it is filled
        ''' lazily on the first lookup.
        ''' </summary>
        Private _users As Dictionary(Of Guid, String)
        Private Function GetUserName(ByVal id As Guid) As String
            Dim ret As String = String.Empty
            If _users Is Nothing Then
                Dim loginService As ILoginService = New LoginService
                ' If the service returns Nothing, _users stays Nothing and the next call tries the
                ' lookup again.
                _users = loginService.GetUserNames()
            End If

            ' An id that is missing from the map yields an empty string rather than an error.
            If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
                ret = _users.Item(id)
            End If
            Return ret
        End Function
        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cDetailProductPGReadOnly) As VM.BusinessObjects.DetailProductPGReadOnly
            Dim detailProductPGReadOnly As New VM.BusinessObjects.DetailProductPGReadOnly
            detailProductPGReadOnly.isNew = value.isNew
            detailProductPGReadOnly.isChanged = value.isChanged
            detailProductPGReadOnly.ID = value.ID
            detailProductPGReadOnly.DP_ID = value.DP_ID
            detailProductPGReadOnly.PG_ID = value.PG_ID
            detailProductPGReadOnly.SubCatLevelIn = value.SubCatLevelIn
            detailProductPGReadOnly.PriceAmt = value.PriceAmt
            detailProductPGReadOnly.StandardDeviation = value.StandardDeviation
            detailProductPGReadOnly.Factor = value.Factor
            ' A new record gets its insert time and inserting user stamped now, in UTC. An
            ' existing record keeps the values it was loaded with.
            If value.isNew Then
                detailProductPGReadOnly.InsertDt = Date.UtcNow
            Else
                detailProductPGReadOnly.InsertDt = value.InsertDt
            End If
            If value.isNew Then
                detailProductPGReadOnly.InsertStfpID = GetStfpID()
            Else
                detailProductPGReadOnly.InsertStfpID = value.InsertStfpID
            End If
            ' Modify data is refreshed when the record is new or changed, so a new record gets
            ' matching insert and modify stamps. An unchanged record passes its loaded values
            ' through.
            If value.isChanged Or value.isNew Then
                detailProductPGReadOnly.ModifyDt = Date.UtcNow
            Else
                detailProductPGReadOnly.ModifyDt = value.ModifyDt
            End If
            If value.isChanged Or value.isNew Then
                detailProductPGReadOnly.ModifyStfpID = GetStfpID()
            Else
                detailProductPGReadOnly.ModifyStfpID = value.ModifyStfpID
            End If

            ' ServiceToBusiness put the raw stored value in EffectiveDtAsSaved and its local form
            ' in EffectiveDt. Example: stored 14:00 UTC in a UTC+2 zone gives EffectiveDt 16:00.
            ' If it is still 16:00, the original 14:00 is sent back; if it was edited to 18:00,
            ' 18:00 is sent as entered.
            If value.EffectiveDtAsSaved.ToLocalTime.Equals(value.EffectiveDt) Then
                detailProductPGReadOnly.EffectiveDt = value.EffectiveDtAsSaved
            Else
                detailProductPGReadOnly.EffectiveDt = value.EffectiveDt
            End If
            Return detailProductPGReadOnly
        End Function

        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VM.BusinessObjects.DetailProductPGReadOnly) As cDetailProductPGReadOnly
            Dim detailProductPGReadOnly As New cDetailProductPGReadOnly
            ' The snapshot starts empty so it holds exactly the values loaded here, each keyed by
            ' its property name.
            detailProductPGReadOnly.OriginalValues.Clear()
            detailProductPGReadOnly.ID = value.ID
            detailProductPGReadOnly.OriginalValues.Add("ID", value.ID)
            detailProductPGReadOnly.DP_ID = value.DP_ID
            detailProductPGReadOnly.OriginalValues.Add("DP_ID", value.DP_ID)
            detailProductPGReadOnly.PG_ID = value.PG_ID
            detailProductPGReadOnly.OriginalValues.Add("PG_ID", value.PG_ID)
            detailProductPGReadOnly.SubCatLevelIn = value.SubCatLevelIn
            detailProductPGReadOnly.OriginalValues.Add("SubCatLevelIn", value.SubCatLevelIn)
            detailProductPGReadOnly.PriceAmt = value.PriceAmt
            detailProductPGReadOnly.OriginalValues.Add("PriceAmt", value.PriceAmt)
            detailProductPGReadOnly.StandardDeviation = value.StandardDeviation
            detailProductPGReadOnly.OriginalValues.Add("StandardDeviation", value.StandardDeviation)
            detailProductPGReadOnly.Factor = value.Factor
            detailProductPGReadOnly.OriginalValues.Add("Factor", value.Factor)
            detailProductPGReadOnly.InsertDt = value.InsertDt
            detailProductPGReadOnly.OriginalValues.Add("InsertDt", value.InsertDt)
            ' The Local* fields are display copies converted to local time, while the plain fields
            ' keep the service value.
            detailProductPGReadOnly.LocalInsertDt = value.InsertDt.ToLocalTime()
            detailProductPGReadOnly.InsertStfpID = value.InsertStfpID
            detailProductPGReadOnly.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
            detailProductPGReadOnly.ModifyDt = value.ModifyDt
            detailProductPGReadOnly.OriginalValues.Add("ModifyDt", value.ModifyDt)
            ' The "/" in this custom format becomes the current culture's date separator.
            ' ModifiedDate uses the unconverted value, so near midnight it can differ by a day
            ' from LocalModifiedDate.
            detailProductPGReadOnly.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
            detailProductPGReadOnly.LocalModifiedDt = value.ModifyDt.ToLocalTime
            detailProductPGReadOnly.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")
            detailProductPGReadOnly.ModifyStfpID = value.ModifyStfpID
            detailProductPGReadOnly.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
            ' The name comes from the modifying user id, not the inserting one.
            detailProductPGReadOnly.ModifiedUserName = GetUserName(value.ModifyStfpID)
            ' The displayed effective date is local, and EffectiveDtAsSaved keeps the raw value
            ' that BusinessToService compares against. EffectiveDtDate is the date part of the raw
            ' value, not of the local one.
            detailProductPGReadOnly.EffectiveDt = value.EffectiveDt.ToLocalTime()
            detailProductPGReadOnly.EffectiveDtAsSaved = value.EffectiveDt
            detailProductPGReadOnly.EffectiveDtDate = value.EffectiveDt.Date
            ' Unlike the other entries, this snapshot entry holds the local-time value, matching
            ' what the EffectiveDt property now holds.
            detailProductPGReadOnly.OriginalValues.Add("EffectiveDt", detailProductPGReadOnly.EffectiveDt)

            Return detailProductPGReadOnly
        End Function


    End Class
End Namespace
