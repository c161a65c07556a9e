<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SurveySetup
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.extbase = New TALMEBEX.Infrastructure.Control.WICExtender
        Me.lblFilterByAgency = New System.Windows.Forms.Label
        Me.lblFilterByPeerGroup = New System.Windows.Forms.Label
        Me.lblTotalVendors = New System.Windows.Forms.Label
        Me.lblSurveyPriceType = New System.Windows.Forms.Label
        Me.lblSurveyList = New System.Windows.Forms.Label
        Me.lblDueDate = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblTotalVendorsData = New System.Windows.Forms.Label
        Me.lblGrid1 = New System.Windows.Forms.Label
        Me.dtmDueDate = New TALMEBEX.Infrastructure.Control.WICDateTimePicker
        Me.cboSurveyList = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboFilterByAgency = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboFilterByPeerGroup = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboSurveyPriceType = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.btnSelectAll = New System.Windows.Forms.Button
        Me.btnPrintBlank = New System.Windows.Forms.Button
        Me.btnPrintSingle = New System.Windows.Forms.Button
        Me.btnPrintAll = New System.Windows.Forms.Button
        Me.btnSelectNone = New System.Windows.Forms.Button
        Me.chkReturnToLocalAgency = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.grdVendor = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.gridLAID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdVendorID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdPGNumber = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdPGType = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.grdWIC50PercentStore = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdInclude = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.grdPrint = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.bsPriceSurvey = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsVendor = New System.Windows.Forms.BindingSource(Me.components)
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        CType(Me.grdVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsPriceSurvey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.baseNavigatorUserControl.NavigatorLabelText = "Surveys"
        Me.baseNavigatorUserControl.TabIndex = 0
        '
        'lblmodifiedDate
        '
        Me.extbase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.TabIndex = 25
        '
        'lblModifiedUser
        '
        Me.extbase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.TabIndex = 24
        '
        'txtFocus
        '
        Me.extbase.SetCanBeNegative(Me.txtFocus, False)
        Me.extbase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.txtFocus.Location = New System.Drawing.Point(-10, 91)
        Me.txtFocus.TabIndex = 1
        Me.extbase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.All)
        '
        'lblFilterByAgency
        '
        Me.lblFilterByAgency.Location = New System.Drawing.Point(447, 187)
        Me.lblFilterByAgency.Name = "lblFilterByAgency"
        Me.extbase.SetRequired(Me.lblFilterByAgency, False)
        Me.lblFilterByAgency.Size = New System.Drawing.Size(100, 13)
        Me.lblFilterByAgency.TabIndex = 15
        Me.lblFilterByAgency.Text = "Filter By Agency"
        Me.lblFilterByAgency.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFilterByPeerGroup
        '
        Me.lblFilterByPeerGroup.Location = New System.Drawing.Point(171, 187)
        Me.lblFilterByPeerGroup.Name = "lblFilterByPeerGroup"
        Me.extbase.SetRequired(Me.lblFilterByPeerGroup, False)
        Me.lblFilterByPeerGroup.Size = New System.Drawing.Size(118, 13)
        Me.lblFilterByPeerGroup.TabIndex = 13
        Me.lblFilterByPeerGroup.Text = "Filter By Peer Group"
        Me.lblFilterByPeerGroup.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotalVendors
        '
        Me.lblTotalVendors.AutoSize = True
        Me.lblTotalVendors.Location = New System.Drawing.Point(36, 187)
        Me.lblTotalVendors.Name = "lblTotalVendors"
        Me.extbase.SetRequired(Me.lblTotalVendors, False)
        Me.lblTotalVendors.Size = New System.Drawing.Size(77, 13)
        Me.lblTotalVendors.TabIndex = 11
        Me.lblTotalVendors.Text = "Total Vendors:"
        '
        'lblSurveyPriceType
        '
        Me.lblSurveyPriceType.Location = New System.Drawing.Point(183, 161)
        Me.lblSurveyPriceType.Name = "lblSurveyPriceType"
        Me.extbase.SetRequired(Me.lblSurveyPriceType, False)
        Me.lblSurveyPriceType.Size = New System.Drawing.Size(106, 13)
        Me.lblSurveyPriceType.TabIndex = 9
        Me.lblSurveyPriceType.Text = "Survey Price Type"
        Me.lblSurveyPriceType.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSurveyList
        '
        Me.lblSurveyList.ForeColor = System.Drawing.Color.Red
        Me.lblSurveyList.Location = New System.Drawing.Point(223, 111)
        Me.lblSurveyList.Name = "lblSurveyList"
        Me.extbase.SetRequired(Me.lblSurveyList, True)
        Me.lblSurveyList.Size = New System.Drawing.Size(66, 13)
        Me.lblSurveyList.TabIndex = 6
        Me.lblSurveyList.Text = "*Survey List"
        Me.lblSurveyList.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDueDate
        '
        Me.lblDueDate.ForeColor = System.Drawing.Color.Red
        Me.lblDueDate.Location = New System.Drawing.Point(231, 85)
        Me.lblDueDate.Name = "lblDueDate"
        Me.extbase.SetRequired(Me.lblDueDate, True)
        Me.lblDueDate.Size = New System.Drawing.Size(58, 13)
        Me.lblDueDate.TabIndex = 4
        Me.lblDueDate.Text = "*Due Date"
        Me.lblDueDate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblName
        '
        Me.lblName.ForeColor = System.Drawing.Color.Red
        Me.lblName.Location = New System.Drawing.Point(212, 59)
        Me.lblName.Name = "lblName"
        Me.extbase.SetRequired(Me.lblName, True)
        Me.lblName.Size = New System.Drawing.Size(77, 17)
        Me.lblName.TabIndex = 2
        Me.lblName.Text = "*Survey Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtName
        '
        Me.extbase.SetCanBeNegative(Me.txtName, False)
        Me.extbase.SetIntegerLength(Me.txtName, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(293, 56)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(287, 20)
        Me.txtName.TabIndex = 3
        Me.extbase.SetValueType(Me.txtName, TALMEBEX.Infrastructure.Control.AcceptedType.All)
        '
        'lblTotalVendorsData
        '
        Me.lblTotalVendorsData.Location = New System.Drawing.Point(119, 187)
        Me.lblTotalVendorsData.Name = "lblTotalVendorsData"
        Me.extbase.SetRequired(Me.lblTotalVendorsData, False)
        Me.lblTotalVendorsData.Size = New System.Drawing.Size(63, 21)
        Me.lblTotalVendorsData.TabIndex = 12
        Me.lblTotalVendorsData.Text = "Label1"
        '
        'lblGrid1
        '
        Me.lblGrid1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid1.Location = New System.Drawing.Point(98, 211)
        Me.lblGrid1.Name = "lblGrid1"
        Me.extbase.SetRequired(Me.lblGrid1, False)
        Me.lblGrid1.Size = New System.Drawing.Size(695, 20)
        Me.lblGrid1.TabIndex = 22
        Me.lblGrid1.Text = "Vendors Included In Survey"
        Me.lblGrid1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtmDueDate
        '
        Me.dtmDueDate.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmDueDate.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmDueDate.CanBeNull = True
        Me.dtmDueDate.CustomFormat = "MM/dd/yyyy"
        Me.dtmDueDate.IncompleteDate = False
        Me.dtmDueDate.Location = New System.Drawing.Point(293, 82)
        Me.dtmDueDate.Name = "dtmDueDate"
        Me.dtmDueDate.ReadOnly = False
        Me.dtmDueDate.Size = New System.Drawing.Size(100, 20)
        Me.dtmDueDate.SuppressValidation = False
        Me.dtmDueDate.TabIndex = 5
        Me.dtmDueDate.UseUTC = False
        Me.dtmDueDate.UsingShortDate = False
        Me.dtmDueDate.Value = New Date(CType(0, Long))
        '
        'cboSurveyList
        '
        Me.cboSurveyList.AllowNull = False
        Me.cboSurveyList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSurveyList.FormattingEnabled = True
        Me.cboSurveyList.Location = New System.Drawing.Point(293, 108)
        Me.cboSurveyList.MyActiveList = Nothing
        Me.cboSurveyList.MyList = Nothing
        Me.cboSurveyList.Name = "cboSurveyList"
        Me.cboSurveyList.ReadOnly = False
        Me.cboSurveyList.Size = New System.Drawing.Size(288, 21)
        Me.cboSurveyList.TabIndex = 7
        Me.cboSurveyList.Type = TALMEBEX.Infrastructure.Control.AcceptedType.All
        '
        'cboFilterByAgency
        '
        Me.cboFilterByAgency.AllowNull = False
        Me.cboFilterByAgency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterByAgency.FormattingEnabled = True
        Me.cboFilterByAgency.Location = New System.Drawing.Point(551, 184)
        Me.cboFilterByAgency.MyActiveList = Nothing
        Me.cboFilterByAgency.MyList = Nothing
        Me.cboFilterByAgency.Name = "cboFilterByAgency"
        Me.cboFilterByAgency.ReadOnly = False
        Me.cboFilterByAgency.Size = New System.Drawing.Size(217, 21)
        Me.cboFilterByAgency.TabIndex = 16
        Me.cboFilterByAgency.Type = TALMEBEX.Infrastructure.Control.AcceptedType.All
        '
        'cboFilterByPeerGroup
        '
        Me.cboFilterByPeerGroup.AllowNull = False
        Me.cboFilterByPeerGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterByPeerGroup.FormattingEnabled = True
        Me.cboFilterByPeerGroup.Location = New System.Drawing.Point(293, 184)
        Me.cboFilterByPeerGroup.MyActiveList = Nothing
        Me.cboFilterByPeerGroup.MyList = Nothing
        Me.cboFilterByPeerGroup.Name = "cboFilterByPeerGroup"
        Me.cboFilterByPeerGroup.ReadOnly = False
        Me.cboFilterByPeerGroup.Size = New System.Drawing.Size(121, 21)
        Me.cboFilterByPeerGroup.TabIndex = 14
        Me.cboFilterByPeerGroup.Type = TALMEBEX.Infrastructure.Control.AcceptedType.All
        '
        'cboSurveyPriceType
        '
        Me.cboSurveyPriceType.AllowNull = False
        Me.cboSurveyPriceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSurveyPriceType.FormattingEnabled = True
        Me.cboSurveyPriceType.Location = New System.Drawing.Point(293, 158)
        Me.cboSurveyPriceType.MyActiveList = Nothing
        Me.cboSurveyPriceType.MyList = Nothing
        Me.cboSurveyPriceType.Name = "cboSurveyPriceType"
        Me.cboSurveyPriceType.ReadOnly = False
        Me.cboSurveyPriceType.Size = New System.Drawing.Size(121, 21)
        Me.cboSurveyPriceType.TabIndex = 10
        Me.cboSurveyPriceType.Type = TALMEBEX.Infrastructure.Control.AcceptedType.All
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Location = New System.Drawing.Point(12, 211)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(80, 23)
        Me.btnSelectAll.TabIndex = 17
        Me.btnSelectAll.Text = "Select A&ll"
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'btnPrintBlank
        '
        Me.btnPrintBlank.Location = New System.Drawing.Point(12, 337)
        Me.btnPrintBlank.Name = "btnPrintBlank"
        Me.btnPrintBlank.Size = New System.Drawing.Size(80, 23)
        Me.btnPrintBlank.TabIndex = 21
        Me.btnPrintBlank.Text = "Print &Blank"
        Me.btnPrintBlank.UseVisualStyleBackColor = True
        '
        'btnPrintSingle
        '
        Me.btnPrintSingle.Location = New System.Drawing.Point(12, 308)
        Me.btnPrintSingle.Name = "btnPrintSingle"
        Me.btnPrintSingle.Size = New System.Drawing.Size(80, 23)
        Me.btnPrintSingle.TabIndex = 20
        Me.btnPrintSingle.Text = "&Print Single"
        Me.btnPrintSingle.UseVisualStyleBackColor = True
        '
        'btnPrintAll
        '
        Me.btnPrintAll.Location = New System.Drawing.Point(12, 279)
        Me.btnPrintAll.Name = "btnPrintAll"
        Me.btnPrintAll.Size = New System.Drawing.Size(80, 23)
        Me.btnPrintAll.TabIndex = 19
        Me.btnPrintAll.Text = "Pr&int All"
        Me.btnPrintAll.UseVisualStyleBackColor = True
        '
        'btnSelectNone
        '
        Me.btnSelectNone.Location = New System.Drawing.Point(12, 240)
        Me.btnSelectNone.Name = "btnSelectNone"
        Me.btnSelectNone.Size = New System.Drawing.Size(80, 23)
        Me.btnSelectNone.TabIndex = 18
        Me.btnSelectNone.Text = "Select N&one"
        Me.btnSelectNone.UseVisualStyleBackColor = True
        '
        'chkReturnToLocalAgency
        '
        Me.chkReturnToLocalAgency.ActiveControl = False
        Me.chkReturnToLocalAgency.AllowNull = True
        Me.chkReturnToLocalAgency.AutoSize = True
        Me.chkReturnToLocalAgency.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkReturnToLocalAgency.ChildControl = Nothing
        Me.chkReturnToLocalAgency.ControlName = Nothing
        Me.chkReturnToLocalAgency.Location = New System.Drawing.Point(169, 135)
        Me.chkReturnToLocalAgency.Name = "chkReturnToLocalAgency"
        Me.chkReturnToLocalAgency.ReadOnly = False
        Me.chkReturnToLocalAgency.Reverse = False
        Me.chkReturnToLocalAgency.Size = New System.Drawing.Size(138, 17)
        Me.chkReturnToLocalAgency.TabIndex = 8
        Me.chkReturnToLocalAgency.Text = "Return to Local Agency"
        Me.chkReturnToLocalAgency.UseVisualStyleBackColor = True
        '
        'grdVendor
        '
        Me.grdVendor.AddRowButton = Nothing
        Me.grdVendor.AllowUserToAddRows = False
        Me.grdVendor.AllowUserToDeleteRows = False
        Me.grdVendor.AllowUserToResizeColumns = False
        Me.grdVendor.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdVendor.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdVendor.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdVendor.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdVendor.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdVendor.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdVendor.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.gridLAID, Me.grdVendorID, Me.grdName, Me.grdPGNumber, Me.grdPGType, Me.grdWIC50PercentStore, Me.grdInclude, Me.grdPrint})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdVendor.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdVendor.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdVendor.EnableHeadersVisualStyles = False
        Me.grdVendor.GridColor = System.Drawing.SystemColors.Control
        Me.grdVendor.Location = New System.Drawing.Point(98, 230)
        Me.grdVendor.MultiSelect = False
        Me.grdVendor.Name = "grdVendor"
        Me.grdVendor.RemoveRowButton = Nothing
        Me.grdVendor.RowEditing = -1
        Me.grdVendor.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdVendor.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdVendor.RowHeadersWidth = 21
        Me.grdVendor.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdVendor.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdVendor.RowValid = True
        Me.grdVendor.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdVendor.Size = New System.Drawing.Size(695, 215)
        Me.grdVendor.TabIndex = 23
        '
        'gridLAID
        '
        Me.gridLAID.HeaderText = "LA ID"
        Me.gridLAID.Name = "gridLAID"
        Me.gridLAID.ReadOnly = True
        Me.gridLAID.Width = 60
        '
        'grdVendorID
        '
        Me.grdVendorID.HeaderText = "Vendor ID"
        Me.grdVendorID.MaxInputLength = 6
        Me.grdVendorID.Name = "grdVendorID"
        Me.grdVendorID.ReadOnly = True
        Me.grdVendorID.Width = 70
        '
        'grdName
        '
        Me.grdName.HeaderText = "Name"
        Me.grdName.Name = "grdName"
        Me.grdName.ReadOnly = True
        Me.grdName.Width = 150
        '
        'grdPGNumber
        '
        Me.grdPGNumber.HeaderText = "PG #"
        Me.grdPGNumber.MaxInputLength = 2
        Me.grdPGNumber.Name = "grdPGNumber"
        Me.grdPGNumber.ReadOnly = True
        Me.grdPGNumber.Width = 50
        '
        'grdPGType
        '
        Me.grdPGType.HeaderText = "PG Type"
        Me.grdPGType.Name = "grdPGType"
        Me.grdPGType.ReadOnly = True
        Me.grdPGType.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdPGType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'grdWIC50PercentStore
        '
        Me.grdWIC50PercentStore.HeaderText = "WIC 50% Store"
        Me.grdWIC50PercentStore.Name = "grdWIC50PercentStore"
        Me.grdWIC50PercentStore.ReadOnly = True
        '
        'grdInclude
        '
        Me.grdInclude.HeaderText = "Include"
        Me.grdInclude.Name = "grdInclude"
        Me.grdInclude.Width = 60
        '
        'grdPrint
        '
        Me.grdPrint.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.grdPrint.HeaderText = "Print"
        Me.grdPrint.MinimumWidth = 40
        Me.grdPrint.Name = "grdPrint"
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'SurveySetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.lblGrid1)
        Me.Controls.Add(Me.lblTotalVendorsData)
        Me.Controls.Add(Me.grdVendor)
        Me.Controls.Add(Me.chkReturnToLocalAgency)
        Me.Controls.Add(Me.btnSelectNone)
        Me.Controls.Add(Me.btnPrintAll)
        Me.Controls.Add(Me.btnPrintSingle)
        Me.Controls.Add(Me.btnPrintBlank)
        Me.Controls.Add(Me.btnSelectAll)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.cboSurveyPriceType)
        Me.Controls.Add(Me.cboFilterByPeerGroup)
        Me.Controls.Add(Me.cboFilterByAgency)
        Me.Controls.Add(Me.cboSurveyList)
        Me.Controls.Add(Me.dtmDueDate)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblDueDate)
        Me.Controls.Add(Me.lblSurveyList)
        Me.Controls.Add(Me.lblSurveyPriceType)
        Me.Controls.Add(Me.lblTotalVendors)
        Me.Controls.Add(Me.lblFilterByPeerGroup)
        Me.Controls.Add(Me.lblFilterByAgency)
        Me.HeaderText = "Setup Survey"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Setup_Survey_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "SurveySetup"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
        Me.Controls.SetChildIndex(Me.lblFilterByAgency, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblFilterByPeerGroup, 0)
        Me.Controls.SetChildIndex(Me.lblTotalVendors, 0)
        Me.Controls.SetChildIndex(Me.lblSurveyPriceType, 0)
        Me.Controls.SetChildIndex(Me.lblSurveyList, 0)
        Me.Controls.SetChildIndex(Me.lblDueDate, 0)
        Me.Controls.SetChildIndex(Me.lblName, 0)
        Me.Controls.SetChildIndex(Me.dtmDueDate, 0)
        Me.Controls.SetChildIndex(Me.cboSurveyList, 0)
        Me.Controls.SetChildIndex(Me.cboFilterByAgency, 0)
        Me.Controls.SetChildIndex(Me.cboFilterByPeerGroup, 0)
        Me.Controls.SetChildIndex(Me.cboSurveyPriceType, 0)
        Me.Controls.SetChildIndex(Me.txtName, 0)
        Me.Controls.SetChildIndex(Me.btnSelectAll, 0)
        Me.Controls.SetChildIndex(Me.btnPrintBlank, 0)
        Me.Controls.SetChildIndex(Me.btnPrintSingle, 0)
        Me.Controls.SetChildIndex(Me.btnPrintAll, 0)
        Me.Controls.SetChildIndex(Me.btnSelectNone, 0)
        Me.Controls.SetChildIndex(Me.chkReturnToLocalAgency, 0)
        Me.Controls.SetChildIndex(Me.grdVendor, 0)
        Me.Controls.SetChildIndex(Me.lblTotalVendorsData, 0)
        Me.Controls.SetChildIndex(Me.lblGrid1, 0)
        CType(Me.grdVendor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsPriceSurvey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFilterByAgency As System.Windows.Forms.Label
    Friend WithEvents lblFilterByPeerGroup As System.Windows.Forms.Label
    Friend WithEvents lblTotalVendors As System.Windows.Forms.Label
    Friend WithEvents lblSurveyPriceType As System.Windows.Forms.Label
    Friend WithEvents lblSurveyList As System.Windows.Forms.Label
    Friend WithEvents lblDueDate As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents dtmDueDate As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents cboSurveyList As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents cboFilterByAgency As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents cboFilterByPeerGroup As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents cboSurveyPriceType As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnPrintBlank As System.Windows.Forms.Button
    Friend WithEvents btnPrintSingle As System.Windows.Forms.Button
    Friend WithEvents btnPrintAll As System.Windows.Forms.Button
    Friend WithEvents btnSelectNone As System.Windows.Forms.Button
    Friend WithEvents chkReturnToLocalAgency As TALMEBEX.Infrastructure.Control.ToggleCheckBox
    Friend WithEvents grdVendor As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents lblTotalVendorsData As System.Windows.Forms.Label
    Friend WithEvents extbase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents bsPriceSurvey As System.Windows.Forms.BindingSource
    Friend WithEvents lblGrid1 As System.Windows.Forms.Label
    Friend WithEvents bsVendor As System.Windows.Forms.BindingSource
    Friend WithEvents gridLAID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdVendorID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdPGNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdPGType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents grdWIC50PercentStore As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdInclude As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents grdPrint As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider

End Class
