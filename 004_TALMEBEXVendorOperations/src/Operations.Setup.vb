' This partial form shows one vendor's operations records as a child list of that vendor, browsed
' by recorded date: business hours, licence and food stamp IDs, EBT lanes, bank and ACH data, and
' contractor. Object building injects the presenter through the Presenter setter, which also
' points the presenter back at this form. From then on, data, access rights and display flags come
' from the presenter. BindAllControls wires the two binding sources, then the controls and the
' date navigator. BindAfterSave rewires only the sources and the navigator, then reselects the
' saved item. Edit and delete are offered only while the record's RecordedDt is today or later;
' SetSecurity and SetNavigation both apply this rule.
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule.BRE

Partial Public Class Operations
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Navigator_Form
    Implements IOperations

#Region " Windows Form Designer generated code "

#End Region

#Region " Constructors "

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The designer's type data source cannot be resolved at run time under Mono, which then
        ' refuses the data members BindBindingSource sets; both sources start unbound instead.
        Me.bsVendorOperations.DataSource = Nothing
        Me.bsVendor.DataSource = Nothing

        ' Add any initialization after the InitializeComponent() call.
        ' This call is required for the control to be embedded easily in the MDI Container.
        Me.TopLevel = False
    End Sub

#End Region

#Region "Operations's IOperations Members"

    ''' <summary>
    ''' CreateNew asks ObjectBuilder for a fresh presenter when it builds this form. The setter also
    ''' links the presenter back to the form, so both directions are in place before OnLoad uses
    ''' _presenter.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As OperationsPresenter
        Set(ByVal value As OperationsPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

#End Region

#Region " OnLoad "

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Relies on the presenter having already been injected; otherwise _presenter is Nothing
        ' here. The presenter is readied before the base form's own load logic runs.
        _presenter.OnViewReady()
        MyBase.OnLoad(e)
        ' The Finally block sets the food stamp label even when locking the form or preparing the
        ' days throws; the exception still propagates afterwards.
        Try
            MakeReadOnly(True)
            PrepareAllDays()
            ' The end date can be edited only when the record has a start date. When there is no
            ' current operation, the control keeps whatever state it had.
            If CurrentOperation IsNot Nothing Then dtmBusinessYearEnd.Enabled = CurrentOperation.BusinessYearStartDt.HasValue

        Finally
            foodStampIDLabel.Text = _presenter.AEligFoodStampsFDPIRDisplay
        End Try
    End Sub

#End Region

#Region "Active Record Security"

    ''' <summary>
    ''' All three permission flags are settled before MyBase.SetSecurity runs. For example, a record
    ''' recorded today, with unit edit rights, can be edited. A record recorded yesterday cannot,
    ''' whatever the unit rights.
    ''' </summary>
    Protected Overrides Sub SetSecurity()
        Dim unitAccess As IUnitAccess = Nothing
        If CurrentVendor IsNot Nothing Then
            unitAccess = _presenter.GetAccess(ViewName, CurrentVendor.LA_ID)
        End If

        Dim currentOperation As cVendorOperations = Nothing
        ' Current is Nothing when the operations list is empty, which then denies edit and delete
        ' below.
        If bsVendorOperations IsNot Nothing Then currentOperation = DirectCast(bsVendorOperations.Current, cVendorOperations)

        If unitAccess IsNot Nothing Then
            _canAdd = unitAccess.CanAdd
            'The current record can be edited if the user has Edit access to the Unit, 
            'the Security for the View allows editing and the BusinessEntity is in an Editable state 
            'and the EffectiveStart date of the BusinessEntity not in the past
            _canEdit = unitAccess.CanEdit AndAlso currentOperation IsNot Nothing AndAlso currentOperation.RecordedDt.Date >= Date.Now.Date
            'The current record can be deleted if the user has Delete access to the Unit, 
            'the Security for the View allows deleting and the BusinessEntity is in a Deletable state 
            'and the EffectiveStart date of the BusinessEntity not in the past
            _canDelete = unitAccess.CanDelete AndAlso currentOperation IsNot Nothing AndAlso currentOperation.RecordedDt.Date >= Date.Now.Date
        Else
            ' No vendor, or no access object for it, denies add, edit and delete alike.
            _canAdd = False
            _canEdit = False
            _canDelete = False
        End If

        'Set group security
        Dim canExecuteACH As Boolean = False
        If CurrentVendor IsNot Nothing Then
            ' ACH visibility comes from a separate "ACH Data" access check, so the group stays
            ' hidden when there is no current vendor.
            canExecuteACH = _presenter.GetAccessACH("ACH Data", CurrentVendor.LA_ID).CanExecute
        End If

        grpAutomatedClearingHouse.Visible = canExecuteACH

        MyBase.SetSecurity()
    End Sub

#End Region

#Region "Set Cursor"
    Public Sub SetCursor(ByVal theCursor As Cursor) Implements IOperations.SetCursor
        Me.Cursor = theCursor
    End Sub
#End Region

#Region " Set Focus "

    Public Sub SetFocus() Implements IOperations.SetFocus
        Me.txtFocus.Focus()
    End Sub

#End Region

#Region " Data Binding "

    ''' <summary>
    ''' _dataBind is False while bindings are being added and becomes True only once every step has
    ''' finished. The sources must be bound first, because the controls and the navigator all bind
    ''' to bsVendorOperations.
    ''' </summary>
    Friend Sub BindAllControls() Implements IOperations.BindAllControls
        _dataBind = False
        BindBindingSource()
        BindcomboBoxes()
        BindControls()
        BindDateNavigator()
        If dtmBusinessYearStart.Value <> Nothing Then dtmBusinessYearEnd.Enabled = True
        Dim onlineEBT As Boolean? = _presenter.IsOnlineEBT()
        Dim aplTypeUsed As Boolean? = _presenter.IsAPLTypeUsed()
        ' This is three-valued logic on Boolean?. If either flag is False the result is False;
        ' only True with True gives True; True with Nothing gives Nothing. The HasValue test below
        ' therefore hides the APL type for both False and Nothing.
        aplTypeUsed = onlineEBT AndAlso aplTypeUsed
        If aplTypeUsed.HasValue AndAlso aplTypeUsed.Value Then
            cboAPLType.Visible = True
            lblAPLType.Visible = True
        Else
            cboAPLType.Visible = False
            lblAPLType.Visible = False
        End If
        ' Shows the current record again now that every binding is in place; under Mono the
        ' bindings are live at once, so the combos' index resets above would leave them blank.
        Me.bsVendorOperations.CurrencyManager.Refresh()

        _dataBind = True
    End Sub

#End Region

#Region "Navigation Control"

    ''' <summary>
    ''' Uses the same date rule as SetSecurity. A record stamped yesterday at 23:59 has a date
    ''' before today, so edit and delete are disabled. The time of day is ignored by comparing .Date
    ''' values.
    ''' </summary>
    Private Sub SetNavigation()
        If CurrentOperation IsNot Nothing Then
            'Implement correlation between Edit EffectiveStart Date and latest record for business entity
            'The current record can be edited only if its EffectiveStart date is today or in the future
            If CurrentOperation.RecordedDt.Date >= Date.Now.Date Then
                'Allow delete
                NavigatorControl.NavigatorDeleteIsEnabled = True
                NavigatorControl.NavigatorEditIsEnabled = True
            Else
                NavigatorControl.NavigatorDeleteIsEnabled = False
                NavigatorControl.NavigatorEditIsEnabled = False
            End If
        End If
    End Sub

#End Region

#Region "Binding Source"

    ''' <summary>
    ''' bsVendorOperations takes bsVendor as its source, so it shows the cVendorOperationsList child
    ''' list of whichever vendor row is current. Moving the vendor position therefore swaps the
    ''' operations list.
    ''' </summary>
    Private Sub BindBindingSource()
        Me.bsVendor.DataMember = "cVendorList"
        Me.bsVendorOperations.DataMember = "cVendorOperationsList"
        Me.bsVendor.DataSource = _presenter.DataService.Data
        Me.bsVendorOperations.DataSource = Me.bsVendor
    End Sub

    ''' <summary>
    ''' The controls are not bound again here. Their bindings point at the same bsVendorOperations
    ''' object, which stays in place while only its source chain is reassigned. MakeCurrent then
    ''' moves the position back to the item identified by CurrentItemID.
    ''' </summary>
    Private Sub BindAfterSave() Implements IOperations.BindAfterSave
        _enableValidate = False
        BindBindingSource()
        BindDateNavigator()
        _presenter.MakeCurrent(Me.bsVendorOperations, CurrentItemID)
    End Sub

#End Region

#Region "DateNavigator"

    ''' <summary>
    ''' The navigator lists the operations by DisplayDate and uses RecordedDt as each entry's value.
    ''' </summary>
    Private Sub BindDateNavigator()
        With Me.NavigatorControl
            .NavigatorDeleteIsUsed = True
            .NavigatorEditIsUsed = True
            .NavigatorAddIsUsed = True
            .BindingSource = Me.bsVendorOperations
            .DisplayMember = "DisplayDate"
            .ValueMember = "RecordedDt"
        End With
    End Sub

#End Region

#Region " Disable business hours controls "

    ' Disable the controls for entering individual day business hours.
    Private Sub DisableControls(ByVal value As Boolean)
        ' True enables the day-by-day hour controls and False disables them. Disabling also clears
        ' all fourteen begin and end times on CurrentOperation, which must then not be Nothing.
        dtmSundayBT.Enabled = value
        dtmSundayET.Enabled = value
        dtmMondayBT.Enabled = value
        dtmMondayET.Enabled = value
        dtmTuesdayBT.Enabled = value
        dtmTuesdayET.Enabled = value
        dtmWednesdayBT.Enabled = value
        dtmWednesdayET.Enabled = value
        dtmThursdayBT.Enabled = value
        dtmThursdayET.Enabled = value
        dtmFridayBT.Enabled = value
        dtmFridayET.Enabled = value
        dtmSaturdayBT.Enabled = value
        dtmSaturdayET.Enabled = value
        chkSameEachDay.Enabled = value

        If Not value Then
            CurrentOperation.SundayBeginTime = Nothing
            CurrentOperation.SundayEndTime = Nothing
            CurrentOperation.MondayBeginTime = Nothing
            CurrentOperation.MondayEndTime = Nothing
            CurrentOperation.TuesdayBeginTime = Nothing
            CurrentOperation.TuesdayEndTime = Nothing
            CurrentOperation.WednesdayBeginTime = Nothing
            CurrentOperation.WednesdayEndTime = Nothing
            CurrentOperation.ThursdayBeginTime = Nothing
            CurrentOperation.ThursdayEndTime = Nothing
            CurrentOperation.FridayBeginTime = Nothing
            CurrentOperation.FridayEndTime = Nothing
            CurrentOperation.SaturdayBeginTime = Nothing
            CurrentOperation.SaturdayEndTime = Nothing
        End If
    End Sub

#End Region

#Region "Bind Controls"
    ''' <summary>
    ''' Each call adds new bindings rather than replacing any. Adding a second WinForms binding to
    ''' the same control property raises an error, so this runs only from BindAllControls.
    ''' </summary>
    Private Sub BindControls()
        Me.txtBusinessLicenseNo.DataBindings.Add( _
            New WicBinding("Text", Me.bsVendorOperations, "LicenseNr"))
        Me.txtFoodStampID.DataBindings.Add( _
            New WicBinding("Text", Me.bsVendorOperations, "FoodStampID"))
        Me.txtEBTLanes.DataBindings.Add( _
            New WicBinding("Text", Me.bsVendorOperations, "EBTLanesNr"))
        ' The bank fields bind to Display properties of the record rather than to the stored
        ' values.
        Me.txtBankName.DataBindings.Add( _
            New WicBinding("Text", Me.bsVendorOperations, "BankNameDisplay"))
        Me.txtRoutingNumber.DataBindings.Add( _
            New WicBinding("Text", Me.bsVendorOperations, "BankRoutingDisplay"))
        Me.txtAccountNumber.DataBindings.Add( _
            New WicBinding("Text", Me.bsVendorOperations, "BankAccountDisplay"))
        Me.chk24Hours.DataBindings.Add( _
            New WicBinding("Selected", Me.bsVendorOperations, "AllDayIn"))

        ' The day and flag controls bind through a Selected property; the price survey and version
        ' 4 boxes below use Checked instead.
        Me.chkAllDays.DataBindings.Add( _
            New WicBinding("Selected", Me.bsVendorOperations, "AllDaysDisplay"))
        Me.chkSunday.DataBindings.Add( _
                    New WicBinding("Selected", Me.bsVendorOperations, "SundayIn"))
        Me.chkMonday.DataBindings.Add( _
            New WicBinding("Selected", Me.bsVendorOperations, "MondayIn"))
        Me.chkTuesday.DataBindings.Add( _
            New WicBinding("Selected", Me.bsVendorOperations, "TuesdayIn"))
        Me.chkWednesday.DataBindings.Add( _
            New WicBinding("Selected", Me.bsVendorOperations, "WednesdayIn"))
        Me.chkThursday.DataBindings.Add( _
            New WicBinding("Selected", Me.bsVendorOperations, "ThursdayIn"))
        Me.chkFriday.DataBindings.Add( _
            New WicBinding("Selected", Me.bsVendorOperations, "FridayIn"))
        Me.chkSaturday.DataBindings.Add( _
            New WicBinding("Selected", Me.bsVendorOperations, "SaturdayIn"))
        Me.chkSameEachDay.DataBindings.Add( _
            New WicBinding("Selected", Me.bsVendorOperations, "CheckSameEachDay"))
        Me.chkPrintPriceSurveys.DataBindings.Add( _
            New WicBinding("Checked", Me.bsVendorOperations, "PriceSurveyPrintIn"))
        Me.chkVersion4.DataBindings.Add( _
            New WicBinding("Checked", Me.bsVendorOperations, "Version4In"))
        Me.chkParticipatingInACHTrans.DataBindings.Add( _
            New WicBinding("Selected", Me.bsVendorOperations, "AchIn"))
        ' Formatting is enabled, and DataSourceUpdateMode.Never stops the binding from writing
        ' picker changes back into BusinessYearStartDt or BusinessYearEndDt.
        Me.dtmBusinessYearStart.DataBindings.Add( _
            New WicBinding("NullableValue", Me.bsVendorOperations, "BusinessYearStartDt", True, DataSourceUpdateMode.Never))
        Me.dtmBusinessYearEnd.DataBindings.Add( _
            New WicBinding("NullableValue", Me.bsVendorOperations, "BusinessYearEndDt", True, DataSourceUpdateMode.Never))
        Me.chkMobile.DataBindings.Add( _
                    New WicBinding("Selected", Me.bsVendorOperations, "MobileVendorIn"))
        Me.chkOnline.DataBindings.Add( _
            New WicBinding("Selected", Me.bsVendorOperations, "OnlineVendorIn"))
        Me.chkInstoreCurb.DataBindings.Add( _
            New WicBinding("Selected", Me.bsVendorOperations, "OOOInStoreIn"))
        Me.chkDelivery.DataBindings.Add( _
            New WicBinding("Selected", Me.bsVendorOperations, "OOODeliveryIn"))
        Me.chkCashier.DataBindings.Add( _
            New WicBinding("Selected", Me.bsVendorOperations, "OOOCashierIn"))
        Me.chkInternet.DataBindings.Add( _
            New WicBinding("Selected", Me.bsVendorOperations, "OOOInternetIn"))
        Me.txtContractor.DataBindings.Add( _
            New WicBinding("Text", Me.bsVendorOperations, "ContractorNm"))
        ' txtContractor carries two bindings, so its enabled state follows the record's
        ' ContractorEnabled value as the current record changes.
        Me.txtContractor.DataBindings.Add( _
            New WicBinding("Enabled", Me.bsVendorOperations, "ContractorEnabled"))
        ' The audit labels show the record's local modified date and the modifying user's name,
        ' bound like any other field.
        Me.lblmodifiedDate.DataBindings.Add( _
            New WicBinding("Text", Me.bsVendorOperations, "LocalModifiedDate"))
        Me.lblModifiedUser.DataBindings.Add( _
            New WicBinding("Text", Me.bsVendorOperations, "ModifiedUserName"))
    End Sub
#End Region

End Class
