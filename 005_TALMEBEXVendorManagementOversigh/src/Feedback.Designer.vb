<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Feedback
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
    Private extbase As TALMEBEX.Infrastructure.Control.WICExtender

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblType = New System.Windows.Forms.Label()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.lblClosedDate = New System.Windows.Forms.Label()
        Me.lblSource = New System.Windows.Forms.Label()
        Me.cboSource = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.cboType = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.dtmClosedDate = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.btnRemoveViolation = New System.Windows.Forms.Button()
        Me.grdViolation = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.grdViolationDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdViolationType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.grdPoints = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdSanctionsEndDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdDetails = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdAction = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.chkAlertMe = New System.Windows.Forms.CheckBox()
        Me.btnAddViolation = New System.Windows.Forms.Button()
        Me.btnAddAction = New System.Windows.Forms.Button()
        Me.btnRemoveAction = New System.Windows.Forms.Button()
        Me.extbase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.lblGrid1 = New System.Windows.Forms.Label()
        Me.lblGrid2 = New System.Windows.Forms.Label()
        Me.bsFeedback = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsVendor = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsViolation = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsAction = New System.Windows.Forms.BindingSource(Me.components)
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        Me.grdStartDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdExpectedEnd = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdActualEnd = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdActionType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.grdSASanction = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.grdRefToFsDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdAlertMe = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        CType(Me.grdViolation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsFeedback, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsViolation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsAction, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.extbase.SetNeverResize(Me.lblmodifiedDate, False)
        Me.extbase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.TabIndex = 18
        Me.lblmodifiedDate.UseMnemonic = False
        Me.lblmodifiedDate.Visible = False
        '
        'lblModifiedUser
        '
        Me.extbase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extbase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.TabIndex = 17
        Me.lblModifiedUser.UseMnemonic = False
        Me.lblModifiedUser.Visible = False
        '
        'txtFocus
        '
        Me.extbase.SetCanBeNegative(Me.txtFocus, False)
        Me.extbase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.txtFocus.TabIndex = 1
        Me.extbase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.[String])
        '
        'lblType
        '
        Me.lblType.ForeColor = System.Drawing.Color.Red
        Me.lblType.Location = New System.Drawing.Point(177, 70)
        Me.lblType.Name = "lblType"
        Me.extbase.SetNeverResize(Me.lblType, False)
        Me.extbase.SetRequired(Me.lblType, True)
        Me.lblType.Size = New System.Drawing.Size(62, 13)
        Me.lblType.TabIndex = 2
        Me.lblType.Text = "*Type"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblType.UseMnemonic = False
        '
        'lblComments
        '
        Me.lblComments.AutoSize = True
        Me.lblComments.Location = New System.Drawing.Point(182, 147)
        Me.lblComments.Name = "lblComments"
        Me.extbase.SetNeverResize(Me.lblComments, False)
        Me.extbase.SetRequired(Me.lblComments, False)
        Me.lblComments.Size = New System.Drawing.Size(57, 13)
        Me.lblComments.TabIndex = 9
        Me.lblComments.Text = "Comments"
        Me.lblComments.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblComments.UseMnemonic = False
        '
        'lblClosedDate
        '
        Me.lblClosedDate.AutoSize = True
        Me.lblClosedDate.Location = New System.Drawing.Point(174, 124)
        Me.lblClosedDate.Name = "lblClosedDate"
        Me.extbase.SetNeverResize(Me.lblClosedDate, False)
        Me.extbase.SetRequired(Me.lblClosedDate, False)
        Me.lblClosedDate.Size = New System.Drawing.Size(65, 13)
        Me.lblClosedDate.TabIndex = 7
        Me.lblClosedDate.Text = "Closed Date"
        Me.lblClosedDate.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblClosedDate.UseMnemonic = False
        '
        'lblSource
        '
        Me.lblSource.AutoSize = True
        Me.lblSource.Location = New System.Drawing.Point(199, 97)
        Me.lblSource.Name = "lblSource"
        Me.extbase.SetNeverResize(Me.lblSource, False)
        Me.extbase.SetRequired(Me.lblSource, False)
        Me.lblSource.Size = New System.Drawing.Size(40, 13)
        Me.lblSource.TabIndex = 5
        Me.lblSource.Text = "Source"
        Me.lblSource.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSource.UseMnemonic = False
        '
        'cboSource
        '
        Me.cboSource.AllowNull = False
        Me.cboSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSource.FormattingEnabled = True
        Me.cboSource.Location = New System.Drawing.Point(245, 94)
        Me.cboSource.MyActiveList = Nothing
        Me.cboSource.MyList = Nothing
        Me.cboSource.Name = "cboSource"
        Me.cboSource.ReadOnly = False
        Me.cboSource.Size = New System.Drawing.Size(184, 21)
        Me.cboSource.TabIndex = 6
        Me.cboSource.Type = TALMEBEX.Infrastructure.Control.AcceptedType.[String]
        '
        'cboType
        '
        Me.cboType.AllowNull = False
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.FormattingEnabled = True
        Me.cboType.Location = New System.Drawing.Point(245, 67)
        Me.cboType.MyActiveList = Nothing
        Me.cboType.MyList = Nothing
        Me.cboType.Name = "cboType"
        Me.cboType.ReadOnly = False
        Me.cboType.Size = New System.Drawing.Size(273, 21)
        Me.cboType.TabIndex = 3
        Me.cboType.Type = TALMEBEX.Infrastructure.Control.AcceptedType.[String]
        '
        'dtmClosedDate
        '
        Me.dtmClosedDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.StringWithOffset
        Me.dtmClosedDate.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmClosedDate.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmClosedDate.CanBeNull = True
        Me.dtmClosedDate.CustomFormat = "MM/dd/yyyy"
        Me.dtmClosedDate.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmClosedDate.DateOnly = New Date(CType(0, Long))
        Me.dtmClosedDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateTime
        Me.dtmClosedDate.IncompleteDate = False
        Me.dtmClosedDate.Location = New System.Drawing.Point(245, 121)
        Me.dtmClosedDate.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmClosedDate.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmClosedDate.Name = "dtmClosedDate"
        Me.dtmClosedDate.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmClosedDate.Offset = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("-05:00:00"))
        Me.dtmClosedDate.ReadOnly = False
        Me.dtmClosedDate.Size = New System.Drawing.Size(98, 20)
        Me.dtmClosedDate.SuppressValidation = False
        Me.dtmClosedDate.TabIndex = 8
        Me.dtmClosedDate.UseTime = False
        Me.dtmClosedDate.UseUTC = False
        Me.dtmClosedDate.UsingShortDate = False
        Me.dtmClosedDate.Value = New Date(CType(0, Long))
        '
        'txtComments
        '
        Me.extbase.SetCanBeNegative(Me.txtComments, False)
        Me.extbase.SetIntegerLength(Me.txtComments, CType(0, Byte))
        Me.txtComments.Location = New System.Drawing.Point(245, 147)
        Me.txtComments.MaxLength = 4000
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtComments.Size = New System.Drawing.Size(543, 59)
        Me.txtComments.TabIndex = 10
        Me.extbase.SetValueType(Me.txtComments, TALMEBEX.Infrastructure.Control.AcceptedType.[String])
        '
        'btnRemoveViolation
        '
        Me.btnRemoveViolation.Location = New System.Drawing.Point(12, 241)
        Me.btnRemoveViolation.Name = "btnRemoveViolation"
        Me.btnRemoveViolation.Size = New System.Drawing.Size(80, 23)
        Me.btnRemoveViolation.TabIndex = 12
        Me.btnRemoveViolation.Text = "Remove Row"
        Me.btnRemoveViolation.UseVisualStyleBackColor = True
        '
        'grdViolation
        '
        Me.grdViolation.AddRowButton = Nothing
        Me.grdViolation.AllowUserToAddRows = False
        Me.grdViolation.AllowUserToDeleteRows = False
        Me.grdViolation.AllowUserToResizeColumns = False
        Me.grdViolation.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdViolation.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdViolation.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdViolation.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdViolation.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdViolation.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdViolation.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdViolationDate, Me.grdViolationType, Me.grdPoints, Me.grdSanctionsEndDate, Me.grdDetails})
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
        Me.grdViolation.Location = New System.Drawing.Point(98, 230)
        Me.grdViolation.MultiSelect = False
        Me.grdViolation.Name = "grdViolation"
        Me.grdViolation.RemoveRowButton = Nothing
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
        Me.grdViolation.Size = New System.Drawing.Size(690, 95)
        Me.grdViolation.TabIndex = 13
        '
        'grdViolationDate
        '
        Me.grdViolationDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.StringWithOffset
        Me.grdViolationDate.CustomFormat = "MM/dd/yyyy"
        Me.grdViolationDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateTime
        Me.grdViolationDate.Frozen = True
        Me.grdViolationDate.HeaderText = "Date"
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
        Me.grdSanctionsEndDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.StringWithOffset
        Me.grdSanctionsEndDate.CustomFormat = "MM/dd/yyyy"
        Me.grdSanctionsEndDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateTime
        Me.grdSanctionsEndDate.HeaderText = "End Date"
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
        Me.grdDetails.MinimumWidth = 40
        Me.grdDetails.Name = "grdDetails"
        '
        'grdAction
        '
        Me.grdAction.AddRowButton = Nothing
        Me.grdAction.AllowUserToAddRows = False
        Me.grdAction.AllowUserToDeleteRows = False
        Me.grdAction.AllowUserToResizeColumns = False
        Me.grdAction.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdAction.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.grdAction.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdAction.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdAction.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.grdAction.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAction.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdStartDate, Me.grdExpectedEnd, Me.grdActualEnd, Me.grdActionType, Me.grdSASanction, Me.grdRefToFsDate, Me.grdAlertMe})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdAction.DefaultCellStyle = DataGridViewCellStyle8
        Me.grdAction.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdAction.EnableHeadersVisualStyles = False
        Me.grdAction.GridColor = System.Drawing.SystemColors.Control
        Me.grdAction.Location = New System.Drawing.Point(98, 350)
        Me.grdAction.MultiSelect = False
        Me.grdAction.Name = "grdAction"
        Me.grdAction.RemoveRowButton = Nothing
        Me.grdAction.RowEditing = -1
        Me.grdAction.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdAction.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.grdAction.RowHeadersWidth = 21
        Me.grdAction.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdAction.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.grdAction.RowValid = True
        Me.grdAction.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdAction.Size = New System.Drawing.Size(690, 95)
        Me.grdAction.TabIndex = 16
        '
        'chkAlertMe
        '
        Me.chkAlertMe.AutoSize = True
        Me.chkAlertMe.Location = New System.Drawing.Point(696, 69)
        Me.chkAlertMe.Name = "chkAlertMe"
        Me.chkAlertMe.Size = New System.Drawing.Size(66, 17)
        Me.chkAlertMe.TabIndex = 4
        Me.chkAlertMe.Text = "Alert Me"
        Me.chkAlertMe.UseVisualStyleBackColor = True
        '
        'btnAddViolation
        '
        Me.btnAddViolation.Location = New System.Drawing.Point(12, 212)
        Me.btnAddViolation.Name = "btnAddViolation"
        Me.btnAddViolation.Size = New System.Drawing.Size(80, 23)
        Me.btnAddViolation.TabIndex = 11
        Me.btnAddViolation.Text = "Add Row"
        Me.btnAddViolation.UseVisualStyleBackColor = True
        '
        'btnAddAction
        '
        Me.btnAddAction.Location = New System.Drawing.Point(12, 331)
        Me.btnAddAction.Name = "btnAddAction"
        Me.btnAddAction.Size = New System.Drawing.Size(80, 23)
        Me.btnAddAction.TabIndex = 14
        Me.btnAddAction.Text = "Add Row"
        Me.btnAddAction.UseVisualStyleBackColor = True
        '
        'btnRemoveAction
        '
        Me.btnRemoveAction.Location = New System.Drawing.Point(12, 360)
        Me.btnRemoveAction.Name = "btnRemoveAction"
        Me.btnRemoveAction.Size = New System.Drawing.Size(80, 23)
        Me.btnRemoveAction.TabIndex = 15
        Me.btnRemoveAction.Text = "Remove Row"
        Me.btnRemoveAction.UseVisualStyleBackColor = True
        '
        'lblGrid1
        '
        Me.lblGrid1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid1.Location = New System.Drawing.Point(98, 212)
        Me.lblGrid1.Name = "lblGrid1"
        Me.extbase.SetNeverResize(Me.lblGrid1, False)
        Me.extbase.SetRequired(Me.lblGrid1, False)
        Me.lblGrid1.Size = New System.Drawing.Size(690, 20)
        Me.lblGrid1.TabIndex = 19
        Me.lblGrid1.Text = "Violations"
        Me.lblGrid1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGrid1.UseMnemonic = False
        '
        'lblGrid2
        '
        Me.lblGrid2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid2.Location = New System.Drawing.Point(98, 331)
        Me.lblGrid2.Name = "lblGrid2"
        Me.extbase.SetNeverResize(Me.lblGrid2, False)
        Me.extbase.SetRequired(Me.lblGrid2, False)
        Me.lblGrid2.Size = New System.Drawing.Size(690, 20)
        Me.lblGrid2.TabIndex = 20
        Me.lblGrid2.Text = "Actions"
        Me.lblGrid2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGrid2.UseMnemonic = False
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'grdStartDate
        '
        Me.grdStartDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.StringWithOffset
        Me.grdStartDate.CustomFormat = "MM/dd/yyyy"
        Me.grdStartDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateTime
        Me.grdStartDate.Frozen = True
        Me.grdStartDate.HeaderText = "Start Date"
        Me.grdStartDate.Name = "grdStartDate"
        Me.grdStartDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdStartDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdStartDate.UseUTC = False
        Me.grdStartDate.Width = 90
        '
        'grdExpectedEnd
        '
        Me.grdExpectedEnd.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.StringWithOffset
        Me.grdExpectedEnd.CustomFormat = "MM/dd/yyyy"
        Me.grdExpectedEnd.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateTime
        Me.grdExpectedEnd.HeaderText = "Expected End Date"
        Me.grdExpectedEnd.Name = "grdExpectedEnd"
        Me.grdExpectedEnd.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdExpectedEnd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdExpectedEnd.UseUTC = False
        Me.grdExpectedEnd.Width = 120
        '
        'grdActualEnd
        '
        Me.grdActualEnd.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.StringWithOffset
        Me.grdActualEnd.CustomFormat = "MM/dd/yyyy"
        Me.grdActualEnd.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateTime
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
        Me.grdRefToFsDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.StringWithOffset
        Me.grdRefToFsDate.CustomFormat = "MM/dd/yyyy"
        Me.grdRefToFsDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateTime
        Me.grdRefToFsDate.HeaderText = "Ref. to FS Date"
        Me.grdRefToFsDate.Name = "grdRefToFsDate"
        Me.grdRefToFsDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdRefToFsDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdRefToFsDate.UseUTC = False
        '
        'grdAlertMe
        '
        Me.grdAlertMe.HeaderText = "Alert Me"
        Me.grdAlertMe.MinimumWidth = 40
        Me.grdAlertMe.Name = "grdAlertMe"
        '
        'Feedback
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.lblGrid2)
        Me.Controls.Add(Me.lblGrid1)
        Me.Controls.Add(Me.btnRemoveAction)
        Me.Controls.Add(Me.btnAddAction)
        Me.Controls.Add(Me.btnAddViolation)
        Me.Controls.Add(Me.chkAlertMe)
        Me.Controls.Add(Me.grdAction)
        Me.Controls.Add(Me.grdViolation)
        Me.Controls.Add(Me.btnRemoveViolation)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.dtmClosedDate)
        Me.Controls.Add(Me.cboType)
        Me.Controls.Add(Me.cboSource)
        Me.Controls.Add(Me.lblSource)
        Me.Controls.Add(Me.lblClosedDate)
        Me.Controls.Add(Me.lblComments)
        Me.Controls.Add(Me.lblType)
        Me.HeaderText = "Feedback"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Feedback_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "Feedback"
        Me.PenVisible = True
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
        Me.Controls.SetChildIndex(Me.lblType, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblComments, 0)
        Me.Controls.SetChildIndex(Me.lblClosedDate, 0)
        Me.Controls.SetChildIndex(Me.lblSource, 0)
        Me.Controls.SetChildIndex(Me.cboSource, 0)
        Me.Controls.SetChildIndex(Me.cboType, 0)
        Me.Controls.SetChildIndex(Me.dtmClosedDate, 0)
        Me.Controls.SetChildIndex(Me.txtComments, 0)
        Me.Controls.SetChildIndex(Me.btnRemoveViolation, 0)
        Me.Controls.SetChildIndex(Me.grdViolation, 0)
        Me.Controls.SetChildIndex(Me.grdAction, 0)
        Me.Controls.SetChildIndex(Me.chkAlertMe, 0)
        Me.Controls.SetChildIndex(Me.btnAddViolation, 0)
        Me.Controls.SetChildIndex(Me.btnAddAction, 0)
        Me.Controls.SetChildIndex(Me.btnRemoveAction, 0)
        Me.Controls.SetChildIndex(Me.lblGrid1, 0)
        Me.Controls.SetChildIndex(Me.lblGrid2, 0)
        CType(Me.grdViolation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsFeedback, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsViolation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsAction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents lblClosedDate As System.Windows.Forms.Label
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents cboSource As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents cboType As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents dtmClosedDate As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents btnRemoveViolation As System.Windows.Forms.Button
    Friend WithEvents grdViolation As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents grdAction As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents chkAlertMe As System.Windows.Forms.CheckBox
    Friend WithEvents btnAddViolation As System.Windows.Forms.Button
    Friend WithEvents btnAddAction As System.Windows.Forms.Button
    Friend WithEvents btnRemoveAction As System.Windows.Forms.Button
    Friend WithEvents bsVendor As System.Windows.Forms.BindingSource
    Friend WithEvents bsFeedback As System.Windows.Forms.BindingSource
    Friend WithEvents lblGrid1 As System.Windows.Forms.Label
    Friend WithEvents lblGrid2 As System.Windows.Forms.Label
    Friend WithEvents bsViolation As System.Windows.Forms.BindingSource
    Friend WithEvents bsAction As System.Windows.Forms.BindingSource
    Friend WithEvents grdViolationDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdViolationType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents grdPoints As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdSanctionsEndDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdDetails As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents grdStartDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdExpectedEnd As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdActualEnd As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdActionType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents grdSASanction As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents grdRefToFsDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdAlertMe As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
