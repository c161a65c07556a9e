<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Risk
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
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.extBase = New TALMEBEX.Infrastructure.Control.WICExtender()
        Me.lblGrid1 = New System.Windows.Forms.Label()
        Me.btnAddRisk = New System.Windows.Forms.Button()
        Me.btnRemoveRisk = New System.Windows.Forms.Button()
        Me.grdRisk = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.grdEffectiveDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdRiskEndDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdRiskType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.grdInvestigationId = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.grdInvestigationStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdInvestigationClosedDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.bsVendor = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsRisk = New System.Windows.Forms.BindingSource(Me.components)
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        CType(Me.grdRisk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsRisk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'extBase
        '
        Me.extBase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.Visible = False
        Me.extBase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.Visible = False
        Me.extBase.SetCanBeNegative(Me.txtFocus, False)
        Me.extBase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.extBase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.AlphaNumeric)
        '
        'lblGrid1
        '
        Me.lblGrid1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid1.Location = New System.Drawing.Point(12, 103)
        Me.lblGrid1.Name = "lblGrid1"
        Me.extBase.SetRequired(Me.lblGrid1, False)
        Me.lblGrid1.Size = New System.Drawing.Size(776, 20)
        Me.lblGrid1.TabIndex = 402
        Me.lblGrid1.Text = "Risks"
        Me.lblGrid1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAddRisk
        '
        Me.btnAddRisk.Location = New System.Drawing.Point(12, 48)
        Me.btnAddRisk.Name = "btnAddRisk"
        Me.btnAddRisk.Size = New System.Drawing.Size(80, 23)
        Me.btnAddRisk.TabIndex = 2
        Me.btnAddRisk.Text = "&Add Row"
        Me.btnAddRisk.UseVisualStyleBackColor = True
        '
        'btnRemoveRisk
        '
        Me.btnRemoveRisk.Location = New System.Drawing.Point(12, 77)
        Me.btnRemoveRisk.Name = "btnRemoveRisk"
        Me.btnRemoveRisk.Size = New System.Drawing.Size(80, 23)
        Me.btnRemoveRisk.TabIndex = 3
        Me.btnRemoveRisk.Text = "&Remove Row"
        Me.btnRemoveRisk.UseVisualStyleBackColor = True
        '
        'grdRisk
        '
        Me.grdRisk.AddRowButton = Nothing
        Me.grdRisk.AllowUserToAddRows = False
        Me.grdRisk.AllowUserToDeleteRows = False
        Me.grdRisk.AllowUserToResizeColumns = False
        Me.grdRisk.AllowUserToResizeRows = False
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdRisk.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle15
        Me.grdRisk.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdRisk.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdRisk.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.grdRisk.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdRisk.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdEffectiveDate, Me.grdRiskEndDate, Me.grdRiskType, Me.grdInvestigationId, Me.grdInvestigationStatus, Me.grdInvestigationClosedDate})
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdRisk.DefaultCellStyle = DataGridViewCellStyle17
        Me.grdRisk.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdRisk.EnableHeadersVisualStyles = False
        Me.grdRisk.GridColor = System.Drawing.SystemColors.Control
        Me.grdRisk.Location = New System.Drawing.Point(12, 122)
        Me.grdRisk.MultiSelect = False
        Me.grdRisk.Name = "grdRisk"
        Me.grdRisk.RemoveRowButton = Nothing
        Me.grdRisk.RowEditing = -1
        Me.grdRisk.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdRisk.RowHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.grdRisk.RowHeadersWidth = 21
        Me.grdRisk.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdRisk.RowsDefaultCellStyle = DataGridViewCellStyle19
        Me.grdRisk.RowValid = True
        Me.grdRisk.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdRisk.Size = New System.Drawing.Size(776, 277)
        Me.grdRisk.TabIndex = 5
        '
        'grdEffectiveDate
        '
        Me.grdEffectiveDate.CustomFormat = "MM/dd/yyyy"
        Me.grdEffectiveDate.Frozen = True
        Me.grdEffectiveDate.HeaderText = "Effective Date"
        Me.grdEffectiveDate.Name = "grdEffectiveDate"
        Me.grdEffectiveDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdEffectiveDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'grdRiskEndDate
        '
        Me.grdRiskEndDate.CustomFormat = "MM/dd/yyyy"
        Me.grdRiskEndDate.HeaderText = "Risk End Date"
        Me.grdRiskEndDate.Name = "grdRiskEndDate"
        Me.grdRiskEndDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdRiskEndDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'grdRiskType
        '
        Me.grdRiskType.HeaderText = "Risk Type"
        Me.grdRiskType.Name = "grdRiskType"
        Me.grdRiskType.Width = 137
        '
        'grdInvestigationId
        '
        Me.grdInvestigationId.HeaderText = "Investigation Date"
        Me.grdInvestigationId.Name = "grdInvestigationId"
        Me.grdInvestigationId.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdInvestigationId.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdInvestigationId.Width = 110
        '
        'grdInvestigationStatus
        '
        Me.grdInvestigationStatus.HeaderText = "Investigation Status"
        Me.grdInvestigationStatus.Name = "grdInvestigationStatus"
        Me.grdInvestigationStatus.ReadOnly = True
        Me.grdInvestigationStatus.Width = 130
        '
        'grdInvestigationClosedDate
        '
        Me.grdInvestigationClosedDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.grdInvestigationClosedDate.CustomFormat = "MM/dd/yyyy"
        Me.grdInvestigationClosedDate.HeaderText = "Investigation Closed Date"
        Me.grdInvestigationClosedDate.MinimumWidth = 40
        Me.grdInvestigationClosedDate.Name = "grdInvestigationClosedDate"
        Me.grdInvestigationClosedDate.ReadOnly = True
        Me.grdInvestigationClosedDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdInvestigationClosedDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'Risk
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.lblGrid1)
        Me.Controls.Add(Me.grdRisk)
        Me.Controls.Add(Me.btnRemoveRisk)
        Me.Controls.Add(Me.btnAddRisk)
        Me.HeaderText = "Risks"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Risks_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "Risk"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.btnAddRisk, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.btnRemoveRisk, 0)
        Me.Controls.SetChildIndex(Me.grdRisk, 0)
        Me.Controls.SetChildIndex(Me.lblGrid1, 0)
        CType(Me.grdRisk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsRisk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private extBase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents btnAddRisk As System.Windows.Forms.Button
    Friend WithEvents btnRemoveRisk As System.Windows.Forms.Button
    Friend WithEvents grdRisk As Infrastructure.Control.WICDataGridView
    Friend WithEvents lblGrid1 As System.Windows.Forms.Label
    Friend WithEvents bsVendor As System.Windows.Forms.BindingSource
    Friend WithEvents bsRisk As System.Windows.Forms.BindingSource
    Friend WithEvents grdEffectiveDate As Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdRiskEndDate As Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdRiskType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents grdInvestigationId As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents grdInvestigationStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdInvestigationClosedDate As Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
End Class
