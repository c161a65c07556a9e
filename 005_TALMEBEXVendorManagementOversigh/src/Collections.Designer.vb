<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Collections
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
    Me.extbase = New TALMEBEX.Infrastructure.Control.WICExtender
    Me.lblReceivedAmount = New System.Windows.Forms.Label
    Me.lblReceivedDate = New System.Windows.Forms.Label
    Me.lblAmount = New System.Windows.Forms.Label
    Me.lblDescription = New System.Windows.Forms.Label
    Me.lbl798Line = New System.Windows.Forms.Label
    Me.txtDescription = New System.Windows.Forms.TextBox
    Me.txtAmount = New System.Windows.Forms.TextBox
    Me.txtReceivedAmount = New System.Windows.Forms.TextBox
    Me.cbo798Line = New TALMEBEX.Infrastructure.Control.WICComboBox
    Me.dtmReceivedDate = New TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Me.bsCollection = New System.Windows.Forms.BindingSource(Me.components)
    Me.bsVendor = New System.Windows.Forms.BindingSource(Me.components)
    Me.hpHelp = New System.Windows.Forms.HelpProvider
    CType(Me.bsCollection, System.ComponentModel.ISupportInitialize).BeginInit()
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
    Me.baseNavigatorUserControl.NavigatorLabelText = "Transaction Dates"
    Me.baseNavigatorUserControl.TabIndex = 0
    '
    'extbase
    '
    Me.extbase.SetRequired(Me.lblmodifiedDate, False)
    Me.lblmodifiedDate.TabIndex = 15
    Me.extbase.SetRequired(Me.lblModifiedUser, False)
    Me.lblModifiedUser.TabIndex = 14
    Me.extbase.SetCanBeNegative(Me.txtFocus, False)
    Me.extbase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
    Me.txtFocus.TabIndex = 1
    Me.extbase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.Text)
    '
    'lblReceivedAmount
    '
    Me.lblReceivedAmount.Location = New System.Drawing.Point(158, 223)
    Me.lblReceivedAmount.Name = "lblReceivedAmount"
    Me.extbase.SetRequired(Me.lblReceivedAmount, False)
    Me.lblReceivedAmount.Size = New System.Drawing.Size(114, 13)
    Me.lblReceivedAmount.TabIndex = 12
    Me.lblReceivedAmount.Text = "Received Amount"
    Me.lblReceivedAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lblReceivedDate
    '
    Me.lblReceivedDate.Location = New System.Drawing.Point(172, 197)
    Me.lblReceivedDate.Name = "lblReceivedDate"
    Me.extbase.SetRequired(Me.lblReceivedDate, False)
    Me.lblReceivedDate.Size = New System.Drawing.Size(100, 13)
    Me.lblReceivedDate.TabIndex = 10
    Me.lblReceivedDate.Text = "Received Date"
    Me.lblReceivedDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lblAmount
    '
    Me.lblAmount.ForeColor = System.Drawing.Color.Red
    Me.lblAmount.Location = New System.Drawing.Point(195, 171)
    Me.lblAmount.Name = "lblAmount"
    Me.extbase.SetRequired(Me.lblAmount, True)
    Me.lblAmount.Size = New System.Drawing.Size(77, 13)
    Me.lblAmount.TabIndex = 8
    Me.lblAmount.Text = "*Amount"
    Me.lblAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lblDescription
    '
    Me.lblDescription.ForeColor = System.Drawing.Color.Red
    Me.lblDescription.Location = New System.Drawing.Point(179, 145)
    Me.lblDescription.Name = "lblDescription"
    Me.extbase.SetRequired(Me.lblDescription, True)
    Me.lblDescription.Size = New System.Drawing.Size(93, 13)
    Me.lblDescription.TabIndex = 6
    Me.lblDescription.Text = "*Description"
    Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lbl798Line
    '
    Me.lbl798Line.ForeColor = System.Drawing.Color.Red
    Me.lbl798Line.Location = New System.Drawing.Point(192, 118)
    Me.lbl798Line.Name = "lbl798Line"
    Me.extbase.SetRequired(Me.lbl798Line, True)
    Me.lbl798Line.Size = New System.Drawing.Size(80, 13)
    Me.lbl798Line.TabIndex = 4
    Me.lbl798Line.Text = "*798 Line"
    Me.lbl798Line.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'txtDescription
    '
    Me.extbase.SetCanBeNegative(Me.txtDescription, False)
    Me.extbase.SetIntegerLength(Me.txtDescription, CType(0, Byte))
    Me.txtDescription.Location = New System.Drawing.Point(278, 142)
    Me.txtDescription.MaxLength = 50
    Me.txtDescription.Name = "txtDescription"
    Me.txtDescription.Size = New System.Drawing.Size(385, 20)
    Me.txtDescription.TabIndex = 7
    Me.extbase.SetValueType(Me.txtDescription, TALMEBEX.Infrastructure.Control.AcceptedType.Text)
    '
    'txtAmount
    '
    Me.extbase.SetCanBeNegative(Me.txtAmount, False)
    Me.extbase.SetIntegerLength(Me.txtAmount, CType(9, Byte))
    Me.txtAmount.Location = New System.Drawing.Point(278, 168)
    Me.txtAmount.MaxLength = 12
    Me.txtAmount.Name = "txtAmount"
    Me.txtAmount.Size = New System.Drawing.Size(100, 20)
    Me.txtAmount.TabIndex = 9
    Me.extbase.SetValueType(Me.txtAmount, TALMEBEX.Infrastructure.Control.AcceptedType.CurrencyTwoDecimals)
    '
    'txtReceivedAmount
    '
    Me.extbase.SetCanBeNegative(Me.txtReceivedAmount, False)
    Me.extbase.SetIntegerLength(Me.txtReceivedAmount, CType(9, Byte))
    Me.txtReceivedAmount.Location = New System.Drawing.Point(278, 220)
    Me.txtReceivedAmount.MaxLength = 12
    Me.txtReceivedAmount.Name = "txtReceivedAmount"
    Me.txtReceivedAmount.Size = New System.Drawing.Size(100, 20)
    Me.txtReceivedAmount.TabIndex = 13
    Me.extbase.SetValueType(Me.txtReceivedAmount, TALMEBEX.Infrastructure.Control.AcceptedType.CurrencyTwoDecimals)
    '
    'cbo798Line
    '
    Me.cbo798Line.AllowNull = False
    Me.cbo798Line.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cbo798Line.FormattingEnabled = True
    Me.cbo798Line.Location = New System.Drawing.Point(278, 115)
    Me.cbo798Line.MyActiveList = Nothing
    Me.cbo798Line.MyList = Nothing
    Me.cbo798Line.Name = "cbo798Line"
    Me.cbo798Line.ReadOnly = False
    Me.cbo798Line.Size = New System.Drawing.Size(385, 21)
    Me.cbo798Line.TabIndex = 5
    Me.cbo798Line.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Text
    '
    'dtmReceivedDate
    '
    Me.dtmReceivedDate.CalendarForeColor = System.Drawing.Color.Empty
    Me.dtmReceivedDate.CalendarMonthBackground = System.Drawing.Color.Empty
    Me.dtmReceivedDate.CanBeNull = True
    Me.dtmReceivedDate.CustomFormat = "MM/dd/yyyy"
    Me.dtmReceivedDate.IncompleteDate = False
    Me.dtmReceivedDate.Location = New System.Drawing.Point(278, 194)
    Me.dtmReceivedDate.Name = "dtmReceivedDate"
    Me.dtmReceivedDate.ReadOnly = False
    Me.dtmReceivedDate.Size = New System.Drawing.Size(100, 20)
    Me.dtmReceivedDate.SuppressValidation = False
    Me.dtmReceivedDate.TabIndex = 11
    Me.dtmReceivedDate.UseUTC = False
    Me.dtmReceivedDate.UsingShortDate = False
    Me.dtmReceivedDate.Value = New Date(0, CType(0, System.DateTimeKind))
    '
    'hpHelp
    '
    Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
    '
    'Collections
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.ClientSize = New System.Drawing.Size(800, 500)
    Me.Controls.Add(Me.dtmReceivedDate)
    Me.Controls.Add(Me.txtReceivedAmount)
    Me.Controls.Add(Me.txtAmount)
    Me.Controls.Add(Me.txtDescription)
    Me.Controls.Add(Me.cbo798Line)
    Me.Controls.Add(Me.lbl798Line)
    Me.Controls.Add(Me.lblDescription)
    Me.Controls.Add(Me.lblAmount)
    Me.Controls.Add(Me.lblReceivedDate)
    Me.Controls.Add(Me.lblReceivedAmount)
    Me.HeaderText = "Collections"
    Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Collections_Panel.htm")
    Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
    Me.Name = "Collections"
    Me.hpHelp.SetShowHelp(Me, True)
    Me.Controls.SetChildIndex(Me.txtFocus, 0)
    Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
    Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
    Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
    Me.Controls.SetChildIndex(Me.lblReceivedAmount, 0)
    Me.Controls.SetChildIndex(Me.lblReceivedDate, 0)
    Me.Controls.SetChildIndex(Me.lblAmount, 0)
    Me.Controls.SetChildIndex(Me.lblDescription, 0)
    Me.Controls.SetChildIndex(Me.lbl798Line, 0)
    Me.Controls.SetChildIndex(Me.cbo798Line, 0)
    Me.Controls.SetChildIndex(Me.txtDescription, 0)
    Me.Controls.SetChildIndex(Me.txtAmount, 0)
    Me.Controls.SetChildIndex(Me.txtReceivedAmount, 0)
    Me.Controls.SetChildIndex(Me.dtmReceivedDate, 0)
    CType(Me.bsCollection, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Private extbase As TALMEBEX.Infrastructure.Control.WICExtender
  Friend WithEvents lblReceivedAmount As System.Windows.Forms.Label
  Friend WithEvents lblReceivedDate As System.Windows.Forms.Label
  Friend WithEvents lblAmount As System.Windows.Forms.Label
  Friend WithEvents lblDescription As System.Windows.Forms.Label
  Friend WithEvents lbl798Line As System.Windows.Forms.Label
  Friend WithEvents cbo798Line As TALMEBEX.Infrastructure.Control.WICComboBox
  Friend WithEvents txtDescription As System.Windows.Forms.TextBox
  Friend WithEvents txtAmount As System.Windows.Forms.TextBox
  Friend WithEvents txtReceivedAmount As System.Windows.Forms.TextBox
  Friend WithEvents dtmReceivedDate As TALMEBEX.Infrastructure.Control.WICDateTimePicker
  Friend WithEvents bsCollection As System.Windows.Forms.BindingSource
  Friend WithEvents bsVendor As System.Windows.Forms.BindingSource
  Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider

End Class
