<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RoutineMonitoring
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
    Private extBase As TALMEBEX.Infrastructure.Control.WICExtender

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.extBase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.lnkFoodWaiver = New System.Windows.Forms.LinkLabel()
        Me.lblVisitChecklist = New System.Windows.Forms.Label()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.lblGrid1 = New System.Windows.Forms.Label()
        Me.lblGrid2 = New System.Windows.Forms.Label()
        Me.lblTrans = New System.Windows.Forms.Label()
        Me.grpLink = New System.Windows.Forms.GroupBox()
        Me.grpResult = New System.Windows.Forms.GroupBox()
        Me.chkInCompliance = New TALMEBEX.Infrastructure.Control.ToggleCheckBox()
        Me.chkList = New TALMEBEX.Infrastructure.Control.WICCheckBoxList()
        Me.btnAddViolation = New System.Windows.Forms.Button()
        Me.btnRemoveAction = New System.Windows.Forms.Button()
        Me.btnAddAction = New System.Windows.Forms.Button()
        Me.btnRemoveViolation = New System.Windows.Forms.Button()
        Me.grdAction = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.grdViolation = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.grdViolationDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdViolationType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.grdPoints = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdSanctionsEndDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdDetails = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bsVendor = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsMonitoring = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsViolation = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsAction = New System.Windows.Forms.BindingSource(Me.components)
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        Me.btnRemoveTransaction = New System.Windows.Forms.Button()
        Me.btnAddTransaction = New System.Windows.Forms.Button()
        Me.bsTransaction = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn29 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn31 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn33 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn34 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn35 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn36 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn37 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn38 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn39 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn40 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn41 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn42 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn43 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn44 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn45 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn46 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn47 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn48 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn49 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn50 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn51 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn52 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn53 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdTransactionManual = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.chkManual = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colPan = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.colD4Link = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.colTime = New TALMEBEX.Infrastructure.Control.DataGridViewTimePickerColumn()
        Me.colclaimAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colpaidAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDiscAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMrc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPoscc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTerminal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTrace = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colExpAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colE2Link = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.grdStartDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdExpectedEnd = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdActualEnd = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdActionType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.grdSASanction = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.grdRefToFsDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdAlertMe = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.grpLink.SuspendLayout()
        Me.grpResult.SuspendLayout()
        CType(Me.grdAction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdViolation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsMonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsViolation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsAction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTransaction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdTransactionManual, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.baseNavigatorUserControl.NavigatorLabelText = "Record Dates"
        Me.baseNavigatorUserControl.PenVisible = True
        Me.baseNavigatorUserControl.TabIndex = 0
        '
        'lblmodifiedDate
        '
        Me.extBase.SetNeverResize(Me.lblmodifiedDate, False)
        Me.extBase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.TabIndex = 17
        Me.lblmodifiedDate.UseMnemonic = False
        Me.lblmodifiedDate.Visible = False
        '
        'lblModifiedUser
        '
        Me.extBase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extBase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.TabIndex = 16
        Me.lblModifiedUser.UseMnemonic = False
        Me.lblModifiedUser.Visible = False
        '
        'txtFocus
        '
        Me.extBase.SetCanBeNegative(Me.txtFocus, False)
        Me.extBase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.txtFocus.Location = New System.Drawing.Point(-20, 100)
        Me.txtFocus.TabIndex = 1
        Me.extBase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.Text)
        '
        'lnkFoodWaiver
        '
        Me.lnkFoodWaiver.AutoSize = True
        Me.lnkFoodWaiver.Location = New System.Drawing.Point(22, 16)
        Me.lnkFoodWaiver.Name = "lnkFoodWaiver"
        Me.extBase.SetNeverResize(Me.lnkFoodWaiver, False)
        Me.extBase.SetRequired(Me.lnkFoodWaiver, False)
        Me.lnkFoodWaiver.Size = New System.Drawing.Size(68, 13)
        Me.lnkFoodWaiver.TabIndex = 0
        Me.lnkFoodWaiver.TabStop = True
        Me.lnkFoodWaiver.Text = "Food Waiver"
        Me.lnkFoodWaiver.UseMnemonic = False
        '
        'lblVisitChecklist
        '
        Me.lblVisitChecklist.AutoSize = True
        Me.lblVisitChecklist.Location = New System.Drawing.Point(527, 62)
        Me.lblVisitChecklist.Name = "lblVisitChecklist"
        Me.extBase.SetNeverResize(Me.lblVisitChecklist, False)
        Me.extBase.SetRequired(Me.lblVisitChecklist, False)
        Me.lblVisitChecklist.Size = New System.Drawing.Size(71, 13)
        Me.lblVisitChecklist.TabIndex = 4
        Me.lblVisitChecklist.Text = "Visit Checklist"
        Me.lblVisitChecklist.UseMnemonic = False
        '
        'lblComments
        '
        Me.lblComments.AutoSize = True
        Me.lblComments.Location = New System.Drawing.Point(35, 95)
        Me.lblComments.Name = "lblComments"
        Me.extBase.SetNeverResize(Me.lblComments, False)
        Me.extBase.SetRequired(Me.lblComments, False)
        Me.lblComments.Size = New System.Drawing.Size(57, 13)
        Me.lblComments.TabIndex = 6
        Me.lblComments.Text = "Comments"
        Me.lblComments.UseMnemonic = False
        '
        'txtComments
        '
        Me.extBase.SetCanBeNegative(Me.txtComments, False)
        Me.extBase.SetIntegerLength(Me.txtComments, CType(0, Byte))
        Me.txtComments.Location = New System.Drawing.Point(98, 95)
        Me.txtComments.MaxLength = 4000
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtComments.Size = New System.Drawing.Size(384, 49)
        Me.txtComments.TabIndex = 7
        Me.extBase.SetValueType(Me.txtComments, TALMEBEX.Infrastructure.Control.AcceptedType.Text)
        '
        'lblGrid1
        '
        Me.lblGrid1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid1.Location = New System.Drawing.Point(98, 148)
        Me.lblGrid1.Name = "lblGrid1"
        Me.extBase.SetNeverResize(Me.lblGrid1, False)
        Me.extBase.SetRequired(Me.lblGrid1, False)
        Me.lblGrid1.Size = New System.Drawing.Size(690, 20)
        Me.lblGrid1.TabIndex = 10
        Me.lblGrid1.Text = "Violations"
        Me.lblGrid1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGrid1.UseMnemonic = False
        '
        'lblGrid2
        '
        Me.lblGrid2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid2.Location = New System.Drawing.Point(98, 257)
        Me.lblGrid2.Name = "lblGrid2"
        Me.extBase.SetNeverResize(Me.lblGrid2, False)
        Me.extBase.SetRequired(Me.lblGrid2, False)
        Me.lblGrid2.Size = New System.Drawing.Size(690, 20)
        Me.lblGrid2.TabIndex = 14
        Me.lblGrid2.Text = "Actions"
        Me.lblGrid2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGrid2.UseMnemonic = False
        '
        'lblTrans
        '
        Me.lblTrans.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblTrans.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTrans.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrans.Location = New System.Drawing.Point(98, 366)
        Me.lblTrans.Name = "lblTrans"
        Me.extBase.SetNeverResize(Me.lblTrans, False)
        Me.extBase.SetRequired(Me.lblTrans, False)
        Me.lblTrans.Size = New System.Drawing.Size(690, 20)
        Me.lblTrans.TabIndex = 404
        Me.lblTrans.Text = "Trip Through the Lane Transactions"
        Me.lblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTrans.UseMnemonic = False
        '
        'grpLink
        '
        Me.grpLink.Controls.Add(Me.lnkFoodWaiver)
        Me.grpLink.Location = New System.Drawing.Point(98, 53)
        Me.grpLink.Name = "grpLink"
        Me.grpLink.Size = New System.Drawing.Size(112, 39)
        Me.grpLink.TabIndex = 2
        Me.grpLink.TabStop = False
        Me.grpLink.Text = "Links"
        '
        'grpResult
        '
        Me.grpResult.Controls.Add(Me.chkInCompliance)
        Me.grpResult.Location = New System.Drawing.Point(254, 53)
        Me.grpResult.Name = "grpResult"
        Me.grpResult.Size = New System.Drawing.Size(135, 39)
        Me.grpResult.TabIndex = 3
        Me.grpResult.TabStop = False
        Me.grpResult.Text = "Results of Monitoring"
        '
        'chkInCompliance
        '
        Me.chkInCompliance.ActiveControl = False
        Me.chkInCompliance.AllowNull = True
        Me.chkInCompliance.AutoSize = True
        Me.chkInCompliance.ChildControl = Nothing
        Me.chkInCompliance.ControlName = Nothing
        Me.chkInCompliance.ForceDisable = False
        Me.chkInCompliance.IsReadOnly = False
        Me.chkInCompliance.Location = New System.Drawing.Point(20, 19)
        Me.chkInCompliance.Name = "chkInCompliance"
        Me.chkInCompliance.ReadOnly = False
        Me.chkInCompliance.Reverse = False
        Me.chkInCompliance.Size = New System.Drawing.Size(93, 17)
        Me.chkInCompliance.TabIndex = 0
        Me.chkInCompliance.Text = "In Compliance"
        Me.chkInCompliance.ThreeState = True
        Me.chkInCompliance.UseVisualStyleBackColor = True
        '
        'chkList
        '
        Me.chkList.CheckBoxed = False
        Me.chkList.CheckBoxValueMember = Nothing
        Me.chkList.CheckOnClick = True
        Me.chkList.FormattingEnabled = True
        Me.chkList.HorizontalScrollbar = True
        Me.chkList.Location = New System.Drawing.Point(530, 79)
        Me.chkList.Name = "chkList"
        Me.chkList.ReadOnly = False
        Me.chkList.Size = New System.Drawing.Size(258, 64)
        Me.chkList.TabIndex = 5
        Me.chkList.TriState = False
        '
        'btnAddViolation
        '
        Me.btnAddViolation.Location = New System.Drawing.Point(12, 148)
        Me.btnAddViolation.Name = "btnAddViolation"
        Me.btnAddViolation.Size = New System.Drawing.Size(80, 23)
        Me.btnAddViolation.TabIndex = 8
        Me.btnAddViolation.Text = "Add Row"
        Me.btnAddViolation.UseVisualStyleBackColor = True
        '
        'btnRemoveAction
        '
        Me.btnRemoveAction.Location = New System.Drawing.Point(13, 306)
        Me.btnRemoveAction.Name = "btnRemoveAction"
        Me.btnRemoveAction.Size = New System.Drawing.Size(80, 23)
        Me.btnRemoveAction.TabIndex = 13
        Me.btnRemoveAction.Text = "Remove Row"
        Me.btnRemoveAction.UseVisualStyleBackColor = True
        '
        'btnAddAction
        '
        Me.btnAddAction.Location = New System.Drawing.Point(12, 277)
        Me.btnAddAction.Name = "btnAddAction"
        Me.btnAddAction.Size = New System.Drawing.Size(80, 23)
        Me.btnAddAction.TabIndex = 12
        Me.btnAddAction.Text = "Add Row"
        Me.btnAddAction.UseVisualStyleBackColor = True
        '
        'btnRemoveViolation
        '
        Me.btnRemoveViolation.Location = New System.Drawing.Point(12, 175)
        Me.btnRemoveViolation.Name = "btnRemoveViolation"
        Me.btnRemoveViolation.Size = New System.Drawing.Size(80, 23)
        Me.btnRemoveViolation.TabIndex = 9
        Me.btnRemoveViolation.Text = "Remove Row"
        Me.btnRemoveViolation.UseVisualStyleBackColor = True
        '
        'grdAction
        '
        Me.grdAction.AddRowButton = Nothing
        Me.grdAction.AllowUserToAddRows = False
        Me.grdAction.AllowUserToDeleteRows = False
        Me.grdAction.AllowUserToResizeColumns = False
        Me.grdAction.AllowUserToResizeRows = False
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdAction.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
        Me.grdAction.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdAction.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdAction.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.grdAction.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAction.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdStartDate, Me.grdExpectedEnd, Me.grdActualEnd, Me.grdActionType, Me.grdSASanction, Me.grdRefToFsDate, Me.grdAlertMe})
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdAction.DefaultCellStyle = DataGridViewCellStyle13
        Me.grdAction.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdAction.EnableHeadersVisualStyles = False
        Me.grdAction.GridColor = System.Drawing.SystemColors.Control
        Me.grdAction.Location = New System.Drawing.Point(98, 277)
        Me.grdAction.MultiSelect = False
        Me.grdAction.Name = "grdAction"
        Me.grdAction.RemoveRowButton = Nothing
        Me.grdAction.RowEditing = -1
        Me.grdAction.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdAction.RowHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.grdAction.RowHeadersWidth = 21
        Me.grdAction.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdAction.RowsDefaultCellStyle = DataGridViewCellStyle15
        Me.grdAction.RowValid = True
        Me.grdAction.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdAction.Size = New System.Drawing.Size(690, 83)
        Me.grdAction.TabIndex = 15
        '
        'grdViolation
        '
        Me.grdViolation.AddRowButton = Nothing
        Me.grdViolation.AllowUserToAddRows = False
        Me.grdViolation.AllowUserToDeleteRows = False
        Me.grdViolation.AllowUserToResizeColumns = False
        Me.grdViolation.AllowUserToResizeRows = False
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdViolation.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle16
        Me.grdViolation.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdViolation.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdViolation.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.grdViolation.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdViolation.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdViolationDate, Me.grdViolationType, Me.grdPoints, Me.grdSanctionsEndDate, Me.grdDetails})
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdViolation.DefaultCellStyle = DataGridViewCellStyle18
        Me.grdViolation.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdViolation.EnableHeadersVisualStyles = False
        Me.grdViolation.GridColor = System.Drawing.SystemColors.Control
        Me.grdViolation.Location = New System.Drawing.Point(98, 168)
        Me.grdViolation.MultiSelect = False
        Me.grdViolation.Name = "grdViolation"
        Me.grdViolation.RemoveRowButton = Nothing
        Me.grdViolation.RowEditing = -1
        Me.grdViolation.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdViolation.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdViolation.RowHeadersWidth = 21
        Me.grdViolation.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdViolation.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.grdViolation.RowValid = True
        Me.grdViolation.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdViolation.Size = New System.Drawing.Size(690, 83)
        Me.grdViolation.TabIndex = 11
        '
        'grdViolationDate
        '
        Me.grdViolationDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Binded
        Me.grdViolationDate.CustomFormat = "MM/dd/yyyy"
        Me.grdViolationDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.dtDate
        Me.grdViolationDate.Frozen = True
        Me.grdViolationDate.HeaderText = "Date"
        Me.grdViolationDate.MinimumWidth = 40
        Me.grdViolationDate.Name = "grdViolationDate"
        Me.grdViolationDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdViolationDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdViolationDate.UseUTC = False
        Me.grdViolationDate.Width = 90
        '
        'grdViolationType
        '
        Me.grdViolationType.HeaderText = "Type"
        Me.grdViolationType.Name = "grdViolationType"
        Me.grdViolationType.Width = 160
        '
        'grdPoints
        '
        Me.grdPoints.HeaderText = "Sanc Pts"
        Me.grdPoints.MaxInputLength = 3
        Me.grdPoints.Name = "grdPoints"
        Me.grdPoints.ReadOnly = True
        Me.grdPoints.Width = 70
        '
        'grdSanctionsEndDate
        '
        Me.grdSanctionsEndDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Binded
        Me.grdSanctionsEndDate.CustomFormat = "MM/dd/yyyy"
        Me.grdSanctionsEndDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.dtDate
        Me.grdSanctionsEndDate.HeaderText = "Sanc Pts End Dt"
        Me.grdSanctionsEndDate.Name = "grdSanctionsEndDate"
        Me.grdSanctionsEndDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSanctionsEndDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdSanctionsEndDate.UseUTC = False
        '
        'grdDetails
        '
        Me.grdDetails.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.grdDetails.HeaderText = "Details"
        Me.grdDetails.MaxInputLength = 80
        Me.grdDetails.Name = "grdDetails"
        '
        'bsVendor
        '
        Me.bsVendor.DataMember = "cVendorList"
        Me.bsVendor.DataSource = GetType(TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorDatasetEntity)
        '
        'bsMonitoring
        '
        Me.bsMonitoring.DataSource = Me.bsVendor
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'btnRemoveTransaction
        '
        Me.btnRemoveTransaction.Location = New System.Drawing.Point(12, 392)
        Me.btnRemoveTransaction.Name = "btnRemoveTransaction"
        Me.btnRemoveTransaction.Size = New System.Drawing.Size(80, 23)
        Me.btnRemoveTransaction.TabIndex = 403
        Me.btnRemoveTransaction.Text = "&Remove Row"
        Me.btnRemoveTransaction.UseVisualStyleBackColor = True
        '
        'btnAddTransaction
        '
        Me.btnAddTransaction.Location = New System.Drawing.Point(12, 363)
        Me.btnAddTransaction.Name = "btnAddTransaction"
        Me.btnAddTransaction.Size = New System.Drawing.Size(80, 23)
        Me.btnAddTransaction.TabIndex = 402
        Me.btnAddTransaction.Text = "&Add Row"
        Me.btnAddTransaction.UseVisualStyleBackColor = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Sanc Pts"
        Me.DataGridViewTextBoxColumn1.MaxInputLength = 3
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 70
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.HeaderText = "Details"
        Me.DataGridViewTextBoxColumn2.MaxInputLength = 80
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "DisplayPAN"
        Me.DataGridViewTextBoxColumn3.HeaderText = "PAN"
        Me.DataGridViewTextBoxColumn3.MaxInputLength = 17
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 110
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "DisplayClaimedAmt"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Claim Amt"
        Me.DataGridViewTextBoxColumn4.MaxInputLength = 16
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 70
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "DisplayPaidAmt"
        Me.DataGridViewTextBoxColumn5.HeaderText = "Paid Amt"
        Me.DataGridViewTextBoxColumn5.MaxInputLength = 16
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 70
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "DisplayDiscountAmt"
        Me.DataGridViewTextBoxColumn6.HeaderText = "Dis Amt"
        Me.DataGridViewTextBoxColumn6.MaxInputLength = 16
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 70
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "MRCCdManual"
        Me.DataGridViewTextBoxColumn7.HeaderText = "MRC"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Width = 40
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "POSCCManul"
        Me.DataGridViewTextBoxColumn8.HeaderText = "POS CC"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 80
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "TerminalManual"
        Me.DataGridViewTextBoxColumn9.HeaderText = "Terminal"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Width = 65
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "DisplayTraceNr"
        Me.DataGridViewTextBoxColumn10.HeaderText = "Trace"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Width = 50
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "DisplayTransAmt"
        Me.DataGridViewTextBoxColumn11.HeaderText = "Exp Amt"
        Me.DataGridViewTextBoxColumn11.MaxInputLength = 10
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Width = 90
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.HeaderText = "E2"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Width = 30
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "ID"
        Me.DataGridViewTextBoxColumn13.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "LA_ID"
        Me.DataGridViewTextBoxColumn14.HeaderText = "LA_ID"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.DataPropertyName = "VOwn_ID"
        Me.DataGridViewTextBoxColumn15.HeaderText = "VOwn_ID"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.DataPropertyName = "Chain_ID"
        Me.DataGridViewTextBoxColumn16.HeaderText = "Chain_ID"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.DataPropertyName = "FFVendorID"
        Me.DataGridViewTextBoxColumn17.HeaderText = "FFVendorID"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.DataPropertyName = "StoreName"
        Me.DataGridViewTextBoxColumn18.HeaderText = "StoreName"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.DataPropertyName = "AliasName"
        Me.DataGridViewTextBoxColumn19.HeaderText = "AliasName"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.DataPropertyName = "InsertStfpID"
        Me.DataGridViewTextBoxColumn20.HeaderText = "InsertStfpID"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.DataPropertyName = "InsertDt"
        Me.DataGridViewTextBoxColumn21.HeaderText = "InsertDt"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        '
        'DataGridViewTextBoxColumn22
        '
        Me.DataGridViewTextBoxColumn22.DataPropertyName = "ModifyStfpID"
        Me.DataGridViewTextBoxColumn22.HeaderText = "ModifyStfpID"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.DataPropertyName = "ModifyDt"
        Me.DataGridViewTextBoxColumn23.HeaderText = "ModifyDt"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        '
        'DataGridViewTextBoxColumn24
        '
        Me.DataGridViewTextBoxColumn24.DataPropertyName = "RetailCoordinator"
        Me.DataGridViewTextBoxColumn24.HeaderText = "RetailCoordinator"
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.DataPropertyName = "RCPhoneAreaCd"
        Me.DataGridViewTextBoxColumn25.HeaderText = "RCPhoneAreaCd"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        '
        'DataGridViewTextBoxColumn26
        '
        Me.DataGridViewTextBoxColumn26.DataPropertyName = "RCPhoneNr"
        Me.DataGridViewTextBoxColumn26.HeaderText = "RCPhoneNr"
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        '
        'DataGridViewTextBoxColumn27
        '
        Me.DataGridViewTextBoxColumn27.DataPropertyName = "FarmerIn"
        Me.DataGridViewTextBoxColumn27.HeaderText = "FarmerIn"
        Me.DataGridViewTextBoxColumn27.Name = "DataGridViewTextBoxColumn27"
        '
        'DataGridViewTextBoxColumn28
        '
        Me.DataGridViewTextBoxColumn28.DataPropertyName = "GeneralStorePhoneNr"
        Me.DataGridViewTextBoxColumn28.HeaderText = "GeneralStorePhoneNr"
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        '
        'DataGridViewTextBoxColumn29
        '
        Me.DataGridViewTextBoxColumn29.DataPropertyName = "GeneralStoreAreaCd"
        Me.DataGridViewTextBoxColumn29.HeaderText = "GeneralStoreAreaCd"
        Me.DataGridViewTextBoxColumn29.Name = "DataGridViewTextBoxColumn29"
        '
        'DataGridViewTextBoxColumn30
        '
        Me.DataGridViewTextBoxColumn30.DataPropertyName = "RemoteIssuerIn"
        Me.DataGridViewTextBoxColumn30.HeaderText = "RemoteIssuerIn"
        Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        '
        'DataGridViewTextBoxColumn31
        '
        Me.DataGridViewTextBoxColumn31.DataPropertyName = "InitialAuthorizationDt"
        Me.DataGridViewTextBoxColumn31.HeaderText = "InitialAuthorizationDt"
        Me.DataGridViewTextBoxColumn31.Name = "DataGridViewTextBoxColumn31"
        '
        'DataGridViewTextBoxColumn32
        '
        Me.DataGridViewTextBoxColumn32.DataPropertyName = "DisplayID"
        Me.DataGridViewTextBoxColumn32.HeaderText = "DisplayID"
        Me.DataGridViewTextBoxColumn32.Name = "DataGridViewTextBoxColumn32"
        Me.DataGridViewTextBoxColumn32.ReadOnly = True
        '
        'DataGridViewTextBoxColumn33
        '
        Me.DataGridViewTextBoxColumn33.DataPropertyName = "DisplayVendorID"
        Me.DataGridViewTextBoxColumn33.HeaderText = "DisplayVendorID"
        Me.DataGridViewTextBoxColumn33.Name = "DataGridViewTextBoxColumn33"
        '
        'DataGridViewTextBoxColumn34
        '
        Me.DataGridViewTextBoxColumn34.DataPropertyName = "IsCurrentlyHighRisk"
        Me.DataGridViewTextBoxColumn34.HeaderText = "IsCurrentlyHighRisk"
        Me.DataGridViewTextBoxColumn34.Name = "DataGridViewTextBoxColumn34"
        Me.DataGridViewTextBoxColumn34.ReadOnly = True
        '
        'DataGridViewTextBoxColumn35
        '
        Me.DataGridViewTextBoxColumn35.DataPropertyName = "IsFFYHighRisk"
        Me.DataGridViewTextBoxColumn35.HeaderText = "IsFFYHighRisk"
        Me.DataGridViewTextBoxColumn35.Name = "DataGridViewTextBoxColumn35"
        Me.DataGridViewTextBoxColumn35.ReadOnly = True
        '
        'DataGridViewTextBoxColumn36
        '
        Me.DataGridViewTextBoxColumn36.DataPropertyName = "CurrentPeerGroupNumber"
        Me.DataGridViewTextBoxColumn36.HeaderText = "CurrentPeerGroupNumber"
        Me.DataGridViewTextBoxColumn36.Name = "DataGridViewTextBoxColumn36"
        Me.DataGridViewTextBoxColumn36.ReadOnly = True
        '
        'DataGridViewTextBoxColumn37
        '
        Me.DataGridViewTextBoxColumn37.DataPropertyName = "PeerGroupDisplayNumber"
        Me.DataGridViewTextBoxColumn37.HeaderText = "PeerGroupDisplayNumber"
        Me.DataGridViewTextBoxColumn37.Name = "DataGridViewTextBoxColumn37"
        Me.DataGridViewTextBoxColumn37.ReadOnly = True
        '
        'DataGridViewTextBoxColumn38
        '
        Me.DataGridViewTextBoxColumn38.DataPropertyName = "PeerGroup"
        Me.DataGridViewTextBoxColumn38.HeaderText = "PeerGroup"
        Me.DataGridViewTextBoxColumn38.Name = "DataGridViewTextBoxColumn38"
        Me.DataGridViewTextBoxColumn38.ReadOnly = True
        '
        'DataGridViewTextBoxColumn39
        '
        Me.DataGridViewTextBoxColumn39.DataPropertyName = "PeerGroupFactors"
        Me.DataGridViewTextBoxColumn39.HeaderText = "PeerGroupFactors"
        Me.DataGridViewTextBoxColumn39.Name = "DataGridViewTextBoxColumn39"
        Me.DataGridViewTextBoxColumn39.ReadOnly = True
        '
        'DataGridViewTextBoxColumn40
        '
        Me.DataGridViewTextBoxColumn40.DataPropertyName = "GSPhoneNumber"
        Me.DataGridViewTextBoxColumn40.HeaderText = "GSPhoneNumber"
        Me.DataGridViewTextBoxColumn40.Name = "DataGridViewTextBoxColumn40"
        '
        'DataGridViewTextBoxColumn41
        '
        Me.DataGridViewTextBoxColumn41.DataPropertyName = "RCPhoneNumber"
        Me.DataGridViewTextBoxColumn41.HeaderText = "RCPhoneNumber"
        Me.DataGridViewTextBoxColumn41.Name = "DataGridViewTextBoxColumn41"
        '
        'DataGridViewTextBoxColumn42
        '
        Me.DataGridViewTextBoxColumn42.DataPropertyName = "StatusCd"
        Me.DataGridViewTextBoxColumn42.HeaderText = "StatusCd"
        Me.DataGridViewTextBoxColumn42.Name = "DataGridViewTextBoxColumn42"
        Me.DataGridViewTextBoxColumn42.ReadOnly = True
        '
        'DataGridViewTextBoxColumn43
        '
        Me.DataGridViewTextBoxColumn43.DataPropertyName = "StatusDate"
        Me.DataGridViewTextBoxColumn43.HeaderText = "StatusDate"
        Me.DataGridViewTextBoxColumn43.Name = "DataGridViewTextBoxColumn43"
        Me.DataGridViewTextBoxColumn43.ReadOnly = True
        '
        'DataGridViewTextBoxColumn44
        '
        Me.DataGridViewTextBoxColumn44.DataPropertyName = "StatusLongDc"
        Me.DataGridViewTextBoxColumn44.HeaderText = "StatusLongDc"
        Me.DataGridViewTextBoxColumn44.Name = "DataGridViewTextBoxColumn44"
        '
        'DataGridViewTextBoxColumn45
        '
        Me.DataGridViewTextBoxColumn45.DataPropertyName = "CurrentStatusDisplayDate"
        Me.DataGridViewTextBoxColumn45.HeaderText = "CurrentStatusDisplayDate"
        Me.DataGridViewTextBoxColumn45.Name = "DataGridViewTextBoxColumn45"
        '
        'DataGridViewTextBoxColumn46
        '
        Me.DataGridViewTextBoxColumn46.DataPropertyName = "OriginalValues"
        Me.DataGridViewTextBoxColumn46.HeaderText = "OriginalValues"
        Me.DataGridViewTextBoxColumn46.Name = "DataGridViewTextBoxColumn46"
        '
        'DataGridViewTextBoxColumn47
        '
        Me.DataGridViewTextBoxColumn47.DataPropertyName = "DefaultValues"
        Me.DataGridViewTextBoxColumn47.HeaderText = "DefaultValues"
        Me.DataGridViewTextBoxColumn47.Name = "DataGridViewTextBoxColumn47"
        '
        'DataGridViewTextBoxColumn48
        '
        Me.DataGridViewTextBoxColumn48.DataPropertyName = "LocalModifiedDt"
        Me.DataGridViewTextBoxColumn48.HeaderText = "LocalModifiedDt"
        Me.DataGridViewTextBoxColumn48.Name = "DataGridViewTextBoxColumn48"
        '
        'DataGridViewTextBoxColumn49
        '
        Me.DataGridViewTextBoxColumn49.DataPropertyName = "LocalInsertDt"
        Me.DataGridViewTextBoxColumn49.HeaderText = "LocalInsertDt"
        Me.DataGridViewTextBoxColumn49.Name = "DataGridViewTextBoxColumn49"
        '
        'DataGridViewTextBoxColumn50
        '
        Me.DataGridViewTextBoxColumn50.DataPropertyName = "ModifiedUserName"
        Me.DataGridViewTextBoxColumn50.HeaderText = "ModifiedUserName"
        Me.DataGridViewTextBoxColumn50.Name = "DataGridViewTextBoxColumn50"
        '
        'DataGridViewTextBoxColumn51
        '
        Me.DataGridViewTextBoxColumn51.DataPropertyName = "ModifiedUserNameReadOnly"
        Me.DataGridViewTextBoxColumn51.HeaderText = "ModifiedUserNameReadOnly"
        Me.DataGridViewTextBoxColumn51.Name = "DataGridViewTextBoxColumn51"
        Me.DataGridViewTextBoxColumn51.ReadOnly = True
        '
        'DataGridViewTextBoxColumn52
        '
        Me.DataGridViewTextBoxColumn52.DataPropertyName = "ModifiedDate"
        Me.DataGridViewTextBoxColumn52.HeaderText = "ModifiedDate"
        Me.DataGridViewTextBoxColumn52.Name = "DataGridViewTextBoxColumn52"
        '
        'DataGridViewTextBoxColumn53
        '
        Me.DataGridViewTextBoxColumn53.DataPropertyName = "LocalModifiedDate"
        Me.DataGridViewTextBoxColumn53.HeaderText = "LocalModifiedDate"
        Me.DataGridViewTextBoxColumn53.Name = "DataGridViewTextBoxColumn53"
        '
        'grdTransactionManual
        '
        Me.grdTransactionManual.AddRowButton = Me.btnAddTransaction
        Me.grdTransactionManual.AllowUserToAddRows = False
        Me.grdTransactionManual.AllowUserToDeleteRows = False
        Me.grdTransactionManual.AllowUserToResizeColumns = False
        Me.grdTransactionManual.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdTransactionManual.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.grdTransactionManual.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdTransactionManual.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdTransactionManual.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdTransactionManual.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTransactionManual.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chkManual, Me.colPan, Me.colDate, Me.colD4Link, Me.colTime, Me.colclaimAmt, Me.colpaidAmt, Me.colDiscAmt, Me.colMrc, Me.colPoscc, Me.colTerminal, Me.colTrace, Me.colExpAmt, Me.colE2Link})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdTransactionManual.DefaultCellStyle = DataGridViewCellStyle5
        Me.grdTransactionManual.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdTransactionManual.EnableHeadersVisualStyles = False
        Me.grdTransactionManual.GridColor = System.Drawing.SystemColors.Control
        Me.grdTransactionManual.Location = New System.Drawing.Point(98, 383)
        Me.grdTransactionManual.MultiSelect = False
        Me.grdTransactionManual.Name = "grdTransactionManual"
        Me.grdTransactionManual.RemoveRowButton = Me.btnRemoveTransaction
        Me.grdTransactionManual.RowEditing = -1
        Me.grdTransactionManual.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdTransactionManual.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.grdTransactionManual.RowHeadersWidth = 21
        Me.grdTransactionManual.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdTransactionManual.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.grdTransactionManual.RowValid = True
        Me.grdTransactionManual.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdTransactionManual.Size = New System.Drawing.Size(690, 105)
        Me.grdTransactionManual.TabIndex = 407
        '
        'chkManual
        '
        Me.chkManual.DataPropertyName = "ManualIn"
        Me.chkManual.FalseValue = ""
        Me.chkManual.HeaderText = "Manual"
        Me.chkManual.Name = "chkManual"
        Me.chkManual.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.chkManual.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.chkManual.TrueValue = ""
        '
        'colPan
        '
        Me.colPan.DataPropertyName = "DisplayPAN"
        Me.colPan.HeaderText = "PAN"
        Me.colPan.MaxInputLength = 17
        Me.colPan.Name = "colPan"
        Me.colPan.Width = 110
        '
        'colDate
        '
        Me.colDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Binded
        Me.colDate.CanBeNull = True
        Me.colDate.CustomFormat = "MM/dd/yyyy"
        Me.colDate.DataPropertyName = "DisplayDate"
        Me.colDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.dtDate
        Me.colDate.HeaderText = "Date"
        Me.colDate.Name = "colDate"
        Me.colDate.UseUTC = False
        Me.colDate.Width = 80
        '
        'colD4Link
        '
        Me.colD4Link.DataPropertyName = "D4"
        Me.colD4Link.HeaderText = ""
        Me.colD4Link.Name = "colD4Link"
        Me.colD4Link.ReadOnly = True
        Me.colD4Link.Width = 30
        '
        'colTime
        '
        Me.colTime.CustomFormat = "hh:mm tt"
        Me.colTime.DataPropertyName = "DisplayTime"
        Me.colTime.HeaderText = "Time"
        Me.colTime.Name = "colTime"
        Me.colTime.Width = 70
        '
        'colclaimAmt
        '
        Me.colclaimAmt.DataPropertyName = "DisplayClaimedAmt"
        Me.colclaimAmt.HeaderText = "Claim Amt"
        Me.colclaimAmt.MaxInputLength = 16
        Me.colclaimAmt.Name = "colclaimAmt"
        Me.colclaimAmt.ReadOnly = True
        Me.colclaimAmt.Width = 70
        '
        'colpaidAmt
        '
        Me.colpaidAmt.DataPropertyName = "DisplayPaidAmt"
        Me.colpaidAmt.HeaderText = "Paid Amt"
        Me.colpaidAmt.MaxInputLength = 16
        Me.colpaidAmt.Name = "colpaidAmt"
        Me.colpaidAmt.ReadOnly = True
        Me.colpaidAmt.Width = 70
        '
        'colDiscAmt
        '
        Me.colDiscAmt.DataPropertyName = "DisplayDiscountAmt"
        Me.colDiscAmt.HeaderText = "Dis Amt"
        Me.colDiscAmt.MaxInputLength = 16
        Me.colDiscAmt.Name = "colDiscAmt"
        Me.colDiscAmt.ReadOnly = True
        Me.colDiscAmt.Width = 70
        '
        'colMrc
        '
        Me.colMrc.DataPropertyName = "MRCCdManual"
        Me.colMrc.HeaderText = "MRC"
        Me.colMrc.Name = "colMrc"
        Me.colMrc.Width = 40
        '
        'colPoscc
        '
        Me.colPoscc.DataPropertyName = "POSCCManual"
        Me.colPoscc.HeaderText = "POS CC"
        Me.colPoscc.Name = "colPoscc"
        Me.colPoscc.ReadOnly = True
        Me.colPoscc.Width = 80
        '
        'colTerminal
        '
        Me.colTerminal.DataPropertyName = "TerminalManual"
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
        Me.colE2Link.DataPropertyName = "E2"
        Me.colE2Link.HeaderText = ""
        Me.colE2Link.Name = "colE2Link"
        Me.colE2Link.ReadOnly = True
        Me.colE2Link.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colE2Link.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colE2Link.Width = 30
        '
        'grdStartDate
        '
        Me.grdStartDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Binded
        Me.grdStartDate.CustomFormat = "MM/dd/yyyy"
        Me.grdStartDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.dtDate
        Me.grdStartDate.Frozen = True
        Me.grdStartDate.HeaderText = "Start Date"
        Me.grdStartDate.MinimumWidth = 40
        Me.grdStartDate.Name = "grdStartDate"
        Me.grdStartDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdStartDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdStartDate.UseUTC = False
        Me.grdStartDate.Width = 90
        '
        'grdExpectedEnd
        '
        Me.grdExpectedEnd.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Binded
        Me.grdExpectedEnd.CustomFormat = "MM/dd/yyyy"
        Me.grdExpectedEnd.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.dtDate
        Me.grdExpectedEnd.HeaderText = "Expected End Date"
        Me.grdExpectedEnd.Name = "grdExpectedEnd"
        Me.grdExpectedEnd.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdExpectedEnd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdExpectedEnd.UseUTC = False
        Me.grdExpectedEnd.Width = 120
        '
        'grdActualEnd
        '
        Me.grdActualEnd.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Binded
        Me.grdActualEnd.CustomFormat = "MM/dd/yyyy"
        Me.grdActualEnd.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.dtDate
        Me.grdActualEnd.HeaderText = "Actual End Date"
        Me.grdActualEnd.Name = "grdActualEnd"
        Me.grdActualEnd.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdActualEnd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdActualEnd.UseUTC = False
        '
        'grdActionType
        '
        Me.grdActionType.HeaderText = "Type"
        Me.grdActionType.Name = "grdActionType"
        Me.grdActionType.Width = 197
        '
        'grdSASanction
        '
        Me.grdSASanction.HeaderText = "SA Sanction"
        Me.grdSASanction.Name = "grdSASanction"
        Me.grdSASanction.Width = 120
        '
        'grdRefToFsDate
        '
        Me.grdRefToFsDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Binded
        Me.grdRefToFsDate.CustomFormat = "MM/dd/yyyy"
        Me.grdRefToFsDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.dtDate
        Me.grdRefToFsDate.HeaderText = "Ref. to FS Date"
        Me.grdRefToFsDate.Name = "grdRefToFsDate"
        Me.grdRefToFsDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdRefToFsDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdRefToFsDate.UseUTC = False
        '
        'grdAlertMe
        '
        Me.grdAlertMe.HeaderText = "Alert Me"
        Me.grdAlertMe.Name = "grdAlertMe"
        '
        'RoutineMonitoring
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.grdTransactionManual)
        Me.Controls.Add(Me.lblTrans)
        Me.Controls.Add(Me.btnRemoveTransaction)
        Me.Controls.Add(Me.btnAddTransaction)
        Me.Controls.Add(Me.lblGrid2)
        Me.Controls.Add(Me.lblGrid1)
        Me.Controls.Add(Me.grdViolation)
        Me.Controls.Add(Me.grdAction)
        Me.Controls.Add(Me.btnRemoveViolation)
        Me.Controls.Add(Me.btnAddAction)
        Me.Controls.Add(Me.btnRemoveAction)
        Me.Controls.Add(Me.btnAddViolation)
        Me.Controls.Add(Me.chkList)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.lblComments)
        Me.Controls.Add(Me.lblVisitChecklist)
        Me.Controls.Add(Me.grpResult)
        Me.Controls.Add(Me.grpLink)
        Me.HeaderText = "Routine Monitoring"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Routine_Monitoring_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "RoutineMonitoring"
        Me.PenVisible = True
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.grpLink, 0)
        Me.Controls.SetChildIndex(Me.grpResult, 0)
        Me.Controls.SetChildIndex(Me.lblVisitChecklist, 0)
        Me.Controls.SetChildIndex(Me.lblComments, 0)
        Me.Controls.SetChildIndex(Me.txtComments, 0)
        Me.Controls.SetChildIndex(Me.chkList, 0)
        Me.Controls.SetChildIndex(Me.btnAddViolation, 0)
        Me.Controls.SetChildIndex(Me.btnRemoveAction, 0)
        Me.Controls.SetChildIndex(Me.btnAddAction, 0)
        Me.Controls.SetChildIndex(Me.btnRemoveViolation, 0)
        Me.Controls.SetChildIndex(Me.grdAction, 0)
        Me.Controls.SetChildIndex(Me.grdViolation, 0)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblGrid1, 0)
        Me.Controls.SetChildIndex(Me.lblGrid2, 0)
        Me.Controls.SetChildIndex(Me.btnAddTransaction, 0)
        Me.Controls.SetChildIndex(Me.btnRemoveTransaction, 0)
        Me.Controls.SetChildIndex(Me.lblTrans, 0)
        Me.Controls.SetChildIndex(Me.grdTransactionManual, 0)
        Me.grpLink.ResumeLayout(False)
        Me.grpLink.PerformLayout()
        Me.grpResult.ResumeLayout(False)
        Me.grpResult.PerformLayout()
        CType(Me.grdAction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdViolation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsMonitoring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsViolation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsAction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTransaction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdTransactionManual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpLink As System.Windows.Forms.GroupBox
    Friend WithEvents grpResult As System.Windows.Forms.GroupBox
    Friend WithEvents lblVisitChecklist As System.Windows.Forms.Label
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents chkList As TALMEBEX.Infrastructure.Control.WICCheckBoxList
    Friend WithEvents btnAddViolation As System.Windows.Forms.Button
    Friend WithEvents btnRemoveAction As System.Windows.Forms.Button
    Friend WithEvents btnAddAction As System.Windows.Forms.Button
    Friend WithEvents btnRemoveViolation As System.Windows.Forms.Button
    Friend WithEvents grdAction As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents grdViolation As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents lnkFoodWaiver As System.Windows.Forms.LinkLabel
    Friend WithEvents lblGrid1 As System.Windows.Forms.Label
    Friend WithEvents lblGrid2 As System.Windows.Forms.Label
    Friend WithEvents bsVendor As System.Windows.Forms.BindingSource
    Friend WithEvents bsMonitoring As System.Windows.Forms.BindingSource
    Friend WithEvents bsViolation As System.Windows.Forms.BindingSource
    Friend WithEvents bsAction As System.Windows.Forms.BindingSource
    Friend WithEvents chkInCompliance As TALMEBEX.Infrastructure.Control.ToggleCheckBox
    Friend WithEvents grdViolationDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdViolationType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents grdPoints As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdSanctionsEndDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdDetails As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents lblTrans As System.Windows.Forms.Label
    Friend WithEvents btnRemoveTransaction As System.Windows.Forms.Button
    Friend WithEvents btnAddTransaction As System.Windows.Forms.Button
    Friend WithEvents bsTransaction As System.Windows.Forms.BindingSource
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn24 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn27 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn28 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn29 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn30 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn31 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn32 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn33 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn34 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn35 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn36 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn37 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn38 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn39 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn40 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn41 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn42 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn43 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn44 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn45 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn46 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn47 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn48 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn49 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn50 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn51 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn52 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn53 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdTransactionManual As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents chkManual As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colPan As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents colD4Link As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents colTime As TALMEBEX.Infrastructure.Control.DataGridViewTimePickerColumn
    Friend WithEvents colclaimAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colpaidAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDiscAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMrc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPoscc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTerminal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTrace As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExpAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colE2Link As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents grdStartDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdExpectedEnd As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdActualEnd As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdActionType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents grdSASanction As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents grdRefToFsDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdAlertMe As System.Windows.Forms.DataGridViewCheckBoxColumn

End Class
