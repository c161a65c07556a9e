' Presenter for the investigation view, built on VMPresenter with an IInvestigation view.
' SetViewContext copies the view's current guid into DataService.InvestigationID, and
' BindViewWithContext binds the view by that id. Validate applies investigation-specific rules
' against the current vendor's investigation and risk lists: one investigation per calendar date,
' a risk record for each completed non-"RAND" investigation, and sanction codes that match the
' resulting sanction type. Generic object validation then runs, and all results are shown
' together. The presenter also reads three CMP system parameters on demand and opens the CMP
' dialog. It rebinds the view when the event broker announces a vendor save.
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.Infrastructure.Library.UI
Imports Microsoft.Practices.CompositeUI.WinForms
Imports Microsoft.Practices.CompositeUI.EventBroker


Public Class InvestigationPresenter
    Inherits VMPresenter(Of IInvestigation)

    ''' <summary>
    ''' The three parameter caches below treat zero as "not loaded", so a parameter whose stored
    ''' value is 0 is fetched again on every call.
    ''' </summary>
    Dim _cmpAverageMonthyRedemptionPercentage As Decimal
    Private _CalcMonthForCMP As Integer
    Private _maximumAssessedAllowed As Decimal
    ''' <summary>
    ''' Set by OpenCivilMoneyPenalty and read by OnVendorsaveHappened; while it is False (including
    ''' before any dialog is opened), a vendor save rebinds the view as read-only.
    ''' </summary>
    Private _inEditMode As Boolean

    Protected Overrides Sub BindView()
        Me.View.BindAll()
    End Sub
    Protected Overrides Sub BindViewWithContext(ByVal makeReadOnly As Boolean)

        ' When makeReadOnly is False, the view's current read-only state is left as it is rather
        ' than reset.
        Me.View.BindAll(Me.DataService.InvestigationID)
        If makeReadOnly Then
            Me.View.MakeReadOnly(True)

        End If
    End Sub

    Friend Sub OpenCivilMoneyPenalty(ByVal inEditMode As Boolean)
        Me._inEditMode = inEditMode

        Dim additionalViewItemInfo As WindowSmartPartInfo = New DialogSmartPartInfo
        additionalViewItemInfo.Title = "CMP Details"
        ' ShowViewInWorkspace creates a new CivilMoneyPenalty instance on each call, and it is
        ' removed from the work item's smart parts as soon as Show returns.
        Dim editCMPView As CivilMoneyPenalty = Me.ShowViewInWorkspace(Of CivilMoneyPenalty)(additionalViewItemInfo, "ModalWindows")

        ' do cleanup
        Me.WorkItem.SmartParts.Remove(editCMPView)

    End Sub

    Protected Overrides Sub PrepareControls()
        Me.View.PrepareControls()
    End Sub

    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()
        Me.View.PrepareToClose()
    End Sub

    Public Function CmpAverageMonthyRedemptionPercentage() As Decimal
        If Me._cmpAverageMonthyRedemptionPercentage = 0 Then
            Dim paramName As String = "Vendor.RedemptionPercentageForCalculatingCMP"
            Dim sysParam As SystemParameterController.Interface.BusinessEntities.cSystemParameter = Me.GetSystemParameter(paramName)
            Me._cmpAverageMonthyRedemptionPercentage = Convert.ToDecimal(sysParam.DecimalValue)
        End If
        Return Me._cmpAverageMonthyRedemptionPercentage
    End Function
    Public Function CmpNumberOfMonthsToDetermineAverage() As Integer
        If Me._CalcMonthForCMP = 0 Then
            Dim paramName As String = "Vendor.MonthsForCalculatingCMP"
            Dim sysParam As SystemParameterController.Interface.BusinessEntities.cSystemParameter = Me.GetSystemParameter(paramName)
            ' Requires the parameter to carry an integer value.
            Me._CalcMonthForCMP = sysParam.IntegerValue.Value
        End If
        Return Me._CalcMonthForCMP
    End Function
    Public Function CmpMaximumAssessedAllowed() As Decimal
        If Me._maximumAssessedAllowed = 0 Then
            Dim paramName As String = "Vendor.MaximumAssessedCMP"
            Dim sysParam As SystemParameterController.Interface.BusinessEntities.cSystemParameter = Me.GetSystemParameter(paramName)
            Me._maximumAssessedAllowed = Convert.ToDecimal(sysParam.DecimalValue)

        End If
        Return Me._maximumAssessedAllowed
    End Function

    Public Overrides Sub SetViewContext()
        ' BindViewWithContext reads this id, so this call must come first for the bind to target
        ' the view's investigation.
        Me.DataService.InvestigationID = Me.View.CurrentMainViewedGuid
    End Sub
    Protected Overrides Sub SetViewFocus()
        Me.View.SetFocus()
    End Sub

    Private Function ShowViewInWorkspace(Of TView)(ByVal info As WindowSmartPartInfo, ByVal workspaceName As String) As TView
        ' AddNew registers a fresh view in the work item, which the caller is responsible for
        ' removing.
        Dim view As TView = Me.WorkItem.SmartParts.AddNew(Of TView)()
        Me.WorkItem.Workspaces(workspaceName).Show(view, info)
        Return view
    End Function
    Public Function SaveValues() As Boolean
        Me.DataService.SaveVendor()
        ' The result is always True; a failure in SaveVendor surfaces as an exception, not as
        ' False.
        Return True
    End Function

    Friend Function Validate(ByVal investigation As cVendorInvestigation, ByVal currentObject As cWICBusinessObject) As Boolean

        Dim vRsultBase As New ValidationResults
        Dim valid As Boolean = True
        If Not investigation Is Nothing Then

            For Each invest As cVendorInvestigation In Me.View.CurrentVendor.cVendorInvestigationList
                ' Only the date part is compared, so investigations at 10:00 and 15:30 on the same
                ' day conflict, while the same time on different days does not.
                If Not invest Is investigation AndAlso invest.RecordedDt.Date.Equals(investigation.RecordedDt.Date) Then
                    Dim field As New List(Of String)
                    field.Add("Investigation Date")
                    vRsultBase.AddResult(New WICValidationResult(field, "9006", invest, "Investigation Date", Nothing, Nothing))
                    valid = False

                    ' Only the first clashing investigation is reported.
                    Exit For
                End If
            Next

            'used to validate result by Screening and dataentry
            If investigation.IsCompleted AndAlso Not investigation.ReasonCd = "RAND" Then

                Dim foundRiskList As New ClientList(Of cVendorRisk)
                Dim hashCol As New Hashtable
                hashCol.Add("VInv_ID", investigation.ID)
                ' Risk records are linked through VInv_ID equal to the investigation's ID; finding
                ' none adds result 20017 against the presenter itself.
                Me.View.CurrentVendor.cVendorRiskList.FindIntheList(hashCol, foundRiskList)
                If foundRiskList.Count = 0 Then
                    ' if completed assessment must have a CMP(risk)
                    Dim field As New List(Of String)
                    vRsultBase.AddResult(New WICValidationResult(field, "20017", Me, "Investigation Status", Nothing, Nothing))
                    valid = False
                End If
            End If

            ' if a WIC sanction was selected should contain wic sanction code 
            If Not String.IsNullOrWhiteSpace(investigation.ResultingSanctionCd) AndAlso investigation.ResultingSanctionCd.IsEqual("WIC") AndAlso String.IsNullOrWhiteSpace(investigation.WICSanctionCdDisplay) Then

                Dim field As New List(Of String)
                field.Add("WIC Sanction")
                vRsultBase.AddResult(New WICValidationResult(field, "9001", Me, "WIC Sanction", Nothing, Nothing))
                valid = False
            End If

            If Not String.IsNullOrWhiteSpace(investigation.ResultingSanctionCd) AndAlso investigation.ResultingSanctionCd.IsEqual("SNAP") AndAlso String.IsNullOrWhiteSpace(investigation.SNAPSanctionCd) Then

                Dim field As New List(Of String)
                field.Add("SNAP Sanction")
                vRsultBase.AddResult(New WICValidationResult(field, "9001", Me, "SNAP Sanction", Nothing, Nothing))
                valid = False
            End If

        End If
        ' This runs even when investigation is Nothing, and its results join the custom ones above
        ' before display.
        Me.ValidateWicObject(vRsultBase, investigation, currentObject, valid)
        Me.ShowValidationResults(vRsultBase)
        Return valid

    End Function


    <EventSubscription("Vendor Save Happenned", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnVendorsaveHappened(ByVal sender As Object, ByVal e As EventArgs)
        ' The event is delivered on the UI thread; the view is read-only unless the last
        ' OpenCivilMoneyPenalty call passed True.
        BindViewWithContext(Not _inEditMode)
    End Sub

    <EventSubscription("Perform Screen Task", Thread:=ThreadOption.UserInterface)> _
    Public Sub PerformScreenTask(ByVal sender As Object, ByVal e As EventArgs)
        Me.View.PerformScreenTask()
    End Sub
End Class
