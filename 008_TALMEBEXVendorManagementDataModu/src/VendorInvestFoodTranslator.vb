''' <summary>
''' Converts vendor food investigation records between the client business entity and the service
''' object, in both directions, as overrides of the generic mapper translator base.
''' BusinessToService copies each field across and, for new records only, stamps the inserting staff
''' id and a UTC insert time. That staff id is the one given at construction or, when that is empty,
''' one fetched from a newly created login service in GetStfpID. ServiceToBusiness rebuilds the
''' business entity and resets its original-value table so that it holds the values just loaded. It
''' also adds a local-time copy of the insert date.
''' </summary>
Public Class VendorInvestFoodTranslator
    Inherits TALMEBEX.Infrastructure.Library.EntityTranslators.EntityMapperTranslator(Of TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestFood, TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestFood)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Lets a caller supply the staff id up front, so that stamping new records needs no login
    ''' service lookup.
    ''' </summary>
    Public Sub New(stfpId As System.Guid, users As Dictionary(Of Guid, String))
        MyClass.New()
        MyClass._stfpId = stfpId
        MyClass._users = users
    End Sub

    ''' <summary>
    ''' Stays Guid.Empty until set by the constructor or the StfpID property; GetStfpID treats that
    ''' empty value as "not supplied".
    ''' </summary>
    Private _stfpId As System.Guid
    Public Overridable Property StfpID() As System.Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal value As System.Guid)
            _stfpId = value
        End Set
    End Property
    ''' <summary>
    ''' For a Guid, Nothing and Guid.Empty are the same value, so both tests catch an unset id. The
    ''' login service result is not stored back into _stfpId, so each call made while the id is
    ''' empty creates a new LoginService and asks it again.
    ''' </summary>
    Private Function GetStfpID() As System.Guid
        Dim tempStfpID As System.Guid = Guid.Empty
        If MyClass._stfpId.Equals(Nothing) OrElse MyClass._stfpId.Equals(Guid.Empty) Then
            Dim loginService As TALMEBEX.LoginController.Interface.Services.ILoginService = New TALMEBEX.LoginController.Services.LoginService
            tempStfpID = loginService.GetStfpID()
        Else
            tempStfpID = MyClass._stfpId
        End If
        Return tempStfpID
    End Function


    Private _users As Dictionary(Of Guid, String)
    Private Function GetUserName(id As Guid) As String
        Dim value As String = String.Empty
        If _users Is Nothing Then
            Dim loginService As TALMEBEX.LoginController.Interface.Services.ILoginService = New TALMEBEX.LoginController.Services.LoginService
            _users = loginService.GetUserNames
        End If
        If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
            value = _users(id)
        End If
        Return value
    End Function

    Protected Overrides Function BusinessToService(service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, value As TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestFood) As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestFood
        Dim serviceObject As New TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestFood()
        serviceObject.isNew = value.isNew
        serviceObject.isChanged = value.isChanged
        serviceObject.ID = value.ID
        serviceObject.VIAct_ID = value.VIAct_ID
        serviceObject.BeginQty = value.BeginQty
        serviceObject.EndQty = value.EndQty
        serviceObject.InvoiceQty = value.InvoiceQty
        serviceObject.SoldQty = value.SoldQty
        serviceObject.WICSoldQty = value.WICSoldQty
        serviceObject.ShelfPriceAmt = value.ShelfPriceAmt
        ' If() evaluates only the chosen branch, so GetStfpID, and any login service lookup it
        ' makes, runs only for new records. Existing records keep the insert stamp they were
        ' loaded with.
        serviceObject.InsertStfpID = If(value.isNew, Me.GetStfpID(), value.InsertStfpID)
        ' New records get the current UTC time; ServiceToBusiness converts it back with
        ' ToLocalTime for display.
        serviceObject.InsertDt = If(value.isNew, Date.UtcNow, value.InsertDt)
        serviceObject.DP_ID = value.DP_ID

        Return serviceObject
    End Function

    Protected Overrides Function ServiceToBusiness(service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, value As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorInvestFood) As TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestFood
        Dim businessObject As New TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorInvestFood
        'need to reset the orig value hashtable since the business objects by default put original values in the hashtable.
        businessObject.OriginalValues.Clear()
        ' Each property is set and then recorded under its own name in OriginalValues. Keep these
        ' key strings in step with the property names when adding fields.
        businessObject.ID = value.ID
        businessObject.OriginalValues.Add("ID", value.ID)
        businessObject.VIAct_ID = value.VIAct_ID
        businessObject.OriginalValues.Add("VIAct_ID", value.VIAct_ID)
        businessObject.BeginQty = value.BeginQty
        businessObject.OriginalValues.Add("BeginQty", value.BeginQty)
        businessObject.EndQty = value.EndQty
        businessObject.OriginalValues.Add("EndQty", value.EndQty)
        businessObject.InvoiceQty = value.InvoiceQty
        businessObject.OriginalValues.Add("InvoiceQty", value.InvoiceQty)
        businessObject.SoldQty = value.SoldQty
        businessObject.OriginalValues.Add("SoldQty", value.SoldQty)
        businessObject.WICSoldQty = value.WICSoldQty
        businessObject.OriginalValues.Add("WICSoldQty", value.WICSoldQty)
        businessObject.ShelfPriceAmt = value.ShelfPriceAmt
        businessObject.OriginalValues.Add("ShelfPriceAmt", value.ShelfPriceAmt)
        businessObject.InsertStfpID = value.InsertStfpID
        businessObject.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        businessObject.InsertDt = value.InsertDt
        businessObject.OriginalValues.Add("InsertDt", value.InsertDt)
        ' A derived display value that is never sent back by BusinessToService, so it is not
        ' recorded in OriginalValues.
        businessObject.LocalInsertDt = value.InsertDt.ToLocalTime
        businessObject.DP_ID = value.DP_ID
        businessObject.OriginalValues.Add("DP_ID", value.DP_ID)

        Return businessObject
    End Function

End Class
