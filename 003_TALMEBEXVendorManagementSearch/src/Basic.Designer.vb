<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Basic
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Form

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
        Me.extBase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.txtSnapID = New System.Windows.Forms.TextBox
        Me.txtCity = New System.Windows.Forms.TextBox
        Me.txtVendorName = New System.Windows.Forms.TextBox
        Me.lblStatusAsof = New System.Windows.Forms.Label
        Me.lblSnapID = New System.Windows.Forms.Label
        Me.lblZipCode = New System.Windows.Forms.Label
        Me.lblOwner = New System.Windows.Forms.Label
        Me.lblChain = New System.Windows.Forms.Label
        Me.lblLocalAgencyName = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblVendorName = New System.Windows.Forms.Label
        Me.lblCity = New System.Windows.Forms.Label
        Me.lblVendorID = New System.Windows.Forms.Label
        Me.lblResultsString = New System.Windows.Forms.Label
        Me.txtVendorID = New System.Windows.Forms.TextBox
        Me.txtZipCode = New System.Windows.Forms.TextBox
        Me.lblStartDate = New System.Windows.Forms.Label
        Me.lblEndDate = New System.Windows.Forms.Label
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.btnList = New System.Windows.Forms.Button
        Me.btnStateList = New System.Windows.Forms.Button
        Me.grdSearchResults = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.grdVendorID = New System.Windows.Forms.DataGridViewLinkColumn
        Me.colRSR = New System.Windows.Forms.DataGridViewLinkColumn
        Me.grdVendorName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdAddress = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdCity = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdStatus = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gridAgencyName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cboStatus = New TALMEBEX.Infrastructure.Control.WICCheckBoxComboBox
        Me.dtmStatusAsof = New TALMEBEX.Infrastructure.Control.WICDateTimePicker
        Me.cboAgency = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboOwner = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboChain = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        Me.grpRSR = New System.Windows.Forms.GroupBox
        Me.dtmEndDate = New TALMEBEX.Infrastructure.Control.WICDateTimePicker
        Me.dtmStartDate = New TALMEBEX.Infrastructure.Control.WICDateTimePicker
        CType(Me.grdSearchResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRSR.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblmodifiedDate
        '
        Me.lblmodifiedDate.Location = New System.Drawing.Point(479, 478)
        Me.extBase.SetNeverResize(Me.lblmodifiedDate, False)
        Me.extBase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.Size = New System.Drawing.Size(218, 13)
        Me.lblmodifiedDate.TabIndex = 23
        Me.lblmodifiedDate.UseMnemonic = False
        Me.lblmodifiedDate.Visible = False
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Location = New System.Drawing.Point(703, 478)
        Me.extBase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extBase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.Size = New System.Drawing.Size(85, 13)
        Me.lblModifiedUser.TabIndex = 24
        Me.lblModifiedUser.UseMnemonic = False
        Me.lblModifiedUser.Visible = False
        '
        'txtFocus
        '
        Me.extBase.SetCanBeNegative(Me.txtFocus, False)
        Me.extBase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.txtFocus.Location = New System.Drawing.Point(-50, 116)
        Me.txtFocus.Size = New System.Drawing.Size(28, 20)
        Me.txtFocus.TabIndex = 0
        Me.extBase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.Standard)
        '
        'txtSnapID
        '
        Me.extBase.SetCanBeNegative(Me.txtSnapID, False)
        Me.extBase.SetIntegerLength(Me.txtSnapID, CType(0, Byte))
        Me.txtSnapID.Location = New System.Drawing.Point(125, 138)
        Me.txtSnapID.MaxLength = 7
        Me.txtSnapID.Name = "txtSnapID"
        Me.txtSnapID.Size = New System.Drawing.Size(220, 20)
        Me.txtSnapID.TabIndex = 9
        Me.extBase.SetValueType(Me.txtSnapID, TALMEBEX.Infrastructure.Control.AcceptedType.Integer)
        '
        'txtCity
        '
        Me.extBase.SetCanBeNegative(Me.txtCity, False)
        Me.extBase.SetIntegerLength(Me.txtCity, CType(0, Byte))
        Me.txtCity.Location = New System.Drawing.Point(125, 85)
        Me.txtCity.MaxLength = 30
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(220, 20)
        Me.txtCity.TabIndex = 7
        Me.extBase.SetValueType(Me.txtCity, TALMEBEX.Infrastructure.Control.AcceptedType.Standard)
        '
        'txtVendorName
        '
        Me.extBase.SetCanBeNegative(Me.txtVendorName, False)
        Me.extBase.SetIntegerLength(Me.txtVendorName, CType(0, Byte))
        Me.txtVendorName.Location = New System.Drawing.Point(125, 59)
        Me.txtVendorName.MaxLength = 50
        Me.txtVendorName.Name = "txtVendorName"
        Me.txtVendorName.Size = New System.Drawing.Size(220, 20)
        Me.txtVendorName.TabIndex = 6
        Me.extBase.SetValueType(Me.txtVendorName, TALMEBEX.Infrastructure.Control.AcceptedType.Standard)
        '
        'lblStatusAsof
        '
        Me.lblStatusAsof.AutoSize = True
        Me.lblStatusAsof.Location = New System.Drawing.Point(365, 62)
        Me.lblStatusAsof.Name = "lblStatusAsof"
        Me.extBase.SetNeverResize(Me.lblStatusAsof, False)
        Me.extBase.SetRequired(Me.lblStatusAsof, False)
        Me.lblStatusAsof.Size = New System.Drawing.Size(65, 13)
        Me.lblStatusAsof.TabIndex = 11
        Me.lblStatusAsof.Text = "Status as of"
        Me.lblStatusAsof.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblStatusAsof.UseMnemonic = False
        '
        'lblSnapID
        '
        Me.lblSnapID.Location = New System.Drawing.Point(12, 140)
        Me.lblSnapID.Name = "lblSnapID"
        Me.extBase.SetNeverResize(Me.lblSnapID, False)
        Me.extBase.SetRequired(Me.lblSnapID, False)
        Me.lblSnapID.Size = New System.Drawing.Size(105, 13)
        Me.lblSnapID.TabIndex = 4
        Me.lblSnapID.Text = "SNAP ID"
        Me.lblSnapID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSnapID.UseMnemonic = False
        '
        'lblZipCode
        '
        Me.lblZipCode.AutoSize = True
        Me.lblZipCode.Location = New System.Drawing.Point(70, 114)
        Me.lblZipCode.Name = "lblZipCode"
        Me.extBase.SetNeverResize(Me.lblZipCode, False)
        Me.extBase.SetRequired(Me.lblZipCode, False)
        Me.lblZipCode.Size = New System.Drawing.Size(51, 13)
        Me.lblZipCode.TabIndex = 3
        Me.lblZipCode.Text = "ZIP Code"
        Me.lblZipCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblZipCode.UseMnemonic = False
        '
        'lblOwner
        '
        Me.lblOwner.AutoSize = True
        Me.lblOwner.Location = New System.Drawing.Point(391, 114)
        Me.lblOwner.Name = "lblOwner"
        Me.extBase.SetNeverResize(Me.lblOwner, False)
        Me.extBase.SetRequired(Me.lblOwner, False)
        Me.lblOwner.Size = New System.Drawing.Size(39, 13)
        Me.lblOwner.TabIndex = 13
        Me.lblOwner.Text = "Owner"
        Me.lblOwner.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblOwner.UseMnemonic = False
        '
        'lblChain
        '
        Me.lblChain.AutoSize = True
        Me.lblChain.Location = New System.Drawing.Point(396, 140)
        Me.lblChain.Name = "lblChain"
        Me.extBase.SetNeverResize(Me.lblChain, False)
        Me.extBase.SetRequired(Me.lblChain, False)
        Me.lblChain.Size = New System.Drawing.Size(34, 13)
        Me.lblChain.TabIndex = 14
        Me.lblChain.Text = "Chain"
        Me.lblChain.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblChain.UseMnemonic = False
        '
        'lblLocalAgencyName
        '
        Me.lblLocalAgencyName.AutoSize = True
        Me.lblLocalAgencyName.Location = New System.Drawing.Point(360, 88)
        Me.lblLocalAgencyName.Name = "lblLocalAgencyName"
        Me.extBase.SetNeverResize(Me.lblLocalAgencyName, False)
        Me.extBase.SetRequired(Me.lblLocalAgencyName, False)
        Me.lblLocalAgencyName.Size = New System.Drawing.Size(70, 13)
        Me.lblLocalAgencyName.TabIndex = 12
        Me.lblLocalAgencyName.Text = "Local Agency"
        Me.lblLocalAgencyName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLocalAgencyName.UseMnemonic = False
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(392, 36)
        Me.lblStatus.Name = "lblStatus"
        Me.extBase.SetNeverResize(Me.lblStatus, False)
        Me.extBase.SetRequired(Me.lblStatus, False)
        Me.lblStatus.Size = New System.Drawing.Size(38, 13)
        Me.lblStatus.TabIndex = 10
        Me.lblStatus.Text = "Status"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblStatus.UseMnemonic = False
        '
        'lblVendorName
        '
        Me.lblVendorName.AutoSize = True
        Me.lblVendorName.Location = New System.Drawing.Point(48, 62)
        Me.lblVendorName.Name = "lblVendorName"
        Me.extBase.SetNeverResize(Me.lblVendorName, False)
        Me.extBase.SetRequired(Me.lblVendorName, False)
        Me.lblVendorName.Size = New System.Drawing.Size(71, 13)
        Me.lblVendorName.TabIndex = 1
        Me.lblVendorName.Text = "Vendor Name"
        Me.lblVendorName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblVendorName.UseMnemonic = False
        '
        'lblCity
        '
        Me.lblCity.AutoSize = True
        Me.lblCity.Location = New System.Drawing.Point(93, 88)
        Me.lblCity.Name = "lblCity"
        Me.extBase.SetNeverResize(Me.lblCity, False)
        Me.extBase.SetRequired(Me.lblCity, False)
        Me.lblCity.Size = New System.Drawing.Size(26, 13)
        Me.lblCity.TabIndex = 2
        Me.lblCity.Text = "City"
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCity.UseMnemonic = False
        '
        'lblVendorID
        '
        Me.lblVendorID.AutoSize = True
        Me.lblVendorID.Location = New System.Drawing.Point(64, 36)
        Me.lblVendorID.Name = "lblVendorID"
        Me.extBase.SetNeverResize(Me.lblVendorID, False)
        Me.extBase.SetRequired(Me.lblVendorID, False)
        Me.lblVendorID.Size = New System.Drawing.Size(55, 13)
        Me.lblVendorID.TabIndex = 0
        Me.lblVendorID.Text = "Vendor ID"
        Me.lblVendorID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblVendorID.UseMnemonic = False
        '
        'lblResultsString
        '
        Me.lblResultsString.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblResultsString.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblResultsString.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResultsString.Location = New System.Drawing.Point(11, 216)
        Me.lblResultsString.Name = "lblResultsString"
        Me.extBase.SetNeverResize(Me.lblResultsString, False)
        Me.extBase.SetRequired(Me.lblResultsString, False)
        Me.lblResultsString.Size = New System.Drawing.Size(777, 20)
        Me.lblResultsString.TabIndex = 24
        Me.lblResultsString.Text = "xxx vendor(s) matched the criteria."
        Me.lblResultsString.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblResultsString.UseMnemonic = False
        '
        'txtVendorID
        '
        Me.extBase.SetCanBeNegative(Me.txtVendorID, False)
        Me.extBase.SetIntegerLength(Me.txtVendorID, CType(0, Byte))
        Me.txtVendorID.Location = New System.Drawing.Point(125, 33)
        Me.txtVendorID.MaxLength = 5
        Me.txtVendorID.Name = "txtVendorID"
        Me.txtVendorID.Size = New System.Drawing.Size(220, 20)
        Me.txtVendorID.TabIndex = 5
        Me.extBase.SetValueType(Me.txtVendorID, TALMEBEX.Infrastructure.Control.AcceptedType.Integer)
        '
        'txtZipCode
        '
        Me.extBase.SetCanBeNegative(Me.txtZipCode, False)
        Me.extBase.SetIntegerLength(Me.txtZipCode, CType(5, Byte))
        Me.txtZipCode.Location = New System.Drawing.Point(125, 111)
        Me.txtZipCode.MaxLength = 5
        Me.txtZipCode.Name = "txtZipCode"
        Me.txtZipCode.Size = New System.Drawing.Size(220, 20)
        Me.txtZipCode.TabIndex = 8
        Me.extBase.SetValueType(Me.txtZipCode, TALMEBEX.Infrastructure.Control.AcceptedType.Integer)
        '
        'lblStartDate
        '
        Me.lblStartDate.AutoSize = True
        Me.lblStartDate.Location = New System.Drawing.Point(7, 23)
        Me.lblStartDate.Name = "lblStartDate"
        Me.extBase.SetNeverResize(Me.lblStartDate, False)
        Me.extBase.SetRequired(Me.lblStartDate, False)
        Me.lblStartDate.Size = New System.Drawing.Size(57, 13)
        Me.lblStartDate.TabIndex = 18
        Me.lblStartDate.Text = "Start Date"
        Me.lblStartDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblStartDate.UseMnemonic = False
        '
        'lblEndDate
        '
        Me.lblEndDate.AutoSize = True
        Me.lblEndDate.Location = New System.Drawing.Point(325, 24)
        Me.lblEndDate.Name = "lblEndDate"
        Me.extBase.SetNeverResize(Me.lblEndDate, False)
        Me.extBase.SetRequired(Me.lblEndDate, False)
        Me.lblEndDate.Size = New System.Drawing.Size(51, 13)
        Me.lblEndDate.TabIndex = 20
        Me.lblEndDate.Text = "End Date"
        Me.lblEndDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblEndDate.UseMnemonic = False
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer))
        Me.btnClear.Location = New System.Drawing.Point(675, 71)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(80, 23)
        Me.btnClear.TabIndex = 16
        Me.btnClear.Text = "C&lear"
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer))
        Me.btnSearch.Location = New System.Drawing.Point(675, 45)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(80, 23)
        Me.btnSearch.TabIndex = 15
        Me.btnSearch.Text = "&Search"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'btnList
        '
        Me.btnList.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer))
        Me.btnList.Enabled = False
        Me.btnList.Location = New System.Drawing.Point(675, 97)
        Me.btnList.Name = "btnList"
        Me.btnList.Size = New System.Drawing.Size(80, 23)
        Me.btnList.TabIndex = 17
        Me.btnList.Text = "L&ist"
        Me.btnList.UseVisualStyleBackColor = False
        '
        'btnStateList
        '
        Me.btnStateList.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer))
        Me.btnStateList.Enabled = False
        Me.btnStateList.Location = New System.Drawing.Point(675, 123)
        Me.btnStateList.Name = "btnStateList"
        Me.btnStateList.Size = New System.Drawing.Size(80, 23)
        Me.btnStateList.TabIndex = 18
        Me.btnStateList.Text = "State Lis&t"
        Me.btnStateList.UseVisualStyleBackColor = False
        '
        'grdSearchResults
        '
        Me.grdSearchResults.AddRowButton = Nothing
        Me.grdSearchResults.AllowUserToAddRows = False
        Me.grdSearchResults.AllowUserToDeleteRows = False
        Me.grdSearchResults.AllowUserToResizeColumns = False
        Me.grdSearchResults.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdSearchResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdSearchResults.BackgroundColor = System.Drawing.Color.LightGray
        Me.grdSearchResults.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdSearchResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdSearchResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSearchResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdVendorID, Me.colRSR, Me.grdVendorName, Me.grdAddress, Me.grdCity, Me.grdStatus, Me.gridAgencyName})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdSearchResults.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdSearchResults.EnableHeadersVisualStyles = False
        Me.grdSearchResults.GridColor = System.Drawing.Color.Gainsboro
        Me.grdSearchResults.Location = New System.Drawing.Point(11, 235)
        Me.grdSearchResults.MultiSelect = False
        Me.grdSearchResults.Name = "grdSearchResults"
        Me.grdSearchResults.ReadOnly = True
        Me.grdSearchResults.RemoveRowButton = Nothing
        Me.grdSearchResults.RowEditing = -1
        Me.grdSearchResults.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSearchResults.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdSearchResults.RowHeadersWidth = 21
        Me.grdSearchResults.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdSearchResults.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdSearchResults.RowValid = True
        Me.grdSearchResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdSearchResults.Size = New System.Drawing.Size(777, 243)
        Me.grdSearchResults.TabIndex = 22
        '
        'grdVendorID
        '
        Me.grdVendorID.DataPropertyName = "PaddedFFVendorID"
        Me.grdVendorID.Frozen = True
        Me.grdVendorID.HeaderText = "Vendor ID"
        Me.grdVendorID.Name = "grdVendorID"
        Me.grdVendorID.ReadOnly = True
        Me.grdVendorID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdVendorID.Width = 90
        '
        'colRSR
        '
        Me.colRSR.HeaderText = ""
        Me.colRSR.Name = "colRSR"
        Me.colRSR.ReadOnly = True
        Me.colRSR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colRSR.Text = "RSR"
        Me.colRSR.UseColumnTextForLinkValue = True
        Me.colRSR.Visible = False
        Me.colRSR.Width = 35
        '
        'grdVendorName
        '
        Me.grdVendorName.DataPropertyName = "StoreName"
        Me.grdVendorName.HeaderText = "Vendor Name"
        Me.grdVendorName.Name = "grdVendorName"
        Me.grdVendorName.ReadOnly = True
        Me.grdVendorName.Width = 160
        '
        'grdAddress
        '
        Me.grdAddress.DataPropertyName = "StreetAddrLine1"
        Me.grdAddress.HeaderText = "Address"
        Me.grdAddress.Name = "grdAddress"
        Me.grdAddress.ReadOnly = True
        Me.grdAddress.Width = 140
        '
        'grdCity
        '
        Me.grdCity.DataPropertyName = "City"
        Me.grdCity.HeaderText = "City"
        Me.grdCity.Name = "grdCity"
        Me.grdCity.ReadOnly = True
        '
        'grdStatus
        '
        Me.grdStatus.DataPropertyName = "StatusCodeDc"
        Me.grdStatus.HeaderText = "Status"
        Me.grdStatus.Name = "grdStatus"
        Me.grdStatus.ReadOnly = True
        Me.grdStatus.Width = 70
        '
        'gridAgencyName
        '
        Me.gridAgencyName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.gridAgencyName.DataPropertyName = "Name"
        Me.gridAgencyName.HeaderText = "Local Agency Name"
        Me.gridAgencyName.MinimumWidth = 40
        Me.gridAgencyName.Name = "gridAgencyName"
        Me.gridAgencyName.ReadOnly = True
        '
        'cboStatus
        '
        Me.cboStatus.CheckOnClick = True
        Me.cboStatus.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cboStatus.DropDownHeight = 1
        Me.cboStatus.FormattingEnabled = True
        Me.cboStatus.IntegralHeight = False
        Me.cboStatus.Location = New System.Drawing.Point(435, 33)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.SelectedValues = ""
        Me.cboStatus.Size = New System.Drawing.Size(220, 21)
        Me.cboStatus.TabIndex = 10
        Me.cboStatus.ValueSeparator = ", "
        '
        'dtmStatusAsof
        '
        Me.dtmStatusAsof.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Normal
        Me.dtmStatusAsof.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmStatusAsof.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmStatusAsof.CanBeNull = True
        Me.dtmStatusAsof.CustomFormat = "MM/dd/yyyy"
        Me.dtmStatusAsof.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmStatusAsof.DateOnly = New Date(CType(0, Long))
        Me.dtmStatusAsof.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.Standard
        Me.dtmStatusAsof.IncompleteDate = False
        Me.dtmStatusAsof.Location = New System.Drawing.Point(435, 59)
        Me.dtmStatusAsof.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmStatusAsof.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmStatusAsof.Name = "dtmStatusAsof"
        Me.dtmStatusAsof.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmStatusAsof.Offset = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("-05:00:00"))
        Me.dtmStatusAsof.ReadOnly = False
        Me.dtmStatusAsof.Size = New System.Drawing.Size(95, 20)
        Me.dtmStatusAsof.SuppressValidation = False
        Me.dtmStatusAsof.TabIndex = 11
        Me.dtmStatusAsof.UseTime = False
        Me.dtmStatusAsof.UseUTC = False
        Me.dtmStatusAsof.UsingShortDate = False
        Me.dtmStatusAsof.Value = New Date(CType(0, Long))
        '
        'cboAgency
        '
        Me.cboAgency.AllowNull = False
        Me.cboAgency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAgency.FormattingEnabled = True
        Me.cboAgency.Location = New System.Drawing.Point(435, 85)
        Me.cboAgency.MyActiveList = Nothing
        Me.cboAgency.MyList = Nothing
        Me.cboAgency.Name = "cboAgency"
        Me.cboAgency.ReadOnly = False
        Me.cboAgency.Size = New System.Drawing.Size(220, 21)
        Me.cboAgency.TabIndex = 12
        Me.cboAgency.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Standard
        '
        'cboOwner
        '
        Me.cboOwner.AllowNull = False
        Me.cboOwner.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOwner.FormattingEnabled = True
        Me.cboOwner.Location = New System.Drawing.Point(435, 111)
        Me.cboOwner.MyActiveList = Nothing
        Me.cboOwner.MyList = Nothing
        Me.cboOwner.Name = "cboOwner"
        Me.cboOwner.ReadOnly = False
        Me.cboOwner.Size = New System.Drawing.Size(220, 21)
        Me.cboOwner.TabIndex = 13
        Me.cboOwner.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Standard
        '
        'cboChain
        '
        Me.cboChain.AllowNull = False
        Me.cboChain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChain.FormattingEnabled = True
        Me.cboChain.Location = New System.Drawing.Point(435, 138)
        Me.cboChain.MyActiveList = Nothing
        Me.cboChain.MyList = Nothing
        Me.cboChain.Name = "cboChain"
        Me.cboChain.ReadOnly = False
        Me.cboChain.Size = New System.Drawing.Size(220, 21)
        Me.cboChain.TabIndex = 14
        Me.cboChain.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Standard
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'grpRSR
        '
        Me.grpRSR.Controls.Add(Me.lblEndDate)
        Me.grpRSR.Controls.Add(Me.dtmEndDate)
        Me.grpRSR.Controls.Add(Me.lblStartDate)
        Me.grpRSR.Controls.Add(Me.dtmStartDate)
        Me.grpRSR.Location = New System.Drawing.Point(54, 166)
        Me.grpRSR.Name = "grpRSR"
        Me.grpRSR.Size = New System.Drawing.Size(601, 45)
        Me.grpRSR.TabIndex = 19
        Me.grpRSR.TabStop = False
        Me.grpRSR.Text = "RSR Boundary Dates"
        Me.grpRSR.Visible = False
        '
        'dtmEndDate
        '
        Me.dtmEndDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Normal
        Me.dtmEndDate.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmEndDate.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmEndDate.CanBeNull = True
        Me.dtmEndDate.CustomFormat = "MM/dd/yyyy"
        Me.dtmEndDate.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmEndDate.DateOnly = New Date(CType(0, Long))
        Me.dtmEndDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.Standard
        Me.dtmEndDate.IncompleteDate = False
        Me.dtmEndDate.Location = New System.Drawing.Point(381, 21)
        Me.dtmEndDate.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmEndDate.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmEndDate.Name = "dtmEndDate"
        Me.dtmEndDate.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmEndDate.Offset = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("-05:00:00"))
        Me.dtmEndDate.ReadOnly = False
        Me.dtmEndDate.Size = New System.Drawing.Size(95, 20)
        Me.dtmEndDate.SuppressValidation = False
        Me.dtmEndDate.TabIndex = 21
        Me.dtmEndDate.UseTime = False
        Me.dtmEndDate.UseUTC = False
        Me.dtmEndDate.UsingShortDate = False
        Me.dtmEndDate.Value = New Date(CType(0, Long))
        '
        'dtmStartDate
        '
        Me.dtmStartDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Normal
        Me.dtmStartDate.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmStartDate.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmStartDate.CanBeNull = True
        Me.dtmStartDate.CustomFormat = "MM/dd/yyyy"
        Me.dtmStartDate.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmStartDate.DateOnly = New Date(CType(0, Long))
        Me.dtmStartDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.Standard
        Me.dtmStartDate.IncompleteDate = False
        Me.dtmStartDate.Location = New System.Drawing.Point(71, 21)
        Me.dtmStartDate.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmStartDate.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmStartDate.Name = "dtmStartDate"
        Me.dtmStartDate.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmStartDate.Offset = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("-05:00:00"))
        Me.dtmStartDate.ReadOnly = False
        Me.dtmStartDate.Size = New System.Drawing.Size(95, 20)
        Me.dtmStartDate.SuppressValidation = False
        Me.dtmStartDate.TabIndex = 20
        Me.dtmStartDate.UseTime = False
        Me.dtmStartDate.UseUTC = False
        Me.dtmStartDate.UsingShortDate = False
        Me.dtmStartDate.Value = New Date(CType(0, Long))
        '
        'Basic
        '
        Me.AcceptButton = Me.btnSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.grpRSR)
        Me.Controls.Add(Me.dtmStatusAsof)
        Me.Controls.Add(Me.cboChain)
        Me.Controls.Add(Me.cboOwner)
        Me.Controls.Add(Me.cboAgency)
        Me.Controls.Add(Me.cboStatus)
        Me.Controls.Add(Me.txtZipCode)
        Me.Controls.Add(Me.txtVendorID)
        Me.Controls.Add(Me.lblResultsString)
        Me.Controls.Add(Me.grdSearchResults)
        Me.Controls.Add(Me.txtSnapID)
        Me.Controls.Add(Me.txtCity)
        Me.Controls.Add(Me.txtVendorName)
        Me.Controls.Add(Me.lblStatusAsof)
        Me.Controls.Add(Me.lblSnapID)
        Me.Controls.Add(Me.lblZipCode)
        Me.Controls.Add(Me.btnStateList)
        Me.Controls.Add(Me.btnList)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.lblChain)
        Me.Controls.Add(Me.lblOwner)
        Me.Controls.Add(Me.lblLocalAgencyName)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblVendorName)
        Me.Controls.Add(Me.lblCity)
        Me.Controls.Add(Me.lblVendorID)
        Me.HeaderText = "Search"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Search_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "Basic"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Text = "VM_Search"
        Me.Controls.SetChildIndex(Me.lblVendorID, 0)
        Me.Controls.SetChildIndex(Me.lblCity, 0)
        Me.Controls.SetChildIndex(Me.lblVendorName, 0)
        Me.Controls.SetChildIndex(Me.lblStatus, 0)
        Me.Controls.SetChildIndex(Me.lblLocalAgencyName, 0)
        Me.Controls.SetChildIndex(Me.lblOwner, 0)
        Me.Controls.SetChildIndex(Me.lblChain, 0)
        Me.Controls.SetChildIndex(Me.btnSearch, 0)
        Me.Controls.SetChildIndex(Me.btnClear, 0)
        Me.Controls.SetChildIndex(Me.btnList, 0)
        Me.Controls.SetChildIndex(Me.btnStateList, 0)
        Me.Controls.SetChildIndex(Me.lblZipCode, 0)
        Me.Controls.SetChildIndex(Me.lblSnapID, 0)
        Me.Controls.SetChildIndex(Me.lblStatusAsof, 0)
        Me.Controls.SetChildIndex(Me.txtVendorName, 0)
        Me.Controls.SetChildIndex(Me.txtCity, 0)
        Me.Controls.SetChildIndex(Me.txtSnapID, 0)
        Me.Controls.SetChildIndex(Me.grdSearchResults, 0)
        Me.Controls.SetChildIndex(Me.lblResultsString, 0)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.txtVendorID, 0)
        Me.Controls.SetChildIndex(Me.txtZipCode, 0)
        Me.Controls.SetChildIndex(Me.cboStatus, 0)
        Me.Controls.SetChildIndex(Me.cboAgency, 0)
        Me.Controls.SetChildIndex(Me.cboOwner, 0)
        Me.Controls.SetChildIndex(Me.cboChain, 0)
        Me.Controls.SetChildIndex(Me.dtmStatusAsof, 0)
        Me.Controls.SetChildIndex(Me.grpRSR, 0)
        CType(Me.grdSearchResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRSR.ResumeLayout(False)
        Me.grpRSR.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSnapID As System.Windows.Forms.TextBox
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents txtVendorName As System.Windows.Forms.TextBox
    Friend WithEvents lblStatusAsof As System.Windows.Forms.Label
    Friend WithEvents lblSnapID As System.Windows.Forms.Label
    Friend WithEvents lblZipCode As System.Windows.Forms.Label
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnList As System.Windows.Forms.Button
    Friend WithEvents btnStateList As System.Windows.Forms.Button
    Friend WithEvents lblOwner As System.Windows.Forms.Label
    Friend WithEvents lblChain As System.Windows.Forms.Label
    Friend WithEvents lblLocalAgencyName As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblVendorName As System.Windows.Forms.Label
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents lblVendorID As System.Windows.Forms.Label
    Friend WithEvents extBase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents lblResultsString As System.Windows.Forms.Label
    Friend WithEvents grdSearchResults As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents txtVendorID As System.Windows.Forms.TextBox
    Friend WithEvents txtZipCode As System.Windows.Forms.TextBox
    Friend WithEvents cboStatus As TALMEBEX.Infrastructure.Control.WICCheckBoxComboBox
    Friend WithEvents cboAgency As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents cboOwner As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents cboChain As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents dtmStatusAsof As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents grpRSR As System.Windows.Forms.GroupBox
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents dtmEndDate As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents dtmStartDate As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents grdVendorID As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents colRSR As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents grdVendorName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdAddress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gridAgencyName As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
