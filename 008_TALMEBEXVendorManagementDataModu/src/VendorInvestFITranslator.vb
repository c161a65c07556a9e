#Region " Imports "

Imports TALMEBEX
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.Services.Base
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure
Imports TALMEBEX.Infrastructure.Library.EntityTranslators

#End Region

''' <summary>
''' Translates business object between client code (WIC and business entity) and service format
''' </summary>
Public Class VendorInvestFITranslator
    Inherits EntityMapperTranslator(Of cVendorInvestFI, TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestFI)

#Region "Private Variables"
    ''' <summary>
    ''' Staff id for the creator stamp. Guid.Empty means the login service is asked on each stamp.
    ''' </summary>
    Dim _stfpId As Guid
    Dim _users As Dictionary(Of Guid, String)
#End Region

#Region "Constructors"
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Supplying the id up front avoids a login service call per entry.
    ''' </summary>
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        Me.New()
        _stfpId = stfpId
        _users = users

    End Sub

#End Region

#Region "Properties"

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

    Private Function GetStfpID() As Guid
        Dim stfpId As Guid = Guid.Empty

        ' For a Guid, Nothing equals Guid.Empty, so both tests catch the same unset id. The
        ' looked-up id is not stored.
        If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
            Dim loginService As ILoginService = New LoginController.Services.LoginService
            stfpId = loginService.GetStfpID()
        Else
            stfpId = _stfpId
        End If

        Return stfpId
    End Function

    Private Function GetUserName(ByVal id As System.Guid) As String
        Dim value As String = String.Empty

        ' if the _users collection has not been set, lookup the users
        If _users Is Nothing Then
            ' Retrieve username from the login controller
            Dim loginService As ILoginService = New LoginController.Services.LoginService
            ' Loaded once per translator. A Nothing result is retried on the next call.
            _users = loginService.GetUserNames()
        End If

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
    Protected Overrides Function BusinessToService(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As cVendorInvestFI) As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestFI

        Dim serviceObj As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestFI = New TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestFI

        serviceObj.isNew = value.isNew
        serviceObj.isChanged = value.isChanged

        serviceObj.ID = value.ID
        serviceObj.VIAct_ID = value.VIAct_ID
        serviceObj.TransactionNr = value.TransactionNr
        serviceObj.ExpectedRedemptionAmt = value.ExpectedRedemptionAmt
        serviceObj.OutcomeCd = value.OutcomeCd
        serviceObj.Comments = value.Comments

        ' stf.id for the createing user
        If value.isNew Then
            ' Entries carry only creator stamps: a new entry takes the current staff id and UTC
            ' time, and an existing one keeps its stored values. Edits to an existing entry record
            ' no modifier here.
            serviceObj.InsertStfpID = GetStfpID()
        Else
            serviceObj.InsertStfpID = value.InsertStfpID
        End If

        ' create date
        If value.isNew Then
            serviceObj.InsertDt = DateTime.UtcNow
        Else
            serviceObj.InsertDt = value.InsertDt
        End If

        serviceObj.ARFD4_ID = value.ARFD4_ID

        Return serviceObj

    End Function

    ''' <summary>
    ''' Converts WCF service class into its business object equivalent.
    ''' </summary>
    ''' <param name="service">EntityTranslatorService interface passed in from controller when ToBusiness() is called.</param>
    ''' <param name="value">Service class to be converted.</param>
    ''' <returns>Business entity representing service class passed in.</returns>
    ''' <remarks>This function has to be overridden when the property types do not match between the entity class and the proxy class.</remarks>
    Protected Overrides Function ServiceToBusiness(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestFI) As cVendorInvestFI

        Dim bizEntity As cVendorInvestFI = New cVendorInvestFI

        ' This starts the OriginalValues collection for Concurrency checking.
        bizEntity.OriginalValues.Clear()

        ' OriginalValues keys repeat the property names. A field not added has no recorded
        ' original value.
        bizEntity.ID = value.ID
        bizEntity.OriginalValues.Add("ID", value.ID)

        bizEntity.VIAct_ID = value.VIAct_ID
        bizEntity.OriginalValues.Add("VIAct_ID", value.VIAct_ID)

        bizEntity.TransactionNr = value.TransactionNr
        bizEntity.OriginalValues.Add("TransactionNr", value.TransactionNr)

        bizEntity.ExpectedRedemptionAmt = value.ExpectedRedemptionAmt
        bizEntity.OriginalValues.Add("ExpectedRedemptionAmt", value.ExpectedRedemptionAmt)

        bizEntity.OutcomeCd = value.OutcomeCd
        bizEntity.OriginalValues.Add("OutcomeCd", value.OutcomeCd)

        bizEntity.Comments = value.Comments
        bizEntity.OriginalValues.Add("Comments", value.Comments)

        bizEntity.InsertStfpID = value.InsertStfpID
        bizEntity.OriginalValues.Add("InsertStfpID", value.InsertStfpID)

        bizEntity.InsertDt = value.InsertDt
        bizEntity.OriginalValues.Add("InsertDt", value.InsertDt)
        ' LocalInsertDt is display-only; it gets no original value and is not sent back by
        ' BusinessToService.
        bizEntity.LocalInsertDt = value.InsertDt.ToLocalTime

        bizEntity.ARFD4_ID = value.ARFD4_ID
        bizEntity.OriginalValues.Add("ARFD4_ID", value.ARFD4_ID)

        Return bizEntity

    End Function

#End Region


End Class
