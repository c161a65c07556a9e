' Converts a vendor investigation activity between the client entity cVendorInvestActivity and the
' service object VendorInvestActivity. BusinessToService copies the fields across and stamps the
' audit fields: the insert user and date only for new records, and the modify user and date for
' new or changed ones. ServiceToBusiness copies the values back, records each persisted scalar in
' OriginalValues, and adds local-time and formatted display fields. Child collections in both
' directions are delegated to service.Translate. The staff id (_stfpId) and the user-name
' dictionary (_users) are the shared state, and the two-argument constructor lets a caller supply
' them up front.
#Region " Imports "

Imports TALMEBEX
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.Services.Base
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library.EntityTranslators

#End Region

''' <summary>
''' Translates business object between client code (WIC and business entity) and service format
''' </summary>
Public Class VendorInvestActivityTranslator
    Inherits EntityMapperTranslator(Of cVendorInvestActivity, TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestActivity)

#Region "Private Variables"
    ''' <summary>
    ''' Staff id used to stamp the audit fields; while it equals Guid.Empty, each GetStfpID call
    ''' asks a new LoginService instead.
    ''' </summary>
    Dim _stfpId As Guid
    ''' <summary>
    ''' Maps staff ids to user names; if Nothing, it is filled on the first GetUserName call and
    ''' reused for the rest of this translator's life.
    ''' </summary>
    Dim _users As Dictionary(Of Guid, String)
#End Region

#Region "Constructors"
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Passing a staff id and a user dictionary lets translation skip the LoginService lookups in
    ''' GetStfpID and GetUserName.
    ''' </summary>
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        Me.New()
        _stfpId = stfpId
        _users = users

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Changing this after construction affects only records translated afterwards, since GetStfpID
    ''' reads the field on every call.
    ''' </summary>
    Public Overridable Property StfpID() As Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal value As Guid)
            _stfpId = value
        End Set
    End Property

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' The result is not cached, so with no staff id set, a new record causes two LoginService
    ''' lookups in BusinessToService (insert and modify stamps).
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim stfpId As Guid = Guid.Empty

        If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
            Dim loginService As ILoginService = New LoginController.Services.LoginService
            stfpId = loginService.GetStfpID()
        Else
            stfpId = _stfpId
        End If

        Return stfpId
    End Function

    ''' <summary>
    ''' Returns String.Empty when the id is not in the dictionary or no dictionary could be
    ''' obtained.
    ''' </summary>
    Private Function GetUserName(ByVal id As System.Guid) As String
        Dim value As String = String.Empty

        ' if the _users collection has not been set, lookup the users
        If _users Is Nothing Then
            ' Retrieve username from the login controller
            Dim loginService As ILoginService = New LoginController.Services.LoginService
            ' If the login service returns Nothing, _users stays Nothing and the next call tries
            ' again.
            _users = loginService.GetUserNames()
        End If

        ' The ContainsKey guard avoids the KeyNotFoundException the indexer would throw for an
        ' unknown id.
        If Not _users Is Nothing AndAlso _users.ContainsKey(id) Then
            value = _users(id)
        End If

        Return value
    End Function

#End Region

