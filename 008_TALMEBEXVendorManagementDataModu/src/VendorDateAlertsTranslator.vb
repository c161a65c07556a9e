' Converts vendor date alert rows both ways between the client cVendorDateAlerts and the service
' BusinessObjects.VendorDateAlerts. BusinessToService copies the isNew and isChanged flags and
' each data field directly, with no audit stamping. ServiceToBusiness copies the fields back and
' records each one in OriginalValues. The user id and the id-to-name lookup can be passed to the
' constructor or fetched from a LoginService by the private helpers.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services


Public Class VendorDateAlertsTranslator
    Inherits TALMEBEX.Infrastructure.Library.EntityTranslators.EntityMapperTranslator(Of cVendorDateAlerts, BusinessObjects.VendorDateAlerts)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Takes a preset user id and id-to-name dictionary; if either is left unset, GetStfpID or
    ''' GetUserName fetches it from a LoginService.
    ''' </summary>
    Public Sub New(ByVal stfpId As System.Guid, ByVal users As Dictionary(Of Guid, String))
        _StfpID = stfpId
        _Users = users
    End Sub

    ''' <summary>
    ''' Contains the StfpID for the current user.
    ''' </summary>
    Public Overridable Property StfpID As System.Guid
        Get
            Return _StfpID
        End Get
        Set(ByVal value As System.Guid)
            _StfpID = value
        End Set
    End Property
    Private _StfpID As System.Guid

    ''' <summary>
    ''' Returns the stored id unless it is Guid.Empty, in which case a new LoginService supplies it
    ''' on every such call without storing it.
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim result As Guid = Guid.Empty

        If _StfpID.Equals(Nothing) OrElse _StfpID.Equals(Guid.Empty) Then
            Dim loginservice As ILoginService = New LoginService()
            result = loginservice.GetStfpID()
        Else
            result = _StfpID
        End If

        Return result
    End Function


    ''' <summary>
    ''' Name lookup shared across calls; it is loaded once when it is Nothing.
    ''' </summary>
    Private _Users As Dictionary(Of Guid, String)

    ''' <summary>
    ''' Returns the name for id, or an empty string when the id is not in the dictionary or no
    ''' dictionary could be loaded.
    ''' </summary>
    Private Function GetUserName(ByVal id As Guid) As String
        Dim result As String = String.Empty

        If _Users Is Nothing Then
            Dim loginService As ILoginService = New LoginService()
            _Users = loginService.GetUserNames()
        End If

        If Not _Users Is Nothing AndAlso _Users.ContainsKey(id) Then
            result = _Users.Item(id)
        End If

        Return result
    End Function

    Protected Overrides Function BusinessToService(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As cVendorDateAlerts) As BusinessObjects.VendorDateAlerts
        Dim result As New BusinessObjects.VendorDateAlerts()

        ' The flags pass through unchanged; this mapping sets no insert or modify stamps from
        ' them.
        result.isNew = value.isNew
        result.isChanged = value.isChanged

        result.FFVendorID = value.FFVendorID
        result.StoreName = value.StoreName
        result.Type = value.Type
        result.Var1 = value.Var1
        result.Var2 = value.Var2
        result.Var3 = value.Var3
        result.VendorID = value.VendorID
        result.LinkID = value.LinkID
        result.LA_ID = value.LA_ID


        Return result
    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As BusinessObjects.VendorDateAlerts) As cVendorDateAlerts
        Dim result As New cVendorDateAlerts

        'clear the original values list
        result.OriginalValues.Clear()


        ' Each value is stored in OriginalValues under its property name, so the row keeps a
        ' snapshot of the values as they came from the service.
        result.FFVendorID = value.FFVendorID
        result.OriginalValues.Add("FFVendorID", value.FFVendorID)
        result.StoreName = value.StoreName
        result.OriginalValues.Add("StoreName", value.StoreName)
        result.Type = value.Type
        result.OriginalValues.Add("Type", value.Type)
        result.Var1 = value.Var1
        result.OriginalValues.Add("Var1", value.Var1)
        result.Var2 = value.Var2
        result.OriginalValues.Add("Var2", value.Var2)
        result.Var3 = value.Var3
        result.OriginalValues.Add("Var3", value.Var3)
        result.VendorID = value.VendorID
        result.OriginalValues.Add("VendorID", value.VendorID)
        result.LinkID = value.LinkID
        result.OriginalValues.Add("LinkID", value.LinkID)
        result.LA_ID = value.LA_ID
        result.OriginalValues.Add("LA_ID", value.LA_ID)


        Return result
    End Function
End Class
