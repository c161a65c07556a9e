Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services

''' <summary>
''' Maps cVendorStatusAppeal to and from VendorStatusAppeal. It uses the same creator and
''' modifier stamping rules as the vendor status translator, and no child lists are mapped.
''' </summary>
Public Class VendorStatusAppealTranslator : Inherits Infrastructure.Library.EntityTranslators.EntityMapperTranslator(Of cVendorStatusAppeal, VendorStatusAppeal)

#Region "Custom Constructors"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Supplying a staff id and a user map avoids login service calls. An empty id still falls
    ''' back to the service.
    ''' </summary>
    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        _stfpId = stfpId
        _users = users
    End Sub
#End Region

#Region "Custom Proteries"

    Private _stfpId As Guid
    ''' <summary>
    ''' OPTIONAL
    ''' Sets StfpID.
    ''' </summary>
    ''' <value>StfpID</value>
    ''' <remarks>Useful when code and controller for Client is distributed on two sides of a web service. It is more community relevant value on the service side of the Client.</remarks>
    Public Overridable Property StfpID() As Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal value As Guid)
            _stfpId = value
        End Set
    End Property
    ''' <summary>
    ''' The preset id wins unless it is empty. Otherwise a new login service is created and
    ''' asked each time, so a new appeal reaches it twice: once for the creator and once for the
    ''' modifier.
    ''' </summary>
    Private Function GetStfpID() As Guid
        Dim id As Guid = Nothing
        If Not _stfpId.Equals(Nothing) AndAlso Not _stfpId.Equals(Guid.Empty) Then
            id = _stfpId
        Else
            id = DirectCast(New LoginController.Services.LoginService(), LoginController.Interface.Services.ILoginService).GetStfpID()
        End If
        Return id
    End Function

    Dim _users As Dictionary(Of Guid, String)

    ''' <summary>
    ''' The user map is loaded once per instance, on first need. A Nothing result is retried on
    ''' the next call, and an unknown id maps to an empty string.
    ''' </summary>
    Private Function GetUserName(id As Guid) As String
        Dim userName As String = String.Empty
        If _users Is Nothing Then
            Dim service As LoginController.Interface.Services.ILoginService = New LoginController.Services.LoginService()
            _users = service.GetUserNames()
        End If
        If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
            userName = _users(id)
        End If
        Return userName
    End Function
#End Region

    Protected Overrides Function BusinessToService(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, value As cVendorStatusAppeal) As VendorStatusAppeal

        Dim service_VendorStatusAppeal As New VendorStatusAppeal

        service_VendorStatusAppeal.isNew = value.isNew
        service_VendorStatusAppeal.isChanged = value.isChanged

        service_VendorStatusAppeal.ID = value.ID
        service_VendorStatusAppeal.VInv_ID = value.VInv_ID
        service_VendorStatusAppeal.VStat_ID = value.VStat_ID
        service_VendorStatusAppeal.AppealDt = value.AppealDt
        service_VendorStatusAppeal.TypeCd = value.TypeCd
        service_VendorStatusAppeal.OutcomeCd = value.OutcomeCd
        service_VendorStatusAppeal.Comment = value.Comment

        'SPECIAL HANDLING - INSERTSTFPID
        If value.isNew Then 'If Value is new get the current logged on employee, if user is subsequently editing Value, do not update InsertStfpID, DateTime.UtcNow assures Date is stored as UTC when committing to datastore
            ' Creator stamps are taken only for a new appeal. An existing appeal sends back
            ' what was loaded, so edits never change who created it or when.
            service_VendorStatusAppeal.InsertStfpID = GetStfpID()
        Else 'Here the Value is not new so the following is retrieved...
            service_VendorStatusAppeal.InsertStfpID = value.InsertStfpID 'Sets the InsertStfpID from the BusinessEntity object
        End If
        'SPECIAL HANDLING - INSERTDT
        If value.isNew Then 'If Value is new, set InsertDt to Date.UtcNow, do not update the value when it changes value, DateTime.UtcNow assures Date is stored as UTC when commiting to datastore
            service_VendorStatusAppeal.InsertDt = DateTime.UtcNow
        Else
            service_VendorStatusAppeal.InsertDt = value.InsertDt 'Sets the InsertDt from the BusinessEntity object
        End If
        'SPECIAL HANDLING - MODIFYSTFPID 
        If value.isChanged Or value.isNew Then ' If a chang has been tracked, set ModifyStfpID to the current logged on Employee
            ' New or changed appeals get the current staff id and a fresh UTC time. An
            ' unchanged appeal keeps its loaded modifier values.
            service_VendorStatusAppeal.ModifyStfpID = GetStfpID()
        Else 'Here no Changes are tracked so the following is retrieved...
            service_VendorStatusAppeal.ModifyStfpID = value.ModifyStfpID 'Sets the ModifyStfpID from the BusinessEntity object
        End If
        ' SPECIAL HANDLING - MODIFYDT
        If value.isChanged Or value.isNew Then 'If a change has been tracked, set ModifyDt to Date.UtcNow, do not change the ModifyDt when it's not new or changed, DateTime.UtcNow assures Date is stored as UTC when committing to datastore
            ' This is a second clock read, so on a new appeal ModifyDt can be a few ticks
            ' later than InsertDt.
            service_VendorStatusAppeal.ModifyDt = DateTime.UtcNow
        Else
            service_VendorStatusAppeal.ModifyDt = value.ModifyDt 'Sets the ModifyDt from the BusinessEntity object
        End If


        Return service_VendorStatusAppeal

    End Function


    ''' <summary>
    ''' OriginalValues gets each stored field under its property name as a literal string key.
    ''' The derived user name and display dates are not recorded.
    ''' </summary>
    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, value As VendorStatusAppeal) As cVendorStatusAppeal

        Dim business_VendorStatusAppeal As New cVendorStatusAppeal

        ' 'CLEAR THE ORIGINAL VALUE COLLECTION IN CASE THIS IS A CHANGE ON AN EXISTING OBJECT
        business_VendorStatusAppeal.OriginalValues.Clear()

        business_VendorStatusAppeal.ID = value.ID
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAppeal.OriginalValues.Add("ID", value.ID) 'VALUE TYPE
        business_VendorStatusAppeal.VInv_ID = value.VInv_ID
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAppeal.OriginalValues.Add("VInv_ID", value.VInv_ID) 'VALUE TYPE
        business_VendorStatusAppeal.VStat_ID = value.VStat_ID
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAppeal.OriginalValues.Add("VStat_ID", value.VStat_ID) 'VALUE TYPE
        business_VendorStatusAppeal.AppealDt = value.AppealDt
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAppeal.OriginalValues.Add("AppealDt", value.AppealDt) 'VALUE TYPE
        business_VendorStatusAppeal.TypeCd = value.TypeCd
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAppeal.OriginalValues.Add("TypeCd", value.TypeCd) 'VALUE TYPE
        business_VendorStatusAppeal.OutcomeCd = value.OutcomeCd
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAppeal.OriginalValues.Add("OutcomeCd", value.OutcomeCd) 'VALUE TYPE
        business_VendorStatusAppeal.Comment = value.Comment
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAppeal.OriginalValues.Add("Comment", value.Comment) 'VALUE TYPE
        business_VendorStatusAppeal.InsertStfpID = value.InsertStfpID
        '' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAppeal.OriginalValues.Add("InsertStfpID", value.InsertStfpID) 'VALUE TYPE
        business_VendorStatusAppeal.InsertDt = value.InsertDt
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAppeal.OriginalValues.Add("InsertDt", value.InsertDt) 'VALUE TYPE
        'LOCAL DATE/TIME VALUES - UTCINSERTDT
        business_VendorStatusAppeal.LocalInsertDt = value.InsertDt.ToLocalTime
        '' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAppeal.ModifyStfpID = value.ModifyStfpID 'VALUE TYPES
        business_VendorStatusAppeal.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)

        ' May trigger the one-time user map load. An unknown modifier id leaves the name
        ' empty.
        business_VendorStatusAppeal.ModifiedUserName = Me.GetUserName(value.ModifyStfpID)

        business_VendorStatusAppeal.ModifyDt = value.ModifyDt
        '' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatusAppeal.OriginalValues.Add("ModifyDt", value.ModifyDt) 'VALUE TYPE
        ' Uses the UTC value, so this string can show a different day from LocalModifiedDate.
        ' For example, 23:00 UTC seen from a zone three hours ahead is 02:00 the next day. "/"
        ' becomes the current culture's date separator.
        business_VendorStatusAppeal.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        'LOCAL DATE/TIME VALUES - UTCMODIFYDT
        business_VendorStatusAppeal.LocalModifiedDt = value.ModifyDt.ToLocalTime
        ' ToLocalTime assumes UTC for an Unspecified kind and leaves a Local kind unchanged.
        business_VendorStatusAppeal.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy") 'DerivedPropertyAttribute

        Return business_VendorStatusAppeal

    End Function

End Class
