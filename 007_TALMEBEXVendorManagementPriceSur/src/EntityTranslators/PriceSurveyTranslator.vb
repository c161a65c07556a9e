' Translates one price survey between the client cPriceSurvey and the service PriceSurvey, along
' with its survey result and survey vendor child lists. Going to the service, it fills in audit
' fields from the entity's isNew and isChanged flags, using a staff ID that is either given to the
' translator or fetched from the login service. Coming back, it copies each field, records its
' loaded value in OriginalValues, and adds display values: the modifying user's name, local-time
' dates and formatted date strings. User names come from a dictionary that is passed in or loaded
' from the login service the first time one is needed.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports VM = TALMEBEX.Services.VendorManagement
Imports LoginInterface = TALMEBEX.LoginController.Interface.Services
Imports Services2 = TALMEBEX.LoginController.Services

Namespace EntityTranslators
    Public Class PriceSurveyTranslator
        Inherits EntityMapperTranslator(Of cPriceSurvey, VM.BusinessObjects.PriceSurvey)

        ''' <summary>
        ''' Staff ID written into the insert and modify audit fields; when left at Guid.Empty,
        ''' GetStfpID fetches one from the login service.
        ''' </summary>
        Private _stfpId As Guid
        ''' <summary>
        ''' Maps staff IDs to user names for ModifiedUserName; loaded on first use when not
        ''' supplied.
        ''' </summary>
        Private _users As Dictionary(Of Guid, String)

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Supplying both values lets a caller share one staff ID and one user map across many
        ''' translations without repeated login-service calls.
        ''' </summary>
        Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
            Me._stfpId = stfpId
            Me._users = users
        End Sub

        Public Overridable Property StfpID() As Guid
            Get
                Return Me._stfpId
            End Get
            Set(ByVal value As Guid)
                Me._stfpId = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the stored staff ID if set, otherwise a new LoginService's GetStfpID; each call
        ''' with no stored ID queries again.
        ''' </summary>
        Private Function GetStfpID() As Guid
            Dim sid As Guid = Guid.Empty

            If (Me._stfpId = Nothing OrElse Me._stfpId = Guid.Empty) Then
                sid = CType(New Services2.LoginService, LoginInterface.ILoginService).GetStfpID()
            Else
                sid = Me._stfpId
            End If

            Return sid
        End Function

        ''' <summary>
        ''' Looks up a display name for a staff ID, returning an empty string when the ID is
        ''' unknown. The map is loaded once, then reused by later calls on this translator.
        ''' </summary>
        Private Function GetUserName(ByVal id As Guid) As String
            Dim sn As String = String.Empty

            If Me._users Is Nothing Then
                Dim tempService As LoginInterface.ILoginService = New Services2.LoginService()
                Me._users = tempService.GetUserNames()
            End If

            ' If the login service also returned Nothing, the lookup yields an empty string, and
            ' the next call tries the load again.
            If Not Me._users Is Nothing AndAlso Me._users.ContainsKey(id) Then
                sn = Me._users.Item(id)
            End If

            Return sn
        End Function

        ''' <summary>
        ''' Copies the survey fields and sets the audit fields, then translates both child lists;
        ''' both child lists must be non-null because ToArray is called on them.
        ''' </summary>
        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cPriceSurvey) As VM.BusinessObjects.PriceSurvey
            Dim pricesurveyEntity = New VM.BusinessObjects.PriceSurvey
            pricesurveyEntity.isNew = value.isNew
            pricesurveyEntity.isChanged = value.isChanged
            pricesurveyEntity.ID = value.ID
            pricesurveyEntity.SL_ID = value.SL_ID
            pricesurveyEntity.Name = value.Name
            pricesurveyEntity.DueDt = value.DueDt
            pricesurveyEntity.TypeCd = value.TypeCd
            pricesurveyEntity.PrintIn = value.PrintIn
            pricesurveyEntity.Status = value.Status
            ' Audit example: a new survey gets InsertStfpID, ModifyStfpID, InsertDt and ModifyDt
            ' all set here, the dates from separate Date.UtcNow reads. A changed survey keeps its
            ' insert pair and refreshes only the modify pair. An untouched survey passes all four
            ' through unchanged.
            If value.isNew Then
                pricesurveyEntity.InsertStfpID = Me.GetStfpID()
            Else
                pricesurveyEntity.InsertStfpID = value.InsertStfpID
            End If
            If value.isNew Then
                pricesurveyEntity.InsertDt = Date.UtcNow
            Else
                pricesurveyEntity.InsertDt = value.InsertDt
            End If
            ' A new entity counts as modified as well, so its modify fields match the insert
            ' fields instead of being left empty.
            If value.isChanged Or value.isNew Then
                pricesurveyEntity.ModifyStfpID = Me.GetStfpID()
            Else
                pricesurveyEntity.ModifyStfpID = value.ModifyStfpID
            End If
            If value.isChanged Or value.isNew Then
                pricesurveyEntity.ModifyDt = Date.UtcNow
            Else
                pricesurveyEntity.ModifyDt = value.ModifyDt
            End If

            ' Result and vendor children each go through Translate, with their deleted lists kept
            ' in separate fields.
            pricesurveyEntity.SurveyResultList = service.Translate(Of VM.BusinessObjects.SurveyResult())(value.cSurveyResultList.ToArray)
            pricesurveyEntity.SurveyResultDeletedList = service.Translate(Of VM.BusinessObjects.SurveyResult())(value.cSurveyResultDeletedList.ToArray)

            pricesurveyEntity.SurveyVendorList = service.Translate(Of VM.BusinessObjects.SurveyVendor())(value.cSurveyVendorList.ToArray)
            pricesurveyEntity.SurveyVendorDeletedList = service.Translate(Of VM.BusinessObjects.SurveyVendor())(value.cSurveyVendorDeletedList.ToArray)

            Return pricesurveyEntity
        End Function

        ''' <summary>
        ''' Builds the client object from service data, recording each stored field in
        ''' OriginalValues under its property name. Derived display fields (local times, date
        ''' strings, user name) are not recorded there.
        ''' </summary>
        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VM.BusinessObjects.PriceSurvey) As cPriceSurvey
            Dim business = New cPriceSurvey
            ' Cleared first, so the snapshot holds only the values loaded here; the Add calls
            ' below would otherwise throw if a key already existed.
            business.OriginalValues.Clear()
            business.ID = value.ID
            business.OriginalValues.Add("ID", value.ID)
            business.SL_ID = value.SL_ID
            business.OriginalValues.Add("SL_ID", value.SL_ID)
            business.Name = value.Name
            business.OriginalValues.Add("Name", value.Name)
            business.DueDt = value.DueDt
            business.OriginalValues.Add("DueDt", value.DueDt)
            business.TypeCd = value.TypeCd
            business.OriginalValues.Add("TypeCd", value.TypeCd)
            business.PrintIn = value.PrintIn
            business.OriginalValues.Add("PrintIn", value.PrintIn)
            business.Status = value.Status
            business.OriginalValues.Add("Status", value.Status)
            business.InsertStfpID = value.InsertStfpID
            business.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
            business.InsertDt = value.InsertDt
            business.OriginalValues.Add("InsertDt", value.InsertDt)
            ' ToLocalTime treats a DateTime whose Kind is Unspecified as UTC, which matches the
            ' Date.UtcNow values that BusinessToService writes.
            business.LocalInsertDt = value.InsertDt.ToLocalTime()
            business.ModifyStfpID = value.ModifyStfpID
            business.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
            business.ModifiedUserName = Me.GetUserName(value.ModifyStfpID)
            business.ModifyDt = value.ModifyDt
            business.OriginalValues.Add("ModifyDt", value.ModifyDt)
            ' ModifiedDate formats the raw stored value while LocalModifiedDate formats the
            ' local-time value, so near midnight the two can show different days; the "/" in the
            ' format becomes the current culture's date separator.
            business.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
            business.LocalModifiedDt = value.ModifyDt.ToLocalTime()
            business.LocalModifiedDate = value.ModifyDt.ToLocalTime().ToString("MM/dd/yyyy")

            ' Child lists are wrapped in new ClientLists the same way the dataset translator wraps
            ' its collections.
            Dim tempcSurveyResultList = service.Translate(Of cSurveyResult())(value.SurveyResultList)
            business.cSurveyResultList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cSurveyResult)(tempcSurveyResultList)
            Dim tempcSurveyResultDeletedList = service.Translate(Of cSurveyResult())(value.SurveyResultDeletedList)
            business.cSurveyResultDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cSurveyResult)(tempcSurveyResultDeletedList)

            Dim tempcSurveyVendorList = service.Translate(Of cSurveyVendor())(value.SurveyVendorList)
            business.cSurveyVendorList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cSurveyVendor)(tempcSurveyVendorList)

            Dim tempcSurveyVendorDeletedList = service.Translate(Of cSurveyVendor())(value.SurveyVendorDeletedList)
            business.cSurveyVendorDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cSurveyVendor)(tempcSurveyVendorDeletedList)

            Return business
        End Function
    End Class
End Namespace
