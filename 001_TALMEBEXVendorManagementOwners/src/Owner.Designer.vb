<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Owner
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
        Me.components = New System.ComponentModel.Container()
        Me.extbase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblTaxID = New System.Windows.Forms.Label()
        Me.lblAccountNumber = New System.Windows.Forms.Label()
        Me.lblBankName = New System.Windows.Forms.Label()
        Me.lblEmailAddress = New System.Windows.Forms.Label()
        Me.lblBusinessFaxNumber = New System.Windows.Forms.Label()
        Me.lblBusinessPhoneNumber = New System.Windows.Forms.Label()
        Me.lblOwnershipType = New System.Windows.Forms.Label()
        Me.lblVendorOwnerAliasName = New System.Windows.Forms.Label()
        Me.lblExt = New System.Windows.Forms.Label()
        Me.lblRoutingNumber = New System.Windows.Forms.Label()
        Me.txtAccountNumber = New System.Windows.Forms.TextBox()
        Me.txtRoutingNumber = New System.Windows.Forms.TextBox()
        Me.txtBankName = New System.Windows.Forms.TextBox()
        Me.txtTaxID = New System.Windows.Forms.TextBox()
        Me.txtEmailAddress = New System.Windows.Forms.TextBox()
        Me.txtVendorOwnerAliasName = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.txtBusPhoneExt = New System.Windows.Forms.TextBox()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.bsView = New System.Windows.Forms.BindingSource(Me.components)
        Me.chkShowAll = New System.Windows.Forms.CheckBox()
        Me.chkDeactivate = New System.Windows.Forms.CheckBox()
        Me.grpAutomatedClearingHouse = New System.Windows.Forms.GroupBox()
        Me.cboOwnershipType = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.txtBusinessPhoneNumber = New System.Windows.Forms.MaskedTextBox()
        Me.txtBusinessFaxNumber = New System.Windows.Forms.MaskedTextBox()
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        Me.cboAccountType = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.lblAccountType = New System.Windows.Forms.Label()
        CType(Me.bsView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAutomatedClearingHouse.SuspendLayout()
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
        Me.baseNavigatorUserControl.NavigatorLabelText = "Owners"
        Me.baseNavigatorUserControl.TabIndex = 0
        '
        'lblmodifiedDate
        '
        Me.extbase.SetNeverResize(Me.lblmodifiedDate, False)
        Me.extbase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.TabIndex = 24
        Me.lblmodifiedDate.UseMnemonic = False
        '
        'lblModifiedUser
        '
        Me.extbase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extbase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.TabIndex = 23
        Me.lblModifiedUser.UseMnemonic = False
        '
        'txtFocus
        '
        Me.extbase.SetCanBeNegative(Me.txtFocus, False)
        Me.extbase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.txtFocus.Location = New System.Drawing.Point(-20, 100)
        Me.txtFocus.Size = New System.Drawing.Size(20, 20)
        Me.txtFocus.TabIndex = 1
        Me.extbase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.All)
        '
        'lblName
        '
        Me.lblName.ForeColor = System.Drawing.Color.Red
        Me.lblName.Location = New System.Drawing.Point(117, 149)
        Me.lblName.Name = "lblName"
        Me.extbase.SetNeverResize(Me.lblName, False)
        Me.extbase.SetRequired(Me.lblName, True)
        Me.lblName.Size = New System.Drawing.Size(40, 13)
        Me.lblName.TabIndex = 3
        Me.lblName.Text = "*Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblName.UseMnemonic = False
        '
        'lblTaxID
        '
        Me.lblTaxID.Location = New System.Drawing.Point(118, 306)
        Me.lblTaxID.Name = "lblTaxID"
        Me.extbase.SetNeverResize(Me.lblTaxID, False)
        Me.extbase.SetRequired(Me.lblTaxID, False)
        Me.lblTaxID.Size = New System.Drawing.Size(39, 13)
        Me.lblTaxID.TabIndex = 17
        Me.lblTaxID.Text = "Tax ID"
        Me.lblTaxID.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblTaxID.UseMnemonic = False
        '
        'lblAccountNumber
        '
        Me.lblAccountNumber.AutoSize = True
        Me.lblAccountNumber.Location = New System.Drawing.Point(13, 74)
        Me.lblAccountNumber.Name = "lblAccountNumber"
        Me.extbase.SetNeverResize(Me.lblAccountNumber, False)
        Me.extbase.SetRequired(Me.lblAccountNumber, False)
        Me.lblAccountNumber.Size = New System.Drawing.Size(86, 13)
        Me.lblAccountNumber.TabIndex = 4
        Me.lblAccountNumber.Text = "Account Number"
        Me.lblAccountNumber.UseMnemonic = False
        '
        'lblBankName
        '
        Me.lblBankName.AutoSize = True
        Me.lblBankName.Location = New System.Drawing.Point(39, 22)
        Me.lblBankName.Name = "lblBankName"
        Me.extbase.SetNeverResize(Me.lblBankName, False)
        Me.extbase.SetRequired(Me.lblBankName, False)
        Me.lblBankName.Size = New System.Drawing.Size(60, 13)
        Me.lblBankName.TabIndex = 0
        Me.lblBankName.Text = "Bank Name"
        Me.lblBankName.UseMnemonic = False
        '
        'lblEmailAddress
        '
        Me.lblEmailAddress.Location = New System.Drawing.Point(84, 280)
        Me.lblEmailAddress.Name = "lblEmailAddress"
        Me.extbase.SetNeverResize(Me.lblEmailAddress, False)
        Me.extbase.SetRequired(Me.lblEmailAddress, False)
        Me.lblEmailAddress.Size = New System.Drawing.Size(73, 13)
        Me.lblEmailAddress.TabIndex = 15
        Me.lblEmailAddress.Text = "Email Address"
        Me.lblEmailAddress.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblEmailAddress.UseMnemonic = False
        '
        'lblBusinessFaxNumber
        '
        Me.lblBusinessFaxNumber.Location = New System.Drawing.Point(48, 254)
        Me.lblBusinessFaxNumber.Name = "lblBusinessFaxNumber"
        Me.extbase.SetNeverResize(Me.lblBusinessFaxNumber, False)
        Me.extbase.SetRequired(Me.lblBusinessFaxNumber, False)
        Me.lblBusinessFaxNumber.Size = New System.Drawing.Size(109, 13)
        Me.lblBusinessFaxNumber.TabIndex = 13
        Me.lblBusinessFaxNumber.Text = "Business Fax Number"
        Me.lblBusinessFaxNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblBusinessFaxNumber.UseMnemonic = False
        '
        'lblBusinessPhoneNumber
        '
        Me.lblBusinessPhoneNumber.ForeColor = System.Drawing.Color.Red
        Me.lblBusinessPhoneNumber.Location = New System.Drawing.Point(30, 228)
        Me.lblBusinessPhoneNumber.Name = "lblBusinessPhoneNumber"
        Me.extbase.SetNeverResize(Me.lblBusinessPhoneNumber, False)
        Me.extbase.SetRequired(Me.lblBusinessPhoneNumber, True)
        Me.lblBusinessPhoneNumber.Size = New System.Drawing.Size(127, 13)
        Me.lblBusinessPhoneNumber.TabIndex = 9
        Me.lblBusinessPhoneNumber.Text = "*Business Phone Number"
        Me.lblBusinessPhoneNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblBusinessPhoneNumber.UseMnemonic = False
        '
        'lblOwnershipType
        '
        Me.lblOwnershipType.ForeColor = System.Drawing.Color.Red
        Me.lblOwnershipType.Location = New System.Drawing.Point(66, 201)
        Me.lblOwnershipType.Name = "lblOwnershipType"
        Me.extbase.SetNeverResize(Me.lblOwnershipType, False)
        Me.extbase.SetRequired(Me.lblOwnershipType, True)
        Me.lblOwnershipType.Size = New System.Drawing.Size(91, 13)
        Me.lblOwnershipType.TabIndex = 7
        Me.lblOwnershipType.Text = "*Ownership Type"
        Me.lblOwnershipType.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblOwnershipType.UseMnemonic = False
        '
        'lblVendorOwnerAliasName
        '
        Me.lblVendorOwnerAliasName.Location = New System.Drawing.Point(26, 175)
        Me.lblVendorOwnerAliasName.Name = "lblVendorOwnerAliasName"
        Me.extbase.SetNeverResize(Me.lblVendorOwnerAliasName, False)
        Me.extbase.SetRequired(Me.lblVendorOwnerAliasName, False)
        Me.lblVendorOwnerAliasName.Size = New System.Drawing.Size(131, 13)
        Me.lblVendorOwnerAliasName.TabIndex = 5
        Me.lblVendorOwnerAliasName.Text = "Vendor Owner Alias Name"
        Me.lblVendorOwnerAliasName.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblVendorOwnerAliasName.UseMnemonic = False
        '
        'lblExt
        '
        Me.lblExt.AutoSize = True
        Me.lblExt.Location = New System.Drawing.Point(351, 228)
        Me.lblExt.Name = "lblExt"
        Me.extbase.SetNeverResize(Me.lblExt, False)
        Me.extbase.SetRequired(Me.lblExt, False)
        Me.lblExt.Size = New System.Drawing.Size(23, 13)
        Me.lblExt.TabIndex = 11
        Me.lblExt.Text = "Ext"
        Me.lblExt.UseMnemonic = False
        '
        'lblRoutingNumber
        '
        Me.lblRoutingNumber.AutoSize = True
        Me.lblRoutingNumber.Location = New System.Drawing.Point(15, 48)
        Me.lblRoutingNumber.Name = "lblRoutingNumber"
        Me.extbase.SetNeverResize(Me.lblRoutingNumber, False)
        Me.extbase.SetRequired(Me.lblRoutingNumber, False)
        Me.lblRoutingNumber.Size = New System.Drawing.Size(84, 13)
        Me.lblRoutingNumber.TabIndex = 2
        Me.lblRoutingNumber.Text = "Routing Number"
        Me.lblRoutingNumber.UseMnemonic = False
        '
        'txtAccountNumber
        '
        Me.extbase.SetCanBeNegative(Me.txtAccountNumber, False)
        Me.extbase.SetIntegerLength(Me.txtAccountNumber, CType(0, Byte))
        Me.txtAccountNumber.Location = New System.Drawing.Point(105, 71)
        Me.txtAccountNumber.MaxLength = 17
        Me.txtAccountNumber.Name = "txtAccountNumber"
        Me.txtAccountNumber.Size = New System.Drawing.Size(192, 20)
        Me.txtAccountNumber.TabIndex = 5
        Me.extbase.SetValueType(Me.txtAccountNumber, TALMEBEX.Infrastructure.Control.AcceptedType.All)
        '
        'txtRoutingNumber
        '
        Me.extbase.SetCanBeNegative(Me.txtRoutingNumber, False)
        Me.extbase.SetIntegerLength(Me.txtRoutingNumber, CType(0, Byte))
        Me.txtRoutingNumber.Location = New System.Drawing.Point(105, 45)
        Me.txtRoutingNumber.MaxLength = 9
        Me.txtRoutingNumber.Name = "txtRoutingNumber"
        Me.txtRoutingNumber.Size = New System.Drawing.Size(192, 20)
        Me.txtRoutingNumber.TabIndex = 3
        Me.extbase.SetValueType(Me.txtRoutingNumber, TALMEBEX.Infrastructure.Control.AcceptedType.All)
        '
        'txtBankName
        '
        Me.extbase.SetCanBeNegative(Me.txtBankName, False)
        Me.extbase.SetIntegerLength(Me.txtBankName, CType(0, Byte))
        Me.txtBankName.Location = New System.Drawing.Point(105, 19)
        Me.txtBankName.MaxLength = 30
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.Size = New System.Drawing.Size(192, 20)
        Me.txtBankName.TabIndex = 1
        Me.extbase.SetValueType(Me.txtBankName, TALMEBEX.Infrastructure.Control.AcceptedType.All)
        '
        'txtTaxID
        '
        Me.extbase.SetCanBeNegative(Me.txtTaxID, False)
        Me.extbase.SetIntegerLength(Me.txtTaxID, CType(0, Byte))
        Me.txtTaxID.Location = New System.Drawing.Point(163, 303)
        Me.txtTaxID.MaxLength = 15
        Me.txtTaxID.Name = "txtTaxID"
        Me.txtTaxID.Size = New System.Drawing.Size(100, 20)
        Me.txtTaxID.TabIndex = 18
        Me.extbase.SetValueType(Me.txtTaxID, TALMEBEX.Infrastructure.Control.AcceptedType.All)
        '
        'txtEmailAddress
        '
        Me.extbase.SetCanBeNegative(Me.txtEmailAddress, False)
        Me.extbase.SetIntegerLength(Me.txtEmailAddress, CType(0, Byte))
        Me.txtEmailAddress.Location = New System.Drawing.Point(163, 277)
        Me.txtEmailAddress.MaxLength = 50
        Me.txtEmailAddress.Name = "txtEmailAddress"
        Me.txtEmailAddress.Size = New System.Drawing.Size(265, 20)
        Me.txtEmailAddress.TabIndex = 16
        Me.extbase.SetValueType(Me.txtEmailAddress, TALMEBEX.Infrastructure.Control.AcceptedType.All)
        '
        'txtVendorOwnerAliasName
        '
        Me.extbase.SetCanBeNegative(Me.txtVendorOwnerAliasName, False)
        Me.extbase.SetIntegerLength(Me.txtVendorOwnerAliasName, CType(0, Byte))
        Me.txtVendorOwnerAliasName.Location = New System.Drawing.Point(163, 172)
        Me.txtVendorOwnerAliasName.MaxLength = 50
        Me.txtVendorOwnerAliasName.Name = "txtVendorOwnerAliasName"
        Me.txtVendorOwnerAliasName.Size = New System.Drawing.Size(265, 20)
        Me.txtVendorOwnerAliasName.TabIndex = 6
        Me.extbase.SetValueType(Me.txtVendorOwnerAliasName, TALMEBEX.Infrastructure.Control.AcceptedType.All)
        '
        'txtName
        '
        Me.extbase.SetCanBeNegative(Me.txtName, False)
        Me.extbase.SetIntegerLength(Me.txtName, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(163, 146)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(265, 20)
        Me.txtName.TabIndex = 4
        Me.extbase.SetValueType(Me.txtName, TALMEBEX.Infrastructure.Control.AcceptedType.All)
        '
        'txtBusPhoneExt
        '
        Me.extbase.SetCanBeNegative(Me.txtBusPhoneExt, False)
        Me.extbase.SetIntegerLength(Me.txtBusPhoneExt, CType(0, Byte))
        Me.txtBusPhoneExt.Location = New System.Drawing.Point(381, 225)
        Me.txtBusPhoneExt.MaxLength = 5
        Me.txtBusPhoneExt.Name = "txtBusPhoneExt"
        Me.txtBusPhoneExt.Size = New System.Drawing.Size(47, 20)
        Me.txtBusPhoneExt.TabIndex = 12
        Me.extbase.SetValueType(Me.txtBusPhoneExt, TALMEBEX.Infrastructure.Control.AcceptedType.Integer)
        '
        'txtComments
        '
        Me.extbase.SetCanBeNegative(Me.txtComments, False)
        Me.extbase.SetIntegerLength(Me.txtComments, CType(0, Byte))
        Me.txtComments.Location = New System.Drawing.Point(163, 329)
        Me.txtComments.MaxLength = 4000
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtComments.Size = New System.Drawing.Size(616, 116)
        Me.txtComments.TabIndex = 20
        Me.extbase.SetValueType(Me.txtComments, TALMEBEX.Infrastructure.Control.AcceptedType.All)
        '
        'lblComments
        '
        Me.lblComments.AutoSize = True
        Me.lblComments.Location = New System.Drawing.Point(100, 332)
        Me.lblComments.Name = "lblComments"
        Me.extbase.SetNeverResize(Me.lblComments, False)
        Me.extbase.SetRequired(Me.lblComments, False)
        Me.lblComments.Size = New System.Drawing.Size(57, 13)
        Me.lblComments.TabIndex = 19
        Me.lblComments.Text = "Comments"
        Me.lblComments.UseMnemonic = False
        '
        'bsView
        '
        Me.bsView.DataMember = "cVendorOwnerList"
        Me.bsView.DataSource = GetType(TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities.cOwnerDatasetEntity)
        '
        'chkShowAll
        '
        Me.chkShowAll.AutoSize = True
        Me.chkShowAll.Location = New System.Drawing.Point(163, 92)
        Me.chkShowAll.Name = "chkShowAll"
        Me.chkShowAll.Size = New System.Drawing.Size(66, 17)
        Me.chkShowAll.TabIndex = 2
        Me.chkShowAll.Text = "Show All"
        Me.chkShowAll.UseVisualStyleBackColor = True
        '
        'chkDeactivate
        '
        Me.chkDeactivate.AutoSize = True
        Me.chkDeactivate.Location = New System.Drawing.Point(587, 92)
        Me.chkDeactivate.Name = "chkDeactivate"
        Me.chkDeactivate.Size = New System.Drawing.Size(78, 17)
        Me.chkDeactivate.TabIndex = 21
        Me.chkDeactivate.Text = "Deactivate"
        Me.chkDeactivate.UseVisualStyleBackColor = True
        '
        'grpAutomatedClearingHouse
        '
        Me.grpAutomatedClearingHouse.Controls.Add(Me.lblAccountType)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.cboAccountType)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.txtBankName)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.txtRoutingNumber)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.txtAccountNumber)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.lblBankName)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.lblRoutingNumber)
        Me.grpAutomatedClearingHouse.Controls.Add(Me.lblAccountNumber)
        Me.grpAutomatedClearingHouse.Location = New System.Drawing.Point(467, 127)
        Me.grpAutomatedClearingHouse.Name = "grpAutomatedClearingHouse"
        Me.grpAutomatedClearingHouse.Size = New System.Drawing.Size(324, 140)
        Me.grpAutomatedClearingHouse.TabIndex = 22
        Me.grpAutomatedClearingHouse.TabStop = False
        Me.grpAutomatedClearingHouse.Text = "Automated Clearing House"
        '
        'cboOwnershipType
        '
        Me.cboOwnershipType.AllowNull = False
        Me.cboOwnershipType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOwnershipType.FormattingEnabled = True
        Me.cboOwnershipType.Location = New System.Drawing.Point(163, 198)
        Me.cboOwnershipType.MyActiveList = Nothing
        Me.cboOwnershipType.MyList = Nothing
        Me.cboOwnershipType.Name = "cboOwnershipType"
        Me.cboOwnershipType.ReadOnly = False
        Me.cboOwnershipType.Size = New System.Drawing.Size(265, 21)
        Me.cboOwnershipType.TabIndex = 8
        Me.cboOwnershipType.Type = TALMEBEX.Infrastructure.Control.AcceptedType.All
        '
        'txtBusinessPhoneNumber
        '
        Me.txtBusinessPhoneNumber.Location = New System.Drawing.Point(163, 225)
        Me.txtBusinessPhoneNumber.Mask = "(999) 999-9999"
        Me.txtBusinessPhoneNumber.Name = "txtBusinessPhoneNumber"
        Me.txtBusinessPhoneNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtBusinessPhoneNumber.TabIndex = 10
        '
        'txtBusinessFaxNumber
        '
        Me.txtBusinessFaxNumber.Location = New System.Drawing.Point(163, 251)
        Me.txtBusinessFaxNumber.Mask = "(999) 999-9999"
        Me.txtBusinessFaxNumber.Name = "txtBusinessFaxNumber"
        Me.txtBusinessFaxNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtBusinessFaxNumber.TabIndex = 14
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'cboAccountType
        '
        Me.cboAccountType.AllowNull = False
        Me.cboAccountType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAccountType.FormattingEnabled = True
        Me.cboAccountType.Location = New System.Drawing.Point(105, 98)
        Me.cboAccountType.MyActiveList = Nothing
        Me.cboAccountType.MyList = Nothing
        Me.cboAccountType.Name = "cboAccountType"
        Me.cboAccountType.ReadOnly = False
        Me.cboAccountType.Size = New System.Drawing.Size(192, 21)
        Me.cboAccountType.TabIndex = 9
        Me.cboAccountType.Type = TALMEBEX.Infrastructure.Control.AcceptedType.All
        '
        'lblAccountType
        '
        Me.lblAccountType.AutoSize = True
        Me.lblAccountType.Location = New System.Drawing.Point(26, 101)
        Me.lblAccountType.Name = "lblAccountType"
        Me.extbase.SetNeverResize(Me.lblAccountType, False)
        Me.extbase.SetRequired(Me.lblAccountType, False)
        Me.lblAccountType.Size = New System.Drawing.Size(73, 13)
        Me.lblAccountType.TabIndex = 10
        Me.lblAccountType.Text = "Account Type"
        Me.lblAccountType.UseMnemonic = False
        '
        'Owner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.lblComments)
        Me.Controls.Add(Me.chkShowAll)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.chkDeactivate)
        Me.Controls.Add(Me.grpAutomatedClearingHouse)
        Me.Controls.Add(Me.cboOwnershipType)
        Me.Controls.Add(Me.lblEmailAddress)
        Me.Controls.Add(Me.txtVendorOwnerAliasName)
        Me.Controls.Add(Me.txtBusinessPhoneNumber)
        Me.Controls.Add(Me.lblTaxID)
        Me.Controls.Add(Me.lblOwnershipType)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblVendorOwnerAliasName)
        Me.Controls.Add(Me.lblExt)
        Me.Controls.Add(Me.txtTaxID)
        Me.Controls.Add(Me.lblBusinessFaxNumber)
        Me.Controls.Add(Me.txtBusPhoneExt)
        Me.Controls.Add(Me.txtEmailAddress)
        Me.Controls.Add(Me.txtBusinessFaxNumber)
        Me.Controls.Add(Me.lblBusinessPhoneNumber)
        Me.HeaderText = "Owner/ACH Information"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Owner_ACH_Information_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "Owner"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.lblBusinessPhoneNumber, 0)
        Me.Controls.SetChildIndex(Me.txtBusinessFaxNumber, 0)
        Me.Controls.SetChildIndex(Me.txtEmailAddress, 0)
        Me.Controls.SetChildIndex(Me.txtBusPhoneExt, 0)
        Me.Controls.SetChildIndex(Me.lblBusinessFaxNumber, 0)
        Me.Controls.SetChildIndex(Me.txtTaxID, 0)
        Me.Controls.SetChildIndex(Me.lblExt, 0)
        Me.Controls.SetChildIndex(Me.lblVendorOwnerAliasName, 0)
        Me.Controls.SetChildIndex(Me.lblName, 0)
        Me.Controls.SetChildIndex(Me.lblOwnershipType, 0)
        Me.Controls.SetChildIndex(Me.lblTaxID, 0)
        Me.Controls.SetChildIndex(Me.txtBusinessPhoneNumber, 0)
        Me.Controls.SetChildIndex(Me.txtVendorOwnerAliasName, 0)
        Me.Controls.SetChildIndex(Me.lblEmailAddress, 0)
        Me.Controls.SetChildIndex(Me.cboOwnershipType, 0)
        Me.Controls.SetChildIndex(Me.grpAutomatedClearingHouse, 0)
        Me.Controls.SetChildIndex(Me.chkDeactivate, 0)
        Me.Controls.SetChildIndex(Me.txtName, 0)
        Me.Controls.SetChildIndex(Me.chkShowAll, 0)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
        Me.Controls.SetChildIndex(Me.lblComments, 0)
        Me.Controls.SetChildIndex(Me.txtComments, 0)
        CType(Me.bsView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAutomatedClearingHouse.ResumeLayout(False)
        Me.grpAutomatedClearingHouse.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkShowAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkDeactivate As System.Windows.Forms.CheckBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblTaxID As System.Windows.Forms.Label
    Friend WithEvents lblAccountNumber As System.Windows.Forms.Label
    Friend WithEvents lblBankName As System.Windows.Forms.Label
    Friend WithEvents lblEmailAddress As System.Windows.Forms.Label
    Friend WithEvents lblBusinessFaxNumber As System.Windows.Forms.Label
    Friend WithEvents lblBusinessPhoneNumber As System.Windows.Forms.Label
    Friend WithEvents lblOwnershipType As System.Windows.Forms.Label
    Friend WithEvents lblVendorOwnerAliasName As System.Windows.Forms.Label
    Friend WithEvents lblExt As System.Windows.Forms.Label
    Friend WithEvents lblRoutingNumber As System.Windows.Forms.Label
    Friend WithEvents txtAccountNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtRoutingNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtBankName As System.Windows.Forms.TextBox
    Friend WithEvents txtTaxID As System.Windows.Forms.TextBox
    Friend WithEvents txtEmailAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtVendorOwnerAliasName As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents grpAutomatedClearingHouse As System.Windows.Forms.GroupBox
    Friend WithEvents cboOwnershipType As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents txtBusinessPhoneNumber As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtBusinessFaxNumber As System.Windows.Forms.MaskedTextBox
    Friend WithEvents extbase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents bsView As System.Windows.Forms.BindingSource
    Friend WithEvents txtBusPhoneExt As System.Windows.Forms.TextBox
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents lblAccountType As System.Windows.Forms.Label
    Friend WithEvents cboAccountType As TALMEBEX.Infrastructure.Control.WICComboBox

End Class
