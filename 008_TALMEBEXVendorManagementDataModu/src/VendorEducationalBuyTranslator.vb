' Converts educational buy records between the client cVendorEducationalBuy and the service
' BusinessObjects.VendorEducationalBuy. Each record also carries child lists of transactions and
' checklist items, and each child kind has a separate deleted list. Going out, BusinessToService
' copies the fields and sets the insert and modify audit stamps from the current user id and UTC
' time, according to isNew and isChanged. Coming back, ServiceToBusiness records OriginalValues
' and builds local-time dates and the modifier's name. Both directions pass the four child lists
' to the translator service instead of converting the children here.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.VendorManagement
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services

Public Class VendorEducationalBuyTranslator
    Inherits TALMEBEX.Infrastructure.Library.EntityTranslators.EntityMapperTranslator(Of cVendorEducationalBuy, BusinessObjects.VendorEducationalBuy)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A preset user id and name dictionary let the helpers below skip creating a LoginService.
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
    ''' Returns the stored id, or asks a new LoginService when the field still holds Guid.Empty; a
    ''' new record with no stored id therefore makes two such requests, one for each stamp.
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


    Private _Users As Dictionary(Of Guid, String)

    ''' <summary>
    ''' Loads the dictionary once when it is Nothing and returns an empty string for an unknown id
    ''' or a missing dictionary.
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

    Protected Overrides Function BusinessToService(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As cVendorEducationalBuy) As BusinessObjects.VendorEducationalBuy
        Dim result As New BusinessObjects.VendorEducationalBuy()

        result.isNew = value.isNew
        result.isChanged = value.isChanged

        result.ID = value.ID
        result.Vend_ID = value.Vend_ID
        result.RecordedDt = value.RecordedDt
        result.Comments = value.Comments


        ' Example: a new record gets the current user and UtcNow for both its insert and modify
        ' stamps. An existing record with isChanged True keeps its insert stamps and gets new
        ' modify stamps. A record with neither flag set passes all four stamps through.
        If value.isNew Then
            'New record.  Set Valules.
            result.InsertStfpID = Me.GetStfpID
        Else
            result.InsertStfpID = value.InsertStfpID
        End If

        If value.isNew Then
            ' Stamps are written in UTC, and ServiceToBusiness converts them with ToLocalTime for
            ' display.
            result.InsertDt = Date.UtcNow
        Else
            result.InsertDt = value.InsertDt
        End If

        If value.isChanged Or value.isNew Then
            'Set Modify values
            result.ModifyStfpID = Me.GetStfpID
        Else
            result.ModifyStfpID = value.ModifyStfpID
        End If

        If value.isChanged Or value.isNew Then
            'Set Modify values
            result.ModifyDt = Date.UtcNow
        Else
            result.ModifyDt = value.ModifyDt
        End If

        ' Each child list must be set, because ToArray is called on it before service.Translate
        ' converts the array to service objects. The deleted lists are sent alongside the live
        ' lists.
        result.EducationalBuyTransactionList = service.Translate(Of BusinessObjects.EducationalBuyTransaction())(value.cEducationalBuyTransactionList.ToArray)
        result.EducationalBuyTransactionDeletedList = service.Translate(Of BusinessObjects.EducationalBuyTransaction())(value.cEducationalBuyTransactionDeletedList.ToArray)

        result.EducationalBuyChecklistList = service.Translate(Of BusinessObjects.EducationalBuyChecklist())(value.cEducationalBuyChecklistList.ToArray)
        result.EducationalBuyChecklistDeletedList = service.Translate(Of BusinessObjects.EducationalBuyChecklist())(value.cEducationalBuyChecklistDeletedList.ToArray)


        Return result
    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As BusinessObjects.VendorEducationalBuy) As cVendorEducationalBuy
        Dim result As New cVendorEducationalBuy

        'clear the original values list
        result.OriginalValues.Clear()


        ' Each field is copied and stored in OriginalValues under its property name, so the record
        ' keeps a snapshot of the values as they came from the service.
        result.ID = value.ID
        result.OriginalValues.Add("ID", value.ID)
        result.Vend_ID = value.Vend_ID
        result.OriginalValues.Add("Vend_ID", value.Vend_ID)
        result.RecordedDt = value.RecordedDt
        result.OriginalValues.Add("RecordedDt", value.RecordedDt)
        result.Comments = value.Comments
        result.OriginalValues.Add("Comments", value.Comments)


        result.InsertStfpID = value.InsertStfpID
        result.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        result.InsertDt = value.InsertDt
        result.OriginalValues.Add("InsertDt", value.InsertDt)
        ' ToLocalTime treats a value whose Kind is Unspecified as UTC, which matches the UtcNow
        ' stamps from BusinessToService.
        result.LocalInsertDt = value.InsertDt.ToLocalTime

        result.ModifyStfpID = value.ModifyStfpID
        result.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        result.ModifiedUserName = Me.GetUserName(value.ModifyStfpID)
        result.ModifyDt = value.ModifyDt
        result.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' ModifiedDate comes from the stored UTC value, while LocalModifiedDate comes from the
        ' converted one, so the two strings can differ by a day.
        result.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        result.LocalModifiedDt = value.ModifyDt.ToLocalTime
        result.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

        ' Each child array returned by service.Translate is wrapped in a new ClientList, and the
        ' live and deleted lists of both child kinds are rebuilt separately.
        Dim eductionalBuyTransactions As cEducationalBuyTransaction() = service.Translate(Of cEducationalBuyTransaction())(value.EducationalBuyTransactionList)
        result.cEducationalBuyTransactionList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cEducationalBuyTransaction)(eductionalBuyTransactions)

        Dim eductionalBuyDeletedTransactions As cEducationalBuyTransaction() = service.Translate(Of cEducationalBuyTransaction())(value.EducationalBuyTransactionDeletedList)
        result.cEducationalBuyTransactionDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cEducationalBuyTransaction)(eductionalBuyDeletedTransactions)

        Dim eductionalBuyChecklist As cEducationalBuyChecklist() = service.Translate(Of cEducationalBuyChecklist())(value.EducationalBuyChecklistList)
        result.cEducationalBuyChecklistList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cEducationalBuyChecklist)(eductionalBuyChecklist)

        Dim eductionalBuyDeletedChecklist As cEducationalBuyChecklist() = service.Translate(Of cEducationalBuyChecklist())(value.EducationalBuyChecklistDeletedList)
        result.cEducationalBuyChecklistDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cEducationalBuyChecklist)(eductionalBuyDeletedChecklist)


        Return result
    End Function
End Class
