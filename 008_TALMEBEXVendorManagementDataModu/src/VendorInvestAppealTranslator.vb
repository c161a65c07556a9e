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
Public Class VendorInvestAppealTranslator
    Inherits EntityMapperTranslator(Of cVendorInvestAppeal, TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestAppeal)

#Region "Private Variables"
    ''' <summary>
    ''' Staff id for stamps. Guid.Empty means the login service is asked on each stamp.
    ''' </summary>
    Dim _stfpId As Guid
    Dim _users As Dictionary(Of Guid, String)
#End Region

#Region "Constructors"
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Supplying the id and user map up front avoids login service calls per record.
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
        ' looked-up id is not kept.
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
            ' Loaded once per translator. A Nothing result leaves the map unset, so the next call
            ' tries again.
            _users = loginService.GetUserNames()
        End If

        ' Unknown ids give an empty name.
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
    Protected Overrides Function BusinessToService(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As cVendorInvestAppeal) As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestAppeal

        Dim serviceObj As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestAppeal = New TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestAppeal

        serviceObj.isNew = value.isNew
        serviceObj.isChanged = value.isChanged

        serviceObj.ID = value.ID
        serviceObj.VInv_ID = value.VInv_ID
        serviceObj.VStat_ID = value.VStat_ID
        serviceObj.AppealDt = value.AppealDt
        serviceObj.TypeCd = value.TypeCd
        serviceObj.OutcomeCd = value.OutcomeCd
        serviceObj.Comment = value.Comment


        ' stf.id for the createing user
        If value.isNew Then
            ' Only new appeals take the current staff id and UTC time as creator; existing ones
            ' keep their stored creator values.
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

        ' stf.id for the modification user
        If value.isChanged Or value.isNew Then
            ' Modifier and time are refreshed only for new or changed appeals.
            serviceObj.ModifyStfpID = GetStfpID()
        Else
            serviceObj.ModifyStfpID = value.ModifyStfpID
        End If

        ' modify date
        If value.isChanged Or value.isNew Then
            serviceObj.ModifyDt = DateTime.UtcNow
        Else
            serviceObj.ModifyDt = value.ModifyDt
        End If


        Return serviceObj

    End Function

    ''' <summary>
    ''' Converts WCF service class into its business object equivalent.
    ''' </summary>
    ''' <param name="service">EntityTranslatorService interface passed in from controller when ToBusiness() is called.</param>
    ''' <param name="value">Service class to be converted.</param>
    ''' <returns>Business entity representing service class passed in.</returns>
    ''' <remarks>This function has to be overridden when the property types do not match between the entity class and the proxy class.</remarks>
    Protected Overrides Function ServiceToBusiness(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestAppeal) As cVendorInvestAppeal

        Dim bizEntity As cVendorInvestAppeal = New cVendorInvestAppeal

        ' This starts the OriginalValues collection for Concurrency checking.
        bizEntity.OriginalValues.Clear()

        ' OriginalValues keys repeat the property names. Fields not added here have no recorded
        ' original value.
        bizEntity.ID = value.ID
        bizEntity.OriginalValues.Add("ID", value.ID)

        bizEntity.VInv_ID = value.VInv_ID
        bizEntity.OriginalValues.Add("VInv_ID", value.VInv_ID)

        bizEntity.VStat_ID = value.VStat_ID
        bizEntity.OriginalValues.Add("VStat_ID", value.VStat_ID)

        bizEntity.AppealDt = value.AppealDt
        bizEntity.OriginalValues.Add("AppealDt", value.AppealDt)

        bizEntity.TypeCd = value.TypeCd
        bizEntity.OriginalValues.Add("TypeCd", value.TypeCd)

        bizEntity.OutcomeCd = value.OutcomeCd
        bizEntity.OriginalValues.Add("OutcomeCd", value.OutcomeCd)

        bizEntity.Comment = value.Comment
        bizEntity.OriginalValues.Add("Comment", value.Comment)

        bizEntity.InsertStfpID = value.InsertStfpID
        bizEntity.OriginalValues.Add("InsertStfpID", value.InsertStfpID)

        bizEntity.InsertDt = value.InsertDt
        bizEntity.OriginalValues.Add("InsertDt", value.InsertDt)
        ' LocalInsertDt and the other display fields below are not recorded as original values and
        ' are not sent back by BusinessToService.
        bizEntity.LocalInsertDt = value.InsertDt.ToLocalTime

        bizEntity.ModifyStfpID = value.ModifyStfpID
        bizEntity.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        bizEntity.ModifiedUserName = GetUserName(value.ModifyStfpID)

        bizEntity.ModifyDt = value.ModifyDt
        bizEntity.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' Formatted from UTC, so near midnight it can show a different day than LocalModifiedDate.
        ' "/" takes the current culture's date separator.
        bizEntity.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")

        bizEntity.LocalModifiedDt = value.ModifyDt.ToLocalTime()
        bizEntity.LocalModifiedDate = value.ModifyDt.ToLocalTime().ToString("MM/dd/yyyy")

        Return bizEntity

    End Function

#End Region


End Class
