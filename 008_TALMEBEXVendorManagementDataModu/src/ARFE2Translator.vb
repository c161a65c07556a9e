' Converts a record between the client-side cARFE2 entity and the service-side ARFE2 object, in
' both directions, through the two overrides of EntityMapperTranslator. BusinessToService copies
' each field across and sets the insert and modify audit fields to the current staff id and UTC
' time when the entity is new or changed. ServiceToBusiness copies the fields back, records each
' loaded value in OriginalValues, and fills display-only fields such as local-time dates and the
' modifying user's name. The staff id and the id-to-name dictionary come from the constructor, or
' else from a LoginService created when needed.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface.Services

Public Class ARFE2Translator
   Inherits EntityMapperTranslator(Of cARFE2, TALMEBEX.Services.VendorManagement.BusinessObjects.ARFE2)

#Region "Public Properties"

     ''' <summary>
     ''' Staff id used for the audit fields. A value set here is used by later BusinessToService
     ''' calls; leaving it at Guid.Empty makes GetStfpID ask the login service instead.
     ''' </summary>
     Public Overridable Property StfpID As Guid
         Get
             Return _stfpId
         End Get
         Set(value As Guid)
             _stfpId = value
         End Set
     End Property

#End Region

#Region " Declarations "
     ''' <summary>
     ''' Guid.Empty, the default left by the parameterless constructor, means the id is looked up
     ''' instead of used.
     ''' </summary>
     Private _stfpId As Guid
     ''' <summary>
     ''' Id-to-name map for ModifiedUserName. It stays Nothing until the constructor supplies it or
     ''' GetUserName loads it; once loaded it is reused for every later entity translated by this
     ''' instance.
     ''' </summary>
     Private _users As Dictionary(Of Guid, String)
#End Region

#Region " Constructors "

     ''' <summary>
     ''' Both fields keep their defaults, so every staff id and user name comes from the login
     ''' service.
     ''' </summary>
     Public Sub New()
         MyBase.New()
     End Sub

     ''' <summary>
     ''' Passing both values up front means no LoginService has to be created during translation.
     ''' </summary>
     Public Sub New(stfpId As Guid, users As Dictionary(Of Guid, String))
         _stfpId = stfpId
         _users = users
     End Sub


#End Region

#Region " Private Methods "
     ''' <summary>
     ''' Returns the stored id unless it is empty. In that case a new LoginService is created on
     ''' every call and nothing is cached, so a new entity in BusinessToService causes two lookups.
     ''' </summary>
     Private Function GetStfpID() As Guid
         Dim _currentStfpID As Guid = Guid.Empty
         If _stfpId.Equals(New Guid()) OrElse _stfpId.Equals(Guid.Empty) Then
             Dim _loginService As ILoginService = New LoginController.Services.LoginService()
             _currentStfpID = _loginService.GetStfpID()
         Else
             _currentStfpID = _stfpId
         End If
         Return _currentStfpID
     End Function

     ''' <summary>
     ''' Loads the name map only while _users is Nothing, so a map returned once is kept. An id that
     ''' is not a key, such as an empty ModifyStfpID, yields String.Empty rather than an error.
     ''' </summary>
     Private Function GetUserName(id As System.Guid) As String
         Dim _userName As String = String.Empty
         If _users Is Nothing Then
             Dim _loginService As ILoginService = New LoginController.Services.LoginService()
             _users = _loginService.GetUserNames()
         End If
         If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
             _userName = _users(id)
         End If
         Return _userName
     End Function

#End Region

