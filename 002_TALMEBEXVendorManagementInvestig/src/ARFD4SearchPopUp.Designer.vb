<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ARFD4SearchPopUp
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
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.lblSearchValue = New System.Windows.Forms.Label()
        Me.grdD4 = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.colLocalTxnDtTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCardNr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colClaimedAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDiscountAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPaidAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMRC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTerminal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTraceNr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colARFFileName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.grdD4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Location = New System.Drawing.Point(12, 12)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(80, 13)
        Me.lblSearch.TabIndex = 0
        Me.lblSearch.Text = "PAN / Date:"
        '
        'lblSearchValue
        '
        Me.lblSearchValue.AutoSize = True
        Me.lblSearchValue.Location = New System.Drawing.Point(98, 12)
        Me.lblSearchValue.Name = "lblSearchValue"
        Me.lblSearchValue.Size = New System.Drawing.Size(0, 13)
        Me.lblSearchValue.TabIndex = 1
        '
        'grdD4
        '
        Me.grdD4.AllowUserToAddRows = False
        Me.grdD4.AllowUserToDeleteRows = False
        Me.grdD4.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLocalTxnDtTime, Me.colCardNr, Me.colClaimedAmt, Me.colDiscountAmt, Me.colPaidAmt, Me.colMRC, Me.colTerminal, Me.colTraceNr, Me.colARFFileName})
        Me.grdD4.Location = New System.Drawing.Point(12, 36)
        Me.grdD4.MultiSelect = False
        Me.grdD4.Name = "grdD4"
        Me.grdD4.ReadOnly = True
        Me.grdD4.RowHeadersVisible = False
        Me.grdD4.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdD4.Size = New System.Drawing.Size(776, 200)
        Me.grdD4.TabIndex = 2
        '
        'colLocalTxnDtTime
        '
        Me.colLocalTxnDtTime.DataPropertyName = "DisplayLocalTxnDtTime"
        Me.colLocalTxnDtTime.HeaderText = "Date/Time"
        Me.colLocalTxnDtTime.Name = "colLocalTxnDtTime"
        Me.colLocalTxnDtTime.ReadOnly = True
        Me.colLocalTxnDtTime.Width = 130
        '
        'colCardNr
        '
        Me.colCardNr.DataPropertyName = "DisplayCardNr"
        Me.colCardNr.HeaderText = "PAN"
        Me.colCardNr.Name = "colCardNr"
        Me.colCardNr.ReadOnly = True
        Me.colCardNr.Width = 130
        '
        'colClaimedAmt
        '
        Me.colClaimedAmt.DataPropertyName = "DisplayClaimedAmt"
        Me.colClaimedAmt.HeaderText = "Claim Amt"
        Me.colClaimedAmt.Name = "colClaimedAmt"
        Me.colClaimedAmt.ReadOnly = True
        Me.colClaimedAmt.Width = 70
        '
        'colDiscountAmt
        '
        Me.colDiscountAmt.DataPropertyName = "DisplayDiscountAmt"
        Me.colDiscountAmt.HeaderText = "Disc Amt"
        Me.colDiscountAmt.Name = "colDiscountAmt"
        Me.colDiscountAmt.ReadOnly = True
        Me.colDiscountAmt.Width = 70
        '
        'colPaidAmt
        '
        Me.colPaidAmt.DataPropertyName = "DisplayPaidAmt"
        Me.colPaidAmt.HeaderText = "Paid Amt"
        Me.colPaidAmt.Name = "colPaidAmt"
        Me.colPaidAmt.ReadOnly = True
        Me.colPaidAmt.Width = 70
        '
        'colMRC
        '
        Me.colMRC.DataPropertyName = "MRCCd"
        Me.colMRC.HeaderText = "MRC"
        Me.colMRC.Name = "colMRC"
        Me.colMRC.ReadOnly = True
        Me.colMRC.Width = 45
        '
        'colTerminal
        '
        Me.colTerminal.DataPropertyName = "Terminal"
        Me.colTerminal.HeaderText = "Terminal"
        Me.colTerminal.Name = "colTerminal"
        Me.colTerminal.ReadOnly = True
        Me.colTerminal.Width = 70
        '
        'colTraceNr
        '
        Me.colTraceNr.DataPropertyName = "DisplayTraceNr"
        Me.colTraceNr.HeaderText = "Trace"
        Me.colTraceNr.Name = "colTraceNr"
        Me.colTraceNr.ReadOnly = True
        Me.colTraceNr.Width = 60
        '
        'colARFFileName
        '
        Me.colARFFileName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colARFFileName.DataPropertyName = "ARFFileName"
        Me.colARFFileName.HeaderText = "File"
        Me.colARFFileName.Name = "colARFFileName"
        Me.colARFFileName.ReadOnly = True
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(632, 246)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(75, 23)
        Me.btnSelect.TabIndex = 3
        Me.btnSelect.Text = "Select"
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(713, 246)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'ARFD4SearchPopUp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 300)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.grdD4)
        Me.Controls.Add(Me.lblSearchValue)
        Me.Controls.Add(Me.lblSearch)
        Me.Name = "ARFD4SearchPopUp"
        Me.Text = "D4 Search"
        CType(Me.grdD4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents lblSearchValue As System.Windows.Forms.Label
    Friend WithEvents grdD4 As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents colLocalTxnDtTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCardNr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colClaimedAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDiscountAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPaidAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMRC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTerminal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTraceNr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colARFFileName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
