' Converts vendor operations records between the data module's cVendorOperations entity and the
' service-layer SB.VendorOperations object, with one override per direction, both reached through
' the EntityMapperTranslator base. Going out to the service, every field is copied, and the audit
' fields are stamped with a staff ID and the current UTC time when the entity is flagged new or
' changed. Coming back, each field is copied and also recorded in OriginalValues. Display fields
' are derived along the way: a user name looked up by ModifyStfpID, local times, and date strings.
' The staff ID and the ID-to-name map are held per instance and fetched from LoginService when
' they are not supplied.
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports SB = TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services

Public Class VendorOperationsTranslator
    Inherits EntityMapperTranslator(Of cVendorOperations, SB.VendorOperations)

    ''' <summary>
    ''' Staff ID stamped into the audit fields; while it is Guid.Empty, GetStfpID asks LoginService
    ''' instead, so setting it through StfpID or the constructor overrides that lookup.
    ''' </summary>
    Private _stfpId As Guid
    Public Overridable Property StfpID As Guid
        Get
            Return _stfpId
        End Get
        Set(value As Guid)
            _stfpId = value
        End Set
    End Property

    ''' <summary>
    ''' Map from staff ID to user name used by GetUserName; the parameterless constructor leaves it
    ''' Nothing, it is filled on the first lookup, and after that the same map serves every record
    ''' this instance translates.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)
    ''' <summary>
    ''' Leaves both the staff ID and the user map unset, so both come from LoginService when first
    ''' needed.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Lets a caller supply the staff ID and user map up front so that translating records needs no
    ''' LoginService call; passing Guid.Empty or Nothing falls back to the service for that value.
    ''' </summary>
    Public Sub New(ByVal stfpID As Guid, ByVal users As Dictionary(Of Guid, String))
        Me._stfpId = stfpID
        Me._users = users
    End Sub

    ''' <summary>
    ''' Returns the stored staff ID, or asks a new LoginService each time it is empty; the fetched
    ''' ID is not stored, so translating a new record makes two service calls, one for insert and
    ''' one for modify.
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim g As Guid = Nothing
        ' For a Guid, Nothing is Guid.Empty, so both tests match the same value.
        If Me._stfpId.Equals(Nothing) OrElse Me._stfpId.Equals(Guid.Empty) Then
            Dim service As ILoginService = New LoginService
            g = service.GetStfpID
        Else
            g = Me._stfpId
        End If
        Return g
    End Function

    ''' <summary>
    ''' Looks up the user name for a staff ID, returning an empty string for an ID not in the map or
    ''' when no map could be loaded.
    ''' </summary>
    Private Function GetUserName(ByVal id As Guid) As String
        Dim user As String = String.Empty
        ' Loads the full map once and caches it in _users; if the service returns Nothing, the
        ' load is tried again on the next call.
        If Me._users Is Nothing Then
            Dim service As ILoginService = New LoginService
            Me._users = service.GetUserNames
        End If

        If Me._users IsNot Nothing AndAlso Me._users.ContainsKey(id) Then
            user = Me._users(id)
        End If

        Return user
    End Function

    ''' <summary>
    ''' Builds the service object for saving: the isNew and isChanged flags travel with it, all data
    ''' fields are copied as they are, and only the four audit fields depend on those flags. Display
    ''' fields filled in ServiceToBusiness, such as ModifiedUserName and the local times, are not
    ''' copied back.
    ''' </summary>
    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVendorOperations) As SB.VendorOperations
        Dim result As New SB.VendorOperations()

        result.isNew = value.isNew
        result.isChanged = value.isChanged

        result.ID = value.ID
        result.RecordedDt = value.RecordedDt
        result.Vend_ID = value.Vend_ID
        result.BusinessYearStartDt = value.BusinessYearStartDt
        result.BusinessYearEndDt = value.BusinessYearEndDt
        result.LicenseNr = value.LicenseNr
        result.StateAbbreviation = value.StateAbbreviation
        result.TipStoreTypeCd = value.TipStoreTypeCd
        result.FoodStampID = value.FoodStampID
        result.PriceSurveyPrintIn = value.PriceSurveyPrintIn
        result.ScannersCd = value.ScannersCd
        result.ScansWICFoodsCd = value.ScansWICFoodsCd
        result.EBTLanesNr = value.EBTLanesNr
        result.SundayIn = value.SundayIn
        result.MondayIn = value.MondayIn
        result.TuesdayIn = value.TuesdayIn
        result.WednesdayIn = value.WednesdayIn
        result.ThursdayIn = value.ThursdayIn
        result.FridayIn = value.FridayIn
        result.SaturdayIn = value.SaturdayIn
        result.AllDayIn = value.AllDayIn
        result.SundayBeginTime = value.SundayBeginTime
        result.SundayEndTime = value.SundayEndTime
        result.MondayBeginTime = value.MondayBeginTime
        result.MondayEndTime = value.MondayEndTime
        result.TuesdayBeginTime = value.TuesdayBeginTime
        result.TuesdayEndTime = value.TuesdayEndTime
        result.WednesdayBeginTime = value.WednesdayBeginTime
        result.WednesdayEndTime = value.WednesdayEndTime
        result.ThursdayBeginTime = value.ThursdayBeginTime
        result.ThursdayEndTime = value.ThursdayEndTime
        result.FridayBeginTime = value.FridayBeginTime
        result.FridayEndTime = value.FridayEndTime
        result.SaturdayBeginTime = value.SaturdayBeginTime
        result.SaturdayEndTime = value.SaturdayEndTime
        result.ACHIn = value.ACHIn
        result.ACHDataCd = value.ACHDataCd
        result.ACHBankName = value.ACHBankName
        result.ACHRoutingNumber = value.ACHRoutingNumber
        result.ACHAccountNumber = value.ACHAccountNumber
        result.ForwardInstitutionID = value.ForwardInstitutionID
        result.AcquiringInstitutionID = value.AcquiringInstitutionID
        result.ECRSystemCd = value.ECRSystemCd
        result.Version4In = value.Version4In
        ' Insert audit values are stamped only for a new record; an existing record keeps the
        ' InsertStfpID and InsertDt it was read with.
        If value.isNew Then
            result.InsertStfpID = Me.GetStfpID
        Else
            result.InsertStfpID = value.InsertStfpID
        End If

        If value.isNew Then
            result.InsertDt = DateTime.UtcNow
        Else
            result.InsertDt = value.InsertDt
        End If
        ' Modify audit values are restamped for a new or changed record, so an unchanged existing
        ' record passes all four audit values through untouched; for a new record, InsertDt and
        ' ModifyDt come from separate UtcNow calls and can differ by a few ticks.
        If value.isChanged Or value.isNew Then
            result.ModifyStfpID = Me.GetStfpID
        Else
            result.ModifyStfpID = value.ModifyStfpID
        End If
        If value.isChanged Or value.isNew Then
            result.ModifyDt = DateTime.UtcNow
        Else
            result.ModifyDt = value.ModifyDt
        End If
        result.TimeZone = value.TimeZone
        result.ACHAcctTypeCd = value.ACHAcctTypeCd
        result.APLTypeCd = value.APLTypeCd
        result.FoodDeliveryMethodCd = value.FoodDeliveryMethodCd
        result.RetailCategoryCd = value.RetailCategoryCd
        result.MobileVendorIn = value.MobileVendorIn
        result.OnlineVendorIn = value.OnlineVendorIn
        result.OOOInStoreIn = value.OOOInStoreIn
        result.OOODeliveryIn = value.OOODeliveryIn
        result.OOOCashierIn = value.OOOCashierIn
        result.OOOInternetIn = value.OOOInternetIn
        result.ContractorNm = value.ContractorNm


        Return result
    End Function

    ''' <summary>
    ''' Builds the entity from a service object, setting each field and recording the same value
    ''' under the field's name in OriginalValues as a snapshot of the loaded state; the derived
    ''' display fields below are set but not recorded.
    ''' </summary>
    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As SB.VendorOperations) As cVendorOperations
        Dim result As New cVendorOperations()

        ' Clearing first means the snapshot holds only the values added below.
        result.OriginalValues.Clear()

        result.ID = value.ID
        result.OriginalValues.Add("ID", value.ID)
        result.RecordedDt = value.RecordedDt
        result.OriginalValues.Add("RecordedDt", value.RecordedDt)
        result.Vend_ID = value.Vend_ID
        result.OriginalValues.Add("Vend_ID", value.Vend_ID)
        result.BusinessYearStartDt = value.BusinessYearStartDt
        result.OriginalValues.Add("BusinessYearStartDt", value.BusinessYearStartDt)
        result.BusinessYearEndDt = value.BusinessYearEndDt
        result.OriginalValues.Add("BusinessYearEndDt", value.BusinessYearEndDt)
        result.LicenseNr = value.LicenseNr
        result.OriginalValues.Add("LicenseNr", value.LicenseNr)
        result.StateAbbreviation = value.StateAbbreviation
        result.OriginalValues.Add("StateAbbreviation", value.StateAbbreviation)
        result.TipStoreTypeCd = value.TipStoreTypeCd
        result.OriginalValues.Add("TipStoreTypeCd", value.TipStoreTypeCd)
        result.FoodStampID = value.FoodStampID
        result.OriginalValues.Add("FoodStampID", value.FoodStampID)
        result.PriceSurveyPrintIn = value.PriceSurveyPrintIn
        result.OriginalValues.Add("PriceSurveyPrintIn", value.PriceSurveyPrintIn)
        result.ScannersCd = value.ScannersCd
        result.OriginalValues.Add("ScannersCd", value.ScannersCd)
        result.ScansWICFoodsCd = value.ScansWICFoodsCd
        result.OriginalValues.Add("ScansWICFoodsCd", value.ScansWICFoodsCd)
        result.EBTLanesNr = value.EBTLanesNr
        result.OriginalValues.Add("EBTLanesNr", value.EBTLanesNr)
        result.SundayIn = value.SundayIn
        result.OriginalValues.Add("SundayIn", value.SundayIn)
        result.MondayIn = value.MondayIn
        result.OriginalValues.Add("MondayIn", value.MondayIn)
        result.TuesdayIn = value.TuesdayIn
        result.OriginalValues.Add("TuesdayIn", value.TuesdayIn)
        result.WednesdayIn = value.WednesdayIn
        result.OriginalValues.Add("WednesdayIn", value.WednesdayIn)
        result.ThursdayIn = value.ThursdayIn
        result.OriginalValues.Add("ThursdayIn", value.ThursdayIn)
        result.FridayIn = value.FridayIn
        result.OriginalValues.Add("FridayIn", value.FridayIn)
        result.SaturdayIn = value.SaturdayIn
        result.OriginalValues.Add("SaturdayIn", value.SaturdayIn)
        result.AllDayIn = value.AllDayIn
        result.OriginalValues.Add("AllDayIn", value.AllDayIn)
        result.SundayBeginTime = value.SundayBeginTime
        result.OriginalValues.Add("SundayBeginTime", value.SundayBeginTime)
        result.SundayEndTime = value.SundayEndTime
        result.OriginalValues.Add("SundayEndTime", value.SundayEndTime)
        result.MondayBeginTime = value.MondayBeginTime
        result.OriginalValues.Add("MondayBeginTime", value.MondayBeginTime)
        result.MondayEndTime = value.MondayEndTime
        result.OriginalValues.Add("MondayEndTime", value.MondayEndTime)
        result.TuesdayBeginTime = value.TuesdayBeginTime
        result.OriginalValues.Add("TuesdayBeginTime", value.TuesdayBeginTime)
        result.TuesdayEndTime = value.TuesdayEndTime
        result.OriginalValues.Add("TuesdayEndTime", value.TuesdayEndTime)
        result.WednesdayBeginTime = value.WednesdayBeginTime
        result.OriginalValues.Add("WednesdayBeginTime", value.WednesdayBeginTime)
        result.WednesdayEndTime = value.WednesdayEndTime
        result.OriginalValues.Add("WednesdayEndTime", value.WednesdayEndTime)
        result.ThursdayBeginTime = value.ThursdayBeginTime
        result.OriginalValues.Add("ThursdayBeginTime", value.ThursdayBeginTime)
        result.ThursdayEndTime = value.ThursdayEndTime
        result.OriginalValues.Add("ThursdayEndTime", value.ThursdayEndTime)
        result.FridayBeginTime = value.FridayBeginTime
        result.OriginalValues.Add("FridayBeginTime", value.FridayBeginTime)
        result.FridayEndTime = value.FridayEndTime
        result.OriginalValues.Add("FridayEndTime", value.FridayEndTime)
        result.SaturdayBeginTime = value.SaturdayBeginTime
        result.OriginalValues.Add("SaturdayBeginTime", value.SaturdayBeginTime)
        result.SaturdayEndTime = value.SaturdayEndTime
        result.OriginalValues.Add("SaturdayEndTime", value.SaturdayEndTime)
        result.ACHIn = value.ACHIn
        result.OriginalValues.Add("ACHIn", value.ACHIn)
        result.ACHDataCd = value.ACHDataCd
        result.OriginalValues.Add("ACHDataCd", value.ACHDataCd)
        result.ACHBankName = value.ACHBankName
        result.OriginalValues.Add("ACHBankName", value.ACHBankName)
        result.ACHRoutingNumber = value.ACHRoutingNumber
        result.OriginalValues.Add("ACHRoutingNumber", value.ACHRoutingNumber)
        result.ACHAccountNumber = value.ACHAccountNumber
        result.OriginalValues.Add("ACHAccountNumber", value.ACHAccountNumber)
        result.ForwardInstitutionID = value.ForwardInstitutionID
        result.OriginalValues.Add("ForwardInstitutionID", value.ForwardInstitutionID)
        result.AcquiringInstitutionID = value.AcquiringInstitutionID
        result.OriginalValues.Add("AcquiringInstitutionID", value.AcquiringInstitutionID)
        result.ECRSystemCd = value.ECRSystemCd
        result.OriginalValues.Add("ECRSystemCd", value.ECRSystemCd)
        result.Version4In = value.Version4In
        result.OriginalValues.Add("Version4In", value.Version4In)
        result.InsertStfpID = value.InsertStfpID
        result.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        result.InsertDt = value.InsertDt
        result.OriginalValues.Add("InsertDt", value.InsertDt)
        ' ToLocalTime converts using the machine's time zone and treats a DateTime of unspecified
        ' kind as UTC, which matches the UtcNow stamps written by BusinessToService.
        result.LocalInsertDt = value.InsertDt.ToLocalTime
        result.ModifyStfpID = value.ModifyStfpID
        result.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        ' The first record translated by an instance without a supplied map triggers the map load,
        ' and later records reuse it; an unknown ID yields an empty name.
        result.ModifiedUserName = Me.GetUserName(value.ModifyStfpID)
        result.ModifyDt = value.ModifyDt
        result.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' ModifiedDate is formatted from the UTC value while LocalModifiedDate uses local time, so
        ' near midnight they can name different days: 02:00 UTC in a zone five hours behind is
        ' 21:00 on the previous day locally. The '/' in the pattern is the current culture's date
        ' separator.
        result.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        result.LocalModifiedDt = value.ModifyDt.ToLocalTime
        result.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")
        result.TimeZone = value.TimeZone
        result.OriginalValues.Add("TimeZone", value.TimeZone)
        result.ACHAcctTypeCd = value.ACHAcctTypeCd
        result.OriginalValues.Add("ACHAcctTypeCd", value.ACHAcctTypeCd)
        result.APLTypeCd = value.APLTypeCd
        result.OriginalValues.Add("APLTypeCd", value.APLTypeCd)
        result.FoodDeliveryMethodCd = value.FoodDeliveryMethodCd
        result.OriginalValues.Add("FoodDeliveryMethodCd", value.FoodDeliveryMethodCd)
        result.RetailCategoryCd = value.RetailCategoryCd
        result.OriginalValues.Add("RetailCategoryCd", value.RetailCategoryCd)
        result.MobileVendorIn = value.MobileVendorIn
        result.OriginalValues.Add("MobileVendorIn", value.MobileVendorIn)
        result.OnlineVendorIn = value.OnlineVendorIn
        result.OriginalValues.Add("OnlineVendorIn", value.OnlineVendorIn)
        result.OOOInStoreIn = value.OOOInStoreIn
        result.OriginalValues.Add("OOOInStoreIn", value.OOOInStoreIn)
        result.OOODeliveryIn = value.OOODeliveryIn
        result.OriginalValues.Add("OOODeliveryIn", value.OOODeliveryIn)
        result.OOOCashierIn = value.OOOCashierIn
        result.OriginalValues.Add("OOOCashierIn", value.OOOCashierIn)
        result.OOOInternetIn = value.OOOInternetIn
        result.OriginalValues.Add("OOOInternetIn", value.OOOInternetIn)
        result.ContractorNm = value.ContractorNm
        result.OriginalValues.Add("ContractorNm", value.ContractorNm)

        Return result
    End Function

End Class