#Region " Overridden Methods "

    ''' <summary>
    ''' Converts business object into its WCF service class equivalent.
    ''' </summary>
    ''' <param name="service">EntityTranslatorService interface passed in from controller when ToService() is called.</param>
    ''' <param name="value">Business entity to be converted.</param>
    ''' <returns>WCF service class representing business entity passed in.</returns>
    ''' <remarks>This function has to be overridden when the property types do not match between the entity class and the proxy class.</remarks>
    Protected Overrides Function BusinessToService(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As cVendorInvestActivity) As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestActivity

        ' A fresh service object is built each time, so nothing from earlier translations carries
        ' over.
        Dim serviceObj As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestActivity = New TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestActivity

        ' The flags are copied unchanged and also decide below which audit fields are stamped and
        ' which pass through.
        serviceObj.isNew = value.isNew
        serviceObj.isChanged = value.isChanged

        serviceObj.ID = value.ID
        serviceObj.VInv_ID = value.VInv_ID
        serviceObj.BuyDt = value.BuyDt
        serviceObj.OutcomeCd = value.OutcomeCd
        serviceObj.ActivityTypeCd = value.ActivityTypeCd
        serviceObj.AuditStartDt = value.AuditStartDt
        serviceObj.AuditEndDt = value.AuditEndDt

        ' stf.id for the createing user
        If value.isNew Then
            ' For a new record the creator is the current staff id; an existing record keeps its
            ' stored creator, so saving an edit never rewrites it.
            serviceObj.InsertStfpID = GetStfpID()
        Else
            serviceObj.InsertStfpID = value.InsertStfpID
        End If

        ' create date
        If value.isNew Then
            ' Stamped in UTC; ServiceToBusiness converts it back to local time for display.
            serviceObj.InsertDt = DateTime.UtcNow
        Else
            serviceObj.InsertDt = value.InsertDt
        End If

        ' stf.id for the modification user
        If value.isChanged Or value.isNew Then
            ' Example: with isNew False and isChanged True, InsertStfpID and InsertDt come from
            ' the entity, while ModifyStfpID and ModifyDt are restamped. With both flags False,
            ' all four pass through untouched.
            serviceObj.ModifyStfpID = GetStfpID()
        Else
            serviceObj.ModifyStfpID = value.ModifyStfpID
        End If

        ' modify date
        If value.isChanged Or value.isNew Then
            ' Uses the same UTC clock as InsertDt, but the two reads are separate, so a new
            ' record's InsertDt and ModifyDt can differ slightly.
            serviceObj.ModifyDt = DateTime.UtcNow
        Else
            serviceObj.ModifyDt = value.ModifyDt
        End If
        serviceObj.Comments = value.Comments

        ' ToArray is called on every child list and deleted list, so none of them may be Nothing
        ' here. Each array is converted by service.Translate into the matching service array type.
        serviceObj.VendorInvestFIList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestFI())(value.cVendorInvestFIList.ToArray)
        serviceObj.VendorInvestFIDeletedList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestFI())(value.cVendorInvestFIDeletedList.ToArray)
        serviceObj.VendorInvestFoodList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestFood())(value.cVendorInvestFoodList.ToArray)
        serviceObj.VendorInvestFoodDeletedList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestFood())(value.cVendorInvestFoodDeletedList.ToArray)
        serviceObj.VendorInvestActionList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestAction())(value.cVendorInvestActionList.ToArray)
        serviceObj.VendorInvestActionDeletedList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestAction())(value.cVendorInvestActionDeletedList.ToArray)
        serviceObj.ComplianceBuyChecklistList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.ComplianceBuyChecklist())(value.cComplianceBuyChecklistList.ToArray)
        serviceObj.ComplianceBuyChecklistDeletedList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.ComplianceBuyChecklist())(value.cComplianceBuyChecklistDeletedList.ToArray)
        serviceObj.VendorInvActViolationList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvActViolation())(value.cVendorInvActViolationList.ToArray)
        serviceObj.VendorInvActViolationDeletedList = service.Translate(Of TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvActViolation())(value.cVendorInvActViolationDeletedList.ToArray)

        Return serviceObj

    End Function

    ''' <summary>
    ''' Converts WCF service class into its business object equivalent.
    ''' </summary>
    ''' <param name="service">EntityTranslatorService interface passed in from controller when ToBusiness() is called.</param>
    ''' <param name="value">Service class to be converted.</param>
    ''' <returns>Business entity representing service class passed in.</returns>
    ''' <remarks>This function has to be overridden when the property types do not match between the entity class and the proxy class.</remarks>
    Protected Overrides Function ServiceToBusiness(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestActivity) As cVendorInvestActivity

        ' Reverse of BusinessToService: no audit stamping happens here; all stored audit values
        ' are copied as received.
        Dim bizEntity As cVendorInvestActivity = New cVendorInvestActivity

        ' This starts the OriginalValues collection for Concurrency checking.
        bizEntity.OriginalValues.Clear()

        bizEntity.ID = value.ID
        ' Each persisted scalar is recorded under its own property name with the value as
        ' received. The derived display fields below are not recorded.
        bizEntity.OriginalValues.Add("ID", value.ID)

        bizEntity.VInv_ID = value.VInv_ID
        bizEntity.OriginalValues.Add("VInv_ID", value.VInv_ID)

        bizEntity.BuyDt = value.BuyDt
        bizEntity.OriginalValues.Add("BuyDt", value.BuyDt)

        bizEntity.OutcomeCd = value.OutcomeCd
        bizEntity.OriginalValues.Add("OutcomeCd", value.OutcomeCd)

        bizEntity.ActivityTypeCd = value.ActivityTypeCd
        bizEntity.OriginalValues.Add("ActivityTypeCd", value.ActivityTypeCd)

        bizEntity.AuditStartDt = value.AuditStartDt
        bizEntity.OriginalValues.Add("AuditStartDt", value.AuditStartDt)

        bizEntity.AuditEndDt = value.AuditEndDt
        bizEntity.OriginalValues.Add("AuditEndDt", value.AuditEndDt)

        bizEntity.InsertStfpID = value.InsertStfpID
        bizEntity.OriginalValues.Add("InsertStfpID", value.InsertStfpID)

        bizEntity.InsertDt = value.InsertDt
        bizEntity.OriginalValues.Add("InsertDt", value.InsertDt)
        ' ToLocalTime treats a value whose Kind is Unspecified as UTC, which matches the UtcNow
        ' stamps written by BusinessToService.
        bizEntity.LocalInsertDt = value.InsertDt.ToLocalTime

        bizEntity.ModifyStfpID = value.ModifyStfpID
        bizEntity.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        ' Resolved through the shared dictionary; an unknown id gives an empty name rather than an
        ' error.
        bizEntity.ModifiedUserName = GetUserName(value.ModifyStfpID)

        bizEntity.ModifyDt = value.ModifyDt
        bizEntity.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' Formatted from the raw UTC value, while LocalModifiedDate uses local time, so the two
        ' can disagree. Example: 02:00 UTC viewed in a zone five hours behind gives ModifiedDate
        ' one day later than LocalModifiedDate. The "/" in the format is the culture's date
        ' separator.
        bizEntity.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")

        bizEntity.LocalModifiedDt = value.ModifyDt.ToLocalTime()
        bizEntity.LocalModifiedDate = value.ModifyDt.ToLocalTime().ToString("MM/dd/yyyy")
        bizEntity.Comments = value.Comments
        bizEntity.OriginalValues.Add("Comments", value.Comments)

        ' Each translated array is wrapped in a new ClientList, replacing whatever lists the new
        ' entity was created with.
        bizEntity.cVendorInvestFIList = New ClientList(Of cVendorInvestFI)(service.Translate(Of cVendorInvestFI())(value.VendorInvestFIList))
        bizEntity.cVendorInvestFIDeletedList = New ClientList(Of cVendorInvestFI)(service.Translate(Of cVendorInvestFI())(value.VendorInvestFIDeletedList))
        bizEntity.cVendorInvestFoodList = New ClientList(Of cVendorInvestFood)(service.Translate(Of cVendorInvestFood())(value.VendorInvestFoodList))
        bizEntity.cVendorInvestFoodDeletedList = New ClientList(Of cVendorInvestFood)(service.Translate(Of cVendorInvestFood())(value.VendorInvestFoodDeletedList))
        bizEntity.cVendorInvestActionList = New ClientList(Of cVendorInvestAction)(service.Translate(Of cVendorInvestAction())(value.VendorInvestActionList))
        bizEntity.cVendorInvestActionDeletedList = New ClientList(Of cVendorInvestAction)(service.Translate(Of cVendorInvestAction())(value.VendorInvestActionDeletedList))
        bizEntity.cComplianceBuyChecklistList = New ClientList(Of cComplianceBuyChecklist)(service.Translate(Of cComplianceBuyChecklist())(value.ComplianceBuyChecklistList))
        bizEntity.cComplianceBuyChecklistDeletedList = New ClientList(Of cComplianceBuyChecklist)(service.Translate(Of cComplianceBuyChecklist())(value.ComplianceBuyChecklistDeletedList))
        bizEntity.cVendorInvActViolationList = New ClientList(Of cVendorInvActViolation)(service.Translate(Of cVendorInvActViolation())(value.VendorInvActViolationList))
        bizEntity.cVendorInvActViolationDeletedList = New ClientList(Of cVendorInvActViolation)(service.Translate(Of cVendorInvActViolation())(value.VendorInvActViolationDeletedList))

        Return bizEntity

    End Function

#End Region


End Class
