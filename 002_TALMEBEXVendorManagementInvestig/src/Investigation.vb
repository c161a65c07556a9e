' A form that shows a vendor's investigations and lets the user edit them, with their activities,
' linked risks and civil money penalty (CMP) data. Data flows through chained binding sources:
' presenter data to vendor, to the vendor's investigations, to the current investigation's
' activities. Risks are fed separately as a filtered copy that is rebuilt when the position
' changes. The injected presenter supplies code lists, access rights and validation.
' PrepareControls sets up bindings and leaves the form read-only, and BindAll reattaches data and
' caches the months value. When the current investigation changes, its PropertyChanged
' subscription moves to the new one, and validation decides whether navigation and the CMP link
' are enabled.
Imports System.ComponentModel
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Public Class Investigation
    Inherits Infrastructure.Layout.BaseClass_Navigator_Form
    Implements IInvestigation

#Region " Private Elements "


    ''' <summary>
    ''' Investigation that this view's PropertyChanged handler is attached to; it is set only in
    ''' ManageCurrentInvestigationChanged, so it can differ from bsInvestigation.Current until
    ''' CurrentChanged has been handled.
    ''' </summary>
    Private _currentInvestigation As cVendorInvestigation
    Private _currentVendorRisk As cVendorRisk
    ''' <summary>
    ''' True only while the CMP details are open from the link; it suppresses revalidation on item
    ''' changes and is copied to the investigation as IsValidationFromCmp.
    ''' </summary>
    Private _isInCmpDetails As Boolean = False
    ''' <summary>
    ''' Raised around OnLoad so that current-item changes caused by presenter start-up do not call
    ''' SetViewContext.
    ''' </summary>
    Private _isLoading As Boolean = False
    Private _presenter As InvestigationPresenter
    ''' <summary>
    ''' Records whether grdRisk has been given its data source and type column, so PrepareRiskGrid
    ''' sets it up once and unbinds it when no investigation is current.
    ''' </summary>
    Private _riskGridPrepped As Boolean = False
    ''' <summary>
    ''' Months value last seen for the current investigation; txtMonths_Leave recomputes the
    ''' assessed amount only when the typed value differs from it.
    ''' </summary>
    Private _currentMonthNr As Byte = 0
    ''' <summary>
    ''' The designer's NavigatorControl is held here WithEvents so its AddingNew, AddNewItemClick
    ''' and DateEntered events can be handled below.
    ''' </summary>
    Private WithEvents MyNavigator As NavigatorUserControl
    ''' <summary>
    ''' Raised by the navigator's AddingNew and lowered by AddNewItemClick; while it is set,
    ''' ValidateData returns True without asking the presenter.
    ''' </summary>
    Private IgnoreValidation As Boolean

#End Region

#Region " Constructor Region "

    ''' <summary>
    ''' TopLevel is turned off so the form can be placed inside another container instead of opening
    ''' as its own window.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        TopLevel = False
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Must follow InitializeComponent, which is where NavigatorControl is created.
        MyNavigator = NavigatorControl

    End Sub

    ''' <summary>
    ''' Filled by ObjectBuilder through CreateNew; the setter links the presenter back to this view,
    ''' which BindAll, OnLoad and every other presenter call depend on.
    ''' </summary>
    <CreateNew()> Public WriteOnly Property Presenter() As InvestigationPresenter
        Set(ByVal value As InvestigationPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

#End Region

#Region " Implemented Region "

    Public Sub PerformScreenTask() Implements IInvestigation.PerformScreenTask

        ' Resetting without metadata changes makes the activity and risk grids re-read their
        ' current lists.
        bsActivity.ResetBindings(False)
        bsRisk.ResetBindings(False)

    End Sub

    Public Sub BindAll() Implements IInvestigation.BindAll

        ' Because bsInvestigation and bsActivity use bsVendor and bsInvestigation as their
        ' sources, rebinding bsVendor refreshes the whole chain.
        bsVendor.DataSource = _presenter.DataService.Data
        NavigatorControl.BindingSource = bsInvestigation
        ' The month cache is reset from the current investigation; both a missing investigation
        ' and an empty months value give 0.
        If Not CurrentInvestigation Is Nothing Then
            If CurrentInvestigation.CMPDisqMonthNr.HasValue Then
                _currentMonthNr = CurrentInvestigation.CMPDisqMonthNr.Value
            Else
                _currentMonthNr = 0
            End If
        Else
            _currentMonthNr = 0
        End If

    End Sub

    ''' <summary>
    ''' Rebinds first, then lets the presenter move bsInvestigation to the record with the given ID.
    ''' </summary>
    Private Sub BindAll(ByVal mainViewedGuid As System.Guid) Implements IInvestigation.BindAll

        BindAll()
        _presenter.MakeCurrent(bsInvestigation, mainViewedGuid)

    End Sub
    ''' <summary>Release all hard references held by the view so the this can be garbage collected.</summary>
    Private Sub PrepareToClose() Implements IInvestigation.PrepareToClose

        ' Each source stops raising list-change events before its reference is dropped, so bound
        ' grids do not react while the sources are cleared.
        If Not bsRisk Is Nothing Then
            bsRisk.RaiseListChangedEvents = False
            bsRisk = Nothing
        End If
        If Not bsActivity Is Nothing Then
            bsActivity.RaiseListChangedEvents = False
            bsActivity = Nothing
        End If
        If Not bsInvestigation Is Nothing Then
            bsInvestigation.RaiseListChangedEvents = False
            bsInvestigation = Nothing
        End If
        If Not bsVendor Is Nothing Then
            bsVendor.RaiseListChangedEvents = False
            bsVendor = Nothing
        End If

    End Sub

    Public ReadOnly Property CurrentInvestigation() As cVendorInvestigation Implements IInvestigation.CurrentInvestigation
        Get
            Return _currentInvestigation
        End Get
    End Property

    Public ReadOnly Property CurrentVendorRisk() As cVendorRisk Implements IInvestigation.CurrentVendorRisk
        Get
            Return _currentVendorRisk
        End Get
    End Property

    ''' <summary>
    ''' When no investigation is current, the function falls through and returns Guid.Empty, VB's
    ''' default for the return value.
    ''' </summary>
    Public Function CurrentMainViewedGuid() As System.Guid Implements IInvestigation.CurrentMainViewedGuid
        If Not CurrentInvestigation Is Nothing Then
            Return CurrentInvestigation.ID
        End If
    End Function

#End Region

#Region " Overrides Region "

    ''' <summary>
    ''' Turns the navigator's record movement on or off; it is driven by validation results and
    ''' re-enabled after a delete.
    ''' </summary>
    Private WriteOnly Property CanNavigate() As Boolean
        Set(ByVal value As Boolean)
            NavigatorControl.EnableNavigation = value
        End Set
    End Property

    Public ReadOnly Property CurrentVendor() As cVendor Implements IInvestigation.CurrentVendor
        Get
            ' Gives Nothing when the vendor source has no current item.
            Return bsVendor.Current
        End Get
    End Property

    ''' <summary>
    ''' Attached only to the current investigation; it shows the maximum-assessment notice when the
    ''' investigation reports CalculatedAssessmentExceededMaximum.
    ''' </summary>
    Private Sub HandleCurrentInvestigationPropertyChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If e.PropertyName.Equals("CalculatedAssessmentExceededMaximum") Then
            MessageBox.Show("Calculated assessement exceeded allowed maximum amount." & vbCrLf &
                             "Maximum allowed amount will be assessed.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Locks or unlocks every editable control and its tab stop together; required markers appear
    ''' only in edit mode. The closed date stays locked and optional here, because
    ''' DisableCompletedDate unlocks it according to the status.
    ''' </summary>
    Protected Overrides Sub MakeReadOnly(ByVal value As Boolean) Implements IInvestigation.MakeReadOnly

        ' The investigation itself is also told whether the view is read-only.
        If Not CurrentInvestigation Is Nothing Then
            CurrentInvestigation.IsReadonlyInView = value
        End If

        chkAlertMe.Enabled = Not value
        chkAlertMe.TabStop = Not value

        chkAppealed.Enabled = Not value
        chkAppealed.TabStop = Not value

        chkCMPWaiver.Enabled = Not value
        chkCMPWaiver.TabStop = Not value

        cboCmpReason.ReadOnly = value
        cboCmpReason.TabStop = Not value

        cboReason.ReadOnly = value
        cboReason.TabStop = Not value
        extbase.SetRequired(lblReason, Not value)

        cboSanction.ReadOnly = value
        cboSanction.TabStop = Not value

        cboOutsideOrg.ReadOnly = value
        cboOutsideOrg.TabStop = Not value

        cboStatus.ReadOnly = value
        cboStatus.TabStop = Not value
        extbase.SetRequired(lblInvestigationStatus, Not value)

        dtmAssessmentDate.ReadOnly = value
        dtmAssessmentDate.TabStop = Not value

        ' Set regardless of value; entering edit mode relies on OnEditItemClick calling
        ' DisableCompletedDate to unlock the closed date for closed statuses.
        dtmClosed.ReadOnly = True
        dtmClosed.TabStop = False
        extbase.SetRequired(lblInvestigationClosedDate, False)
        extbase.SetRequired(lblResultingSanction, False)

        txtComments.ReadOnly = value
        txtComments.TabStop = Not value

        txtAssessedAmount.ReadOnly = value
        txtAssessedAmount.TabStop = Not value

        llblCMPDetails.TabStop = Not value

        txtMonths.ReadOnly = value
        txtMonths.TabStop = Not value

        cboWICSanction.ReadOnly = value
        cboWICSanction.TabStop = Not value
        ' Example: in edit mode (value False) with ResultingSanctionCd "WIC", the WIC sanction
        ' label becomes required and, by the next rule, the SNAP label does not.
        extbase.SetRequired(lblWICSanction, ((Not value) AndAlso (Not CurrentInvestigation Is Nothing) AndAlso (CurrentInvestigation.ResultingSanctionCd.IsEqual("WIC"))))

        cboSNAPSanction.ReadOnly = value
        cboSNAPSanction.TabStop = Not value
        extbase.SetRequired(lblSNAPSanction, ((Not value) AndAlso (Not CurrentInvestigation Is Nothing) AndAlso (CurrentInvestigation.ResultingSanctionCd.IsEqual("SNAP"))))

        dtmSNAPReferred.ReadOnly = value
        dtmSNAPReferred.TabStop = Not value

        dtmWICReferred.ReadOnly = value
        dtmWICReferred.TabStop = Not value

        NavigatorControl.PenEnabled = Not value

    End Sub

    ''' <summary>
    ''' The Static flag makes any nested call, made while this one is still running, return at once
    ''' without changing subscriptions.
    ''' </summary>
    Private Sub ManageCurrentInvestigationChanged(ByVal previous As cVendorInvestigation, ByVal current As cVendorInvestigation)
        Static _handlingCurrentInvestigation As Boolean = False
        Dim hasPrevious As Boolean = False
        If _handlingCurrentInvestigation Then
            Exit Sub
        Else
            _handlingCurrentInvestigation = True
        End If
        ' previous is the old _currentInvestigation passed by OnCurrentInvestigationChanged, so
        ' removing the handler from _currentInvestigation detaches it from previous.
        hasPrevious = (Not previous Is Nothing) AndAlso (Not ReferenceEquals(previous, current))
        ' Here isNew means a different object, possibly Nothing, has become current; it does not
        ' mean a newly created record.
        Dim isNew As Boolean = (Not ReferenceEquals(previous, current))
        If hasPrevious Then
            RemoveHandler _currentInvestigation.PropertyChanged, AddressOf HandleCurrentInvestigationPropertyChanged
        End If
        If isNew Then
            _currentInvestigation = current
            If Not current Is Nothing Then
                AddHandler _currentInvestigation.PropertyChanged, AddressOf HandleCurrentInvestigationPropertyChanged
            End If
            ' The presenter's view context is refreshed only outside OnLoad.
            If Not _isLoading Then
                _presenter.SetViewContext()
            End If
            ' Each investigation that becomes current is marked read-only in the view.
            If Not _currentInvestigation Is Nothing Then
                _currentInvestigation.IsReadonlyInView = True
            End If
        End If

        _handlingCurrentInvestigation = False

    End Sub
    ''' <summary>
    ''' Supplies the object that bsInvestigation adds: built for the current vendor and seeded with
    ''' the presenter's CMP maximum, average monthly redemption percentage and months-to-average
    ''' settings, then validated and made editable.
    ''' </summary>
    Private Sub OnAddingInvestigation(ByVal sender As System.Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsInvestigation.AddingNew
        Dim newInvestigation As New cVendorInvestigation(True, CurrentVendor)
        newInvestigation.CmpMaximumAssessedAllowed = _presenter.CmpMaximumAssessedAllowed()
        newInvestigation.CmpAverageMonthyRedemptionPercentage = _presenter.CmpAverageMonthyRedemptionPercentage()
        newInvestigation.CmpNumberOfMonthsToDetermineAverage = _presenter.CmpNumberOfMonthsToDetermineAverage()

        ' Assigning NewObject makes the binding source add this instance instead of constructing
        ' one itself.
        e.NewObject = newInvestigation
        ValidateData(newInvestigation)
        dtmClosed.Focus()
        newInvestigation.IsReadonlyInView = False
    End Sub

    ''' <summary>
    ''' The shared unit access set in SetSecurity is cleared only if no handler cancelled the close.
    ''' </summary>
    Protected Overrides Sub OnClosing(e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
        If Not e.Cancel Then
            Constants.Presenter.UnitAccess = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Opens the CMP details only for a current investigation whose CMP data is enabled; the
    ''' details inherit read-only mode from cboCmpReason, and the balance is recomputed before they
    ''' open.
    ''' </summary>
    Private Sub OnCMPDetailsLinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles llblCMPDetails.LinkClicked

        If Not CurrentInvestigation Is Nothing Then
            If CurrentInvestigation.CmpDataEnabled Then
                Constants.Presenter.IsReadOnly = cboCmpReason.ReadOnly
                _isInCmpDetails = True
                CurrentInvestigation.ComputeBalance()
                _presenter.OpenCivilMoneyPenalty(_enableValidate)
                _isInCmpDetails = False
            End If
        End If

    End Sub

    Private Sub OnCurrentInvestigationChanged(sender As Object, e As EventArgs) Handles bsInvestigation.CurrentChanged
        ' CurrentInvestigation still returns the old object at this point, because
        ' _currentInvestigation changes only inside ManageCurrentInvestigationChanged.
        ManageCurrentInvestigationChanged(CurrentInvestigation, DirectCast(bsInvestigation.Current, cVendorInvestigation))
    End Sub

    ''' <summary>
    ''' After confirmation, unlinks risks that point at the investigation, then removes the
    ''' investigation. Records that were already saved go to the vendor's deleted list; new ones are
    ''' just dropped. Returns the user's answer.
    ''' </summary>
    Protected Overrides Function DeleteItem() As Boolean
        Dim delete As Boolean = _presenter.GetDeleteConfirmation("Investigation")
        If delete Then
            ' Risks linked to the deleted investigation are unlinked by clearing VInv_ID and
            ' blanking their display fields.
            For index As Integer = 0 To CurrentVendor.cVendorRiskList.Count - 1
                Dim risk As cVendorRisk = CurrentVendor.cVendorRiskList(index)
                If risk.VInv_ID.HasValue Then
                    ' Example: a risk whose VInv_ID equals the deleted investigation's ID is
                    ' blanked and unlinked; a risk with no VInv_ID or a different ID is left
                    ' alone.
                    If risk.VInv_ID.Value = CurrentInvestigation.ID Then
                        risk.InvestigationClosedDisplay = ""
                        risk.InvestigationStatusDisplay = ""
                        risk.VInv_ID = Nothing
                    End If
                End If
                risk = Nothing
            Next
            If Not CurrentInvestigation Is Nothing Then
                If Not CurrentInvestigation.isNew Then
                    CurrentVendor.cVendorInvestigationDeletedList.Add(CurrentInvestigation)
                End If
                bsInvestigation.RemoveCurrent()
                ' The next investigation takes the deleted one's place without a position change.
                bsInvestigation_PositionChanged(bsInvestigation, EventArgs.Empty)
                ' Messages for the removed record are cleared, the risk grid is re-prepared (it is
                ' unbound if no investigation remains), and navigation is re-enabled.
                _presenter.ClearAllMessages()
                PrepareRiskGrid()
                CanNavigate = True
            End If
        End If
        Return delete
    End Function

    ''' <summary>
    ''' On entering edit mode, the closed-date lock and the resulting-sanction requirement are set
    ''' from the current status before validating.
    ''' </summary>
    Protected Overrides Sub OnEditItemClick()
        MyBase.OnEditItemClick()
        dtmClosed.Focus()
        DisableCompletedDate()
        MakeRSRequired()
        ValidateData(CurrentInvestigation)
    End Sub

    ''' <summary>
    ''' Revalidates on every edit of the current item unless validation is off or the CMP details
    ''' are open; a new record also gets the risk grid prepared.
    ''' </summary>
    Private Sub OnInvestigationListItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bsInvestigation.CurrentItemChanged
        If _enableValidate AndAlso Not _isInCmpDetails Then
            ValidateData(CurrentInvestigation)
            If Not CurrentInvestigation Is Nothing AndAlso CurrentInvestigation.isNew Then
                PrepareRiskGrid()
            End If
        End If
    End Sub

    ''' <summary>
    ''' OnViewReady runs before the base OnLoad while _isLoading is raised, so current changes
    ''' during this window skip SetViewContext.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        _isLoading = True
        _presenter.OnViewReady()
        MyBase.OnLoad(e)
        _isLoading = False

    End Sub

    Private Sub PrepareActivityGrid()

        ' Columns are defined by the designer, so auto-generation is off and each column is mapped
        ' to a property below.
        grdActivity.AutoGenerateColumns = False
        grdActivity.DataSource = bsActivity
        grdActivity.ReadOnly = True
        grdActivity.SetGridStyle()

        With grdStartDate
            .DataPropertyName = "SummaryStartDate"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        With grdActivityType
            .DataPropertyName = "ActivityTypeCd"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' Code columns store AssignedCd and show LongDc; DisplayStyle Nothing draws these
            ' combo columns as plain text.
            .DataSource = _presenter.VendorInvestigationActivityCodes(False, True)
            .DisplayMember = "LongDc"
            .ValueMember = "AssignedCd"
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
        End With

        With grdOutcome
            .DataPropertyName = "OutcomeCd"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DataSource = _presenter.InvestigationOutcomeCodes(False, True)
            .DisplayMember = "LongDc"
            .ValueMember = "AssignedCd"
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
        End With

    End Sub

    ''' <summary>
    ''' bsVendor lists cVendorList, bsInvestigation follows the current vendor's investigation list,
    ''' and bsActivity follows the current investigation's activity list. bsRisk is not chained; it
    ''' receives a separate filtered list.
    ''' </summary>
    Private Sub PrepareBindingSources()
        bsVendor.DataMember = "cVendorList"
        bsInvestigation.DataMember = "cVendorInvestigationList"
        bsActivity.DataMember = "cVendorInvestActivityList"
        bsVendor.DataSource = _presenter.DataService.Data
        bsInvestigation.DataSource = bsVendor
        bsActivity.DataSource = bsInvestigation

        bsRisk.DataSource = FilteredRiskList()
    End Sub

    ''' <summary>
    ''' Builds a new list holding the current vendor's risks whose VInv_ID equals the current
    ''' investigation's ID, using a one-entry criteria table; the list is empty when no
    ''' investigation is current.
    ''' </summary>
    Private Function FilteredRiskList() As ClientList(Of cVendorRisk)
        Dim targetList As New ClientList(Of cVendorRisk)
        If Not CurrentInvestigation Is Nothing Then
            Dim criteria As New Hashtable
            criteria.Add("VInv_ID", CurrentInvestigation.ID)
            Dim testlist As ClientList(Of cVendorRisk) = CurrentVendor.cVendorRiskList
            testlist.FindIntheList(criteria, targetList)
        End If
        Return targetList
    End Function

    Private Sub PrepareCboCmpReason()

        ' Each code combo gets the full list plus the list fetched with True as the first
        ' argument, assigned as MyActiveList.
        cboCmpReason.MyList = _presenter.VendorCmpReasonCodes(False, True)
        cboCmpReason.MyActiveList = _presenter.VendorCmpReasonCodes(True, True)
        cboCmpReason.DisplayMember = "LongDc"
        cboCmpReason.ValueMember = "AssignedCd"
        cboCmpReason.DataBindings.Add(New WicBinding("SelectedValue", bsInvestigation, "CMPReasonCdUpper"))

    End Sub

    Private Sub PrepareCboReason()

        cboReason.MyList = _presenter.VendorInvestigationReasonCodes(False, True)
        cboReason.MyActiveList = _presenter.VendorInvestigationReasonCodes(True, True)
        cboReason.DisplayMember = "LongDc"
        cboReason.ValueMember = "AssignedCd"
        ' Reason and status bind NullableValue, while the other code combos bind SelectedValue.
        cboReason.DataBindings.Add(New WicBinding("NullableValue", bsInvestigation, "ReasonCd"))

    End Sub

    Private Sub PrepareCboSanction()

        cboSanction.MyList = _presenter.VendorInvestigationSanctionCodes(False, True)
        cboSanction.MyActiveList = _presenter.VendorInvestigationSanctionCodes(True, True)
        cboSanction.DisplayMember = "LongDc"
        cboSanction.ValueMember = "AssignedCd"
        cboSanction.DataBindings.Add(New WicBinding("SelectedValue", bsInvestigation, "ResultingSanctionCdDisplay"))

    End Sub

    Private Sub PrepareCboOutsideOrg()

        cboOutsideOrg.MyList = _presenter.VendorInvestigationOutsideOrgCodes(False, True)
        cboOutsideOrg.MyActiveList = _presenter.VendorInvestigationOutsideOrgCodes(True, True)
        cboOutsideOrg.DisplayMember = "LongDc"
        cboOutsideOrg.ValueMember = "AssignedCd"
        cboOutsideOrg.DataBindings.Add(New WicBinding("SelectedValue", bsInvestigation, "OutsideOrgCd"))

    End Sub

    Private Sub PrepareCboStatus()

        cboStatus.MyList = _presenter.VendorInvestigationStatusCodes(False, True)
        cboStatus.MyActiveList = _presenter.VendorInvestigationStatusCodes(True, True)
        cboStatus.DisplayMember = "LongDc"
        cboStatus.ValueMember = "AssignedCd"
        cboStatus.DataBindings.Add(New WicBinding("NullableValue", bsInvestigation, "InvestigativeStatusCd"))

    End Sub
    Private Sub PrepareCboWICSanction()

        cboWICSanction.MyList = _presenter.WICSanctions(False, True)
        cboWICSanction.MyActiveList = _presenter.WICSanctions(True, True)
        cboWICSanction.DisplayMember = "LongDc"
        cboWICSanction.ValueMember = "AssignedCd"

        cboWICSanction.DataBindings.Add(New WicBinding("SelectedValue", bsInvestigation, "WICSanctionCdDisplay"))

    End Sub
    Private Sub PrepareCboSNAPSanction()

        cboSNAPSanction.MyList = _presenter.SNAPSanctions(False, True)
        cboSNAPSanction.MyActiveList = _presenter.SNAPSanctions(True, True)
        cboSNAPSanction.DisplayMember = "LongDc"
        cboSNAPSanction.ValueMember = "AssignedCd"

        cboSNAPSanction.DataBindings.Add(New WicBinding("SelectedValue", bsInvestigation, "SnapSanctionCd"))

    End Sub

    Private Sub PrepareControlBindings()

        ' The closed, assessment and referral dates bind with DataSourceUpdateMode.Never, so code
        ' that changes them, such as DisableCompletedDate, must set the property and call
        ' ReadValue itself.
        dtmClosed.DataBindings.Add(New WicBinding("NullableValue", bsInvestigation, "ClosedDt", True, DataSourceUpdateMode.Never))

        txtComments.DataBindings.Add(New WicBinding("Text", bsInvestigation, "Comments"))

        chkAlertMe.DataBindings.Add(New WicBinding("Checked", bsInvestigation, "TicklerIn"))

        chkAppealed.DataBindings.Add(New WicBinding("Checked", bsInvestigation, "AppealedIn"))

        chkCMPWaiver.DataBindings.Add(New WicBinding("Checked", bsInvestigation, "CMPWaiverInDisplay"))
        ' The waiver checkbox's ReadOnly state follows the investigation's CMPWaiverInReadonly.
        chkCMPWaiver.DataBindings.Add(New WicBinding("ReadOnly", bsInvestigation, "CMPWaiverInReadonly", False, DataSourceUpdateMode.OnPropertyChanged))

        dtmAssessmentDate.DataBindings.Add(New WicBinding("NullableValue", bsInvestigation, "CMPAssessmentDt", True, DataSourceUpdateMode.Never))

        txtMonths.DataBindings.Add(New WicBinding("Text", bsInvestigation, "CMPDisqMonthNr", True, DataSourceUpdateMode.OnPropertyChanged))

        ' Money fields use a currency format; for example, 1234.5 is shown as $1,234.50.
        txtAssessedAmount.DataBindings.Add(New WicBinding("Text", bsInvestigation, "CMPAssessmentAmt", True, DataSourceUpdateMode.OnPropertyChanged, Nothing, "$#,###,##0.00"))

        ' The whole CMP group is enabled or disabled by the investigation's CmpDataEnabled.
        grpCivilMoneyPenalties.DataBindings.Add(New WicBinding("Enabled", bsInvestigation, "CmpDataEnabled", False, DataSourceUpdateMode.OnPropertyChanged))

        lblAmountCollected.DataBindings.Add(New WicBinding("Text", bsInvestigation, "CmpTotalPaid", True, DataSourceUpdateMode.OnPropertyChanged, Nothing, "$#,###,##0.00"))

        lblAmountDue.DataBindings.Add(New WicBinding("Text", bsInvestigation, "CmpBalanceDue", True, DataSourceUpdateMode.OnPropertyChanged, Nothing, "$#,###,##0.00"))

        dtmSNAPReferred.DataBindings.Add(New WicBinding("NullableOffset", bsInvestigation, "ReferredToSNAPDt", True, DataSourceUpdateMode.Never))
        dtmWICReferred.DataBindings.Add(New WicBinding("NullableOffset", bsInvestigation, "ReferredToWICDt", True, DataSourceUpdateMode.Never))

        ' These Enabled bindings act on top of the ReadOnly state that MakeReadOnly sets on the
        ' same combos.
        cboWICSanction.DataBindings.Add(New WicBinding("Enabled", bsInvestigation, "WICSanctionEnabled"))
        cboSNAPSanction.DataBindings.Add(New WicBinding("Enabled", bsInvestigation, "SNAPSanctionEnabled"))

    End Sub

    ''' <summary>
    ''' Binding sources must exist before the navigator, combos and grids bind to bsInvestigation;
    ''' MakeReadOnly(True) comes last so the form opens in view mode.
    ''' </summary>
    Public Sub PrepareControls() Implements IInvestigation.PrepareControls

        PrepareBindingSources()

        PrepareNavigator()
        PrepareCboCmpReason()
        PrepareCboReason()
        PrepareCboSanction()
        PrepareCboOutsideOrg()
        PrepareCboStatus()
        PrepareCboWICSanction()
        PrepareCboSNAPSanction()

        PrepareControlBindings()

        PrepareActivityGrid()

        PrepareRiskGrid()
        MakeReadOnly(True)

    End Sub

    ''' <summary>
    ''' Records are listed by DisplayDate with RecordedDt as the value; PenEnabled stays off until
    ''' MakeReadOnly(False) turns it on.
    ''' </summary>
    Private Sub PrepareNavigator()
        NavigatorControl.BindingSource = bsInvestigation
        NavigatorControl.DisplayMember = "DisplayDate"
        NavigatorControl.ValueMember = "RecordedDt"
        NavigatorControl.PenEnabled = False
    End Sub

    ''' <summary>
    ''' Applies the grid style on every call. With a current investigation, the first call binds the
    ''' grid and later calls do nothing. With none, a prepared grid is unbound and the flag is
    ''' reset.
    ''' </summary>
    Private Sub PrepareRiskGrid()

        grdRisk.SetGridStyle()
        If _riskGridPrepped OrElse CurrentInvestigation Is Nothing Then
            If _riskGridPrepped AndAlso CurrentInvestigation Is Nothing Then
                grdRisk.DataSource = Nothing
                _riskGridPrepped = False
            End If
            Exit Sub
        End If

        grdRisk.DataSource = bsRisk
        grdRisk.ReadOnly = True

        With grdRiskType
            .DataPropertyName = "VRT_ID"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' The risk type column shows the high-risk entry's Name for the stored VRT_ID.
            .DataSource = _presenter.VendorHighRiskList(False, True)
            .DisplayMember = "Name"
            .ValueMember = "ID"
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
        End With

        _riskGridPrepped = True
    End Sub

    Public Sub SetFocus() Implements IInvestigation.SetFocus

        txtFocus.Focus()

    End Sub

    ''' <summary>
    ''' Rights come from the presenter for this view and the vendor's LA_ID; when no access object
    ''' is returned, add, edit and delete are all denied. The shared UnitAccess is set, even to
    ''' Nothing, before the base class applies the rights.
    ''' </summary>
    Protected Overrides Sub SetSecurity()

        Dim access As IUnitAccess = _presenter.GetAccess(ViewName, Me.CurrentVendor.LA_ID)
        If Not access Is Nothing Then
            _canAdd = access.CanAdd
            _canEdit = access.CanEdit
            _canDelete = access.CanDelete
        Else
            _canAdd = False
            _canEdit = False
            _canDelete = False
        End If
        Constants.Presenter.UnitAccess = access
        MyBase.SetSecurity()

    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        ' When there are no investigations, the CMP group and link are disabled once the form is
        ' shown.
        If bsInvestigation Is Nothing OrElse bsInvestigation.Count <= 0 Then
            grpCivilMoneyPenalties.Enabled = False
            llblCMPDetails.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Validates the object against the parent the presenter chooses. Navigation stays enabled only
    ''' while the presenter reports no errors, and the CMP link follows this call's result.
    ''' </summary>
    Private Function ValidateData(ByVal currentObject As cWICBusinessObject) As Boolean

        If IgnoreValidation Then
            Return True
        End If

        If Not CurrentInvestigation Is Nothing Then
            CurrentInvestigation.IsValidationFromCmp = _isInCmpDetails
        End If
        Dim ret As Boolean = _presenter.Validate(_presenter.GetParentToValidate(currentObject, CurrentInvestigation), currentObject)
        CanNavigate = Not _presenter.HasValidationErrors
        llblCMPDetails.Enabled = ret
        Return ret

    End Function

#End Region

#Region " Flow Navigation Actions "

    Private Sub txtMonths_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMonths.Leave
        ' Example: cache 3 and text "3" leave the amount alone; text "4" clears the amount (no
        ' CMP, or waived) or recomputes and caps it, then caches 4.
        If (txtMonths.ReadOnly = False) And (txtMonths.Text <> "") Then
            If _currentMonthNr <> txtMonths.Text Then
                If Not CurrentInvestigation.IsCivilMoneyPenalty OrElse CurrentInvestigation.CMPWaiverIn Then
                    CurrentInvestigation.CMPAssessmentAmt = New Decimal?
                Else
                    CurrentInvestigation.CMPAssessmentAmt = _
                       CheckMaximumAssessment(CurrentInvestigation.ComputeAssessedAmount)
                End If
                _currentMonthNr = txtMonths.Text
            End If
        End If
    End Sub

    Private Sub bsInvestigation_PositionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bsInvestigation.PositionChanged
        ' The risk source is detached and then bound to a fresh filtered list, because bsRisk is
        ' not chained to bsInvestigation and will not follow the new position by itself.
        bsRisk.DataSource = ""
        bsRisk.DataSource = FilteredRiskList()
        ' Resets the month cache exactly as BindAll does.
        If Not CurrentInvestigation Is Nothing Then
            If CurrentInvestigation.CMPDisqMonthNr.HasValue Then
                _currentMonthNr = CurrentInvestigation.CMPDisqMonthNr.Value
            Else
                _currentMonthNr = 0
            End If
        Else
            _currentMonthNr = 0
        End If
    End Sub

    Private Sub txtAssessedAmount_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAssessedAmount.Leave
        ' Caps a numeric typed amount when the field is editable; for example, with a maximum of
        ' 1000, typing 1500 shows the notice and sets the text to "1000".
        If IsNumeric(txtAssessedAmount.Text) And (txtAssessedAmount.ReadOnly = False) Then
            txtAssessedAmount.Text = CheckMaximumAssessment(txtAssessedAmount.Text).ToString
        End If
    End Sub

    ''' <summary>
    ''' Example: with a maximum of 5000, 7200 shows the notice and returns 5000; 5000 is returned
    ''' unchanged because only larger values are capped.
    ''' </summary>
    Private Function CheckMaximumAssessment(ByVal Amount As Double) As Double

        Dim MaxAllowed As Double = _presenter.CmpMaximumAssessedAllowed()

        If Amount > MaxAllowed Then
            MessageBox.Show("Calculated assessement exceeded allowed maximum amount." & vbCrLf & _
                            "Maximum allowed amount will be assessed.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Amount = MaxAllowed
        End If

        Return Amount

    End Function

    ''' <summary>
    ''' Validation is skipped from the navigator's AddingNew until its AddNewItemClick.
    ''' </summary>
    Private Sub MyNavigator_AddingNew(ByVal sender As Object, ByVal e As Infrastructure.Interface.EventArgs(Of Boolean)) Handles MyNavigator.AddingNew
        IgnoreValidation = True
    End Sub

    Private Sub MyNavigator_AddNewItemClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyNavigator.AddNewItemClick
        IgnoreValidation = False
    End Sub

    Private Sub MyNavigator_DateEntered(ByVal sender As Object, ByVal e As Infrastructure.Interface.EventArgs(Of Date)) Handles MyNavigator.DateEntered
        ' Changing the investigation date through the navigator revalidates the investigation at once.
        CurrentInvestigation.RecordedDt = e.Data
        ValidateData(CurrentInvestigation)
    End Sub

    ''' <summary>
    ''' A committed status change updates the closed-date lock and the resulting-sanction
    ''' requirement.
    ''' </summary>
    Private Sub cboStatus_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboStatus.SelectionChangeCommitted
        DisableCompletedDate()
        MakeRSRequired()
    End Sub

    ''' <summary>
    ''' Choosing a sanction other than WIC clears any WIC sanction already stored and pushes the
    ''' empty value to its combo; SNAP is handled the same way. Example: switching to "SNAP" clears
    ''' the WIC sanction and marks only the SNAP label required.
    ''' </summary>
    Private Sub cboSanction_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboSanction.SelectionChangeCommitted
        If Not CurrentInvestigation Is Nothing Then
            If Not cboSanction.SelectedValue.ToString.IsEqual("WIC") Then
                If Not String.IsNullOrWhiteSpace(CurrentInvestigation.WICSanctionCdDisplay) Then
                    CurrentInvestigation.WICSanctionCdDisplay = String.Empty
                    cboWICSanction.DataBindings(0).ReadValue()
                End If
            End If
            If Not cboSanction.SelectedValue.ToString.IsEqual("SNAP") Then
                If Not String.IsNullOrWhiteSpace(CurrentInvestigation.SNAPSanctionCd) Then
                    CurrentInvestigation.SNAPSanctionCd = String.Empty
                    cboSNAPSanction.DataBindings(0).ReadValue()
                End If
            End If
            extbase.SetRequired(lblWICSanction, cboSanction.SelectedValue.ToString.IsEqual("WIC"))
            extbase.SetRequired(lblSNAPSanction, cboSanction.SelectedValue.ToString.IsEqual("SNAP"))
        End If
    End Sub
    ''' <summary>
    ''' The closed date is editable and required only for status "C" or "CLOS". Any other status, or
    ''' none, clears ClosedDt and re-reads the control, since that binding never writes back.
    ''' </summary>
    Private Sub DisableCompletedDate()
        Dim selected As String = cboStatus.SelectedValue?.ToString

        Dim required As Boolean = Not selected Is Nothing AndAlso (selected.IsEqual("C") OrElse selected.IsEqual("CLOS"))
        dtmClosed.ReadOnly = Not required
        extbase.SetRequired(lblInvestigationClosedDate, required)

        If Not required Then
            CurrentInvestigation.ClosedDt = New DateTime?
            dtmClosed.DataBindings(0).ReadValue()
        End If

    End Sub
    ''' <summary>
    ''' The resulting sanction is required only for status "C", not "CLOS".
    ''' </summary>
    Private Sub MakeRSRequired()
        Dim selected As String = cboStatus.SelectedValue?.ToString
        Dim required As Boolean = Not selected Is Nothing AndAlso (selected.IsEqual("C"))
        extbase.SetRequired(lblResultingSanction, required)
    End Sub

    Private Sub cboStatus_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboStatus.SelectedValueChanged
    End Sub

#End Region

End Class
