<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ARFE2Popup
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup

    'UserControl overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.bsE2 = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblE2Records = New System.Windows.Forms.Label
        Me.grdE2Records = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.colSeqNr = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColAdj = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colCategory = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSubcategory = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colUPCPLU = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colPurchasedUnits = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colClaimAmt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colPaidAmt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMRC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colAdjAmt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colItemDscAmt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblARFFileNameValue = New System.Windows.Forms.Label
        Me.lblARFFileName = New System.Windows.Forms.Label
        Me.lblPANValue = New System.Windows.Forms.Label
        Me.lblPAN = New System.Windows.Forms.Label
        Me.lblLocalTxnDtTimeValue = New System.Windows.Forms.Label
        Me.lblLocalTxnDtTime = New System.Windows.Forms.Label
        Me.lblMRCValue = New System.Windows.Forms.Label
        Me.lblMRC = New System.Windows.Forms.Label
        Me.lblClaimAmtValue = New System.Windows.Forms.Label
        Me.lblClaimAmt = New System.Windows.Forms.Label
        Me.lblDiscountAmtValue = New System.Windows.Forms.Label
        Me.lblDiscountAmt = New System.Windows.Forms.Label
        Me.lblPaidAmtValue = New System.Windows.Forms.Label
        Me.lblPaidAmt = New System.Windows.Forms.Label
        Me.lblTraceNumberValue = New System.Windows.Forms.Label
        Me.lblTraceNumber = New System.Windows.Forms.Label
        Me.lblRecSeqNrValue = New System.Windows.Forms.Label
        Me.lblRecSeqNr = New System.Windows.Forms.Label
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        Me.grpVendorAdjustment = New System.Windows.Forms.GroupBox
        Me.lblComment = New System.Windows.Forms.Label
        Me.txtCommentValue = New System.Windows.Forms.TextBox
        Me.txtMemo = New System.Windows.Forms.TextBox
        Me.lblMemo = New System.Windows.Forms.Label
        Me.cboMRCCode = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.lblMRCCode = New System.Windows.Forms.Label
        Me.txtAmountValue = New System.Windows.Forms.TextBox
        Me.lblAmount = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnCreateAdjust = New System.Windows.Forms.Button
        Me.btnCalcAdjust = New System.Windows.Forms.Button
        Me.bsVendorAdjustment = New System.Windows.Forms.BindingSource(Me.components)
        Me.extBase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        CType(Me.bsE2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdE2Records, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpVendorAdjustment.SuspendLayout()
        CType(Me.bsVendorAdjustment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Location = New System.Drawing.Point(224, 509)
        Me.extBase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extBase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.UseMnemonic = False
        '
        'lblModifiedDate
        '
        Me.lblModifiedDate.Location = New System.Drawing.Point(709, 509)
        Me.extBase.SetNeverResize(Me.lblModifiedDate, False)
        Me.extBase.SetRequired(Me.lblModifiedDate, False)
        Me.lblModifiedDate.UseMnemonic = False
        '
        'bsE2
        '
        Me.bsE2.DataMember = "cARFE2List"
        '
        'lblE2Records
        '
        Me.lblE2Records.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblE2Records.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblE2Records.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblE2Records.Location = New System.Drawing.Point(13, 102)
        Me.lblE2Records.Name = "lblE2Records"
        Me.extBase.SetNeverResize(Me.lblE2Records, False)
        Me.extBase.SetRequired(Me.lblE2Records, False)
        Me.lblE2Records.Size = New System.Drawing.Size(793, 20)
        Me.lblE2Records.TabIndex = 432
        Me.lblE2Records.Text = "UPC/PLU Purchases Details (E2)"
        Me.lblE2Records.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblE2Records.UseMnemonic = False
        '
        'grdE2Records
        '
        Me.grdE2Records.AddRowButton = Nothing
        Me.grdE2Records.AllowUserToAddRows = False
        Me.grdE2Records.AllowUserToDeleteRows = False
        Me.grdE2Records.AllowUserToResizeColumns = False
        Me.grdE2Records.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdE2Records.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdE2Records.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdE2Records.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdE2Records.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdE2Records.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdE2Records.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSeqNr, Me.ColAdj, Me.colCategory, Me.colSubcategory, Me.colUPCPLU, Me.colPurchasedUnits, Me.colClaimAmt, Me.colPaidAmt, Me.colMRC, Me.colAdjAmt, Me.colItemDscAmt})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdE2Records.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdE2Records.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdE2Records.EnableHeadersVisualStyles = False
        Me.grdE2Records.GridColor = System.Drawing.SystemColors.Control
        Me.grdE2Records.Location = New System.Drawing.Point(13, 122)
        Me.grdE2Records.MultiSelect = False
        Me.grdE2Records.Name = "grdE2Records"
        Me.grdE2Records.RemoveRowButton = Nothing
        Me.grdE2Records.RowEditing = -1
        Me.grdE2Records.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdE2Records.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdE2Records.RowHeadersWidth = 21
        Me.grdE2Records.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdE2Records.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdE2Records.RowValid = True
        Me.grdE2Records.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdE2Records.Size = New System.Drawing.Size(793, 133)
        Me.grdE2Records.TabIndex = 433
        '
        'colSeqNr
        '
        Me.colSeqNr.DataPropertyName = "OrigAddSeqNr"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colSeqNr.DefaultCellStyle = DataGridViewCellStyle6
        Me.colSeqNr.Frozen = True
        Me.colSeqNr.HeaderText = "Seq"
        Me.colSeqNr.Name = "colSeqNr"
        Me.colSeqNr.ReadOnly = True
        Me.colSeqNr.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSeqNr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colSeqNr.Width = 33
        '
        'ColAdj
        '
        Me.ColAdj.DataPropertyName = "IncludeVenAdjIn"
        Me.ColAdj.HeaderText = "Adj"
        Me.ColAdj.Name = "ColAdj"
        Me.ColAdj.ReadOnly = True
        Me.ColAdj.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColAdj.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColAdj.Width = 37
        '
        'colCategory
        '
        Me.colCategory.DataPropertyName = "DisplayFoodCategoryDescription"
        Me.colCategory.HeaderText = "Category"
        Me.colCategory.Name = "colCategory"
        Me.colCategory.ReadOnly = True
        Me.colCategory.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCategory.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colCategory.Width = 80
        '
        'colSubcategory
        '
        Me.colSubcategory.DataPropertyName = "DisplayFoodSubcategoryDescription"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colSubcategory.DefaultCellStyle = DataGridViewCellStyle7
        Me.colSubcategory.HeaderText = "Subcategory"
        Me.colSubcategory.Name = "colSubcategory"
        Me.colSubcategory.ReadOnly = True
        Me.colSubcategory.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSubcategory.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colSubcategory.Width = 95
        '
        'colUPCPLU
        '
        Me.colUPCPLU.DataPropertyName = "UPCPLUDesc"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colUPCPLU.DefaultCellStyle = DataGridViewCellStyle8
        Me.colUPCPLU.HeaderText = "UPC/PLU"
        Me.colUPCPLU.Name = "colUPCPLU"
        Me.colUPCPLU.ReadOnly = True
        Me.colUPCPLU.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colUPCPLU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colUPCPLU.Width = 135
        '
        'colPurchasedUnits
        '
        Me.colPurchasedUnits.DataPropertyName = "DisplayPurchasedUnits"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colPurchasedUnits.DefaultCellStyle = DataGridViewCellStyle9
        Me.colPurchasedUnits.HeaderText = "Units"
        Me.colPurchasedUnits.Name = "colPurchasedUnits"
        Me.colPurchasedUnits.ReadOnly = True
        Me.colPurchasedUnits.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPurchasedUnits.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colPurchasedUnits.Width = 50
        '
        'colClaimAmt
        '
        Me.colClaimAmt.DataPropertyName = "DisplayClaimedAmt"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colClaimAmt.DefaultCellStyle = DataGridViewCellStyle10
        Me.colClaimAmt.HeaderText = "Clm Amt"
        Me.colClaimAmt.Name = "colClaimAmt"
        Me.colClaimAmt.ReadOnly = True
        Me.colClaimAmt.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colClaimAmt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colClaimAmt.Width = 70
        '
        'colPaidAmt
        '
        Me.colPaidAmt.DataPropertyName = "DisplayPaidAmt"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colPaidAmt.DefaultCellStyle = DataGridViewCellStyle11
        Me.colPaidAmt.HeaderText = "Paid Amt"
        Me.colPaidAmt.Name = "colPaidAmt"
        Me.colPaidAmt.ReadOnly = True
        Me.colPaidAmt.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPaidAmt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colPaidAmt.Width = 70
        '
        'colMRC
        '
        Me.colMRC.DataPropertyName = "MRCCd"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colMRC.DefaultCellStyle = DataGridViewCellStyle12
        Me.colMRC.HeaderText = "MRC"
        Me.colMRC.Name = "colMRC"
        Me.colMRC.ReadOnly = True
        Me.colMRC.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colMRC.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colMRC.Width = 50
        '
        'colAdjAmt
        '
        Me.colAdjAmt.DataPropertyName = "DisplayAdjAmt"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colAdjAmt.DefaultCellStyle = DataGridViewCellStyle13
        Me.colAdjAmt.HeaderText = "Adj Amt"
        Me.colAdjAmt.Name = "colAdjAmt"
        Me.colAdjAmt.ReadOnly = True
        Me.colAdjAmt.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAdjAmt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colAdjAmt.Width = 75
        '
        'colItemDscAmt
        '
        Me.colItemDscAmt.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colItemDscAmt.DataPropertyName = "DisplayItemDiscountAmt"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colItemDscAmt.DefaultCellStyle = DataGridViewCellStyle14
        Me.colItemDscAmt.HeaderText = "Item Dsc"
        Me.colItemDscAmt.MinimumWidth = 75
        Me.colItemDscAmt.Name = "colItemDscAmt"
        Me.colItemDscAmt.ReadOnly = True
        Me.colItemDscAmt.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colItemDscAmt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'lblARFFileNameValue
        '
        Me.lblARFFileNameValue.Location = New System.Drawing.Point(180, 7)
        Me.lblARFFileNameValue.Name = "lblARFFileNameValue"
        Me.extBase.SetNeverResize(Me.lblARFFileNameValue, False)
        Me.extBase.SetRequired(Me.lblARFFileNameValue, False)
        Me.lblARFFileNameValue.Size = New System.Drawing.Size(153, 13)
        Me.lblARFFileNameValue.TabIndex = 435
        Me.lblARFFileNameValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblARFFileNameValue.UseMnemonic = False
        '
        'lblARFFileName
        '
        Me.lblARFFileName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblARFFileName.Location = New System.Drawing.Point(25, 7)
        Me.lblARFFileName.Name = "lblARFFileName"
        Me.extBase.SetNeverResize(Me.lblARFFileName, False)
        Me.extBase.SetRequired(Me.lblARFFileName, False)
        Me.lblARFFileName.Size = New System.Drawing.Size(149, 13)
        Me.lblARFFileName.TabIndex = 434
        Me.lblARFFileName.Text = "ARF File Name:"
        Me.lblARFFileName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblARFFileName.UseMnemonic = False
        '
        'lblPANValue
        '
        Me.lblPANValue.Location = New System.Drawing.Point(180, 24)
        Me.lblPANValue.Name = "lblPANValue"
        Me.extBase.SetNeverResize(Me.lblPANValue, False)
        Me.extBase.SetRequired(Me.lblPANValue, False)
        Me.lblPANValue.Size = New System.Drawing.Size(153, 13)
        Me.lblPANValue.TabIndex = 437
        Me.lblPANValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPANValue.UseMnemonic = False
        '
        'lblPAN
        '
        Me.lblPAN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPAN.Location = New System.Drawing.Point(25, 24)
        Me.lblPAN.Name = "lblPAN"
        Me.extBase.SetNeverResize(Me.lblPAN, False)
        Me.extBase.SetRequired(Me.lblPAN, False)
        Me.lblPAN.Size = New System.Drawing.Size(149, 13)
        Me.lblPAN.TabIndex = 436
        Me.lblPAN.Text = "PAN:"
        Me.lblPAN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPAN.UseMnemonic = False
        '
        'lblLocalTxnDtTimeValue
        '
        Me.lblLocalTxnDtTimeValue.Location = New System.Drawing.Point(180, 42)
        Me.lblLocalTxnDtTimeValue.Name = "lblLocalTxnDtTimeValue"
        Me.extBase.SetNeverResize(Me.lblLocalTxnDtTimeValue, False)
        Me.extBase.SetRequired(Me.lblLocalTxnDtTimeValue, False)
        Me.lblLocalTxnDtTimeValue.Size = New System.Drawing.Size(185, 13)
        Me.lblLocalTxnDtTimeValue.TabIndex = 439
        Me.lblLocalTxnDtTimeValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLocalTxnDtTimeValue.UseMnemonic = False
        '
        'lblLocalTxnDtTime
        '
        Me.lblLocalTxnDtTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLocalTxnDtTime.Location = New System.Drawing.Point(22, 42)
        Me.lblLocalTxnDtTime.Name = "lblLocalTxnDtTime"
        Me.extBase.SetNeverResize(Me.lblLocalTxnDtTime, False)
        Me.extBase.SetRequired(Me.lblLocalTxnDtTime, False)
        Me.lblLocalTxnDtTime.Size = New System.Drawing.Size(152, 13)
        Me.lblLocalTxnDtTime.TabIndex = 438
        Me.lblLocalTxnDtTime.Text = "Local Transaction Date / Time:"
        Me.lblLocalTxnDtTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblLocalTxnDtTime.UseMnemonic = False
        '
        'lblMRCValue
        '
        Me.lblMRCValue.Location = New System.Drawing.Point(180, 61)
        Me.lblMRCValue.Name = "lblMRCValue"
        Me.extBase.SetNeverResize(Me.lblMRCValue, False)
        Me.extBase.SetRequired(Me.lblMRCValue, False)
        Me.lblMRCValue.Size = New System.Drawing.Size(185, 13)
        Me.lblMRCValue.TabIndex = 441
        Me.lblMRCValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMRCValue.UseMnemonic = False
        '
        'lblMRC
        '
        Me.lblMRC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMRC.Location = New System.Drawing.Point(22, 61)
        Me.lblMRC.Name = "lblMRC"
        Me.extBase.SetNeverResize(Me.lblMRC, False)
        Me.extBase.SetRequired(Me.lblMRC, False)
        Me.lblMRC.Size = New System.Drawing.Size(152, 13)
        Me.lblMRC.TabIndex = 440
        Me.lblMRC.Text = "MRC:"
        Me.lblMRC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMRC.UseMnemonic = False
        '
        'lblClaimAmtValue
        '
        Me.lblClaimAmtValue.Location = New System.Drawing.Point(515, 7)
        Me.lblClaimAmtValue.Name = "lblClaimAmtValue"
        Me.extBase.SetNeverResize(Me.lblClaimAmtValue, False)
        Me.extBase.SetRequired(Me.lblClaimAmtValue, False)
        Me.lblClaimAmtValue.Size = New System.Drawing.Size(153, 13)
        Me.lblClaimAmtValue.TabIndex = 443
        Me.lblClaimAmtValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblClaimAmtValue.UseMnemonic = False
        '
        'lblClaimAmt
        '
        Me.lblClaimAmt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblClaimAmt.Location = New System.Drawing.Point(360, 7)
        Me.lblClaimAmt.Name = "lblClaimAmt"
        Me.extBase.SetNeverResize(Me.lblClaimAmt, False)
        Me.extBase.SetRequired(Me.lblClaimAmt, False)
        Me.lblClaimAmt.Size = New System.Drawing.Size(149, 13)
        Me.lblClaimAmt.TabIndex = 442
        Me.lblClaimAmt.Text = "Claim Amount:"
        Me.lblClaimAmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblClaimAmt.UseMnemonic = False
        '
        'lblDiscountAmtValue
        '
        Me.lblDiscountAmtValue.Location = New System.Drawing.Point(515, 24)
        Me.lblDiscountAmtValue.Name = "lblDiscountAmtValue"
        Me.extBase.SetNeverResize(Me.lblDiscountAmtValue, False)
        Me.extBase.SetRequired(Me.lblDiscountAmtValue, False)
        Me.lblDiscountAmtValue.Size = New System.Drawing.Size(153, 13)
        Me.lblDiscountAmtValue.TabIndex = 445
        Me.lblDiscountAmtValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDiscountAmtValue.UseMnemonic = False
        '
        'lblDiscountAmt
        '
        Me.lblDiscountAmt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDiscountAmt.Location = New System.Drawing.Point(360, 24)
        Me.lblDiscountAmt.Name = "lblDiscountAmt"
        Me.extBase.SetNeverResize(Me.lblDiscountAmt, False)
        Me.extBase.SetRequired(Me.lblDiscountAmt, False)
        Me.lblDiscountAmt.Size = New System.Drawing.Size(149, 13)
        Me.lblDiscountAmt.TabIndex = 444
        Me.lblDiscountAmt.Text = "Discount Amount:"
        Me.lblDiscountAmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDiscountAmt.UseMnemonic = False
        '
        'lblPaidAmtValue
        '
        Me.lblPaidAmtValue.Location = New System.Drawing.Point(515, 42)
        Me.lblPaidAmtValue.Name = "lblPaidAmtValue"
        Me.extBase.SetNeverResize(Me.lblPaidAmtValue, False)
        Me.extBase.SetRequired(Me.lblPaidAmtValue, False)
        Me.lblPaidAmtValue.Size = New System.Drawing.Size(153, 13)
        Me.lblPaidAmtValue.TabIndex = 447
        Me.lblPaidAmtValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPaidAmtValue.UseMnemonic = False
        '
        'lblPaidAmt
        '
        Me.lblPaidAmt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPaidAmt.Location = New System.Drawing.Point(360, 42)
        Me.lblPaidAmt.Name = "lblPaidAmt"
        Me.extBase.SetNeverResize(Me.lblPaidAmt, False)
        Me.extBase.SetRequired(Me.lblPaidAmt, False)
        Me.lblPaidAmt.Size = New System.Drawing.Size(149, 13)
        Me.lblPaidAmt.TabIndex = 446
        Me.lblPaidAmt.Text = "Paid Amount:"
        Me.lblPaidAmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPaidAmt.UseMnemonic = False
        '
        'lblTraceNumberValue
        '
        Me.lblTraceNumberValue.Location = New System.Drawing.Point(515, 61)
        Me.lblTraceNumberValue.Name = "lblTraceNumberValue"
        Me.extBase.SetNeverResize(Me.lblTraceNumberValue, False)
        Me.extBase.SetRequired(Me.lblTraceNumberValue, False)
        Me.lblTraceNumberValue.Size = New System.Drawing.Size(153, 13)
        Me.lblTraceNumberValue.TabIndex = 449
        Me.lblTraceNumberValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTraceNumberValue.UseMnemonic = False
        '
        'lblTraceNumber
        '
        Me.lblTraceNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTraceNumber.Location = New System.Drawing.Point(360, 61)
        Me.lblTraceNumber.Name = "lblTraceNumber"
        Me.extBase.SetNeverResize(Me.lblTraceNumber, False)
        Me.extBase.SetRequired(Me.lblTraceNumber, False)
        Me.lblTraceNumber.Size = New System.Drawing.Size(149, 13)
        Me.lblTraceNumber.TabIndex = 448
        Me.lblTraceNumber.Text = "Trace Number:"
        Me.lblTraceNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTraceNumber.UseMnemonic = False
        '
        'lblRecSeqNrValue
        '
        Me.lblRecSeqNrValue.Location = New System.Drawing.Point(515, 79)
        Me.lblRecSeqNrValue.Name = "lblRecSeqNrValue"
        Me.extBase.SetNeverResize(Me.lblRecSeqNrValue, False)
        Me.extBase.SetRequired(Me.lblRecSeqNrValue, False)
        Me.lblRecSeqNrValue.Size = New System.Drawing.Size(153, 13)
        Me.lblRecSeqNrValue.TabIndex = 451
        Me.lblRecSeqNrValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRecSeqNrValue.UseMnemonic = False
        '
        'lblRecSeqNr
        '
        Me.lblRecSeqNr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRecSeqNr.Location = New System.Drawing.Point(360, 79)
        Me.lblRecSeqNr.Name = "lblRecSeqNr"
        Me.extBase.SetNeverResize(Me.lblRecSeqNr, False)
        Me.extBase.SetRequired(Me.lblRecSeqNr, False)
        Me.lblRecSeqNr.Size = New System.Drawing.Size(149, 13)
        Me.lblRecSeqNr.TabIndex = 450
        Me.lblRecSeqNr.Text = "Record Seq Nr:"
        Me.lblRecSeqNr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRecSeqNr.UseMnemonic = False
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'grpVendorAdjustment
        '
        Me.grpVendorAdjustment.Controls.Add(Me.lblComment)
        Me.grpVendorAdjustment.Controls.Add(Me.txtCommentValue)
        Me.grpVendorAdjustment.Controls.Add(Me.txtMemo)
        Me.grpVendorAdjustment.Controls.Add(Me.lblMemo)
        Me.grpVendorAdjustment.Controls.Add(Me.cboMRCCode)
        Me.grpVendorAdjustment.Controls.Add(Me.lblMRCCode)
        Me.grpVendorAdjustment.Controls.Add(Me.txtAmountValue)
        Me.grpVendorAdjustment.Controls.Add(Me.lblAmount)
        Me.grpVendorAdjustment.Controls.Add(Me.txtDescription)
        Me.grpVendorAdjustment.Controls.Add(Me.lblDescription)
        Me.grpVendorAdjustment.Location = New System.Drawing.Point(89, 260)
        Me.grpVendorAdjustment.Name = "grpVendorAdjustment"
        Me.grpVendorAdjustment.Size = New System.Drawing.Size(574, 203)
        Me.grpVendorAdjustment.TabIndex = 452
        Me.grpVendorAdjustment.TabStop = False
        Me.grpVendorAdjustment.Text = "Vendor Adjustment Work Area"
        '
        'lblComment
        '
        Me.lblComment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblComment.Location = New System.Drawing.Point(64, 124)
        Me.lblComment.Name = "lblComment"
        Me.extBase.SetNeverResize(Me.lblComment, False)
        Me.extBase.SetRequired(Me.lblComment, False)
        Me.lblComment.Size = New System.Drawing.Size(108, 13)
        Me.lblComment.TabIndex = 470
        Me.lblComment.Text = "Comment"
        Me.lblComment.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblComment.UseMnemonic = False
        '
        'txtCommentValue
        '
        Me.extBase.SetCanBeNegative(Me.txtCommentValue, False)
        Me.extBase.SetIntegerLength(Me.txtCommentValue, CType(0, Byte))
        Me.txtCommentValue.Location = New System.Drawing.Point(183, 125)
        Me.txtCommentValue.MaxLength = 500
        Me.txtCommentValue.Multiline = True
        Me.txtCommentValue.Name = "txtCommentValue"
        Me.txtCommentValue.ReadOnly = True
        Me.txtCommentValue.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCommentValue.Size = New System.Drawing.Size(373, 67)
        Me.txtCommentValue.TabIndex = 466
        Me.extBase.SetValueType(Me.txtCommentValue, TALMEBEX.Infrastructure.Control.AcceptedType.StringType)
        '
        'txtMemo
        '
        Me.extBase.SetCanBeNegative(Me.txtMemo, False)
        Me.extBase.SetIntegerLength(Me.txtMemo, CType(0, Byte))
        Me.txtMemo.Location = New System.Drawing.Point(182, 95)
        Me.txtMemo.MaxLength = 44
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.ReadOnly = True
        Me.txtMemo.Size = New System.Drawing.Size(374, 20)
        Me.txtMemo.TabIndex = 465
        Me.extBase.SetValueType(Me.txtMemo, TALMEBEX.Infrastructure.Control.AcceptedType.StringType)
        '
        'lblMemo
        '
        Me.lblMemo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMemo.Location = New System.Drawing.Point(68, 98)
        Me.lblMemo.Name = "lblMemo"
        Me.extBase.SetNeverResize(Me.lblMemo, False)
        Me.extBase.SetRequired(Me.lblMemo, False)
        Me.lblMemo.Size = New System.Drawing.Size(108, 13)
        Me.lblMemo.TabIndex = 469
        Me.lblMemo.Text = "Memo (to Vendor)"
        Me.lblMemo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblMemo.UseMnemonic = False
        '
        'cboMRCCode
        '
        Me.cboMRCCode.AllowNull = True
        Me.cboMRCCode.BackColor = System.Drawing.SystemColors.Control
        Me.cboMRCCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMRCCode.FormattingEnabled = True
        Me.cboMRCCode.Location = New System.Drawing.Point(182, 67)
        Me.cboMRCCode.MyActiveList = Nothing
        Me.cboMRCCode.MyList = Nothing
        Me.cboMRCCode.Name = "cboMRCCode"
        Me.cboMRCCode.ReadOnly = True
        Me.cboMRCCode.Size = New System.Drawing.Size(373, 21)
        Me.cboMRCCode.TabIndex = 461
        Me.cboMRCCode.TabStop = False
        Me.cboMRCCode.Type = TALMEBEX.Infrastructure.Control.AcceptedType.StringType
        '
        'lblMRCCode
        '
        Me.lblMRCCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMRCCode.Location = New System.Drawing.Point(66, 71)
        Me.lblMRCCode.Name = "lblMRCCode"
        Me.extBase.SetNeverResize(Me.lblMRCCode, False)
        Me.extBase.SetRequired(Me.lblMRCCode, False)
        Me.lblMRCCode.Size = New System.Drawing.Size(108, 13)
        Me.lblMRCCode.TabIndex = 464
        Me.lblMRCCode.Text = "MRC Code"
        Me.lblMRCCode.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblMRCCode.UseMnemonic = False
        '
        'txtAmountValue
        '
        Me.extBase.SetCanBeNegative(Me.txtAmountValue, False)
        Me.extBase.SetIntegerLength(Me.txtAmountValue, CType(10, Byte))
        Me.txtAmountValue.Location = New System.Drawing.Point(182, 40)
        Me.txtAmountValue.MaxLength = 13
        Me.txtAmountValue.Name = "txtAmountValue"
        Me.txtAmountValue.ReadOnly = True
        Me.txtAmountValue.Size = New System.Drawing.Size(136, 20)
        Me.txtAmountValue.TabIndex = 460
        Me.extBase.SetValueType(Me.txtAmountValue, TALMEBEX.Infrastructure.Control.AcceptedType.MoneyType)
        '
        'lblAmount
        '
        Me.lblAmount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAmount.Location = New System.Drawing.Point(67, 44)
        Me.lblAmount.Name = "lblAmount"
        Me.extBase.SetNeverResize(Me.lblAmount, False)
        Me.extBase.SetRequired(Me.lblAmount, False)
        Me.lblAmount.Size = New System.Drawing.Size(108, 13)
        Me.lblAmount.TabIndex = 463
        Me.lblAmount.Text = "Adjustment Amount"
        Me.lblAmount.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblAmount.UseMnemonic = False
        '
        'txtDescription
        '
        Me.extBase.SetCanBeNegative(Me.txtDescription, False)
        Me.extBase.SetIntegerLength(Me.txtDescription, CType(0, Byte))
        Me.txtDescription.Location = New System.Drawing.Point(182, 15)
        Me.txtDescription.MaxLength = 50
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.Size = New System.Drawing.Size(373, 20)
        Me.txtDescription.TabIndex = 459
        Me.extBase.SetValueType(Me.txtDescription, TALMEBEX.Infrastructure.Control.AcceptedType.StringType)
        '
        'lblDescription
        '
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(67, 17)
        Me.lblDescription.Name = "lblDescription"
        Me.extBase.SetNeverResize(Me.lblDescription, False)
        Me.extBase.SetRequired(Me.lblDescription, False)
        Me.lblDescription.Size = New System.Drawing.Size(108, 13)
        Me.lblDescription.TabIndex = 462
        Me.lblDescription.Text = "Description"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDescription.UseMnemonic = False
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(470, 466)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 470
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnCreateAdjust
        '
        Me.btnCreateAdjust.Enabled = False
        Me.btnCreateAdjust.Location = New System.Drawing.Point(370, 466)
        Me.btnCreateAdjust.Name = "btnCreateAdjust"
        Me.btnCreateAdjust.Size = New System.Drawing.Size(94, 23)
        Me.btnCreateAdjust.TabIndex = 469
        Me.btnCreateAdjust.Text = "Create &Adjust"
        Me.btnCreateAdjust.UseVisualStyleBackColor = True
        '
        'btnCalcAdjust
        '
        Me.btnCalcAdjust.Enabled = False
        Me.btnCalcAdjust.Location = New System.Drawing.Point(268, 465)
        Me.btnCalcAdjust.Name = "btnCalcAdjust"
        Me.btnCalcAdjust.Size = New System.Drawing.Size(94, 23)
        Me.btnCalcAdjust.TabIndex = 471
        Me.btnCalcAdjust.Text = "Ca&lc Adjust"
        Me.btnCalcAdjust.UseVisualStyleBackColor = True
        '
        'ARFE2Popup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(818, 554)
        Me.Controls.Add(Me.btnCalcAdjust)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnCreateAdjust)
        Me.Controls.Add(Me.lblRecSeqNrValue)
        Me.Controls.Add(Me.lblRecSeqNr)
        Me.Controls.Add(Me.lblTraceNumberValue)
        Me.Controls.Add(Me.grpVendorAdjustment)
        Me.Controls.Add(Me.lblTraceNumber)
        Me.Controls.Add(Me.lblPaidAmtValue)
        Me.Controls.Add(Me.lblPaidAmt)
        Me.Controls.Add(Me.lblDiscountAmtValue)
        Me.Controls.Add(Me.lblDiscountAmt)
        Me.Controls.Add(Me.lblClaimAmtValue)
        Me.Controls.Add(Me.lblClaimAmt)
        Me.Controls.Add(Me.lblMRCValue)
        Me.Controls.Add(Me.lblMRC)
        Me.Controls.Add(Me.lblLocalTxnDtTimeValue)
        Me.Controls.Add(Me.lblLocalTxnDtTime)
        Me.Controls.Add(Me.lblPANValue)
        Me.Controls.Add(Me.lblPAN)
        Me.Controls.Add(Me.lblARFFileNameValue)
        Me.Controls.Add(Me.lblARFFileName)
        Me.Controls.Add(Me.lblE2Records)
        Me.Controls.Add(Me.grdE2Records)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/ARF_E2_Pop-Up_Window.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "ARFE2Popup"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Text = "ARF E2 Popup"
        Me.Controls.SetChildIndex(Me.grdE2Records, 0)
        Me.Controls.SetChildIndex(Me.lblE2Records, 0)
        Me.Controls.SetChildIndex(Me.lblARFFileName, 0)
        Me.Controls.SetChildIndex(Me.lblARFFileNameValue, 0)
        Me.Controls.SetChildIndex(Me.lblPAN, 0)
        Me.Controls.SetChildIndex(Me.lblPANValue, 0)
        Me.Controls.SetChildIndex(Me.lblLocalTxnDtTime, 0)
        Me.Controls.SetChildIndex(Me.lblLocalTxnDtTimeValue, 0)
        Me.Controls.SetChildIndex(Me.lblMRC, 0)
        Me.Controls.SetChildIndex(Me.lblMRCValue, 0)
        Me.Controls.SetChildIndex(Me.lblClaimAmt, 0)
        Me.Controls.SetChildIndex(Me.lblClaimAmtValue, 0)
        Me.Controls.SetChildIndex(Me.lblDiscountAmt, 0)
        Me.Controls.SetChildIndex(Me.lblDiscountAmtValue, 0)
        Me.Controls.SetChildIndex(Me.lblPaidAmt, 0)
        Me.Controls.SetChildIndex(Me.lblPaidAmtValue, 0)
        Me.Controls.SetChildIndex(Me.lblTraceNumber, 0)
        Me.Controls.SetChildIndex(Me.grpVendorAdjustment, 0)
        Me.Controls.SetChildIndex(Me.lblTraceNumberValue, 0)
        Me.Controls.SetChildIndex(Me.lblRecSeqNr, 0)
        Me.Controls.SetChildIndex(Me.lblRecSeqNrValue, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.btnCreateAdjust, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.btnCalcAdjust, 0)
        CType(Me.bsE2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdE2Records, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpVendorAdjustment.ResumeLayout(False)
        Me.grpVendorAdjustment.PerformLayout()
        CType(Me.bsVendorAdjustment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bsE2 As System.Windows.Forms.BindingSource
    Friend WithEvents lblE2Records As System.Windows.Forms.Label
    Friend WithEvents grdE2Records As Infrastructure.Control.WICDataGridView
    Friend WithEvents lblARFFileNameValue As System.Windows.Forms.Label
    Friend WithEvents lblARFFileName As System.Windows.Forms.Label
    Friend WithEvents lblPANValue As System.Windows.Forms.Label
    Friend WithEvents lblPAN As System.Windows.Forms.Label
    Friend WithEvents lblLocalTxnDtTimeValue As System.Windows.Forms.Label
    Friend WithEvents lblLocalTxnDtTime As System.Windows.Forms.Label
    Friend WithEvents lblMRCValue As System.Windows.Forms.Label
    Friend WithEvents lblMRC As System.Windows.Forms.Label
    Friend WithEvents lblClaimAmtValue As System.Windows.Forms.Label
    Friend WithEvents lblClaimAmt As System.Windows.Forms.Label
    Friend WithEvents lblDiscountAmtValue As System.Windows.Forms.Label
    Friend WithEvents lblDiscountAmt As System.Windows.Forms.Label
    Friend WithEvents lblPaidAmtValue As System.Windows.Forms.Label
    Friend WithEvents lblPaidAmt As System.Windows.Forms.Label
    Friend WithEvents lblTraceNumberValue As System.Windows.Forms.Label
    Friend WithEvents lblTraceNumber As System.Windows.Forms.Label
    Friend WithEvents lblRecSeqNrValue As System.Windows.Forms.Label
    Friend WithEvents lblRecSeqNr As System.Windows.Forms.Label
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents grpVendorAdjustment As System.Windows.Forms.GroupBox
    Friend WithEvents cboMRCCode As Infrastructure.Control.WICComboBox
    Friend WithEvents lblMRCCode As System.Windows.Forms.Label
    Friend WithEvents txtAmountValue As System.Windows.Forms.TextBox
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents txtCommentValue As System.Windows.Forms.TextBox
    Friend WithEvents txtMemo As System.Windows.Forms.TextBox
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnCreateAdjust As System.Windows.Forms.Button
    Friend WithEvents btnCalcAdjust As System.Windows.Forms.Button
    Friend WithEvents bsVendorAdjustment As System.Windows.Forms.BindingSource
    Friend WithEvents colSeqNr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColAdj As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colCategory As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSubcategory As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUPCPLU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPurchasedUnits As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colClaimAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPaidAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMRC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAdjAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colItemDscAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents extBase As Infrastructure.Control.WICExtender
End Class
