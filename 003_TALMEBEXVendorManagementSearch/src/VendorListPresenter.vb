' Drives a vendor search and list screen: it validates a date range, picks which vendor or RSR
' node to open, loads that vendor's data through DataService and then simulates a click on the
' chosen tree node. Work is shared through WorkItem.RootWorkItem.State under the keys
' "ListSearch", "vendorID", "StartDate" and "EndDate", and through the remembered nodes
' "treePrevScreenVendorNode" and "treePrevScreenRSRNode". GetUnitOfWork classifies a remembered
' node so the load methods can decide whether to reopen it. System parameters are read on demand
' through the injected ISystemParameterService, and validation errors go out through
' OnSendMessages.
Imports TALMEBEX.VendorManagement.Data
Imports TALMEBEX.VendorManagement.Search.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.VendorManagement.Data.Interface.DataServices
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.Interface.BusinessEntities

Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.VendorManagement.Search.Interface

Imports TALMEBEX.VendorManagement.Data.Interface.DataModels
Imports TALMEBEX.VendorManagement.Data.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports System.Windows.Forms

Public Class VendorListPresenter
    Inherits VMPresenter(Of IVendorList)
#Region " Private Variables "
    ''' <summary>
    ''' Set by Composite UI injection through the Criteria property and cleared in Dispose.
    ''' </summary>
    Dim _criteria As Criteria
    Dim _sysParamService As ISystemParameterService
    ''' <summary>
    ''' Cache for AEligFoodStampsFDPIRDisplay; it stays Nothing until the parameter returns a
    ''' non-blank value.
    ''' </summary>
    Dim _aEligFoodStampsFDPIRDisplay As String
    ''' <summary>
    ''' Holds the last vendor ID length that was read, so it is 0 until a parameter value has been
    ''' found.
    ''' </summary>
    Private _vendorIDLength As Integer
#End Region
#Region " Properties "

    ''' <summary>
    ''' The list lives in the root work item's state rather than in this presenter, so any code
    ''' holding the root work item reads and replaces the same list.
    ''' </summary>
    Public Property ListSearch() As ClientList(Of cSearchVendorDataset)
        Get
            Return WorkItem.RootWorkItem.State("ListSearch")
        End Get
        Set(ByVal value As ClientList(Of cSearchVendorDataset))
            WorkItem.RootWorkItem.State("ListSearch") = value
        End Set
    End Property



#End Region

#Region " The Right Click Commands "
    ''' <summary>
    ''' RemoveMenus runs before the two menu additions, so whatever it clears is rebuilt by
    ''' AddEditMenu and AddFileMenuNewVendor right after it.
    ''' </summary>
    Protected Overrides Sub AddCommands()
        AddButtonSearchVendor()

        RemoveMenus()
        AddEditMenu()
        AddFileMenuNewVendor()

        AddButtonNewVendor()


    End Sub
#End Region

#Region "Service Dependency Injection"

    ''' <summary>
    ''' ServiceDependency makes Composite UI inject the Criteria service from the work item when the
    ''' presenter is built.
    ''' </summary>
    <ServiceDependency()> _
    Public Property Criteria() As Criteria
        Get
            Return _criteria
        End Get
        Set(ByVal value As Criteria)
            _criteria = value
        End Set
    End Property

    <ServiceDependency()> _
    Public WriteOnly Property sysParamService() As ISystemParameterService
        Set(ByVal value As ISystemParameterService)
            _sysParamService = value
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Queries "System.VendorIDLength" on every read without checking the cache first. If the
    ''' service or parameter is missing, it returns the previous value, which starts at 0.
    ''' </summary>
    Public ReadOnly Property VendorIDLength As Integer
        Get
            If _sysParamService IsNot Nothing Then
                Dim vendorIDLengthInstance As cSystemParameter
                vendorIDLengthInstance = _sysParamService.GetSystemParameter("System.VendorIDLength")
                If vendorIDLengthInstance IsNot Nothing Then
                    ' The assignment happens only when IntegerValue renders as non-blank text.
                    If Not String.IsNullOrWhiteSpace(vendorIDLengthInstance.IntegerValue.ToString()) Then
                        _vendorIDLength = vendorIDLengthInstance.IntegerValue
                    End If
                End If
            End If
            Return _vendorIDLength
        End Get
    End Property

    ''' <summary>
    ''' Lazily loaded: after one non-blank value is stored, the service is no longer asked. A
    ''' missing or blank parameter leaves the cache empty, so the next read queries again.
    ''' </summary>
    Public ReadOnly Property AEligFoodStampsFDPIRDisplay As String
        Get
            If String.IsNullOrWhiteSpace(_aEligFoodStampsFDPIRDisplay) AndAlso _sysParamService IsNot Nothing Then
                Dim inst As cSystemParameter = _sysParamService.GetSystemParameter("ClinicServices.AEligFoodStampsFDPIRDisplay")

                If inst IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(inst.CharacterValue) Then
                    _aEligFoodStampsFDPIRDisplay = inst.CharacterValue
                End If
            End If

            Return _aEligFoodStampsFDPIRDisplay
        End Get
    End Property


#Region "Validations"

    ''' <summary>
    ''' Returns True only when no error message was collected. _strErrorMsg is rebuilt from scratch
    ''' on each call and holds only the text of the messages that qualify for it.
    ''' </summary>
    Friend Function Validate(ByVal StartDate As DateTime?, ByVal EndDate As DateTime?) As Boolean
        Dim errorMessageService As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim lst As New ClientList(Of cErrorMessage)
        _strErrorMsg.Length = 0

        ' A date with no value, or one equal to the default Date that Nothing converts to, counts
        ' as missing. OrElse keeps .Value from being read on an empty nullable.
        If Not StartDate.HasValue OrElse Not StartDate.Value <> Nothing Then

            ' Message code "9001" is read back through validationResult.Message, parsed to look up
            ' the error text, and that text is then formatted with validationResult.Parameters.
            Dim validationResult = New WICValidationResult(New List(Of String)({"Start Date"}), "9001", Me, "Start Date", Nothing, Nothing)
            Dim msg As cErrorMessage = errorMessageService.GetErrorMessage(Convert.ToInt32(validationResult.Message))
            msg.PublicErrorDc = String.Format(msg.PublicErrorDc, validationResult.Parameters)
            ' Only messages with no MessageBoxType, or with type 16, add text to _strErrorMsg, but
            ' every message still goes into lst and so still fails validation.
            If Not msg.MessageBoxType.HasValue OrElse msg.MessageBoxType = 16 Then
                _strErrorMsg.Append(msg.PublicErrorDc + vbCrLf)
            End If
            lst.Add(msg)
        End If

        If Not EndDate.HasValue OrElse Not EndDate.Value <> Nothing Then

            ' Uses the same code "9001" as the start date check, here with "End Date" as its
            ' parameter.
            Dim validationResult = New WICValidationResult(New List(Of String)({"End Date"}), "9001", Nothing, "Name", Nothing, Nothing)
            Dim msg As cErrorMessage = errorMessageService.GetErrorMessage(Convert.ToInt32(validationResult.Message))
            msg.PublicErrorDc = String.Format(msg.PublicErrorDc, validationResult.Parameters)
            If Not msg.MessageBoxType.HasValue OrElse msg.MessageBoxType = 16 Then
                _strErrorMsg.Append(msg.PublicErrorDc + vbCrLf)
            End If
            lst.Add(msg)
        End If

        'Validate End Date is greater than the Start Date
        If StartDate IsNot Nothing AndAlso EndDate IsNot Nothing Then
            ' Compares calendar dates only, so a start of 5 Mar 14:00 and an end of 5 Mar 09:00
            ' passes.
            If EndDate.Value.Date < StartDate.Value.Date Then
                Dim validationResult = New WICValidationResult(New List(Of String)({"End Date", "Start Date"}), "9097", "End Date", "Start Date", Nothing, Nothing)
                Dim msg As cErrorMessage = errorMessageService.GetErrorMessage(Convert.ToInt32(validationResult.Message))
                msg.PublicErrorDc = String.Format(msg.PublicErrorDc, validationResult.Parameters)
                If Not msg.MessageBoxType.HasValue OrElse msg.MessageBoxType = 16 Then
                    _strErrorMsg.Append(msg.PublicErrorDc + vbCrLf)
                End If
                lst.Add(msg)
            End If

            ' diff is negative when the end date follows the start date (1 Mar to 31 Mar gives
            ' -30), so today is moved back by the span. Error 9062 is raised when that earlier
            ' date falls before DataService.ARFCutoffDate(). This check still runs after a 9097
            ' error.
            Dim diff As Integer = (StartDate.Value - EndDate.Value).Days
            If Date.Now.AddDays(diff) < DataService.ARFCutoffDate() Then

                Dim validationResult = New WICValidationResult(New List(Of String)({"The Date range between Start Date and End Date", "MaxNumberRSRDaysAllowed"}), "9062", Nothing, "Name", Nothing, Nothing)
                Dim msg As cErrorMessage = errorMessageService.GetErrorMessage(Convert.ToInt32(validationResult.Message))
                msg.PublicErrorDc = String.Format(msg.PublicErrorDc, validationResult.Parameters)
                If Not msg.MessageBoxType.HasValue OrElse msg.MessageBoxType = 16 Then
                    _strErrorMsg.Append(msg.PublicErrorDc + vbCrLf)
                End If
                lst.Add(msg)
            End If
        End If

        ' Raised on every call, including with an empty list, so listeners also learn when
        ' validation passed.
        OnSendMessages(Me, New Infrastructure.Interface.EventArgs(Of ClientList(Of cErrorMessage))(lst))
        Return lst.Count = 0
    End Function
#End Region



    ''' <summary>
    ''' The base class is disposed first, and then the Criteria reference is dropped.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)

        If disposing Then
            _criteria = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Classifies a node by its parent's name, or by its own name at the top level, and returns an
    ''' empty string for unknown names. For example, a child of "nodeChains" gives "Chains". The two
    ''' name sets differ: "nodeVendorTraining" counts only at the top level, while
    ''' "nodeInvestigations" and "nodeStatus" count only as parents.
    ''' </summary>
    Public Function GetUnitOfWork(ByRef node As TreeNode) As String
        Dim unitOFWork As String = String.Empty
        If Not node.Parent Is Nothing Then
            Select Case node.Parent.Name
                Case "nodeChains"
                    unitOFWork = "Chains"
                Case "nodeOwners"
                    unitOFWork = "Owners"
                Case "nodeWholesalers"
                    unitOFWork = "Wholesalers"
                Case "nodeApplication", "nodeDetails", "nodeSummaries", "nodeVendorOversight", "nodeInvestigations", "nodeStatus"
                    unitOFWork = "Vendors"
                Case "nodeProcessSurvey"
                    unitOFWork = "Process Survey"
                Case "nodeRSR"
                    unitOFWork = "RSR"
            End Select
        Else
            Select Case node.Name
                Case "nodeVendorTraining", "nodeApplication", "nodeDetails", "nodeSummaries", "nodeVendorOversight"
                    unitOFWork = "Vendors"
                Case "nodeRSR"
                    unitOFWork = "RSR"
            End Select
        End If
        Return unitOFWork
    End Function

    ''' <summary>
    ''' Demographics access is checked first. An empty vendorID leaves everything unchanged and
    ''' shows no message.
    ''' </summary>
    Friend Sub LoadVendorScreenNode(ByVal vendorID As Guid, ByVal laID As Guid, ByVal StartDate As Date, ByVal EndDate As Date, ByVal IsEBT As Boolean)
        Dim DemographicsAccess As IUnitAccess
        Dim ChainsAccess As IUnitAccess
        Dim PrevNode As TreeNode = New TreeNode
        Dim currentNodeName As String = ""
        Dim currentNodeUnit As String = ""
        Dim prevNodeName As String = String.Empty
        Dim NodeName As String = String.Empty
        Dim message As String = String.Empty

        Try
            DemographicsAccess = GetAccess("Demographics", laID)

            If Not vendorID.Equals(Guid.Empty) AndAlso Not String.IsNullOrEmpty(vendorID.ToString) Then

                If DemographicsAccess Is Nothing OrElse DemographicsAccess.CanAccess = False Then
                    MessageBox.Show("You do not have permissions to this Vendor.")
                Else
                    WorkItem.RootWorkItem.State("vendorID") = vendorID
                    ' Pushes EndDate to the last millisecond of its day. For example, 10:15:30.200
                    ' becomes 23:15:30.200, then 23:59:30.200, then 23:59:59.200, and finally
                    ' 23:59:59.999. The dates are stored only for EBT; otherwise any earlier
                    ' StartDate and EndDate stay in state.
                    If IsEBT = True Then
                        EndDate = EndDate.AddHours(23 - EndDate.Hour)
                        EndDate = EndDate.AddMinutes(59 - EndDate.Minute)
                        EndDate = EndDate.AddSeconds(59 - EndDate.Second)
                        EndDate = EndDate.AddMilliseconds(999 - EndDate.Millisecond)

                        WorkItem.RootWorkItem.State("StartDate") = StartDate.Date
                        WorkItem.RootWorkItem.State("EndDate") = EndDate
                    End If
                    ' The remembered node's Tag supplies the access unit name, and its Name is the
                    ' node to reopen. When the remembered node's unit is not "Vendors", none of
                    ' the branches below run, so nothing is loaded or clicked.
                    If WorkItem.RootWorkItem.State("treePrevScreenVendorNode") IsNot Nothing Then 'previously accessed node
                        prevNodeName = ""
                        NodeName = ""

                        prevNodeName = WorkItem.RootWorkItem.State("treePrevScreenVendorNode").Name
                        NodeName = WorkItem.RootWorkItem.State("treePrevScreenVendorNode").tag
                        PrevNode = WorkItem.RootWorkItem.State("treePrevScreenVendorNode")
                        currentNodeUnit = GetUnitOfWork(PrevNode)
                        If currentNodeUnit.Equals("Vendors") Then

                            ChainsAccess = GetAccess(NodeName, laID)

                            ' Without access to the remembered node's unit, the load falls back to
                            ' the demographics node.
                            If ChainsAccess Is Nothing OrElse ChainsAccess.CanAccess = False Then
                                DisplayStatusMessage("Loading Vendor ....", Cursors.WaitCursor)
                                DataService.GetVendor(vendorID)
                                currentNodeName = "nodeVendorDemographics"
                                DisplayStatusMessage("Ready", Cursors.Default)
                                OnSimulateNodeClick(currentNodeName, "Guid", vendorID)

                            Else
                                If prevNodeName IsNot Nothing AndAlso Not String.IsNullOrEmpty(prevNodeName) Then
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
                        currentNodeName = "nodeVendorDemographics"
                        DisplayStatusMessage("Ready", Cursors.Default)
                        OnSimulateNodeClick(currentNodeName, "Guid", vendorID)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Resets the status bar and cursor so the wait cursor does not remain after a failure.
            DisplayStatusMessage("Ready", Cursors.Default)
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses a target node before changing any state: first the remembered RSR node if its unit
    ''' is accessible, then the Daily Activity choice, and last GetRSRPermission. An empty choice
    ''' ends the call with a message.
    ''' </summary>
    Friend Sub LoadVendorRSRScreenNode(ByVal vendorID As Guid, ByVal laID As Guid, ByVal StartDate As Date, ByVal EndDate As Date)
        Dim TabAccess As IUnitAccess = Nothing
        Dim PrevNode As TreeNode = New TreeNode
        Dim currentNodeName As String = String.Empty
        Dim NodeName As String = String.Empty
        Dim strNodeName As String = String.Empty
        Dim currentNodeUnit As String = String.Empty
        Dim isOnlineEBT As Nullable(Of Boolean)

        ' Read once before the Try block, so an exception here is not caught by the handler below.
        ' The branch at the online EBT check uses this value.
        isOnlineEBT = DataService.IsOnlineEBT()

        Try
            If WorkItem.RootWorkItem.State("treePrevScreenRSRNode") IsNot Nothing Then 'previously accessed node
                Dim prevNodeName As String = ""
                NodeName = ""

                prevNodeName = WorkItem.RootWorkItem.State("treePrevScreenRSRNode").Name
                NodeName = WorkItem.RootWorkItem.State("treePrevScreenRSRNode").tag
                PrevNode = WorkItem.RootWorkItem.State("treePrevScreenRSRNode")
                currentNodeUnit = GetUnitOfWork(PrevNode)
                If currentNodeUnit.Equals("RSR") Then
                    TabAccess = GetAccess(NodeName, laID)
                End If

                ' TabAccess stays Nothing when the remembered node's unit is not "RSR", which
                ' sends control into the fallback below.
                If TabAccess IsNot Nothing AndAlso TabAccess.CanAccess = True Then
                    currentNodeName = prevNodeName

                End If
            End If

            'If the previously accessed Node is "Daily Activty or ReconsiliationFiles" account for access to that node
            If TabAccess Is Nothing OrElse TabAccess.CanAccess = False Then
                TabAccess = GetAccess("Daily Activity", laID)

                If TabAccess Is Nothing OrElse TabAccess.CanAccess = False Then
                    currentNodeName = GetRSRPermission(laID)
                Else
                    DataService.IsOnlineEBT()
                    ' An online EBT vendor opens daily activity. A false or missing flag opens the
                    ' reconciliation files node instead.
                    If isOnlineEBT.HasValue = True AndAlso isOnlineEBT.Value = True Then
                        currentNodeName = "nodeDailyActivity"
                    Else
                        currentNodeName = "NodeAutoReconFiles"
                    End If
                End If
            End If

            If String.IsNullOrWhiteSpace(currentNodeName) Then
                MessageBox.Show("You do not have permissions to this RSR Vendor.")
                Exit Sub
            End If
            ' Unlike the vendor load, the RSR load always widens EndDate to 23:59:59.999 and
            ' passes the same widened value to GetVendorRSR.
            EndDate = EndDate.AddHours(23 - EndDate.Hour)
            EndDate = EndDate.AddMinutes(59 - EndDate.Minute)
            EndDate = EndDate.AddSeconds(59 - EndDate.Second)
            EndDate = EndDate.AddMilliseconds(999 - EndDate.Millisecond)

            ' The date range and vendor ID are written to state before the data load and the
            ' simulated click, so both run after they are set.
            WorkItem.RootWorkItem.State("StartDate") = StartDate.Date
            WorkItem.RootWorkItem.State("EndDate") = EndDate
            WorkItem.RootWorkItem.State("vendorID") = vendorID
            DisplayStatusMessage("Loading RSR  ...", Cursors.WaitCursor)
            DataService.GetVendorRSR(vendorID, StartDate.Date, EndDate)
            DisplayStatusMessage("Ready", Cursors.Default)
            OnSimulateNodeClick(currentNodeName, "Guid", vendorID)

        Catch ex As Exception
            DisplayStatusMessage("Ready", Cursors.Default)
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    Protected Overrides Sub PrepareControls()
        ' Control setup is left entirely to the view.
        View.PrepareControls()
    End Sub

    Protected Overrides Sub RemoveCommands()
        ' Undoes the menu part of AddCommands by calling RemoveMenus and RemoveEditMenu.
        RemoveMenus()
        RemoveEditMenu()
    End Sub


    ''' <summary>
    ''' Left empty, so a context reset changes none of this presenter's fields or root state.
    ''' </summary>
    Protected Overrides Sub ResetContext()
    End Sub

End Class
