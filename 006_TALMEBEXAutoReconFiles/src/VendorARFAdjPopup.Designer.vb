<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VendorARFAdjPopup
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.bsVendorAdjustment = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsARF = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblComment = New System.Windows.Forms.Label
        Me.txtCommentValue = New System.Windows.Forms.TextBox
        Me.txtMemo = New System.Windows.Forms.TextBox
        Me.lblMemo = New System.Windows.Forms.Label
        Me.cboMRCCode = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.lblMRCCode = New System.Windows.Forms.Label
        Me.txtAmountValue = New System.Windows.Forms.TextBox
        Me.lblAmount = New System.Windows.Forms.Label
        Me.lblCalculatedAmount = New System.Windows.Forms.Label
        Me.lblCalAmountValue = New System.Windows.Forms.Label
        Me.btnCreateAdjust = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        Me.extBase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        CType(Me.bsVendorAdjustment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsARF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblModifiedUser
        '
        Me.extBase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extBase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.UseMnemonic = False
        '
        'lblModifiedDate
        '
        Me.extBase.SetNeverResize(Me.lblModifiedDate, False)
        Me.extBase.SetRequired(Me.lblModifiedDate, False)
        Me.lblModifiedDate.UseMnemonic = False
        '
        'txtDescription
        '
        Me.extBase.SetCanBeNegative(Me.txtDescription, False)
        Me.extBase.SetIntegerLength(Me.txtDescription, CType(0, Byte))
        Me.txtDescription.Location = New System.Drawing.Point(162, 13)
        Me.txtDescription.MaxLength = 50
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(373, 20)
        Me.txtDescription.TabIndex = 1
        Me.extBase.SetValueType(Me.txtDescription, TALMEBEX.Infrastructure.Control.AcceptedType.String)
        '
        'lblDescription
        '
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(47, 15)
        Me.lblDescription.Name = "lblDescription"
        Me.extBase.SetNeverResize(Me.lblDescription, False)
        Me.extBase.SetRequired(Me.lblDescription, False)
        Me.lblDescription.Size = New System.Drawing.Size(108, 13)
        Me.lblDescription.TabIndex = 407
        Me.lblDescription.Text = "Description"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDescription.UseMnemonic = False
        '
        'lblComment
        '
        Me.lblComment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblComment.Location = New System.Drawing.Point(43, 146)
        Me.lblComment.Name = "lblComment"
        Me.extBase.SetNeverResize(Me.lblComment, False)
        Me.extBase.SetRequired(Me.lblComment, False)
        Me.lblComment.Size = New System.Drawing.Size(108, 13)
        Me.lblComment.TabIndex = 460
        Me.lblComment.Text = "Comment"
        Me.lblComment.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblComment.UseMnemonic = False
        '
        'txtCommentValue
        '
        Me.extBase.SetCanBeNegative(Me.txtCommentValue, False)
        Me.extBase.SetIntegerLength(Me.txtCommentValue, CType(0, Byte))
        Me.txtCommentValue.Location = New System.Drawing.Point(162, 147)
        Me.txtCommentValue.MaxLength = 500
        Me.txtCommentValue.Multiline = True
        Me.txtCommentValue.Name = "txtCommentValue"
        Me.txtCommentValue.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCommentValue.Size = New System.Drawing.Size(373, 92)
        Me.txtCommentValue.TabIndex = 5
        Me.extBase.SetValueType(Me.txtCommentValue, TALMEBEX.Infrastructure.Control.AcceptedType.String)
        '
        'txtMemo
        '
        Me.extBase.SetCanBeNegative(Me.txtMemo, False)
        Me.extBase.SetIntegerLength(Me.txtMemo, CType(0, Byte))
        Me.txtMemo.Location = New System.Drawing.Point(161, 117)
        Me.txtMemo.MaxLength = 44
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.Size = New System.Drawing.Size(374, 20)
        Me.txtMemo.TabIndex = 4
        Me.extBase.SetValueType(Me.txtMemo, TALMEBEX.Infrastructure.Control.AcceptedType.String)
        '
        'lblMemo
        '
        Me.lblMemo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMemo.Location = New System.Drawing.Point(47, 120)
        Me.lblMemo.Name = "lblMemo"
        Me.extBase.SetNeverResize(Me.lblMemo, False)
        Me.extBase.SetRequired(Me.lblMemo, False)
        Me.lblMemo.Size = New System.Drawing.Size(108, 13)
        Me.lblMemo.TabIndex = 459
        Me.lblMemo.Text = "Memo (to Vendor)"
        Me.lblMemo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblMemo.UseMnemonic = False
        '
        'cboMRCCode
        '
        Me.cboMRCCode.AllowNull = True
        Me.cboMRCCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMRCCode.FormattingEnabled = True
        Me.cboMRCCode.Location = New System.Drawing.Point(162, 85)
        Me.cboMRCCode.MyActiveList = Nothing
        Me.cboMRCCode.MyList = Nothing
        Me.cboMRCCode.Name = "cboMRCCode"
        Me.cboMRCCode.ReadOnly = False
        Me.cboMRCCode.Size = New System.Drawing.Size(373, 21)
        Me.cboMRCCode.TabIndex = 3
        Me.cboMRCCode.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'lblMRCCode
        '
        Me.lblMRCCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMRCCode.Location = New System.Drawing.Point(46, 89)
        Me.lblMRCCode.Name = "lblMRCCode"
        Me.extBase.SetNeverResize(Me.lblMRCCode, False)
        Me.extBase.SetRequired(Me.lblMRCCode, False)
        Me.lblMRCCode.Size = New System.Drawing.Size(108, 13)
        Me.lblMRCCode.TabIndex = 458
        Me.lblMRCCode.Text = "MRC Code"
        Me.lblMRCCode.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblMRCCode.UseMnemonic = False
        '
        'txtAmountValue
        '
        Me.extBase.SetCanBeNegative(Me.txtAmountValue, False)
        Me.extBase.SetIntegerLength(Me.txtAmountValue, CType(10, Byte))
        Me.txtAmountValue.Location = New System.Drawing.Point(162, 58)
        Me.txtAmountValue.MaxLength = 13
        Me.txtAmountValue.Name = "txtAmountValue"
        Me.txtAmountValue.Size = New System.Drawing.Size(136, 20)
        Me.txtAmountValue.TabIndex = 2
        Me.extBase.SetValueType(Me.txtAmountValue, TALMEBEX.Infrastructure.Control.AcceptedType.Decimal)
        '
        'lblAmount
        '
        Me.lblAmount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAmount.Location = New System.Drawing.Point(47, 62)
        Me.lblAmount.Name = "lblAmount"
        Me.extBase.SetNeverResize(Me.lblAmount, False)
        Me.extBase.SetRequired(Me.lblAmount, False)
        Me.lblAmount.Size = New System.Drawing.Size(108, 13)
        Me.lblAmount.TabIndex = 457
        Me.lblAmount.Text = "Adjustment Amount"
        Me.lblAmount.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblAmount.UseMnemonic = False
        '
        'lblCalculatedAmount
        '
        Me.lblCalculatedAmount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCalculatedAmount.Location = New System.Drawing.Point(6, 39)
        Me.lblCalculatedAmount.Name = "lblCalculatedAmount"
        Me.extBase.SetNeverResize(Me.lblCalculatedAmount, False)
        Me.extBase.SetRequired(Me.lblCalculatedAmount, False)
        Me.lblCalculatedAmount.Size = New System.Drawing.Size(150, 13)
        Me.lblCalculatedAmount.TabIndex = 461
        Me.lblCalculatedAmount.Text = "Calculated Amount From D4s:"
        Me.lblCalculatedAmount.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblCalculatedAmount.UseMnemonic = False
        '
        'lblCalAmountValue
        '
        Me.lblCalAmountValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCalAmountValue.Location = New System.Drawing.Point(162, 39)
        Me.lblCalAmountValue.Name = "lblCalAmountValue"
        Me.extBase.SetNeverResize(Me.lblCalAmountValue, False)
        Me.extBase.SetRequired(Me.lblCalAmountValue, False)
        Me.lblCalAmountValue.Size = New System.Drawing.Size(132, 13)
        Me.lblCalAmountValue.TabIndex = 462
        Me.lblCalAmountValue.UseMnemonic = False
        '
        'btnCreateAdjust
        '
        Me.btnCreateAdjust.Location = New System.Drawing.Point(161, 250)
        Me.btnCreateAdjust.Name = "btnCreateAdjust"
        Me.btnCreateAdjust.Size = New System.Drawing.Size(94, 23)
        Me.btnCreateAdjust.TabIndex = 6
        Me.btnCreateAdjust.Text = "Create &Adjust"
        Me.btnCreateAdjust.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(261, 250)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'VendorARFAdjPopup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(604, 330)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnCreateAdjust)
        Me.Controls.Add(Me.lblCalAmountValue)
        Me.Controls.Add(Me.lblCalculatedAmount)
        Me.Controls.Add(Me.lblComment)
        Me.Controls.Add(Me.txtCommentValue)
        Me.Controls.Add(Me.txtMemo)
        Me.Controls.Add(Me.lblMemo)
        Me.Controls.Add(Me.cboMRCCode)
        Me.Controls.Add(Me.lblMRCCode)
        Me.Controls.Add(Me.txtAmountValue)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblDescription)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/ARF_Vendor_Adjustment_Pop-Up.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "VendorARFAdjPopup"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Text = "VendorARFAdjPopup"
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblDescription, 0)
        Me.Controls.SetChildIndex(Me.txtDescription, 0)
        Me.Controls.SetChildIndex(Me.lblAmount, 0)
        Me.Controls.SetChildIndex(Me.txtAmountValue, 0)
        Me.Controls.SetChildIndex(Me.lblMRCCode, 0)
        Me.Controls.SetChildIndex(Me.cboMRCCode, 0)
        Me.Controls.SetChildIndex(Me.lblMemo, 0)
        Me.Controls.SetChildIndex(Me.txtMemo, 0)
        Me.Controls.SetChildIndex(Me.txtCommentValue, 0)
        Me.Controls.SetChildIndex(Me.lblComment, 0)
        Me.Controls.SetChildIndex(Me.lblCalculatedAmount, 0)
        Me.Controls.SetChildIndex(Me.lblCalAmountValue, 0)
        Me.Controls.SetChildIndex(Me.btnCreateAdjust, 0)
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        CType(Me.bsVendorAdjustment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsARF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents txtCommentValue As System.Windows.Forms.TextBox
    Friend WithEvents txtMemo As System.Windows.Forms.TextBox
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents cboMRCCode As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblMRCCode As System.Windows.Forms.Label
    Friend WithEvents txtAmountValue As System.Windows.Forms.TextBox
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Friend WithEvents lblCalculatedAmount As System.Windows.Forms.Label
    Friend WithEvents lblCalAmountValue As System.Windows.Forms.Label
    Friend WithEvents bsVendorAdjustment As System.Windows.Forms.BindingSource
    Friend WithEvents bsARF As System.Windows.Forms.BindingSource
    Friend WithEvents btnCreateAdjust As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents extBase As TALMEBEX.Infrastructure.Control.WICExtender
End Class
