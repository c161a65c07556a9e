<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Survey_List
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.extbase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.lblName = New System.Windows.Forms.Label
        Me.lblSubCategory = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblGrid1 = New System.Windows.Forms.Label
        Me.lblCategory = New System.Windows.Forms.Label
        Me.chkDuplicate = New TALMEBEX.Infrastructure.Control.ToggleCheckBox
        Me.cboSubCategory = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.btnSelectAll = New System.Windows.Forms.Button
        Me.btnSelectNone = New System.Windows.Forms.Button
        Me.grdDetail = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.grdQuantity = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdUom = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.grdDescription = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdUpc = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdCategory = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdInclude = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.bsSurveyList = New System.Windows.Forms.BindingSource(Me.components)
        Me.cboCategory = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.bsDetail = New System.Windows.Forms.BindingSource(Me.components)
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        Me.bsCategory = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsSubcategory = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.grdDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsSurveyList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsSubcategory, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.baseNavigatorUserControl.NavigatorLabelText = "Survey Lists"
        Me.baseNavigatorUserControl.TabIndex = 0
        '
        'lblmodifiedDate
        '
        Me.extbase.SetNeverResize(Me.lblmodifiedDate, False)
        Me.extbase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.TabIndex = 14
        Me.lblmodifiedDate.UseMnemonic = False
        '
        'lblModifiedUser
        '
        Me.extbase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extbase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.TabIndex = 13
        Me.lblModifiedUser.UseMnemonic = False
        '
        'txtFocus
        '
        Me.extbase.SetCanBeNegative(Me.txtFocus, False)
        Me.extbase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.txtFocus.Size = New System.Drawing.Size(20, 20)
        Me.txtFocus.TabIndex = 1
        Me.extbase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.[String])
        '
        'lblName
        '
        Me.lblName.ForeColor = System.Drawing.Color.Red
        Me.lblName.Location = New System.Drawing.Point(162, 73)
        Me.lblName.Name = "lblName"
        Me.extbase.SetNeverResize(Me.lblName, False)
        Me.extbase.SetRequired(Me.lblName, True)
        Me.lblName.Size = New System.Drawing.Size(124, 13)
        Me.lblName.TabIndex = 2
        Me.lblName.Text = "*Survey List Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblName.UseMnemonic = False
        '
        'lblSubCategory
        '
        Me.lblSubCategory.ForeColor = System.Drawing.Color.Red
        Me.lblSubCategory.Location = New System.Drawing.Point(142, 147)
        Me.lblSubCategory.Name = "lblSubCategory"
        Me.extbase.SetNeverResize(Me.lblSubCategory, False)
        Me.extbase.SetRequired(Me.lblSubCategory, True)
        Me.lblSubCategory.Size = New System.Drawing.Size(144, 13)
        Me.lblSubCategory.TabIndex = 7
        Me.lblSubCategory.Text = "*Filter By Subcategory"
        Me.lblSubCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSubCategory.UseMnemonic = False
        '
        'txtName
        '
        Me.extbase.SetCanBeNegative(Me.txtName, False)
        Me.extbase.SetIntegerLength(Me.txtName, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(292, 70)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(278, 20)
        Me.txtName.TabIndex = 3
        Me.extbase.SetValueType(Me.txtName, TALMEBEX.Infrastructure.Control.AcceptedType.[String])
        '
        'lblGrid1
        '
        Me.lblGrid1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid1.Location = New System.Drawing.Point(98, 182)
        Me.lblGrid1.Name = "lblGrid1"
        Me.extbase.SetNeverResize(Me.lblGrid1, False)
        Me.extbase.SetRequired(Me.lblGrid1, False)
        Me.lblGrid1.Size = New System.Drawing.Size(695, 20)
        Me.lblGrid1.TabIndex = 11
        Me.lblGrid1.Text = "Select UPC Detail Products"
        Me.lblGrid1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGrid1.UseMnemonic = False
        '
        'lblCategory
        '
        Me.lblCategory.ForeColor = System.Drawing.Color.Red
        Me.lblCategory.Location = New System.Drawing.Point(142, 120)
        Me.lblCategory.Name = "lblCategory"
        Me.extbase.SetNeverResize(Me.lblCategory, False)
        Me.extbase.SetRequired(Me.lblCategory, True)
        Me.lblCategory.Size = New System.Drawing.Size(144, 13)
        Me.lblCategory.TabIndex = 5
        Me.lblCategory.Text = "*Filter By Category"
        Me.lblCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCategory.UseMnemonic = False
        '
        'chkDuplicate
        '
        Me.chkDuplicate.ActiveControl = False
        Me.chkDuplicate.AllowNull = True
        Me.chkDuplicate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDuplicate.ChildControl = Nothing
        Me.chkDuplicate.ControlName = Nothing
        Me.chkDuplicate.IsReadOnly = False
        Me.chkDuplicate.Location = New System.Drawing.Point(133, 96)
        Me.chkDuplicate.Name = "chkDuplicate"
        Me.chkDuplicate.ReadOnly = False
        Me.chkDuplicate.Reverse = False
        Me.chkDuplicate.Size = New System.Drawing.Size(173, 17)
        Me.chkDuplicate.TabIndex = 4
        Me.chkDuplicate.Text = "Duplicate Generic Entries"
        Me.chkDuplicate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDuplicate.UseVisualStyleBackColor = True
        '
        'cboSubCategory
        '
        Me.cboSubCategory.AllowNull = False
        Me.cboSubCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSubCategory.FormattingEnabled = True
        Me.cboSubCategory.Location = New System.Drawing.Point(292, 144)
        Me.cboSubCategory.MyActiveList = Nothing
        Me.cboSubCategory.MyList = Nothing
        Me.cboSubCategory.Name = "cboSubCategory"
        Me.cboSubCategory.ReadOnly = False
        Me.cboSubCategory.Size = New System.Drawing.Size(362, 21)
        Me.cboSubCategory.TabIndex = 8
        Me.cboSubCategory.Type = TALMEBEX.Infrastructure.Control.AcceptedType.[String]
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Location = New System.Drawing.Point(12, 181)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(80, 23)
        Me.btnSelectAll.TabIndex = 9
        Me.btnSelectAll.Text = "Se&lect All"
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'btnSelectNone
        '
        Me.btnSelectNone.Location = New System.Drawing.Point(12, 210)
        Me.btnSelectNone.Name = "btnSelectNone"
        Me.btnSelectNone.Size = New System.Drawing.Size(80, 23)
        Me.btnSelectNone.TabIndex = 10
        Me.btnSelectNone.Text = "Select N&one"
        Me.btnSelectNone.UseVisualStyleBackColor = True
        '
        'grdDetail
        '
        Me.grdDetail.AddRowButton = Nothing
        Me.grdDetail.AllowUserToAddRows = False
        Me.grdDetail.AllowUserToDeleteRows = False
        Me.grdDetail.AllowUserToResizeColumns = False
        Me.grdDetail.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdDetail.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.grdDetail.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdDetail.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdDetail.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.grdDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdDetail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdQuantity, Me.grdUom, Me.grdDescription, Me.grdUpc, Me.grdCategory, Me.grdInclude})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdDetail.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdDetail.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdDetail.EnableHeadersVisualStyles = False
        Me.grdDetail.GridColor = System.Drawing.SystemColors.Control
        Me.grdDetail.Location = New System.Drawing.Point(98, 201)
        Me.grdDetail.MultiSelect = False
        Me.grdDetail.Name = "grdDetail"
        Me.grdDetail.RemoveRowButton = Nothing
        Me.grdDetail.RowEditing = -1
        Me.grdDetail.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdDetail.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdDetail.RowHeadersWidth = 21
        Me.grdDetail.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdDetail.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.grdDetail.RowValid = True
        Me.grdDetail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdDetail.Size = New System.Drawing.Size(695, 244)
        Me.grdDetail.TabIndex = 12
        '
        'grdQuantity
        '
        Me.grdQuantity.Frozen = True
        Me.grdQuantity.HeaderText = "Qty"
        Me.grdQuantity.MaxInputLength = 99
        Me.grdQuantity.Name = "grdQuantity"
        Me.grdQuantity.ReadOnly = True
        '
        'grdUom
        '
        Me.grdUom.FillWeight = 95.0!
        Me.grdUom.HeaderText = "UOM"
        Me.grdUom.Name = "grdUom"
        Me.grdUom.ReadOnly = True
        Me.grdUom.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdUom.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdUom.Width = 95
        '
        'grdDescription
        '
        Me.grdDescription.HeaderText = "Description"
        Me.grdDescription.Name = "grdDescription"
        Me.grdDescription.ReadOnly = True
        '
        'grdUpc
        '
        Me.grdUpc.HeaderText = "UPC"
        Me.grdUpc.Name = "grdUpc"
        Me.grdUpc.ReadOnly = True
        '
        'grdCategory
        '
        Me.grdCategory.HeaderText = "Category"
        Me.grdCategory.Name = "grdCategory"
        Me.grdCategory.ReadOnly = True
        '
        'grdInclude
        '
        Me.grdInclude.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.grdInclude.HeaderText = "Include"
        Me.grdInclude.MinimumWidth = 40
        Me.grdInclude.Name = "grdInclude"
        '
        'cboCategory
        '
        Me.cboCategory.AllowNull = False
        Me.cboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategory.FormattingEnabled = True
        Me.cboCategory.Location = New System.Drawing.Point(292, 117)
        Me.cboCategory.MyActiveList = Nothing
        Me.cboCategory.MyList = Nothing
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.ReadOnly = False
        Me.cboCategory.Size = New System.Drawing.Size(362, 21)
        Me.cboCategory.TabIndex = 6
        Me.cboCategory.Type = TALMEBEX.Infrastructure.Control.AcceptedType.[String]
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'bsSubcategory
        '
        Me.bsSubcategory.DataSource = Me.bsCategory
        '
        'Survey_List
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.cboCategory)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.lblGrid1)
        Me.Controls.Add(Me.grdDetail)
        Me.Controls.Add(Me.btnSelectNone)
        Me.Controls.Add(Me.btnSelectAll)
        Me.Controls.Add(Me.cboSubCategory)
        Me.Controls.Add(Me.chkDuplicate)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblSubCategory)
        Me.Controls.Add(Me.lblName)
        Me.HeaderText = "Survey List"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Survey_List_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "Survey_List"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
        Me.Controls.SetChildIndex(Me.lblName, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblSubCategory, 0)
        Me.Controls.SetChildIndex(Me.txtName, 0)
        Me.Controls.SetChildIndex(Me.chkDuplicate, 0)
        Me.Controls.SetChildIndex(Me.cboSubCategory, 0)
        Me.Controls.SetChildIndex(Me.btnSelectAll, 0)
        Me.Controls.SetChildIndex(Me.btnSelectNone, 0)
        Me.Controls.SetChildIndex(Me.grdDetail, 0)
        Me.Controls.SetChildIndex(Me.lblGrid1, 0)
        Me.Controls.SetChildIndex(Me.lblCategory, 0)
        Me.Controls.SetChildIndex(Me.cboCategory, 0)
        CType(Me.grdDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsSurveyList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsCategory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsSubcategory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblSubCategory As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents chkDuplicate As TALMEBEX.Infrastructure.Control.ToggleCheckBox
    Friend WithEvents cboSubCategory As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnSelectNone As System.Windows.Forms.Button
    Friend WithEvents grdDetail As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents lblGrid1 As System.Windows.Forms.Label
    Friend WithEvents bsSurveyList As System.Windows.Forms.BindingSource
    Friend WithEvents cboCategory As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents bsDetail As System.Windows.Forms.BindingSource
    Friend WithEvents grdQuantity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdUom As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents grdDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdUpc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCategory As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdInclude As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents bsCategory As System.Windows.Forms.BindingSource
    Friend WithEvents bsSubcategory As System.Windows.Forms.BindingSource
End Class
