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
''' Maps vendor–wholesaler links between cVendorWholesaler and VendorWholesaler. New links are
''' stamped with the creating staff id and the UTC time.
''' </summary>
Public Class VendorWholesalerTranslator : Inherits EntityMapperTranslator(Of cVendorWholesaler, VendorWholesaler)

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

        ' Nothing as a Guid is Guid.Empty, so an unset or empty id uses the logged-in user's id.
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

        ' Loaded once per translator. A Nothing result is retried on the next call, and an unknown
        ' id yields an empty string.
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
        ' Writes the StfpID property's backing field. An empty id here still falls back to the
        ' logged-in user.
        _stfpId = stfpId
        _users = users
    End Sub 'New

    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cVendorWholesaler) As VendorWholesaler
        Dim vendorWholesalerService As New VendorWholesaler()
        ' isNew decides both stamps below. A record wrongly flagged as new would get a new creator
        ' and a new insert time.
        vendorWholesalerService.isNew = value.isNew
        vendorWholesalerService.isChanged = value.isChanged

        vendorWholesalerService.ID = value.ID
        vendorWholesalerService.Vend_ID = value.Vend_ID
        vendorWholesalerService.Wholesaler_ID = value.Wholesaler_ID
        vendorWholesalerService.FormulaIn = value.FormulaIn
        ' Only new records take the current staff id. Existing ones keep their creator, so an edit
        ' never rewrites who inserted the link.
        If(value.isNew) Then
           vendorWholesalerService.InsertStfpID = Me.GetStfpID()
        Else
           vendorWholesalerService.InsertStfpID = value.InsertStfpID
        End If
        ' Stored in UTC. For example, a save at 09:00 on a UTC-5 machine is written as 14:00.
        If(value.isNew) Then
           vendorWholesalerService.InsertDt = DateTime.UtcNow
        Else
           vendorWholesalerService.InsertDt = value.InsertDt
        End If

        Return vendorWholesalerService
    End Function 'BusinessToService

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As VendorWholesaler) As cVendorWholesaler
        Dim vendorWholesalerEntity As New cVendorWholesaler()
        ' Baseline of loaded values keyed by property name. It is cleared so that only this load's
        ' values are present.
        vendorWholesalerEntity.OriginalValues.Clear()

        vendorWholesalerEntity.ID = value.ID
        vendorWholesalerEntity.OriginalValues.Add("ID", value.ID)
        vendorWholesalerEntity.Vend_ID = value.Vend_ID
        vendorWholesalerEntity.OriginalValues.Add("Vend_ID", value.Vend_ID)
        vendorWholesalerEntity.Wholesaler_ID = value.Wholesaler_ID
        vendorWholesalerEntity.OriginalValues.Add("Wholesaler_ID", value.Wholesaler_ID)
        vendorWholesalerEntity.FormulaIn = value.FormulaIn
        vendorWholesalerEntity.OriginalValues.Add("FormulaIn", value.FormulaIn)
        vendorWholesalerEntity.InsertStfpID = value.InsertStfpID
        vendorWholesalerEntity.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        vendorWholesalerEntity.InsertDt = value.InsertDt
        vendorWholesalerEntity.OriginalValues.Add("InsertDt", value.InsertDt)
        ' This is a display copy only and is not recorded in OriginalValues. A time whose Kind is
        ' not Local is treated as UTC, so 14:00 shows as 09:00 at UTC-5.
        vendorWholesalerEntity.LocalInsertDt = value.InsertDt.ToLocalTime()

        Return vendorWholesalerEntity
    End Function 'ServiceToBusiness

End Class 'VendorWholesalerTranslator
