<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Demographics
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
    Me.components = New System.ComponentModel.Container()
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.extBase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
    Me.lblRetailCoordinatorPhone = New System.Windows.Forms.Label()
    Me.lblRetailCoordinator = New System.Windows.Forms.Label()
    Me.txtCurrentVendorAddress = New System.Windows.Forms.TextBox()
    Me.lblCurrentVendorAddress = New System.Windows.Forms.Label()
    Me.lblAddressTypesOnFile = New System.Windows.Forms.Label()
    Me.lblAddressType = New System.Windows.Forms.Label()
    Me.lblAddressToUse = New System.Windows.Forms.Label()
    Me.lblOwnerACH = New System.Windows.Forms.Label()
    Me.lblChain = New System.Windows.Forms.Label()
    Me.txtCity = New System.Windows.Forms.TextBox()
    Me.txtPOBox = New System.Windows.Forms.TextBox()
    Me.txtSuite = New System.Windows.Forms.TextBox()
    Me.txtLocation = New System.Windows.Forms.TextBox()
    Me.txtAddressLine2 = New System.Windows.Forms.TextBox()
    Me.txtAddressLine1 = New System.Windows.Forms.TextBox()
    Me.lblLocation = New System.Windows.Forms.Label()
    Me.txtVendorAliasName = New System.Windows.Forms.TextBox()
    Me.lblCounty = New System.Windows.Forms.Label()
    Me.lblLocalAgency = New System.Windows.Forms.Label()
    Me.lblZip4 = New System.Windows.Forms.Label()
    Me.lblVendorAliasName = New System.Windows.Forms.Label()
    Me.lblZipCode = New System.Windows.Forms.Label()
    Me.txtVendorName = New System.Windows.Forms.TextBox()
    Me.lblState = New System.Windows.Forms.Label()
    Me.lblVendorName = New System.Windows.Forms.Label()
    Me.lblCity = New System.Windows.Forms.Label()
    Me.lblAddressLine1 = New System.Windows.Forms.Label()
    Me.lblPOBox = New System.Windows.Forms.Label()
    Me.lblAddressLine2 = New System.Windows.Forms.Label()
    Me.lblSuite = New System.Windows.Forms.Label()
    Me.lblVendorID = New System.Windows.Forms.Label()
    Me.txtVendorID = New System.Windows.Forms.TextBox()
    Me.txtRetailCoordinator = New System.Windows.Forms.TextBox()
    Me.txtZipCode = New System.Windows.Forms.TextBox()
    Me.txtPlus4 = New System.Windows.Forms.TextBox()
    Me.lblVendorContact = New System.Windows.Forms.Label()
    Me.lblGSNumber = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.txtFNSWICId = New System.Windows.Forms.TextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.txtLocationDesc = New System.Windows.Forms.TextBox()
    Me.bsVendorAddress = New System.Windows.Forms.BindingSource(Me.components)
    Me.bsVendor = New System.Windows.Forms.BindingSource(Me.components)
    Me.chkListAddressOnFile = New System.Windows.Forms.CheckedListBox()
    Me.btnAddRow = New System.Windows.Forms.Button()
    Me.btnRemoveRow = New System.Windows.Forms.Button()
    Me.cboChain = New TALMEBEX.Infrastructure.Control.WICComboBox()
    Me.cboOwnerACH = New TALMEBEX.Infrastructure.Control.WICComboBox()
    Me.cboLocalAgency = New TALMEBEX.Infrastructure.Control.WICComboBox()
    Me.cboState = New TALMEBEX.Infrastructure.Control.WICComboBox()
    Me.cboCounty = New TALMEBEX.Infrastructure.Control.WICComboBox()
    Me.cboAddressType = New TALMEBEX.Infrastructure.Control.WICComboBox()
    Me.cboAddressToUse = New TALMEBEX.Infrastructure.Control.WICComboBox()
    Me.txtLARetailCoordinatorPh = New System.Windows.Forms.MaskedTextBox()
    Me.AddressNavigator = New TALMEBEX.Infrastructure.Control.NavigatorUserControl()
    Me.bsVendorContactList = New System.Windows.Forms.BindingSource(Me.components)
    Me.grdContactInformation = New TALMEBEX.Infrastructure.Control.WICDataGridView()
    Me.grdFirstName = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.grdLastName = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.grdContactTypeCd = New System.Windows.Forms.DataGridViewComboBoxColumn()
    Me.grdContactTitle = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.grdBusinessPhoneNumber = New TALMEBEX.Infrastructure.Control.DataGridViewMaskTextBoxColumn()
    Me.grdBusinessFaxNumber = New TALMEBEX.Infrastructure.Control.DataGridViewMaskTextBoxColumn()
    Me.grdEmailAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.grdAddressTypeCd = New System.Windows.Forms.DataGridViewComboBoxColumn()
    Me.chkFarmer = New System.Windows.Forms.CheckBox()
    Me.chkParticipatesFMNP = New System.Windows.Forms.CheckBox()
    Me.hpHelp = New System.Windows.Forms.HelpProvider()
    Me.chkRemoteIssuer = New System.Windows.Forms.CheckBox()
    Me.txtGeneralStoreNumber = New System.Windows.Forms.MaskedTextBox()
    Me.chkDistinct = New TALMEBEX.Infrastructure.Control.ToggleCheckBox()
    CType(Me.bsVendorAddress, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.bsVendorContactList, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grdContactInformation, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'lblmodifiedDate
    '
    Me.lblmodifiedDate.Location = New System.Drawing.Point(505, 478)
    Me.extBase.SetNeverResize(Me.lblmodifiedDate, False)
    Me.extBase.SetRequired(Me.lblmodifiedDate, False)
    Me.lblmodifiedDate.Size = New System.Drawing.Size(148, 13)
    Me.lblmodifiedDate.UseMnemonic = False
    '
    'lblModifiedUser
    '
    Me.lblModifiedUser.Location = New System.Drawing.Point(250, 478)
    Me.extBase.SetNeverResize(Me.lblModifiedUser, False)
    Me.extBase.SetRequired(Me.lblModifiedUser, False)
    Me.lblModifiedUser.Size = New System.Drawing.Size(180, 13)
    Me.lblModifiedUser.TabIndex = 0
    Me.lblModifiedUser.UseMnemonic = False
    '
    'txtFocus
    '
    Me.extBase.SetCanBeNegative(Me.txtFocus, False)
    Me.extBase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
    Me.txtFocus.Location = New System.Drawing.Point(-20, 85)
    Me.extBase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.All)
    '
    'lblRetailCoordinatorPhone
    '
    Me.lblRetailCoordinatorPhone.Location = New System.Drawing.Point(420, 350)
    Me.lblRetailCoordinatorPhone.Name = "lblRetailCoordinatorPhone"
    Me.extBase.SetNeverResize(Me.lblRetailCoordinatorPhone, False)
    Me.extBase.SetRequired(Me.lblRetailCoordinatorPhone, False)
    Me.lblRetailCoordinatorPhone.Size = New System.Drawing.Size(146, 20)
    Me.lblRetailCoordinatorPhone.TabIndex = 202
    Me.lblRetailCoordinatorPhone.Text = "LA Retail Coordinator Phone"
    Me.lblRetailCoordinatorPhone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblRetailCoordinatorPhone.UseMnemonic = False
    '
    'lblRetailCoordinator
    '
    Me.lblRetailCoordinator.Location = New System.Drawing.Point(108, 350)
    Me.lblRetailCoordinator.Name = "lblRetailCoordinator"
    Me.extBase.SetNeverResize(Me.lblRetailCoordinator, False)
    Me.extBase.SetRequired(Me.lblRetailCoordinator, False)
    Me.lblRetailCoordinator.Size = New System.Drawing.Size(122, 20)
    Me.lblRetailCoordinator.TabIndex = 200
    Me.lblRetailCoordinator.Text = "LA Retail Coordinator"
    Me.lblRetailCoordinator.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblRetailCoordinator.UseMnemonic = False
    '
    'txtCurrentVendorAddress
    '
    Me.txtCurrentVendorAddress.BackColor = System.Drawing.Color.WhiteSmoke
    Me.txtCurrentVendorAddress.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.extBase.SetCanBeNegative(Me.txtCurrentVendorAddress, False)
    Me.extBase.SetIntegerLength(Me.txtCurrentVendorAddress, CType(0, Byte))
    Me.txtCurrentVendorAddress.Location = New System.Drawing.Point(143, 269)
    Me.txtCurrentVendorAddress.Multiline = True
    Me.txtCurrentVendorAddress.Name = "txtCurrentVendorAddress"
    Me.txtCurrentVendorAddress.ReadOnly = True
    Me.txtCurrentVendorAddress.Size = New System.Drawing.Size(253, 50)
    Me.txtCurrentVendorAddress.TabIndex = 199
    Me.txtCurrentVendorAddress.TabStop = False
    Me.extBase.SetValueType(Me.txtCurrentVendorAddress, TALMEBEX.Infrastructure.Control.AcceptedType.All)
    '
    'lblCurrentVendorAddress
    '
    Me.lblCurrentVendorAddress.Location = New System.Drawing.Point(12, 280)
    Me.lblCurrentVendorAddress.Name = "lblCurrentVendorAddress"
    Me.extBase.SetNeverResize(Me.lblCurrentVendorAddress, False)
    Me.extBase.SetRequired(Me.lblCurrentVendorAddress, False)
    Me.lblCurrentVendorAddress.Size = New System.Drawing.Size(128, 20)
    Me.lblCurrentVendorAddress.TabIndex = 197
    Me.lblCurrentVendorAddress.Text = "Current Vendor Address:"
    Me.lblCurrentVendorAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblCurrentVendorAddress.UseMnemonic = False
    '
    'lblAddressTypesOnFile
    '
    Me.lblAddressTypesOnFile.Location = New System.Drawing.Point(665, 163)
    Me.lblAddressTypesOnFile.Name = "lblAddressTypesOnFile"
    Me.extBase.SetNeverResize(Me.lblAddressTypesOnFile, False)
    Me.extBase.SetRequired(Me.lblAddressTypesOnFile, False)
    Me.lblAddressTypesOnFile.Size = New System.Drawing.Size(123, 20)
    Me.lblAddressTypesOnFile.TabIndex = 196
    Me.lblAddressTypesOnFile.Text = "*Address Types on File"
    Me.lblAddressTypesOnFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblAddressTypesOnFile.UseMnemonic = False
    '
    'lblAddressType
    '
    Me.lblAddressType.ForeColor = System.Drawing.Color.Red
    Me.lblAddressType.Location = New System.Drawing.Point(29, 144)
    Me.lblAddressType.Name = "lblAddressType"
    Me.extBase.SetNeverResize(Me.lblAddressType, False)
    Me.extBase.SetRequired(Me.lblAddressType, True)
    Me.lblAddressType.Size = New System.Drawing.Size(82, 20)
    Me.lblAddressType.TabIndex = 193
    Me.lblAddressType.Text = "*Address Type"
    Me.lblAddressType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblAddressType.UseMnemonic = False
    '
    'lblAddressToUse
    '
    Me.lblAddressToUse.ForeColor = System.Drawing.Color.Red
    Me.lblAddressToUse.Location = New System.Drawing.Point(516, 144)
    Me.lblAddressToUse.Name = "lblAddressToUse"
    Me.extBase.SetNeverResize(Me.lblAddressToUse, False)
    Me.extBase.SetRequired(Me.lblAddressToUse, True)
    Me.lblAddressToUse.Size = New System.Drawing.Size(88, 20)
    Me.lblAddressToUse.TabIndex = 192
    Me.lblAddressToUse.Text = "*Address to Use"
    Me.lblAddressToUse.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblAddressToUse.UseMnemonic = False
    '
    'lblOwnerACH
    '
    Me.lblOwnerACH.Location = New System.Drawing.Point(459, 65)
    Me.lblOwnerACH.Name = "lblOwnerACH"
    Me.extBase.SetNeverResize(Me.lblOwnerACH, False)
    Me.extBase.SetRequired(Me.lblOwnerACH, False)
    Me.lblOwnerACH.Size = New System.Drawing.Size(66, 11)
    Me.lblOwnerACH.TabIndex = 188
    Me.lblOwnerACH.Text = "Owners"
    Me.lblOwnerACH.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblOwnerACH.UseMnemonic = False
    '
    'lblChain
    '
    Me.lblChain.Location = New System.Drawing.Point(249, 65)
    Me.lblChain.Name = "lblChain"
    Me.extBase.SetNeverResize(Me.lblChain, False)
    Me.extBase.SetRequired(Me.lblChain, False)
    Me.lblChain.Size = New System.Drawing.Size(34, 11)
    Me.lblChain.TabIndex = 186
    Me.lblChain.Text = "Chain"
    Me.lblChain.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblChain.UseMnemonic = False
    '
    'txtCity
    '
    Me.extBase.SetCanBeNegative(Me.txtCity, False)
    Me.extBase.SetIntegerLength(Me.txtCity, CType(0, Byte))
    Me.txtCity.Location = New System.Drawing.Point(402, 171)
    Me.txtCity.MaxLength = 30
    Me.txtCity.Name = "txtCity"
    Me.txtCity.Size = New System.Drawing.Size(161, 20)
    Me.txtCity.TabIndex = 19
    Me.extBase.SetValueType(Me.txtCity, TALMEBEX.Infrastructure.Control.AcceptedType.All)
    '
    'txtPOBox
    '
    Me.extBase.SetCanBeNegative(Me.txtPOBox, False)
    Me.extBase.SetIntegerLength(Me.txtPOBox, CType(0, Byte))
    Me.txtPOBox.Location = New System.Drawing.Point(255, 246)
    Me.txtPOBox.MaxLength = 10
    Me.txtPOBox.Name = "txtPOBox"
    Me.txtPOBox.Size = New System.Drawing.Size(70, 20)
    Me.txtPOBox.TabIndex = 20
    Me.extBase.SetValueType(Me.txtPOBox, TALMEBEX.Infrastructure.Control.AcceptedType.All)
    '
    'txtSuite
    '
    Me.extBase.SetCanBeNegative(Me.txtSuite, False)
    Me.extBase.SetIntegerLength(Me.txtSuite, CType(0, Byte))
    Me.txtSuite.Location = New System.Drawing.Point(114, 246)
    Me.txtSuite.MaxLength = 5
    Me.txtSuite.Name = "txtSuite"
    Me.txtSuite.Size = New System.Drawing.Size(65, 20)
    Me.txtSuite.TabIndex = 19
    Me.extBase.SetValueType(Me.txtSuite, TALMEBEX.Infrastructure.Control.AcceptedType.Text)
    '
    'txtLocation
    '
    Me.extBase.SetCanBeNegative(Me.txtLocation, False)
    Me.extBase.SetIntegerLength(Me.txtLocation, CType(0, Byte))
    Me.txtLocation.Location = New System.Drawing.Point(114, 221)
    Me.txtLocation.MaxLength = 50
    Me.txtLocation.Name = "txtLocation"
    Me.txtLocation.Size = New System.Drawing.Size(212, 20)
    Me.txtLocation.TabIndex = 18
    Me.extBase.SetValueType(Me.txtLocation, TALMEBEX.Infrastructure.Control.AcceptedType.All)
    '
    'txtAddressLine2
    '
    Me.extBase.SetCanBeNegative(Me.txtAddressLine2, False)
    Me.extBase.SetIntegerLength(Me.txtAddressLine2, CType(0, Byte))
    Me.txtAddressLine2.Location = New System.Drawing.Point(114, 196)
    Me.txtAddressLine2.MaxLength = 30
    Me.txtAddressLine2.Name = "txtAddressLine2"
    Me.txtAddressLine2.Size = New System.Drawing.Size(212, 20)
    Me.txtAddressLine2.TabIndex = 17
    Me.extBase.SetValueType(Me.txtAddressLine2, TALMEBEX.Infrastructure.Control.AcceptedType.All)
    '
    'txtAddressLine1
    '
    Me.extBase.SetCanBeNegative(Me.txtAddressLine1, False)
    Me.extBase.SetIntegerLength(Me.txtAddressLine1, CType(0, Byte))
    Me.txtAddressLine1.Location = New System.Drawing.Point(114, 171)
    Me.txtAddressLine1.MaxLength = 30
    Me.txtAddressLine1.Name = "txtAddressLine1"
    Me.txtAddressLine1.Size = New System.Drawing.Size(212, 20)
    Me.txtAddressLine1.TabIndex = 14
    Me.extBase.SetValueType(Me.txtAddressLine1, TALMEBEX.Infrastructure.Control.AcceptedType.All)
    '
    'lblLocation
    '
    Me.lblLocation.Location = New System.Drawing.Point(57, 221)
    Me.lblLocation.Name = "lblLocation"
    Me.extBase.SetNeverResize(Me.lblLocation, False)
    Me.extBase.SetRequired(Me.lblLocation, False)
    Me.lblLocation.Size = New System.Drawing.Size(54, 20)
    Me.lblLocation.TabIndex = 174
    Me.lblLocation.Text = "Location"
    Me.lblLocation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblLocation.UseMnemonic = False
    '
    'txtVendorAliasName
    '
    Me.extBase.SetCanBeNegative(Me.txtVendorAliasName, False)
    Me.extBase.SetIntegerLength(Me.txtVendorAliasName, CType(0, Byte))
    Me.txtVendorAliasName.Location = New System.Drawing.Point(528, 37)
    Me.txtVendorAliasName.MaxLength = 50
    Me.txtVendorAliasName.Name = "txtVendorAliasName"
    Me.txtVendorAliasName.Size = New System.Drawing.Size(139, 20)
    Me.txtVendorAliasName.TabIndex = 3
    Me.extBase.SetValueType(Me.txtVendorAliasName, TALMEBEX.Infrastructure.Control.AcceptedType.All)
    '
    'lblCounty
    '
    Me.lblCounty.ForeColor = System.Drawing.Color.Red
    Me.lblCounty.Location = New System.Drawing.Point(351, 246)
    Me.lblCounty.Name = "lblCounty"
    Me.extBase.SetNeverResize(Me.lblCounty, False)
    Me.extBase.SetRequired(Me.lblCounty, True)
    Me.lblCounty.Size = New System.Drawing.Size(48, 16)
    Me.lblCounty.TabIndex = 167
    Me.lblCounty.Text = "*County"
    Me.lblCounty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblCounty.UseMnemonic = False
    '
    'lblLocalAgency
    '
    Me.lblLocalAgency.ForeColor = System.Drawing.Color.Red
    Me.lblLocalAgency.Location = New System.Drawing.Point(2, 65)
    Me.lblLocalAgency.Name = "lblLocalAgency"
    Me.extBase.SetNeverResize(Me.lblLocalAgency, False)
    Me.extBase.SetRequired(Me.lblLocalAgency, True)
    Me.lblLocalAgency.Size = New System.Drawing.Size(82, 17)
    Me.lblLocalAgency.TabIndex = 171
    Me.lblLocalAgency.Text = "*Local Agency"
    Me.lblLocalAgency.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblLocalAgency.UseMnemonic = False
    '
    'lblZip4
    '
    Me.lblZip4.Location = New System.Drawing.Point(476, 222)
    Me.lblZip4.Name = "lblZip4"
    Me.extBase.SetNeverResize(Me.lblZip4, False)
    Me.extBase.SetRequired(Me.lblZip4, False)
    Me.lblZip4.Size = New System.Drawing.Size(35, 20)
    Me.lblZip4.TabIndex = 166
    Me.lblZip4.Text = "(+4)"
    Me.lblZip4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblZip4.UseMnemonic = False
    '
    'lblVendorAliasName
    '
    Me.lblVendorAliasName.Location = New System.Drawing.Point(438, 40)
    Me.lblVendorAliasName.Name = "lblVendorAliasName"
    Me.extBase.SetNeverResize(Me.lblVendorAliasName, False)
    Me.extBase.SetRequired(Me.lblVendorAliasName, False)
    Me.lblVendorAliasName.Size = New System.Drawing.Size(87, 11)
    Me.lblVendorAliasName.TabIndex = 170
    Me.lblVendorAliasName.Text = "Vendor Alias Name"
    Me.lblVendorAliasName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblVendorAliasName.UseMnemonic = False
    '
    'lblZipCode
    '
    Me.lblZipCode.ForeColor = System.Drawing.Color.Red
    Me.lblZipCode.Location = New System.Drawing.Point(332, 221)
    Me.lblZipCode.Name = "lblZipCode"
    Me.extBase.SetNeverResize(Me.lblZipCode, False)
    Me.extBase.SetRequired(Me.lblZipCode, True)
    Me.lblZipCode.Size = New System.Drawing.Size(67, 20)
    Me.lblZipCode.TabIndex = 165
    Me.lblZipCode.Text = "*ZIP Code"
    Me.lblZipCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblZipCode.UseMnemonic = False
    '
    'txtVendorName
    '
    Me.extBase.SetCanBeNegative(Me.txtVendorName, False)
    Me.extBase.SetIntegerLength(Me.txtVendorName, CType(0, Byte))
    Me.txtVendorName.Location = New System.Drawing.Point(286, 37)
    Me.txtVendorName.MaxLength = 50
    Me.txtVendorName.Name = "txtVendorName"
    Me.txtVendorName.Size = New System.Drawing.Size(169, 20)
    Me.txtVendorName.TabIndex = 2
    Me.extBase.SetValueType(Me.txtVendorName, TALMEBEX.Infrastructure.Control.AcceptedType.All)
    '
    'lblState
    '
    Me.lblState.ForeColor = System.Drawing.Color.Red
    Me.lblState.Location = New System.Drawing.Point(359, 196)
    Me.lblState.Name = "lblState"
    Me.extBase.SetNeverResize(Me.lblState, False)
    Me.extBase.SetRequired(Me.lblState, True)
    Me.lblState.Size = New System.Drawing.Size(40, 20)
    Me.lblState.TabIndex = 164
    Me.lblState.Text = "*State"
    Me.lblState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblState.UseMnemonic = False
    '
    'lblVendorName
    '
    Me.lblVendorName.ForeColor = System.Drawing.Color.Red
    Me.lblVendorName.Location = New System.Drawing.Point(195, 40)
    Me.lblVendorName.Name = "lblVendorName"
    Me.extBase.SetNeverResize(Me.lblVendorName, False)
    Me.extBase.SetRequired(Me.lblVendorName, True)
    Me.lblVendorName.Size = New System.Drawing.Size(88, 11)
    Me.lblVendorName.TabIndex = 168
    Me.lblVendorName.Text = "*Vendor Name"
    Me.lblVendorName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblVendorName.UseMnemonic = False
    '
    'lblCity
    '
    Me.lblCity.ForeColor = System.Drawing.Color.Red
    Me.lblCity.Location = New System.Drawing.Point(362, 171)
    Me.lblCity.Name = "lblCity"
    Me.extBase.SetNeverResize(Me.lblCity, False)
    Me.extBase.SetRequired(Me.lblCity, True)
    Me.lblCity.Size = New System.Drawing.Size(37, 20)
    Me.lblCity.TabIndex = 163
    Me.lblCity.Text = "*City"
    Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblCity.UseMnemonic = False
    '
    'lblAddressLine1
    '
    Me.lblAddressLine1.ForeColor = System.Drawing.Color.Red
    Me.lblAddressLine1.Location = New System.Drawing.Point(23, 171)
    Me.lblAddressLine1.Name = "lblAddressLine1"
    Me.extBase.SetNeverResize(Me.lblAddressLine1, False)
    Me.extBase.SetRequired(Me.lblAddressLine1, True)
    Me.lblAddressLine1.Size = New System.Drawing.Size(88, 20)
    Me.lblAddressLine1.TabIndex = 159
    Me.lblAddressLine1.Text = "*Address Line 1"
    Me.lblAddressLine1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblAddressLine1.UseMnemonic = False
    '
    'lblPOBox
    '
    Me.lblPOBox.ForeColor = System.Drawing.Color.Red
    Me.lblPOBox.Location = New System.Drawing.Point(190, 246)
    Me.lblPOBox.Name = "lblPOBox"
    Me.extBase.SetNeverResize(Me.lblPOBox, False)
    Me.extBase.SetRequired(Me.lblPOBox, True)
    Me.lblPOBox.Size = New System.Drawing.Size(62, 20)
    Me.lblPOBox.TabIndex = 162
    Me.lblPOBox.Text = "*P. O. Box"
    Me.lblPOBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblPOBox.UseMnemonic = False
    '
    'lblAddressLine2
    '
    Me.lblAddressLine2.Location = New System.Drawing.Point(27, 196)
    Me.lblAddressLine2.Name = "lblAddressLine2"
    Me.extBase.SetNeverResize(Me.lblAddressLine2, False)
    Me.extBase.SetRequired(Me.lblAddressLine2, False)
    Me.lblAddressLine2.Size = New System.Drawing.Size(84, 20)
    Me.lblAddressLine2.TabIndex = 160
    Me.lblAddressLine2.Text = "Address Line 2"
    Me.lblAddressLine2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblAddressLine2.UseMnemonic = False
    '
    'lblSuite
    '
    Me.lblSuite.Location = New System.Drawing.Point(73, 246)
    Me.lblSuite.Name = "lblSuite"
    Me.extBase.SetNeverResize(Me.lblSuite, False)
    Me.extBase.SetRequired(Me.lblSuite, False)
    Me.lblSuite.Size = New System.Drawing.Size(38, 20)
    Me.lblSuite.TabIndex = 161
    Me.lblSuite.Text = "Suite"
    Me.lblSuite.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblSuite.UseMnemonic = False
    '
    'lblVendorID
    '
    Me.lblVendorID.AutoSize = True
    Me.lblVendorID.ForeColor = System.Drawing.Color.Red
    Me.lblVendorID.Location = New System.Drawing.Point(23, 37)
    Me.lblVendorID.Name = "lblVendorID"
    Me.extBase.SetNeverResize(Me.lblVendorID, False)
    Me.extBase.SetRequired(Me.lblVendorID, True)
    Me.lblVendorID.Size = New System.Drawing.Size(61, 13)
    Me.lblVendorID.TabIndex = 0
    Me.lblVendorID.Text = "*Vendor ID"
    Me.lblVendorID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblVendorID.UseMnemonic = False
    '
    'txtVendorID
    '
    Me.extBase.SetCanBeNegative(Me.txtVendorID, False)
    Me.extBase.SetIntegerLength(Me.txtVendorID, CType(5, Byte))
    Me.txtVendorID.Location = New System.Drawing.Point(84, 36)
    Me.txtVendorID.MaxLength = 5
    Me.txtVendorID.Name = "txtVendorID"
    Me.txtVendorID.Size = New System.Drawing.Size(64, 20)
    Me.txtVendorID.TabIndex = 1
    Me.extBase.SetValueType(Me.txtVendorID, TALMEBEX.Infrastructure.Control.AcceptedType.Integer)
    '
    'txtRetailCoordinator
    '
    Me.extBase.SetCanBeNegative(Me.txtRetailCoordinator, False)
    Me.extBase.SetIntegerLength(Me.txtRetailCoordinator, CType(0, Byte))
    Me.txtRetailCoordinator.Location = New System.Drawing.Point(233, 352)
    Me.txtRetailCoordinator.MaxLength = 40
    Me.txtRetailCoordinator.Name = "txtRetailCoordinator"
    Me.txtRetailCoordinator.Size = New System.Drawing.Size(178, 20)
    Me.txtRetailCoordinator.TabIndex = 27
    Me.extBase.SetValueType(Me.txtRetailCoordinator, TALMEBEX.Infrastructure.Control.AcceptedType.All)
    '
    'txtZipCode
    '
    Me.extBase.SetCanBeNegative(Me.txtZipCode, False)
    Me.extBase.SetIntegerLength(Me.txtZipCode, CType(0, Byte))
    Me.txtZipCode.Location = New System.Drawing.Point(402, 221)
    Me.txtZipCode.MaxLength = 5
    Me.txtZipCode.Name = "txtZipCode"
    Me.txtZipCode.Size = New System.Drawing.Size(49, 20)
    Me.txtZipCode.TabIndex = 15
    Me.extBase.SetValueType(Me.txtZipCode, TALMEBEX.Infrastructure.Control.AcceptedType.Integer)
    '
    'txtPlus4
    '
    Me.extBase.SetCanBeNegative(Me.txtPlus4, False)
    Me.extBase.SetIntegerLength(Me.txtPlus4, CType(0, Byte))
    Me.txtPlus4.Location = New System.Drawing.Point(514, 221)
    Me.txtPlus4.MaxLength = 4
    Me.txtPlus4.Name = "txtPlus4"
    Me.txtPlus4.Size = New System.Drawing.Size(49, 20)
    Me.txtPlus4.TabIndex = 16
    Me.extBase.SetValueType(Me.txtPlus4, TALMEBEX.Infrastructure.Control.AcceptedType.Integer)
    '
    'lblVendorContact
    '
    Me.lblVendorContact.BackColor = System.Drawing.SystemColors.GradientActiveCaption
    Me.lblVendorContact.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblVendorContact.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblVendorContact.Location = New System.Drawing.Point(12, 374)
    Me.lblVendorContact.Name = "lblVendorContact"
    Me.extBase.SetNeverResize(Me.lblVendorContact, False)
    Me.extBase.SetRequired(Me.lblVendorContact, False)
    Me.lblVendorContact.Size = New System.Drawing.Size(758, 20)
    Me.lblVendorContact.TabIndex = 404
    Me.lblVendorContact.Text = "Contact Information"
    Me.lblVendorContact.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.lblVendorContact.UseMnemonic = False
    '
    'lblGSNumber
    '
    Me.lblGSNumber.Location = New System.Drawing.Point(111, 325)
    Me.lblGSNumber.Name = "lblGSNumber"
    Me.extBase.SetNeverResize(Me.lblGSNumber, False)
    Me.extBase.SetRequired(Me.lblGSNumber, False)
    Me.lblGSNumber.Size = New System.Drawing.Size(119, 20)
    Me.lblGSNumber.TabIndex = 406
    Me.lblGSNumber.Text = "General Store Number"
    Me.lblGSNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblGSNumber.UseMnemonic = False
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(12, 93)
    Me.Label1.Name = "Label1"
    Me.extBase.SetNeverResize(Me.Label1, False)
    Me.extBase.SetRequired(Me.Label1, False)
    Me.Label1.Size = New System.Drawing.Size(72, 11)
    Me.Label1.TabIndex = 408
    Me.Label1.Text = "FNS WIC ID"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.Label1.UseMnemonic = False
    '
    'txtFNSWICId
    '
    Me.extBase.SetCanBeNegative(Me.txtFNSWICId, False)
    Me.extBase.SetIntegerLength(Me.txtFNSWICId, CType(5, Byte))
    Me.txtFNSWICId.Location = New System.Drawing.Point(84, 88)
    Me.txtFNSWICId.MaxLength = 18
    Me.txtFNSWICId.Name = "txtFNSWICId"
    Me.txtFNSWICId.Size = New System.Drawing.Size(164, 20)
    Me.txtFNSWICId.TabIndex = 10
    Me.extBase.SetValueType(Me.txtFNSWICId, TALMEBEX.Infrastructure.Control.AcceptedType.Text)
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(399, 276)
    Me.Label2.Name = "Label2"
    Me.extBase.SetNeverResize(Me.Label2, False)
    Me.extBase.SetRequired(Me.Label2, False)
    Me.Label2.Size = New System.Drawing.Size(103, 13)
    Me.Label2.TabIndex = 409
    Me.Label2.Text = "Location Description"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.Label2.UseMnemonic = False
    '
    'txtLocationDesc
    '
    Me.extBase.SetCanBeNegative(Me.txtLocationDesc, False)
    Me.extBase.SetIntegerLength(Me.txtLocationDesc, CType(0, Byte))
    Me.txtLocationDesc.Location = New System.Drawing.Point(508, 273)
    Me.txtLocationDesc.MaxLength = 255
    Me.txtLocationDesc.Multiline = True
    Me.txtLocationDesc.Name = "txtLocationDesc"
    Me.txtLocationDesc.Size = New System.Drawing.Size(280, 72)
    Me.txtLocationDesc.TabIndex = 23
    Me.extBase.SetValueType(Me.txtLocationDesc, TALMEBEX.Infrastructure.Control.AcceptedType.All)
    '
    'bsVendorAddress
    '
    Me.bsVendorAddress.DataMember = "cVendorAddressList"
    Me.bsVendorAddress.DataSource = Me.bsVendor
    '
    'bsVendor
    '
    Me.bsVendor.DataMember = "cVendorList"
    Me.bsVendor.DataSource = GetType(TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorDatasetEntity)
    '
    'chkListAddressOnFile
    '
    Me.chkListAddressOnFile.FormattingEnabled = True
    Me.chkListAddressOnFile.HorizontalScrollbar = True
    Me.chkListAddressOnFile.Items.AddRange(New Object() {"Physical", "Mailing"})
    Me.chkListAddressOnFile.Location = New System.Drawing.Point(668, 183)
    Me.chkListAddressOnFile.Name = "chkListAddressOnFile"
    Me.chkListAddressOnFile.Size = New System.Drawing.Size(120, 79)
    Me.chkListAddressOnFile.TabIndex = 22
    '
    'btnAddRow
    '
    Me.btnAddRow.Location = New System.Drawing.Point(12, 314)
    Me.btnAddRow.Name = "btnAddRow"
    Me.btnAddRow.Size = New System.Drawing.Size(82, 23)
    Me.btnAddRow.TabIndex = 24
    Me.btnAddRow.Text = "&Add Row"
    Me.btnAddRow.UseVisualStyleBackColor = True
    '
    'btnRemoveRow
    '
    Me.btnRemoveRow.Location = New System.Drawing.Point(12, 339)
    Me.btnRemoveRow.Name = "btnRemoveRow"
    Me.btnRemoveRow.Size = New System.Drawing.Size(82, 23)
    Me.btnRemoveRow.TabIndex = 25
    Me.btnRemoveRow.Text = "&Remove Row"
    Me.btnRemoveRow.UseVisualStyleBackColor = True
    '
    'cboChain
    '
    Me.cboChain.AllowNull = False
    Me.cboChain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboChain.FormattingEnabled = True
    Me.cboChain.Location = New System.Drawing.Point(286, 62)
    Me.cboChain.MyActiveList = Nothing
    Me.cboChain.MyList = Nothing
    Me.cboChain.Name = "cboChain"
    Me.cboChain.ReadOnly = False
    Me.cboChain.Size = New System.Drawing.Size(169, 21)
    Me.cboChain.TabIndex = 6
    Me.cboChain.Type = TALMEBEX.Infrastructure.Control.AcceptedType.All
    '
    'cboOwnerACH
    '
    Me.cboOwnerACH.AllowNull = False
    Me.cboOwnerACH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboOwnerACH.FormattingEnabled = True
    Me.cboOwnerACH.Location = New System.Drawing.Point(528, 62)
    Me.cboOwnerACH.MyActiveList = Nothing
    Me.cboOwnerACH.MyList = Nothing
    Me.cboOwnerACH.Name = "cboOwnerACH"
    Me.cboOwnerACH.ReadOnly = False
    Me.cboOwnerACH.Size = New System.Drawing.Size(139, 21)
    Me.cboOwnerACH.TabIndex = 7
    Me.cboOwnerACH.Type = TALMEBEX.Infrastructure.Control.AcceptedType.All
    '
    'cboLocalAgency
    '
    Me.cboLocalAgency.AllowNull = False
    Me.cboLocalAgency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboLocalAgency.FormattingEnabled = True
    Me.cboLocalAgency.Location = New System.Drawing.Point(84, 61)
    Me.cboLocalAgency.MyActiveList = Nothing
    Me.cboLocalAgency.MyList = Nothing
    Me.cboLocalAgency.Name = "cboLocalAgency"
    Me.cboLocalAgency.ReadOnly = False
    Me.cboLocalAgency.Size = New System.Drawing.Size(164, 21)
    Me.cboLocalAgency.TabIndex = 5
    Me.cboLocalAgency.Type = TALMEBEX.Infrastructure.Control.AcceptedType.All
    '
    'cboState
    '
    Me.cboState.AllowNull = False
    Me.cboState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboState.FormattingEnabled = True
    Me.cboState.Location = New System.Drawing.Point(402, 196)
    Me.cboState.MyActiveList = Nothing
    Me.cboState.MyList = Nothing
    Me.cboState.Name = "cboState"
    Me.cboState.ReadOnly = False
    Me.cboState.Size = New System.Drawing.Size(161, 21)
    Me.cboState.TabIndex = 20
    Me.cboState.Type = TALMEBEX.Infrastructure.Control.AcceptedType.All
    '
    'cboCounty
    '
    Me.cboCounty.AllowNull = False
    Me.cboCounty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboCounty.FormattingEnabled = True
    Me.cboCounty.Location = New System.Drawing.Point(402, 246)
    Me.cboCounty.MyActiveList = Nothing
    Me.cboCounty.MyList = Nothing
    Me.cboCounty.Name = "cboCounty"
    Me.cboCounty.ReadOnly = False
    Me.cboCounty.Size = New System.Drawing.Size(161, 21)
    Me.cboCounty.TabIndex = 21
    Me.cboCounty.Type = TALMEBEX.Infrastructure.Control.AcceptedType.All
    '
    'cboAddressType
    '
    Me.cboAddressType.AllowNull = False
    Me.cboAddressType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboAddressType.FormattingEnabled = True
    Me.cboAddressType.Location = New System.Drawing.Point(114, 144)
    Me.cboAddressType.MyActiveList = Nothing
    Me.cboAddressType.MyList = Nothing
    Me.cboAddressType.Name = "cboAddressType"
    Me.cboAddressType.ReadOnly = False
    Me.cboAddressType.Size = New System.Drawing.Size(181, 21)
    Me.cboAddressType.TabIndex = 11
    Me.cboAddressType.Type = TALMEBEX.Infrastructure.Control.AcceptedType.All
    '
    'cboAddressToUse
    '
    Me.cboAddressToUse.AllowNull = False
    Me.cboAddressToUse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboAddressToUse.FormattingEnabled = True
    Me.cboAddressToUse.Location = New System.Drawing.Point(607, 144)
    Me.cboAddressToUse.MyActiveList = Nothing
    Me.cboAddressToUse.MyList = Nothing
    Me.cboAddressToUse.Name = "cboAddressToUse"
    Me.cboAddressToUse.ReadOnly = False
    Me.cboAddressToUse.Size = New System.Drawing.Size(181, 21)
    Me.cboAddressToUse.TabIndex = 13
    Me.cboAddressToUse.Type = TALMEBEX.Infrastructure.Control.AcceptedType.All
    '
    'txtLARetailCoordinatorPh
    '
    Me.txtLARetailCoordinatorPh.Location = New System.Drawing.Point(569, 351)
    Me.txtLARetailCoordinatorPh.Mask = "(999) 999-9999"
    Me.txtLARetailCoordinatorPh.Name = "txtLARetailCoordinatorPh"
    Me.txtLARetailCoordinatorPh.Size = New System.Drawing.Size(100, 20)
    Me.txtLARetailCoordinatorPh.TabIndex = 28
    '
    'AddressNavigator
    '
    Me.AddressNavigator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.AddressNavigator.AnyError = False
    Me.AddressNavigator.BindingSource = Nothing
    Me.AddressNavigator.CurrentlyAdding = False
    Me.AddressNavigator.CurrentlyEditing = False
    Me.AddressNavigator.DateValue = New Date(CType(0, Long))
    Me.AddressNavigator.DisplayMember = ""
    Me.AddressNavigator.Location = New System.Drawing.Point(0, 112)
    Me.AddressNavigator.MychildNavigator = Nothing
    Me.AddressNavigator.MyParentNavigator = Nothing
    Me.AddressNavigator.Name = "AddressNavigator"
    Me.AddressNavigator.NavigatorAddIsEnabled = True
    Me.AddressNavigator.NavigatorAddIsUsed = True
    Me.AddressNavigator.NavigatorDeleteIsEnabled = True
    Me.AddressNavigator.NavigatorDeleteIsUsed = True
    Me.AddressNavigator.NavigatorEditIsEnabled = True
    Me.AddressNavigator.NavigatorEditIsUsed = True
    Me.AddressNavigator.NavigatorLabelText = "Address Types"
    Me.AddressNavigator.PenEnabled = False
    Me.AddressNavigator.PenVisible = False
    Me.AddressNavigator.Size = New System.Drawing.Size(800, 25)
    Me.AddressNavigator.TabIndex = 0
    Me.AddressNavigator.TabStop = False
    Me.AddressNavigator.UseDateTimeOffset = False
    Me.AddressNavigator.ValueMember = ""
    '
    'bsVendorContactList
    '
    Me.bsVendorContactList.DataMember = "cVendorContactList"
    Me.bsVendorContactList.DataSource = Me.bsVendor
    '
    'grdContactInformation
    '
    Me.grdContactInformation.AddRowButton = Nothing
    Me.grdContactInformation.AllowUserToAddRows = False
    Me.grdContactInformation.AllowUserToDeleteRows = False
    Me.grdContactInformation.AllowUserToResizeColumns = False
    Me.grdContactInformation.AllowUserToResizeRows = False
    DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
    DataGridViewCellStyle1.ForeColor = System.Drawing.Color.MidnightBlue
    DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.CadetBlue
    DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.WhiteSmoke
    Me.grdContactInformation.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
    Me.grdContactInformation.BackgroundColor = System.Drawing.SystemColors.Window
    Me.grdContactInformation.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle2.BackColor = System.Drawing.Color.MidnightBlue
    DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle2.ForeColor = System.Drawing.Color.WhiteSmoke
    DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.grdContactInformation.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
    Me.grdContactInformation.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.grdContactInformation.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdFirstName, Me.grdLastName, Me.grdContactTypeCd, Me.grdContactTitle, Me.grdBusinessPhoneNumber, Me.grdBusinessFaxNumber, Me.grdEmailAddress, Me.grdAddressTypeCd})
    DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
    DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
    DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
    DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
    DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.grdContactInformation.DefaultCellStyle = DataGridViewCellStyle3
    Me.grdContactInformation.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
    Me.grdContactInformation.EnableHeadersVisualStyles = False
    Me.grdContactInformation.GridColor = System.Drawing.SystemColors.Control
    Me.grdContactInformation.Location = New System.Drawing.Point(12, 392)
    Me.grdContactInformation.MultiSelect = False
    Me.grdContactInformation.Name = "grdContactInformation"
    Me.grdContactInformation.RemoveRowButton = Nothing
    Me.grdContactInformation.RowEditing = -1
    Me.grdContactInformation.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
    DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle4.BackColor = System.Drawing.Color.MidnightBlue
    DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle4.ForeColor = System.Drawing.Color.WhiteSmoke
    DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.grdContactInformation.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
    Me.grdContactInformation.RowHeadersWidth = 21
    Me.grdContactInformation.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
    DataGridViewCellStyle5.BackColor = System.Drawing.Color.WhiteSmoke
    DataGridViewCellStyle5.ForeColor = System.Drawing.Color.MidnightBlue
    DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.CadetBlue
    DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.WhiteSmoke
    Me.grdContactInformation.RowsDefaultCellStyle = DataGridViewCellStyle5
    Me.grdContactInformation.RowValid = True
    Me.grdContactInformation.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
    Me.grdContactInformation.Size = New System.Drawing.Size(758, 90)
    Me.grdContactInformation.TabIndex = 29
    '
    'grdFirstName
    '
    Me.grdFirstName.DataPropertyName = "FirstName"
    Me.grdFirstName.Frozen = True
    Me.grdFirstName.HeaderText = "First Name"
    Me.grdFirstName.MaxInputLength = 30
    Me.grdFirstName.MinimumWidth = 90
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
    Me.grdContactTypeCd.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
    Me.grdContactTypeCd.HeaderText = "Type"
    Me.grdContactTypeCd.Name = "grdContactTypeCd"
    Me.grdContactTypeCd.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    Me.grdContactTypeCd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
    Me.grdContactTypeCd.Width = 70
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
    DataGridViewCellStyle6.Format = "(999) 999-9999"
    Me.grdBusinessPhoneNumber.DefaultCellStyle = DataGridViewCellStyle6
    Me.grdBusinessPhoneNumber.HeaderText = "Phone Number"
    Me.grdBusinessPhoneNumber.Name = "grdBusinessPhoneNumber"
    Me.grdBusinessPhoneNumber.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    Me.grdBusinessPhoneNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
    '
    'grdBusinessFaxNumber
    '
    Me.grdBusinessFaxNumber.DataPropertyName = "FormattedBusinessFaxNumber"
    DataGridViewCellStyle7.Format = "(999) 999-9999"
    Me.grdBusinessFaxNumber.DefaultCellStyle = DataGridViewCellStyle7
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
    Me.grdEmailAddress.Width = 120
    '
    'grdAddressTypeCd
    '
    Me.grdAddressTypeCd.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
    Me.grdAddressTypeCd.DataPropertyName = "AddressTypeCd"
    Me.grdAddressTypeCd.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
    Me.grdAddressTypeCd.HeaderText = "Address Type"
    Me.grdAddressTypeCd.Name = "grdAddressTypeCd"
    '
    'chkFarmer
    '
    Me.chkFarmer.AutoSize = True
    Me.chkFarmer.Location = New System.Drawing.Point(673, 33)
    Me.chkFarmer.Name = "chkFarmer"
    Me.chkFarmer.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkFarmer.Size = New System.Drawing.Size(60, 17)
    Me.chkFarmer.TabIndex = 4
    Me.chkFarmer.Text = "Farmer"
    Me.chkFarmer.UseVisualStyleBackColor = True
    '
    'chkParticipatesFMNP
    '
    Me.chkParticipatesFMNP.AutoSize = True
    Me.chkParticipatesFMNP.Location = New System.Drawing.Point(673, 67)
    Me.chkParticipatesFMNP.Name = "chkParticipatesFMNP"
    Me.chkParticipatesFMNP.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkParticipatesFMNP.Size = New System.Drawing.Size(123, 17)
    Me.chkParticipatesFMNP.TabIndex = 9
    Me.chkParticipatesFMNP.Text = "Participates in FMNP"
    Me.chkParticipatesFMNP.UseVisualStyleBackColor = True
    '
    'hpHelp
    '
    Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
    '
    'chkRemoteIssuer
    '
    Me.chkRemoteIssuer.AutoSize = True
    Me.chkRemoteIssuer.Location = New System.Drawing.Point(673, 50)
    Me.chkRemoteIssuer.Name = "chkRemoteIssuer"
    Me.chkRemoteIssuer.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkRemoteIssuer.Size = New System.Drawing.Size(96, 17)
    Me.chkRemoteIssuer.TabIndex = 8
    Me.chkRemoteIssuer.Text = "Remote Issuer"
    Me.chkRemoteIssuer.UseVisualStyleBackColor = True
    '
    'txtGeneralStoreNumber
    '
    Me.txtGeneralStoreNumber.Location = New System.Drawing.Point(233, 326)
    Me.txtGeneralStoreNumber.Mask = "(999) 999-9999"
    Me.txtGeneralStoreNumber.Name = "txtGeneralStoreNumber"
    Me.txtGeneralStoreNumber.Size = New System.Drawing.Size(100, 20)
    Me.txtGeneralStoreNumber.TabIndex = 26
    '
    'chkDistinct
    '
    Me.chkDistinct.ActiveControl = False
    Me.chkDistinct.AllowNull = True
    Me.chkDistinct.AutoSize = True
    Me.chkDistinct.ChildControl = Nothing
    Me.chkDistinct.ControlName = Nothing
    Me.chkDistinct.ForceDisable = False
    Me.chkDistinct.IsReadOnly = False
    Me.chkDistinct.Location = New System.Drawing.Point(335, 146)
    Me.chkDistinct.Name = "chkDistinct"
    Me.chkDistinct.ReadOnly = False
    Me.chkDistinct.Reverse = False
    Me.chkDistinct.Size = New System.Drawing.Size(160, 17)
    Me.chkDistinct.TabIndex = 12
    Me.chkDistinct.Text = "No Distinct Physical Address"
    Me.chkDistinct.UseVisualStyleBackColor = True
    '
    'Demographics
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(800, 500)
    Me.Controls.Add(Me.txtLocationDesc)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.txtFNSWICId)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.chkDistinct)
    Me.Controls.Add(Me.txtGeneralStoreNumber)
    Me.Controls.Add(Me.lblGSNumber)
    Me.Controls.Add(Me.chkRemoteIssuer)
    Me.Controls.Add(Me.txtVendorName)
    Me.Controls.Add(Me.chkParticipatesFMNP)
    Me.Controls.Add(Me.chkFarmer)
    Me.Controls.Add(Me.lblVendorContact)
    Me.Controls.Add(Me.grdContactInformation)
    Me.Controls.Add(Me.AddressNavigator)
    Me.Controls.Add(Me.txtVendorID)
    Me.Controls.Add(Me.lblVendorID)
    Me.Controls.Add(Me.txtRetailCoordinator)
    Me.Controls.Add(Me.cboLocalAgency)
    Me.Controls.Add(Me.cboAddressToUse)
    Me.Controls.Add(Me.cboAddressType)
    Me.Controls.Add(Me.cboOwnerACH)
    Me.Controls.Add(Me.txtPlus4)
    Me.Controls.Add(Me.txtZipCode)
    Me.Controls.Add(Me.txtLARetailCoordinatorPh)
    Me.Controls.Add(Me.cboChain)
    Me.Controls.Add(Me.cboCounty)
    Me.Controls.Add(Me.txtCurrentVendorAddress)
    Me.Controls.Add(Me.cboState)
    Me.Controls.Add(Me.chkListAddressOnFile)
    Me.Controls.Add(Me.lblAddressToUse)
    Me.Controls.Add(Me.lblCurrentVendorAddress)
    Me.Controls.Add(Me.btnAddRow)
    Me.Controls.Add(Me.lblAddressType)
    Me.Controls.Add(Me.lblAddressTypesOnFile)
    Me.Controls.Add(Me.txtVendorAliasName)
    Me.Controls.Add(Me.lblChain)
    Me.Controls.Add(Me.lblLocalAgency)
    Me.Controls.Add(Me.lblVendorAliasName)
    Me.Controls.Add(Me.lblRetailCoordinatorPhone)
    Me.Controls.Add(Me.lblRetailCoordinator)
    Me.Controls.Add(Me.lblOwnerACH)
    Me.Controls.Add(Me.txtAddressLine1)
    Me.Controls.Add(Me.txtCity)
    Me.Controls.Add(Me.txtAddressLine2)
    Me.Controls.Add(Me.txtPOBox)
    Me.Controls.Add(Me.btnRemoveRow)
    Me.Controls.Add(Me.lblVendorName)
    Me.Controls.Add(Me.txtSuite)
    Me.Controls.Add(Me.lblAddressLine1)
    Me.Controls.Add(Me.txtLocation)
    Me.Controls.Add(Me.lblCounty)
    Me.Controls.Add(Me.lblCity)
    Me.Controls.Add(Me.lblPOBox)
    Me.Controls.Add(Me.lblZip4)
    Me.Controls.Add(Me.lblZipCode)
    Me.Controls.Add(Me.lblAddressLine2)
    Me.Controls.Add(Me.lblLocation)
    Me.Controls.Add(Me.lblState)
    Me.Controls.Add(Me.lblSuite)
    Me.HeaderText = "Demographics"
    Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Demographics_Panel.htm")
    Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
    Me.Name = "Demographics"
    Me.hpHelp.SetShowHelp(Me, True)
    Me.Text = "8"
    Me.Controls.SetChildIndex(Me.lblSuite, 0)
    Me.Controls.SetChildIndex(Me.lblState, 0)
    Me.Controls.SetChildIndex(Me.lblLocation, 0)
    Me.Controls.SetChildIndex(Me.lblAddressLine2, 0)
    Me.Controls.SetChildIndex(Me.lblZipCode, 0)
    Me.Controls.SetChildIndex(Me.lblZip4, 0)
    Me.Controls.SetChildIndex(Me.lblPOBox, 0)
    Me.Controls.SetChildIndex(Me.lblCity, 0)
    Me.Controls.SetChildIndex(Me.lblCounty, 0)
    Me.Controls.SetChildIndex(Me.txtLocation, 0)
    Me.Controls.SetChildIndex(Me.lblAddressLine1, 0)
    Me.Controls.SetChildIndex(Me.txtSuite, 0)
    Me.Controls.SetChildIndex(Me.lblVendorName, 0)
    Me.Controls.SetChildIndex(Me.btnRemoveRow, 0)
    Me.Controls.SetChildIndex(Me.txtPOBox, 0)
    Me.Controls.SetChildIndex(Me.txtAddressLine2, 0)
    Me.Controls.SetChildIndex(Me.txtCity, 0)
    Me.Controls.SetChildIndex(Me.txtAddressLine1, 0)
    Me.Controls.SetChildIndex(Me.lblOwnerACH, 0)
    Me.Controls.SetChildIndex(Me.lblRetailCoordinator, 0)
    Me.Controls.SetChildIndex(Me.lblRetailCoordinatorPhone, 0)
    Me.Controls.SetChildIndex(Me.lblVendorAliasName, 0)
    Me.Controls.SetChildIndex(Me.lblLocalAgency, 0)
    Me.Controls.SetChildIndex(Me.lblChain, 0)
    Me.Controls.SetChildIndex(Me.txtVendorAliasName, 0)
    Me.Controls.SetChildIndex(Me.lblAddressTypesOnFile, 0)
    Me.Controls.SetChildIndex(Me.lblAddressType, 0)
    Me.Controls.SetChildIndex(Me.btnAddRow, 0)
    Me.Controls.SetChildIndex(Me.lblCurrentVendorAddress, 0)
    Me.Controls.SetChildIndex(Me.lblAddressToUse, 0)
    Me.Controls.SetChildIndex(Me.chkListAddressOnFile, 0)
    Me.Controls.SetChildIndex(Me.cboState, 0)
    Me.Controls.SetChildIndex(Me.txtCurrentVendorAddress, 0)
    Me.Controls.SetChildIndex(Me.cboCounty, 0)
    Me.Controls.SetChildIndex(Me.cboChain, 0)
    Me.Controls.SetChildIndex(Me.txtLARetailCoordinatorPh, 0)
    Me.Controls.SetChildIndex(Me.txtZipCode, 0)
    Me.Controls.SetChildIndex(Me.txtPlus4, 0)
    Me.Controls.SetChildIndex(Me.cboOwnerACH, 0)
    Me.Controls.SetChildIndex(Me.cboAddressType, 0)
    Me.Controls.SetChildIndex(Me.cboAddressToUse, 0)
    Me.Controls.SetChildIndex(Me.cboLocalAgency, 0)
    Me.Controls.SetChildIndex(Me.txtRetailCoordinator, 0)
    Me.Controls.SetChildIndex(Me.lblVendorID, 0)
    Me.Controls.SetChildIndex(Me.txtVendorID, 0)
    Me.Controls.SetChildIndex(Me.AddressNavigator, 0)
    Me.Controls.SetChildIndex(Me.txtFocus, 0)
    Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
    Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
    Me.Controls.SetChildIndex(Me.grdContactInformation, 0)
    Me.Controls.SetChildIndex(Me.lblVendorContact, 0)
    Me.Controls.SetChildIndex(Me.chkFarmer, 0)
    Me.Controls.SetChildIndex(Me.chkParticipatesFMNP, 0)
    Me.Controls.SetChildIndex(Me.txtVendorName, 0)
    Me.Controls.SetChildIndex(Me.chkRemoteIssuer, 0)
    Me.Controls.SetChildIndex(Me.lblGSNumber, 0)
    Me.Controls.SetChildIndex(Me.txtGeneralStoreNumber, 0)
    Me.Controls.SetChildIndex(Me.chkDistinct, 0)
    Me.Controls.SetChildIndex(Me.Label1, 0)
    Me.Controls.SetChildIndex(Me.txtFNSWICId, 0)
    Me.Controls.SetChildIndex(Me.Label2, 0)
    Me.Controls.SetChildIndex(Me.txtLocationDesc, 0)
    CType(Me.bsVendorAddress, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.bsVendorContactList, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grdContactInformation, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lblRetailCoordinatorPhone As System.Windows.Forms.Label
  Friend WithEvents lblRetailCoordinator As System.Windows.Forms.Label
  Friend WithEvents txtCurrentVendorAddress As System.Windows.Forms.TextBox
  Friend WithEvents chkListAddressOnFile As System.Windows.Forms.CheckedListBox
  Friend WithEvents btnAddRow As System.Windows.Forms.Button
  Friend WithEvents lblCurrentVendorAddress As System.Windows.Forms.Label
  Friend WithEvents lblAddressTypesOnFile As System.Windows.Forms.Label
  Friend WithEvents lblAddressType As System.Windows.Forms.Label
  Friend WithEvents lblAddressToUse As System.Windows.Forms.Label
  Friend WithEvents lblOwnerACH As System.Windows.Forms.Label
  Friend WithEvents lblChain As System.Windows.Forms.Label
  Friend WithEvents txtCity As System.Windows.Forms.TextBox
  Friend WithEvents txtPOBox As System.Windows.Forms.TextBox
  Friend WithEvents txtSuite As System.Windows.Forms.TextBox
  Friend WithEvents txtLocation As System.Windows.Forms.TextBox
  Friend WithEvents txtAddressLine2 As System.Windows.Forms.TextBox
  Friend WithEvents txtAddressLine1 As System.Windows.Forms.TextBox
  Friend WithEvents lblLocation As System.Windows.Forms.Label
  Friend WithEvents txtVendorAliasName As System.Windows.Forms.TextBox
  Friend WithEvents lblCounty As System.Windows.Forms.Label
  Friend WithEvents lblLocalAgency As System.Windows.Forms.Label
  Friend WithEvents lblZip4 As System.Windows.Forms.Label
  Friend WithEvents lblVendorAliasName As System.Windows.Forms.Label
  Friend WithEvents lblZipCode As System.Windows.Forms.Label
  Friend WithEvents txtVendorName As System.Windows.Forms.TextBox
  Friend WithEvents lblState As System.Windows.Forms.Label
  Friend WithEvents lblVendorName As System.Windows.Forms.Label
  Friend WithEvents lblCity As System.Windows.Forms.Label
  Friend WithEvents lblAddressLine1 As System.Windows.Forms.Label
  Friend WithEvents lblPOBox As System.Windows.Forms.Label
  Friend WithEvents lblAddressLine2 As System.Windows.Forms.Label
  Friend WithEvents lblSuite As System.Windows.Forms.Label
  Friend WithEvents btnRemoveRow As System.Windows.Forms.Button
  Friend WithEvents cboChain As TALMEBEX.Infrastructure.Control.WICComboBox
  Friend WithEvents cboOwnerACH As TALMEBEX.Infrastructure.Control.WICComboBox
  Friend WithEvents cboLocalAgency As TALMEBEX.Infrastructure.Control.WICComboBox
  Friend WithEvents cboState As TALMEBEX.Infrastructure.Control.WICComboBox
  Friend WithEvents cboCounty As TALMEBEX.Infrastructure.Control.WICComboBox
  Friend WithEvents cboAddressType As TALMEBEX.Infrastructure.Control.WICComboBox
  Friend WithEvents cboAddressToUse As TALMEBEX.Infrastructure.Control.WICComboBox
  Friend WithEvents txtZipCode As System.Windows.Forms.TextBox
  Friend WithEvents txtPlus4 As System.Windows.Forms.TextBox
  Friend WithEvents txtLARetailCoordinatorPh As System.Windows.Forms.MaskedTextBox
  Friend WithEvents extBase As TALMEBEX.Infrastructure.Control.WICExtender
  Friend WithEvents lblVendorID As System.Windows.Forms.Label
  Friend WithEvents txtVendorID As System.Windows.Forms.TextBox
  Friend WithEvents AddressNavigator As TALMEBEX.Infrastructure.Control.NavigatorUserControl
  Friend WithEvents txtRetailCoordinator As System.Windows.Forms.TextBox
  Friend WithEvents bsVendor As System.Windows.Forms.BindingSource
  Friend WithEvents bsVendorAddress As System.Windows.Forms.BindingSource
  Friend WithEvents bsVendorContactList As System.Windows.Forms.BindingSource
  Friend WithEvents grdContactInformation As TALMEBEX.Infrastructure.Control.WICDataGridView
  Friend WithEvents lblVendorContact As System.Windows.Forms.Label
  Friend WithEvents grdFirstName As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents grdLastName As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents grdContactTypeCd As System.Windows.Forms.DataGridViewComboBoxColumn
  Friend WithEvents grdContactTitle As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents grdBusinessPhoneNumber As TALMEBEX.Infrastructure.Control.DataGridViewMaskTextBoxColumn
  Friend WithEvents grdBusinessFaxNumber As TALMEBEX.Infrastructure.Control.DataGridViewMaskTextBoxColumn
  Friend WithEvents grdEmailAddress As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents grdAddressTypeCd As System.Windows.Forms.DataGridViewComboBoxColumn
  Friend WithEvents chkFarmer As System.Windows.Forms.CheckBox
  Friend WithEvents chkParticipatesFMNP As System.Windows.Forms.CheckBox
  Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
  Friend WithEvents chkRemoteIssuer As System.Windows.Forms.CheckBox
  Friend WithEvents txtGeneralStoreNumber As System.Windows.Forms.MaskedTextBox
  Friend WithEvents lblGSNumber As System.Windows.Forms.Label
  Friend WithEvents chkDistinct As TALMEBEX.Infrastructure.Control.ToggleCheckBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents txtFNSWICId As System.Windows.Forms.TextBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents txtLocationDesc As System.Windows.Forms.TextBox

End Class
