' Presenter for the vendor operation screen: it serves lookup lists to the view, builds new
' operation records, and validates the selected operation before the base class saves it.
' Institution and vendor lists are cached in fields on first request and reused after that.
' Validate runs attribute validation and its own cross-record rules, maps each result code to an
' error message through the error message service, and sends the full list through OnSendMessages.
' Only error-level messages are written to _strErrorMsg, and that text decides the Boolean result.
' Save writes the selected operation's ID into the view before the base save runs.
#Region "Compilation Options"

Option Strict On
Option Explicit On
Option Infer Off

#End Region

#Region "Imports Statements"

Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.ZipCodeLookUpController.Interface.Services
Imports TALMEBEX.ZipCodeLookUpController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementController.Interface.Services
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports System.ComponentModel
#End Region

Public Class OperationsPresenter
    Inherits VMPresenter(Of IOperations)

#Region "Class level variables"

    'property values
    Dim _vendorReadonlyList As ClientList(Of cVendorReadOnly)
    ''' <summary>
    ''' Lazily filled caches: Nothing means not yet loaded. Once set, a list is reused for the
    ''' presenter's lifetime, so later changes on the server are not seen here.
    ''' </summary>
    Dim _institutionActiveReadOnlyList As ClientList(Of cInstitutionReadonly) = Nothing
    Dim _institutionReadOnlyList As ClientList(Of cInstitutionReadonly) = Nothing
    Dim _forwardinstitutionActiveReadOnlyList As ClientList(Of cInstitutionReadonly) = Nothing
    Dim _forwardinstitutionReadOnlyList As ClientList(Of cInstitutionReadonly) = Nothing
    Dim _foodBenefitDeliveryOption As cSystemParameter
    Dim _zipCodeService As IZipCodeService
    Dim _sysParamService As ISystemParameterService       'Should be a part of Text Box control and Used in Vendor Operation screen
    ''' <summary>
    ''' Assigned inside GetTimeList, which rebuilds the list on every call and returns this field.
    ''' </summary>
    Dim _timeList As ClientList(Of Time)
    Dim _vmControllerService As IVendorService
    ''' <summary>
    ''' Cached system parameter text. It stays empty until the parameter has a non-blank value, so
    ''' the lookup is repeated on each read until then.
    ''' </summary>
    Dim _aEligFoodStampsFDPIRDisplay As String

    ''' <summary>
    ''' Published globally under the topic "StatusUpdateWithLock". The payload carries the status
    ''' text and a lock flag.
    ''' </summary>
    <EventPublication("StatusUpdateWithLock", PublicationScope.Global)> _
    Public Event ShowStatusMessageWithLock As EventHandler(Of EventArgs(Of String, Boolean))

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Injected by the CompositeUI container when the presenter is built. GetStateList depends on
    ''' it.
    ''' </summary>
    <ServiceDependency()> _
    Public WriteOnly Property ZipCodeService() As IZipCodeService
        Set(ByVal value As IZipCodeService)
            _zipCodeService = value
        End Set
    End Property

    ''' <summary>
    ''' Source of the institution lists returned by the Forward* and Acq* methods.
    ''' </summary>
    <ServiceDependency()> _
 Public WriteOnly Property VMControllerService() As IVendorService
        Set(ByVal value As IVendorService)
            _vmControllerService = value
        End Set
    End Property

    ''' <summary>
    ''' Used only by AEligFoodStampsFDPIRDisplay to read its system parameter.
    ''' </summary>
    <ServiceDependency()> _
    Public WriteOnly Property sysParamService() As ISystemParameterService
        Set(ByVal value As ISystemParameterService)
            _sysParamService = value
        End Set
    End Property

#End Region

#Region "Methods"


    ''' <summary>
    ''' Raises the status event, then sets the view's cursor to match the lock flag: a wait cursor
    ''' when locked, the default cursor when not.
    ''' </summary>
    Public Sub DisplayStatusAndLockUnlock(ByVal message As String, ByVal lock As Boolean)

        RaiseEvent ShowStatusMessageWithLock(Me, New TALMEBEX.Infrastructure.Interface.EventArgs(Of String, Boolean)(message, lock))
        ' Pumps pending window messages so subscribers can repaint the status text before the
        ' caller goes on with synchronous work on the UI thread.
        System.Windows.Forms.Application.DoEvents()

        If lock = True Then
            View.SetCursor(System.Windows.Forms.Cursors.WaitCursor)
        Else
            View.SetCursor(System.Windows.Forms.Cursors.Default)
        End If

    End Sub

    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()

    End Sub

    Public Overrides Sub OnCloseView()
        MyBase.OnCloseView()
    End Sub

    Protected Overrides Sub PrepareControls()
        View.BindAllControls()
    End Sub

    Protected Overrides Sub SetViewFocus()
        View.SetFocus()
    End Sub

    ''' <summary>
    ''' Rebinds the view after a save. It only sets read-only when asked and never clears it here,
    ''' so a view that is already read-only stays that way.
    ''' </summary>
    Protected Overrides Sub BindViewWithContext(ByVal makeReadOnly As Boolean)
        View.BindAfterSave()
        If makeReadOnly = True Then
            View.MakeReadOnly(True)
        End If
    End Sub


    ''' <summary>
    ''' With no selected operation, CurrentItemID keeps whatever value it already had when the base
    ''' save runs.
    ''' </summary>
    Protected Overrides Function Save() As Boolean

        If Not View.CurrentOperation Is Nothing Then

            View.CurrentItemID = View.CurrentOperation.ID

        End If

        Dim result As Boolean = MyBase.Save


        Return result
    End Function


    ''' <summary>
    ''' Base cleanup runs first, then the view releases its own resources.
    ''' </summary>
    Protected Overrides Sub PrepareToClose()
        'clean up all the resources


        MyBase.PrepareToClose()

        View.PrepareToClose()

    End Sub

