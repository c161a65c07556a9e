' Presents the vendor search screen. It registers the search and new-vendor commands and keeps the
' last search inputs in the root work item's state, so they outlive this presenter. It validates
' search and date-range input into error-message lists that it raises through OnSendMessages. It
' opens a chosen vendor's demographic or RSR screen by loading its data and then simulating a
' click on a tree node. The injected Criteria holds the current filters: the print methods turn it
' into report parameters, and ResetContext clears it. The load methods use GetUnitOfWork to find
' which area a remembered tree node belongs to, and GetAccess to decide which node the user may
' open.
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.VendorManagement.Search.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports System.Windows.Forms
Imports TALMEBEX.ErrorMessageController.Interface
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Public Class BasicPresenter
    Inherits VMPresenter(Of IBasic)
    ''' <summary>
    ''' Current search filters, supplied by the container. DisplayError and both print methods read
    ''' them, and ResetContext and Dispose clear them.
    ''' </summary>
    Private _criteria As Criteria
    Private _sysParamService As ISystemParameterService
    ''' <summary>
    ''' Cache behind AEligFoodStampsFDPIRDisplay. It stays blank until the system parameter returns
    ''' a non-blank character value.
    ''' </summary>
    Private _aEligFoodStampsFDPIRDisplay As String
    ''' <summary>
    ''' RemoveMenus runs after the search button is added and before the edit menu and new-vendor
    ''' entries, so those entries are added after the menu reset.
    ''' </summary>
    Protected Overrides Sub AddCommands()
        AddButtonSearchVendor()
        RemoveMenus()
        AddEditMenu()
        AddFileMenuNewVendor()
        AddButtonNewVendor()
    End Sub

    ''' <summary>
    ''' The composite UI container injects this from the work item's services through
    ''' ServiceDependency.
    ''' </summary>
    <ServiceDependency()> _
    Public Property Criteria() As Criteria
        Get
            Return _criteria
        End Get
        Set(ByVal Value As Criteria)
            _criteria = Value
        End Set
    End Property

    ''' <summary>
    ''' Each Search* property keeps its value in the root work item's State under its own key. The
    ''' last search inputs are therefore visible to anything else that reads root state, and Dispose
    ''' does not clear them.
    ''' </summary>
    Public Property SearchVendorID() As String
        Get
            Return CStr(WorkItem.RootWorkItem.State("SearchVendorID"))
        End Get
        Set(ByVal value As String)
            WorkItem.RootWorkItem.State("SearchVendorID") = value
        End Set
    End Property

    Public Property SearchVendorName() As String
        Get
            Return CStr(WorkItem.RootWorkItem.State("SearchVendorName"))
        End Get
        Set(ByVal value As String)
            WorkItem.RootWorkItem.State("SearchVendorName") = value
        End Set
    End Property

    Public Property SearchCity() As String
        Get
            Return CStr(WorkItem.RootWorkItem.State("SearchCity"))
        End Get
        Set(ByVal value As String)
            WorkItem.RootWorkItem.State("SearchCity") = value
        End Set
    End Property

    Public Property SearchZipCode() As String
        Get
            Return CStr(WorkItem.RootWorkItem.State("SearchZipCode"))
        End Get
        Set(ByVal value As String)
            WorkItem.RootWorkItem.State("SearchZipCode") = value
        End Set
    End Property

    Public Property SearchSnap() As String
        Get
            Return CStr(WorkItem.RootWorkItem.State("SearchSnap"))
        End Get
        Set(ByVal value As String)
            WorkItem.RootWorkItem.State("SearchSnap") = value
        End Set
    End Property


    Public Property SearchStatus() As String()
        Get
            ' DirectCast needs the stored value to be a String array or Nothing; any other stored
            ' type throws InvalidCastException.
            Return DirectCast(WorkItem.RootWorkItem.State("SearchStatus"), String())
        End Get
        Set(ByVal value() As String)
            WorkItem.RootWorkItem.State("SearchStatus") = value
        End Set
    End Property
    Public Property SearchStatusasofDate() As Date
        Get
            Return CDate(WorkItem.RootWorkItem.State("SearchStatusasofDate"))
        End Get
        Set(ByVal value As Date)
            WorkItem.RootWorkItem.State("SearchStatusasofDate") = value
        End Set
    End Property
    Public Property SearchLA() As Guid
        Get
            ' The Guid properties return the stored object without an explicit cast, so the
            ' conversion to Guid happens at run time.
            Return WorkItem.RootWorkItem.State("SearchLA")
        End Get
        Set(ByVal value As Guid)
            WorkItem.RootWorkItem.State("SearchLA") = value
        End Set
    End Property
    Public Property SearchOwner() As Guid
        Get
            Return WorkItem.RootWorkItem.State("SearchOwner")
        End Get
        Set(ByVal value As Guid)
            WorkItem.RootWorkItem.State("SearchOwner") = value
        End Set
    End Property
    Public Property SearchChain() As Guid
        Get
            Return WorkItem.RootWorkItem.State("SearchChain")
        End Get
        Set(ByVal value As Guid)
            WorkItem.RootWorkItem.State("SearchChain") = value
        End Set
    End Property
    Public Property SearchBtnClick() As Boolean
        Get
            ' CBool turns an unset key, whose value is Nothing, into False.
            Return CBool(WorkItem.RootWorkItem.State("SearchBtnClick"))
        End Get
        Set(ByVal value As Boolean)
            WorkItem.RootWorkItem.State("SearchBtnClick") = value
        End Set
    End Property
    Public Property SearchStatusStartDt() As Date
        Get
            Return CDate(WorkItem.RootWorkItem.State("SearchStatusStartDt"))
        End Get
        Set(ByVal value As Date)
            WorkItem.RootWorkItem.State("SearchStatusStartDt") = value
        End Set
    End Property
    Public Property SearchStatusEndDt() As Date
        Get
            Return CDate(WorkItem.RootWorkItem.State("SearchStatusEndDt"))
        End Get
        Set(ByVal value As Date)
            WorkItem.RootWorkItem.State("SearchStatusEndDt") = value
        End Set
    End Property
    Public Property SearchSortOrder As String
        Get
            Return CStr(WorkItem.RootWorkItem.State("SearchSortOrder"))
        End Get
        Set(ByVal value As String)
            WorkItem.RootWorkItem.State("SearchSortOrder") = value
        End Set
    End Property
    ''AdHoc Changes for APR1-3
    Public Property SearchSortColumn() As String
        Get
            Return CStr(WorkItem.RootWorkItem.State("SearchSortColumn"))
        End Get
        Set(ByVal value As String)
            WorkItem.RootWorkItem.State("SearchSortColumn") = value
        End Set
    End Property
    Public Property SearchSortColumnOrder() As String
        Get
            Return CStr(WorkItem.RootWorkItem.State("SearchSortColumnOrder"))
        End Get
        Set(ByVal value As String)
            WorkItem.RootWorkItem.State("SearchSortColumnOrder") = value
        End Set
    End Property
    ''AdHoc Changes for APR1-3

    <ServiceDependency()> _
    Public WriteOnly Property sysParamService() As ISystemParameterService
        Set(ByVal value As ISystemParameterService)
            ' Write-only and injected by the container. It must be set before
            ' AEligFoodStampsFDPIRDisplay is first read, because that getter calls it.
            _sysParamService = value
        End Set
    End Property

    ''' <summary>
    ''' Indicator of whether the AEligFoodStampsFDPIR field will be displayed (a value of 'Y'),
    ''' displayed  (a value of 'N'), or not  (a value of 'H')
    ''' </summary>
    ''' <remarks>CCN CO00189008 - clinic services, aElig</remarks>
    Public ReadOnly Property AEligFoodStampsFDPIRDisplay As String
        Get
            ' The parameter is fetched only while the cache is blank. If the parameter itself is
            ' blank, it is queried again on every read and the property returns the blank cached
            ' value.
            If String.IsNullOrWhiteSpace(_aEligFoodStampsFDPIRDisplay) Then
                Dim sysParam As cSystemParameter = _sysParamService.GetSystemParameter("ClinicServices.AEligFoodStampsFDPIRDisplay")
                If (Not String.IsNullOrWhiteSpace(sysParam.CharacterValue)) Then
                    _aEligFoodStampsFDPIRDisplay = sysParam.CharacterValue
                End If
            End If
            Return _aEligFoodStampsFDPIRDisplay
        End Get
    End Property

    ''' <summary>
    ''' When hasError is True, exactly one problem is reported, checked in this order: status codes
    ''' with no as-of date, then an as-of date with no status codes, then the generic name message
    ''' 9030. When hasError is False, an empty list is still raised through OnSendMessages.
    ''' </summary>
    Friend Sub DisplayError(ByVal hasError As Boolean)
        Dim _errService As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim errList As New ClientList(Of cErrorMessage)
        ' Empties the shared text buffer, so it holds only this call's messages.
        _strErrorMsg.Length = 0
        If hasError Then
            If _criteria.StatusCodeIDs.Length > 0 Then
                If _criteria.StatusAsOfDate Is Nothing Then
                    Dim argList As New List(Of String)
                    argList.Add("Status as of")
                    argList.Add("Status")
                    ' The arguments "Status as of" and "Status" fill the placeholders of message
                    ' 9003. The mirror check below swaps their order, so the same message reads
                    ' the other way round.
                    Dim validationError As New WICValidationResult(argList, "9003", Me, "Vendor Seacrch", Nothing, Nothing)
                    Dim errorMessage As cErrorMessage = _errService.GetErrorMessage(Convert.ToInt32(validationError.Message))
                    errorMessage.PublicErrorDc = String.Format(errorMessage.PublicErrorDc, validationError.Parameters)
                    ' Only messages with no box type or a box type of 16 go into the text buffer.
                    ' Every message still goes into errList.
                    If (Not errorMessage.MessageBoxType.HasValue OrElse errorMessage.MessageBoxType.Value = 16) Then
                        _strErrorMsg.Append(errorMessage.PublicErrorDc & vbCrLf)
                    End If
                    errList.Add(errorMessage)
                    ' Jumps past the remaining checks so that only one error is reported.
                    GoTo eSearch
                End If
            End If
            ' Mirror case: an as-of date was given but no status codes were selected.
            If _criteria.StatusCodeIDs.Length = 0 AndAlso Not _criteria.StatusAsOfDate Is Nothing Then
                Dim argList As New List(Of String)
                argList.Add("Status")
                argList.Add("Status as of")
                Dim validationError As New WICValidationResult(argList, "9003", Me, "Vendor Seacrch", Nothing, Nothing)
                Dim errorMessage As cErrorMessage = _errService.GetErrorMessage(Convert.ToInt32(validationError.Message))
                errorMessage.PublicErrorDc = String.Format(errorMessage.PublicErrorDc, validationError.Parameters)
                If (Not errorMessage.MessageBoxType.HasValue OrElse errorMessage.MessageBoxType.Value = 16) Then
                    _strErrorMsg.Append(errorMessage.PublicErrorDc & vbCrLf)
                End If
                errList.Add(errorMessage)
                GoTo eSearch
            End If
            ' Reached only when neither status rule fired. The caller has still flagged an error,
            ' so the name message 9030 is reported.
            Dim nameList As New List(Of String)()
            nameList.Add("Name")
            Dim wValidationResult As New WICValidationResult(nameList, "9030", Nothing, "Name", Nothing, Nothing)
            Dim cErrorMessages As cErrorMessage = _errService.GetErrorMessage(Convert.ToInt32(wValidationResult.Message))
            cErrorMessages.PublicErrorDc = String.Format(cErrorMessages.PublicErrorDc, wValidationResult.Parameters)
            If (Not cErrorMessages.MessageBoxType.HasValue OrElse cErrorMessages.MessageBoxType.Value = 16) Then
                _strErrorMsg.Append(cErrorMessages.PublicErrorDc & vbCrLf)
            End If
            errList.Add(cErrorMessages)
        End If
' Common exit for every branch: the list is raised whether it has zero or one entries.
eSearch:    OnSendMessages(Me, New EventArgs(Of ClientList(Of cErrorMessage))(errList))
    End Sub

    ''' <summary>
    ''' Checks a date range and collects every failing rule, not just the first. It raises the list
    ''' and returns True only when no message was added.
    ''' </summary>
    Friend Function Validate(ByVal StartDate As Nullable(Of Date), ByVal EndDate As Nullable(Of Date)) As Boolean
        Dim _errService As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim errList As New ClientList(Of cErrorMessage)
        _strErrorMsg.Length = 0

        ' A date equal to Nothing, the default Date value, counts as missing, the same as an empty
        ' Nullable.
        If Not StartDate.HasValue OrElse StartDate.Value = Nothing Then
            Dim nameList As New List(Of String)()
            nameList.Add("Start Date")
            Dim wValidationResult As New WICValidationResult(nameList, "9001", Me, "Start Date", Nothing, Nothing)
            Dim cErrorMessages As cErrorMessage = _errService.GetErrorMessage(Convert.ToInt32(wValidationResult.Message))
            cErrorMessages.PublicErrorDc = String.Format(cErrorMessages.PublicErrorDc, wValidationResult.Parameters)
            If ((Not cErrorMessages.MessageBoxType.HasValue) OrElse (cErrorMessages.MessageBoxType.Value = 16)) Then
                _strErrorMsg.Append(cErrorMessages.PublicErrorDc & vbCrLf)
            End If
            errList.Add(cErrorMessages)
        End If
        If Not EndDate.HasValue OrElse EndDate.Value = Nothing Then
            Dim nameList As New List(Of String)()
            nameList.Add("End Date")
            Dim wValidationResult As New WICValidationResult(nameList, "9001", Nothing, "Name", Nothing, Nothing)
            Dim cErrorMessages As cErrorMessage = _errService.GetErrorMessage(Convert.ToInt32(wValidationResult.Message))
            cErrorMessages.PublicErrorDc = String.Format(cErrorMessages.PublicErrorDc, wValidationResult.Parameters)
            If ((Not cErrorMessages.MessageBoxType.HasValue) OrElse (cErrorMessages.MessageBoxType.Value = 16)) Then
                _strErrorMsg.Append(cErrorMessages.PublicErrorDc & vbCrLf)
            End If
            errList.Add(cErrorMessages)
        End If


        ' For a Nullable, Is Nothing tests HasValue. The order and range checks therefore run only
        ' when both dates are present.
        If Not StartDate Is Nothing AndAlso Not EndDate Is Nothing Then
            ''Compare dates
            If EndDate.Value.Date < StartDate.Value.Date Then
                ' Only the date parts are compared, so a same-day range with an earlier end time
                ' passes. An end day before the start day adds message 9097.
                Dim argList As New List(Of String)
                argList.Add("End Date")
                argList.Add("Start Date")

                Dim wValidationResult As New WICValidationResult(argList, "9097", "End Date", "Start Date", Nothing, Nothing)
                Dim errorMessage As cErrorMessage = _errService.GetErrorMessage(Convert.ToInt32(wValidationResult.Message))
                errorMessage.PublicErrorDc = String.Format(errorMessage.PublicErrorDc, wValidationResult.Parameters)

                If (Not errorMessage.MessageBoxType.HasValue OrElse errorMessage.MessageBoxType.Value = 16) Then
                    _strErrorMsg.Append(errorMessage.PublicErrorDc & vbCrLf)
                End If
                errList.Add(errorMessage)
            End If
            ' check date range < ARF pull count
            Dim daysDiff As Integer = (StartDate.Value - EndDate.Value).Days
            ' daysDiff is start minus end, so a forward range gives a negative value. Example: a
            ' start 30 days before the end gives -30, and the check asks whether today minus 30
            ' days falls before DataService.ARFCutoffDate. If it does, message 9062 is added. A
            ' reversed range gives a positive value, which moves the compared date forward
            ' instead.
            If DateTime.Compare((Date.Now.AddDays(daysDiff)), DataService.ARFCutoffDate) < 0 Then
                Dim argList As New List(Of String)
                argList.Add("The Date range between Start Date and End Date")
                argList.Add("MaxNumberRSRDaysAllowed")
                Dim wValidationResult As New WICValidationResult(argList, "9062", Nothing, "Name", Nothing, Nothing)
                Dim cErrorMessages As cErrorMessage = _errService.GetErrorMessage(Convert.ToInt32(wValidationResult.Message))
                cErrorMessages.PublicErrorDc = String.Format(cErrorMessages.PublicErrorDc, wValidationResult.Parameters)
                If ((Not cErrorMessages.MessageBoxType.HasValue) OrElse (cErrorMessages.MessageBoxType.Value = 16)) Then
                    _strErrorMsg.Append(cErrorMessages.PublicErrorDc & vbCrLf)
                End If
                errList.Add(cErrorMessages)
            End If

        End If
        ' Raised even when errList is empty. The return value is True only when no rule added a
        ' message.
        OnSendMessages(Me, New EventArgs(Of ClientList(Of cErrorMessage))(errList))
        Return errList.Count = 0
    End Function
    ''' <summary>
    ''' Reports message 9032 as stored, without formatting it or adding it to the text buffer.
    ''' </summary>
    Friend Sub DisplayNoResultsMessage()
        Dim _errService As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim errList As New ClientList(Of cErrorMessage)
        Dim errorMessage As cErrorMessage = _errService.GetErrorMessage(9032)
        errList.Add(errorMessage)
        OnSendMessages(Me, New EventArgs(Of ClientList(Of cErrorMessage))(errList))
    End Sub

    ''' <summary>
    ''' Base disposal runs first. Only the criteria reference is dropped here; the Search* values in
    ''' root state stay.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        If (disposing) Then
            _criteria = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Opens a vendor only when the ID is not Guid.Empty and the user has Demographics access for
    ''' the local agency. It records the ID in root state, loads the vendor, then simulates a click
    ''' on either the remembered vendor node or the demographics node.
    ''' </summary>
    Friend Sub LoadVendorScreen(ByVal vendorID As Guid, ByVal laID As Guid, ByVal StartDate As Date, ByVal EndDate As Date, ByVal IsEBT As Boolean, ByVal nodenameVal As String, ByVal nodeTag As String)
        Dim unitAccess As IUnitAccess
        Dim selectednode As New TreeNode()
        Dim nodeButtonName As String = String.Empty
        Dim nodeName As String
        Try
            'Check only, no need to set Unit of Work
            unitAccess = GetAccess("Demographics", laID)
            ' An empty vendor ID skips everything, with no message.
            If Not vendorID.Equals(Guid.Empty) AndAlso Not String.IsNullOrEmpty(vendorID.ToString) Then
                If unitAccess Is Nothing OrElse Not unitAccess.CanAccess Then
                    MessageBox.Show("You do not have permissions to this Vendor.")
                Else
                    ' The vendor ID goes into root state before any load or simulated click.
                    WorkItem.RootWorkItem.State.Item("vendorID") = vendorID
                    'If request is from ebt screen, set start date to midnight, end date to the last millisecond of its day
                    If IsEBT Then
                        ' Moves EndDate to the last millisecond of its day, one step at a time.
                        ' Example: 14:30:15.250 becomes 23:30:15.250, then 23:59:15.250, then
                        ' 23:59:59.250, then 23:59:59.999. StartDate is cut to midnight through
                        ' .Date. Both are stored only for EBT requests.
                        EndDate = EndDate.AddHours(23 - EndDate.Hour)
                        EndDate = EndDate.AddMinutes(59 - EndDate.Minute)
                        EndDate = EndDate.AddSeconds(59 - EndDate.Second)
                        EndDate = EndDate.AddMilliseconds(999 - EndDate.Millisecond)
                        WorkItem.RootWorkItem.State.Item("StartDate") = StartDate.Date
                        WorkItem.RootWorkItem.State.Item("EndDate") = EndDate
                    End If

                    ' If a vendor tree node was remembered from an earlier visit, the method tries
                    ' to return to it. Otherwise it opens demographics.
                    If Not WorkItem.RootWorkItem.State.Item("treePrevScreenVendorNode") Is Nothing Then
                        Dim prevNodeName As String = ""
                        Dim vendorprevNodeName As String = ""
                        prevNodeName = WorkItem.RootWorkItem.State.Item("treePrevScreenVendorNode").Name
                        vendorprevNodeName = WorkItem.RootWorkItem.State.Item("treePrevScreenVendorNode").tag
                        selectednode = WorkItem.RootWorkItem.State.Item("treePrevScreenVendorNode")

                        'Previous node clicked was an Vendor node
                        Dim prevScreenUOW As String = GetUnitOfWork(selectednode)
                        ' A remembered node is reused only when it belongs to the Vendors area.
                        ' For any other area, this branch loads nothing and clicks no node.
                        If prevScreenUOW.Equals("Vendors") Then
                            ' Access is checked against the remembered node's Tag. Without that
                            ' access, the method falls back to the demographics node, which the
                            ' earlier check already permitted.
                            unitAccess = GetAccess(vendorprevNodeName, laID)
                            If unitAccess Is Nothing OrElse Not unitAccess.CanAccess Then
                                ' The wait cursor is shown only while GetVendor runs. The status
                                ' returns to Ready before the simulated click.
                                DisplayStatusMessage("Loading Vendor ....", Cursors.WaitCursor)
                                DataService.GetVendor(vendorID)
                                nodeName = "nodeVendorDemographics"
                                DisplayStatusMessage("Ready", Cursors.Default)
                                OnSimulateNodeClick(nodeName, "Guid", vendorID)
                            Else
                                ' A remembered node with an empty name leaves the screen
                                ' unchanged.
                                If Not String.IsNullOrEmpty(prevNodeName) Then
                                    DisplayStatusMessage("Loading Vendor ....", Cursors.WaitCursor)
                                    DataService.GetVendor(vendorID)
                                    DisplayStatusMessage("Ready", Cursors.Default)
                                    OnSimulateNodeClick(prevNodeName, "Guid", vendorID)
                                End If
                            End If
                        End If
                    Else
                        DisplayStatusMessage("Loading Vendor ....", Cursors.WaitCursor)
                        DataService.GetVendor(vendorID)
                        nodeName = "nodeVendorDemographics"
                        DisplayStatusMessage("Ready", Cursors.Default)
                        OnSimulateNodeClick(nodeName, "Guid", vendorID)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Restores the status text and cursor after a failure, because a load may have left
            ' the wait cursor showing.
            DisplayStatusMessage("Ready", Cursors.Default)
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Opens a vendor's RSR screen and picks the node in this order. First, the remembered node, if
    ''' its area is RSR and it is accessible. Next, if Daily Activity is accessible,
    ''' nodeDailyActivity when online EBT is on and NodeAutoReconFiles otherwise. Last, whatever
    ''' GetRSRPermission returns.
    ''' </summary>
    Friend Sub LoadVendorRSRScreen(ByVal vendorID As Guid, ByVal laID As Guid, ByVal StartDate As Date, ByVal EndDate As Date, ByVal nodenameVal As String, ByVal nodeTag As String)
        Dim unitAccess As IUnitAccess = Nothing
        Dim selectednode As New TreeNode()
        Dim nodeName As String = String.Empty
        Dim tabPageLocation As String = String.Empty
        ' Read before the Try block, so an exception here is not handled by its Catch. The
        ' online-EBT node choice below uses this value.
        Dim result As Nullable(Of Boolean) = DataService.IsOnlineEBT
        Try
            If Not WorkItem.RootWorkItem.State.Item("treePrevScreenRSRNode") Is Nothing Then
                Dim prevNodeName As String = ""
                Dim vendorprevNodeName As String = ""
                prevNodeName = WorkItem.RootWorkItem.State.Item("treePrevScreenRSRNode").Name
                vendorprevNodeName = WorkItem.RootWorkItem.State.Item("treePrevScreenRSRNode").tag
                selectednode = WorkItem.RootWorkItem.State.Item("treePrevScreenRSRNode")
                'previous Node is an RSR node.
                Dim prevScreenUOW As String = GetUnitOfWork(selectednode)
                ' When the remembered node is outside RSR, unitAccess stays Nothing and the Daily
                ' Activity fallback runs.
                If prevScreenUOW.Equals("RSR") Then
                    unitAccess = GetAccess(vendorprevNodeName, laID)
                End If
                If Not unitAccess Is Nothing AndAlso unitAccess.CanAccess Then
                    nodeName = prevNodeName
                End If
            End If

            ' Also reached when no RSR node was remembered, because unitAccess starts as Nothing.
            If unitAccess Is Nothing OrElse Not unitAccess.CanAccess Then
                unitAccess = GetAccess("Daily Activity", laID)
                If unitAccess Is Nothing OrElse Not unitAccess.CanAccess Then
                    nodeName = GetRSRPermission(laID)
                Else
                    DataService.IsOnlineEBT()
                    ' A result of Nothing or False both select the auto-recon files node.
                    If result.HasValue AndAlso result.Value Then
                        nodeName = "nodeDailyActivity"
                    Else
                        nodeName = "NodeAutoReconFiles"
                    End If
                End If
            End If
            ' A blank node name from any route ends with the permission message, and no data is
            ' loaded.
            If String.IsNullOrWhiteSpace(nodeName) Then
                MessageBox.Show("You do not have permissions to this RSR Vendor.")
            Else
                ' The same end-of-day adjustment as in LoadVendorScreen, but here it applies to
                ' every RSR load. Example: an end of 08:05:00.000 becomes 23:59:59.999 on the same
                ' day.
                EndDate = EndDate.AddHours(23 - EndDate.Hour)
                EndDate = EndDate.AddMinutes(59 - EndDate.Minute)
                EndDate = EndDate.AddSeconds(59 - EndDate.Second)
                EndDate = EndDate.AddMilliseconds(999 - EndDate.Millisecond)
                WorkItem.RootWorkItem.State.Item("StartDate") = StartDate.Date
                WorkItem.RootWorkItem.State.Item("EndDate") = EndDate
                WorkItem.RootWorkItem.State.Item("vendorID") = vendorID
                DisplayStatusMessage("Loading RSR  ...", Cursors.WaitCursor)
                ' RSR data for the whole-day range is loaded before the node click, using the same
                ' start and end values stored in root state.
                DataService.GetVendorRSR(vendorID, StartDate.Date, EndDate)
                DisplayStatusMessage("Ready", Cursors.Default)
                OnSimulateNodeClick(nodeName, "Guid", vendorID)
            End If
        Catch ex As Exception
            DisplayStatusMessage("Ready", Cursors.Default)
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Control setup is handed entirely to the view.
    ''' </summary>
    Protected Overrides Sub PrepareControls()
        MyBase.View.PrepareControls()
    End Sub


    Protected Overrides Sub RemoveCommands()
        RemoveMenus()
        RemoveEditMenu()
    End Sub

    ''' <summary>
    ''' Clears the shared filters. The Search* values in root state are left as they are.
    ''' </summary>
    Protected Overrides Sub ResetContext()
        Me.Criteria.Clear()
    End Sub
    ''' <summary>
    ''' Sends every criterion to report type 58. A blank or whitespace value is sent as an empty
    ''' string, so each named parameter is always present. Each key is added exactly once, so
    ''' Dictionary.Add never meets a duplicate.
    ''' </summary>
    Public Sub PrintStoreList()
        Dim criteriaTable As New Dictionary(Of [Object], [Object])()

        'data
        If Not String.IsNullOrWhiteSpace(Criteria.VendorID) Then
            criteriaTable.Add("@ffVendorID", Criteria.VendorID)
        Else
            criteriaTable.Add("@ffVendorID", String.Empty)
        End If

        If Not String.IsNullOrWhiteSpace(Criteria.VendorNameForSearch) Then
            criteriaTable.Add("@storeName", Criteria.VendorNameForSearch)
        Else
            criteriaTable.Add("@storeName", String.Empty)
        End If

        If Not String.IsNullOrWhiteSpace(Criteria.City) Then
            criteriaTable.Add("@city", Criteria.City)
        Else
            criteriaTable.Add("@city", String.Empty)
        End If


        If Not String.IsNullOrWhiteSpace(Criteria.ZipCode) Then
            criteriaTable.Add("@zipcode", Criteria.ZipCode)
        Else
            criteriaTable.Add("@zipcode", String.Empty)
        End If

        If Not String.IsNullOrWhiteSpace(Criteria.FoodStampId) Then
            criteriaTable.Add("@foodStampId", Criteria.FoodStampId)
        Else
            criteriaTable.Add("@foodStampId", String.Empty)
        End If

        ' StatusCodeIDs is tested and passed here as a single string value.
        If Not String.IsNullOrWhiteSpace(Criteria.StatusCodeIDs) Then
            criteriaTable.Add("@vendorStatusCodes", Criteria.StatusCodeIDs)
        Else
            criteriaTable.Add("@vendorStatusCodes", String.Empty)
        End If

        ' The as-of date is passed in its string form, not as the Nullable that DisplayError
        ' checks.
        If Not String.IsNullOrWhiteSpace(Criteria.StatusAsOfDateString) Then
            criteriaTable.Add("@StatusAsOfDate", Criteria.StatusAsOfDateString)
        Else
            criteriaTable.Add("@StatusAsOfDate", String.Empty)
        End If

        If Not String.IsNullOrWhiteSpace(Criteria.LocalAgency) Then
            criteriaTable.Add("@localAgencyId", Criteria.LocalAgency)
        Else
            criteriaTable.Add("@localAgencyId", String.Empty)
        End If

        If Not String.IsNullOrWhiteSpace(Criteria.Owner) Then
            criteriaTable.Add("@ownerId", Criteria.Owner)
        Else
            criteriaTable.Add("@ownerId", String.Empty)
        End If

        If Not String.IsNullOrWhiteSpace(Criteria.Chain) Then
            criteriaTable.Add("@chainId", Criteria.Chain)
        Else
            criteriaTable.Add("@chainId", String.Empty)
        End If

        If Not String.IsNullOrWhiteSpace(Criteria.SortOrder) Then
            criteriaTable.Add("@SortOrder", Criteria.SortOrder)
        Else
            criteriaTable.Add("@SortOrder", String.Empty)
        End If

        GenerateReport(SSRSReportType.ReportType58, criteriaTable, True)
    End Sub
    ''' <summary>
    ''' Builds the same parameter set, with the same keys and blank handling, as PrintStoreList.
    ''' Only the report type differs (59), so a parameter change in one list must be mirrored in the
    ''' other.
    ''' </summary>
    Public Sub PrintStoreListforState()
        Dim criteriaTable As New Dictionary(Of [Object], [Object])()

        'data
        If Not String.IsNullOrWhiteSpace(Criteria.VendorID) Then
            criteriaTable.Add("@ffVendorID", Criteria.VendorID)
        Else
            criteriaTable.Add("@ffVendorID", String.Empty)
        End If

        If Not String.IsNullOrWhiteSpace(Criteria.VendorNameForSearch) Then
            criteriaTable.Add("@storeName", Criteria.VendorNameForSearch)
        Else
            criteriaTable.Add("@storeName", String.Empty)
        End If

        If Not String.IsNullOrWhiteSpace(Criteria.City) Then
            criteriaTable.Add("@city", Criteria.City)
        Else
            criteriaTable.Add("@city", String.Empty)
        End If


        If Not String.IsNullOrWhiteSpace(Criteria.ZipCode) Then
            criteriaTable.Add("@zipcode", Criteria.ZipCode)
        Else
            criteriaTable.Add("@zipcode", String.Empty)
        End If

        If Not String.IsNullOrWhiteSpace(Criteria.FoodStampId) Then
            criteriaTable.Add("@foodStampId", Criteria.FoodStampId)
        Else
            criteriaTable.Add("@foodStampId", String.Empty)
        End If

        If Not String.IsNullOrWhiteSpace(Criteria.StatusCodeIDs) Then
            criteriaTable.Add("@vendorStatusCodes", Criteria.StatusCodeIDs)
        Else
            criteriaTable.Add("@vendorStatusCodes", String.Empty)
        End If

        If Not String.IsNullOrWhiteSpace(Criteria.StatusAsOfDateString) Then
            criteriaTable.Add("@StatusAsOfDate", Criteria.StatusAsOfDateString)
        Else
            criteriaTable.Add("@StatusAsOfDate", String.Empty)
        End If

        If Not String.IsNullOrWhiteSpace(Criteria.LocalAgency) Then
            criteriaTable.Add("@localAgencyId", Criteria.LocalAgency)
        Else
            criteriaTable.Add("@localAgencyId", String.Empty)
        End If

        If Not String.IsNullOrWhiteSpace(Criteria.Owner) Then
            criteriaTable.Add("@ownerId", Criteria.Owner)
        Else
            criteriaTable.Add("@ownerId", String.Empty)
        End If

        If Not String.IsNullOrWhiteSpace(Criteria.Chain) Then
            criteriaTable.Add("@chainId", Criteria.Chain)
        Else
            criteriaTable.Add("@chainId", String.Empty)
        End If

        If Not String.IsNullOrWhiteSpace(Criteria.SortOrder) Then
            criteriaTable.Add("@SortOrder", Criteria.SortOrder)
        Else
            criteriaTable.Add("@SortOrder", String.Empty)
        End If

        GenerateReport(SSRSReportType.ReportType59, criteriaTable, True)
    End Sub
    ''' <summary>
    ''' Maps a tree node to its area name. A child node is mapped by its parent's name; a top-level
    ''' node is mapped by its own name. Example: a child of nodeStatus gives "Vendors", and a
    ''' top-level nodeRSR gives "RSR". An unlisted name gives an empty string, never Nothing, so
    ''' callers can call Equals on the result. The node itself must not be Nothing.
    ''' </summary>
    Public Function GetUnitOfWork(ByRef node As TreeNode) As String
        Dim Name As String = String.Empty
        If Not node.Parent Is Nothing Then
            Select Case node.Parent.Name
                Case "nodeChains"
                    Name = "Chains"
                Case "nodeOwners"
                    Name = "Owners"
                Case "nodeWholesalers"
                    Name = "Wholesalers"
                ' The child and top-level lists differ: a top-level nodeStatus maps to an empty
                ' string, and a top-level nodeVendorTraining maps to "Vendors".
                Case "nodeApplication", "nodeDetails", "nodeSummaries", "nodeVendorOversight", "nodeInvestigations", "nodeStatus"
                    Name = "Vendors"
                Case "nodeProcessSurvey"
                    Name = "Process Survey"
                Case "nodeRSR"
                    Name = "RSR"
            End Select
        Else
            Select Case node.Name
                Case "nodeVendorTraining", "nodeApplication", "nodeDetails", "nodeSummaries", "nodeVendorOversight"
                    Name = "Vendors"
                Case "nodeRSR"
                    Name = "RSR"
            End Select
        End If
        Return Name
    End Function
End Class
