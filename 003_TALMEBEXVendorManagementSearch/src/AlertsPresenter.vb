' Presents the alerts view: it opens vendor screens from an alert or a vendor row, builds the
' federal fiscal year totals table, and broadcasts status messages. Both navigation methods first
' check "Demographics" access for the vendor's LA ID. They then set the matching record IDs on the
' shared DataService and finally call OnSimulateNodeClick, so the node opens with those IDs
' already in place. OnViewReady fixes the startup order: commands, then controls, then binding.
Imports System.Globalization
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Common
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.Services
Imports TALMEBEX.VMViewModule
Imports VM.Proxy

Public Class AlertsPresenter
    Inherits VMPresenter(Of IAlerts)

#Region "Events"

    ''' <summary>
    ''' Published globally on the "StatusUpdate" topic, so any CompositeUI subscriber to that topic
    ''' receives the message, not only those in this work item.
    ''' </summary>
    <EventPublication("StatusUpdate", PublicationScope.Global)> _
    Public Event ShowStatusMessage As System.EventHandler(Of EventArgs(Of String))

#End Region

#Region "Properties"

    Private _sysParamService As ISystemParameterService
    ''' <summary>
    ''' Month name taken from the FederalFiscalMonthStart parameter; it stays Nothing until a value
    ''' is found and then keeps the last name found across calls.
    ''' </summary>
    Private _federalFiscalMonth As String

    ''' <summary>
    ''' Filled by CompositeUI injection when the presenter is built; this setter is the only place
    ''' the field is assigned.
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
    ''' RemoveCommands tears down what is added here.
    ''' </summary>
    Protected Overrides Sub AddCommands()
        Me.AddEditMenu()
        Me.AddFileMenuNewVendor()
        Me.AddButtonNewVendor()
    End Sub

    ''' <summary>
    ''' Access is checked for the alert's LA_ID before any DataService state changes; a denied or
    ''' missing access record shows a message and leaves the current screen as it is.
    ''' </summary>
    Friend Sub LoadLinkedScreen(ByVal alert As cVendorDateAlerts)

        Dim Access As IUnitAccess = GetAccess("Demographics", alert.LA_ID)

        If (Access Is Nothing OrElse Not Access.CanAccess) Then
            MessageBox.Show("You do not have permissions to this Vendor.")
            Return
        End If

        Dim VendorDemographicDetails As cVendor = Me.DataService.GetVendor(alert.VendorID)
        Dim NodeName As String = String.Empty

        ' The alert Type text picks both the node and which DataService ID receives LinkID.
        ' "Sanctions" and "Violations" set no ID. An unlisted type leaves NodeName empty, so no
        ' screen opens.
        Select Case alert.Type
            Case "ApplicationMilestone"
                Me.DataService.ApplicationID = alert.LinkID
                NodeName = "nodeApplicationMilestones"
            Case "Feedback", "Referred feedback"
                Me.DataService.FeedbackID = alert.LinkID
                NodeName = "nodeFeedback"
            Case "Investigation"
                Me.DataService.InvestigationID = alert.LinkID
                NodeName = "nodeInvestigationDetails"
            Case "Referred audit"
                Me.DataService.InventoryAuditID = alert.LinkID
                ' Var3 must hold GUID text; New Guid throws on Nothing or a badly formed string,
                ' before NodeName is set.
                Me.DataService.InvestigationID = New Guid(alert.Var3)  'A hack for now.
                NodeName = "nodeInventoryAudit"
            Case "Referred buy test"
                Me.DataService.ComplianceBuyID = alert.LinkID
                Me.DataService.InvestigationID = New Guid(alert.Var3)  'A hack for now.
                NodeName = "nodeComplianceActivity"
            Case "Referred monitoring"
                Me.DataService.RoutineMonitoringID = alert.LinkID
                NodeName = "nodeRoutineMonitoring"
            Case "Sanctions"
                NodeName = "nodeViolationSummary"
            Case "Violations"
                NodeName = "nodeViolationSummary"
            ' For these two types LinkID is an investigation ID, so they open the same node as
            ' "Investigation".
            Case "CMPUnpaid", "Underpaid"
                Me.DataService.InvestigationID = alert.LinkID
                NodeName = "nodeInvestigationDetails"
            Case "Training overdue", "Training planned"
                Me.DataService.VendorTrainingID = alert.LinkID
                NodeName = "nodeVendorTraining"
        End Select

        ' NodeName is empty only when no case matched.
        If NodeName.Length > 0 Then
            Me.OnSimulateNodeClick(NodeName)
        End If

    End Sub

    ''' <summary>
    ''' Applies the same access check as LoadLinkedScreen, but always opens the demographics node
    ''' and sets no record IDs.
    ''' </summary>
    Friend Sub LoadVendorScreen(ByVal vendorID As Guid, ByVal LAId As Guid)
        Dim Access As IUnitAccess = GetAccess("Demographics", LAId)

        If (Access Is Nothing OrElse Not Access.CanAccess) Then
            MessageBox.Show("You do not have permissions to this Vendor.")
            Return
        End If

        Dim VendorDemographicDetails As cVendor = Me.DataService.GetVendor(vendorID)

        Dim NodeName As String = "nodeVendorDemographics"

        OnSimulateNodeClick(NodeName)

    End Sub

    ''' <summary>
    ''' Builds a five-row table of description, count and percent. Counts use N0 in the current
    ''' culture, e.g. Active = 1234 shows "1,234" under en-US. A count with no value shows "0".
    ''' </summary>
    Public Function CreateFederalFiscalYearTotalsDataset() As DataTable
        ' Get the counts.
        Dim oCounts As cVendorOversightCounts = Me.DataService.GetVendorOversightCounts()(0)

        'Add column Percent in Federal fiscal year totals grid
        Dim oSysParam As cSystemParameter

        ' The parameter holds a month number that names the month in the first row.
        oSysParam = Me._sysParamService.GetSystemParameter("System.FederalFiscalMonthStart")

        '' Put these counts into an associated dataset so that a report row only has four children.
        Dim oDs As DataSet = New DataSet
        Dim oDt As DataTable = New DataTable("FFYearTotals")

        ' '' Set up the columns.
        oDt.Columns.Add("FFYearTotalsDescription", GetType(String))
        oDt.Columns.Add("Count", GetType(String))
        oDt.Columns.Add("Percent", GetType(String))

        '' Put the counts in for active vendors on the 1st of the federal fiscal month.
        Dim oRow As DataRow = oDt.NewRow

        If (oSysParam.IntegerValue.HasValue) Then
            ' GetMonthName takes 1 to 13, e.g. 10 gives "October" under en-US, and throws
            ' ArgumentOutOfRangeException otherwise. Without a value, the first row shows no month
            ' name.
            _federalFiscalMonth = CultureInfo.CurrentCulture.DateTimeFormat.GetMonthName(oSysParam.IntegerValue.Value)
        End If

        oRow("FFYearTotalsDescription") = "Active Vendors On " & _federalFiscalMonth & " 1st : "
        If (oCounts.Active.HasValue) Then
            oRow("Count") = oCounts.Active.Value.ToString("N0")
        Else
            oRow("Count") = "0"
        End If
        ' The active-vendor row is a base figure, so it carries no percentage.
        oRow("Percent") = "" 'Monthly Report percentage grid shown as line items
        oDt.Rows.Add(oRow)

        ' Put in the monitoring count.
        oRow = oDt.NewRow
        oRow("FFYearTotalsDescription") = "Routine Monitoring : "
        If (oCounts.Monitored.HasValue) Then
            oRow("Count") = oCounts.Monitored.Value.ToString("N0")
        Else
            oRow("Count") = "0"
        End If
        oRow("Percent") = oCounts.MonitoredDisplay
        oDt.Rows.Add(oRow)

        ' Put in the investigation count.
        oRow = oDt.NewRow
        oRow("FFYearTotalsDescription") = "Closed Investigations/Audits : "
        If (oCounts.Closed.HasValue) Then
            oRow("Count") = oCounts.Closed.Value.ToString("N0")
        Else
            oRow("Count") = "0"
        End If
        oRow("Percent") = oCounts.ClosedDisplay
        oDt.Rows.Add(oRow)

        ' Put in on-going investigations count.
        oRow = oDt.NewRow
        oRow("FFYearTotalsDescription") = "On-going Investigations/Audits : "
        If (oCounts.OnGoing.HasValue) Then
            oRow("Count") = oCounts.OnGoing.Value.ToString("N0")
        Else
            oRow("Count") = "0"
        End If
        oRow("Percent") = oCounts.OnGoingDisplay
        oDt.Rows.Add(oRow)

        ' Put in the total.
        oRow = oDt.NewRow
        oRow("FFYearTotalsDescription") = "Total Investigations/Audits : "
        ' The total is formatted without a HasValue check, unlike the rows above.
        oRow("Count") = oCounts.TotalCount.ToString("N0")
        oRow("Percent") = oCounts.TotalPercentageDisplay
        oDt.Rows.Add(oRow)

        ' Add the table to the dataset.
        oDs.Tables.Add(oDt)

        ' The returned table is the dataset's only table, so its DataSet property is still set for
        ' callers.
        Return oDs.Tables(0)
    End Function

    ''' <summary>
    ''' Application.DoEvents processes pending window messages so the status text can repaint before
    ''' the cursor is reset.
    ''' </summary>
    Public Sub ShowMsg(ByVal Message As String, ByVal theCursor As Cursor)

        RaiseEvent ShowStatusMessage(Me, New EventArgs(Of String)(Message))
        Application.DoEvents()

        'Restore the cursor to its default state
        Me.View.SetCursor(theCursor)
    End Sub

    ''' <summary>
    ''' Controls are prepared before binding so that binding finds them ready. A valid context
    ''' selects BindViewWithContext(False) instead of a plain BindView.
    ''' </summary>
    Public Overrides Sub OnViewReady()
        AddCommands()
        PrepareControls()
        If Not (HasValidContext()) Then
            BindView()
        Else
            BindViewWithContext(False)

        End If

    End Sub

    Protected Overrides Sub PrepareControls()
        Me.View.PrepareControls()
    End Sub

    Protected Overrides Sub RemoveCommands()
        Me.RemoveMenus()
        Me.RemoveEditMenu()
    End Sub

    ''' <summary>
    ''' Resetting the context has no effect in this presenter.
    ''' </summary>
    Protected Overrides Sub ResetContext()
        'nothing right now.

    End Sub


#End Region

End Class
