' Translates vendor selection-criteria checklist records between the business entity and the
' service object, in both directions. BusinessToService copies the data fields and stamps the
' audit fields. New records get an insert user and time, and new or changed records get a modify
' user and time, with the user from GetStfpID and the time as UTC now. ServiceToBusiness copies
' each field back and records each loaded value in OriginalValues under its property name. It also
' adds display values: the modifier's name from GetUserName and local-time copies of the dates.
Imports TALMEBEX.Services.Base
Imports TALMEBEX.Infrastructure
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Library.DataEntities
Imports TALMEBEX.VendorManagement.DataModule
Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services

Public Class SelectionCriteriaChecklistTranslator
    Inherits EntityMapperTranslator(Of cSelectionCriteriaChecklist, SelectionCriteriaChecklist)

#Region "Private Value"
    ''' <summary>
    ''' Acting user id for audit stamps; Guid.Empty makes GetStfpID ask LoginService instead.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' Map from user id to display name; Nothing until passed to the constructor or loaded by the
    ''' first GetUserName call.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)
#End Region

#Region "Constructor"

    ''' <summary>
    ''' initiate translator object
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' initiate translator object
    ''' </summary>
    ''' <param name="stfpId">user id</param>
    ''' <param name="users">list of user</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        ' A non-empty id here is used for every audit stamp, so LoginService is not asked for the
        ' user.
        _stfpId = stfpId
        ' The caller's dictionary is kept by reference, so later changes to it show in name
        ' lookups; passing Nothing defers loading to the first lookup.
        _users = users

    End Sub
#End Region

#Region "Property"

    ''' <summary>
    ''' Gets or sets the Stfp identifier.
    ''' </summary>
    ''' <value>
    ''' The Stfp identifier.
    ''' </value>
    ''' <remarks></remarks>
    Public Overridable Property StfpID() As Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal value As Guid)
            ' Setting Guid.Empty brings back the LoginService fallback in GetStfpID.
            _stfpId = value
        End Set
    End Property


#End Region

#Region "Function"

    ''' <summary>
    ''' Gets the user id.
    ''' </summary>
    ''' <returns>user id</returns>
    ''' <remarks></remarks>
    Private Function GetStfpID() As Guid
        Dim returnID As Guid = Guid.Empty

        ' Only an empty id leads to the service call. A new LoginService is created each time and
        ' its result is not stored, so a new record costs two calls, one for the insert stamp and
        ' one for the modify stamp.
        If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
            Dim svcUserAccess As ILoginService = New TALMEBEX.LoginController.Services.LoginService
            returnID = svcUserAccess.GetStfpID

        Else
            returnID = _stfpId

        End If

        Return returnID
    End Function

    ''' <summary>
    ''' Gets the name of the user.
    ''' </summary>
    ''' <param name="id">user id</param>
    ''' <returns> user name</returns>
    ''' <remarks></remarks>
    Private Function GetUserName(ByVal id As Guid) As String
        Dim name As String = String.Empty

        ' Loads the whole map once and reuses it for later lookups; if the service returns
        ' Nothing, the load is tried again on the next call.
        If _users Is Nothing Then
            Dim svcLogin As ILoginService = New TALMEBEX.LoginController.Services.LoginService
            _users = svcLogin.GetUserNames()
        End If
        If _users IsNot Nothing Then
            ' An id missing from the map, such as Guid.Empty, yields String.Empty rather than an
            ' error.
            If _users.ContainsKey(id) Then
                name = _users(id)
            End If
        End If
        Return name
    End Function
#End Region

