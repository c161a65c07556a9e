<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CivilMoneyPenalty
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup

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
        Dim grdCivilMoneyPenalty_DefaultCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim grdCivilMoneyPenalty_DefaultCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim grdCivilMoneyPenalty_DefaultCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim grdCivilMoneyPenalty_DefaultCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim grdCivilMoneyPenalty_ColumnHeadersDefaultCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.extbase = New TALMEBEX.Infrastructure.Control.WICExtender
        Me.lbl798Line = New System.Windows.Forms.Label
        Me.lblAssessmentAmount = New System.Windows.Forms.Label
        Me.lblAssessmentDate = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.lblAssessmentDateData = New System.Windows.Forms.Label
        Me.lblAssessmentAmountData = New System.Windows.Forms.Label
        Me.lblGrid1 = New System.Windows.Forms.Label
        Me.btnPrintVendorInvoice = New System.Windows.Forms.Button
        Me.btnRemoveRow = New System.Windows.Forms.Button
        Me.btnAddRow = New System.Windows.Forms.Button
        Me.cbo798Line = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.grdCivilMoneyPenalty = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.grdDueDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
        Me.grdAmountDue = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdPaidDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
        Me.grdAmountPaid = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdBalanceDue = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnClose = New System.Windows.Forms.Button
        Me.bsVendor = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsInvestigation = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsCivilMoneyPenalty = New System.Windows.Forms.BindingSource(Me.components)
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        CType(Me.grdCivilMoneyPenalty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsInvestigation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsCivilMoneyPenalty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Location = New System.Drawing.Point(368, 318)
        Me.extbase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.TabIndex = 14
        Me.lblModifiedUser.Visible = False
        '
        'lblModifiedDate
        '
        Me.lblModifiedDate.Location = New System.Drawing.Point(610, 318)
        Me.extbase.SetRequired(Me.lblModifiedDate, False)
        Me.lblModifiedDate.Size = New System.Drawing.Size(85, 12)
        Me.lblModifiedDate.TabIndex = 15
        Me.lblModifiedDate.Visible = False
        '
        'lbl798Line
        '
        Me.lbl798Line.ForeColor = System.Drawing.Color.Red
        Me.lbl798Line.Location = New System.Drawing.Point(126, 14)
        Me.lbl798Line.Name = "lbl798Line"
        Me.extbase.SetRequired(Me.lbl798Line, True)
        Me.lbl798Line.Size = New System.Drawing.Size(53, 13)
        Me.lbl798Line.TabIndex = 0
        Me.lbl798Line.Text = "*798 Line"
        '
        'lblAssessmentAmount
        '
        Me.lblAssessmentAmount.AutoSize = True
        Me.lblAssessmentAmount.Location = New System.Drawing.Point(71, 92)
        Me.lblAssessmentAmount.Name = "lblAssessmentAmount"
        Me.extbase.SetRequired(Me.lblAssessmentAmount, False)
        Me.lblAssessmentAmount.Size = New System.Drawing.Size(108, 13)
        Me.lblAssessmentAmount.TabIndex = 6
        Me.lblAssessmentAmount.Text = "Assessment Amount:"
        '
        'lblAssessmentDate
        '
        Me.lblAssessmentDate.AutoSize = True
        Me.lblAssessmentDate.Location = New System.Drawing.Point(85, 66)
        Me.lblAssessmentDate.Name = "lblAssessmentDate"
        Me.extbase.SetRequired(Me.lblAssessmentDate, False)
        Me.lblAssessmentDate.Size = New System.Drawing.Size(94, 13)
        Me.lblAssessmentDate.TabIndex = 4
        Me.lblAssessmentDate.Text = "Assessment Date:"
        '
        'lblDescription
        '
        Me.lblDescription.ForeColor = System.Drawing.Color.Red
        Me.lblDescription.Location = New System.Drawing.Point(113, 41)
        Me.lblDescription.Name = "lblDescription"
        Me.extbase.SetRequired(Me.lblDescription, True)
        Me.lblDescription.Size = New System.Drawing.Size(66, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "*Description"
        '
        'txtDescription
        '
        Me.extbase.SetCanBeNegative(Me.txtDescription, False)
        Me.extbase.SetIntegerLength(Me.txtDescription, CType(0, Byte))
        Me.txtDescription.Location = New System.Drawing.Point(185, 38)
        Me.txtDescription.MaxLength = 300
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(510, 20)
        Me.txtDescription.TabIndex = 3
        Me.extbase.SetValueType(Me.txtDescription, TALMEBEX.Infrastructure.Control.AcceptedType.NotRestricted)
        '
        'lblAssessmentDateData
        '
        Me.lblAssessmentDateData.Location = New System.Drawing.Point(185, 66)
        Me.lblAssessmentDateData.Name = "lblAssessmentDateData"
        Me.extbase.SetRequired(Me.lblAssessmentDateData, False)
        Me.lblAssessmentDateData.Size = New System.Drawing.Size(94, 13)
        Me.lblAssessmentDateData.TabIndex = 5
        '
        'lblAssessmentAmountData
        '
        Me.lblAssessmentAmountData.Location = New System.Drawing.Point(185, 92)
        Me.lblAssessmentAmountData.Name = "lblAssessmentAmountData"
        Me.extbase.SetRequired(Me.lblAssessmentAmountData, False)
        Me.lblAssessmentAmountData.Size = New System.Drawing.Size(108, 13)
        Me.lblAssessmentAmountData.TabIndex = 7
        '
        'lblGrid1
        '
        Me.lblGrid1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid1.Location = New System.Drawing.Point(104, 115)
        Me.lblGrid1.Name = "lblGrid1"
        Me.extbase.SetRequired(Me.lblGrid1, False)
        Me.lblGrid1.Size = New System.Drawing.Size(591, 20)
        Me.lblGrid1.TabIndex = 10
        Me.lblGrid1.Text = "CMP Payment Details"
        Me.lblGrid1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPrintVendorInvoice
        '
        Me.btnPrintVendorInvoice.Location = New System.Drawing.Point(12, 173)
        Me.btnPrintVendorInvoice.Name = "btnPrintVendorInvoice"
        Me.btnPrintVendorInvoice.Size = New System.Drawing.Size(86, 35)
        Me.btnPrintVendorInvoice.TabIndex = 12
        Me.btnPrintVendorInvoice.Text = "&Print Vendor Invoice"
        Me.btnPrintVendorInvoice.UseVisualStyleBackColor = True
        '
        'btnRemoveRow
        '
        Me.btnRemoveRow.Location = New System.Drawing.Point(12, 144)
        Me.btnRemoveRow.Name = "btnRemoveRow"
        Me.btnRemoveRow.Size = New System.Drawing.Size(86, 23)
        Me.btnRemoveRow.TabIndex = 9
        Me.btnRemoveRow.Text = "&Remove Row"
        Me.btnRemoveRow.UseVisualStyleBackColor = True
        '
        'btnAddRow
        '
        Me.btnAddRow.Location = New System.Drawing.Point(12, 115)
        Me.btnAddRow.Name = "btnAddRow"
        Me.btnAddRow.Size = New System.Drawing.Size(86, 23)
        Me.btnAddRow.TabIndex = 8
        Me.btnAddRow.Text = "&Add Row"
        Me.btnAddRow.UseVisualStyleBackColor = True
        '
        'cbo798Line
        '
        Me.cbo798Line.AllowNull = False
        Me.cbo798Line.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo798Line.FormattingEnabled = True
        Me.cbo798Line.Location = New System.Drawing.Point(185, 11)
        Me.cbo798Line.MyActiveList = Nothing
        Me.cbo798Line.MyList = Nothing
        Me.cbo798Line.Name = "cbo798Line"
        Me.cbo798Line.ReadOnly = False
        Me.cbo798Line.Size = New System.Drawing.Size(296, 21)
        Me.cbo798Line.TabIndex = 1
        Me.cbo798Line.Type = TALMEBEX.Infrastructure.Control.AcceptedType.NotRestricted
        '
        'grdCivilMoneyPenalty
        '
        Me.grdCivilMoneyPenalty.AddRowButton = Nothing
        Me.grdCivilMoneyPenalty.AllowUserToAddRows = False
        Me.grdCivilMoneyPenalty.AllowUserToDeleteRows = False
        Me.grdCivilMoneyPenalty.AllowUserToResizeColumns = False
        Me.grdCivilMoneyPenalty.AllowUserToResizeRows = False
        grdCivilMoneyPenalty_DefaultCellStyle2.BackColor = System.Drawing.SystemColors.ControlLight
        grdCivilMoneyPenalty_DefaultCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdCivilMoneyPenalty.AlternatingRowsDefaultCellStyle = grdCivilMoneyPenalty_DefaultCellStyle2
        Me.grdCivilMoneyPenalty.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdCivilMoneyPenalty.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        grdCivilMoneyPenalty_DefaultCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        grdCivilMoneyPenalty_DefaultCellStyle3.BackColor = System.Drawing.SystemColors.ActiveCaption
        grdCivilMoneyPenalty_DefaultCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        grdCivilMoneyPenalty_DefaultCellStyle3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        grdCivilMoneyPenalty_DefaultCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdCivilMoneyPenalty.ColumnHeadersDefaultCellStyle = grdCivilMoneyPenalty_DefaultCellStyle3
        Me.grdCivilMoneyPenalty.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCivilMoneyPenalty.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdDueDate, Me.grdAmountDue, Me.grdPaidDate, Me.grdAmountPaid, Me.grdBalanceDue})
        grdCivilMoneyPenalty_DefaultCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        grdCivilMoneyPenalty_DefaultCellStyle4.BackColor = System.Drawing.Color.WhiteSmoke
        grdCivilMoneyPenalty_DefaultCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        grdCivilMoneyPenalty_DefaultCellStyle4.ForeColor = System.Drawing.Color.MidnightBlue
        grdCivilMoneyPenalty_DefaultCellStyle4.SelectionBackColor = System.Drawing.Color.CadetBlue
        grdCivilMoneyPenalty_DefaultCellStyle4.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        grdCivilMoneyPenalty_DefaultCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdCivilMoneyPenalty.DefaultCellStyle = grdCivilMoneyPenalty_DefaultCellStyle4
        Me.grdCivilMoneyPenalty.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdCivilMoneyPenalty.EnableHeadersVisualStyles = False
        Me.grdCivilMoneyPenalty.GridColor = System.Drawing.SystemColors.Control
        Me.grdCivilMoneyPenalty.Location = New System.Drawing.Point(104, 134)
        Me.grdCivilMoneyPenalty.MultiSelect = False
        Me.grdCivilMoneyPenalty.Name = "grdCivilMoneyPenalty"
        Me.grdCivilMoneyPenalty.RemoveRowButton = Nothing
        Me.grdCivilMoneyPenalty.RowEditing = -1
        Me.grdCivilMoneyPenalty.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        grdCivilMoneyPenalty_DefaultCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        grdCivilMoneyPenalty_DefaultCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        grdCivilMoneyPenalty_DefaultCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdCivilMoneyPenalty.RowHeadersDefaultCellStyle = grdCivilMoneyPenalty_DefaultCellStyle5
        Me.grdCivilMoneyPenalty.RowHeadersWidth = 21
        Me.grdCivilMoneyPenalty.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        grdCivilMoneyPenalty_ColumnHeadersDefaultCellStyle2.BackColor = System.Drawing.SystemColors.Window
        grdCivilMoneyPenalty_ColumnHeadersDefaultCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        grdCivilMoneyPenalty_ColumnHeadersDefaultCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        grdCivilMoneyPenalty_ColumnHeadersDefaultCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        grdCivilMoneyPenalty_ColumnHeadersDefaultCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdCivilMoneyPenalty.RowsDefaultCellStyle = grdCivilMoneyPenalty_ColumnHeadersDefaultCellStyle2
        Me.grdCivilMoneyPenalty.RowValid = True
        Me.grdCivilMoneyPenalty.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdCivilMoneyPenalty.Size = New System.Drawing.Size(591, 181)
        Me.grdCivilMoneyPenalty.TabIndex = 11
        '
        'grdDueDate
        '
        Me.grdDueDate.CustomFormat = "MM/dd/yyyy"
        Me.grdDueDate.Frozen = True
        Me.grdDueDate.HeaderText = "Due Date"
        Me.grdDueDate.Name = "grdDueDate"
        Me.grdDueDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdDueDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdDueDate.Width = 90
        '
        'grdAmountDue
        '
        Me.grdAmountDue.HeaderText = "Installment Amt Due"
        Me.grdAmountDue.Name = "grdAmountDue"
        Me.grdAmountDue.Width = 130
        '
        'grdPaidDate
        '
        Me.grdPaidDate.CustomFormat = "MM/dd/yyyy"
        Me.grdPaidDate.HeaderText = "Date Paid"
        Me.grdPaidDate.Name = "grdPaidDate"
        Me.grdPaidDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdPaidDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdPaidDate.Width = 90
        '
        'grdAmountPaid
        '
        Me.grdAmountPaid.HeaderText = "Amt Collected"
        Me.grdAmountPaid.Name = "grdAmountPaid"
        Me.grdAmountPaid.Width = 129
        '
        'grdBalanceDue
        '
        Me.grdBalanceDue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.grdBalanceDue.HeaderText = "Balance Due"
        Me.grdBalanceDue.MinimumWidth = 40
        Me.grdBalanceDue.Name = "grdBalanceDue"
        Me.grdBalanceDue.ReadOnly = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(12, 214)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(86, 23)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'bsVendor
        '
        '
        'bsInvestigation
        '
        '
        'bsCivilMoneyPenalty
        '
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'CivilMoneyPenalty
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(707, 361)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblGrid1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblAssessmentAmountData)
        Me.Controls.Add(Me.lblAssessmentDateData)
        Me.Controls.Add(Me.grdCivilMoneyPenalty)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.cbo798Line)
        Me.Controls.Add(Me.btnAddRow)
        Me.Controls.Add(Me.btnRemoveRow)
        Me.Controls.Add(Me.btnPrintVendorInvoice)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lblAssessmentDate)
        Me.Controls.Add(Me.lblAssessmentAmount)
        Me.Controls.Add(Me.lbl798Line)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/CMP_Details_Pop-Up_Window.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "CivilMoneyPenalty"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Text = "CMP Details"
        Me.Controls.SetChildIndex(Me.lbl798Line, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblAssessmentAmount, 0)
        Me.Controls.SetChildIndex(Me.lblAssessmentDate, 0)
        Me.Controls.SetChildIndex(Me.lblDescription, 0)
        Me.Controls.SetChildIndex(Me.btnPrintVendorInvoice, 0)
        Me.Controls.SetChildIndex(Me.btnRemoveRow, 0)
        Me.Controls.SetChildIndex(Me.btnAddRow, 0)
        Me.Controls.SetChildIndex(Me.cbo798Line, 0)
        Me.Controls.SetChildIndex(Me.txtDescription, 0)
        Me.Controls.SetChildIndex(Me.grdCivilMoneyPenalty, 0)
        Me.Controls.SetChildIndex(Me.lblAssessmentDateData, 0)
        Me.Controls.SetChildIndex(Me.lblAssessmentAmountData, 0)
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.lblGrid1, 0)
        CType(Me.grdCivilMoneyPenalty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsInvestigation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsCivilMoneyPenalty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private extbase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents lbl798Line As System.Windows.Forms.Label
    Friend WithEvents lblAssessmentAmount As System.Windows.Forms.Label
    Friend WithEvents lblAssessmentDate As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents btnPrintVendorInvoice As System.Windows.Forms.Button
    Friend WithEvents btnRemoveRow As System.Windows.Forms.Button
    Friend WithEvents btnAddRow As System.Windows.Forms.Button
    Friend WithEvents cbo798Line As Infrastructure.Control.WICComboBox
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents grdCivilMoneyPenalty As Infrastructure.Control.WICDataGridView
    Friend WithEvents lblAssessmentDateData As System.Windows.Forms.Label
    Friend WithEvents lblAssessmentAmountData As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblGrid1 As System.Windows.Forms.Label
    Friend WithEvents bsVendor As System.Windows.Forms.BindingSource
    Friend WithEvents bsInvestigation As System.Windows.Forms.BindingSource
    Friend WithEvents bsCivilMoneyPenalty As System.Windows.Forms.BindingSource
    Friend WithEvents grdDueDate As Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdAmountDue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdPaidDate As Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdAmountPaid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdBalanceDue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
End Class
