Imports TALMEBEX.Infrastructure.Control

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OwnerContacts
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.extBase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.txtAddressLine1 = New System.Windows.Forms.TextBox()
        Me.txtAddressLine2 = New System.Windows.Forms.TextBox()
        Me.txtLocation = New System.Windows.Forms.TextBox()
        Me.txtSuite = New System.Windows.Forms.TextBox()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.txtPOBox = New System.Windows.Forms.TextBox()
        Me.lblSuite = New System.Windows.Forms.Label()
        Me.lblPOBox = New System.Windows.Forms.Label()
        Me.lblZipCode = New System.Windows.Forms.Label()
        Me.lblZipPlus4 = New System.Windows.Forms.Label()
        Me.lblAddressType = New System.Windows.Forms.Label()
        Me.lblAddressLine2 = New System.Windows.Forms.Label()
        Me.lblLocation = New System.Windows.Forms.Label()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.lblState = New System.Windows.Forms.Label()
        Me.lblAddressTypesOnFile = New System.Windows.Forms.Label()
        Me.lblCounty = New System.Windows.Forms.Label()
        Me.lblAddressLine1 = New System.Windows.Forms.Label()
        Me.txtZipCode = New System.Windows.Forms.TextBox()
        Me.txtZipPlus4 = New System.Windows.Forms.TextBox()
        Me.lblVendorViolations = New System.Windows.Forms.Label()
        Me.bsAddress = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsMaster = New System.Windows.Forms.BindingSource(Me.components)
        Me.grdContact = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.grdFirstName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdLastName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdContactTypeCd = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.grdContactTitle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdBusinessPhoneNumber = New TALMEBEX.Infrastructure.Control.DataGridViewMaskTextBoxColumn()
        Me.grdBusinessFaxNumber = New TALMEBEX.Infrastructure.Control.DataGridViewMaskTextBoxColumn()
        Me.grdEmailAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdAddressTypeCd = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.bsContact = New System.Windows.Forms.BindingSource(Me.components)
        Me.chklstAddressTypesOnFile = New System.Windows.Forms.CheckedListBox()
        Me.btnRemoveRow = New System.Windows.Forms.Button()
        Me.btnAddRow = New System.Windows.Forms.Button()
        Me.cboState = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.cboCounty = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.cboAddressType = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.chkShowAll = New System.Windows.Forms.CheckBox()
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        Me.pnlHeader.SuspendLayout()
        CType(Me.bsAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdContact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsContact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'baseNavigatorUserControl
        '
        Me.baseNavigatorUserControl.BindingSource = Me.bsAddress
        Me.baseNavigatorUserControl.Location = New System.Drawing.Point(0, 50)
        Me.baseNavigatorUserControl.NavigatorAddIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorAddIsUsed = True
        Me.baseNavigatorUserControl.NavigatorDeleteIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorDeleteIsUsed = True
        Me.baseNavigatorUserControl.NavigatorEditIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorEditIsUsed = True
        Me.baseNavigatorUserControl.NavigatorLabelText = "Address Types"
        Me.baseNavigatorUserControl.TabIndex = 0
        '
        'bngPrimary
        '
        Me.bngPrimary.Dock = System.Windows.Forms.DockStyle.Top
        Me.bngPrimary.NavigatorLabelText = "Owners/ACH"
        '
        'pnlHeader
        '
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Size = New System.Drawing.Size(800, 50)
        '
        'lblmodifiedDate
        '
        Me.extBase.SetNeverResize(Me.lblmodifiedDate, False)
        Me.extBase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.TabIndex = 29
        Me.lblmodifiedDate.UseMnemonic = False
        '
        'lblModifiedUser
        '
        Me.extBase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extBase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.TabIndex = 28
        Me.lblModifiedUser.UseMnemonic = False
        '
        'txtFocus
        '
        Me.extBase.SetCanBeNegative(Me.txtFocus, False)
        Me.extBase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.txtFocus.TabIndex = 0
        Me.extBase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.Generic)
        '
        'txtAddressLine1
        '
        Me.extBase.SetCanBeNegative(Me.txtAddressLine1, False)
        Me.extBase.SetIntegerLength(Me.txtAddressLine1, CType(0, Byte))
        Me.txtAddressLine1.Location = New System.Drawing.Point(267, 118)
        Me.txtAddressLine1.MaxLength = 30
        Me.txtAddressLine1.Name = "txtAddressLine1"
        Me.txtAddressLine1.Size = New System.Drawing.Size(275, 20)
        Me.txtAddressLine1.TabIndex = 5
        Me.extBase.SetValueType(Me.txtAddressLine1, TALMEBEX.Infrastructure.Control.AcceptedType.Generic)
        '
        'txtAddressLine2
        '
        Me.extBase.SetCanBeNegative(Me.txtAddressLine2, False)
        Me.extBase.SetIntegerLength(Me.txtAddressLine2, CType(0, Byte))
        Me.txtAddressLine2.Location = New System.Drawing.Point(267, 144)
        Me.txtAddressLine2.MaxLength = 30
        Me.txtAddressLine2.Name = "txtAddressLine2"
        Me.txtAddressLine2.Size = New System.Drawing.Size(275, 20)
        Me.txtAddressLine2.TabIndex = 9
        Me.extBase.SetValueType(Me.txtAddressLine2, TALMEBEX.Infrastructure.Control.AcceptedType.Generic)
        '
        'txtLocation
        '
        Me.extBase.SetCanBeNegative(Me.txtLocation, False)
        Me.extBase.SetIntegerLength(Me.txtLocation, CType(0, Byte))
        Me.txtLocation.Location = New System.Drawing.Point(267, 170)
        Me.txtLocation.MaxLength = 50
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(275, 20)
        Me.txtLocation.TabIndex = 11
        Me.extBase.SetValueType(Me.txtLocation, TALMEBEX.Infrastructure.Control.AcceptedType.Generic)
        '
        'txtSuite
        '
        Me.extBase.SetCanBeNegative(Me.txtSuite, False)
        Me.extBase.SetIntegerLength(Me.txtSuite, CType(0, Byte))
        Me.txtSuite.Location = New System.Drawing.Point(267, 196)
        Me.txtSuite.MaxLength = 5
        Me.txtSuite.Name = "txtSuite"
        Me.txtSuite.Size = New System.Drawing.Size(119, 20)
        Me.txtSuite.TabIndex = 13
        Me.extBase.SetValueType(Me.txtSuite, TALMEBEX.Infrastructure.Control.AcceptedType.Generic)
        '
        'txtCity
        '
        Me.extBase.SetCanBeNegative(Me.txtCity, False)
        Me.extBase.SetIntegerLength(Me.txtCity, CType(0, Byte))
        Me.txtCity.Location = New System.Drawing.Point(267, 222)
        Me.txtCity.MaxLength = 30
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(275, 20)
        Me.txtCity.TabIndex = 17
        Me.extBase.SetValueType(Me.txtCity, TALMEBEX.Infrastructure.Control.AcceptedType.Generic)
        '
        'txtPOBox
        '
        Me.extBase.SetCanBeNegative(Me.txtPOBox, False)
        Me.extBase.SetIntegerLength(Me.txtPOBox, CType(0, Byte))
        Me.txtPOBox.Location = New System.Drawing.Point(464, 196)
        Me.txtPOBox.MaxLength = 10
        Me.txtPOBox.Name = "txtPOBox"
        Me.txtPOBox.Size = New System.Drawing.Size(78, 20)
        Me.txtPOBox.TabIndex = 15
        Me.extBase.SetValueType(Me.txtPOBox, TALMEBEX.Infrastructure.Control.AcceptedType.Generic)
        '
        'lblSuite
        '
        Me.lblSuite.Location = New System.Drawing.Point(230, 199)
        Me.lblSuite.Name = "lblSuite"
        Me.extBase.SetNeverResize(Me.lblSuite, False)
        Me.extBase.SetRequired(Me.lblSuite, False)
        Me.lblSuite.Size = New System.Drawing.Size(31, 13)
        Me.lblSuite.TabIndex = 12
        Me.lblSuite.Text = "Suite"
        Me.lblSuite.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSuite.UseMnemonic = False
        '
        'lblPOBox
        '
        Me.lblPOBox.AutoSize = True
        Me.lblPOBox.Location = New System.Drawing.Point(408, 199)
        Me.lblPOBox.Name = "lblPOBox"
        Me.extBase.SetNeverResize(Me.lblPOBox, False)
        Me.extBase.SetRequired(Me.lblPOBox, False)
        Me.lblPOBox.Size = New System.Drawing.Size(50, 13)
        Me.lblPOBox.TabIndex = 14
        Me.lblPOBox.Text = "P.O. Box"
        Me.lblPOBox.UseMnemonic = False
        '
        'lblZipCode
        '
        Me.lblZipCode.ForeColor = System.Drawing.Color.Red
        Me.lblZipCode.Location = New System.Drawing.Point(202, 278)
        Me.lblZipCode.Name = "lblZipCode"
        Me.extBase.SetNeverResize(Me.lblZipCode, False)
        Me.extBase.SetRequired(Me.lblZipCode, True)
        Me.lblZipCode.Size = New System.Drawing.Size(59, 13)
        Me.lblZipCode.TabIndex = 6
        Me.lblZipCode.Text = "*ZIP Code"
        Me.lblZipCode.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblZipCode.UseMnemonic = False
        '
        'lblZipPlus4
        '
        Me.lblZipPlus4.AutoSize = True
        Me.lblZipPlus4.Location = New System.Drawing.Point(429, 278)
        Me.lblZipPlus4.Name = "lblZipPlus4"
        Me.extBase.SetNeverResize(Me.lblZipPlus4, False)
        Me.extBase.SetRequired(Me.lblZipPlus4, False)
        Me.lblZipPlus4.Size = New System.Drawing.Size(29, 13)
        Me.lblZipPlus4.TabIndex = 20
        Me.lblZipPlus4.Text = "(+4)"
        Me.lblZipPlus4.UseMnemonic = False
        '
        'lblAddressType
        '
        Me.lblAddressType.ForeColor = System.Drawing.Color.Red
        Me.lblAddressType.Location = New System.Drawing.Point(182, 94)
        Me.lblAddressType.Name = "lblAddressType"
        Me.extBase.SetNeverResize(Me.lblAddressType, False)
        Me.extBase.SetRequired(Me.lblAddressType, True)
        Me.lblAddressType.Size = New System.Drawing.Size(79, 13)
        Me.lblAddressType.TabIndex = 2
        Me.lblAddressType.Text = "*Address Type"
        Me.lblAddressType.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblAddressType.UseMnemonic = False
        '
        'lblAddressLine2
        '
        Me.lblAddressLine2.Location = New System.Drawing.Point(184, 147)
        Me.lblAddressLine2.Name = "lblAddressLine2"
        Me.extBase.SetNeverResize(Me.lblAddressLine2, False)
        Me.extBase.SetRequired(Me.lblAddressLine2, False)
        Me.lblAddressLine2.Size = New System.Drawing.Size(77, 13)
        Me.lblAddressLine2.TabIndex = 8
        Me.lblAddressLine2.Text = "Address Line 2"
        Me.lblAddressLine2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblAddressLine2.UseMnemonic = False
        '
        'lblLocation
        '
        Me.lblLocation.Location = New System.Drawing.Point(214, 173)
        Me.lblLocation.Name = "lblLocation"
        Me.extBase.SetNeverResize(Me.lblLocation, False)
        Me.extBase.SetRequired(Me.lblLocation, False)
        Me.lblLocation.Size = New System.Drawing.Size(47, 13)
        Me.lblLocation.TabIndex = 10
        Me.lblLocation.Text = "Location"
        Me.lblLocation.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblLocation.UseMnemonic = False
        '
        'lblCity
        '
        Me.lblCity.ForeColor = System.Drawing.Color.Red
        Me.lblCity.Location = New System.Drawing.Point(229, 225)
        Me.lblCity.Name = "lblCity"
        Me.extBase.SetNeverResize(Me.lblCity, False)
        Me.extBase.SetRequired(Me.lblCity, True)
        Me.lblCity.Size = New System.Drawing.Size(32, 13)
        Me.lblCity.TabIndex = 16
        Me.lblCity.Text = "*City"
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblCity.UseMnemonic = False
        '
        'lblState
        '
        Me.lblState.ForeColor = System.Drawing.Color.Red
        Me.lblState.Location = New System.Drawing.Point(222, 251)
        Me.lblState.Name = "lblState"
        Me.extBase.SetNeverResize(Me.lblState, False)
        Me.extBase.SetRequired(Me.lblState, True)
        Me.lblState.Size = New System.Drawing.Size(39, 13)
        Me.lblState.TabIndex = 18
        Me.lblState.Text = "*State"
        Me.lblState.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblState.UseMnemonic = False
        '
        'lblAddressTypesOnFile
        '
        Me.lblAddressTypesOnFile.AutoSize = True
        Me.lblAddressTypesOnFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAddressTypesOnFile.Location = New System.Drawing.Point(611, 94)
        Me.lblAddressTypesOnFile.Name = "lblAddressTypesOnFile"
        Me.extBase.SetNeverResize(Me.lblAddressTypesOnFile, False)
        Me.extBase.SetRequired(Me.lblAddressTypesOnFile, False)
        Me.lblAddressTypesOnFile.Size = New System.Drawing.Size(112, 13)
        Me.lblAddressTypesOnFile.TabIndex = 30
        Me.lblAddressTypesOnFile.Text = "Address Types on File"
        Me.lblAddressTypesOnFile.UseMnemonic = False
        '
        'lblCounty
        '
        Me.lblCounty.ForeColor = System.Drawing.Color.Red
        Me.lblCounty.Location = New System.Drawing.Point(213, 304)
        Me.lblCounty.Name = "lblCounty"
        Me.extBase.SetNeverResize(Me.lblCounty, False)
        Me.extBase.SetRequired(Me.lblCounty, True)
        Me.lblCounty.Size = New System.Drawing.Size(48, 13)
        Me.lblCounty.TabIndex = 22
        Me.lblCounty.Text = "*County"
        Me.lblCounty.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblCounty.UseMnemonic = False
        '
        'lblAddressLine1
        '
        Me.lblAddressLine1.Location = New System.Drawing.Point(139, 121)
        Me.lblAddressLine1.Name = "lblAddressLine1"
        Me.extBase.SetNeverResize(Me.lblAddressLine1, False)
        Me.extBase.SetRequired(Me.lblAddressLine1, False)
        Me.lblAddressLine1.Size = New System.Drawing.Size(121, 13)
        Me.lblAddressLine1.TabIndex = 4
        Me.lblAddressLine1.Text = "Address Line 1"
        Me.lblAddressLine1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblAddressLine1.UseMnemonic = False
        '
        'txtZipCode
        '
        Me.extBase.SetCanBeNegative(Me.txtZipCode, False)
        Me.extBase.SetIntegerLength(Me.txtZipCode, CType(0, Byte))
        Me.txtZipCode.Location = New System.Drawing.Point(267, 275)
        Me.txtZipCode.MaxLength = 5
        Me.txtZipCode.Name = "txtZipCode"
        Me.txtZipCode.Size = New System.Drawing.Size(119, 20)
        Me.txtZipCode.TabIndex = 7
        Me.extBase.SetValueType(Me.txtZipCode, TALMEBEX.Infrastructure.Control.AcceptedType.Numeric)
        '
        'txtZipPlus4
        '
        Me.extBase.SetCanBeNegative(Me.txtZipPlus4, False)
        Me.extBase.SetIntegerLength(Me.txtZipPlus4, CType(0, Byte))
        Me.txtZipPlus4.Location = New System.Drawing.Point(464, 275)
        Me.txtZipPlus4.MaxLength = 4
        Me.txtZipPlus4.Name = "txtZipPlus4"
        Me.txtZipPlus4.Size = New System.Drawing.Size(78, 20)
        Me.txtZipPlus4.TabIndex = 21
        Me.extBase.SetValueType(Me.txtZipPlus4, TALMEBEX.Infrastructure.Control.AcceptedType.Numeric)
        '
        'lblVendorViolations
        '
        Me.lblVendorViolations.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblVendorViolations.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVendorViolations.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendorViolations.Location = New System.Drawing.Point(12, 338)
        Me.lblVendorViolations.Name = "lblVendorViolations"
        Me.extBase.SetNeverResize(Me.lblVendorViolations, False)
        Me.extBase.SetRequired(Me.lblVendorViolations, False)
        Me.lblVendorViolations.Size = New System.Drawing.Size(776, 20)
        Me.lblVendorViolations.TabIndex = 26
        Me.lblVendorViolations.Text = "Contact Information"
        Me.lblVendorViolations.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblVendorViolations.UseMnemonic = False
        '
        'bsAddress
        '
        Me.bsAddress.AllowNew = False
        Me.bsAddress.DataMember = "cOwnerAddressList"
        Me.bsAddress.DataSource = Me.bsMaster
        '
        'bsMaster
        '
        Me.bsMaster.DataMember = "cVendorOwnerList"
        Me.bsMaster.DataSource = GetType(TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities.cOwnerDatasetEntity)
        '
        'grdContact
        '
        Me.grdContact.AddRowButton = Nothing
        Me.grdContact.AllowUserToAddRows = False
        Me.grdContact.AllowUserToDeleteRows = False
        Me.grdContact.AllowUserToResizeColumns = False
        Me.grdContact.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdContact.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdContact.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdContact.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdContact.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdContact.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdContact.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdFirstName, Me.grdLastName, Me.grdContactTypeCd, Me.grdContactTitle, Me.grdBusinessPhoneNumber, Me.grdBusinessFaxNumber, Me.grdEmailAddress, Me.grdAddressTypeCd})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdContact.DefaultCellStyle = DataGridViewCellStyle8
        Me.grdContact.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdContact.EnableHeadersVisualStyles = False
        Me.grdContact.GridColor = System.Drawing.SystemColors.Control
        Me.grdContact.Location = New System.Drawing.Point(12, 358)
        Me.grdContact.MultiSelect = False
        Me.grdContact.Name = "grdContact"
        Me.grdContact.RemoveRowButton = Nothing
        Me.grdContact.RowEditing = -1
        Me.grdContact.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdContact.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.grdContact.RowHeadersWidth = 21
        Me.grdContact.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdContact.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.grdContact.RowValid = True
        Me.grdContact.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdContact.Size = New System.Drawing.Size(776, 87)
        Me.grdContact.TabIndex = 27
        '
        'grdFirstName
        '
        Me.grdFirstName.DataPropertyName = "FirstName"
        Me.grdFirstName.Frozen = True
        Me.grdFirstName.HeaderText = "First Name"
        Me.grdFirstName.MaxInputLength = 30
        Me.grdFirstName.MinimumWidth = 40
        Me.grdFirstName.Name = "grdFirstName"
        Me.grdFirstName.Width = 90
        '
        'grdLastName
        '
        Me.grdLastName.DataPropertyName = "LastName"
        Me.grdLastName.HeaderText = "Last Name"
        Me.grdLastName.MaxInputLength = 30
        Me.grdLastName.Name = "grdLastName"
        Me.grdLastName.Width = 90
        '
        'grdContactTypeCd
        '
        Me.grdContactTypeCd.DataPropertyName = "ContactTypeCd"
        Me.grdContactTypeCd.HeaderText = "Type"
        Me.grdContactTypeCd.Name = "grdContactTypeCd"
        Me.grdContactTypeCd.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdContactTypeCd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdContactTypeCd.Width = 90
        '
        'grdContactTitle
        '
        Me.grdContactTitle.DataPropertyName = "ContactTitle"
        Me.grdContactTitle.HeaderText = "Title"
        Me.grdContactTitle.MaxInputLength = 30
        Me.grdContactTitle.Name = "grdContactTitle"
        Me.grdContactTitle.Width = 60
        '
        'grdBusinessPhoneNumber
        '
        Me.grdBusinessPhoneNumber.DataPropertyName = "FormattedBusinessPhoneNumber"
        DataGridViewCellStyle4.Format = "(999) 999-9999"
        Me.grdBusinessPhoneNumber.DefaultCellStyle = DataGridViewCellStyle4
        Me.grdBusinessPhoneNumber.HeaderText = "Phone Number"
        Me.grdBusinessPhoneNumber.Name = "grdBusinessPhoneNumber"
        Me.grdBusinessPhoneNumber.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdBusinessPhoneNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'grdBusinessFaxNumber
        '
        Me.grdBusinessFaxNumber.DataPropertyName = "FormattedBusinessFaxNumber"
        DataGridViewCellStyle5.Format = "(999) 999-9999"
        Me.grdBusinessFaxNumber.DefaultCellStyle = DataGridViewCellStyle5
        Me.grdBusinessFaxNumber.HeaderText = "Fax Number"
        Me.grdBusinessFaxNumber.Name = "grdBusinessFaxNumber"
        Me.grdBusinessFaxNumber.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdBusinessFaxNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdBusinessFaxNumber.Width = 90
        '
        'grdEmailAddress
        '
        Me.grdEmailAddress.DataPropertyName = "EmailAddress"
        Me.grdEmailAddress.HeaderText = "Email Address"
        Me.grdEmailAddress.MaxInputLength = 50
        Me.grdEmailAddress.Name = "grdEmailAddress"
        Me.grdEmailAddress.Width = 130
        '
        'grdAddressTypeCd
        '
        Me.grdAddressTypeCd.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.grdAddressTypeCd.DataPropertyName = "AddressTypeCd"
        Me.grdAddressTypeCd.HeaderText = "Address Type"
        Me.grdAddressTypeCd.MinimumWidth = 40
        Me.grdAddressTypeCd.Name = "grdAddressTypeCd"
        '
        'bsContact
        '
        Me.bsContact.AllowNew = True
        Me.bsContact.DataMember = "cOwnerContactList"
        Me.bsContact.DataSource = Me.bsMaster
        '
        'chklstAddressTypesOnFile
        '
        Me.chklstAddressTypesOnFile.FormattingEnabled = True
        Me.chklstAddressTypesOnFile.Location = New System.Drawing.Point(614, 118)
        Me.chklstAddressTypesOnFile.Name = "chklstAddressTypesOnFile"
        Me.chklstAddressTypesOnFile.Size = New System.Drawing.Size(120, 124)
        Me.chklstAddressTypesOnFile.TabIndex = 31
        Me.chklstAddressTypesOnFile.TabStop = False
        '
        'btnRemoveRow
        '
        Me.btnRemoveRow.Location = New System.Drawing.Point(12, 307)
        Me.btnRemoveRow.Name = "btnRemoveRow"
        Me.btnRemoveRow.Size = New System.Drawing.Size(84, 23)
        Me.btnRemoveRow.TabIndex = 25
        Me.btnRemoveRow.Text = "&Remove Row"
        Me.btnRemoveRow.UseVisualStyleBackColor = True
        '
        'btnAddRow
        '
        Me.btnAddRow.Location = New System.Drawing.Point(12, 278)
        Me.btnAddRow.Name = "btnAddRow"
        Me.btnAddRow.Size = New System.Drawing.Size(84, 23)
        Me.btnAddRow.TabIndex = 24
        Me.btnAddRow.Text = "&Add Row"
        Me.btnAddRow.UseVisualStyleBackColor = True
        '
        'cboState
        '
        Me.cboState.AllowNull = False
        Me.cboState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboState.FormattingEnabled = True
        Me.cboState.Location = New System.Drawing.Point(267, 248)
        Me.cboState.MyActiveList = Nothing
        Me.cboState.MyList = Nothing
        Me.cboState.Name = "cboState"
        Me.cboState.ReadOnly = False
        Me.cboState.Size = New System.Drawing.Size(275, 21)
        Me.cboState.TabIndex = 19
        Me.cboState.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Generic
        '
        'cboCounty
        '
        Me.cboCounty.AllowNull = False
        Me.cboCounty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCounty.FormattingEnabled = True
        Me.cboCounty.Location = New System.Drawing.Point(267, 301)
        Me.cboCounty.MyActiveList = Nothing
        Me.cboCounty.MyList = Nothing
        Me.cboCounty.Name = "cboCounty"
        Me.cboCounty.ReadOnly = False
        Me.cboCounty.Size = New System.Drawing.Size(275, 21)
        Me.cboCounty.TabIndex = 23
        Me.cboCounty.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Generic
        '
        'cboAddressType
        '
        Me.cboAddressType.AllowNull = False
        Me.cboAddressType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAddressType.FormattingEnabled = True
        Me.cboAddressType.Location = New System.Drawing.Point(267, 91)
        Me.cboAddressType.MyActiveList = Nothing
        Me.cboAddressType.MyList = Nothing
        Me.cboAddressType.Name = "cboAddressType"
        Me.cboAddressType.ReadOnly = False
        Me.cboAddressType.Size = New System.Drawing.Size(275, 21)
        Me.cboAddressType.TabIndex = 3
        Me.cboAddressType.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Generic
        '
        'chkShowAll
        '
        Me.chkShowAll.AutoSize = True
        Me.chkShowAll.Location = New System.Drawing.Point(12, 93)
        Me.chkShowAll.Name = "chkShowAll"
        Me.chkShowAll.Size = New System.Drawing.Size(106, 17)
        Me.chkShowAll.TabIndex = 1
        Me.chkShowAll.Text = "Show All Owners"
        Me.chkShowAll.UseVisualStyleBackColor = True
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'OwnerContacts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.chkShowAll)
        Me.Controls.Add(Me.lblVendorViolations)
        Me.Controls.Add(Me.txtZipPlus4)
        Me.Controls.Add(Me.txtZipCode)
        Me.Controls.Add(Me.cboAddressType)
        Me.Controls.Add(Me.lblAddressType)
        Me.Controls.Add(Me.txtAddressLine1)
        Me.Controls.Add(Me.lblLocation)
        Me.Controls.Add(Me.lblZipPlus4)
        Me.Controls.Add(Me.lblCounty)
        Me.Controls.Add(Me.lblState)
        Me.Controls.Add(Me.chklstAddressTypesOnFile)
        Me.Controls.Add(Me.lblAddressTypesOnFile)
        Me.Controls.Add(Me.lblAddressLine1)
        Me.Controls.Add(Me.lblZipCode)
        Me.Controls.Add(Me.lblAddressLine2)
        Me.Controls.Add(Me.grdContact)
        Me.Controls.Add(Me.btnRemoveRow)
        Me.Controls.Add(Me.btnAddRow)
        Me.Controls.Add(Me.lblPOBox)
        Me.Controls.Add(Me.txtLocation)
        Me.Controls.Add(Me.txtSuite)
        Me.Controls.Add(Me.txtCity)
        Me.Controls.Add(Me.lblCity)
        Me.Controls.Add(Me.txtPOBox)
        Me.Controls.Add(Me.lblSuite)
        Me.Controls.Add(Me.txtAddressLine2)
        Me.Controls.Add(Me.cboState)
        Me.Controls.Add(Me.cboCounty)
        Me.HeaderText = "Address/Contacts"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Address_Contacts_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "OwnerContacts"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.cboCounty, 0)
        Me.Controls.SetChildIndex(Me.cboState, 0)
        Me.Controls.SetChildIndex(Me.txtAddressLine2, 0)
        Me.Controls.SetChildIndex(Me.lblSuite, 0)
        Me.Controls.SetChildIndex(Me.txtPOBox, 0)
        Me.Controls.SetChildIndex(Me.lblCity, 0)
        Me.Controls.SetChildIndex(Me.txtCity, 0)
        Me.Controls.SetChildIndex(Me.txtSuite, 0)
        Me.Controls.SetChildIndex(Me.txtLocation, 0)
        Me.Controls.SetChildIndex(Me.lblPOBox, 0)
        Me.Controls.SetChildIndex(Me.btnAddRow, 0)
        Me.Controls.SetChildIndex(Me.btnRemoveRow, 0)
        Me.Controls.SetChildIndex(Me.grdContact, 0)
        Me.Controls.SetChildIndex(Me.lblAddressLine2, 0)
        Me.Controls.SetChildIndex(Me.lblZipCode, 0)
        Me.Controls.SetChildIndex(Me.lblAddressLine1, 0)
        Me.Controls.SetChildIndex(Me.lblAddressTypesOnFile, 0)
        Me.Controls.SetChildIndex(Me.chklstAddressTypesOnFile, 0)
        Me.Controls.SetChildIndex(Me.lblState, 0)
        Me.Controls.SetChildIndex(Me.lblCounty, 0)
        Me.Controls.SetChildIndex(Me.lblZipPlus4, 0)
        Me.Controls.SetChildIndex(Me.lblLocation, 0)
        Me.Controls.SetChildIndex(Me.txtAddressLine1, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblAddressType, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.cboAddressType, 0)
        Me.Controls.SetChildIndex(Me.pnlHeader, 0)
        Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.txtZipCode, 0)
        Me.Controls.SetChildIndex(Me.txtZipPlus4, 0)
        Me.Controls.SetChildIndex(Me.lblVendorViolations, 0)
        Me.Controls.SetChildIndex(Me.chkShowAll, 0)
        Me.pnlHeader.ResumeLayout(False)
        CType(Me.bsAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdContact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsContact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private extBase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents grdContact As WICDataGridView
    Friend WithEvents chklstAddressTypesOnFile As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnRemoveRow As System.Windows.Forms.Button
    Friend WithEvents btnAddRow As System.Windows.Forms.Button
    Friend WithEvents txtAddressLine1 As System.Windows.Forms.TextBox
    Friend WithEvents txtAddressLine2 As System.Windows.Forms.TextBox
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents txtSuite As System.Windows.Forms.TextBox
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents txtPOBox As System.Windows.Forms.TextBox
    Friend WithEvents cboState As WICComboBox
    Friend WithEvents cboCounty As WICComboBox
    Friend WithEvents cboAddressType As WICComboBox
    Friend WithEvents lblSuite As System.Windows.Forms.Label
    Friend WithEvents lblPOBox As System.Windows.Forms.Label
    Friend WithEvents lblZipCode As System.Windows.Forms.Label
    Friend WithEvents lblZipPlus4 As System.Windows.Forms.Label
    Friend WithEvents lblAddressType As System.Windows.Forms.Label
    Friend WithEvents lblAddressLine2 As System.Windows.Forms.Label
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents lblAddressTypesOnFile As System.Windows.Forms.Label
    Friend WithEvents lblCounty As System.Windows.Forms.Label
    Friend WithEvents lblAddressLine1 As System.Windows.Forms.Label
    Friend WithEvents bsMaster As System.Windows.Forms.BindingSource
    Friend WithEvents bsAddress As System.Windows.Forms.BindingSource
    Friend WithEvents txtZipCode As System.Windows.Forms.TextBox
    Friend WithEvents txtZipPlus4 As System.Windows.Forms.TextBox
    Friend WithEvents bsContact As System.Windows.Forms.BindingSource
    Friend WithEvents lblVendorViolations As System.Windows.Forms.Label
    Friend WithEvents chkShowAll As CheckBox
    Friend WithEvents hpHelp As HelpProvider
    Friend WithEvents grdFirstName As DataGridViewTextBoxColumn
    Friend WithEvents grdLastName As DataGridViewTextBoxColumn
    Friend WithEvents grdContactTypeCd As DataGridViewComboBoxColumn
    Friend WithEvents grdContactTitle As DataGridViewTextBoxColumn
    Friend WithEvents grdBusinessPhoneNumber As DataGridViewMaskTextBoxColumn
    Friend WithEvents grdBusinessFaxNumber As DataGridViewMaskTextBoxColumn
    Friend WithEvents grdEmailAddress As DataGridViewTextBoxColumn
    Friend WithEvents grdAddressTypeCd As DataGridViewComboBoxColumn
End Class
