<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FoodWaiverPopup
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
        Me.btnAddRow = New System.Windows.Forms.Button()
        Me.btnRemoveRow = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grdFoodWaiver = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.colRecorded = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colWaiverType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBeginDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.colEndDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.colComment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bsFoodWaiver = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.grdFoodWaiver, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsFoodWaiver, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAddRow
        '
        Me.btnAddRow.Location = New System.Drawing.Point(12, 12)
        Me.btnAddRow.Name = "btnAddRow"
        Me.btnAddRow.Size = New System.Drawing.Size(80, 23)
        Me.btnAddRow.TabIndex = 0
        Me.btnAddRow.Text = "&Add Row"
        Me.btnAddRow.UseVisualStyleBackColor = True
        '
        'btnRemoveRow
        '
        Me.btnRemoveRow.Location = New System.Drawing.Point(98, 12)
        Me.btnRemoveRow.Name = "btnRemoveRow"
        Me.btnRemoveRow.Size = New System.Drawing.Size(80, 23)
        Me.btnRemoveRow.TabIndex = 1
        Me.btnRemoveRow.Text = "&Remove Row"
        Me.btnRemoveRow.UseVisualStyleBackColor = True
        '
        'grdFoodWaiver
        '
        Me.grdFoodWaiver.AllowUserToAddRows = False
        Me.grdFoodWaiver.AllowUserToDeleteRows = False
        Me.grdFoodWaiver.AllowUserToResizeRows = False
        Me.grdFoodWaiver.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdFoodWaiver.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colRecorded, Me.colWaiverType, Me.colBeginDate, Me.colEndDate, Me.colComment})
        Me.grdFoodWaiver.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdFoodWaiver.Location = New System.Drawing.Point(12, 41)
        Me.grdFoodWaiver.MultiSelect = False
        Me.grdFoodWaiver.Name = "grdFoodWaiver"
        Me.grdFoodWaiver.RowHeadersWidth = 21
        Me.grdFoodWaiver.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdFoodWaiver.Size = New System.Drawing.Size(616, 200)
        Me.grdFoodWaiver.TabIndex = 2
        '
        'colRecorded
        '
        Me.colRecorded.DataPropertyName = "RecordedDt"
        Me.colRecorded.DefaultCellStyle.Format = "MM/dd/yyyy"
        Me.colRecorded.HeaderText = "Recorded"
        Me.colRecorded.Name = "colRecorded"
        Me.colRecorded.ReadOnly = True
        Me.colRecorded.Width = 75
        '
        'colWaiverType
        '
        Me.colWaiverType.DataPropertyName = "WaiverType"
        Me.colWaiverType.HeaderText = "Type of Waiver"
        Me.colWaiverType.MaxInputLength = 4
        Me.colWaiverType.Name = "colWaiverType"
        Me.colWaiverType.Width = 90
        '
        'colBeginDate
        '
        Me.colBeginDate.CanBeNull = True
        Me.colBeginDate.CustomFormat = "MM/dd/yyyy"
        Me.colBeginDate.DataPropertyName = "BeginDtDisplay"
        Me.colBeginDate.HeaderText = "Begin Date"
        Me.colBeginDate.Name = "colBeginDate"
        Me.colBeginDate.Width = 90
        '
        'colEndDate
        '
        Me.colEndDate.CanBeNull = True
        Me.colEndDate.CustomFormat = "MM/dd/yyyy"
        Me.colEndDate.DataPropertyName = "EndDt"
        Me.colEndDate.HeaderText = "End Date"
        Me.colEndDate.Name = "colEndDate"
        Me.colEndDate.Width = 90
        '
        'colComment
        '
        Me.colComment.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colComment.DataPropertyName = "Comment"
        Me.colComment.HeaderText = "Comments"
        Me.colComment.Name = "colComment"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(548, 250)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'FoodWaiverPopup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(640, 300)
        Me.Controls.Add(Me.btnAddRow)
        Me.Controls.Add(Me.btnRemoveRow)
        Me.Controls.Add(Me.grdFoodWaiver)
        Me.Controls.Add(Me.btnClose)
        Me.Name = "FoodWaiverPopup"
        Me.lblModifiedUser.Visible = False
        Me.lblModifiedDate.Visible = False
        CType(Me.grdFoodWaiver, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsFoodWaiver, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAddRow As System.Windows.Forms.Button
    Friend WithEvents btnRemoveRow As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents grdFoodWaiver As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents colRecorded As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colWaiverType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBeginDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents colEndDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents colComment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bsFoodWaiver As System.Windows.Forms.BindingSource
End Class
