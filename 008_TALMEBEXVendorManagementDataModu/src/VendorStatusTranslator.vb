Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

''' <summary>
''' Maps cVendorStatus to and from VendorStatus. Going out, it stamps creator and modifier ids
''' and UTC times. Coming in, it records each stored field in OriginalValues so later edits can
''' be compared against what was loaded.
''' </summary>
Public Class VendorStatusTranslator : Inherits Infrastructure.Library.EntityTranslators.EntityMapperTranslator(Of cVendorStatus, VendorStatus)

#Region "Custom Constructors"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Passing a staff id and a user-name map up front lets stamping and name lookup run
    ''' without the login service. An empty Guid here still falls back to the service.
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
    ''' Returns the preset id unless it is empty. Otherwise a new login service is created and
    ''' asked on every call, with nothing cached. A new record therefore asks twice: once for
    ''' the creator and once for the modifier.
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
    ''' Loads the whole id-to-name map on first use when none was given, and keeps it for this
    ''' instance. If the service returns Nothing, the next call asks again. An id missing from
    ''' the map yields an empty string rather than an exception.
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

    Protected Overrides Function BusinessToService(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, value As cVendorStatus) As VendorStatus

        Dim service_VendorStatus As New VendorStatus

        service_VendorStatus.isNew = value.isNew
        service_VendorStatus.isChanged = value.isChanged

        service_VendorStatus.ID = value.ID
        service_VendorStatus.Vend_ID = value.Vend_ID
        service_VendorStatus.VendorStatusCd = value.VendorStatusCd
        service_VendorStatus.StatusChgReasonCd = value.StatusChgReasonCd
        service_VendorStatus.RecordedDt = value.RecordedDt
        service_VendorStatus.AppealedIneligIn = value.AppealedIneligIn
        service_VendorStatus.DisqualificationEndDt = value.DisqualificationEndDt

        'SPECIAL HANDLING - INSERTSTFPID
        If value.isNew Then 'If Value is new get the current logged on employee, if user is subsequently editing Value, do not update InsertStfpID, DateTime.UtcNow assures Date is stored as UTC when committing to datastore
            ' Creator id and time are set only when the record is new. An existing record
            ' sends back its loaded values, so an edit never rewrites who created it or when.
            service_VendorStatus.InsertStfpID = GetStfpID()
        Else 'Here the Value is not new so the following is retrieved...
            service_VendorStatus.InsertStfpID = value.InsertStfpID 'Sets the InsertStfpID from the BusinessEntity object
        End If
        'SPECIAL HANDLING - INSERTDT
        If value.isNew Then 'If Value is new, set InsertDt to Date.UtcNow, do not update the value when it changes value, DateTime.UtcNow assures Date is stored as UTC when commiting to datastore
            service_VendorStatus.InsertDt = DateTime.UtcNow
        Else
            service_VendorStatus.InsertDt = value.InsertDt 'Sets the InsertDt from the BusinessEntity object
        End If
        'SPECIAL HANDLING - MODIFYSTFPID 
        If value.isChanged Or value.isNew Then ' If a chang has been tracked, set ModifyStfpID to the current logged on Employee
            service_VendorStatus.ModifyStfpID = GetStfpID()
        Else 'Here no Changes are tracked so the following is retrieved...
            service_VendorStatus.ModifyStfpID = value.ModifyStfpID 'Sets the ModifyStfpID from the BusinessEntity object
        End If
        ' SPECIAL HANDLING - MODIFYDT
        If value.isChanged Or value.isNew Then 'If a change has been tracked, set ModifyDt to Date.UtcNow, do not change the ModifyDt when it's not new or changed, DateTime.UtcNow assures Date is stored as UTC when committing to datastore
            ' This is a separate read of the clock from InsertDt above, so on a new record
            ' InsertDt and ModifyDt can differ by a few ticks.
            service_VendorStatus.ModifyDt = DateTime.UtcNow
        Else
            service_VendorStatus.ModifyDt = value.ModifyDt 'Sets the ModifyDt from the BusinessEntity object
        End If

        '... not mapping deprecated cVendorStatus properties... '''''''''''''''''''''''''
        service_VendorStatus.Comments = value.Comments
        service_VendorStatus.ParticipantAccessReasonCd = value.ParticipantAccessReasonCd
        service_VendorStatus.AssessedForPartAccessIn = value.AssessedForPartAccessIn
        service_VendorStatus.OtherTerminationReason = value.OtherTerminationReason

        ' Each of the four list properties must hold a List at run time. Nothing makes ToArray
        ' throw, and any other collection type makes DirectCast throw. Deleted items travel in
        ' their own lists alongside the current ones.
        service_VendorStatus.VendorTerminationList = service.Translate(Of VendorTermination())(DirectCast(value.cVendorTerminationList, List(Of cVendorTermination)).ToArray)
        service_VendorStatus.VendorTerminationDeletedList = service.Translate(Of VendorTermination())(DirectCast(value.cVendorTerminationDeletedList, List(Of cVendorTermination)).ToArray)
        service_VendorStatus.VendorStatusAppealList = service.Translate(Of VendorStatusAppeal())(DirectCast(value.cVendorStatusAppealList, List(Of cVendorStatusAppeal)).ToArray)
        service_VendorStatus.VendorStatusAppealDeletedList = service.Translate(Of VendorStatusAppeal())(DirectCast(value.cVendorStatusAppealDeletedList, List(Of cVendorStatusAppeal)).ToArray)

        Return service_VendorStatus

    End Function


    ''' <summary>
    ''' OriginalValues receives every stored scalar under its property name. The derived user
    ''' name, the local and formatted dates, and the child lists are not recorded. The keys are
    ''' literal strings, so renaming a property does not update its key.
    ''' </summary>
    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, value As VendorStatus) As cVendorStatus


        Dim business_VendorStatus As New cVendorStatus

        ' 'CLEAR THE ORIGINAL VALUE COLLECTION IN CASE THIS IS A CHANGE ON AN EXISTING OBJECT
        business_VendorStatus.OriginalValues.Clear()

        business_VendorStatus.ID = value.ID
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatus.OriginalValues.Add("ID", value.ID) 'VALUE TYPE
        business_VendorStatus.Vend_ID = value.Vend_ID
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatus.OriginalValues.Add("Vend_ID", value.Vend_ID) 'VALUE TYPE
        business_VendorStatus.VendorStatusCd = value.VendorStatusCd
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatus.OriginalValues.Add("VendorStatusCd", value.VendorStatusCd) 'VALUE TYPE
        business_VendorStatus.StatusChgReasonCd = value.StatusChgReasonCd
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatus.OriginalValues.Add("StatusChgReasonCd", value.StatusChgReasonCd) 'VALUE TYPE
        business_VendorStatus.RecordedDt = value.RecordedDt
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatus.OriginalValues.Add("RecordedDt", value.RecordedDt) 'VALUE TYPE
        business_VendorStatus.AppealedIneligIn = value.AppealedIneligIn
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatus.OriginalValues.Add("AppealedIneligIn", value.AppealedIneligIn) 'VALUE TYPE
        business_VendorStatus.DisqualificationEndDt = value.DisqualificationEndDt
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatus.OriginalValues.Add("DisqualificationEndDt", value.DisqualificationEndDt) 'VALUE TYPE
        business_VendorStatus.InsertStfpID = value.InsertStfpID
        '' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatus.OriginalValues.Add("InsertStfpID", value.InsertStfpID) 'VALUE TYPE
        business_VendorStatus.InsertDt = value.InsertDt
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatus.OriginalValues.Add("InsertDt", value.InsertDt) 'VALUE TYPE
        'LOCAL DATE/TIME VALUES - UTCINSERTDT
        business_VendorStatus.LocalInsertDt = value.InsertDt.ToLocalTime
        '' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatus.ModifyStfpID = value.ModifyStfpID 'VALUE TYPES
        business_VendorStatus.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)

        ' The first call on this instance may load the full user map. A modifier id with no
        ' entry gives an empty name.
        business_VendorStatus.ModifiedUserName = Me.GetUserName(value.ModifyStfpID)

        business_VendorStatus.ModifyDt = value.ModifyDt
        '' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatus.OriginalValues.Add("ModifyDt", value.ModifyDt) 'VALUE TYPE
        ' Formats the stored UTC value, not local time, so near midnight this and
        ' LocalModifiedDate can show different days. For example, 01:00 UTC seen from a zone
        ' five hours behind is 20:00 on the previous day. In a custom format, "/" becomes the
        ' current culture's date separator.
        business_VendorStatus.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        'LOCAL DATE/TIME VALUES - UTCMODIFYDT
        business_VendorStatus.LocalModifiedDt = value.ModifyDt.ToLocalTime
        ' ToLocalTime treats an Unspecified kind as UTC and returns a Local kind unchanged, so
        ' the local fields are right only when ModifyDt holds UTC.
        business_VendorStatus.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy") 'DerivedPropertyAttribute

        ' '' ... not mapping deprecated cVendorStatus properties... '''''''''''''''''''''''''''''''''
        business_VendorStatus.Comments = value.Comments
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatus.OriginalValues.Add("Comments", value.Comments) 'VALUE TYPE
        business_VendorStatus.ParticipantAccessReasonCd = value.ParticipantAccessReasonCd
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatus.OriginalValues.Add("ParticipantAccessReasonCd", value.ParticipantAccessReasonCd) 'VALUE TYPE
        business_VendorStatus.AssessedForPartAccessIn = value.AssessedForPartAccessIn
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatus.OriginalValues.Add("AssessedForPartAccessIn", value.AssessedForPartAccessIn) 'VALUE TYPE
        business_VendorStatus.OtherTerminationReason = value.OtherTerminationReason
        ' ADD THE PROPERTY ITSELF TO THE ORIGINAL VALUE COLLECTION 
        business_VendorStatus.OriginalValues.Add("OtherTerminationReason", value.OtherTerminationReason) 'VALUE TYPE

        ' Each array is translated element by element by the shared translator service, then
        ' wrapped in a ClientList for the business object.
        Dim _cVendorTerminationListList = service.Translate(Of cVendorTermination())(value.VendorTerminationList)
        business_VendorStatus.cVendorTerminationList = New ClientList(Of cVendorTermination)(_cVendorTerminationListList)
        Dim _cVendorTerminationDeletedListList = service.Translate(Of cVendorTermination())(value.VendorTerminationDeletedList)
        business_VendorStatus.cVendorTerminationDeletedList = New ClientList(Of cVendorTermination)(_cVendorTerminationDeletedListList)
        Dim _cVendorStatusAppealListList = service.Translate(Of cVendorStatusAppeal())(value.VendorStatusAppealList)
        business_VendorStatus.cVendorStatusAppealList = New ClientList(Of cVendorStatusAppeal)(_cVendorStatusAppealListList)
        Dim _cVendorStatusAppealDeletedList = service.Translate(Of cVendorStatusAppeal())(value.VendorStatusAppealDeletedList)
        business_VendorStatus.cVendorStatusAppealDeletedList = New ClientList(Of cVendorStatusAppeal)(_cVendorStatusAppealDeletedList)

        Return business_VendorStatus

    End Function

End Class
