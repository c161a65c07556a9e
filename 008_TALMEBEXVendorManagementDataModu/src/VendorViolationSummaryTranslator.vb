Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.Services
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
''' <summary>
''' Maps violation summaries between the screen entity cVendorViolationSummary and the service
''' object VendorViolationSummary. Unlike the other translators here, it stamps no insert staff id
''' or insert time.
''' </summary>
Public Class VendorViolationSummaryTranslator : Inherits EntityMapperTranslator(Of cVendorViolationSummary, VendorViolationSummary)

#Region " Properties and Methods "

    ''' <summary>
    ''' Note that this class should not automatically load the logged in users stfpID
    ''' because the User Account Save form will utilize it. The system should have to specifically
    ''' use a method to get the stfpID of the logged in user.
    ''' </summary>
    Public Overridable Property StfpID() As System.Guid
    Private _users As Dictionary(Of System.Guid, String)

    ''' <summary>
    ''' Method will return logged in user stfpID by default, but
    ''' if the property was explicitly set, it will use that value instead.
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim id As Guid = Guid.Empty

        ' Nothing converted to a Guid is Guid.Empty, so both tests match the same value. An unset
        ' or empty id always falls back to the logged-in user.
        If (Me._stfpId.Equals(CType(Nothing, Guid)) OrElse Me._stfpId.Equals(Guid.Empty)) Then
            id = DirectCast(New LoginService(), ILoginService).GetStfpID()
        Else
            id = Me._stfpId
        End If

        Return id

    End Function

    ''' <summary>
    ''' Returns the user full name based on ID
    ''' </summary>
    ''' <param name="id">stfp Id</param>
    ''' <returns>full name of user for the given ID</returns>
    Private Function GetUserName(ByVal id As System.Guid) As String
        Dim userName As String = String.Empty

        ' The name list is loaded once and kept. If the login service returns Nothing, the next
        ' call tries again. An id not in the list gives an empty string.
        If _users Is Nothing Then
            Dim loginService As ILoginService = New LoginService()
            _users = loginService.GetUserNames()
        End If

        If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
            userName = _users(id)
        End If

        Return userName
    End Function

#End Region

    Public Sub New()
    End Sub 'New

    ''' <summary>
    ''' Enables the ability to force the translator to use
    ''' a specified stfp id instead of the logged in user's id
    ''' </summary>
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of System.Guid, String))
        ' _stfpId is the backing field of the StfpID property, so setting either one changes what
        ' GetStfpID returns.
        _stfpId = stfpId
        ' A supplied dictionary skips the login service lookup. Passing Nothing leaves the list to
        ' be loaded on first use.
        _users = users
    End Sub 'New

    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVendorViolationSummary) As VendorViolationSummary
        Dim vendorViolationSummaryService As New VendorViolationSummary()
        ' isNew and isChanged are carried over so the service side can tell an insert from an
        ' update.
        vendorViolationSummaryService.isNew = value.isNew
        vendorViolationSummaryService.isChanged = value.isChanged

        vendorViolationSummaryService.VendID = value.VendID
        vendorViolationSummaryService.ViolationDate = value.ViolationDate
        vendorViolationSummaryService.ViolationType = value.ViolationType
        vendorViolationSummaryService.ViolationPoint = value.ViolationPoint
        vendorViolationSummaryService.Origin = value.Origin

        Return vendorViolationSummaryService
    End Function 'BusinessToService

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VendorViolationSummary) As cVendorViolationSummary
        Dim vendorViolationSummaryEntity As New cVendorViolationSummary()
        ' OriginalValues keeps the values as loaded, keyed by property name. Clearing it first
        ' leaves only this load's values.
        vendorViolationSummaryEntity.OriginalValues.Clear()

        vendorViolationSummaryEntity.VendID = value.VendID
        vendorViolationSummaryEntity.OriginalValues.Add("VendID", value.VendID)
        vendorViolationSummaryEntity.ViolationDate = value.ViolationDate
        vendorViolationSummaryEntity.OriginalValues.Add("ViolationDate", value.ViolationDate)
        vendorViolationSummaryEntity.ViolationType = value.ViolationType
        vendorViolationSummaryEntity.OriginalValues.Add("ViolationType", value.ViolationType)
        vendorViolationSummaryEntity.ViolationPoint = value.ViolationPoint
        vendorViolationSummaryEntity.OriginalValues.Add("ViolationPoint", value.ViolationPoint)
        vendorViolationSummaryEntity.Origin = value.Origin
        vendorViolationSummaryEntity.OriginalValues.Add("Origin", value.Origin)

        Return vendorViolationSummaryEntity
    End Function 'ServiceToBusiness

End Class 'VendorViolationSummaryTranslator
