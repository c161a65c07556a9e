Partial Class Operations
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Navigator_Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        'Create control components
        Me.components = New System.ComponentModel.Container
        Me.cboTIPVendorType = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboScannersIDWICFoods = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboVendorHasScanners = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboBusinessState = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.grpDaysandTimes = New System.Windows.Forms.GroupBox
        Me.dtmSaturdayET = New System.Windows.Forms.DateTimePicker
        Me.dtmSaturdayBT = New System.Windows.Forms.DateTimePicker
        Me.dtmFridayET = New System.Windows.Forms.DateTimePicker
        Me.dtmFridayBT = New System.Windows.Forms.DateTimePicker
        Me.dtmThursdayET = New System.Windows.Forms.DateTimePicker
        Me.dtmThursdayBT = New System.Windows.Forms.DateTimePicker
        Me.dtmWednesdayET = New System.Windows.Forms.DateTimePicker
        Me.dtmWednesdayBT = New System.Windows.Forms.DateTimePicker
        Me.dtmTuesdayET = New System.Windows.Forms.DateTimePicker
        Me.dtmTuesdayBT = New System.Windows.Forms.DateTimePicker
        Me.dtmMondayET = New System.Windows.Forms.DateTimePicker
        Me.dtmMondayBT = New System.Windows.Forms.DateTimePicker
        Me.dtmSundayET = New System.Windows.Forms.DateTimePicker
        Me.dtmSundayBT = New System.Windows.Forms.DateTimePicker
        Me.chk24Hours = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.chkSunday = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.chkMonday = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.chkTuesday = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.chkWednesday = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.chkThursday = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.chkFriday = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.chkSaturday = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.chkAllDays = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.lblEndTime = New System.Windows.Forms.Label
        Me.lblBeginTime = New System.Windows.Forms.Label
        Me.lblDays = New System.Windows.Forms.Label
        Me.chkSameEachDay = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.bsVendorOperations = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsVendor = New System.Windows.Forms.BindingSource(Me.components)
        Me.grpAutomatedClearingHouse = New System.Windows.Forms.GroupBox
        Me.lblInAch = New System.Windows.Forms.Label
        Me.lblAccountType = New System.Windows.Forms.Label
        Me.cboAccountType = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.chkParticipatingInACHTrans = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.cboACHDataToUse = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.txtAccountNumber = New System.Windows.Forms.TextBox
        Me.txtRoutingNumber = New System.Windows.Forms.TextBox
        Me.txtBankName = New System.Windows.Forms.TextBox
        Me.lblRoutingNumber = New System.Windows.Forms.Label
        Me.lblAccountNumber = New System.Windows.Forms.Label
        Me.lblACHDataToUse = New System.Windows.Forms.Label
        Me.lblBankName = New System.Windows.Forms.Label
        Me.chkPrintPriceSurveys = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.txtBusinessLicenseNo = New System.Windows.Forms.TextBox
        Me.txtEBTLanes = New System.Windows.Forms.TextBox
        Me.txtFoodStampID = New System.Windows.Forms.TextBox
        Me.lblBusinessState = New System.Windows.Forms.Label
        Me.lblEBTLanes = New System.Windows.Forms.Label
        Me.lblBusinessLicenseNo = New System.Windows.Forms.Label
        Me.lblBusinessYearEnd = New System.Windows.Forms.Label
        Me.lblTIPVendorType = New System.Windows.Forms.Label
        Me.lblBusinessYearStart = New System.Windows.Forms.Label
        Me.foodStampIDLabel = New System.Windows.Forms.Label
        Me.lblScanners = New System.Windows.Forms.Label
        Me.scanWICFoodsLabel = New System.Windows.Forms.Label
        Me.dtmBusinessYearStart = New TALMEBEX.Infrastructure.Control.WICDateTimePicker
        Me.dtmBusinessYearEnd = New TALMEBEX.Infrastructure.Control.WICDateTimePicker
        Me.cboForwardingInstitution = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboAcquiringInstitution = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.lblForwardingInstitution = New System.Windows.Forms.Label
        Me.lblAcquiringInstitution = New System.Windows.Forms.Label
        Me.extBase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.lblTimeZone = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblAPLType = New System.Windows.Forms.Label
        Me.lblFoodDelivery = New System.Windows.Forms.Label
        Me.lblRetailCategory = New System.Windows.Forms.Label
        Me.lblContractor = New System.Windows.Forms.Label
        Me.txtContractor = New System.Windows.Forms.TextBox
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        Me.chkVersion4 = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.cboTimeZone = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboECRSystem = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboAPLType = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.grpOnlineOptions = New System.Windows.Forms.GroupBox
        Me.chkDelivery = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.chkCashier = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.chkInternet = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.chkInstoreCurb = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.cboFoodDelivery = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboRetailCategory = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.chkMobile = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.chkOnline = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.grpDaysandTimes.SuspendLayout()
        CType(Me.bsVendorOperations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAutomatedClearingHouse.SuspendLayout()
        Me.grpOnlineOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'baseNavigatorUserControl
        '
        Me.baseNavigatorUserControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.baseNavigatorUserControl.Margin = New System.Windows.Forms.Padding(6)
        Me.baseNavigatorUserControl.NavigatorAddIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorAddIsUsed = True
        Me.baseNavigatorUserControl.NavigatorDeleteIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorDeleteIsUsed = True
        Me.baseNavigatorUserControl.NavigatorEditIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorEditIsUsed = True
        Me.baseNavigatorUserControl.NavigatorLabelText = "Effective Date"
        Me.baseNavigatorUserControl.PenVisible = True
        Me.baseNavigatorUserControl.TabIndex = 0
        '
        'lblmodifiedDate
        '
        Me.lblmodifiedDate.Location = New System.Drawing.Point(690, 622)
        Me.extBase.SetNeverResize(Me.lblmodifiedDate, False)
        Me.extBase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.UseMnemonic = False
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Location = New System.Drawing.Point(10, 622)
        Me.extBase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extBase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.UseMnemonic = False
        '
        'txtFocus
        '
        Me.extBase.SetCanBeNegative(Me.txtFocus, False)
        Me.extBase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.extBase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.String)
        '
        'cboTIPVendorType
        '
        Me.cboTIPVendorType.AllowNull = False
        Me.cboTIPVendorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPVendorType.FormattingEnabled = True
        Me.cboTIPVendorType.Location = New System.Drawing.Point(598, 91)
        Me.cboTIPVendorType.MyActiveList = Nothing
        Me.cboTIPVendorType.MyList = Nothing
        Me.cboTIPVendorType.Name = "cboTIPVendorType"
        Me.cboTIPVendorType.ReadOnly = False
        Me.cboTIPVendorType.Size = New System.Drawing.Size(180, 21)
        Me.cboTIPVendorType.TabIndex = 6
        Me.cboTIPVendorType.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'cboScannersIDWICFoods
        '
        Me.cboScannersIDWICFoods.AllowNull = False
        Me.cboScannersIDWICFoods.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScannersIDWICFoods.Enabled = False
        Me.cboScannersIDWICFoods.FormattingEnabled = True
        Me.cboScannersIDWICFoods.Location = New System.Drawing.Point(598, 170)
        Me.cboScannersIDWICFoods.MyActiveList = Nothing
        Me.cboScannersIDWICFoods.MyList = Nothing
        Me.cboScannersIDWICFoods.Name = "cboScannersIDWICFoods"
        Me.cboScannersIDWICFoods.ReadOnly = False
        Me.cboScannersIDWICFoods.Size = New System.Drawing.Size(75, 21)
        Me.cboScannersIDWICFoods.TabIndex = 15
        Me.cboScannersIDWICFoods.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'cboVendorHasScanners
        '
        Me.cboVendorHasScanners.AllowNull = False
        Me.cboVendorHasScanners.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVendorHasScanners.FormattingEnabled = True
        Me.cboVendorHasScanners.Location = New System.Drawing.Point(598, 143)
        Me.cboVendorHasScanners.MyActiveList = Nothing
        Me.cboVendorHasScanners.MyList = Nothing
        Me.cboVendorHasScanners.Name = "cboVendorHasScanners"
        Me.cboVendorHasScanners.ReadOnly = False
        Me.cboVendorHasScanners.Size = New System.Drawing.Size(75, 21)
        Me.cboVendorHasScanners.TabIndex = 12
        Me.cboVendorHasScanners.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'cboBusinessState
        '
        Me.cboBusinessState.AllowNull = False
        Me.cboBusinessState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBusinessState.FormattingEnabled = True
        Me.cboBusinessState.Location = New System.Drawing.Point(369, 90)
        Me.cboBusinessState.MyActiveList = Nothing
        Me.cboBusinessState.MyList = Nothing
        Me.cboBusinessState.Name = "cboBusinessState"
        Me.cboBusinessState.ReadOnly = False
        Me.cboBusinessState.Size = New System.Drawing.Size(100, 21)
        Me.cboBusinessState.TabIndex = 5
        Me.cboBusinessState.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'grpDaysandTimes
        '
        Me.grpDaysandTimes.Controls.Add(Me.dtmSaturdayET)
        Me.grpDaysandTimes.Controls.Add(Me.dtmSaturdayBT)
        Me.grpDaysandTimes.Controls.Add(Me.dtmFridayET)
        Me.grpDaysandTimes.Controls.Add(Me.dtmFridayBT)
        Me.grpDaysandTimes.Controls.Add(Me.dtmThursdayET)
        Me.grpDaysandTimes.Controls.Add(Me.dtmThursdayBT)
        Me.grpDaysandTimes.Controls.Add(Me.dtmWednesdayET)
        Me.grpDaysandTimes.Controls.Add(Me.dtmWednesdayBT)
        Me.grpDaysandTimes.Controls.Add(Me.dtmTuesdayET)
        Me.grpDaysandTimes.Controls.Add(Me.dtmTuesdayBT)
        Me.grpDaysandTimes.Controls.Add(Me.dtmMondayET)
        Me.grpDaysandTimes.Controls.Add(Me.dtmMondayBT)
        Me.grpDaysandTimes.Controls.Add(Me.dtmSundayET)
        Me.grpDaysandTimes.Controls.Add(Me.dtmSundayBT)
        Me.grpDaysandTimes.Controls.Add(Me.chk24Hours)
        Me.grpDaysandTimes.Controls.Add(Me.chkSunday)
        Me.grpDaysandTimes.Controls.Add(Me.chkMonday)
        Me.grpDaysandTimes.Controls.Add(Me.chkTuesday)
        Me.grpDaysandTimes.Controls.Add(Me.chkWednesday)
        Me.grpDaysandTimes.Controls.Add(Me.chkThursday)
        Me.grpDaysandTimes.Controls.Add(Me.chkFriday)
        Me.grpDaysandTimes.Controls.Add(Me.chkSaturday)
        Me.grpDaysandTimes.Controls.Add(Me.chkAllDays)
        Me.grpDaysandTimes.Controls.Add(Me.lblEndTime)
        Me.grpDaysandTimes.Controls.Add(Me.lblBeginTime)
        Me.grpDaysandTimes.Controls.Add(Me.lblDays)
        Me.grpDaysandTimes.Controls.Add(Me.chkSameEachDay)
        Me.grpDaysandTimes.Location = New System.Drawing.Point(80, 199)
        Me.grpDaysandTimes.Name = "grpDaysandTimes"
        Me.grpDaysandTimes.Size = New System.Drawing.Size(288, 276)
        Me.grpDaysandTimes.TabIndex = 90
        Me.grpDaysandTimes.TabStop = False
        Me.grpDaysandTimes.Text = "Days and Times of Operation"
        '
        'dtmSaturdayET
        '
        Me.dtmSaturdayET.CustomFormat = "hh:mm tt"
        Me.dtmSaturdayET.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtmSaturdayET.Location = New System.Drawing.Point(196, 241)
        Me.dtmSaturdayET.Name = "dtmSaturdayET"
        Me.dtmSaturdayET.ShowUpDown = True
        Me.dtmSaturdayET.Size = New System.Drawing.Size(78, 20)
        Me.dtmSaturdayET.TabIndex = 40
        '
        'dtmSaturdayBT
        '
        Me.dtmSaturdayBT.CustomFormat = "hh:mm tt"
        Me.dtmSaturdayBT.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtmSaturdayBT.Location = New System.Drawing.Point(97, 242)
        Me.dtmSaturdayBT.Name = "dtmSaturdayBT"
        Me.dtmSaturdayBT.ShowUpDown = True
        Me.dtmSaturdayBT.Size = New System.Drawing.Size(78, 20)
        Me.dtmSaturdayBT.TabIndex = 39
        '
        'dtmFridayET
        '
        Me.dtmFridayET.CustomFormat = "hh:mm tt"
        Me.dtmFridayET.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtmFridayET.Location = New System.Drawing.Point(196, 215)
        Me.dtmFridayET.Name = "dtmFridayET"
        Me.dtmFridayET.ShowUpDown = True
        Me.dtmFridayET.Size = New System.Drawing.Size(78, 20)
        Me.dtmFridayET.TabIndex = 37
        '
        'dtmFridayBT
        '
        Me.dtmFridayBT.CustomFormat = "hh:mm tt"
        Me.dtmFridayBT.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtmFridayBT.Location = New System.Drawing.Point(97, 215)
        Me.dtmFridayBT.Name = "dtmFridayBT"
        Me.dtmFridayBT.ShowUpDown = True
        Me.dtmFridayBT.Size = New System.Drawing.Size(78, 20)
        Me.dtmFridayBT.TabIndex = 36
        '
        'dtmThursdayET
        '
        Me.dtmThursdayET.CustomFormat = "hh:mm tt"
        Me.dtmThursdayET.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtmThursdayET.Location = New System.Drawing.Point(196, 186)
        Me.dtmThursdayET.Name = "dtmThursdayET"
        Me.dtmThursdayET.ShowUpDown = True
        Me.dtmThursdayET.Size = New System.Drawing.Size(78, 20)
        Me.dtmThursdayET.TabIndex = 34
        '
        'dtmThursdayBT
        '
        Me.dtmThursdayBT.CustomFormat = "hh:mm tt"
        Me.dtmThursdayBT.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtmThursdayBT.Location = New System.Drawing.Point(97, 186)
        Me.dtmThursdayBT.Name = "dtmThursdayBT"
        Me.dtmThursdayBT.ShowUpDown = True
        Me.dtmThursdayBT.Size = New System.Drawing.Size(78, 20)
        Me.dtmThursdayBT.TabIndex = 33
        '
        'dtmWednesdayET
        '
        Me.dtmWednesdayET.CustomFormat = "hh:mm tt"
        Me.dtmWednesdayET.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtmWednesdayET.Location = New System.Drawing.Point(196, 159)
        Me.dtmWednesdayET.Name = "dtmWednesdayET"
        Me.dtmWednesdayET.ShowUpDown = True
        Me.dtmWednesdayET.Size = New System.Drawing.Size(78, 20)
        Me.dtmWednesdayET.TabIndex = 31
        '
        'dtmWednesdayBT
        '
        Me.dtmWednesdayBT.CustomFormat = "hh:mm tt"
        Me.dtmWednesdayBT.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtmWednesdayBT.Location = New System.Drawing.Point(97, 160)
        Me.dtmWednesdayBT.Name = "dtmWednesdayBT"
        Me.dtmWednesdayBT.ShowUpDown = True
        Me.dtmWednesdayBT.Size = New System.Drawing.Size(78, 20)
        Me.dtmWednesdayBT.TabIndex = 30
        '
        'dtmTuesdayET
        '
        Me.dtmTuesdayET.CustomFormat = "hh:mm tt"
        Me.dtmTuesdayET.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtmTuesdayET.Location = New System.Drawing.Point(196, 132)
        Me.dtmTuesdayET.Name = "dtmTuesdayET"
        Me.dtmTuesdayET.ShowUpDown = True
        Me.dtmTuesdayET.Size = New System.Drawing.Size(78, 20)
        Me.dtmTuesdayET.TabIndex = 28
        '
        'dtmTuesdayBT
        '
        Me.dtmTuesdayBT.CustomFormat = "hh:mm tt"
        Me.dtmTuesdayBT.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtmTuesdayBT.Location = New System.Drawing.Point(97, 133)
        Me.dtmTuesdayBT.Name = "dtmTuesdayBT"
        Me.dtmTuesdayBT.ShowUpDown = True
        Me.dtmTuesdayBT.Size = New System.Drawing.Size(78, 20)
        Me.dtmTuesdayBT.TabIndex = 27
        '
        'dtmMondayET
        '
        Me.dtmMondayET.CustomFormat = "hh:mm tt"
        Me.dtmMondayET.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtmMondayET.Location = New System.Drawing.Point(196, 106)
        Me.dtmMondayET.Name = "dtmMondayET"
        Me.dtmMondayET.ShowUpDown = True
        Me.dtmMondayET.Size = New System.Drawing.Size(78, 20)
        Me.dtmMondayET.TabIndex = 25
        '
        'dtmMondayBT
        '
        Me.dtmMondayBT.CustomFormat = "hh:mm tt"
        Me.dtmMondayBT.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtmMondayBT.Location = New System.Drawing.Point(97, 106)
        Me.dtmMondayBT.Name = "dtmMondayBT"
        Me.dtmMondayBT.ShowUpDown = True
        Me.dtmMondayBT.Size = New System.Drawing.Size(78, 20)
        Me.dtmMondayBT.TabIndex = 24
        '
        'dtmSundayET
        '
        Me.dtmSundayET.CustomFormat = "hh:mm tt"
        Me.dtmSundayET.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtmSundayET.Location = New System.Drawing.Point(196, 78)
        Me.dtmSundayET.Name = "dtmSundayET"
        Me.dtmSundayET.ShowUpDown = True
        Me.dtmSundayET.Size = New System.Drawing.Size(78, 20)
        Me.dtmSundayET.TabIndex = 22
        '
        'dtmSundayBT
        '
        Me.dtmSundayBT.CustomFormat = "hh:mm tt"
        Me.dtmSundayBT.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtmSundayBT.Location = New System.Drawing.Point(97, 79)
        Me.dtmSundayBT.Name = "dtmSundayBT"
        Me.dtmSundayBT.ShowUpDown = True
        Me.dtmSundayBT.Size = New System.Drawing.Size(78, 20)
        Me.dtmSundayBT.TabIndex = 21
        '
        'chk24Hours
        '
        Me.chk24Hours.ActiveControl = False
        Me.chk24Hours.AllowNull = True
        Me.chk24Hours.AutoSize = True
        Me.chk24Hours.ChildControl = Nothing
        Me.chk24Hours.ControlName = Nothing
        Me.chk24Hours.ForceDisable = False
        Me.chk24Hours.IsReadOnly = False
        Me.chk24Hours.Location = New System.Drawing.Point(95, 26)
        Me.chk24Hours.Name = "chk24Hours"
        Me.chk24Hours.ReadOnly = False
        Me.chk24Hours.Reverse = False
        Me.chk24Hours.Size = New System.Drawing.Size(69, 17)
        Me.chk24Hours.TabIndex = 17
        Me.chk24Hours.Text = "24 Hours"
        Me.chk24Hours.UseVisualStyleBackColor = True
        '
        'chkSunday
        '
        Me.chkSunday.ActiveControl = False
        Me.chkSunday.AllowNull = True
        Me.chkSunday.AutoSize = True
        Me.chkSunday.ChildControl = Nothing
        Me.chkSunday.ControlName = Nothing
        Me.chkSunday.ForceDisable = False
        Me.chkSunday.IsReadOnly = False
        Me.chkSunday.Location = New System.Drawing.Point(13, 81)
        Me.chkSunday.Name = "chkSunday"
        Me.chkSunday.ReadOnly = False
        Me.chkSunday.Reverse = False
        Me.chkSunday.Size = New System.Drawing.Size(62, 17)
        Me.chkSunday.TabIndex = 20
        Me.chkSunday.Text = "Sunday"
        Me.chkSunday.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSunday.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.chkSunday.UseVisualStyleBackColor = True
        '
        'chkMonday
        '
        Me.chkMonday.ActiveControl = False
        Me.chkMonday.AllowNull = True
        Me.chkMonday.AutoSize = True
        Me.chkMonday.ChildControl = Nothing
        Me.chkMonday.ControlName = Nothing
        Me.chkMonday.ForceDisable = False
        Me.chkMonday.IsReadOnly = False
        Me.chkMonday.Location = New System.Drawing.Point(13, 108)
        Me.chkMonday.Name = "chkMonday"
        Me.chkMonday.ReadOnly = False
        Me.chkMonday.Reverse = False
        Me.chkMonday.Size = New System.Drawing.Size(64, 17)
        Me.chkMonday.TabIndex = 23
        Me.chkMonday.Text = "Monday"
        Me.chkMonday.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMonday.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.chkMonday.UseVisualStyleBackColor = True
        '
        'chkTuesday
        '
        Me.chkTuesday.ActiveControl = False
        Me.chkTuesday.AllowNull = True
        Me.chkTuesday.AutoSize = True
        Me.chkTuesday.ChildControl = Nothing
        Me.chkTuesday.ControlName = Nothing
        Me.chkTuesday.ForceDisable = False
        Me.chkTuesday.IsReadOnly = False
        Me.chkTuesday.Location = New System.Drawing.Point(13, 135)
        Me.chkTuesday.Name = "chkTuesday"
        Me.chkTuesday.ReadOnly = False
        Me.chkTuesday.Reverse = False
        Me.chkTuesday.Size = New System.Drawing.Size(67, 17)
        Me.chkTuesday.TabIndex = 26
        Me.chkTuesday.Text = "Tuesday"
        Me.chkTuesday.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTuesday.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.chkTuesday.UseVisualStyleBackColor = True
        '
        'chkWednesday
        '
        Me.chkWednesday.ActiveControl = False
        Me.chkWednesday.AllowNull = True
        Me.chkWednesday.AutoSize = True
        Me.chkWednesday.ChildControl = Nothing
        Me.chkWednesday.ControlName = Nothing
        Me.chkWednesday.ForceDisable = False
        Me.chkWednesday.IsReadOnly = False
        Me.chkWednesday.Location = New System.Drawing.Point(13, 162)
        Me.chkWednesday.Name = "chkWednesday"
        Me.chkWednesday.ReadOnly = False
        Me.chkWednesday.Reverse = False
        Me.chkWednesday.Size = New System.Drawing.Size(83, 17)
        Me.chkWednesday.TabIndex = 29
        Me.chkWednesday.Text = "Wednesday"
        Me.chkWednesday.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkWednesday.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.chkWednesday.UseVisualStyleBackColor = True
        '
        'chkThursday
        '
        Me.chkThursday.ActiveControl = False
        Me.chkThursday.AllowNull = True
        Me.chkThursday.AutoSize = True
        Me.chkThursday.ChildControl = Nothing
        Me.chkThursday.ControlName = Nothing
        Me.chkThursday.ForceDisable = False
        Me.chkThursday.IsReadOnly = False
        Me.chkThursday.Location = New System.Drawing.Point(13, 189)
        Me.chkThursday.Name = "chkThursday"
        Me.chkThursday.ReadOnly = False
        Me.chkThursday.Reverse = False
        Me.chkThursday.Size = New System.Drawing.Size(71, 17)
        Me.chkThursday.TabIndex = 32
        Me.chkThursday.Text = "Thursday"
        Me.chkThursday.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.chkThursday.UseVisualStyleBackColor = True
        '
        'chkFriday
        '
        Me.chkFriday.ActiveControl = False
        Me.chkFriday.AllowNull = True
        Me.chkFriday.AutoSize = True
        Me.chkFriday.ChildControl = Nothing
        Me.chkFriday.ControlName = Nothing
        Me.chkFriday.ForceDisable = False
        Me.chkFriday.IsReadOnly = False
        Me.chkFriday.Location = New System.Drawing.Point(13, 218)
        Me.chkFriday.Name = "chkFriday"
        Me.chkFriday.ReadOnly = False
        Me.chkFriday.Reverse = False
        Me.chkFriday.Size = New System.Drawing.Size(56, 17)
        Me.chkFriday.TabIndex = 35
        Me.chkFriday.Text = "Friday"
        Me.chkFriday.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFriday.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.chkFriday.UseVisualStyleBackColor = True
        '
        'chkSaturday
        '
        Me.chkSaturday.ActiveControl = False
        Me.chkSaturday.AllowNull = True
        Me.chkSaturday.AutoSize = True
        Me.chkSaturday.ChildControl = Nothing
        Me.chkSaturday.ControlName = Nothing
        Me.chkSaturday.ForceDisable = False
        Me.chkSaturday.IsReadOnly = False
        Me.chkSaturday.Location = New System.Drawing.Point(13, 243)
        Me.chkSaturday.Name = "chkSaturday"
        Me.chkSaturday.ReadOnly = False
        Me.chkSaturday.Reverse = False
        Me.chkSaturday.Size = New System.Drawing.Size(70, 17)
        Me.chkSaturday.TabIndex = 38
        Me.chkSaturday.Text = "Saturday"
        Me.chkSaturday.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSaturday.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.chkSaturday.UseVisualStyleBackColor = True
        '
        'chkAllDays
        '
        Me.chkAllDays.ActiveControl = False
        Me.chkAllDays.AllowNull = True
        Me.chkAllDays.AutoSize = True
        Me.chkAllDays.ChildControl = Nothing
        Me.chkAllDays.ControlName = Nothing
        Me.chkAllDays.ForceDisable = False
        Me.chkAllDays.IsReadOnly = False
        Me.chkAllDays.Location = New System.Drawing.Point(13, 54)
        Me.chkAllDays.Name = "chkAllDays"
        Me.chkAllDays.ReadOnly = False
        Me.chkAllDays.Reverse = False
        Me.chkAllDays.Size = New System.Drawing.Size(64, 17)
        Me.chkAllDays.TabIndex = 19
        Me.chkAllDays.Text = "All Days"
        Me.chkAllDays.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAllDays.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.chkAllDays.UseVisualStyleBackColor = True
        '
        'lblEndTime
        '
        Me.lblEndTime.Location = New System.Drawing.Point(192, 51)
        Me.lblEndTime.Name = "lblEndTime"
        Me.extBase.SetNeverResize(Me.lblEndTime, False)
        Me.extBase.SetRequired(Me.lblEndTime, False)
        Me.lblEndTime.Size = New System.Drawing.Size(59, 20)
        Me.lblEndTime.TabIndex = 23
        Me.lblEndTime.Text = "End Time"
        Me.lblEndTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblEndTime.UseMnemonic = False
        '
        'lblBeginTime
        '
        Me.lblBeginTime.Location = New System.Drawing.Point(95, 51)
        Me.lblBeginTime.Name = "lblBeginTime"
        Me.extBase.SetNeverResize(Me.lblBeginTime, False)
        Me.extBase.SetRequired(Me.lblBeginTime, False)
        Me.lblBeginTime.Size = New System.Drawing.Size(75, 20)
        Me.lblBeginTime.TabIndex = 22
        Me.lblBeginTime.Text = "Begin Time"
        Me.lblBeginTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBeginTime.UseMnemonic = False
        '
        'lblDays
        '
        Me.lblDays.Location = New System.Drawing.Point(13, 23)
        Me.lblDays.Name = "lblDays"
        Me.extBase.SetNeverResize(Me.lblDays, False)
        Me.extBase.SetRequired(Me.lblDays, False)
        Me.lblDays.Size = New System.Drawing.Size(47, 20)
        Me.lblDays.TabIndex = 70
        Me.lblDays.Text = "Days"
        Me.lblDays.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDays.UseMnemonic = False
        '
        'chkSameEachDay
        '
        Me.chkSameEachDay.ActiveControl = False
        Me.chkSameEachDay.AllowNull = True
        Me.chkSameEachDay.AutoSize = True
        Me.chkSameEachDay.ChildControl = Nothing
        Me.chkSameEachDay.ControlName = Nothing
        Me.chkSameEachDay.ForceDisable = False
        Me.chkSameEachDay.IsReadOnly = False
        Me.chkSameEachDay.Location = New System.Drawing.Point(170, 26)
        Me.chkSameEachDay.Name = "chkSameEachDay"
        Me.chkSameEachDay.ReadOnly = False
        Me.chkSameEachDay.Reverse = False
        Me.chkSameEachDay.Size = New System.Drawing.Size(100, 17)
        Me.chkSameEachDay.TabIndex = 18
        Me.chkSameEachDay.Text = "Same Each Day"
        Me.chkSameEachDay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSameEachDay.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.chkSameEachDay.UseVisualStyleBackColor = True
        '
        'bsVendorOperations
        '
        Me.bsVendorOperations.DataMember = "cVendorOperationsList"
        Me.bsVendorOperations.DataSource = Me.bsVendor
        '
        'bsVendor
        '
        Me.bsVendor.DataMember = "cVendorList"
        Me.bsVendor.DataSource = GetType(TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorDatasetEntity)
        '
        'grpAutomatedClearingHouse
        '
        Me.grpAutomatedClearingHouse.Controls.Add(Me.lblInAch)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.lblAccountType)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.cboAccountType)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.chkParticipatingInACHTrans)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.cboACHDataToUse)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.txtAccountNumber)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.txtRoutingNumber)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.txtBankName)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.lblRoutingNumber)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.lblAccountNumber)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.lblACHDataToUse)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.lblBankName)
        Me.grpAutomatedClearingHouse.Location = New System.Drawing.Point(409, 229)
        Me.grpAutomatedClearingHouse.Name = "grpAutomatedClearingHouse"
        Me.grpAutomatedClearingHouse.Size = New System.Drawing.Size(369, 210)
        Me.grpAutomatedClearingHouse.TabIndex = 91
        Me.grpAutomatedClearingHouse.TabStop = False
        Me.grpAutomatedClearingHouse.Text = "Automated Clearing House"
        '
        'lblInAch
        '
        Me.lblInAch.AutoSize = True
        Me.lblInAch.Location = New System.Drawing.Point(18, 32)
        Me.lblInAch.Name = "lblInAch"
        Me.extBase.SetNeverResize(Me.lblInAch, False)
        Me.extBase.SetRequired(Me.lblInAch, False)
        Me.lblInAch.Size = New System.Drawing.Size(167, 13)
        Me.lblInAch.TabIndex = 95
        Me.lblInAch.Text = "Participating In ACH Transactions"
        Me.lblInAch.UseMnemonic = False
        '
        'lblAccountType
        '
        Me.lblAccountType.Location = New System.Drawing.Point(91, 176)
        Me.lblAccountType.Name = "lblAccountType"
        Me.extBase.SetNeverResize(Me.lblAccountType, False)
        Me.extBase.SetRequired(Me.lblAccountType, False)
        Me.lblAccountType.Size = New System.Drawing.Size(92, 20)
        Me.lblAccountType.TabIndex = 94
        Me.lblAccountType.Text = "Account Type"
        Me.lblAccountType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAccountType.UseMnemonic = False
        '
        'cboAccountType
        '
        Me.cboAccountType.AllowNull = False
        Me.cboAccountType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAccountType.Enabled = False
        Me.cboAccountType.FormattingEnabled = True
        Me.cboAccountType.Location = New System.Drawing.Point(189, 175)
        Me.cboAccountType.MyActiveList = Nothing
        Me.cboAccountType.MyList = Nothing
        Me.cboAccountType.Name = "cboAccountType"
        Me.cboAccountType.ReadOnly = False
        Me.cboAccountType.Size = New System.Drawing.Size(153, 21)
        Me.cboAccountType.TabIndex = 46
        Me.cboAccountType.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'chkParticipatingInACHTrans
        '
        Me.chkParticipatingInACHTrans.ActiveControl = False
        Me.chkParticipatingInACHTrans.AllowNull = True
        Me.chkParticipatingInACHTrans.AutoSize = True
        Me.chkParticipatingInACHTrans.ChildControl = Nothing
        Me.chkParticipatingInACHTrans.ControlName = Nothing
        Me.chkParticipatingInACHTrans.ForceDisable = False
        Me.chkParticipatingInACHTrans.IsReadOnly = False
        Me.chkParticipatingInACHTrans.Location = New System.Drawing.Point(189, 32)
        Me.chkParticipatingInACHTrans.Name = "chkParticipatingInACHTrans"
        Me.chkParticipatingInACHTrans.ReadOnly = False
        Me.chkParticipatingInACHTrans.Reverse = False
        Me.chkParticipatingInACHTrans.Size = New System.Drawing.Size(15, 14)
        Me.chkParticipatingInACHTrans.TabIndex = 41
        Me.chkParticipatingInACHTrans.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkParticipatingInACHTrans.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.chkParticipatingInACHTrans.UseVisualStyleBackColor = True
        '
        'cboACHDataToUse
        '
        Me.cboACHDataToUse.AllowNull = False
        Me.cboACHDataToUse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboACHDataToUse.FormattingEnabled = True
        Me.cboACHDataToUse.Location = New System.Drawing.Point(189, 58)
        Me.cboACHDataToUse.MyActiveList = Nothing
        Me.cboACHDataToUse.MyList = Nothing
        Me.cboACHDataToUse.Name = "cboACHDataToUse"
        Me.cboACHDataToUse.ReadOnly = False
        Me.cboACHDataToUse.Size = New System.Drawing.Size(153, 21)
        Me.cboACHDataToUse.TabIndex = 42
        Me.cboACHDataToUse.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'txtAccountNumber
        '
        Me.extBase.SetCanBeNegative(Me.txtAccountNumber, False)
        Me.extBase.SetIntegerLength(Me.txtAccountNumber, CType(0, Byte))
        Me.txtAccountNumber.Location = New System.Drawing.Point(189, 149)
        Me.txtAccountNumber.MaxLength = 17
        Me.txtAccountNumber.Name = "txtAccountNumber"
        Me.txtAccountNumber.Size = New System.Drawing.Size(153, 20)
        Me.txtAccountNumber.TabIndex = 45
        Me.extBase.SetValueType(Me.txtAccountNumber, TALMEBEX.Infrastructure.Control.AcceptedType.String)
        '
        'txtRoutingNumber
        '
        Me.extBase.SetCanBeNegative(Me.txtRoutingNumber, False)
        Me.extBase.SetIntegerLength(Me.txtRoutingNumber, CType(0, Byte))
        Me.txtRoutingNumber.Location = New System.Drawing.Point(189, 123)
        Me.txtRoutingNumber.MaxLength = 9
        Me.txtRoutingNumber.Name = "txtRoutingNumber"
        Me.txtRoutingNumber.Size = New System.Drawing.Size(153, 20)
        Me.txtRoutingNumber.TabIndex = 44
        Me.extBase.SetValueType(Me.txtRoutingNumber, TALMEBEX.Infrastructure.Control.AcceptedType.NonZeroInteger)
        '
        'txtBankName
        '
        Me.extBase.SetCanBeNegative(Me.txtBankName, False)
        Me.extBase.SetIntegerLength(Me.txtBankName, CType(0, Byte))
        Me.txtBankName.Location = New System.Drawing.Point(189, 97)
        Me.txtBankName.MaxLength = 30
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.Size = New System.Drawing.Size(153, 20)
        Me.txtBankName.TabIndex = 43
        Me.extBase.SetValueType(Me.txtBankName, TALMEBEX.Infrastructure.Control.AcceptedType.String)
        '
        'lblRoutingNumber
        '
        Me.lblRoutingNumber.Location = New System.Drawing.Point(91, 122)
        Me.lblRoutingNumber.Name = "lblRoutingNumber"
        Me.extBase.SetNeverResize(Me.lblRoutingNumber, False)
        Me.extBase.SetRequired(Me.lblRoutingNumber, False)
        Me.lblRoutingNumber.Size = New System.Drawing.Size(92, 20)
        Me.lblRoutingNumber.TabIndex = 91
        Me.lblRoutingNumber.Text = "Routing Number"
        Me.lblRoutingNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRoutingNumber.UseMnemonic = False
        '
        'lblAccountNumber
        '
        Me.lblAccountNumber.Location = New System.Drawing.Point(91, 149)
        Me.lblAccountNumber.Name = "lblAccountNumber"
        Me.extBase.SetNeverResize(Me.lblAccountNumber, False)
        Me.extBase.SetRequired(Me.lblAccountNumber, False)
        Me.lblAccountNumber.Size = New System.Drawing.Size(92, 20)
        Me.lblAccountNumber.TabIndex = 92
        Me.lblAccountNumber.Text = "Account Number"
        Me.lblAccountNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAccountNumber.UseMnemonic = False
        '
        'lblACHDataToUse
        '
        Me.lblACHDataToUse.AutoSize = True
        Me.lblACHDataToUse.Location = New System.Drawing.Point(95, 61)
        Me.lblACHDataToUse.Name = "lblACHDataToUse"
        Me.extBase.SetNeverResize(Me.lblACHDataToUse, False)
        Me.extBase.SetRequired(Me.lblACHDataToUse, False)
        Me.lblACHDataToUse.Size = New System.Drawing.Size(88, 13)
        Me.lblACHDataToUse.TabIndex = 89
        Me.lblACHDataToUse.Text = "ACH Data to Use"
        Me.lblACHDataToUse.UseMnemonic = False
        '
        'lblBankName
        '
        Me.lblBankName.Location = New System.Drawing.Point(91, 95)
        Me.lblBankName.Name = "lblBankName"
        Me.extBase.SetNeverResize(Me.lblBankName, False)
        Me.extBase.SetRequired(Me.lblBankName, False)
        Me.lblBankName.Size = New System.Drawing.Size(92, 20)
        Me.lblBankName.TabIndex = 90
        Me.lblBankName.Text = "Bank Name"
        Me.lblBankName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBankName.UseMnemonic = False
        '
        'chkPrintPriceSurveys
        '
        Me.chkPrintPriceSurveys.ActiveControl = False
        Me.chkPrintPriceSurveys.AllowNull = True
        Me.chkPrintPriceSurveys.AutoSize = True
        Me.chkPrintPriceSurveys.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPrintPriceSurveys.ChildControl = Nothing
        Me.chkPrintPriceSurveys.ControlName = Nothing
        Me.chkPrintPriceSurveys.ForceDisable = False
        Me.chkPrintPriceSurveys.IsReadOnly = False
        Me.chkPrintPriceSurveys.Location = New System.Drawing.Point(353, 145)
        Me.chkPrintPriceSurveys.Name = "chkPrintPriceSurveys"
        Me.chkPrintPriceSurveys.ReadOnly = False
        Me.chkPrintPriceSurveys.Reverse = False
        Me.chkPrintPriceSurveys.Size = New System.Drawing.Size(116, 17)
        Me.chkPrintPriceSurveys.TabIndex = 11
        Me.chkPrintPriceSurveys.Text = "Print Price Surveys"
        Me.chkPrintPriceSurveys.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPrintPriceSurveys.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.chkPrintPriceSurveys.UseVisualStyleBackColor = True
        '
        'txtBusinessLicenseNo
        '
        Me.extBase.SetCanBeNegative(Me.txtBusinessLicenseNo, False)
        Me.extBase.SetIntegerLength(Me.txtBusinessLicenseNo, CType(0, Byte))
        Me.txtBusinessLicenseNo.Location = New System.Drawing.Point(369, 62)
        Me.txtBusinessLicenseNo.MaxLength = 30
        Me.txtBusinessLicenseNo.Name = "txtBusinessLicenseNo"
        Me.txtBusinessLicenseNo.Size = New System.Drawing.Size(100, 20)
        Me.txtBusinessLicenseNo.TabIndex = 2
        Me.extBase.SetValueType(Me.txtBusinessLicenseNo, TALMEBEX.Infrastructure.Control.AcceptedType.String)
        '
        'txtEBTLanes
        '
        Me.extBase.SetCanBeNegative(Me.txtEBTLanes, False)
        Me.extBase.SetIntegerLength(Me.txtEBTLanes, CType(0, Byte))
        Me.txtEBTLanes.Location = New System.Drawing.Point(598, 117)
        Me.txtEBTLanes.MaxLength = 2
        Me.txtEBTLanes.Name = "txtEBTLanes"
        Me.txtEBTLanes.Size = New System.Drawing.Size(39, 20)
        Me.txtEBTLanes.TabIndex = 9
        Me.extBase.SetValueType(Me.txtEBTLanes, TALMEBEX.Infrastructure.Control.AcceptedType.NonZeroInteger)
        '
        'txtFoodStampID
        '
        Me.extBase.SetCanBeNegative(Me.txtFoodStampID, False)
        Me.extBase.SetIntegerLength(Me.txtFoodStampID, CType(0, Byte))
        Me.txtFoodStampID.Location = New System.Drawing.Point(598, 65)
        Me.txtFoodStampID.MaxLength = 7
        Me.txtFoodStampID.Name = "txtFoodStampID"
        Me.txtFoodStampID.Size = New System.Drawing.Size(180, 20)
        Me.txtFoodStampID.TabIndex = 3
        Me.extBase.SetValueType(Me.txtFoodStampID, TALMEBEX.Infrastructure.Control.AcceptedType.NonZeroInteger)
        '
        'lblBusinessState
        '
        Me.lblBusinessState.AutoSize = True
        Me.lblBusinessState.Location = New System.Drawing.Point(286, 92)
        Me.lblBusinessState.Name = "lblBusinessState"
        Me.extBase.SetNeverResize(Me.lblBusinessState, False)
        Me.extBase.SetRequired(Me.lblBusinessState, False)
        Me.lblBusinessState.Size = New System.Drawing.Size(77, 13)
        Me.lblBusinessState.TabIndex = 82
        Me.lblBusinessState.Text = "Business State"
        Me.lblBusinessState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBusinessState.UseMnemonic = False
        '
        'lblEBTLanes
        '
        Me.lblEBTLanes.AutoSize = True
        Me.lblEBTLanes.Location = New System.Drawing.Point(525, 122)
        Me.lblEBTLanes.Name = "lblEBTLanes"
        Me.extBase.SetNeverResize(Me.lblEBTLanes, False)
        Me.extBase.SetRequired(Me.lblEBTLanes, False)
        Me.lblEBTLanes.Size = New System.Drawing.Size(67, 13)
        Me.lblEBTLanes.TabIndex = 86
        Me.lblEBTLanes.Text = "# EBT Lanes"
        Me.lblEBTLanes.UseMnemonic = False
        '
        'lblBusinessLicenseNo
        '
        Me.lblBusinessLicenseNo.AutoSize = True
        Me.lblBusinessLicenseNo.Location = New System.Drawing.Point(257, 66)
        Me.lblBusinessLicenseNo.Name = "lblBusinessLicenseNo"
        Me.extBase.SetNeverResize(Me.lblBusinessLicenseNo, False)
        Me.extBase.SetRequired(Me.lblBusinessLicenseNo, False)
        Me.lblBusinessLicenseNo.Size = New System.Drawing.Size(106, 13)
        Me.lblBusinessLicenseNo.TabIndex = 81
        Me.lblBusinessLicenseNo.Text = "Business License No."
        Me.lblBusinessLicenseNo.UseMnemonic = False
        '
        'lblBusinessYearEnd
        '
        Me.lblBusinessYearEnd.AutoSize = True
        Me.lblBusinessYearEnd.Location = New System.Drawing.Point(46, 94)
        Me.lblBusinessYearEnd.Name = "lblBusinessYearEnd"
        Me.extBase.SetNeverResize(Me.lblBusinessYearEnd, False)
        Me.extBase.SetRequired(Me.lblBusinessYearEnd, False)
        Me.lblBusinessYearEnd.Size = New System.Drawing.Size(94, 13)
        Me.lblBusinessYearEnd.TabIndex = 80
        Me.lblBusinessYearEnd.Text = "Business Year End"
        Me.lblBusinessYearEnd.UseMnemonic = False
        '
        'lblTIPVendorType
        '
        Me.lblTIPVendorType.ForeColor = System.Drawing.Color.Red
        Me.lblTIPVendorType.Location = New System.Drawing.Point(496, 89)
        Me.lblTIPVendorType.Name = "lblTIPVendorType"
        Me.extBase.SetNeverResize(Me.lblTIPVendorType, False)
        Me.extBase.SetRequired(Me.lblTIPVendorType, True)
        Me.lblTIPVendorType.Size = New System.Drawing.Size(96, 20)
        Me.lblTIPVendorType.TabIndex = 85
        Me.lblTIPVendorType.Text = "*TIP Vendor Type"
        Me.lblTIPVendorType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTIPVendorType.UseMnemonic = False
        '
        'lblBusinessYearStart
        '
        Me.lblBusinessYearStart.AutoSize = True
        Me.lblBusinessYearStart.Location = New System.Drawing.Point(40, 66)
        Me.lblBusinessYearStart.Name = "lblBusinessYearStart"
        Me.extBase.SetNeverResize(Me.lblBusinessYearStart, False)
        Me.extBase.SetRequired(Me.lblBusinessYearStart, False)
        Me.lblBusinessYearStart.Size = New System.Drawing.Size(100, 13)
        Me.lblBusinessYearStart.TabIndex = 79
        Me.lblBusinessYearStart.Text = "Business Year Start"
        Me.lblBusinessYearStart.UseMnemonic = False
        '
        'foodStampIDLabel
        '
        Me.foodStampIDLabel.Location = New System.Drawing.Point(472, 64)
        Me.foodStampIDLabel.Name = "foodStampIDLabel"
        Me.extBase.SetNeverResize(Me.foodStampIDLabel, False)
        Me.extBase.SetRequired(Me.foodStampIDLabel, False)
        Me.foodStampIDLabel.Size = New System.Drawing.Size(120, 20)
        Me.foodStampIDLabel.TabIndex = 84
        Me.foodStampIDLabel.Text = "Food Stamp ID"
        Me.foodStampIDLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.foodStampIDLabel.UseMnemonic = False
        '
        'lblScanners
        '
        Me.lblScanners.ForeColor = System.Drawing.Color.Red
        Me.lblScanners.Location = New System.Drawing.Point(476, 144)
        Me.lblScanners.Name = "lblScanners"
        Me.extBase.SetNeverResize(Me.lblScanners, False)
        Me.extBase.SetRequired(Me.lblScanners, True)
        Me.lblScanners.Size = New System.Drawing.Size(116, 21)
        Me.lblScanners.TabIndex = 87
        Me.lblScanners.Text = "*Vendor Has Scanners"
        Me.lblScanners.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblScanners.UseMnemonic = False
        '
        'scanWICFoodsLabel
        '
        Me.scanWICFoodsLabel.Location = New System.Drawing.Point(464, 171)
        Me.scanWICFoodsLabel.Name = "scanWICFoodsLabel"
        Me.extBase.SetNeverResize(Me.scanWICFoodsLabel, False)
        Me.extBase.SetRequired(Me.scanWICFoodsLabel, False)
        Me.scanWICFoodsLabel.Size = New System.Drawing.Size(128, 20)
        Me.scanWICFoodsLabel.TabIndex = 88
        Me.scanWICFoodsLabel.Text = "Scanners ID WIC Foods"
        Me.scanWICFoodsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.scanWICFoodsLabel.UseMnemonic = False
        '
        'dtmBusinessYearStart
        '
        Me.dtmBusinessYearStart.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.DateOnly
        Me.dtmBusinessYearStart.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmBusinessYearStart.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmBusinessYearStart.CanBeNull = True
        Me.dtmBusinessYearStart.CustomFormat = "MM/dd/yyyy"
        Me.dtmBusinessYearStart.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmBusinessYearStart.DateOnly = New Date(CType(0, Long))
        Me.dtmBusinessYearStart.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateOnly
        Me.dtmBusinessYearStart.IncompleteDate = False
        Me.dtmBusinessYearStart.Location = New System.Drawing.Point(146, 63)
        Me.dtmBusinessYearStart.Margin = New System.Windows.Forms.Padding(4)
        Me.dtmBusinessYearStart.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmBusinessYearStart.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmBusinessYearStart.Name = "dtmBusinessYearStart"
        Me.dtmBusinessYearStart.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmBusinessYearStart.Offset = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("-05:00:00"))
        Me.dtmBusinessYearStart.ReadOnly = False
        Me.dtmBusinessYearStart.Size = New System.Drawing.Size(95, 20)
        Me.dtmBusinessYearStart.SuppressValidation = False
        Me.dtmBusinessYearStart.TabIndex = 1
        Me.dtmBusinessYearStart.UseTime = False
        Me.dtmBusinessYearStart.UseUTC = False
        Me.dtmBusinessYearStart.UsingShortDate = False
        Me.dtmBusinessYearStart.Value = New Date(CType(0, Long))
        '
        'dtmBusinessYearEnd
        '
        Me.dtmBusinessYearEnd.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.DateOnly
        Me.dtmBusinessYearEnd.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmBusinessYearEnd.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmBusinessYearEnd.CanBeNull = True
        Me.dtmBusinessYearEnd.CustomFormat = "MM/dd/yyyy"
        Me.dtmBusinessYearEnd.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmBusinessYearEnd.DateOnly = New Date(CType(0, Long))
        Me.dtmBusinessYearEnd.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateOnly
        Me.dtmBusinessYearEnd.Enabled = False
        Me.dtmBusinessYearEnd.IncompleteDate = False
        Me.dtmBusinessYearEnd.Location = New System.Drawing.Point(146, 91)
        Me.dtmBusinessYearEnd.Margin = New System.Windows.Forms.Padding(4)
        Me.dtmBusinessYearEnd.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmBusinessYearEnd.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmBusinessYearEnd.Name = "dtmBusinessYearEnd"
        Me.dtmBusinessYearEnd.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmBusinessYearEnd.Offset = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("-05:00:00"))
        Me.dtmBusinessYearEnd.ReadOnly = False
        Me.dtmBusinessYearEnd.Size = New System.Drawing.Size(95, 20)
        Me.dtmBusinessYearEnd.SuppressValidation = False
        Me.dtmBusinessYearEnd.TabIndex = 4
        Me.dtmBusinessYearEnd.UseTime = False
        Me.dtmBusinessYearEnd.UseUTC = False
        Me.dtmBusinessYearEnd.UsingShortDate = False
        Me.dtmBusinessYearEnd.Value = New Date(CType(0, Long))
        '
        'cboForwardingInstitution
        '
        Me.cboForwardingInstitution.AllowNull = False
        Me.cboForwardingInstitution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboForwardingInstitution.FormattingEnabled = True
        Me.cboForwardingInstitution.Location = New System.Drawing.Point(146, 118)
        Me.cboForwardingInstitution.MyActiveList = Nothing
        Me.cboForwardingInstitution.MyList = Nothing
        Me.cboForwardingInstitution.Name = "cboForwardingInstitution"
        Me.cboForwardingInstitution.ReadOnly = False
        Me.cboForwardingInstitution.Size = New System.Drawing.Size(160, 21)
        Me.cboForwardingInstitution.TabIndex = 7
        Me.cboForwardingInstitution.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'cboAcquiringInstitution
        '
        Me.cboAcquiringInstitution.AllowNull = False
        Me.cboAcquiringInstitution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAcquiringInstitution.FormattingEnabled = True
        Me.cboAcquiringInstitution.Location = New System.Drawing.Point(146, 145)
        Me.cboAcquiringInstitution.MyActiveList = Nothing
        Me.cboAcquiringInstitution.MyList = Nothing
        Me.cboAcquiringInstitution.Name = "cboAcquiringInstitution"
        Me.cboAcquiringInstitution.ReadOnly = False
        Me.cboAcquiringInstitution.Size = New System.Drawing.Size(160, 21)
        Me.cboAcquiringInstitution.TabIndex = 10
        Me.cboAcquiringInstitution.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'lblForwardingInstitution
        '
        Me.lblForwardingInstitution.AutoSize = True
        Me.lblForwardingInstitution.Location = New System.Drawing.Point(26, 119)
        Me.lblForwardingInstitution.Name = "lblForwardingInstitution"
        Me.extBase.SetNeverResize(Me.lblForwardingInstitution, False)
        Me.extBase.SetRequired(Me.lblForwardingInstitution, False)
        Me.lblForwardingInstitution.Size = New System.Drawing.Size(113, 13)
        Me.lblForwardingInstitution.TabIndex = 80
        Me.lblForwardingInstitution.Text = "Forwarding Institution"
        Me.lblForwardingInstitution.UseMnemonic = False
        '
        'lblAcquiringInstitution
        '
        Me.lblAcquiringInstitution.AutoSize = True
        Me.lblAcquiringInstitution.Location = New System.Drawing.Point(38, 147)
        Me.lblAcquiringInstitution.Name = "lblAcquiringInstitution"
        Me.extBase.SetNeverResize(Me.lblAcquiringInstitution, False)
        Me.extBase.SetRequired(Me.lblAcquiringInstitution, False)
        Me.lblAcquiringInstitution.Size = New System.Drawing.Size(103, 13)
        Me.lblAcquiringInstitution.TabIndex = 80
        Me.lblAcquiringInstitution.Text = "Acquiring Institution"
        Me.lblAcquiringInstitution.UseMnemonic = False
        '
        'lblTimeZone
        '
        Me.lblTimeZone.AutoSize = True
        Me.lblTimeZone.ForeColor = System.Drawing.Color.Red
        Me.lblTimeZone.Location = New System.Drawing.Point(83, 173)
        Me.lblTimeZone.Name = "lblTimeZone"
        Me.extBase.SetNeverResize(Me.lblTimeZone, False)
        Me.extBase.SetRequired(Me.lblTimeZone, True)
        Me.lblTimeZone.Size = New System.Drawing.Size(62, 13)
        Me.lblTimeZone.TabIndex = 404
        Me.lblTimeZone.Text = "*Time Zone"
        Me.lblTimeZone.UseMnemonic = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(464, 198)
        Me.Label1.Name = "Label1"
        Me.extBase.SetNeverResize(Me.Label1, False)
        Me.extBase.SetRequired(Me.Label1, False)
        Me.Label1.Size = New System.Drawing.Size(128, 20)
        Me.Label1.TabIndex = 406
        Me.Label1.Text = "ECR System"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.UseMnemonic = False
        '
        'lblAPLType
        '
        Me.lblAPLType.AutoSize = True
        Me.lblAPLType.ForeColor = System.Drawing.Color.Red
        Me.lblAPLType.Location = New System.Drawing.Point(311, 118)
        Me.lblAPLType.Name = "lblAPLType"
        Me.extBase.SetNeverResize(Me.lblAPLType, False)
        Me.extBase.SetRequired(Me.lblAPLType, True)
        Me.lblAPLType.Size = New System.Drawing.Size(58, 13)
        Me.lblAPLType.TabIndex = 407
        Me.lblAPLType.Text = "*APL Type"
        Me.lblAPLType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAPLType.UseMnemonic = False
        '
        'lblFoodDelivery
        '
        Me.lblFoodDelivery.ForeColor = System.Drawing.Color.Red
        Me.lblFoodDelivery.Location = New System.Drawing.Point(13, 494)
        Me.lblFoodDelivery.Name = "lblFoodDelivery"
        Me.extBase.SetNeverResize(Me.lblFoodDelivery, False)
        Me.extBase.SetRequired(Me.lblFoodDelivery, True)
        Me.lblFoodDelivery.Size = New System.Drawing.Size(129, 13)
        Me.lblFoodDelivery.TabIndex = 411
        Me.lblFoodDelivery.Text = "*Food Delivery Method"
        Me.lblFoodDelivery.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFoodDelivery.UseMnemonic = False
        '
        'lblRetailCategory
        '
        Me.lblRetailCategory.ForeColor = System.Drawing.Color.Red
        Me.lblRetailCategory.Location = New System.Drawing.Point(39, 518)
        Me.lblRetailCategory.Name = "lblRetailCategory"
        Me.extBase.SetNeverResize(Me.lblRetailCategory, False)
        Me.extBase.SetRequired(Me.lblRetailCategory, True)
        Me.lblRetailCategory.Size = New System.Drawing.Size(103, 13)
        Me.lblRetailCategory.TabIndex = 413
        Me.lblRetailCategory.Text = "*Retail Category"
        Me.lblRetailCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRetailCategory.UseMnemonic = False
        '
        'lblContractor
        '
        Me.lblContractor.Location = New System.Drawing.Point(6, 118)
        Me.lblContractor.Name = "lblContractor"
        Me.extBase.SetNeverResize(Me.lblContractor, False)
        Me.extBase.SetRequired(Me.lblContractor, False)
        Me.lblContractor.Size = New System.Drawing.Size(103, 13)
        Me.lblContractor.TabIndex = 417
        Me.lblContractor.Text = "Contractor Name"
        Me.lblContractor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblContractor.UseMnemonic = False
        '
        'txtContractor
        '
        Me.extBase.SetCanBeNegative(Me.txtContractor, False)
        Me.extBase.SetIntegerLength(Me.txtContractor, CType(0, Byte))
        Me.txtContractor.Location = New System.Drawing.Point(114, 113)
        Me.txtContractor.MaxLength = 40
        Me.txtContractor.Name = "txtContractor"
        Me.txtContractor.Size = New System.Drawing.Size(249, 20)
        Me.txtContractor.TabIndex = 4
        Me.extBase.SetValueType(Me.txtContractor, TALMEBEX.Infrastructure.Control.AcceptedType.String)
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'chkVersion4
        '
        Me.chkVersion4.ActiveControl = False
        Me.chkVersion4.AllowNull = True
        Me.chkVersion4.AutoSize = True
        Me.chkVersion4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVersion4.ChildControl = Nothing
        Me.chkVersion4.ControlName = Nothing
        Me.chkVersion4.ForceDisable = False
        Me.chkVersion4.IsReadOnly = False
        Me.chkVersion4.Location = New System.Drawing.Point(399, 172)
        Me.chkVersion4.Name = "chkVersion4"
        Me.chkVersion4.ReadOnly = False
        Me.chkVersion4.Reverse = False
        Me.chkVersion4.Size = New System.Drawing.Size(70, 17)
        Me.chkVersion4.TabIndex = 14
        Me.chkVersion4.Text = "Version 4"
        Me.chkVersion4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVersion4.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.chkVersion4.UseVisualStyleBackColor = True
        '
        'cboTimeZone
        '
        Me.cboTimeZone.AllowNull = False
        Me.cboTimeZone.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTimeZone.FormattingEnabled = True
        Me.cboTimeZone.Location = New System.Drawing.Point(146, 172)
        Me.cboTimeZone.MyActiveList = Nothing
        Me.cboTimeZone.MyList = Nothing
        Me.cboTimeZone.Name = "cboTimeZone"
        Me.cboTimeZone.ReadOnly = False
        Me.cboTimeZone.Size = New System.Drawing.Size(230, 21)
        Me.cboTimeZone.TabIndex = 13
        Me.cboTimeZone.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'cboECRSystem
        '
        Me.cboECRSystem.AllowNull = False
        Me.cboECRSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboECRSystem.FormattingEnabled = True
        Me.cboECRSystem.Location = New System.Drawing.Point(598, 197)
        Me.cboECRSystem.MyActiveList = Nothing
        Me.cboECRSystem.MyList = Nothing
        Me.cboECRSystem.Name = "cboECRSystem"
        Me.cboECRSystem.ReadOnly = False
        Me.cboECRSystem.Size = New System.Drawing.Size(180, 21)
        Me.cboECRSystem.TabIndex = 16
        Me.cboECRSystem.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'cboAPLType
        '
        Me.cboAPLType.AllowNull = False
        Me.cboAPLType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAPLType.FormattingEnabled = True
        Me.cboAPLType.Location = New System.Drawing.Point(369, 117)
        Me.cboAPLType.MyActiveList = Nothing
        Me.cboAPLType.MyList = Nothing
        Me.cboAPLType.Name = "cboAPLType"
        Me.cboAPLType.ReadOnly = False
        Me.cboAPLType.Size = New System.Drawing.Size(100, 21)
        Me.cboAPLType.TabIndex = 8
        Me.cboAPLType.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'grpOnlineOptions
        '
        Me.grpOnlineOptions.Controls.Add(Me.lblContractor)
        Me.grpOnlineOptions.Controls.Add(Me.txtContractor)
        Me.grpOnlineOptions.Controls.Add(Me.chkDelivery)
        Me.grpOnlineOptions.Controls.Add(Me.chkCashier)
        Me.grpOnlineOptions.Controls.Add(Me.chkInternet)
        Me.grpOnlineOptions.Controls.Add(Me.chkInstoreCurb)
        Me.grpOnlineOptions.Location = New System.Drawing.Point(409, 468)
        Me.grpOnlineOptions.Name = "grpOnlineOptions"
        Me.grpOnlineOptions.Size = New System.Drawing.Size(369, 144)
        Me.grpOnlineOptions.TabIndex = 419
        Me.grpOnlineOptions.TabStop = False
        Me.grpOnlineOptions.Text = "Online Ordering Options"
        '
        'chkDelivery
        '
        Me.chkDelivery.ActiveControl = False
        Me.chkDelivery.AllowNull = True
        Me.chkDelivery.AutoSize = True
        Me.chkDelivery.ChildControl = Nothing
        Me.chkDelivery.ControlName = Nothing
        Me.chkDelivery.ForceDisable = False
        Me.chkDelivery.IsReadOnly = False
        Me.chkDelivery.Location = New System.Drawing.Point(7, 43)
        Me.chkDelivery.Name = "chkDelivery"
        Me.chkDelivery.ReadOnly = False
        Me.chkDelivery.Reverse = False
        Me.chkDelivery.Size = New System.Drawing.Size(65, 17)
        Me.chkDelivery.TabIndex = 1
        Me.chkDelivery.Text = "Delivery"
        Me.chkDelivery.UseVisualStyleBackColor = True
        '
        'chkCashier
        '
        Me.chkCashier.ActiveControl = False
        Me.chkCashier.AllowNull = True
        Me.chkCashier.AutoSize = True
        Me.chkCashier.ChildControl = Nothing
        Me.chkCashier.ControlName = Nothing
        Me.chkCashier.ForceDisable = False
        Me.chkCashier.IsReadOnly = False
        Me.chkCashier.Location = New System.Drawing.Point(7, 66)
        Me.chkCashier.Name = "chkCashier"
        Me.chkCashier.ReadOnly = False
        Me.chkCashier.Reverse = False
        Me.chkCashier.Size = New System.Drawing.Size(209, 17)
        Me.chkCashier.TabIndex = 2
        Me.chkCashier.Text = "Transaction in the presence of cashier"
        Me.chkCashier.UseVisualStyleBackColor = True
        '
        'chkInternet
        '
        Me.chkInternet.ActiveControl = False
        Me.chkInternet.AllowNull = True
        Me.chkInternet.AutoSize = True
        Me.chkInternet.ChildControl = Nothing
        Me.chkInternet.ControlName = Nothing
        Me.chkInternet.ForceDisable = False
        Me.chkInternet.IsReadOnly = False
        Me.chkInternet.Location = New System.Drawing.Point(7, 89)
        Me.chkInternet.Name = "chkInternet"
        Me.chkInternet.ReadOnly = False
        Me.chkInternet.Reverse = False
        Me.chkInternet.Size = New System.Drawing.Size(125, 17)
        Me.chkInternet.TabIndex = 3
        Me.chkInternet.Text = "Internet Transaction"
        Me.chkInternet.UseVisualStyleBackColor = True
        '
        'chkInstoreCurb
        '
        Me.chkInstoreCurb.ActiveControl = False
        Me.chkInstoreCurb.AllowNull = True
        Me.chkInstoreCurb.AutoSize = True
        Me.chkInstoreCurb.ChildControl = Nothing
        Me.chkInstoreCurb.ControlName = Nothing
        Me.chkInstoreCurb.ForceDisable = False
        Me.chkInstoreCurb.IsReadOnly = False
        Me.chkInstoreCurb.Location = New System.Drawing.Point(7, 20)
        Me.chkInstoreCurb.Name = "chkInstoreCurb"
        Me.chkInstoreCurb.ReadOnly = False
        Me.chkInstoreCurb.Reverse = False
        Me.chkInstoreCurb.Size = New System.Drawing.Size(154, 17)
        Me.chkInstoreCurb.TabIndex = 0
        Me.chkInstoreCurb.Text = "In-store or curbside pickup"
        Me.chkInstoreCurb.UseVisualStyleBackColor = True
        '
        'cboFoodDelivery
        '
        Me.cboFoodDelivery.AllowNull = False
        Me.cboFoodDelivery.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFoodDelivery.FormattingEnabled = True
        Me.cboFoodDelivery.Location = New System.Drawing.Point(146, 489)
        Me.cboFoodDelivery.MyActiveList = Nothing
        Me.cboFoodDelivery.MyList = Nothing
        Me.cboFoodDelivery.Name = "cboFoodDelivery"
        Me.cboFoodDelivery.ReadOnly = False
        Me.cboFoodDelivery.Size = New System.Drawing.Size(222, 21)
        Me.cboFoodDelivery.TabIndex = 410
        Me.cboFoodDelivery.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'cboRetailCategory
        '
        Me.cboRetailCategory.AllowNull = False
        Me.cboRetailCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRetailCategory.FormattingEnabled = True
        Me.cboRetailCategory.Location = New System.Drawing.Point(147, 516)
        Me.cboRetailCategory.MyActiveList = Nothing
        Me.cboRetailCategory.MyList = Nothing
        Me.cboRetailCategory.Name = "cboRetailCategory"
        Me.cboRetailCategory.ReadOnly = False
        Me.cboRetailCategory.Size = New System.Drawing.Size(222, 21)
        Me.cboRetailCategory.TabIndex = 414
        Me.cboRetailCategory.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'chkMobile
        '
        Me.chkMobile.ActiveControl = False
        Me.chkMobile.AllowNull = True
        Me.chkMobile.AutoSize = True
        Me.chkMobile.ChildControl = Nothing
        Me.chkMobile.ControlName = Nothing
        Me.chkMobile.ForceDisable = False
        Me.chkMobile.IsReadOnly = False
        Me.chkMobile.Location = New System.Drawing.Point(68, 545)
        Me.chkMobile.Name = "chkMobile"
        Me.chkMobile.ReadOnly = False
        Me.chkMobile.Reverse = False
        Me.chkMobile.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkMobile.Size = New System.Drawing.Size(93, 17)
        Me.chkMobile.TabIndex = 415
        Me.chkMobile.Text = "Mobile Vendor"
        Me.chkMobile.UseVisualStyleBackColor = True
        '
        'chkOnline
        '
        Me.chkOnline.ActiveControl = False
        Me.chkOnline.AllowNull = True
        Me.chkOnline.AutoSize = True
        Me.chkOnline.ChildControl = Me.grpOnlineOptions
        Me.chkOnline.ControlName = Nothing
        Me.chkOnline.ForceDisable = False
        Me.chkOnline.IsReadOnly = False
        Me.chkOnline.Location = New System.Drawing.Point(68, 568)
        Me.chkOnline.Name = "chkOnline"
        Me.chkOnline.ReadOnly = False
        Me.chkOnline.Reverse = False
        Me.chkOnline.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkOnline.Size = New System.Drawing.Size(93, 17)
        Me.chkOnline.TabIndex = 416
        Me.chkOnline.Text = "Online Vendor"
        Me.chkOnline.UseVisualStyleBackColor = True
        '
        'Operations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 652)
        Me.Controls.Add(Me.chkOnline)
        Me.Controls.Add(Me.chkMobile)
        Me.Controls.Add(Me.cboRetailCategory)
        Me.Controls.Add(Me.lblRetailCategory)
        Me.Controls.Add(Me.lblFoodDelivery)
        Me.Controls.Add(Me.cboFoodDelivery)
        Me.Controls.Add(Me.grpOnlineOptions)
        Me.Controls.Add(Me.cboAPLType)
        Me.Controls.Add(Me.lblAPLType)
        Me.Controls.Add(Me.cboECRSystem)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboTimeZone)
        Me.Controls.Add(Me.lblTimeZone)
        Me.Controls.Add(Me.chkVersion4)
        Me.Controls.Add(Me.dtmBusinessYearEnd)
        Me.Controls.Add(Me.dtmBusinessYearStart)
        Me.Controls.Add(Me.cboTIPVendorType)
        Me.Controls.Add(Me.cboScannersIDWICFoods)
        Me.Controls.Add(Me.cboVendorHasScanners)
        Me.Controls.Add(Me.cboBusinessState)
        Me.Controls.Add(Me.cboForwardingInstitution)
        Me.Controls.Add(Me.cboAcquiringInstitution)
        Me.Controls.Add(Me.grpDaysandTimes)
        Me.Controls.Add(Me.grpAutomatedClearingHouse)
        Me.Controls.Add(Me.chkPrintPriceSurveys)
        Me.Controls.Add(Me.txtBusinessLicenseNo)
        Me.Controls.Add(Me.txtEBTLanes)
        Me.Controls.Add(Me.txtFoodStampID)
        Me.Controls.Add(Me.lblBusinessState)
        Me.Controls.Add(Me.lblEBTLanes)
        Me.Controls.Add(Me.lblBusinessLicenseNo)
        Me.Controls.Add(Me.lblBusinessYearEnd)
        Me.Controls.Add(Me.lblTIPVendorType)
        Me.Controls.Add(Me.lblBusinessYearStart)
        Me.Controls.Add(Me.foodStampIDLabel)
        Me.Controls.Add(Me.lblScanners)
        Me.Controls.Add(Me.scanWICFoodsLabel)
        Me.Controls.Add(Me.lblAcquiringInstitution)
        Me.Controls.Add(Me.lblForwardingInstitution)
        Me.HeaderText = "Operations"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Operations_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "Operations"
        Me.PenVisible = True
        Me.hpHelp.SetShowHelp(Me, True)
        Me.ViewName = "Operations"
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblForwardingInstitution, 0)
        Me.Controls.SetChildIndex(Me.lblAcquiringInstitution, 0)
        Me.Controls.SetChildIndex(Me.scanWICFoodsLabel, 0)
        Me.Controls.SetChildIndex(Me.lblScanners, 0)
        Me.Controls.SetChildIndex(Me.foodStampIDLabel, 0)
        Me.Controls.SetChildIndex(Me.lblBusinessYearStart, 0)
        Me.Controls.SetChildIndex(Me.lblTIPVendorType, 0)
        Me.Controls.SetChildIndex(Me.lblBusinessYearEnd, 0)
        Me.Controls.SetChildIndex(Me.lblBusinessLicenseNo, 0)
        Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
        Me.Controls.SetChildIndex(Me.lblEBTLanes, 0)
        Me.Controls.SetChildIndex(Me.lblBusinessState, 0)
        Me.Controls.SetChildIndex(Me.txtFoodStampID, 0)
        Me.Controls.SetChildIndex(Me.txtEBTLanes, 0)
        Me.Controls.SetChildIndex(Me.txtBusinessLicenseNo, 0)
        Me.Controls.SetChildIndex(Me.chkPrintPriceSurveys, 0)
        Me.Controls.SetChildIndex(Me.grpAutomatedClearingHouse, 0)
        Me.Controls.SetChildIndex(Me.grpDaysandTimes, 0)
        Me.Controls.SetChildIndex(Me.cboAcquiringInstitution, 0)
        Me.Controls.SetChildIndex(Me.cboForwardingInstitution, 0)
        Me.Controls.SetChildIndex(Me.cboBusinessState, 0)
        Me.Controls.SetChildIndex(Me.cboVendorHasScanners, 0)
        Me.Controls.SetChildIndex(Me.cboScannersIDWICFoods, 0)
        Me.Controls.SetChildIndex(Me.cboTIPVendorType, 0)
        Me.Controls.SetChildIndex(Me.dtmBusinessYearStart, 0)
        Me.Controls.SetChildIndex(Me.dtmBusinessYearEnd, 0)
        Me.Controls.SetChildIndex(Me.chkVersion4, 0)
        Me.Controls.SetChildIndex(Me.lblTimeZone, 0)
        Me.Controls.SetChildIndex(Me.cboTimeZone, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.cboECRSystem, 0)
        Me.Controls.SetChildIndex(Me.lblAPLType, 0)
        Me.Controls.SetChildIndex(Me.cboAPLType, 0)
        Me.Controls.SetChildIndex(Me.grpOnlineOptions, 0)
        Me.Controls.SetChildIndex(Me.cboFoodDelivery, 0)
        Me.Controls.SetChildIndex(Me.lblFoodDelivery, 0)
        Me.Controls.SetChildIndex(Me.lblRetailCategory, 0)
        Me.Controls.SetChildIndex(Me.cboRetailCategory, 0)
        Me.Controls.SetChildIndex(Me.chkMobile, 0)
        Me.Controls.SetChildIndex(Me.chkOnline, 0)
        Me.grpDaysandTimes.ResumeLayout(False)
        Me.grpDaysandTimes.PerformLayout()
        CType(Me.bsVendorOperations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAutomatedClearingHouse.ResumeLayout(False)
        Me.grpAutomatedClearingHouse.PerformLayout()
        Me.grpOnlineOptions.ResumeLayout(False)
        Me.grpOnlineOptions.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
