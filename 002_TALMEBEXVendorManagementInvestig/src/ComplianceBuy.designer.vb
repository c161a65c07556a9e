<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ComplianceBuy
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_HeaderNavigator_Form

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
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.extbase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.lblVisitChecklist = New System.Windows.Forms.Label
        Me.lblGrid3 = New System.Windows.Forms.Label
        Me.lblGrid2 = New System.Windows.Forms.Label
        Me.lblGrid1 = New System.Windows.Forms.Label
        Me.lblOutcome = New System.Windows.Forms.Label
        Me.grdTransaction = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.btnAddTransaction = New System.Windows.Forms.Button
        Me.colTransactionNumber = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCard = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colExpectedAmt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
        Me.colActualAmt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colPAN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colEBTDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
        Me.colD4Link = New System.Windows.Forms.DataGridViewLinkColumn
        Me.colTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colClaimAmt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colPaidAmt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDiscAmt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMRC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colPOSCC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colTerminal = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colTrace = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colExpAmt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colE2Link = New System.Windows.Forms.DataGridViewLinkColumn
        Me.colOutcome = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colComments = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.bsTransaction = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsComplianceBuy = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsInvestigation = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsVendor = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnRemoveTransaction = New System.Windows.Forms.Button
        Me.grdViolation = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.btnAddViolation = New System.Windows.Forms.Button
        Me.bsViolation = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnRemoveViolation = New System.Windows.Forms.Button
        Me.grdAction = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.btnAddAction = New System.Windows.Forms.Button
        Me.bsAction = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnRemoveAction = New System.Windows.Forms.Button
        Me.cboOutcome = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.chkList = New TALMEBEX.Infrastructure.Control.WICCheckBoxList
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        Me.colStartDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
        Me.colExpectedEnd = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
        Me.colActualEnd = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
        Me.colActionType = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colSASanction = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colRefToFsDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
        Me.colAlertMe = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colViolationDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
        Me.colViolationType = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.colPoints = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSanctionsEndDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
        Me.colDetails = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colPatternEst = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colNotified = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colNonNotification = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.pnlHeader.SuspendLayout()
        CType(Me.grdTransaction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTransaction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsComplianceBuy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsInvestigation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdViolation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsViolation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsAction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'baseNavigatorUserControl
        '
        Me.baseNavigatorUserControl.BindingSource = Me.bsComplianceBuy
        Me.baseNavigatorUserControl.Location = New System.Drawing.Point(0, 50)
        Me.baseNavigatorUserControl.NavigatorAddIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorAddIsUsed = True
        Me.baseNavigatorUserControl.NavigatorDeleteIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorDeleteIsUsed = True
        Me.baseNavigatorUserControl.NavigatorEditIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorEditIsUsed = True
        Me.baseNavigatorUserControl.NavigatorLabelText = "Compliance Buy Dates"
        Me.baseNavigatorUserControl.PenVisible = True
        Me.baseNavigatorUserControl.TabIndex = 0
        '
        'bngPrimary
        '
        Me.bngPrimary.BindingSource = Me.bsInvestigation
        Me.bngPrimary.Dock = System.Windows.Forms.DockStyle.Top
        Me.bngPrimary.NavigatorLabelText = "Investigation Dates"
        Me.bngPrimary.Size = New System.Drawing.Size(800, 28)
        '
        'pnlHeader
        '
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Size = New System.Drawing.Size(800, 50)
        '
        'lblmodifiedDate
        '
        Me.extbase.SetNeverResize(Me.lblmodifiedDate, False)
        Me.extbase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.TabIndex = 19
        Me.lblmodifiedDate.UseMnemonic = False
        Me.lblmodifiedDate.Visible = False
        '
        'lblModifiedUser
        '
        Me.extbase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extbase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.TabIndex = 18
        Me.lblModifiedUser.UseMnemonic = False
        Me.lblModifiedUser.Visible = False
        '
        'txtFocus
        '
        Me.extbase.SetCanBeNegative(Me.txtFocus, False)
        Me.extbase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.txtFocus.Location = New System.Drawing.Point(-20, 90)
        Me.txtFocus.TabIndex = 1
        Me.extbase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.Text)
        '
        'lblVisitChecklist
        '
        Me.lblVisitChecklist.AutoSize = True
        Me.lblVisitChecklist.Location = New System.Drawing.Point(92, 81)
        Me.lblVisitChecklist.Name = "lblVisitChecklist"
        Me.extbase.SetNeverResize(Me.lblVisitChecklist, False)
        Me.extbase.SetRequired(Me.lblVisitChecklist, False)
        Me.lblVisitChecklist.Size = New System.Drawing.Size(128, 13)
        Me.lblVisitChecklist.TabIndex = 2
        Me.lblVisitChecklist.Text = "Compliance Visit Checklist"
        Me.lblVisitChecklist.UseMnemonic = False
        '
        'lblGrid3
        '
        Me.lblGrid3.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid3.Location = New System.Drawing.Point(98, 360)
        Me.lblGrid3.Name = "lblGrid3"
        Me.extbase.SetNeverResize(Me.lblGrid3, False)
        Me.extbase.SetRequired(Me.lblGrid3, False)
        Me.lblGrid3.Size = New System.Drawing.Size(690, 20)
        Me.lblGrid3.TabIndex = 16
        Me.lblGrid3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGrid3.UseMnemonic = False
        '
        'lblGrid2
        '
        Me.lblGrid2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid2.Location = New System.Drawing.Point(98, 255)
        Me.lblGrid2.Name = "lblGrid2"
        Me.extbase.SetNeverResize(Me.lblGrid2, False)
        Me.extbase.SetRequired(Me.lblGrid2, False)
        Me.lblGrid2.Size = New System.Drawing.Size(690, 20)
        Me.lblGrid2.TabIndex = 12
        Me.lblGrid2.Text = "Actions"
        Me.lblGrid2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGrid2.UseMnemonic = False
        '
        'lblGrid1
        '
        Me.lblGrid1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid1.Location = New System.Drawing.Point(98, 150)
        Me.lblGrid1.Name = "lblGrid1"
        Me.extbase.SetNeverResize(Me.lblGrid1, False)
        Me.extbase.SetRequired(Me.lblGrid1, False)
        Me.lblGrid1.Size = New System.Drawing.Size(690, 20)
        Me.lblGrid1.TabIndex = 8
        Me.lblGrid1.Text = "Violations"
        Me.lblGrid1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGrid1.UseMnemonic = False
        '
        'lblOutcome
        '
        Me.lblOutcome.AutoSize = True
        Me.lblOutcome.Location = New System.Drawing.Point(612, 84)
        Me.lblOutcome.Name = "lblOutcome"
        Me.extbase.SetNeverResize(Me.lblOutcome, False)
        Me.extbase.SetRequired(Me.lblOutcome, False)
        Me.lblOutcome.Size = New System.Drawing.Size(89, 13)
        Me.lblOutcome.TabIndex = 4
        Me.lblOutcome.Text = "Activity Outcome"
        Me.lblOutcome.UseMnemonic = False
        '
        'grdTransaction
        '
        Me.grdTransaction.AddRowButton = Me.btnAddTransaction
        Me.grdTransaction.AllowUserToAddRows = False
        Me.grdTransaction.AllowUserToDeleteRows = False
        Me.grdTransaction.AllowUserToResizeColumns = False
        Me.grdTransaction.AllowUserToResizeRows = False
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdTransaction.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle15
        Me.grdTransaction.AutoGenerateColumns = False
        Me.grdTransaction.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdTransaction.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdTransaction.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.grdTransaction.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTransaction.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colTransactionNumber, Me.colCard, Me.colExpectedAmt, Me.colDate, Me.colActualAmt, Me.colPAN, Me.colEBTDate, Me.colD4Link, Me.colTime, Me.colClaimAmt, Me.colPaidAmt, Me.colDiscAmt, Me.colMRC, Me.colPOSCC, Me.colTerminal, Me.colTrace, Me.colExpAmt, Me.colE2Link, Me.colOutcome, Me.colComments})
        Me.grdTransaction.DataSource = Me.bsTransaction
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdTransaction.DefaultCellStyle = DataGridViewCellStyle17
        Me.grdTransaction.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdTransaction.EnableHeadersVisualStyles = False
        Me.grdTransaction.GridColor = System.Drawing.SystemColors.Control
        Me.grdTransaction.Location = New System.Drawing.Point(98, 379)
        Me.grdTransaction.MultiSelect = False
        Me.grdTransaction.Name = "grdTransaction"
        Me.grdTransaction.RemoveRowButton = Me.btnRemoveTransaction
        Me.grdTransaction.RowEditing = -1
        Me.grdTransaction.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdTransaction.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.grdTransaction.RowHeadersWidth = 21
        Me.grdTransaction.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdTransaction.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.grdTransaction.RowValid = True
        Me.grdTransaction.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdTransaction.Size = New System.Drawing.Size(690, 83)
        Me.grdTransaction.TabIndex = 17
        '
        'btnAddTransaction
        '
        Me.btnAddTransaction.Location = New System.Drawing.Point(12, 360)
        Me.btnAddTransaction.Name = "btnAddTransaction"
        Me.btnAddTransaction.Size = New System.Drawing.Size(80, 23)
        Me.btnAddTransaction.TabIndex = 14
        Me.btnAddTransaction.Text = "Add Row"
        Me.btnAddTransaction.UseVisualStyleBackColor = True
        '
        'colTransactionNumber
        '
        Me.colTransactionNumber.DataPropertyName = "TransactionNumber"
        Me.colTransactionNumber.HeaderText = "Food Benefit #"
        Me.colTransactionNumber.MaxInputLength = 10
        Me.colTransactionNumber.Name = "colTransactionNumber"
        '
        'colCard
        '
        Me.colCard.DataPropertyName = "CardNumber"
        Me.colCard.HeaderText = "Card #"
        Me.colCard.Name = "colCard"
        Me.colCard.Width = 110
        '
        'colExpectedAmt
        '
        Me.colExpectedAmt.DataPropertyName = "ExpectedRedemptionAmount"
        Me.colExpectedAmt.HeaderText = "Expected Redemption Amt"
        Me.colExpectedAmt.MaxInputLength = 10
        Me.colExpectedAmt.Name = "colExpectedAmt"
        Me.colExpectedAmt.Width = 170
        '
        'colDate
        '
        Me.colDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Date
        Me.colDate.CustomFormat = "MM/dd/yyyy"
        Me.colDate.DataPropertyName = "RedemptionDateString"
        Me.colDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.CurrentDate
        Me.colDate.HeaderText = "Redemption Date"
        Me.colDate.Name = "colDate"
        Me.colDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colDate.UseUTC = False
        Me.colDate.Width = 110
        '
        'colActualAmt
        '
        Me.colActualAmt.DataPropertyName = "RedemptionAmountString"
        Me.colActualAmt.HeaderText = "Actual Redemption Amount"
        Me.colActualAmt.Name = "colActualAmt"
        Me.colActualAmt.Width = 167
        '
        'colPAN
        '
        Me.colPAN.DataPropertyName = "DisplayPAN"
        Me.colPAN.HeaderText = "PAN"
        Me.colPAN.MaxInputLength = 17
        Me.colPAN.Name = "colPAN"
        Me.colPAN.Width = 110
        '
        'colEBTDate
        '
        Me.colEBTDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Date
        Me.colEBTDate.CanBeNull = True
        Me.colEBTDate.CustomFormat = "MM/dd/yyyy"
        Me.colEBTDate.DataPropertyName = "DisplayDate"
        Me.colEBTDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.CurrentDate
        Me.colEBTDate.HeaderText = "Date"
        Me.colEBTDate.Name = "colEBTDate"
        Me.colEBTDate.UseUTC = False
        Me.colEBTDate.Width = 80
        '
        'colD4Link
        '
        Me.colD4Link.HeaderText = ""
        Me.colD4Link.Name = "colD4Link"
        Me.colD4Link.Width = 30
        '
        'colTime
        '
        Me.colTime.DataPropertyName = "DisplayTime"
        Me.colTime.HeaderText = "Time"
        Me.colTime.Name = "colTime"
        Me.colTime.ReadOnly = True
        Me.colTime.Width = 70
        '
        'colClaimAmt
        '
        Me.colClaimAmt.DataPropertyName = "DisplayClaimedAmt"
        Me.colClaimAmt.HeaderText = "Claim Amt"
        Me.colClaimAmt.Name = "colClaimAmt"
        Me.colClaimAmt.ReadOnly = True
        Me.colClaimAmt.Width = 70
        '
        'colPaidAmt
        '
        Me.colPaidAmt.DataPropertyName = "DisplayPaidAmt"
        Me.colPaidAmt.HeaderText = "Paid Amt"
        Me.colPaidAmt.Name = "colPaidAmt"
        Me.colPaidAmt.ReadOnly = True
        Me.colPaidAmt.Width = 70
        '
        'colDiscAmt
        '
        Me.colDiscAmt.DataPropertyName = "DisplayDiscountAmt"
        Me.colDiscAmt.HeaderText = "Dis Amt"
        Me.colDiscAmt.Name = "colDiscAmt"
        Me.colDiscAmt.ReadOnly = True
        Me.colDiscAmt.Width = 70
        '
        'colMRC
        '
        Me.colMRC.DataPropertyName = "MRCCd"
        Me.colMRC.HeaderText = "MRC"
        Me.colMRC.Name = "colMRC"
        Me.colMRC.ReadOnly = True
        Me.colMRC.Width = 40
        '
        'colPOSCC
        '
        Me.colPOSCC.DataPropertyName = "POSCC"
        Me.colPOSCC.HeaderText = "POS CC"
        Me.colPOSCC.Name = "colPOSCC"
        Me.colPOSCC.ReadOnly = True
        Me.colPOSCC.Width = 80
        '
        'colTerminal
        '
        Me.colTerminal.DataPropertyName = "Terminal"
        Me.colTerminal.HeaderText = "Terminal"
        Me.colTerminal.Name = "colTerminal"
        Me.colTerminal.ReadOnly = True
        Me.colTerminal.Width = 65
        '
        'colTrace
        '
        Me.colTrace.DataPropertyName = "DisplayTraceNr"
        Me.colTrace.HeaderText = "Trace"
        Me.colTrace.Name = "colTrace"
        Me.colTrace.ReadOnly = True
        Me.colTrace.Width = 50
        '
        'colExpAmt
        '
        Me.colExpAmt.DataPropertyName = "DisplayTransAmt"
        Me.colExpAmt.HeaderText = "Exp Amt"
        Me.colExpAmt.MaxInputLength = 10
        Me.colExpAmt.Name = "colExpAmt"
        Me.colExpAmt.ReadOnly = True
        Me.colExpAmt.Width = 90
        '
        'colE2Link
        '
        Me.colE2Link.HeaderText = ""
        Me.colE2Link.Name = "colE2Link"
        Me.colE2Link.Width = 30
        '
        'colOutcome
        '
        Me.colOutcome.DataPropertyName = "OutcomeCd"
        Me.colOutcome.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.colOutcome.HeaderText = "Outcome"
        Me.colOutcome.Name = "colOutcome"
        '
        'colComments
        '
        Me.colComments.DataPropertyName = "Comments"
        Me.colComments.HeaderText = "Comments"
        Me.colComments.MaxInputLength = 30
        Me.colComments.Name = "colComments"
        Me.colComments.Width = 150
        '
        'bsTransaction
        '
        Me.bsTransaction.DataMember = "cVendorInvestFIList"
        Me.bsTransaction.DataSource = Me.bsComplianceBuy
        '
        'bsComplianceBuy
        '
        Me.bsComplianceBuy.AllowNew = False
        Me.bsComplianceBuy.DataMember = "cComplianceBuyList"
        Me.bsComplianceBuy.DataSource = Me.bsInvestigation
        '
        'bsInvestigation
        '
        Me.bsInvestigation.AllowNew = False
        Me.bsInvestigation.DataMember = "cVendorInvestigationList"
        Me.bsInvestigation.DataSource = Me.bsVendor
        '
        'bsVendor
        '
        Me.bsVendor.AllowNew = False
        Me.bsVendor.DataMember = "cVendorList"
        Me.bsVendor.DataSource = GetType(TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorDatasetEntity)
        '
        'btnRemoveTransaction
        '
        Me.btnRemoveTransaction.Location = New System.Drawing.Point(12, 389)
        Me.btnRemoveTransaction.Name = "btnRemoveTransaction"
        Me.btnRemoveTransaction.Size = New System.Drawing.Size(80, 23)
        Me.btnRemoveTransaction.TabIndex = 15
        Me.btnRemoveTransaction.Text = "Remove Row"
        Me.btnRemoveTransaction.UseVisualStyleBackColor = True
        '
        'grdViolation
        '
        Me.grdViolation.AddRowButton = Me.btnAddViolation
        Me.grdViolation.AllowUserToAddRows = False
        Me.grdViolation.AllowUserToDeleteRows = False
        Me.grdViolation.AllowUserToResizeColumns = False
        Me.grdViolation.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdViolation.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdViolation.AutoGenerateColumns = False
        Me.grdViolation.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdViolation.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdViolation.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdViolation.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdViolation.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colViolationDate, Me.colViolationType, Me.colPoints, Me.colSanctionsEndDate, Me.colDetails, Me.colPatternEst, Me.colNotified, Me.colNonNotification})
        Me.grdViolation.DataSource = Me.bsViolation
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdViolation.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdViolation.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdViolation.EnableHeadersVisualStyles = False
        Me.grdViolation.GridColor = System.Drawing.SystemColors.Control
        Me.grdViolation.Location = New System.Drawing.Point(98, 169)
        Me.grdViolation.MultiSelect = False
        Me.grdViolation.Name = "grdViolation"
        Me.grdViolation.RemoveRowButton = Me.btnRemoveViolation
        Me.grdViolation.RowEditing = -1
        Me.grdViolation.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdViolation.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdViolation.RowHeadersWidth = 21
        Me.grdViolation.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdViolation.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdViolation.RowValid = True
        Me.grdViolation.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdViolation.Size = New System.Drawing.Size(690, 83)
        Me.grdViolation.TabIndex = 9
        '
        'btnAddViolation
        '
        Me.btnAddViolation.Location = New System.Drawing.Point(12, 150)
        Me.btnAddViolation.Name = "btnAddViolation"
        Me.btnAddViolation.Size = New System.Drawing.Size(80, 23)
        Me.btnAddViolation.TabIndex = 6
        Me.btnAddViolation.Text = "Add Row"
        Me.btnAddViolation.UseVisualStyleBackColor = True
        '
        'bsViolation
        '
        Me.bsViolation.DataMember = "cVendorInvActViolationList"
        Me.bsViolation.DataSource = Me.bsComplianceBuy
        '
        'btnRemoveViolation
        '
        Me.btnRemoveViolation.Location = New System.Drawing.Point(12, 179)
        Me.btnRemoveViolation.Name = "btnRemoveViolation"
        Me.btnRemoveViolation.Size = New System.Drawing.Size(80, 23)
        Me.btnRemoveViolation.TabIndex = 7
        Me.btnRemoveViolation.Text = "Remove Row"
        Me.btnRemoveViolation.UseVisualStyleBackColor = True
        '
        'grdAction
        '
        Me.grdAction.AddRowButton = Me.btnAddAction
        Me.grdAction.AllowUserToAddRows = False
        Me.grdAction.AllowUserToDeleteRows = False
        Me.grdAction.AllowUserToResizeColumns = False
        Me.grdAction.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdAction.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.grdAction.AutoGenerateColumns = False
        Me.grdAction.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdAction.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdAction.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.grdAction.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAction.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colStartDate, Me.colExpectedEnd, Me.colActualEnd, Me.colActionType, Me.colSASanction, Me.colRefToFsDate, Me.colAlertMe})
        Me.grdAction.DataSource = Me.bsAction
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdAction.DefaultCellStyle = DataGridViewCellStyle9
        Me.grdAction.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdAction.EnableHeadersVisualStyles = False
        Me.grdAction.GridColor = System.Drawing.SystemColors.Control
        Me.grdAction.Location = New System.Drawing.Point(98, 274)
        Me.grdAction.MultiSelect = False
        Me.grdAction.Name = "grdAction"
        Me.grdAction.RemoveRowButton = Me.btnRemoveAction
        Me.grdAction.RowEditing = -1
        Me.grdAction.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdAction.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.grdAction.RowHeadersWidth = 21
        Me.grdAction.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdAction.RowsDefaultCellStyle = DataGridViewCellStyle12
        Me.grdAction.RowValid = True
        Me.grdAction.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdAction.Size = New System.Drawing.Size(690, 83)
        Me.grdAction.TabIndex = 13
        '
        'btnAddAction
        '
        Me.btnAddAction.Location = New System.Drawing.Point(12, 254)
        Me.btnAddAction.Name = "btnAddAction"
        Me.btnAddAction.Size = New System.Drawing.Size(80, 23)
        Me.btnAddAction.TabIndex = 10
        Me.btnAddAction.Text = "Add Row"
        Me.btnAddAction.UseVisualStyleBackColor = True
        '
        'bsAction
        '
        Me.bsAction.DataMember = "cVendorInvestActionList"
        Me.bsAction.DataSource = Me.bsComplianceBuy
        '
        'btnRemoveAction
        '
        Me.btnRemoveAction.Location = New System.Drawing.Point(12, 283)
        Me.btnRemoveAction.Name = "btnRemoveAction"
        Me.btnRemoveAction.Size = New System.Drawing.Size(80, 23)
        Me.btnRemoveAction.TabIndex = 11
        Me.btnRemoveAction.Text = "Remove Row"
        Me.btnRemoveAction.UseVisualStyleBackColor = True
        '
        'cboOutcome
        '
        Me.cboOutcome.AllowNull = False
        Me.cboOutcome.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.bsComplianceBuy, "OutcomeCd", True))
        Me.cboOutcome.DisplayMember = "LongDc"
        Me.cboOutcome.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutcome.FormattingEnabled = True
        Me.cboOutcome.Location = New System.Drawing.Point(707, 81)
        Me.cboOutcome.MyActiveList = Nothing
        Me.cboOutcome.MyList = Nothing
        Me.cboOutcome.Name = "cboOutcome"
        Me.cboOutcome.ReadOnly = False
        Me.cboOutcome.Size = New System.Drawing.Size(81, 21)
        Me.cboOutcome.TabIndex = 5
        Me.cboOutcome.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Text
        Me.cboOutcome.ValueMember = "AssignedCd"
        '
        'chkList
        '
        Me.chkList.CheckBoxed = False
        Me.chkList.CheckBoxValueMember = "ChecklistIn"
        Me.chkList.CheckOnClick = True
        Me.chkList.DisplayMember = "DisplayNAme"
        Me.chkList.FormattingEnabled = True
        Me.chkList.Location = New System.Drawing.Point(226, 81)
        Me.chkList.Name = "chkList"
        Me.chkList.ReadOnly = False
        Me.chkList.Size = New System.Drawing.Size(258, 64)
        Me.chkList.TabIndex = 3
        Me.chkList.TriState = False
        Me.chkList.ValueMember = "CheckListCd"
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'colStartDate
        '
        Me.colStartDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Date
        Me.colStartDate.CanBeNull = True
        Me.colStartDate.CustomFormat = "MM/dd/yyyy"
        Me.colStartDate.DataPropertyName = "StartDtDisplay"
        Me.colStartDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.CurrentDate
        Me.colStartDate.Frozen = True
        Me.colStartDate.HeaderText = "Start Date"
        Me.colStartDate.Name = "colStartDate"
        Me.colStartDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colStartDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colStartDate.UseUTC = False
        Me.colStartDate.Width = 90
        '
        'colExpectedEnd
        '
        Me.colExpectedEnd.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Date
        Me.colExpectedEnd.CanBeNull = True
        Me.colExpectedEnd.CustomFormat = "MM/dd/yyyy"
        Me.colExpectedEnd.DataPropertyName = "ExpectedEndDtDisplay"
        Me.colExpectedEnd.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.CurrentDate
        Me.colExpectedEnd.HeaderText = "Expected End Date"
        Me.colExpectedEnd.Name = "colExpectedEnd"
        Me.colExpectedEnd.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colExpectedEnd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colExpectedEnd.UseUTC = False
        Me.colExpectedEnd.Width = 120
        '
        'colActualEnd
        '
        Me.colActualEnd.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Date
        Me.colActualEnd.CanBeNull = True
        Me.colActualEnd.CustomFormat = "MM/dd/yyyy"
        Me.colActualEnd.DataPropertyName = "ActualEndDt"
        Me.colActualEnd.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.CurrentDate
        Me.colActualEnd.HeaderText = "Actual End Date"
        Me.colActualEnd.Name = "colActualEnd"
        Me.colActualEnd.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colActualEnd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colActualEnd.UseUTC = False
        '
        'colActionType
        '
        Me.colActionType.DataPropertyName = "ActionCd"
        Me.colActionType.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.colActionType.DropDownWidth = 197
        Me.colActionType.HeaderText = "Type"
        Me.colActionType.Name = "colActionType"
        Me.colActionType.Width = 197
        '
        'colSASanction
        '
        Me.colSASanction.DataPropertyName = "SASanctionsIn"
        Me.colSASanction.HeaderText = "SA Sanction"
        Me.colSASanction.Name = "colSASanction"
        Me.colSASanction.Width = 120
        '
        'colRefToFsDate
        '
        Me.colRefToFsDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Date
        Me.colRefToFsDate.CanBeNull = True
        Me.colRefToFsDate.CustomFormat = "MM/dd/yyyy"
        Me.colRefToFsDate.DataPropertyName = "RefFSDtDisplay"
        Me.colRefToFsDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.CurrentDate
        Me.colRefToFsDate.HeaderText = "Ref. to FS Date"
        Me.colRefToFsDate.Name = "colRefToFsDate"
        Me.colRefToFsDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colRefToFsDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colRefToFsDate.UseUTC = False
        '
        'colAlertMe
        '
        Me.colAlertMe.DataPropertyName = "TicklerIn"
        Me.colAlertMe.HeaderText = "Alert Me"
        Me.colAlertMe.MinimumWidth = 40
        Me.colAlertMe.Name = "colAlertMe"
        '
        'colViolationDate
        '
        Me.colViolationDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Date
        Me.colViolationDate.CanBeNull = True
        Me.colViolationDate.CustomFormat = "MM/dd/yyyy"
        Me.colViolationDate.DataPropertyName = "ViolationDtDisplay"
        Me.colViolationDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.CurrentDate
        Me.colViolationDate.Frozen = True
        Me.colViolationDate.HeaderText = "Date"
        Me.colViolationDate.Name = "colViolationDate"
        Me.colViolationDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colViolationDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colViolationDate.UseUTC = False
        Me.colViolationDate.Width = 90
        '
        'colViolationType
        '
        Me.colViolationType.DataPropertyName = "VVio_ID"
        Me.colViolationType.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.colViolationType.DropDownWidth = 160
        Me.colViolationType.HeaderText = "Type"
        Me.colViolationType.Name = "colViolationType"
        Me.colViolationType.Width = 140
        '
        'colPoints
        '
        Me.colPoints.DataPropertyName = "SanctionPtsDisplay"
        Me.colPoints.HeaderText = "Sanc Pts"
        Me.colPoints.MaxInputLength = 3
        Me.colPoints.Name = "colPoints"
        Me.colPoints.ReadOnly = True
        Me.colPoints.Width = 70
        '
        'colSanctionsEndDate
        '
        Me.colSanctionsEndDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Date
        Me.colSanctionsEndDate.CanBeNull = True
        Me.colSanctionsEndDate.CustomFormat = "MM/dd/yyyy"
        Me.colSanctionsEndDate.DataPropertyName = "PtsEndDtDisplay"
        Me.colSanctionsEndDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.CurrentDate
        Me.colSanctionsEndDate.HeaderText = "Sanc Pts End Dt"
        Me.colSanctionsEndDate.Name = "colSanctionsEndDate"
        Me.colSanctionsEndDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSanctionsEndDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colSanctionsEndDate.UseUTC = False
        '
        'colDetails
        '
        Me.colDetails.DataPropertyName = "Details"
        Me.colDetails.HeaderText = "Details"
        Me.colDetails.MaxInputLength = 80
        Me.colDetails.MinimumWidth = 40
        Me.colDetails.Name = "colDetails"
        Me.colDetails.Width = 157
        '
        'colPatternEst
        '
        Me.colPatternEst.DataPropertyName = "PatternEstablishedIn"
        Me.colPatternEst.HeaderText = "Pattern Established"
        Me.colPatternEst.Name = "colPatternEst"
        Me.colPatternEst.Width = 150
        '
        'colNotified
        '
        Me.colNotified.DataPropertyName = "NotificationSentIn"
        Me.colNotified.HeaderText = "NotificationSent"
        Me.colNotified.Name = "colNotified"
        Me.colNotified.Width = 150
        '
        'colNonNotification
        '
        Me.colNonNotification.DataPropertyName = "DocumentedNonNotificationIn"
        Me.colNonNotification.HeaderText = "Documented Non-notification"
        Me.colNonNotification.Name = "colNonNotification"
        Me.colNonNotification.Width = 200
        '
        'ComplianceBuy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.cboOutcome)
        Me.Controls.Add(Me.lblOutcome)
        Me.Controls.Add(Me.lblGrid2)
        Me.Controls.Add(Me.lblGrid1)
        Me.Controls.Add(Me.lblVisitChecklist)
        Me.Controls.Add(Me.lblGrid3)
        Me.Controls.Add(Me.btnRemoveViolation)
        Me.Controls.Add(Me.btnAddViolation)
        Me.Controls.Add(Me.grdTransaction)
        Me.Controls.Add(Me.grdAction)
        Me.Controls.Add(Me.btnAddAction)
        Me.Controls.Add(Me.btnRemoveAction)
        Me.Controls.Add(Me.btnAddTransaction)
        Me.Controls.Add(Me.btnRemoveTransaction)
        Me.Controls.Add(Me.grdViolation)
        Me.Controls.Add(Me.chkList)
        Me.HeaderText = "Compliance Activity"
        Me.hpHelp.SetHelpKeyword(Me, "/vendor_management_panels/compliance_activity_panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "ComplianceBuy"
        Me.PenVisible = True
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.chkList, 0)
        Me.Controls.SetChildIndex(Me.grdViolation, 0)
        Me.Controls.SetChildIndex(Me.btnRemoveTransaction, 0)
        Me.Controls.SetChildIndex(Me.btnAddTransaction, 0)
        Me.Controls.SetChildIndex(Me.btnRemoveAction, 0)
        Me.Controls.SetChildIndex(Me.btnAddAction, 0)
        Me.Controls.SetChildIndex(Me.grdAction, 0)
        Me.Controls.SetChildIndex(Me.grdTransaction, 0)
        Me.Controls.SetChildIndex(Me.btnAddViolation, 0)
        Me.Controls.SetChildIndex(Me.btnRemoveViolation, 0)
        Me.Controls.SetChildIndex(Me.lblGrid3, 0)
        Me.Controls.SetChildIndex(Me.lblVisitChecklist, 0)
        Me.Controls.SetChildIndex(Me.lblGrid1, 0)
        Me.Controls.SetChildIndex(Me.lblGrid2, 0)
        Me.Controls.SetChildIndex(Me.lblOutcome, 0)
        Me.Controls.SetChildIndex(Me.cboOutcome, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.pnlHeader, 0)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
        Me.pnlHeader.ResumeLayout(False)
        CType(Me.grdTransaction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTransaction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsComplianceBuy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsInvestigation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdViolation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsViolation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsAction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdTransaction As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents btnRemoveTransaction As System.Windows.Forms.Button
    Friend WithEvents btnAddTransaction As System.Windows.Forms.Button
    Friend WithEvents bsVendor As System.Windows.Forms.BindingSource
    Friend WithEvents bsInvestigation As System.Windows.Forms.BindingSource
    Friend WithEvents bsComplianceBuy As System.Windows.Forms.BindingSource
    Friend WithEvents lblVisitChecklist As System.Windows.Forms.Label
    Friend WithEvents lblGrid3 As System.Windows.Forms.Label
    Friend WithEvents bsTransaction As System.Windows.Forms.BindingSource
    Friend WithEvents lblGrid2 As System.Windows.Forms.Label
    Friend WithEvents lblGrid1 As System.Windows.Forms.Label
    Friend WithEvents grdViolation As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents grdAction As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents btnRemoveViolation As System.Windows.Forms.Button
    Friend WithEvents btnAddAction As System.Windows.Forms.Button
    Friend WithEvents btnRemoveAction As System.Windows.Forms.Button
    Friend WithEvents btnAddViolation As System.Windows.Forms.Button
    Friend WithEvents bsViolation As System.Windows.Forms.BindingSource
    Friend WithEvents bsAction As System.Windows.Forms.BindingSource
    Friend WithEvents cboOutcome As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblOutcome As System.Windows.Forms.Label
    Friend WithEvents colTransactionNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCard As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExpectedAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents colActualAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOutcome As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colComments As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPAN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEBTDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents colD4Link As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents colTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colClaimAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPaidAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDiscAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMRC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPOSCC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTerminal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTrace As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExpAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colE2Link As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents chkList As TALMEBEX.Infrastructure.Control.WICCheckBoxList
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents extbase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents colViolationDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents colViolationType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colPoints As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSanctionsEndDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents colDetails As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPatternEst As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colNotified As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colNonNotification As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colStartDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents colExpectedEnd As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents colActualEnd As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents colActionType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colSASanction As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colRefToFsDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents colAlertMe As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