#Region " Overriden Members "

     ''' <summary>
     ''' Builds a fresh service object. Plain fields are copied unchanged, while the four audit
     ''' fields depend on the isNew and isChanged flags.
     ''' </summary>
     Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cARFE2) As TALMEBEX.Services.VendorManagement.BusinessObjects.ARFE2
         Dim _businessObject As New TALMEBEX.Services.VendorManagement.BusinessObjects.ARFE2

         _businessObject.isNew = value.isNew
         _businessObject.isChanged = value.isChanged
         _businessObject.ID = value.ID
         _businessObject.ARFD4_ID = value.ARFD4_ID
         _businessObject.CategoryNr = value.CategoryNr
         _businessObject.SubCategoryNr = value.SubCategoryNr
         _businessObject.PurchasedUnits = value.PurchasedUnits
         _businessObject.DP_ID = value.DP_ID
         _businessObject.DPI_ID = value.DPI_ID
         _businessObject.ClaimedAmt = value.ClaimedAmt
         _businessObject.PaidAmt = value.PaidAmt
         _businessObject.MRCCd = value.MRCCd
         _businessObject.OrigAddSeqNr = value.OrigAddSeqNr
         _businessObject.ItemDiscountAmt = value.ItemDiscountAmt
         _businessObject.UPCPLULength = value.UPCPLULength
         _businessObject.IncludeVenAdjIn = value.IncludeVenAdjIn
         _businessObject.HRVACd = value.HRVACd
         _businessObject.PriceAmt = value.PriceAmt
         _businessObject.StandardDeviation = value.StandardDeviation

         ' For a new entity, InsertStfpID comes from GetStfpID and InsertDt is the current UTC
         ' time. An existing entity sends back the insert values it was loaded with.
         If value.isNew Then
             _businessObject.InsertStfpID = GetStfpID()
         Else
             _businessObject.InsertStfpID = value.InsertStfpID
         End If

         If value.isNew Then
             _businessObject.InsertDt = Date.UtcNow
         Else
             _businessObject.InsertDt = value.InsertDt
         End If

         ' Modify stamps are refreshed when the entity is new or changed. An unchanged existing
         ' entity passes its loaded ModifyStfpID and ModifyDt through untouched, so saving it
         ' leaves its audit trail as it was.
         If value.isChanged Or value.isNew Then
             _businessObject.ModifyStfpID = GetStfpID()
         Else
             _businessObject.ModifyStfpID = value.ModifyStfpID
         End If

         If value.isChanged Or value.isNew Then
             _businessObject.ModifyDt = Date.UtcNow
         Else
             _businessObject.ModifyDt = value.ModifyDt
         End If

         _businessObject.UPCPLUDesc = value.UPCPLUDesc
         _businessObject.DisplayFoodCategoryDescription = value.DisplayFoodCategoryDescription
         _businessObject.DisplayFoodSubcategoryDescription = value.DisplayFoodSubcategoryDescription
         _businessObject.MRCCodeDescription = value.MRCCodeDescription
         _businessObject.RequestedUnits = value.RequestedUnits
         Return _businessObject
     End Function

     ''' <summary>
     ''' Builds the client entity and, next to each field, an OriginalValues entry keyed by the
     ''' property name and holding the value exactly as received. Clearing first means the snapshot
     ''' holds only what is added here.
     ''' </summary>
     Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.ARFE2) As cARFE2
         Dim _entity As New cARFE2

         'Clear the default original value
         _entity.OriginalValues.Clear()

         _entity.ID = value.ID
         _entity.OriginalValues.Add("ID", value.ID)

         _entity.ARFD4_ID = value.ARFD4_ID
         _entity.OriginalValues.Add("ARFD4_ID", value.ARFD4_ID)

         _entity.CategoryNr = value.CategoryNr
         _entity.OriginalValues.Add("CategoryNr", value.CategoryNr)

         _entity.SubCategoryNr = value.SubCategoryNr
         _entity.OriginalValues.Add("SubCategoryNr", value.SubCategoryNr)

         _entity.PurchasedUnits = value.PurchasedUnits
         _entity.OriginalValues.Add("PurchasedUnits", value.PurchasedUnits)

         _entity.DP_ID = value.DP_ID
         _entity.OriginalValues.Add("DP_ID", value.DP_ID)

         _entity.DPI_ID = value.DPI_ID
         _entity.OriginalValues.Add("DPI_ID", value.DPI_ID)

         _entity.ClaimedAmt = value.ClaimedAmt
         _entity.OriginalValues.Add("ClaimedAmt", value.ClaimedAmt)

         _entity.PaidAmt = value.PaidAmt
         _entity.OriginalValues.Add("PaidAmt", value.PaidAmt)

         _entity.MRCCd = value.MRCCd
         _entity.OriginalValues.Add("MRCCd", value.MRCCd)

         _entity.OrigAddSeqNr = value.OrigAddSeqNr
         _entity.OriginalValues.Add("OrigAddSeqNr", value.OrigAddSeqNr)

         _entity.ItemDiscountAmt = value.ItemDiscountAmt
         _entity.OriginalValues.Add("ItemDiscountAmt", value.ItemDiscountAmt)

         _entity.UPCPLULength = value.UPCPLULength
         _entity.OriginalValues.Add("UPCPLULength", value.UPCPLULength)

         _entity.IncludeVenAdjIn = value.IncludeVenAdjIn
         _entity.OriginalValues.Add("IncludeVenAdjIn", value.IncludeVenAdjIn)

         _entity.HRVACd = value.HRVACd
         _entity.OriginalValues.Add("HRVACd", value.HRVACd)

         _entity.PriceAmt = value.PriceAmt
         _entity.OriginalValues.Add("PriceAmt", value.PriceAmt)

         _entity.StandardDeviation = value.StandardDeviation
         _entity.OriginalValues.Add("StandardDeviation", value.StandardDeviation)

         _entity.InsertStfpID = value.InsertStfpID
         _entity.OriginalValues.Add("InsertStfpID", value.InsertStfpID)

         _entity.InsertDt = value.InsertDt
         _entity.OriginalValues.Add("InsertDt", value.InsertDt)
         ' LocalInsertDt is a display copy. InsertDt keeps the received value, and that value is
         ' the one BusinessToService sends back.
         _entity.LocalInsertDt = value.InsertDt.ToLocalTime

         _entity.ModifyStfpID = value.ModifyStfpID
         _entity.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
         ' The user name is derived for display and is not added to OriginalValues. It is empty
         ' when the id is not in the map.
         _entity.ModifiedUserName = GetUserName(value.ModifyStfpID)

         _entity.ModifyDt = value.ModifyDt
         _entity.OriginalValues.Add("ModifyDt", value.ModifyDt)
         ' ModifiedDate formats the raw value, while LocalModifiedDate converts it first. For
         ' example, a ModifyDt of 02:00 UTC viewed in a zone five hours behind gives a
         ' LocalModifiedDate one day earlier than ModifiedDate.
         _entity.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
         _entity.LocalModifiedDt = value.ModifyDt.ToLocalTime()
         _entity.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

         _entity.UPCPLUDesc = value.UPCPLUDesc
         _entity.OriginalValues.Add("UPCPLUDesc", value.UPCPLUDesc)

         _entity.DisplayFoodCategoryDescription = value.DisplayFoodCategoryDescription
         _entity.OriginalValues.Add("DisplayFoodCategoryDescription", value.DisplayFoodCategoryDescription)

         _entity.DisplayFoodSubcategoryDescription = value.DisplayFoodSubcategoryDescription
         _entity.OriginalValues.Add("DisplayFoodSubcategoryDescription", value.DisplayFoodSubcategoryDescription)

         _entity.MRCCodeDescription = value.MRCCodeDescription
         _entity.OriginalValues.Add("MRCCodeDescription", value.MRCCodeDescription)

         _entity.RequestedUnits = value.RequestedUnits
         _entity.OriginalValues.Add("RequestedUnits", value.RequestedUnits)
         Return _entity
     End Function

#End Region

 End Class
