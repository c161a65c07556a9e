<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Investigation
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Navigator_Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.extbase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.lblInvestigationClosedDate = New System.Windows.Forms.Label
        Me.lblBalanceDue = New System.Windows.Forms.Label
        Me.lblAssessedAmount = New System.Windows.Forms.Label
        Me.lblAssessmentDate = New System.Windows.Forms.Label
        Me.lblReasonCMP = New System.Windows.Forms.Label
        Me.lblResultingSanction = New System.Windows.Forms.Label
        Me.lblInvestigationStatus = New System.Windows.Forms.Label
        Me.lblReason = New System.Windows.Forms.Label
        Me.lblCollectedAmount = New System.Windows.Forms.Label
        Me.llblCMPDetails = New System.Windows.Forms.LinkLabel
        Me.lblAmountDue = New System.Windows.Forms.Label
        Me.lblAmountCollected = New System.Windows.Forms.Label
        Me.txtAssessedAmount = New System.Windows.Forms.TextBox
        Me.lblComments = New System.Windows.Forms.Label
        Me.txtComments = New System.Windows.Forms.TextBox
        Me.lblGrid1 = New System.Windows.Forms.Label
        Me.lblGrid2 = New System.Windows.Forms.Label
        Me.txtMonths = New System.Windows.Forms.TextBox
        Me.lblMonths = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblWICSanction = New System.Windows.Forms.Label
        Me.lblSNAPSanction = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboReason = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboCmpReason = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboSanction = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboStatus = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.chkCMPWaiver = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.chkAppealed = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.grpCivilMoneyPenalties = New System.Windows.Forms.GroupBox
        Me.dtmAssessmentDate = New TALMEBEX.Infrastructure.Control.WICDateTimePicker
        Me.grdRisk = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.grdRiskType = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.grdActivity = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.grdStartDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdActivityType = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.grdOutcome = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.dtmClosed = New TALMEBEX.Infrastructure.Control.WICDateTimePicker
        Me.chkAlertMe = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.bsVendor = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsInvestigation = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsActivity = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsRisk = New System.Windows.Forms.BindingSource(Me.components)
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        Me.cboOutsideOrg = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboWICSanction = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboSNAPSanction = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.dtmWICReferred = New TALMEBEX.Infrastructure.Control.WICDateTimePicker
        Me.dtmSNAPReferred = New TALMEBEX.Infrastructure.Control.WICDateTimePicker
        Me.grpCivilMoneyPenalties.SuspendLayout()
        CType(Me.grdRisk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsInvestigation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsRisk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'baseNavigatorUserControl
        '
        Me.baseNavigatorUserControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.baseNavigatorUserControl.NavigatorAddIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorAddIsUsed = True
        Me.baseNavigatorUserControl.NavigatorDeleteIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorDeleteIsUsed = True
        Me.baseNavigatorUserControl.NavigatorEditIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorEditIsUsed = True
        Me.baseNavigatorUserControl.NavigatorLabelText = "Investigation Dates"
        Me.baseNavigatorUserControl.PenVisible = True
        Me.baseNavigatorUserControl.TabIndex = 0
        '
        'lblmodifiedDate
        '
        Me.lblmodifiedDate.Enabled = False
        Me.extbase.SetNeverResize(Me.lblmodifiedDate, False)
        Me.extbase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.TabIndex = 24
        Me.lblmodifiedDate.UseMnemonic = False
        Me.lblmodifiedDate.Visible = False
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Enabled = False
        Me.extbase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extbase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.TabIndex = 23
        Me.lblModifiedUser.UseMnemonic = False
        Me.lblModifiedUser.Visible = False
        '
        'txtFocus
        '
        Me.extbase.SetCanBeNegative(Me.txtFocus, False)
        Me.extbase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.txtFocus.Size = New System.Drawing.Size(20, 20)
        Me.txtFocus.TabIndex = 1
        Me.extbase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.String)
        '
        'lblInvestigationClosedDate
        '
        Me.lblInvestigationClosedDate.Location = New System.Drawing.Point(0, 60)
        Me.lblInvestigationClosedDate.Name = "lblInvestigationClosedDate"
        Me.extbase.SetNeverResize(Me.lblInvestigationClosedDate, False)
        Me.extbase.SetRequired(Me.lblInvestigationClosedDate, False)
        Me.lblInvestigationClosedDate.Size = New System.Drawing.Size(148, 13)
        Me.lblInvestigationClosedDate.TabIndex = 2
        Me.lblInvestigationClosedDate.Text = "Investigation Closed Date"
        Me.lblInvestigationClosedDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblInvestigationClosedDate.UseMnemonic = False
        '
        'lblBalanceDue
        '
        Me.lblBalanceDue.AutoSize = True
        Me.lblBalanceDue.Location = New System.Drawing.Point(51, 141)
        Me.lblBalanceDue.Name = "lblBalanceDue"
        Me.extbase.SetNeverResize(Me.lblBalanceDue, False)
        Me.extbase.SetRequired(Me.lblBalanceDue, False)
        Me.lblBalanceDue.Size = New System.Drawing.Size(70, 13)
        Me.lblBalanceDue.TabIndex = 10
        Me.lblBalanceDue.Text = "Balance Due:"
        Me.lblBalanceDue.UseMnemonic = False
        '
        'lblAssessedAmount
        '
        Me.lblAssessedAmount.AutoSize = True
        Me.lblAssessedAmount.Location = New System.Drawing.Point(29, 94)
        Me.lblAssessedAmount.Name = "lblAssessedAmount"
        Me.extbase.SetNeverResize(Me.lblAssessedAmount, False)
        Me.extbase.SetRequired(Me.lblAssessedAmount, False)
        Me.lblAssessedAmount.Size = New System.Drawing.Size(92, 13)
        Me.lblAssessedAmount.TabIndex = 6
        Me.lblAssessedAmount.Text = "Assessed Amount"
        Me.lblAssessedAmount.UseMnemonic = False
        '
        'lblAssessmentDate
        '
        Me.lblAssessmentDate.AutoSize = True
        Me.lblAssessmentDate.Location = New System.Drawing.Point(31, 46)
        Me.lblAssessmentDate.Name = "lblAssessmentDate"
        Me.extbase.SetNeverResize(Me.lblAssessmentDate, False)
        Me.extbase.SetRequired(Me.lblAssessmentDate, False)
        Me.lblAssessmentDate.Size = New System.Drawing.Size(90, 13)
        Me.lblAssessmentDate.TabIndex = 2
        Me.lblAssessmentDate.Text = "Assessment Date"
        Me.lblAssessmentDate.UseMnemonic = False
        '
        'lblReasonCMP
        '
        Me.lblReasonCMP.AutoSize = True
        Me.lblReasonCMP.Location = New System.Drawing.Point(78, 22)
        Me.lblReasonCMP.Name = "lblReasonCMP"
        Me.extbase.SetNeverResize(Me.lblReasonCMP, False)
        Me.extbase.SetRequired(Me.lblReasonCMP, False)
        Me.lblReasonCMP.Size = New System.Drawing.Size(43, 13)
        Me.lblReasonCMP.TabIndex = 0
        Me.lblReasonCMP.Text = "Reason"
        Me.lblReasonCMP.UseMnemonic = False
        '
        'lblResultingSanction
        '
        Me.lblResultingSanction.AutoSize = True
        Me.lblResultingSanction.Location = New System.Drawing.Point(53, 178)
        Me.lblResultingSanction.Name = "lblResultingSanction"
        Me.extbase.SetNeverResize(Me.lblResultingSanction, False)
        Me.extbase.SetRequired(Me.lblResultingSanction, False)
        Me.lblResultingSanction.Size = New System.Drawing.Size(95, 13)
        Me.lblResultingSanction.TabIndex = 10
        Me.lblResultingSanction.Text = "Resulting Sanction"
        Me.lblResultingSanction.UseMnemonic = False
        '
        'lblInvestigationStatus
        '
        Me.lblInvestigationStatus.ForeColor = System.Drawing.Color.Red
        Me.lblInvestigationStatus.Location = New System.Drawing.Point(26, 108)
        Me.lblInvestigationStatus.Name = "lblInvestigationStatus"
        Me.extbase.SetNeverResize(Me.lblInvestigationStatus, False)
        Me.extbase.SetRequired(Me.lblInvestigationStatus, True)
        Me.lblInvestigationStatus.Size = New System.Drawing.Size(122, 13)
        Me.lblInvestigationStatus.TabIndex = 7
        Me.lblInvestigationStatus.Text = "*Investigation Status"
        Me.lblInvestigationStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblInvestigationStatus.UseMnemonic = False
        '
        'lblReason
        '
        Me.lblReason.ForeColor = System.Drawing.Color.Red
        Me.lblReason.Location = New System.Drawing.Point(77, 83)
        Me.lblReason.Name = "lblReason"
        Me.extbase.SetNeverResize(Me.lblReason, False)
        Me.extbase.SetRequired(Me.lblReason, True)
        Me.lblReason.Size = New System.Drawing.Size(71, 13)
        Me.lblReason.TabIndex = 5
        Me.lblReason.Text = "*Reason"
        Me.lblReason.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblReason.UseMnemonic = False
        '
        'lblCollectedAmount
        '
        Me.lblCollectedAmount.AutoSize = True
        Me.lblCollectedAmount.Location = New System.Drawing.Point(26, 117)
        Me.lblCollectedAmount.Name = "lblCollectedAmount"
        Me.extbase.SetNeverResize(Me.lblCollectedAmount, False)
        Me.extbase.SetRequired(Me.lblCollectedAmount, False)
        Me.lblCollectedAmount.Size = New System.Drawing.Size(95, 13)
        Me.lblCollectedAmount.TabIndex = 8
        Me.lblCollectedAmount.Text = "Collected Amount:"
        Me.lblCollectedAmount.UseMnemonic = False
        '
        'llblCMPDetails
        '
        Me.llblCMPDetails.AutoSize = True
        Me.llblCMPDetails.Location = New System.Drawing.Point(272, 135)
        Me.llblCMPDetails.Name = "llblCMPDetails"
        Me.extbase.SetNeverResize(Me.llblCMPDetails, False)
        Me.extbase.SetRequired(Me.llblCMPDetails, False)
        Me.llblCMPDetails.Size = New System.Drawing.Size(63, 13)
        Me.llblCMPDetails.TabIndex = 14
        Me.llblCMPDetails.TabStop = True
        Me.llblCMPDetails.Text = "CMP Details"
        Me.llblCMPDetails.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.llblCMPDetails.UseMnemonic = False
        '
        'lblAmountDue
        '
        Me.lblAmountDue.Location = New System.Drawing.Point(127, 141)
        Me.lblAmountDue.Name = "lblAmountDue"
        Me.extbase.SetNeverResize(Me.lblAmountDue, False)
        Me.extbase.SetRequired(Me.lblAmountDue, False)
        Me.lblAmountDue.Size = New System.Drawing.Size(99, 13)
        Me.lblAmountDue.TabIndex = 11
        Me.lblAmountDue.UseMnemonic = False
        '
        'lblAmountCollected
        '
        Me.lblAmountCollected.Location = New System.Drawing.Point(127, 117)
        Me.lblAmountCollected.Name = "lblAmountCollected"
        Me.extbase.SetNeverResize(Me.lblAmountCollected, False)
        Me.extbase.SetRequired(Me.lblAmountCollected, False)
        Me.lblAmountCollected.Size = New System.Drawing.Size(99, 13)
        Me.lblAmountCollected.TabIndex = 9
        Me.lblAmountCollected.UseMnemonic = False
        '
        'txtAssessedAmount
        '
        Me.extbase.SetCanBeNegative(Me.txtAssessedAmount, False)
        Me.extbase.SetIntegerLength(Me.txtAssessedAmount, CType(7, Byte))
        Me.txtAssessedAmount.Location = New System.Drawing.Point(127, 91)
        Me.txtAssessedAmount.MaxLength = 10
        Me.txtAssessedAmount.Name = "txtAssessedAmount"
        Me.txtAssessedAmount.Size = New System.Drawing.Size(85, 20)
        Me.txtAssessedAmount.TabIndex = 13
        Me.extbase.SetValueType(Me.txtAssessedAmount, TALMEBEX.Infrastructure.Control.AcceptedType.Currency)
        '
        'lblComments
        '
        Me.lblComments.AutoSize = True
        Me.lblComments.Location = New System.Drawing.Point(433, 65)
        Me.lblComments.Name = "lblComments"
        Me.extbase.SetNeverResize(Me.lblComments, False)
        Me.extbase.SetRequired(Me.lblComments, False)
        Me.lblComments.Size = New System.Drawing.Size(57, 13)
        Me.lblComments.TabIndex = 402
        Me.lblComments.Text = "Comments"
        Me.lblComments.UseMnemonic = False
        '
        'txtComments
        '
        Me.extbase.SetCanBeNegative(Me.txtComments, False)
        Me.extbase.SetIntegerLength(Me.txtComments, CType(0, Byte))
        Me.txtComments.Location = New System.Drawing.Point(436, 81)
        Me.txtComments.MaxLength = 4000
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtComments.Size = New System.Drawing.Size(352, 92)
        Me.txtComments.TabIndex = 16
        Me.extbase.SetValueType(Me.txtComments, TALMEBEX.Infrastructure.Control.AcceptedType.String)
        '
        'lblGrid1
        '
        Me.lblGrid1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid1.Location = New System.Drawing.Point(436, 180)
        Me.lblGrid1.Name = "lblGrid1"
        Me.extbase.SetNeverResize(Me.lblGrid1, False)
        Me.extbase.SetRequired(Me.lblGrid1, False)
        Me.lblGrid1.Size = New System.Drawing.Size(352, 20)
        Me.lblGrid1.TabIndex = 18
        Me.lblGrid1.Text = "Investigation Activity Summary"
        Me.lblGrid1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGrid1.UseMnemonic = False
        '
        'lblGrid2
        '
        Me.lblGrid2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid2.Location = New System.Drawing.Point(436, 294)
        Me.lblGrid2.Name = "lblGrid2"
        Me.extbase.SetNeverResize(Me.lblGrid2, False)
        Me.extbase.SetRequired(Me.lblGrid2, False)
        Me.lblGrid2.Size = New System.Drawing.Size(352, 20)
        Me.lblGrid2.TabIndex = 20
        Me.lblGrid2.Text = "Associated Risks"
        Me.lblGrid2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGrid2.UseMnemonic = False
        '
        'txtMonths
        '
        Me.extbase.SetCanBeNegative(Me.txtMonths, False)
        Me.extbase.SetIntegerLength(Me.txtMonths, CType(0, Byte))
        Me.txtMonths.Location = New System.Drawing.Point(127, 67)
        Me.txtMonths.MaxLength = 2
        Me.txtMonths.Name = "txtMonths"
        Me.txtMonths.Size = New System.Drawing.Size(85, 20)
        Me.txtMonths.TabIndex = 12
        Me.extbase.SetValueType(Me.txtMonths, TALMEBEX.Infrastructure.Control.AcceptedType.Integer)
        '
        'lblMonths
        '
        Me.lblMonths.AutoSize = True
        Me.lblMonths.Location = New System.Drawing.Point(32, 70)
        Me.lblMonths.Name = "lblMonths"
        Me.extbase.SetNeverResize(Me.lblMonths, False)
        Me.extbase.SetRequired(Me.lblMonths, False)
        Me.lblMonths.Size = New System.Drawing.Size(89, 13)
        Me.lblMonths.TabIndex = 4
        Me.lblMonths.Text = "CMP Disq Months"
        Me.lblMonths.UseMnemonic = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(40, 133)
        Me.Label1.Name = "Label1"
        Me.extbase.SetNeverResize(Me.Label1, False)
        Me.extbase.SetRequired(Me.Label1, False)
        Me.Label1.Size = New System.Drawing.Size(108, 13)
        Me.Label1.TabIndex = 404
        Me.Label1.Text = "Outside Organization"
        Me.Label1.UseMnemonic = False
        '
        'lblWICSanction
        '
        Me.lblWICSanction.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWICSanction.Location = New System.Drawing.Point(26, 207)
        Me.lblWICSanction.Name = "lblWICSanction"
        Me.extbase.SetNeverResize(Me.lblWICSanction, False)
        Me.extbase.SetRequired(Me.lblWICSanction, False)
        Me.lblWICSanction.Size = New System.Drawing.Size(122, 13)
        Me.lblWICSanction.TabIndex = 405
        Me.lblWICSanction.Text = "WIC Sanction"
        Me.lblWICSanction.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblWICSanction.UseMnemonic = False
        '
        'lblSNAPSanction
        '
        Me.lblSNAPSanction.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSNAPSanction.Location = New System.Drawing.Point(26, 233)
        Me.lblSNAPSanction.Name = "lblSNAPSanction"
        Me.extbase.SetNeverResize(Me.lblSNAPSanction, False)
        Me.extbase.SetRequired(Me.lblSNAPSanction, False)
        Me.lblSNAPSanction.Size = New System.Drawing.Size(122, 13)
        Me.lblSNAPSanction.TabIndex = 406
        Me.lblSNAPSanction.Text = "SNAP Sanction"
        Me.lblSNAPSanction.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSNAPSanction.UseMnemonic = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(433, 418)
        Me.Label2.Name = "Label2"
        Me.extbase.SetNeverResize(Me.Label2, False)
        Me.extbase.SetRequired(Me.Label2, False)
        Me.Label2.Size = New System.Drawing.Size(120, 13)
        Me.Label2.TabIndex = 410
        Me.Label2.Text = "Date Referred To SNAP"
        Me.Label2.UseMnemonic = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(438, 446)
        Me.Label3.Name = "Label3"
        Me.extbase.SetNeverResize(Me.Label3, False)
        Me.extbase.SetRequired(Me.Label3, False)
        Me.Label3.Size = New System.Drawing.Size(115, 13)
        Me.Label3.TabIndex = 411
        Me.Label3.Text = "Date Referred To WIC"
        Me.Label3.UseMnemonic = False
        '
        'cboReason
        '
        Me.cboReason.AllowNull = True
        Me.cboReason.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReason.FormattingEnabled = True
        Me.cboReason.Location = New System.Drawing.Point(154, 80)
        Me.cboReason.MyActiveList = Nothing
        Me.cboReason.MyList = Nothing
        Me.cboReason.Name = "cboReason"
        Me.cboReason.ReadOnly = False
        Me.cboReason.Size = New System.Drawing.Size(224, 21)
        Me.cboReason.TabIndex = 4
        Me.cboReason.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'cboCmpReason
        '
        Me.cboCmpReason.AllowNull = False
        Me.cboCmpReason.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCmpReason.FormattingEnabled = True
        Me.cboCmpReason.Location = New System.Drawing.Point(127, 19)
        Me.cboCmpReason.MyActiveList = Nothing
        Me.cboCmpReason.MyList = Nothing
        Me.cboCmpReason.Name = "cboCmpReason"
        Me.cboCmpReason.ReadOnly = False
        Me.cboCmpReason.Size = New System.Drawing.Size(224, 21)
        Me.cboCmpReason.TabIndex = 10
        Me.cboCmpReason.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'cboSanction
        '
        Me.cboSanction.AllowNull = False
        Me.cboSanction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSanction.FormattingEnabled = True
        Me.cboSanction.Location = New System.Drawing.Point(154, 175)
        Me.cboSanction.MyActiveList = Nothing
        Me.cboSanction.MyList = Nothing
        Me.cboSanction.Name = "cboSanction"
        Me.cboSanction.ReadOnly = False
        Me.cboSanction.Size = New System.Drawing.Size(224, 21)
        Me.cboSanction.TabIndex = 8
        Me.cboSanction.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'cboStatus
        '
        Me.cboStatus.AllowNull = True
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.FormattingEnabled = True
        Me.cboStatus.Location = New System.Drawing.Point(154, 105)
        Me.cboStatus.MyActiveList = Nothing
        Me.cboStatus.MyList = Nothing
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.ReadOnly = False
        Me.cboStatus.Size = New System.Drawing.Size(224, 21)
        Me.cboStatus.TabIndex = 5
        Me.cboStatus.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'chkCMPWaiver
        '
        Me.chkCMPWaiver.ActiveControl = False
        Me.chkCMPWaiver.AllowNull = False
        Me.chkCMPWaiver.AutoSize = True
        Me.chkCMPWaiver.ChildControl = Nothing
        Me.chkCMPWaiver.ControlName = Nothing
        Me.chkCMPWaiver.ForceDisable = False
        Me.chkCMPWaiver.IsReadOnly = False
        Me.chkCMPWaiver.Location = New System.Drawing.Point(84, 255)
        Me.chkCMPWaiver.Name = "chkCMPWaiver"
        Me.chkCMPWaiver.ReadOnly = False
        Me.chkCMPWaiver.Reverse = False
        Me.chkCMPWaiver.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkCMPWaiver.Size = New System.Drawing.Size(84, 17)
        Me.chkCMPWaiver.TabIndex = 12
        Me.chkCMPWaiver.Text = "CMP Waiver"
        Me.chkCMPWaiver.UseVisualStyleBackColor = True
        '
        'chkAppealed
        '
        Me.chkAppealed.ActiveControl = False
        Me.chkAppealed.AllowNull = True
        Me.chkAppealed.AutoSize = True
        Me.chkAppealed.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAppealed.ChildControl = Nothing
        Me.chkAppealed.ControlName = Nothing
        Me.chkAppealed.ForceDisable = False
        Me.chkAppealed.IsReadOnly = False
        Me.chkAppealed.Location = New System.Drawing.Point(97, 156)
        Me.chkAppealed.Name = "chkAppealed"
        Me.chkAppealed.ReadOnly = False
        Me.chkAppealed.Reverse = False
        Me.chkAppealed.Size = New System.Drawing.Size(71, 17)
        Me.chkAppealed.TabIndex = 7
        Me.chkAppealed.Text = "Appealed"
        Me.chkAppealed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAppealed.UseVisualStyleBackColor = True
        '
        'grpCivilMoneyPenalties
        '
        Me.grpCivilMoneyPenalties.Controls.Add(Me.txtMonths)
        Me.grpCivilMoneyPenalties.Controls.Add(Me.lblMonths)
        Me.grpCivilMoneyPenalties.Controls.Add(Me.lblAmountDue)
        Me.grpCivilMoneyPenalties.Controls.Add(Me.lblAmountCollected)
        Me.grpCivilMoneyPenalties.Controls.Add(Me.txtAssessedAmount)
        Me.grpCivilMoneyPenalties.Controls.Add(Me.lblReasonCMP)
        Me.grpCivilMoneyPenalties.Controls.Add(Me.lblAssessmentDate)
        Me.grpCivilMoneyPenalties.Controls.Add(Me.lblAssessedAmount)
        Me.grpCivilMoneyPenalties.Controls.Add(Me.lblCollectedAmount)
        Me.grpCivilMoneyPenalties.Controls.Add(Me.dtmAssessmentDate)
        Me.grpCivilMoneyPenalties.Controls.Add(Me.lblBalanceDue)
        Me.grpCivilMoneyPenalties.Controls.Add(Me.llblCMPDetails)
        Me.grpCivilMoneyPenalties.Controls.Add(Me.cboCmpReason)
        Me.grpCivilMoneyPenalties.Location = New System.Drawing.Point(27, 276)
        Me.grpCivilMoneyPenalties.Name = "grpCivilMoneyPenalties"
        Me.grpCivilMoneyPenalties.Size = New System.Drawing.Size(357, 169)
        Me.grpCivilMoneyPenalties.TabIndex = 13
        Me.grpCivilMoneyPenalties.TabStop = False
        Me.grpCivilMoneyPenalties.Text = "Civil Money Penalties"
        '
        'dtmAssessmentDate
        '
        Me.dtmAssessmentDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.[Date]
        Me.dtmAssessmentDate.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmAssessmentDate.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmAssessmentDate.CanBeNull = True
        Me.dtmAssessmentDate.CustomFormat = "MM/dd/yyyy"
        Me.dtmAssessmentDate.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmAssessmentDate.DateOnly = New Date(CType(0, Long))
        Me.dtmAssessmentDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.Optional
        Me.dtmAssessmentDate.IncompleteDate = False
        Me.dtmAssessmentDate.Location = New System.Drawing.Point(127, 43)
        Me.dtmAssessmentDate.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmAssessmentDate.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmAssessmentDate.Name = "dtmAssessmentDate"
        Me.dtmAssessmentDate.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmAssessmentDate.Offset = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("-05:00:00"))
        Me.dtmAssessmentDate.ReadOnly = False
        Me.dtmAssessmentDate.Size = New System.Drawing.Size(95, 20)
        Me.dtmAssessmentDate.SuppressValidation = False
        Me.dtmAssessmentDate.TabIndex = 11
        Me.dtmAssessmentDate.UseTime = False
        Me.dtmAssessmentDate.UseUTC = False
        Me.dtmAssessmentDate.UsingShortDate = False
        Me.dtmAssessmentDate.Value = New Date(CType(0, Long))
        '
        'grdRisk
        '
        Me.grdRisk.AddRowButton = Nothing
        Me.grdRisk.AllowUserToAddRows = False
        Me.grdRisk.AllowUserToDeleteRows = False
        Me.grdRisk.AllowUserToResizeColumns = False
        Me.grdRisk.AllowUserToResizeRows = False
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdRisk.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle16
        Me.grdRisk.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdRisk.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdRisk.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.grdRisk.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdRisk.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdRiskType})
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdRisk.DefaultCellStyle = DataGridViewCellStyle18
        Me.grdRisk.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdRisk.EnableHeadersVisualStyles = False
        Me.grdRisk.GridColor = System.Drawing.SystemColors.Control
        Me.grdRisk.Location = New System.Drawing.Point(436, 313)
        Me.grdRisk.MultiSelect = False
        Me.grdRisk.Name = "grdRisk"
        Me.grdRisk.ReadOnly = True
        Me.grdRisk.RemoveRowButton = Nothing
        Me.grdRisk.RowEditing = -1
        Me.grdRisk.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdRisk.RowHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.grdRisk.RowHeadersWidth = 21
        Me.grdRisk.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdRisk.RowsDefaultCellStyle = DataGridViewCellStyle20
        Me.grdRisk.RowValid = True
        Me.grdRisk.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdRisk.Size = New System.Drawing.Size(352, 90)
        Me.grdRisk.TabIndex = 19
        Me.grdRisk.TabStop = False
        '
        'grdRiskType
        '
        Me.grdRiskType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.grdRiskType.HeaderText = "Type"
        Me.grdRiskType.Name = "grdRiskType"
        Me.grdRiskType.ReadOnly = True
        Me.grdRiskType.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdRiskType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'grdActivity
        '
        Me.grdActivity.AddRowButton = Nothing
        Me.grdActivity.AllowUserToAddRows = False
        Me.grdActivity.AllowUserToDeleteRows = False
        Me.grdActivity.AllowUserToResizeColumns = False
        Me.grdActivity.AllowUserToResizeRows = False
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdActivity.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle21
        Me.grdActivity.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdActivity.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdActivity.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.grdActivity.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdActivity.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdStartDate, Me.grdActivityType, Me.grdOutcome})
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdActivity.DefaultCellStyle = DataGridViewCellStyle23
        Me.grdActivity.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdActivity.EnableHeadersVisualStyles = False
        Me.grdActivity.GridColor = System.Drawing.SystemColors.Control
        Me.grdActivity.Location = New System.Drawing.Point(436, 199)
        Me.grdActivity.MultiSelect = False
        Me.grdActivity.Name = "grdActivity"
        Me.grdActivity.ReadOnly = True
        Me.grdActivity.RemoveRowButton = Nothing
        Me.grdActivity.RowEditing = -1
        Me.grdActivity.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdActivity.RowHeadersDefaultCellStyle = DataGridViewCellStyle24
        Me.grdActivity.RowHeadersWidth = 21
        Me.grdActivity.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdActivity.RowsDefaultCellStyle = DataGridViewCellStyle25
        Me.grdActivity.RowValid = True
        Me.grdActivity.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdActivity.Size = New System.Drawing.Size(352, 89)
        Me.grdActivity.TabIndex = 17
        Me.grdActivity.TabStop = False
        '
        'grdStartDate
        '
        Me.grdStartDate.Frozen = True
        Me.grdStartDate.HeaderText = "Start Date"
        Me.grdStartDate.Name = "grdStartDate"
        Me.grdStartDate.ReadOnly = True
        Me.grdStartDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdStartDate.Width = 70
        '
        'grdActivityType
        '
        Me.grdActivityType.HeaderText = "Type"
        Me.grdActivityType.Name = "grdActivityType"
        Me.grdActivityType.ReadOnly = True
        Me.grdActivityType.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdActivityType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdActivityType.Width = 170
        '
        'grdOutcome
        '
        Me.grdOutcome.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.grdOutcome.HeaderText = "Outcome"
        Me.grdOutcome.MinimumWidth = 40
        Me.grdOutcome.Name = "grdOutcome"
        Me.grdOutcome.ReadOnly = True
        Me.grdOutcome.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdOutcome.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'dtmClosed
        '
        Me.dtmClosed.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.[Date]
        Me.dtmClosed.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmClosed.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmClosed.CanBeNull = True
        Me.dtmClosed.CustomFormat = "MM/dd/yyyy"
        Me.dtmClosed.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmClosed.DateOnly = New Date(CType(0, Long))
        Me.dtmClosed.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.Optional
        Me.dtmClosed.IncompleteDate = False
        Me.dtmClosed.Location = New System.Drawing.Point(154, 57)
        Me.dtmClosed.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmClosed.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmClosed.Name = "dtmClosed"
        Me.dtmClosed.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmClosed.Offset = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("-05:00:00"))
        Me.dtmClosed.ReadOnly = False
        Me.dtmClosed.Size = New System.Drawing.Size(95, 20)
        Me.dtmClosed.SuppressValidation = False
        Me.dtmClosed.TabIndex = 3
        Me.dtmClosed.UseTime = False
        Me.dtmClosed.UseUTC = False
        Me.dtmClosed.UsingShortDate = False
        Me.dtmClosed.Value = New Date(CType(0, Long))
        '
        'chkAlertMe
        '
        Me.chkAlertMe.ActiveControl = False
        Me.chkAlertMe.AllowNull = True
        Me.chkAlertMe.AutoSize = True
        Me.chkAlertMe.ChildControl = Nothing
        Me.chkAlertMe.ControlName = Nothing
        Me.chkAlertMe.ForceDisable = False
        Me.chkAlertMe.IsReadOnly = False
        Me.chkAlertMe.Location = New System.Drawing.Point(318, 57)
        Me.chkAlertMe.Name = "chkAlertMe"
        Me.chkAlertMe.ReadOnly = False
        Me.chkAlertMe.Reverse = False
        Me.chkAlertMe.Size = New System.Drawing.Size(66, 17)
        Me.chkAlertMe.TabIndex = 15
        Me.chkAlertMe.Text = "Alert Me"
        Me.chkAlertMe.UseVisualStyleBackColor = True
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm "
        '
        'cboOutsideOrg
        '
        Me.cboOutsideOrg.AllowNull = False
        Me.cboOutsideOrg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutsideOrg.FormattingEnabled = True
        Me.cboOutsideOrg.Location = New System.Drawing.Point(154, 131)
        Me.cboOutsideOrg.MyActiveList = Nothing
        Me.cboOutsideOrg.MyList = Nothing
        Me.cboOutsideOrg.Name = "cboOutsideOrg"
        Me.cboOutsideOrg.ReadOnly = False
        Me.cboOutsideOrg.Size = New System.Drawing.Size(224, 21)
        Me.cboOutsideOrg.TabIndex = 6
        Me.cboOutsideOrg.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'cboWICSanction
        '
        Me.cboWICSanction.AllowNull = False
        Me.cboWICSanction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWICSanction.FormattingEnabled = True
        Me.cboWICSanction.Location = New System.Drawing.Point(154, 203)
        Me.cboWICSanction.MyActiveList = Nothing
        Me.cboWICSanction.MyList = Nothing
        Me.cboWICSanction.Name = "cboWICSanction"
        Me.cboWICSanction.ReadOnly = False
        Me.cboWICSanction.Size = New System.Drawing.Size(224, 21)
        Me.cboWICSanction.TabIndex = 9
        Me.cboWICSanction.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'cboSNAPSanction
        '
        Me.cboSNAPSanction.AllowNull = False
        Me.cboSNAPSanction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSNAPSanction.FormattingEnabled = True
        Me.cboSNAPSanction.Location = New System.Drawing.Point(154, 230)
        Me.cboSNAPSanction.MyActiveList = Nothing
        Me.cboSNAPSanction.MyList = Nothing
        Me.cboSNAPSanction.Name = "cboSNAPSanction"
        Me.cboSNAPSanction.ReadOnly = False
        Me.cboSNAPSanction.Size = New System.Drawing.Size(224, 21)
        Me.cboSNAPSanction.TabIndex = 11
        Me.cboSNAPSanction.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'dtmWICReferred
        '
        Me.dtmWICReferred.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Offset
        Me.dtmWICReferred.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmWICReferred.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmWICReferred.CanBeNull = True
        Me.dtmWICReferred.CustomFormat = "MM/dd/yyyy"
        Me.dtmWICReferred.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmWICReferred.DateOnly = New Date(CType(0, Long))
        Me.dtmWICReferred.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.Optional
        Me.dtmWICReferred.IncompleteDate = False
        Me.dtmWICReferred.Location = New System.Drawing.Point(559, 443)
        Me.dtmWICReferred.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmWICReferred.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmWICReferred.Name = "dtmWICReferred"
        Me.dtmWICReferred.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmWICReferred.Offset = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("-05:00:00"))
        Me.dtmWICReferred.ReadOnly = False
        Me.dtmWICReferred.Size = New System.Drawing.Size(95, 20)
        Me.dtmWICReferred.SuppressValidation = False
        Me.dtmWICReferred.TabIndex = 22
        Me.dtmWICReferred.UseTime = False
        Me.dtmWICReferred.UseUTC = False
        Me.dtmWICReferred.UsingShortDate = False
        Me.dtmWICReferred.Value = New Date(CType(0, Long))
        '
        'dtmSNAPReferred
        '
        Me.dtmSNAPReferred.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Offset
        Me.dtmSNAPReferred.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmSNAPReferred.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmSNAPReferred.CanBeNull = True
        Me.dtmSNAPReferred.CustomFormat = "MM/dd/yyyy"
        Me.dtmSNAPReferred.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmSNAPReferred.DateOnly = New Date(CType(0, Long))
        Me.dtmSNAPReferred.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.Optional
        Me.dtmSNAPReferred.IncompleteDate = False
        Me.dtmSNAPReferred.Location = New System.Drawing.Point(559, 414)
        Me.dtmSNAPReferred.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmSNAPReferred.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmSNAPReferred.Name = "dtmSNAPReferred"
        Me.dtmSNAPReferred.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmSNAPReferred.Offset = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("-05:00:00"))
        Me.dtmSNAPReferred.ReadOnly = False
        Me.dtmSNAPReferred.Size = New System.Drawing.Size(95, 20)
        Me.dtmSNAPReferred.SuppressValidation = False
        Me.dtmSNAPReferred.TabIndex = 21
        Me.dtmSNAPReferred.UseTime = False
        Me.dtmSNAPReferred.UseUTC = False
        Me.dtmSNAPReferred.UsingShortDate = False
        Me.dtmSNAPReferred.Value = New Date(CType(0, Long))
        '
        'Investigation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.dtmSNAPReferred)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtmWICReferred)
        Me.Controls.Add(Me.cboSNAPSanction)
        Me.Controls.Add(Me.cboWICSanction)
        Me.Controls.Add(Me.lblSNAPSanction)
        Me.Controls.Add(Me.lblWICSanction)
        Me.Controls.Add(Me.cboOutsideOrg)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblGrid2)
        Me.Controls.Add(Me.lblGrid1)
        Me.Controls.Add(Me.chkAlertMe)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.lblComments)
        Me.Controls.Add(Me.dtmClosed)
        Me.Controls.Add(Me.grdActivity)
        Me.Controls.Add(Me.grdRisk)
        Me.Controls.Add(Me.grpCivilMoneyPenalties)
        Me.Controls.Add(Me.chkAppealed)
        Me.Controls.Add(Me.chkCMPWaiver)
        Me.Controls.Add(Me.cboStatus)
        Me.Controls.Add(Me.cboSanction)
        Me.Controls.Add(Me.cboReason)
        Me.Controls.Add(Me.lblReason)
        Me.Controls.Add(Me.lblInvestigationStatus)
        Me.Controls.Add(Me.lblResultingSanction)
        Me.Controls.Add(Me.lblInvestigationClosedDate)
        Me.HeaderText = "Investigation Details"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Investigation_Details_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "Investigation"
        Me.PenVisible = True
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
        Me.Controls.SetChildIndex(Me.lblInvestigationClosedDate, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblResultingSanction, 0)
        Me.Controls.SetChildIndex(Me.lblInvestigationStatus, 0)
        Me.Controls.SetChildIndex(Me.lblReason, 0)
        Me.Controls.SetChildIndex(Me.cboReason, 0)
        Me.Controls.SetChildIndex(Me.cboSanction, 0)
        Me.Controls.SetChildIndex(Me.cboStatus, 0)
        Me.Controls.SetChildIndex(Me.chkCMPWaiver, 0)
        Me.Controls.SetChildIndex(Me.chkAppealed, 0)
        Me.Controls.SetChildIndex(Me.grpCivilMoneyPenalties, 0)
        Me.Controls.SetChildIndex(Me.grdRisk, 0)
        Me.Controls.SetChildIndex(Me.grdActivity, 0)
        Me.Controls.SetChildIndex(Me.dtmClosed, 0)
        Me.Controls.SetChildIndex(Me.lblComments, 0)
        Me.Controls.SetChildIndex(Me.txtComments, 0)
        Me.Controls.SetChildIndex(Me.chkAlertMe, 0)
        Me.Controls.SetChildIndex(Me.lblGrid1, 0)
        Me.Controls.SetChildIndex(Me.lblGrid2, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.cboOutsideOrg, 0)
        Me.Controls.SetChildIndex(Me.lblWICSanction, 0)
        Me.Controls.SetChildIndex(Me.lblSNAPSanction, 0)
        Me.Controls.SetChildIndex(Me.cboWICSanction, 0)
        Me.Controls.SetChildIndex(Me.cboSNAPSanction, 0)
        Me.Controls.SetChildIndex(Me.dtmWICReferred, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.dtmSNAPReferred, 0)
        Me.grpCivilMoneyPenalties.ResumeLayout(False)
        Me.grpCivilMoneyPenalties.PerformLayout()
        CType(Me.grdRisk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsInvestigation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsRisk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private extbase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents lblInvestigationClosedDate As System.Windows.Forms.Label
    Friend WithEvents lblBalanceDue As System.Windows.Forms.Label
    Friend WithEvents lblAssessedAmount As System.Windows.Forms.Label
    Friend WithEvents lblAssessmentDate As System.Windows.Forms.Label
    Friend WithEvents lblReasonCMP As System.Windows.Forms.Label
    Friend WithEvents lblResultingSanction As System.Windows.Forms.Label
    Friend WithEvents lblInvestigationStatus As System.Windows.Forms.Label
    Friend WithEvents lblReason As System.Windows.Forms.Label
    Friend WithEvents lblCollectedAmount As System.Windows.Forms.Label
    Friend WithEvents cboReason As Infrastructure.Control.WICComboBox
    Friend WithEvents cboCmpReason As Infrastructure.Control.WICComboBox
    Friend WithEvents cboSanction As Infrastructure.Control.WICComboBox
    Friend WithEvents cboStatus As Infrastructure.Control.WICComboBox
    Friend WithEvents chkCMPWaiver As Infrastructure.Control.ToggleCheckBox
    Friend WithEvents chkAppealed As Infrastructure.Control.ToggleCheckBox
    Friend WithEvents llblCMPDetails As System.Windows.Forms.LinkLabel
    Friend WithEvents grpCivilMoneyPenalties As System.Windows.Forms.GroupBox
    Friend WithEvents grdRisk As Infrastructure.Control.WICDataGridView
    Friend WithEvents grdActivity As Infrastructure.Control.WICDataGridView
    Friend WithEvents dtmClosed As Infrastructure.Control.WICDateTimePicker
    Friend WithEvents dtmAssessmentDate As Infrastructure.Control.WICDateTimePicker
    Friend WithEvents txtAssessedAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents chkAlertMe As Infrastructure.Control.ToggleCheckBox
    Friend WithEvents lblAmountDue As System.Windows.Forms.Label
    Friend WithEvents lblAmountCollected As System.Windows.Forms.Label
    Friend WithEvents bsVendor As System.Windows.Forms.BindingSource
    Friend WithEvents bsInvestigation As System.Windows.Forms.BindingSource
    Friend WithEvents lblGrid1 As System.Windows.Forms.Label
    Friend WithEvents lblGrid2 As System.Windows.Forms.Label
    Friend WithEvents bsActivity As System.Windows.Forms.BindingSource
    Friend WithEvents bsRisk As System.Windows.Forms.BindingSource
    Friend WithEvents grdRiskType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents grdStartDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdActivityType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents grdOutcome As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents txtMonths As System.Windows.Forms.TextBox
    Friend WithEvents lblMonths As System.Windows.Forms.Label
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents cboOutsideOrg As Infrastructure.Control.WICComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblWICSanction As System.Windows.Forms.Label
    Friend WithEvents lblSNAPSanction As System.Windows.Forms.Label
    Friend WithEvents cboWICSanction As Infrastructure.Control.WICComboBox
    Friend WithEvents cboSNAPSanction As Infrastructure.Control.WICComboBox
    Friend WithEvents dtmWICReferred As Infrastructure.Control.WICDateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtmSNAPReferred As Infrastructure.Control.WICDateTimePicker
End Class