#Region "Mapping Method"

    ''' <summary>
    ''' Mapping Business Entity SelectionCriteriaChecklist to Service Object SelectionCriteriaChecklist.
    ''' </summary>
    ''' <param name="service">Entity Translator Service Interface</param>
    ''' <param name="value">Business Entity SelectionCriteriaChecklist</param>
    ''' <returns>Service Object SelectionCriteriaChecklist after mapping</returns>
    ''' <remarks></remarks>
    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cSelectionCriteriaChecklist) As SelectionCriteriaChecklist

        Dim result As SelectionCriteriaChecklist = New SelectionCriteriaChecklist


        result.isNew = value.isNew
        result.isChanged = value.isChanged
        result.ID = value.ID
        result.VApp_ID = value.VApp_ID
        result.ChecklistCd = value.ChecklistCd
        result.ChecklistIn = value.ChecklistIn

        ' For an existing record the stored creator and creation time pass through untouched, so
        ' an edit never rewrites who inserted it.
        If value.isNew Then
            result.InsertStfpID = GetStfpID()
        Else
            result.InsertStfpID = value.InsertStfpID
        End If

        If value.isNew Then
            result.InsertDt = Date.UtcNow
        Else
            result.InsertDt = value.InsertDt
        End If

        ' Example: with isNew False and isChanged True, InsertStfpID and InsertDt come from the
        ' entity, but the current user and UTC now are stamped here; with both flags False, all
        ' four audit values are copied unchanged.
        If value.isChanged = True Or value.isNew = True Then
            result.ModifyStfpID = GetStfpID()
        Else
            result.ModifyStfpID = value.ModifyStfpID
        End If

        If value.isChanged = True Or value.isNew = True Then
            ' UtcNow is read separately here and for InsertDt, so on a new record the two times
            ' can differ slightly.
            result.ModifyDt = Date.UtcNow
        Else
            result.ModifyDt = value.ModifyDt
        End If

        Return result
    End Function

    ''' <summary>
    ''' Mapping Service Object SelectionCriteriaChecklist to Business Entity SelectionCriteriaChecklist.
    ''' </summary>
    ''' <param name="service">Entity Translator Service Interface</param>
    ''' <param name="value">Service Object SelectionCriteriaChecklist</param>
    ''' <returns>Business Entity SelectionCriteriaChecklist after mapping</returns>
    ''' <remarks></remarks>
    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As SelectionCriteriaChecklist) As cSelectionCriteriaChecklist

        Dim result As cSelectionCriteriaChecklist = New cSelectionCriteriaChecklist

        ' Starts the snapshot empty so that it holds only the keys added below.
        result.OriginalValues.Clear()


        result.ID = value.ID
        result.OriginalValues.Add("ID", value.ID)

        result.VApp_ID = value.VApp_ID
        result.OriginalValues.Add("VApp_ID", value.VApp_ID)

        result.ChecklistCd = value.ChecklistCd
        result.OriginalValues.Add("ChecklistCd", value.ChecklistCd)

        result.ChecklistIn = value.ChecklistIn
        result.OriginalValues.Add("ChecklistIn", value.ChecklistIn)

        result.InsertStfpID = value.InsertStfpID
        result.OriginalValues.Add("InsertStfpID", value.InsertStfpID)

        result.InsertDt = value.InsertDt
        result.OriginalValues.Add("InsertDt", value.InsertDt)
        ' InsertDt keeps the stored value and the local copy is for display; ToLocalTime treats an
        ' Unspecified-kind value as UTC and leaves a Local one unchanged.
        result.LocalInsertDt = value.InsertDt.ToLocalTime()

        result.ModifyStfpID = value.ModifyStfpID
        result.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        ' Empty when the modifier's id is not in the user map.
        result.ModifiedUserName = GetUserName(value.ModifyStfpID)

        result.ModifyDt = value.ModifyDt
        result.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' Formats the stored time, which is UTC when stamped by BusinessToService, while
        ' LocalModifiedDate formats the converted one. In a UTC+2 zone, 23:30 UTC on the 1st gives
        ' the 1st here but the 2nd below. The "/" becomes the current culture's date separator.
        result.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        result.LocalModifiedDt = value.ModifyDt.ToLocalTime()
        result.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")


        Return result
    End Function

#End Region

End Class