#End Region

#Region "Get State List"

    ''' <summary>
    ''' These list methods are thin pass-throughs to DataService with no caching, so each call
    ''' fetches again.
    ''' </summary>
    Public Function GetAccountTypes() As ClientList(Of cCode)
        Return DataService.GetAccountTypes()
    End Function

    Public Function GetActiveAccountTypes() As ClientList(Of cCode)
        Return DataService.GetActiveAccountTypes()
    End Function

    Public Function GetAplTypes() As ClientList(Of cCode)
        Return DataService.GetAplTypes()
    End Function

    Public Function GetActiveAplTypes() As ClientList(Of cCode)
        Return DataService.GetActiveAplTypes()
    End Function

    ''' <summary>
    ''' Not cached: every call goes to the zip code service.
    ''' </summary>
    Public Function GetStateList() As ClientList(Of cStateReadOnly)
        Return _zipCodeService.GetAllStates()
    End Function

    ''' <summary>
    ''' Loaded once and then reused. CheckFoodStampIDExists scans this cached copy, so vendors added
    ''' after the first load are not checked for duplicates.
    ''' </summary>
    Public Function ListVendorReadOnly() As ClientList(Of cVendorReadOnly)
        If _vendorReadonlyList Is Nothing Then
            _vendorReadonlyList = DataService.VendorReadonlyList()
        End If
        Return _vendorReadonlyList

    End Function

    ''' <summary>
    ''' Active institutions only, sorted by Name ascending once when first loaded. This cache loads
    ''' the same data as AcqActiveInstitutionReadOnly but is fetched separately, so both lists can
    ''' exist as distinct objects.
    ''' </summary>
    Public Function ForwardActiveInstitutionReadOnly() As ClientList(Of cInstitutionReadonly)
        If _forwardinstitutionActiveReadOnlyList Is Nothing Then
            _forwardinstitutionActiveReadOnlyList = _vmControllerService.GetInstitutions(True, True)
            _forwardinstitutionActiveReadOnlyList.SortList("Name", ListSortDirection.Ascending)
        End If
        Return _forwardinstitutionActiveReadOnlyList

    End Function

    ''' <summary>
    ''' Active and inactive institutions, kept in the order the service returns them (no sort,
    ''' unlike the active list).
    ''' </summary>
    Public Function ForwardAllInstitutionReadOnly() As ClientList(Of cInstitutionReadonly)
        If _forwardinstitutionReadOnlyList Is Nothing Then
            _forwardinstitutionReadOnlyList = _vmControllerService.GetInstitutions(True, False)  'Return all (active and inactive)
        End If
        Return _forwardinstitutionReadOnlyList

    End Function

    ''' <summary>
    ''' Same arguments and sort as ForwardActiveInstitutionReadOnly, but held in its own cache
    ''' field.
    ''' </summary>
    Public Function AcqActiveInstitutionReadOnly() As ClientList(Of cInstitutionReadonly)
        If _institutionActiveReadOnlyList Is Nothing Then
            _institutionActiveReadOnlyList = _vmControllerService.GetInstitutions(True, True)
            _institutionActiveReadOnlyList.SortList("Name", ListSortDirection.Ascending)
        End If
        Return _institutionActiveReadOnlyList

    End Function

    ''' <summary>
    ''' All institutions in service order, cached apart from the Forward list.
    ''' </summary>
    Public Function AcqAllInstitutionReadOnly() As ClientList(Of cInstitutionReadonly)
        If _institutionReadOnlyList Is Nothing Then
            _institutionReadOnlyList = _vmControllerService.GetInstitutions(True, False)
        End If
        Return _institutionReadOnlyList

    End Function

    ''' <summary>
    ''' Counts operations belonging to other vendors that use the same food stamp ID. Operations of
    ''' the vendor being checked are skipped, so one vendor may repeat an ID across its own
    ''' operations. Example: ID used twice by vendor A and once by vendor B; checking for A returns
    ''' 1, checking for B returns 2. The comparison is case-sensitive String.Equals.
    ''' </summary>
    Private Function CheckFoodStampIDExists(ByVal foodstampId As String, ByVal VendorId As Guid) As Integer
        Dim intDupFoodStampIdCnt As Integer = 0

        For Each vendor As cVendorReadOnly In ListVendorReadOnly()
            'cycle through their readonly operations and then make sure 
            'we find a condition where the 2 are different
            For Each voperation As cVendorOperationsReadOnly In vendor.cVendorOperationsReadOnlyList
                If foodstampId.Equals(voperation.FoodStampID) AndAlso VendorId <> vendor.ID Then
                    intDupFoodStampIdCnt += 1
                End If
            Next
        Next
        Return intDupFoodStampIdCnt
    End Function

    ''' <summary>
    ''' "Exists" here means the chain was found and its ACH account number, bank name and routing
    ''' number are all non-empty. A chain missing any one of them returns False.
    ''' </summary>
    Private Function CheckChainExists(ByVal chainId As Guid) As Boolean
        Dim chainExists As Boolean
        Dim vendorChain As cVendorChainReadOnly

        vendorChain = Me.GetVendorchain(chainId)

        If Not vendorChain Is Nothing AndAlso _
            Not String.IsNullOrEmpty(vendorChain.ACHAccountNumber) AndAlso _
            Not String.IsNullOrEmpty(vendorChain.ACHBankName) AndAlso _
            Not String.IsNullOrEmpty(vendorChain.ACHRoutingNumber) Then
            chainExists = True
        End If

        Return chainExists
    End Function

    ''' <summary>
    ''' Same rule as CheckChainExists, applied to the owner: it must be found and have all three ACH
    ''' fields filled in.
    ''' </summary>
    Private Function CheckOwnerExists(ByVal ownerId As Guid) As Boolean
        Dim OwnerExists As Boolean
        Dim vendorOwner As cVendorOwnerReadOnly

        vendorOwner = Me.GetVendorOwner(ownerId)

        If Not vendorOwner Is Nothing AndAlso _
            Not String.IsNullOrEmpty(vendorOwner.ACHAccountNumber) AndAlso _
            Not String.IsNullOrEmpty(vendorOwner.ACHBankName) AndAlso _
            Not String.IsNullOrEmpty(vendorOwner.ACHRoutingNumber) Then
            OwnerExists = True
        End If

        Return OwnerExists
    End Function

    ''' <summary>
    ''' Starts from the selected operation's user and date, then takes any operation in the vendor's
    ''' list with a strictly later ModifyDt, so a tie keeps the earlier pick. With no selection the
    ''' start date is Date.MinValue, and any real date wins. The result is returned under the keys
    ''' "User" and "Date".
    ''' </summary>
    Friend Function GetLastModifiedValues() As Hashtable
        Dim strModifiedUser As String = String.Empty
        Dim dtModifyDate As Date = Nothing

        If Not View.CurrentOperation Is Nothing Then
            strModifiedUser = View.CurrentOperation.ModifiedUserName
            dtModifyDate = View.CurrentOperation.ModifyDt
        End If

        For Each vNewOperation As cVendorOperations In View.CurrentVendor.cVendorOperationsList
            If Date.Compare(vNewOperation.ModifyDt, dtModifyDate) > 0 Then
                dtModifyDate = vNewOperation.ModifyDt
                strModifiedUser = vNewOperation.ModifiedUserName
            End If

        Next


        ' A null user name becomes an empty string, so readers of the "User" entry never get
        ' Nothing.
        If String.IsNullOrEmpty(strModifiedUser) = True Then
            strModifiedUser = ""
        End If

        Return New Hashtable From {{"User", strModifiedUser}, {"Date", dtModifyDate}}
    End Function


#End Region

#Region "Methods for Business Entity"

    'called by view, create new vendoroperation
    Public Function NewVendorOperation() As cVendorOperations
        ' Seeds the new record with the vendor ID, the first existing operation (or Nothing) and
        ' the current EBT, online-EBT and APL settings. Parent is then linked back to the vendor.
        Dim vNewOperation As New cVendorOperations(True,
                                                   View.CurrentVendor.ID,
                                                   GetRecentOperation(),
                                                   IsEBTState(), IsOnlineEBT(), IsAPLTypeUsed(),
                                                   APLTypeDefault())



        vNewOperation.Parent = View.CurrentVendor
        Return vNewOperation
    End Function


    'get recent operation temporarily assists in binding controls
    Private Function GetRecentOperation() As cVendorOperations
        Dim vRecentOperation As cVendorOperations = Nothing

        ' Takes index 0 of the vendor's list. It returns Nothing for a vendor with no operations.
        If View.CurrentVendor.cVendorOperationsList.Count <> 0 Then
            vRecentOperation = View.CurrentVendor.cVendorOperationsList(0)
        End If

        Return vRecentOperation


    End Function

    Public Function IsEBTState() As Boolean

        Return DataService.IsEbtFoodDelivery
    End Function

    ''' <summary>
    ''' Reads .Value, so DataService must supply a value. The result is then never Nothing despite
    ''' the nullable return type.
    ''' </summary>
    Public Function IsOnlineEBT() As Boolean?
        Dim ebtOnlineEntry As Boolean

        ebtOnlineEntry = DataService.IsOnlineEBT.Value

        Return ebtOnlineEntry
    End Function

    Public Function IsAPLTypeUsed() As Boolean?
        Dim aplType As Boolean

        ' Same pattern as IsOnlineEBT: the nullable service value must be set, or reading .Value
        ' throws.
        aplType = DataService.IsAPLTypeUsed.Value

        Return aplType
    End Function

    Public Function APLTypeDefault() As String
        Return DataService.APLTypeDefault
    End Function

    Public ReadOnly Property AEligFoodStampsFDPIRDisplay() As String
        Get
            ' Whitespace counts as unloaded, so a blank cached value triggers another parameter
            ' lookup.
            If String.IsNullOrWhiteSpace(_aEligFoodStampsFDPIRDisplay) Then
                Dim systemParameter As cSystemParameter
                systemParameter = _sysParamService.GetSystemParameter("ClinicServices.AEligFoodStampsFDPIRDisplay")
                If Not String.IsNullOrWhiteSpace(systemParameter.CharacterValue) Then
                    _aEligFoodStampsFDPIRDisplay = systemParameter.CharacterValue
                End If
            End If
            Return _aEligFoodStampsFDPIRDisplay
        End Get
    End Property

    ''' <summary>
    ''' Builds a blank first entry (no selection), then 24 hourly entries from 12:00 AM to 11:00 PM
    ''' with two-digit hours. Examples: i=0 gives "12:00 AM", i=5 gives "05:00 AM", i=13 gives
    ''' "01:00 PM", i=23 gives "11:00 PM".
    ''' </summary>
    Public Function GetTimeList() As ClientList(Of Time)

        'Build the list of time
        Dim lstTime As New ClientList(Of Time)
        Dim objTime As Time

        objTime = New Time
        objTime.TimeHHMM = ""
        lstTime.Add(objTime)

        For i As Byte = 0 To 23
            Select Case i
                Case 0
                    objTime = New Time
                    objTime.TimeHHMM = "12:00 AM"
                    lstTime.Add(objTime)
                Case 1 To 9
                    objTime = New Time
                    objTime.TimeHHMM = "0" & i.ToString & ":00 AM"
                    lstTime.Add(objTime)
                Case 10 To 11
                    objTime = New Time
                    objTime.TimeHHMM = i.ToString & ":00 AM"
                    lstTime.Add(objTime)
                Case 12
                    objTime = New Time
                    objTime.TimeHHMM = i.ToString & ":00 PM"
                    lstTime.Add(objTime)
                Case 13 To 21
                    objTime = New Time
                    ' Hours 13 to 21 map to 1 to 9 and get a leading zero. For example, 21 minus
                    ' 12 is 9, which becomes "09:00 PM".
                    objTime.TimeHHMM = "0" & (i - 12).ToString & ":00 PM"
                    lstTime.Add(objTime)
                ' Covers i=22 and 23 ("10:00 PM", "11:00 PM"). The field is assigned here, so it
                ' holds the complete list by the time the loop ends.
                Case Else
                    objTime = New Time
                    objTime.TimeHHMM = (i - 12).ToString & ":00 PM"
                    lstTime.Add(objTime)
                    _timeList = lstTime
            End Select
        Next
        Return _timeList

    End Function


    ''' <summary>
    ''' Returns True when no error-level message was produced. Warnings and other non-error messages
    ''' are still sent to subscribers but do not fail validation.
    ''' </summary>
    Public Function Validate() As Boolean
        
        ' Clears errors left from any earlier run, because the final result is judged by whether
        ' this builder is empty.
        Me._strErrorMsg.Length = 0
        Dim currBO As cVendorOperations = Nothing
        Dim boolResultState As Boolean = True
        Dim oblValidationResults As New ValidationResults()
        Dim errMsgService As IErrorMessageService = Me.WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim docList As ClientList(Of cErrorMessage)

        docList = New ClientList(Of cErrorMessage)()

        If Not View.CurrentOperation Is Nothing Then
            currBO = View.CurrentOperation
        End If

        If Not currBO Is Nothing Then
            ' Delivery flags are set on the record before attribute validation, so rules that
            ' depend on them see the current settings.
            currBO.SetDeliveryMethods(IsEBTState, IsOnlineEBT(), IsAPLTypeUsed())

            oblValidationResults.AddAllResults(Microsoft.Practices.EnterpriseLibrary.Validation.Validation.Validate(Of cVendorOperations)(currBO))

            'exclude comparing record with itself and continue
            For Each vOperation As cVendorOperations In View.CurrentVendor.cVendorOperationsList
                ' Any other operation whose recorded date falls on the same calendar day raises
                ' code 40003 once, and the loop stops at the first clash.
                If Not vOperation.Equals(currBO) Then
                    If vOperation.RecordedDt.Date.Equals(currBO.RecordedDt.Date) Then
                        Dim orderedPropertyList As New List(Of String)
                        orderedPropertyList.Add("Effective Date")
                        oblValidationResults.AddResult(New WICValidationResult(orderedPropertyList, "40003", Me, "*Effective Date Conflict*", Nothing, Nothing))
                        Exit For
                    End If
                End If
            Next vOperation

            'Check that Effective date cannot be in the past
            If currBO.IsNew Or currBO.IsChanged Then
                If currBO.RecordedDt.Date < Date.Now.Date Then
                    Dim orderedPropertyList As New List(Of String)
                    orderedPropertyList.Add("Effective Date")
                    orderedPropertyList.Add("today")
                    oblValidationResults.AddResult(New WICValidationResult(orderedPropertyList, "9022", Me, "Effective Date", Nothing, Nothing))
                End If
            End If

            'Check for duplicate FoodStamp ID
            If Not String.IsNullOrEmpty(currBO.FoodStampID) Then
                ' A count of one or more means another vendor already uses this ID.
                If CheckFoodStampIDExists(currBO.FoodStampID, currBO.Vend_ID) >= 1 Then
                    Dim orderedPropertyList As New List(Of String)
                    oblValidationResults.AddResult(New WICValidationResult(orderedPropertyList, "29775", Me, "Food Stamp ID", Nothing, Nothing))
                End If

            End If
            If Not currBO.ACHDataCd Is Nothing Then
                ' "O" requires the vendor to be linked to an owner with complete ACH data, and "C"
                ' requires the same of a chain. Other codes get no ACH check.
                If currBO.ACHDataCd.Trim() = "O" Then
                    If View.CurrentVendor.VOwn_ID Is Nothing OrElse CheckOwnerExists(View.CurrentVendor.VOwn_ID.Value) = False Then
                        Dim orderedPropertyList1 As New List(Of String)
                        orderedPropertyList1.Add("Owner's")
                        oblValidationResults.AddResult(New WICValidationResult(orderedPropertyList1, "29665", Me, "Owner's", Nothing, Nothing))
                    End If
                ElseIf currBO.ACHDataCd.Trim() = "C" Then
                    If View.CurrentVendor.Chain_ID Is Nothing OrElse CheckChainExists(View.CurrentVendor.Chain_ID.Value) = False Then
                        Dim orderedPropertyList1 As New List(Of String)
                        orderedPropertyList1.Add("Chain's")
                        oblValidationResults.AddResult(New WICValidationResult(orderedPropertyList1, "29665", Me, "Chain's", Nothing, Nothing))
                    End If
                End If
            End If

            If Not String.IsNullOrEmpty(currBO.TipStoreTypeCd) Then
                Dim vendor As TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendor = DataService.Vendor()
                ' A trimmed, case-insensitive "f" requires the vendor record from DataService to
                ' have FarmerIn set to True. Nothing or False raises 29661 with the store name as
                ' its argument.
                If currBO.TipStoreTypeCd.Trim.ToLower = "f" Then
                    If vendor.FarmerIn Is Nothing OrElse vendor.FarmerIn.Value = False Then
                        Dim orderedPropertyList As New List(Of String)
                        orderedPropertyList.Add(vendor.StoreName)
                        oblValidationResults.AddResult(New WICValidationResult(orderedPropertyList, "29661", Me, "Vendor", Nothing, Nothing))
                    End If
                End If
            End If

            If String.IsNullOrWhiteSpace(currBO.FoodDeliveryMethodCd) Then
                Dim orderedPropertyList As New List(Of String)
                orderedPropertyList.Add("Food Delivery Method")
                oblValidationResults.AddResult(New WICValidationResult(orderedPropertyList, "9001", Me, "Food Delivery Method", Nothing, Nothing))
            End If

            If String.IsNullOrWhiteSpace(currBO.RetailCategoryCd) Then
                Dim orderedPropertyList As New List(Of String)
                orderedPropertyList.Add("Retail Category")
                oblValidationResults.AddResult(New WICValidationResult(orderedPropertyList, "9001", Me, "Retail Category", Nothing, Nothing))
            End If

            ' An online vendor must have at least one of the four online ordering options set to
            ' True.
            If currBO.OnlineVendorIn IsNot Nothing AndAlso currBO.OnlineVendorIn = True Then
                If (currBO.OOOInStoreIn IsNot Nothing AndAlso currBO.OOOInStoreIn = True) OrElse
                        (currBO.OOODeliveryIn IsNot Nothing AndAlso currBO.OOODeliveryIn = True) OrElse
                        (currBO.OOOCashierIn IsNot Nothing AndAlso currBO.OOOCashierIn = True) OrElse
                        (currBO.OOOInternetIn IsNot Nothing AndAlso currBO.OOOInternetIn = True) Then
                    'no-op
                Else
                    Dim orderedPropertyList As New List(Of String)
                    orderedPropertyList.Add("Online Ordering Options")
                    oblValidationResults.AddResult(New WICValidationResult(orderedPropertyList, "9001", Me, "Online Ordering Options", Nothing, Nothing))
                End If
            End If

            ' Delivery or internet ordering requires a contractor name.
            If (currBO.OOODeliveryIn IsNot Nothing AndAlso currBO.OOODeliveryIn = True) OrElse
                    (currBO.OOOInternetIn IsNot Nothing AndAlso currBO.OOOInternetIn = True) Then
                If String.IsNullOrWhiteSpace(currBO.ContractorNm) Then
                    Dim orderedPropertyList As New List(Of String)
                    orderedPropertyList.Add("Contractor Name")
                    oblValidationResults.AddResult(New WICValidationResult(orderedPropertyList, "9001", Me, "Contractor Name", Nothing, Nothing))
                End If
            End If

        End If

        ' Each result's Message holds a numeric code as text. The code selects the stored message,
        ' and the property list supplies the format arguments. For code 9022, "Effective Date" and
        ' "today" fill {0} and {1}.
        For Each VResult As WICValidationResult In oblValidationResults

            Dim errMessage As cErrorMessage = errMsgService.GetErrorMessage(Convert.ToInt32(VResult.Message))
            errMessage.PublicErrorDc = String.Format(errMessage.PublicErrorDc, VResult.Parameters)

            ' A message with no box type, or the Error type, counts as a failure. Any other type
            ' is sent out but does not block the save.
            If Not errMessage.MessageBoxType.HasValue OrElse errMessage.MessageBoxType.Value = System.Windows.Forms.MessageBoxIcon.Error Then
                Me._strErrorMsg.Append(errMessage.PublicErrorDc & vbCrLf)
            End If
            docList.Add(errMessage)
        Next

        ' All messages go to subscribers, including ones that did not count as errors.
        OnSendMessages(Me, New EventArgs(Of ClientList(Of cErrorMessage))(docList))

        'returns true if no validation errors exist
        Return (Me._strErrorMsg.Length = 0)

    End Function


#End Region

End Class

''' <summary>
''' One entry in the time list. TimeHHMM and TimeDisplay are stored separately, so setting one never
''' changes the other.
''' </summary>
Public Class Time

    Public Sub New()

    End Sub

    Private _TimeHHMM As String

    Public Property TimeHHMM() As String
        Get
            Return _TimeHHMM
        End Get
        Set(ByVal value As String)
            _TimeHHMM = value
        End Set
    End Property

    Dim _time As Date?

    ''' <summary>
    ''' The setter parses free text. If parsing fails, TryParse leaves DateTime.MinValue, so _time
    ''' is set to midnight of that date rather than Nothing, and the getter shows "12:00 AM".
    ''' </summary>
    Public Property TimeDisplay() As String
        Get
            Return Format(_time, "hh:mm tt")
        End Get
        Set(ByVal value As String)
            Dim parsedTime As DateTime
            Date.TryParse(value, parsedTime)
            _time = parsedTime
        End Set

    End Property


End Class
