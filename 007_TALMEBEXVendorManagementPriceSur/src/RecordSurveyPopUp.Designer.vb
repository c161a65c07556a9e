<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecordSurveyPopUp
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.extbase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.lblLocalAgency = New System.Windows.Forms.Label()
        Me.lblFilterByCategory = New System.Windows.Forms.Label()
        Me.lblEnteredDate = New System.Windows.Forms.Label()
        Me.lblVendor = New System.Windows.Forms.Label()
        Me.lblReceivedDate = New System.Windows.Forms.Label()
        Me.lblVendorName = New System.Windows.Forms.Label()
        Me.lblLocalAgencyName = New System.Windows.Forms.Label()
        Me.lblGrid1 = New System.Windows.Forms.Label()
        Me.dtmEnteredDate = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        Me.dtmReceivedDate = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        Me.cboCategory = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.chkUpdatedAllAssociatedChains = New TALMEBEX.Infrastructure.Control.ToggleCheckBox()
        Me.grdSurveyProduct = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.grdQty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdUom = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.grdDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdUpc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdPrice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdModified = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdExternal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.bsSurveyProduct = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsSurveyVendor = New System.Windows.Forms.BindingSource(Me.components)
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        CType(Me.grdSurveyProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsSurveyProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsSurveyVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Location = New System.Drawing.Point(206, 427)
        Me.extbase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extbase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.UseMnemonic = False
        '
        'lblModifiedDate
        '
        Me.lblModifiedDate.Location = New System.Drawing.Point(691, 427)
        Me.extbase.SetNeverResize(Me.lblModifiedDate, False)
        Me.extbase.SetRequired(Me.lblModifiedDate, False)
        Me.lblModifiedDate.Size = New System.Drawing.Size(85, 12)
        Me.lblModifiedDate.UseMnemonic = False
        '
        'lblLocalAgency
        '
        Me.lblLocalAgency.AutoSize = True
        Me.lblLocalAgency.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocalAgency.Location = New System.Drawing.Point(392, 16)
        Me.lblLocalAgency.Name = "lblLocalAgency"
        Me.extbase.SetNeverResize(Me.lblLocalAgency, False)
        Me.extbase.SetRequired(Me.lblLocalAgency, False)
        Me.lblLocalAgency.Size = New System.Drawing.Size(74, 13)
        Me.lblLocalAgency.TabIndex = 6
        Me.lblLocalAgency.Text = "Local Agency:"
        Me.lblLocalAgency.UseMnemonic = False
        '
        'lblFilterByCategory
        '
        Me.lblFilterByCategory.AutoSize = True
        Me.lblFilterByCategory.Location = New System.Drawing.Point(226, 120)
        Me.lblFilterByCategory.Name = "lblFilterByCategory"
        Me.extbase.SetNeverResize(Me.lblFilterByCategory, False)
        Me.extbase.SetRequired(Me.lblFilterByCategory, False)
        Me.lblFilterByCategory.Size = New System.Drawing.Size(94, 13)
        Me.lblFilterByCategory.TabIndex = 8
        Me.lblFilterByCategory.Text = "Filter By Category"
        Me.lblFilterByCategory.UseMnemonic = False
        '
        'lblEnteredDate
        '
        Me.lblEnteredDate.AutoSize = True
        Me.lblEnteredDate.Location = New System.Drawing.Point(249, 71)
        Me.lblEnteredDate.Name = "lblEnteredDate"
        Me.extbase.SetNeverResize(Me.lblEnteredDate, False)
        Me.extbase.SetRequired(Me.lblEnteredDate, False)
        Me.lblEnteredDate.Size = New System.Drawing.Size(71, 13)
        Me.lblEnteredDate.TabIndex = 9
        Me.lblEnteredDate.Text = "Entered Date"
        Me.lblEnteredDate.UseMnemonic = False
        '
        'lblVendor
        '
        Me.lblVendor.AutoSize = True
        Me.lblVendor.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendor.Location = New System.Drawing.Point(90, 16)
        Me.lblVendor.Name = "lblVendor"
        Me.extbase.SetNeverResize(Me.lblVendor, False)
        Me.extbase.SetRequired(Me.lblVendor, False)
        Me.lblVendor.Size = New System.Drawing.Size(45, 13)
        Me.lblVendor.TabIndex = 11
        Me.lblVendor.Text = "Vendor:"
        Me.lblVendor.UseMnemonic = False
        '
        'lblReceivedDate
        '
        Me.lblReceivedDate.AutoSize = True
        Me.lblReceivedDate.Location = New System.Drawing.Point(243, 45)
        Me.lblReceivedDate.Name = "lblReceivedDate"
        Me.extbase.SetNeverResize(Me.lblReceivedDate, False)
        Me.extbase.SetRequired(Me.lblReceivedDate, False)
        Me.lblReceivedDate.Size = New System.Drawing.Size(77, 13)
        Me.lblReceivedDate.TabIndex = 10
        Me.lblReceivedDate.Text = "Received Date"
        Me.lblReceivedDate.UseMnemonic = False
        '
        'lblVendorName
        '
        Me.lblVendorName.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendorName.Location = New System.Drawing.Point(141, 16)
        Me.lblVendorName.Name = "lblVendorName"
        Me.extbase.SetNeverResize(Me.lblVendorName, False)
        Me.extbase.SetRequired(Me.lblVendorName, False)
        Me.lblVendorName.Size = New System.Drawing.Size(245, 13)
        Me.lblVendorName.TabIndex = 21
        Me.lblVendorName.Text = "VendorName"
        Me.lblVendorName.UseMnemonic = False
        '
        'lblLocalAgencyName
        '
        Me.lblLocalAgencyName.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocalAgencyName.Location = New System.Drawing.Point(472, 16)
        Me.lblLocalAgencyName.Name = "lblLocalAgencyName"
        Me.extbase.SetNeverResize(Me.lblLocalAgencyName, False)
        Me.extbase.SetRequired(Me.lblLocalAgencyName, False)
        Me.lblLocalAgencyName.Size = New System.Drawing.Size(265, 13)
        Me.lblLocalAgencyName.TabIndex = 22
        Me.lblLocalAgencyName.Text = "LocalAgencyName"
        Me.lblLocalAgencyName.UseMnemonic = False
        '
        'lblGrid1
        '
        Me.lblGrid1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid1.Location = New System.Drawing.Point(12, 147)
        Me.lblGrid1.Name = "lblGrid1"
        Me.extbase.SetNeverResize(Me.lblGrid1, False)
        Me.extbase.SetRequired(Me.lblGrid1, False)
        Me.lblGrid1.Size = New System.Drawing.Size(776, 20)
        Me.lblGrid1.TabIndex = 24
        Me.lblGrid1.Text = "Surveyed UPC Detail Products"
        Me.lblGrid1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGrid1.UseMnemonic = False
        '
        'dtmEnteredDate
        '
        Me.dtmEnteredDate.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmEnteredDate.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmEnteredDate.CanBeNull = True
        Me.dtmEnteredDate.CustomFormat = "MM/dd/yyyy"
        Me.dtmEnteredDate.IncompleteDate = False
        Me.dtmEnteredDate.Location = New System.Drawing.Point(326, 68)
        Me.dtmEnteredDate.Name = "dtmEnteredDate"
        Me.dtmEnteredDate.ReadOnly = False
        Me.dtmEnteredDate.Size = New System.Drawing.Size(84, 20)
        Me.dtmEnteredDate.SuppressValidation = False
        Me.dtmEnteredDate.TabIndex = 2
        Me.dtmEnteredDate.UseTime = False
        Me.dtmEnteredDate.UseUTC = False
        Me.dtmEnteredDate.UsingShortDate = False
        Me.dtmEnteredDate.Value = New Date(CType(0, Long))
        '
        'dtmReceivedDate
        '
        Me.dtmReceivedDate.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmReceivedDate.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmReceivedDate.CanBeNull = True
        Me.dtmReceivedDate.CustomFormat = "MM/dd/yyyy"
        Me.dtmReceivedDate.IncompleteDate = False
        Me.dtmReceivedDate.Location = New System.Drawing.Point(326, 42)
        Me.dtmReceivedDate.Name = "dtmReceivedDate"
        Me.dtmReceivedDate.ReadOnly = False
        Me.dtmReceivedDate.Size = New System.Drawing.Size(84, 20)
        Me.dtmReceivedDate.SuppressValidation = False
        Me.dtmReceivedDate.TabIndex = 1
        Me.dtmReceivedDate.UseTime = False
        Me.dtmReceivedDate.UseUTC = False
        Me.dtmReceivedDate.UsingShortDate = False
        Me.dtmReceivedDate.Value = New Date(CType(0, Long))
        '
        'cboCategory
        '
        Me.cboCategory.AllowNull = False
        Me.cboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategory.FormattingEnabled = True
        Me.cboCategory.Location = New System.Drawing.Point(326, 117)
        Me.cboCategory.MyActiveList = Nothing
        Me.cboCategory.MyList = Nothing
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.ReadOnly = False
        Me.cboCategory.Size = New System.Drawing.Size(208, 21)
        Me.cboCategory.TabIndex = 4
        Me.cboCategory.Type = TALMEBEX.Infrastructure.Control.AcceptedType.alpha
        '
        'chkUpdatedAllAssociatedChains
        '
        Me.chkUpdatedAllAssociatedChains.ActiveControl = False
        Me.chkUpdatedAllAssociatedChains.AllowNull = True
        Me.chkUpdatedAllAssociatedChains.AutoSize = True
        Me.chkUpdatedAllAssociatedChains.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUpdatedAllAssociatedChains.ChildControl = Nothing
        Me.chkUpdatedAllAssociatedChains.ControlName = Nothing
        Me.chkUpdatedAllAssociatedChains.IsReadOnly = False
        Me.chkUpdatedAllAssociatedChains.Location = New System.Drawing.Point(112, 94)
        Me.chkUpdatedAllAssociatedChains.Name = "chkUpdatedAllAssociatedChains"
        Me.chkUpdatedAllAssociatedChains.ReadOnly = False
        Me.chkUpdatedAllAssociatedChains.Reverse = False
        Me.chkUpdatedAllAssociatedChains.Size = New System.Drawing.Size(228, 17)
        Me.chkUpdatedAllAssociatedChains.TabIndex = 3
        Me.chkUpdatedAllAssociatedChains.Text = "Update all associated chains in this survey"
        Me.chkUpdatedAllAssociatedChains.UseVisualStyleBackColor = True
        '
        'grdSurveyProduct
        '
        Me.grdSurveyProduct.AddRowButton = Nothing
        Me.grdSurveyProduct.AllowUserToAddRows = False
        Me.grdSurveyProduct.AllowUserToDeleteRows = False
        Me.grdSurveyProduct.AllowUserToResizeColumns = False
        Me.grdSurveyProduct.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdSurveyProduct.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdSurveyProduct.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdSurveyProduct.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdSurveyProduct.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdSurveyProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSurveyProduct.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdQty, Me.grdUom, Me.grdDescription, Me.grdUpc, Me.grdCategory, Me.grdPrice, Me.grdModified, Me.grdExternal})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdSurveyProduct.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdSurveyProduct.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdSurveyProduct.EnableHeadersVisualStyles = False
        Me.grdSurveyProduct.GridColor = System.Drawing.SystemColors.Control
        Me.grdSurveyProduct.Location = New System.Drawing.Point(12, 166)
        Me.grdSurveyProduct.MultiSelect = False
        Me.grdSurveyProduct.Name = "grdSurveyProduct"
        Me.grdSurveyProduct.RemoveRowButton = Nothing
        Me.grdSurveyProduct.RowEditing = -1
        Me.grdSurveyProduct.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSurveyProduct.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdSurveyProduct.RowHeadersWidth = 21
        Me.grdSurveyProduct.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdSurveyProduct.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdSurveyProduct.RowValid = True
        Me.grdSurveyProduct.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdSurveyProduct.Size = New System.Drawing.Size(776, 229)
        Me.grdSurveyProduct.TabIndex = 19
        '
        'grdQty
        '
        Me.grdQty.HeaderText = "Qty"
        Me.grdQty.MinimumWidth = 40
        Me.grdQty.Name = "grdQty"
        Me.grdQty.ReadOnly = True
        Me.grdQty.Width = 40
        '
        'grdUom
        '
        Me.grdUom.HeaderText = "UOM"
        Me.grdUom.Name = "grdUom"
        Me.grdUom.ReadOnly = True
        Me.grdUom.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdUom.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdUom.Width = 60
        '
        'grdDescription
        '
        Me.grdDescription.HeaderText = "Description"
        Me.grdDescription.Name = "grdDescription"
        Me.grdDescription.ReadOnly = True
        Me.grdDescription.Width = 120
        '
        'grdUpc
        '
        Me.grdUpc.HeaderText = "UPC"
        Me.grdUpc.Name = "grdUpc"
        Me.grdUpc.ReadOnly = True
        Me.grdUpc.Width = 70
        '
        'grdCategory
        '
        Me.grdCategory.HeaderText = "Category"
        Me.grdCategory.Name = "grdCategory"
        Me.grdCategory.ReadOnly = True
        Me.grdCategory.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdCategory.Width = 60
        '
        'grdPrice
        '
        Me.grdPrice.HeaderText = "PriceAmt"
        Me.grdPrice.MaxInputLength = 10
        Me.grdPrice.Name = "grdPrice"
        Me.grdPrice.Width = 60
        '
        'grdModified
        '
        Me.grdModified.HeaderText = "Modify Date"
        Me.grdModified.Name = "grdModified"
        Me.grdModified.ReadOnly = True
        Me.grdModified.Width = 80
        '
        'grdExternal
        '
        Me.grdExternal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.grdExternal.HeaderText = "External"
        Me.grdExternal.Name = "grdExternal"
        Me.grdExternal.ReadOnly = True
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(713, 401)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(75, 23)
        Me.btnPrint.TabIndex = 6
        Me.btnPrint.Text = "&Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(632, 401)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'RecordSurveyPopUp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(800, 470)
        Me.Controls.Add(Me.lblGrid1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblLocalAgencyName)
        Me.Controls.Add(Me.lblVendorName)
        Me.Controls.Add(Me.grdSurveyProduct)
        Me.Controls.Add(Me.chkUpdatedAllAssociatedChains)
        Me.Controls.Add(Me.cboCategory)
        Me.Controls.Add(Me.dtmReceivedDate)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.dtmEnteredDate)
        Me.Controls.Add(Me.lblVendor)
        Me.Controls.Add(Me.lblReceivedDate)
        Me.Controls.Add(Me.lblEnteredDate)
        Me.Controls.Add(Me.lblFilterByCategory)
        Me.Controls.Add(Me.lblLocalAgency)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Record_Vendor_Survey_Pop-Up_Window.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "RecordSurveyPopUp"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Text = "Record Vendor Survey"
        Me.Controls.SetChildIndex(Me.lblLocalAgency, 0)
        Me.Controls.SetChildIndex(Me.lblFilterByCategory, 0)
        Me.Controls.SetChildIndex(Me.lblEnteredDate, 0)
        Me.Controls.SetChildIndex(Me.lblReceivedDate, 0)
        Me.Controls.SetChildIndex(Me.lblVendor, 0)
        Me.Controls.SetChildIndex(Me.dtmEnteredDate, 0)
        Me.Controls.SetChildIndex(Me.btnPrint, 0)
        Me.Controls.SetChildIndex(Me.dtmReceivedDate, 0)
        Me.Controls.SetChildIndex(Me.cboCategory, 0)
        Me.Controls.SetChildIndex(Me.chkUpdatedAllAssociatedChains, 0)
        Me.Controls.SetChildIndex(Me.grdSurveyProduct, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblVendorName, 0)
        Me.Controls.SetChildIndex(Me.lblLocalAgencyName, 0)
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.lblGrid1, 0)
        CType(Me.grdSurveyProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsSurveyProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsSurveyVendor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private extbase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents lblLocalAgency As System.Windows.Forms.Label
    Friend WithEvents lblFilterByCategory As System.Windows.Forms.Label
    Friend WithEvents lblEnteredDate As System.Windows.Forms.Label
    Friend WithEvents lblVendor As System.Windows.Forms.Label
    Friend WithEvents dtmEnteredDate As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents dtmReceivedDate As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents cboCategory As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents chkUpdatedAllAssociatedChains As TALMEBEX.Infrastructure.Control.ToggleCheckBox
    Friend WithEvents grdSurveyProduct As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents lblReceivedDate As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents lblVendorName As System.Windows.Forms.Label
    Friend WithEvents lblLocalAgencyName As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents bsSurveyProduct As System.Windows.Forms.BindingSource
    Friend WithEvents lblGrid1 As System.Windows.Forms.Label
    Friend WithEvents grdQty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdUom As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents grdDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdUpc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCategory As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdPrice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdModified As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdExternal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bsSurveyVendor As System.Windows.Forms.BindingSource
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
End Class
