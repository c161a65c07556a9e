' Converts vendor income-tracking entries (transaction and received dates and amounts, a line code
' and a description) between the business entity and the service object. BusinessToService copies
' these fields and fills the audit columns: insert user and time only for new entries, modify user
' and time for new or changed ones. The user comes from GetStfpID and each time is UTC now.
' ServiceToBusiness copies each field back, keeps a per-property snapshot in OriginalValues, and
' adds the modifier's name and local-time date strings for display. The acting user id and the
' user-name map live in fields and come from LoginService only when left empty.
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

Public Class Vendor798IncomeTrackingTranslator
    Inherits EntityMapperTranslator(Of cVendor798IncomeTracking, Vendor798IncomeTracking)

#Region "Private Value"
    ''' <summary>
    ''' User id written into audit columns; when Guid.Empty, GetStfpID asks LoginService for the
    ''' logged-in user.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' Cached id-to-name map used by GetUserName; Nothing means it has not been supplied or loaded
    ''' yet.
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
        ' With a non-empty id the translator stamps this user and never asks LoginService.
        _stfpId = stfpId
        ' Held by reference, not copied; passing Nothing makes the first name lookup load the map
        ' from LoginService.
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
            ' Assigning Guid.Empty makes GetStfpID fall back to LoginService again.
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

        ' A supplied id wins; otherwise a fresh LoginService is built on every call and its answer
        ' is not cached, so stamping a new entry queries it twice.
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

        ' Fetched once on first need and kept for later calls; a Nothing result is retried on the
        ' next lookup.
        If _users Is Nothing Then
            Dim svcLogin As ILoginService = New TALMEBEX.LoginController.Services.LoginService
            _users = svcLogin.GetUserNames()
        End If
        If _users IsNot Nothing Then
            ' Unknown ids, Guid.Empty among them, give String.Empty.
            If _users.ContainsKey(id) Then
                name = _users(id)
            End If
        End If
        Return name
    End Function
#End Region

#Region "Mapping Method"

    ''' <summary>
    ''' Mapping Business Entity Vendor798IncomeTracking to Service Object Vendor798IncomeTracking.
    ''' </summary>
    ''' <param name="service">Entity Translator Service Interface</param>
    ''' <param name="value">Business Entity Vendor798IncomeTracking</param>
    ''' <returns>Service Object Vendor798IncomeTracking after mapping</returns>
    ''' <remarks></remarks>
    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVendor798IncomeTracking) As Vendor798IncomeTracking

        Dim result As Vendor798IncomeTracking = New Vendor798IncomeTracking


        ' The flags are passed through so that the receiving side sees the same state that chose
        ' the stamps below.
        result.isNew = value.isNew
        result.isChanged = value.isChanged
        result.ID = value.ID
        result.TransactionDt = value.TransactionDt
        result.LineCd = value.LineCd
        result.Description = value.Description
        result.Amount = value.Amount
        result.ReceivedDt = value.ReceivedDt
        result.ReceivedAmt = value.ReceivedAmt
        result.Vend_ID = value.Vend_ID

        ' Existing entries keep their original creator and creation time; only a new entry gets
        ' the current user and time.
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

        ' Example: an unchanged existing entry (both flags False) keeps all four audit values as
        ' read, while an edited one (isChanged True) keeps the insert pair and gets the current
        ' user and UTC now here.
        If value.isChanged = True Or value.isNew = True Then
            result.ModifyStfpID = GetStfpID()
        Else
            result.ModifyStfpID = value.ModifyStfpID
        End If

        If value.isChanged = True Or value.isNew = True Then
            ' This is a separate read of UtcNow, so on a new entry ModifyDt can be a little later
            ' than InsertDt.
            result.ModifyDt = Date.UtcNow
        Else
            result.ModifyDt = value.ModifyDt
        End If

        Return result
    End Function

    ''' <summary>
    ''' Mapping Service Object Vendor798IncomeTracking to Business Entity Vendor798IncomeTracking.
    ''' </summary>
    ''' <param name="service">Entity Translator Service Interface</param>
    ''' <param name="value">Service Object Vendor798IncomeTracking</param>
    ''' <returns>Business Entity Vendor798IncomeTracking after mapping</returns>
    ''' <remarks></remarks>
    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As Vendor798IncomeTracking) As cVendor798IncomeTracking

        Dim result As cVendor798IncomeTracking = New cVendor798IncomeTracking

        ' Emptied first so that the snapshot holds exactly the keys added below, one per copied
        ' property.
        result.OriginalValues.Clear()


        result.ID = value.ID
        result.OriginalValues.Add("ID", value.ID)

        result.TransactionDt = value.TransactionDt
        result.OriginalValues.Add("TransactionDt", value.TransactionDt)

        result.LineCd = value.LineCd
        result.OriginalValues.Add("LineCd", value.LineCd)

        result.Description = value.Description
        result.OriginalValues.Add("Description", value.Description)

        result.Amount = value.Amount
        result.OriginalValues.Add("Amount", value.Amount)

        result.ReceivedDt = value.ReceivedDt
        result.OriginalValues.Add("ReceivedDt", value.ReceivedDt)

        result.ReceivedAmt = value.ReceivedAmt
        result.OriginalValues.Add("ReceivedAmt", value.ReceivedAmt)

        result.Vend_ID = value.Vend_ID
        result.OriginalValues.Add("Vend_ID", value.Vend_ID)

        result.InsertStfpID = value.InsertStfpID
        result.OriginalValues.Add("InsertStfpID", value.InsertStfpID)

        result.InsertDt = value.InsertDt
        result.OriginalValues.Add("InsertDt", value.InsertDt)
        ' The display copy is converted to local time while InsertDt stays as stored; ToLocalTime
        ' treats an Unspecified-kind value as UTC.
        result.LocalInsertDt = value.InsertDt.ToLocalTime()

        result.ModifyStfpID = value.ModifyStfpID
        result.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        ' Looks up the display name for the last modifier, which is empty when the id is not in
        ' the map.
        result.ModifiedUserName = GetUserName(value.ModifyStfpID)

        result.ModifyDt = value.ModifyDt
        result.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' Formats the stored time, which is UTC when stamped by BusinessToService.
        result.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        result.LocalModifiedDt = value.ModifyDt.ToLocalTime()
        ' Formats the local time, so near midnight it can show a different day than ModifiedDate:
        ' 23:30 UTC in a UTC+2 zone becomes the next day. The "/" in the pattern is replaced by
        ' the culture's date separator.
        result.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")


        Return result
    End Function

#End Region

End Class
