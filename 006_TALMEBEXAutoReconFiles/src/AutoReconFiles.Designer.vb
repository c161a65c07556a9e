<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AutoReconFiles
   Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Navigator_Form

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
      Me.components = New System.ComponentModel.Container()
      Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
      Me.lblVersion = New System.Windows.Forms.Label()
      Me.lblVersionValue = New System.Windows.Forms.Label()
      Me.lblCreateDateValue = New System.Windows.Forms.Label()
      Me.bsARF = New System.Windows.Forms.BindingSource(Me.components)
      Me.bsVendor = New System.Windows.Forms.BindingSource(Me.components)
      Me.lblCreateDate = New System.Windows.Forms.Label()
      Me.lblCreateTimeValue = New System.Windows.Forms.Label()
      Me.lblCreateTime = New System.Windows.Forms.Label()
      Me.lblSettlementDateValue = New System.Windows.Forms.Label()
      Me.lblSettlementDate = New System.Windows.Forms.Label()
      Me.lblForwardInstIdValue = New System.Windows.Forms.Label()
      Me.lblForwardInstID = New System.Windows.Forms.Label()
      Me.lblAcqInstIdValue = New System.Windows.Forms.Label()
      Me.lblAcqInstID = New System.Windows.Forms.Label()
      Me.lblACHORFileNmValue = New System.Windows.Forms.Label()
      Me.lblACHORFileNm = New System.Windows.Forms.Label()
      Me.lblACHORCreateDtValue = New System.Windows.Forms.Label()
      Me.lblACHORCreateDt = New System.Windows.Forms.Label()
      Me.lblTotalSettlementValue = New System.Windows.Forms.Label()
      Me.lblTotalSettlement = New System.Windows.Forms.Label()
      Me.lblTotalDiscountValue = New System.Windows.Forms.Label()
      Me.lblTotalDiscount = New System.Windows.Forms.Label()
      Me.lblTotalAdjAmountValue = New System.Windows.Forms.Label()
      Me.lblTotalAdjAmount = New System.Windows.Forms.Label()
      Me.lblRecordCountValue = New System.Windows.Forms.Label()
      Me.lblRecordCount = New System.Windows.Forms.Label()
      Me.lblD4Records = New System.Windows.Forms.Label()
      Me.lblD5Records = New System.Windows.Forms.Label()
      Me.grdD5Records = New TALMEBEX.Infrastructure.Control.WICDataGridView()
      Me.grdD4Records = New TALMEBEX.Infrastructure.Control.WICDataGridView()
      Me.colRecSeqNr = New System.Windows.Forms.DataGridViewLinkColumn()
      Me.ColAdj = New System.Windows.Forms.DataGridViewCheckBoxColumn()
      Me.colCardNr = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colClaimedAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colPaidAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colDiscountAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colMRC = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colARF = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colARFcd = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colPOSCC = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colTerminal = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.TraceNrDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colTxnDt = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.grpVendorAdj = New System.Windows.Forms.GroupBox()
      Me.lnlDetail = New System.Windows.Forms.LinkLabel()
      Me.lblAmountValue = New System.Windows.Forms.Label()
      Me.bsVendorARFAdj = New System.Windows.Forms.BindingSource(Me.components)
      Me.Label7 = New System.Windows.Forms.Label()
      Me.lblSentDateValue = New System.Windows.Forms.Label()
      Me.Label5 = New System.Windows.Forms.Label()
      Me.lblFileSent = New System.Windows.Forms.Label()
      Me.Label3 = New System.Windows.Forms.Label()
      Me.lblAdjcreated = New System.Windows.Forms.Label()
      Me.Label1 = New System.Windows.Forms.Label()
      Me.bsD4 = New System.Windows.Forms.BindingSource(Me.components)
      Me.bsD5 = New System.Windows.Forms.BindingSource(Me.components)
      Me.hpHelp = New System.Windows.Forms.HelpProvider()
      Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colCorD = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colAdjustAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colAdjustMemo = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colMRCCd = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colCardNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colMessageTypeCd = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colOMRC = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colOrigTraceAuditNr = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colOrigDtTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.colOrAcqInstID = New System.Windows.Forms.DataGridViewTextBoxColumn()
      CType(Me.bsARF, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grdD5Records, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grdD4Records, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.grpVendorAdj.SuspendLayout()
      CType(Me.bsVendorARFAdj, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.bsD4, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.bsD5, System.ComponentModel.ISupportInitialize).BeginInit()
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
      Me.baseNavigatorUserControl.NavigatorLabelText = "Daily Activity:"
      Me.baseNavigatorUserControl.TabIndex = 0
      '
      'lblmodifiedDate
      '
      Me.lblmodifiedDate.Location = New System.Drawing.Point(690, 472)
      Me.lblmodifiedDate.UseMnemonic = False
      '
      'lblModifiedUser
      '
      Me.lblModifiedUser.Location = New System.Drawing.Point(10, 472)
      Me.lblModifiedUser.UseMnemonic = False
      '
      'lblVersion
      '
      Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlText
      Me.lblVersion.Location = New System.Drawing.Point(42, 55)
      Me.lblVersion.Name = "lblVersion"
      Me.lblVersion.Size = New System.Drawing.Size(59, 13)
      Me.lblVersion.TabIndex = 406
      Me.lblVersion.Text = "Version:"
      Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.lblVersion.UseMnemonic = False
      '
      'lblVersionValue
      '
      Me.lblVersionValue.Location = New System.Drawing.Point(107, 55)
      Me.lblVersionValue.Name = "lblVersionValue"
      Me.lblVersionValue.Size = New System.Drawing.Size(93, 13)
      Me.lblVersionValue.TabIndex = 407
      Me.lblVersionValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblVersionValue.UseMnemonic = False
      '
      'lblCreateDateValue
      '
      Me.lblCreateDateValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsARF, "FileCreateDtTime", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "MM/dd/yyyy"))
      Me.lblCreateDateValue.Location = New System.Drawing.Point(107, 72)
      Me.lblCreateDateValue.Name = "lblCreateDateValue"
      Me.lblCreateDateValue.Size = New System.Drawing.Size(101, 13)
      Me.lblCreateDateValue.TabIndex = 409
      Me.lblCreateDateValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblCreateDateValue.UseMnemonic = False
      '
      'bsARF
      '
      Me.bsARF.DataMember = "cARFList"
      Me.bsARF.DataSource = Me.bsVendor
      '
      'bsVendor
      '
      Me.bsVendor.DataMember = "cRSRVendorList"
      Me.bsVendor.DataSource = GetType(TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorRSRDatasetEntity)
      '
      'lblCreateDate
      '
      Me.lblCreateDate.ForeColor = System.Drawing.SystemColors.ControlText
      Me.lblCreateDate.Location = New System.Drawing.Point(23, 72)
      Me.lblCreateDate.Name = "lblCreateDate"
      Me.lblCreateDate.Size = New System.Drawing.Size(78, 13)
      Me.lblCreateDate.TabIndex = 408
      Me.lblCreateDate.Text = "Create Date:"
      Me.lblCreateDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.lblCreateDate.UseMnemonic = False
      '
      'lblCreateTimeValue
      '
      Me.lblCreateTimeValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsARF, "FileCreateDtTime", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "T"))
      Me.lblCreateTimeValue.Location = New System.Drawing.Point(107, 89)
      Me.lblCreateTimeValue.Name = "lblCreateTimeValue"
      Me.lblCreateTimeValue.Size = New System.Drawing.Size(93, 13)
      Me.lblCreateTimeValue.TabIndex = 411
      Me.lblCreateTimeValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblCreateTimeValue.UseMnemonic = False
      '
      'lblCreateTime
      '
      Me.lblCreateTime.ForeColor = System.Drawing.SystemColors.ControlText
      Me.lblCreateTime.Location = New System.Drawing.Point(26, 89)
      Me.lblCreateTime.Name = "lblCreateTime"
      Me.lblCreateTime.Size = New System.Drawing.Size(75, 13)
      Me.lblCreateTime.TabIndex = 410
      Me.lblCreateTime.Text = "Create Time:"
      Me.lblCreateTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.lblCreateTime.UseMnemonic = False
      '
      'lblSettlementDateValue
      '
      Me.lblSettlementDateValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsARF, "SettlementDt", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "MM/dd/yyyy"))
      Me.lblSettlementDateValue.Location = New System.Drawing.Point(107, 107)
      Me.lblSettlementDateValue.Name = "lblSettlementDateValue"
      Me.lblSettlementDateValue.Size = New System.Drawing.Size(93, 13)
      Me.lblSettlementDateValue.TabIndex = 413
      Me.lblSettlementDateValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblSettlementDateValue.UseMnemonic = False
      '
      'lblSettlementDate
      '
      Me.lblSettlementDate.ForeColor = System.Drawing.SystemColors.ControlText
      Me.lblSettlementDate.Location = New System.Drawing.Point(7, 107)
      Me.lblSettlementDate.Name = "lblSettlementDate"
      Me.lblSettlementDate.Size = New System.Drawing.Size(94, 13)
      Me.lblSettlementDate.TabIndex = 412
      Me.lblSettlementDate.Text = "Settlement Date:"
      Me.lblSettlementDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.lblSettlementDate.UseMnemonic = False
      '
      'lblForwardInstIdValue
      '
      Me.lblForwardInstIdValue.Location = New System.Drawing.Point(351, 55)
      Me.lblForwardInstIdValue.Name = "lblForwardInstIdValue"
      Me.lblForwardInstIdValue.Size = New System.Drawing.Size(173, 13)
      Me.lblForwardInstIdValue.TabIndex = 415
      Me.lblForwardInstIdValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblForwardInstIdValue.UseMnemonic = False
      '
      'lblForwardInstID
      '
      Me.lblForwardInstID.ForeColor = System.Drawing.SystemColors.ControlText
      Me.lblForwardInstID.Location = New System.Drawing.Point(206, 55)
      Me.lblForwardInstID.Name = "lblForwardInstID"
      Me.lblForwardInstID.Size = New System.Drawing.Size(139, 13)
      Me.lblForwardInstID.TabIndex = 414
      Me.lblForwardInstID.Text = "Forwarding Institution ID:"
      Me.lblForwardInstID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.lblForwardInstID.UseMnemonic = False
      '
      'lblAcqInstIdValue
      '
      Me.lblAcqInstIdValue.Location = New System.Drawing.Point(351, 72)
      Me.lblAcqInstIdValue.Name = "lblAcqInstIdValue"
      Me.lblAcqInstIdValue.Size = New System.Drawing.Size(173, 13)
      Me.lblAcqInstIdValue.TabIndex = 417
      Me.lblAcqInstIdValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblAcqInstIdValue.UseMnemonic = False
      '
      'lblAcqInstID
      '
      Me.lblAcqInstID.ForeColor = System.Drawing.SystemColors.ControlText
      Me.lblAcqInstID.Location = New System.Drawing.Point(214, 72)
      Me.lblAcqInstID.Name = "lblAcqInstID"
      Me.lblAcqInstID.Size = New System.Drawing.Size(131, 13)
      Me.lblAcqInstID.TabIndex = 416
      Me.lblAcqInstID.Text = "Acquiring Institution ID:"
      Me.lblAcqInstID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.lblAcqInstID.UseMnemonic = False
      '
      'lblACHORFileNmValue
      '
      Me.lblACHORFileNmValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsARF, "ACHORFileNm", True))
      Me.lblACHORFileNmValue.Location = New System.Drawing.Point(351, 89)
      Me.lblACHORFileNmValue.Name = "lblACHORFileNmValue"
      Me.lblACHORFileNmValue.Size = New System.Drawing.Size(166, 13)
      Me.lblACHORFileNmValue.TabIndex = 419
      Me.lblACHORFileNmValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblACHORFileNmValue.UseMnemonic = False
      '
      'lblACHORFileNm
      '
      Me.lblACHORFileNm.ForeColor = System.Drawing.SystemColors.ControlText
      Me.lblACHORFileNm.Location = New System.Drawing.Point(237, 89)
      Me.lblACHORFileNm.Name = "lblACHORFileNm"
      Me.lblACHORFileNm.Size = New System.Drawing.Size(108, 13)
      Me.lblACHORFileNm.TabIndex = 418
      Me.lblACHORFileNm.Text = "ACH OR File Name:"
      Me.lblACHORFileNm.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.lblACHORFileNm.UseMnemonic = False
      '
      'lblACHORCreateDtValue
      '
      Me.lblACHORCreateDtValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsARF, "ACHORCreateDtTime", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "MM/dd/yyyy"))
      Me.lblACHORCreateDtValue.Location = New System.Drawing.Point(351, 107)
      Me.lblACHORCreateDtValue.Name = "lblACHORCreateDtValue"
      Me.lblACHORCreateDtValue.Size = New System.Drawing.Size(173, 13)
      Me.lblACHORCreateDtValue.TabIndex = 421
      Me.lblACHORCreateDtValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblACHORCreateDtValue.UseMnemonic = False
      '
      'lblACHORCreateDt
      '
      Me.lblACHORCreateDt.ForeColor = System.Drawing.SystemColors.ControlText
      Me.lblACHORCreateDt.Location = New System.Drawing.Point(227, 107)
      Me.lblACHORCreateDt.Name = "lblACHORCreateDt"
      Me.lblACHORCreateDt.Size = New System.Drawing.Size(118, 13)
      Me.lblACHORCreateDt.TabIndex = 420
      Me.lblACHORCreateDt.Text = "ACH OR Create Date:"
      Me.lblACHORCreateDt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.lblACHORCreateDt.UseMnemonic = False
      '
      'lblTotalSettlementValue
      '
      Me.lblTotalSettlementValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsARF, "SettlementAmt", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "C2"))
      Me.lblTotalSettlementValue.Location = New System.Drawing.Point(669, 55)
      Me.lblTotalSettlementValue.Name = "lblTotalSettlementValue"
      Me.lblTotalSettlementValue.Size = New System.Drawing.Size(104, 13)
      Me.lblTotalSettlementValue.TabIndex = 423
      Me.lblTotalSettlementValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblTotalSettlementValue.UseMnemonic = False
      '
      'lblTotalSettlement
      '
      Me.lblTotalSettlement.ForeColor = System.Drawing.SystemColors.ControlText
      Me.lblTotalSettlement.Location = New System.Drawing.Point(530, 55)
      Me.lblTotalSettlement.Name = "lblTotalSettlement"
      Me.lblTotalSettlement.Size = New System.Drawing.Size(133, 13)
      Me.lblTotalSettlement.TabIndex = 422
      Me.lblTotalSettlement.Text = "Total Settlement Amount:"
      Me.lblTotalSettlement.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.lblTotalSettlement.UseMnemonic = False
      '
      'lblTotalDiscountValue
      '
      Me.lblTotalDiscountValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsARF, "DiscountAmt", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "C2"))
      Me.lblTotalDiscountValue.Location = New System.Drawing.Point(669, 72)
      Me.lblTotalDiscountValue.Name = "lblTotalDiscountValue"
      Me.lblTotalDiscountValue.Size = New System.Drawing.Size(104, 13)
      Me.lblTotalDiscountValue.TabIndex = 425
      Me.lblTotalDiscountValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblTotalDiscountValue.UseMnemonic = False
      '
      'lblTotalDiscount
      '
      Me.lblTotalDiscount.ForeColor = System.Drawing.SystemColors.ControlText
      Me.lblTotalDiscount.Location = New System.Drawing.Point(533, 72)
      Me.lblTotalDiscount.Name = "lblTotalDiscount"
      Me.lblTotalDiscount.Size = New System.Drawing.Size(130, 13)
      Me.lblTotalDiscount.TabIndex = 424
      Me.lblTotalDiscount.Text = "Total Discount Amount:"
      Me.lblTotalDiscount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.lblTotalDiscount.UseMnemonic = False
      '
      'lblTotalAdjAmountValue
      '
      Me.lblTotalAdjAmountValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsARF, "TotalAdjustedAmount", True))
      Me.lblTotalAdjAmountValue.Location = New System.Drawing.Point(669, 89)
      Me.lblTotalAdjAmountValue.Name = "lblTotalAdjAmountValue"
      Me.lblTotalAdjAmountValue.Size = New System.Drawing.Size(119, 13)
      Me.lblTotalAdjAmountValue.TabIndex = 427
      Me.lblTotalAdjAmountValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblTotalAdjAmountValue.UseMnemonic = False
      '
      'lblTotalAdjAmount
      '
      Me.lblTotalAdjAmount.ForeColor = System.Drawing.SystemColors.ControlText
      Me.lblTotalAdjAmount.Location = New System.Drawing.Point(523, 89)
      Me.lblTotalAdjAmount.Name = "lblTotalAdjAmount"
      Me.lblTotalAdjAmount.Size = New System.Drawing.Size(140, 13)
      Me.lblTotalAdjAmount.TabIndex = 426
      Me.lblTotalAdjAmount.Text = "Total Adjustment Amount:"
      Me.lblTotalAdjAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.lblTotalAdjAmount.UseMnemonic = False
      '
      'lblRecordCountValue
      '
      Me.lblRecordCountValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsARF, "RecordCount", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "#,##0"))
      Me.lblRecordCountValue.Location = New System.Drawing.Point(669, 107)
      Me.lblRecordCountValue.Name = "lblRecordCountValue"
      Me.lblRecordCountValue.Size = New System.Drawing.Size(90, 13)
      Me.lblRecordCountValue.TabIndex = 429
      Me.lblRecordCountValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblRecordCountValue.UseMnemonic = False
      '
      'lblRecordCount
      '
      Me.lblRecordCount.ForeColor = System.Drawing.SystemColors.ControlText
      Me.lblRecordCount.Location = New System.Drawing.Point(555, 107)
      Me.lblRecordCount.Name = "lblRecordCount"
      Me.lblRecordCount.Size = New System.Drawing.Size(108, 13)
      Me.lblRecordCount.TabIndex = 428
      Me.lblRecordCount.Text = "Record Count:"
      Me.lblRecordCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.lblRecordCount.UseMnemonic = False
      '
      'lblD4Records
      '
      Me.lblD4Records.BackColor = System.Drawing.SystemColors.GradientActiveCaption
      Me.lblD4Records.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.lblD4Records.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblD4Records.Location = New System.Drawing.Point(13, 179)
      Me.lblD4Records.Name = "lblD4Records"
      Me.lblD4Records.Size = New System.Drawing.Size(775, 20)
      Me.lblD4Records.TabIndex = 430
      Me.lblD4Records.Text = "Trip Thru The Lane Details (D4)"
      Me.lblD4Records.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblD4Records.UseMnemonic = False
      '
      'lblD5Records
      '
      Me.lblD5Records.BackColor = System.Drawing.SystemColors.GradientActiveCaption
      Me.lblD5Records.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.lblD5Records.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblD5Records.Location = New System.Drawing.Point(13, 322)
      Me.lblD5Records.Name = "lblD5Records"
      Me.lblD5Records.Size = New System.Drawing.Size(775, 20)
      Me.lblD5Records.TabIndex = 432
      Me.lblD5Records.Text = "Adjustment Details (D5)"
      Me.lblD5Records.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblD5Records.UseMnemonic = False
      '
      'grdD5Records
      '
      Me.grdD5Records.AddRowButton = Nothing
      Me.grdD5Records.AllowUserToAddRows = False
      Me.grdD5Records.AllowUserToDeleteRows = False
      Me.grdD5Records.AllowUserToResizeColumns = False
      Me.grdD5Records.AllowUserToResizeRows = False
      DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
      DataGridViewCellStyle1.ForeColor = System.Drawing.Color.MidnightBlue
      DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.CadetBlue
      DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.WhiteSmoke
      Me.grdD5Records.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
      Me.grdD5Records.BackgroundColor = System.Drawing.SystemColors.Window
      Me.grdD5Records.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
      DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
      DataGridViewCellStyle2.BackColor = System.Drawing.Color.MidnightBlue
      DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      DataGridViewCellStyle2.ForeColor = System.Drawing.Color.WhiteSmoke
      DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
      Me.grdD5Records.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
      Me.grdD5Records.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
      Me.grdD5Records.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDescription, Me.colCorD, Me.colAdjustAmt, Me.colAdjustMemo, Me.colMRCCd, Me.colARFcd, Me.colCardNumber, Me.colMessageTypeCd, Me.colOMRC, Me.colOrigTraceAuditNr, Me.colOrigDtTime, Me.colOrAcqInstID})
      DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
      DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
      DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
      DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
      DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
      DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
      Me.grdD5Records.DefaultCellStyle = DataGridViewCellStyle3
      Me.grdD5Records.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
      Me.grdD5Records.EnableHeadersVisualStyles = False
      Me.grdD5Records.GridColor = System.Drawing.SystemColors.Control
      Me.grdD5Records.Location = New System.Drawing.Point(13, 342)
      Me.grdD5Records.MultiSelect = False
      Me.grdD5Records.Name = "grdD5Records"
      Me.grdD5Records.ReadOnly = True
      Me.grdD5Records.RemoveRowButton = Nothing
      Me.grdD5Records.RowEditing = -1
      Me.grdD5Records.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
      DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
      DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
      Me.grdD5Records.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
      Me.grdD5Records.RowHeadersWidth = 21
      Me.grdD5Records.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
      DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
      DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
      DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
      DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
      Me.grdD5Records.RowsDefaultCellStyle = DataGridViewCellStyle5
      Me.grdD5Records.RowValid = True
      Me.grdD5Records.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
      Me.grdD5Records.Size = New System.Drawing.Size(775, 128)
      Me.grdD5Records.TabIndex = 433
      '
      'colDescription
      '
      Me.colDescription.DataPropertyName = "Description"
      Me.colDescription.Frozen = True
      Me.colDescription.HeaderText = "Description"
      Me.colDescription.Name = "colDescription"
      Me.colDescription.ReadOnly = True
      Me.colDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colDescription.Width = 150
      '
      'colCorD
      '
      Me.colCorD.DataPropertyName = "DisplayAdjustCd"
      DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
      Me.colCorD.DefaultCellStyle = DataGridViewCellStyle6
      Me.colCorD.HeaderText = ""
      Me.colCorD.Name = "colCorD"
      Me.colCorD.ReadOnly = True
      Me.colCorD.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colCorD.Width = 20
      '
      'colAdjustAmt
      '
      Me.colAdjustAmt.DataPropertyName = "DisplayAdjustAmt"
      DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
      Me.colAdjustAmt.DefaultCellStyle = DataGridViewCellStyle7
      Me.colAdjustAmt.HeaderText = "Adj Amt"
      Me.colAdjustAmt.Name = "colAdjustAmt"
      Me.colAdjustAmt.ReadOnly = True
      Me.colAdjustAmt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colAdjustAmt.Width = 80
      '
      'colAdjustMemo
      '
      Me.colAdjustMemo.DataPropertyName = "DisplayAdjustMemo"
      Me.colAdjustMemo.HeaderText = "Memo"
      Me.colAdjustMemo.Name = "colAdjustMemo"
      Me.colAdjustMemo.ReadOnly = True
      Me.colAdjustMemo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colAdjustMemo.Width = 140
      '
      'colMRCCd
      '
      Me.colMRCCd.DataPropertyName = "MRCCd"
      DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
      Me.colMRCCd.DefaultCellStyle = DataGridViewCellStyle8
      Me.colMRCCd.HeaderText = "MRC"
      Me.colMRCCd.Name = "colMRCCd"
      Me.colMRCCd.ReadOnly = True
      Me.colMRCCd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colMRCCd.Width = 50
      '
      'colCardNumber
      '
      Me.colCardNumber.DataPropertyName = "DisplayCardNr"
      DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
      Me.colCardNumber.DefaultCellStyle = DataGridViewCellStyle9
      Me.colCardNumber.HeaderText = "PAN"
      Me.colCardNumber.Name = "colCardNumber"
      Me.colCardNumber.ReadOnly = True
      Me.colCardNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colCardNumber.Width = 115
      '
      'colMessageTypeCd
      '
      Me.colMessageTypeCd.DataPropertyName = "MessageTypeCd"
      DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
      Me.colMessageTypeCd.DefaultCellStyle = DataGridViewCellStyle10
      Me.colMessageTypeCd.HeaderText = "Type"
      Me.colMessageTypeCd.Name = "colMessageTypeCd"
      Me.colMessageTypeCd.ReadOnly = True
      Me.colMessageTypeCd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colMessageTypeCd.Width = 45
      '
      'colOMRC
      '
      Me.colOMRC.DataPropertyName = "OrigMessageTypeCd"
      DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
      Me.colOMRC.DefaultCellStyle = DataGridViewCellStyle11
      Me.colOMRC.HeaderText = "OMRC"
      Me.colOMRC.Name = "colOMRC"
      Me.colOMRC.ReadOnly = True
      Me.colOMRC.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colOMRC.Width = 50
      '
      'colOrigTraceAuditNr
      '
      Me.colOrigTraceAuditNr.DataPropertyName = "DisplayOrigSysTraceAuditNr"
      DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
      Me.colOrigTraceAuditNr.DefaultCellStyle = DataGridViewCellStyle12
      Me.colOrigTraceAuditNr.HeaderText = "OTrace"
      Me.colOrigTraceAuditNr.Name = "colOrigTraceAuditNr"
      Me.colOrigTraceAuditNr.ReadOnly = True
      Me.colOrigTraceAuditNr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colOrigTraceAuditNr.Width = 75
      '
      'colOrigDtTime
      '
      Me.colOrigDtTime.DataPropertyName = "DisplayOrigDtTime"
      DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
      Me.colOrigDtTime.DefaultCellStyle = DataGridViewCellStyle13
      Me.colOrigDtTime.HeaderText = "Or Dt/Tm"
      Me.colOrigDtTime.Name = "colOrigDtTime"
      Me.colOrigDtTime.ReadOnly = True
      Me.colOrigDtTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colOrigDtTime.Width = 140
      '
      'colOrAcqInstID
      '
      Me.colOrAcqInstID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
      Me.colOrAcqInstID.DataPropertyName = "DisplayOrigAcqInstID"
      Me.colOrAcqInstID.HeaderText = "Or ID"
      Me.colOrAcqInstID.MinimumWidth = 150
      Me.colOrAcqInstID.Name = "colOrAcqInstID"
      Me.colOrAcqInstID.ReadOnly = True
      '
      'grdD4Records
      '
      Me.grdD4Records.AddRowButton = Nothing
      Me.grdD4Records.AllowUserToAddRows = False
      Me.grdD4Records.AllowUserToDeleteRows = False
      Me.grdD4Records.AllowUserToResizeColumns = False
      Me.grdD4Records.AllowUserToResizeRows = False
      DataGridViewCellStyle14.BackColor = System.Drawing.Color.Lavender
      DataGridViewCellStyle14.ForeColor = System.Drawing.Color.MidnightBlue
      DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.CadetBlue
      DataGridViewCellStyle14.SelectionForeColor = System.Drawing.Color.WhiteSmoke
      Me.grdD4Records.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle14
      Me.grdD4Records.BackgroundColor = System.Drawing.SystemColors.Window
      Me.grdD4Records.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
      DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
      DataGridViewCellStyle15.BackColor = System.Drawing.Color.MidnightBlue
      DataGridViewCellStyle15.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      DataGridViewCellStyle15.ForeColor = System.Drawing.Color.WhiteSmoke
      DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
      Me.grdD4Records.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
      Me.grdD4Records.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
      Me.grdD4Records.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colRecSeqNr, Me.ColAdj, Me.colCardNr, Me.colClaimedAmt, Me.colPaidAmt, Me.colDiscountAmount, Me.colMRC, Me.colARF, Me.colPOSCC, Me.colTerminal, Me.TraceNrDataGridViewTextBoxColumn, Me.colTxnDt})
      DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
      DataGridViewCellStyle16.BackColor = System.Drawing.Color.WhiteSmoke
      DataGridViewCellStyle16.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      DataGridViewCellStyle16.ForeColor = System.Drawing.Color.MidnightBlue
      DataGridViewCellStyle16.SelectionBackColor = System.Drawing.Color.CadetBlue
      DataGridViewCellStyle16.SelectionForeColor = System.Drawing.Color.WhiteSmoke
      DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
      Me.grdD4Records.DefaultCellStyle = DataGridViewCellStyle16
      Me.grdD4Records.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
      Me.grdD4Records.EnableHeadersVisualStyles = False
      Me.grdD4Records.GridColor = System.Drawing.SystemColors.Control
      Me.grdD4Records.Location = New System.Drawing.Point(13, 199)
      Me.grdD4Records.MultiSelect = False
      Me.grdD4Records.Name = "grdD4Records"
      Me.grdD4Records.RemoveRowButton = Nothing
      Me.grdD4Records.RowEditing = -1
      Me.grdD4Records.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
      DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
      DataGridViewCellStyle17.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
      Me.grdD4Records.RowHeadersDefaultCellStyle = DataGridViewCellStyle17
      Me.grdD4Records.RowHeadersWidth = 21
      Me.grdD4Records.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
      DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Window
      DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
      DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
      DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
      Me.grdD4Records.RowsDefaultCellStyle = DataGridViewCellStyle18
      Me.grdD4Records.RowValid = True
      Me.grdD4Records.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
      Me.grdD4Records.Size = New System.Drawing.Size(775, 113)
      Me.grdD4Records.TabIndex = 431
      '
      'colRecSeqNr
      '
      Me.colRecSeqNr.DataPropertyName = "DisplayRecSeqNr"
      DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
      Me.colRecSeqNr.DefaultCellStyle = DataGridViewCellStyle19
      Me.colRecSeqNr.Frozen = True
      Me.colRecSeqNr.HeaderText = ""
      Me.colRecSeqNr.Name = "colRecSeqNr"
      Me.colRecSeqNr.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
      Me.colRecSeqNr.Width = 40
      '
      'ColAdj
      '
      Me.ColAdj.DataPropertyName = "IncludeVenAdjIn"
      Me.ColAdj.HeaderText = "Adj"
      Me.ColAdj.Name = "ColAdj"
      Me.ColAdj.ReadOnly = True
      Me.ColAdj.Width = 50
      '
      'colCardNr
      '
      Me.colCardNr.DataPropertyName = "DisplayCardNr"
      DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
      Me.colCardNr.DefaultCellStyle = DataGridViewCellStyle20
      Me.colCardNr.HeaderText = "PAN"
      Me.colCardNr.Name = "colCardNr"
      Me.colCardNr.ReadOnly = True
      Me.colCardNr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colCardNr.Width = 120
      '
      'colClaimedAmt
      '
      Me.colClaimedAmt.DataPropertyName = "DisplayClaimedAmt"
      DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
      Me.colClaimedAmt.DefaultCellStyle = DataGridViewCellStyle21
      Me.colClaimedAmt.HeaderText = "Claim Amt"
      Me.colClaimedAmt.Name = "colClaimedAmt"
      Me.colClaimedAmt.ReadOnly = True
      Me.colClaimedAmt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colClaimedAmt.Width = 85
      '
      'colPaidAmt
      '
      Me.colPaidAmt.DataPropertyName = "DisplayPaidAmt"
      DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
      Me.colPaidAmt.DefaultCellStyle = DataGridViewCellStyle22
      Me.colPaidAmt.HeaderText = "Paid Amt"
      Me.colPaidAmt.Name = "colPaidAmt"
      Me.colPaidAmt.ReadOnly = True
      Me.colPaidAmt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colPaidAmt.Width = 85
      '
      'colDiscountAmount
      '
      Me.colDiscountAmount.DataPropertyName = "DisplayDiscountAmt"
      DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
      Me.colDiscountAmount.DefaultCellStyle = DataGridViewCellStyle23
      Me.colDiscountAmount.HeaderText = "Disc Amt"
      Me.colDiscountAmount.Name = "colDiscountAmount"
      Me.colDiscountAmount.ReadOnly = True
      Me.colDiscountAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colDiscountAmount.Width = 85
      '
      'colMRC
      '
      Me.colMRC.DataPropertyName = "MRCCd"
      DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
      Me.colMRC.DefaultCellStyle = DataGridViewCellStyle24
      Me.colMRC.HeaderText = "MRC"
      Me.colMRC.Name = "colMRC"
      Me.colMRC.ReadOnly = True
      Me.colMRC.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colMRC.Width = 50
      '
      'colARF
      '
      Me.colARF.DataPropertyName = "ARFName"
      DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
      Me.colARF.DefaultCellStyle = DataGridViewCellStyle24
      Me.colARF.HeaderText = "ARF Name"
      Me.colARF.Name = "colARF"
      Me.colARF.ReadOnly = True
      Me.colARF.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colARF.Width = 100
      '
      'colARFcd
      '
      Me.colARFcd.DataPropertyName = "ARFName"
      DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
      Me.colARFcd.DefaultCellStyle = DataGridViewCellStyle24
      Me.colARFcd.HeaderText = "ARF Name"
      Me.colARFcd.Name = "colARFcd"
      Me.colARFcd.ReadOnly = True
      Me.colARFcd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colARFcd.Width = 100
      '
      'colPOSCC
      '
      Me.colPOSCC.DataPropertyName = "POSCC"
      DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
      Me.colPOSCC.DefaultCellStyle = DataGridViewCellStyle25
      Me.colPOSCC.HeaderText = "POSCC"
      Me.colPOSCC.Name = "colPOSCC"
      Me.colPOSCC.ReadOnly = True
      Me.colPOSCC.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      '
      'colTerminal
      '
      Me.colTerminal.DataPropertyName = "Terminal"
      DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
      Me.colTerminal.DefaultCellStyle = DataGridViewCellStyle26
      Me.colTerminal.HeaderText = "Terminal"
      Me.colTerminal.Name = "colTerminal"
      Me.colTerminal.ReadOnly = True
      Me.colTerminal.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.colTerminal.Width = 75
      '
      'TraceNrDataGridViewTextBoxColumn
      '
      Me.TraceNrDataGridViewTextBoxColumn.DataPropertyName = "DisplayTraceNr"
      DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
      Me.TraceNrDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle27
      Me.TraceNrDataGridViewTextBoxColumn.HeaderText = "Trace"
      Me.TraceNrDataGridViewTextBoxColumn.Name = "TraceNrDataGridViewTextBoxColumn"
      Me.TraceNrDataGridViewTextBoxColumn.ReadOnly = True
      Me.TraceNrDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      Me.TraceNrDataGridViewTextBoxColumn.Width = 60
      '
      'colTxnDt
      '
      Me.colTxnDt.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
      Me.colTxnDt.DataPropertyName = "DisplayLocalTxnDtTime"
      DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
      Me.colTxnDt.DefaultCellStyle = DataGridViewCellStyle28
      Me.colTxnDt.HeaderText = "Txn Dt/Tm"
      Me.colTxnDt.MinimumWidth = 150
      Me.colTxnDt.Name = "colTxnDt"
      Me.colTxnDt.ReadOnly = True
      '
      'grpVendorAdj
      '
      Me.grpVendorAdj.Controls.Add(Me.lnlDetail)
      Me.grpVendorAdj.Controls.Add(Me.lblAmountValue)
      Me.grpVendorAdj.Controls.Add(Me.Label7)
      Me.grpVendorAdj.Controls.Add(Me.lblSentDateValue)
      Me.grpVendorAdj.Controls.Add(Me.Label5)
      Me.grpVendorAdj.Controls.Add(Me.lblFileSent)
      Me.grpVendorAdj.Controls.Add(Me.Label3)
      Me.grpVendorAdj.Controls.Add(Me.lblAdjcreated)
      Me.grpVendorAdj.Controls.Add(Me.Label1)
      Me.grpVendorAdj.Location = New System.Drawing.Point(13, 129)
      Me.grpVendorAdj.Name = "grpVendorAdj"
      Me.grpVendorAdj.Size = New System.Drawing.Size(775, 41)
      Me.grpVendorAdj.TabIndex = 434
      Me.grpVendorAdj.TabStop = False
      Me.grpVendorAdj.Text = "Vendor Adjustment"
      '
      'lnlDetail
      '
      Me.lnlDetail.AutoSize = True
      Me.lnlDetail.Location = New System.Drawing.Point(13, 18)
      Me.lnlDetail.Name = "lnlDetail"
      Me.lnlDetail.Size = New System.Drawing.Size(39, 13)
      Me.lnlDetail.TabIndex = 416
      Me.lnlDetail.TabStop = True
      Me.lnlDetail.Text = "Details"
      Me.lnlDetail.UseMnemonic = False
      '
      'lblAmountValue
      '
      Me.lblAmountValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsVendorARFAdj, "VendorARFAdjAmt", True))
      Me.lblAmountValue.Location = New System.Drawing.Point(657, 19)
      Me.lblAmountValue.Name = "lblAmountValue"
      Me.lblAmountValue.Size = New System.Drawing.Size(118, 13)
      Me.lblAmountValue.TabIndex = 415
      Me.lblAmountValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblAmountValue.UseMnemonic = False
      '
      'bsVendorARFAdj
      '
      Me.bsVendorARFAdj.DataMember = "VendorAdjList"
      Me.bsVendorARFAdj.DataSource = Me.bsARF
      '
      'Label7
      '
      Me.Label7.Location = New System.Drawing.Point(608, 19)
      Me.Label7.Name = "Label7"
      Me.Label7.Size = New System.Drawing.Size(51, 13)
      Me.Label7.TabIndex = 414
      Me.Label7.Text = "Amount:"
      Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.Label7.UseMnemonic = False
      '
      'lblSentDateValue
      '
      Me.lblSentDateValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsVendorARFAdj, "SentDt", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "MM/dd/yyyy"))
      Me.lblSentDateValue.Location = New System.Drawing.Point(496, 19)
      Me.lblSentDateValue.Name = "lblSentDateValue"
      Me.lblSentDateValue.Size = New System.Drawing.Size(106, 13)
      Me.lblSentDateValue.TabIndex = 413
      Me.lblSentDateValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblSentDateValue.UseMnemonic = False
      '
      'Label5
      '
      Me.Label5.Location = New System.Drawing.Point(439, 19)
      Me.Label5.Name = "Label5"
      Me.Label5.Size = New System.Drawing.Size(66, 13)
      Me.Label5.TabIndex = 412
      Me.Label5.Text = "Sent Date:"
      Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.Label5.UseMnemonic = False
      '
      'lblFileSent
      '
      Me.lblFileSent.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsVendorARFAdj, "SentFileNm", True))
      Me.lblFileSent.Location = New System.Drawing.Point(327, 19)
      Me.lblFileSent.Name = "lblFileSent"
      Me.lblFileSent.Size = New System.Drawing.Size(106, 13)
      Me.lblFileSent.TabIndex = 411
      Me.lblFileSent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblFileSent.UseMnemonic = False
      '
      'Label3
      '
      Me.Label3.Location = New System.Drawing.Point(262, 19)
      Me.Label3.Name = "Label3"
      Me.Label3.Size = New System.Drawing.Size(71, 13)
      Me.Label3.TabIndex = 410
      Me.Label3.Text = "Sent In File:"
      Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.Label3.UseMnemonic = False
      '
      'lblAdjcreated
      '
      Me.lblAdjcreated.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsARF, "AdjCreated", True))
      Me.lblAdjcreated.Location = New System.Drawing.Point(180, 19)
      Me.lblAdjcreated.Name = "lblAdjcreated"
      Me.lblAdjcreated.Size = New System.Drawing.Size(69, 13)
      Me.lblAdjcreated.TabIndex = 409
      Me.lblAdjcreated.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblAdjcreated.UseMnemonic = False
      '
      'Label1
      '
      Me.Label1.Location = New System.Drawing.Point(70, 19)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(114, 13)
      Me.Label1.TabIndex = 408
      Me.Label1.Text = "Adjustment Created:"
      Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.Label1.UseMnemonic = False
      '
      'bsD4
      '
      Me.bsD4.DataMember = "cARFD4List"
      Me.bsD4.DataSource = Me.bsARF
      '
      'bsD5
      '
      Me.bsD5.DataMember = "cARFD5List"
      Me.bsD5.DataSource = Me.bsARF
      '
      'hpHelp
      '
      Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
      '
      'AutoReconFiles
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(800, 500)
      Me.Controls.Add(Me.lblD5Records)
      Me.Controls.Add(Me.lblD4Records)
      Me.Controls.Add(Me.lblRecordCountValue)
      Me.Controls.Add(Me.lblRecordCount)
      Me.Controls.Add(Me.grpVendorAdj)
      Me.Controls.Add(Me.grdD5Records)
      Me.Controls.Add(Me.grdD4Records)
      Me.Controls.Add(Me.lblTotalAdjAmountValue)
      Me.Controls.Add(Me.lblTotalAdjAmount)
      Me.Controls.Add(Me.lblTotalDiscountValue)
      Me.Controls.Add(Me.lblTotalDiscount)
      Me.Controls.Add(Me.lblTotalSettlementValue)
      Me.Controls.Add(Me.lblTotalSettlement)
      Me.Controls.Add(Me.lblACHORCreateDtValue)
      Me.Controls.Add(Me.lblACHORCreateDt)
      Me.Controls.Add(Me.lblACHORFileNmValue)
      Me.Controls.Add(Me.lblACHORFileNm)
      Me.Controls.Add(Me.lblAcqInstIdValue)
      Me.Controls.Add(Me.lblAcqInstID)
      Me.Controls.Add(Me.lblForwardInstIdValue)
      Me.Controls.Add(Me.lblForwardInstID)
      Me.Controls.Add(Me.lblSettlementDateValue)
      Me.Controls.Add(Me.lblSettlementDate)
      Me.Controls.Add(Me.lblCreateTimeValue)
      Me.Controls.Add(Me.lblCreateTime)
      Me.Controls.Add(Me.lblCreateDateValue)
      Me.Controls.Add(Me.lblCreateDate)
      Me.Controls.Add(Me.lblVersionValue)
      Me.Controls.Add(Me.lblVersion)
      Me.HeaderText = "Daily Activity"
      Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Auto_Recon_Files_(ARF)_(EBT_Only).htm")
      Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
      Me.Name = "AutoReconFiles"
      Me.hpHelp.SetShowHelp(Me, True)
      Me.Controls.SetChildIndex(Me.lblVersion, 0)
      Me.Controls.SetChildIndex(Me.lblVersionValue, 0)
      Me.Controls.SetChildIndex(Me.lblCreateDate, 0)
      Me.Controls.SetChildIndex(Me.lblCreateDateValue, 0)
      Me.Controls.SetChildIndex(Me.lblCreateTime, 0)
      Me.Controls.SetChildIndex(Me.lblCreateTimeValue, 0)
      Me.Controls.SetChildIndex(Me.lblSettlementDate, 0)
      Me.Controls.SetChildIndex(Me.lblSettlementDateValue, 0)
      Me.Controls.SetChildIndex(Me.lblForwardInstID, 0)
      Me.Controls.SetChildIndex(Me.lblForwardInstIdValue, 0)
      Me.Controls.SetChildIndex(Me.lblAcqInstID, 0)
      Me.Controls.SetChildIndex(Me.lblAcqInstIdValue, 0)
      Me.Controls.SetChildIndex(Me.lblACHORFileNm, 0)
      Me.Controls.SetChildIndex(Me.lblACHORFileNmValue, 0)
      Me.Controls.SetChildIndex(Me.lblACHORCreateDt, 0)
      Me.Controls.SetChildIndex(Me.lblACHORCreateDtValue, 0)
      Me.Controls.SetChildIndex(Me.lblTotalSettlement, 0)
      Me.Controls.SetChildIndex(Me.lblTotalSettlementValue, 0)
      Me.Controls.SetChildIndex(Me.lblTotalDiscount, 0)
      Me.Controls.SetChildIndex(Me.lblTotalDiscountValue, 0)
      Me.Controls.SetChildIndex(Me.lblTotalAdjAmount, 0)
      Me.Controls.SetChildIndex(Me.lblTotalAdjAmountValue, 0)
      Me.Controls.SetChildIndex(Me.grdD4Records, 0)
      Me.Controls.SetChildIndex(Me.grdD5Records, 0)
      Me.Controls.SetChildIndex(Me.grpVendorAdj, 0)
      Me.Controls.SetChildIndex(Me.lblRecordCount, 0)
      Me.Controls.SetChildIndex(Me.lblRecordCountValue, 0)
      Me.Controls.SetChildIndex(Me.lblD4Records, 0)
      Me.Controls.SetChildIndex(Me.lblD5Records, 0)
      Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
      Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
      Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
      Me.Controls.SetChildIndex(Me.txtFocus, 0)
      CType(Me.bsARF, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grdD5Records, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grdD4Records, System.ComponentModel.ISupportInitialize).EndInit()
      Me.grpVendorAdj.ResumeLayout(False)
      Me.grpVendorAdj.PerformLayout()
      CType(Me.bsVendorARFAdj, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.bsD4, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.bsD5, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents lblVersion As System.Windows.Forms.Label
   Friend WithEvents lblVersionValue As System.Windows.Forms.Label
   Friend WithEvents lblCreateDateValue As System.Windows.Forms.Label
   Friend WithEvents lblCreateDate As System.Windows.Forms.Label
   Friend WithEvents lblCreateTimeValue As System.Windows.Forms.Label
   Friend WithEvents lblCreateTime As System.Windows.Forms.Label
   Friend WithEvents lblSettlementDateValue As System.Windows.Forms.Label
   Friend WithEvents lblSettlementDate As System.Windows.Forms.Label
   Friend WithEvents lblForwardInstIdValue As System.Windows.Forms.Label
   Friend WithEvents lblForwardInstID As System.Windows.Forms.Label
   Friend WithEvents lblAcqInstIdValue As System.Windows.Forms.Label
   Friend WithEvents lblAcqInstID As System.Windows.Forms.Label
   Friend WithEvents lblACHORFileNmValue As System.Windows.Forms.Label
   Friend WithEvents lblACHORFileNm As System.Windows.Forms.Label
   Friend WithEvents lblACHORCreateDtValue As System.Windows.Forms.Label
   Friend WithEvents lblACHORCreateDt As System.Windows.Forms.Label
   Friend WithEvents lblTotalSettlementValue As System.Windows.Forms.Label
   Friend WithEvents lblTotalSettlement As System.Windows.Forms.Label
   Friend WithEvents lblTotalDiscountValue As System.Windows.Forms.Label
   Friend WithEvents lblTotalDiscount As System.Windows.Forms.Label
   Friend WithEvents lblTotalAdjAmountValue As System.Windows.Forms.Label
   Friend WithEvents lblTotalAdjAmount As System.Windows.Forms.Label
   Friend WithEvents lblRecordCountValue As System.Windows.Forms.Label
   Friend WithEvents lblRecordCount As System.Windows.Forms.Label
   Friend WithEvents grdD4Records As TALMEBEX.Infrastructure.Control.WICDataGridView
   Friend WithEvents lblD4Records As System.Windows.Forms.Label
   Friend WithEvents lblD5Records As System.Windows.Forms.Label
   Friend WithEvents grdD5Records As TALMEBEX.Infrastructure.Control.WICDataGridView
   Friend WithEvents bsVendor As System.Windows.Forms.BindingSource
   Friend WithEvents bsARF As System.Windows.Forms.BindingSource
   Friend WithEvents bsD4 As System.Windows.Forms.BindingSource
   Friend WithEvents bsD5 As System.Windows.Forms.BindingSource
   Friend WithEvents grpVendorAdj As System.Windows.Forms.GroupBox
   Friend WithEvents lblAmountValue As System.Windows.Forms.Label
   Friend WithEvents Label7 As System.Windows.Forms.Label
   Friend WithEvents lblSentDateValue As System.Windows.Forms.Label
   Friend WithEvents Label5 As System.Windows.Forms.Label
   Friend WithEvents lblFileSent As System.Windows.Forms.Label
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents lblAdjcreated As System.Windows.Forms.Label
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents bsVendorARFAdj As System.Windows.Forms.BindingSource
   Friend WithEvents lnlDetail As System.Windows.Forms.LinkLabel
   Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
   Friend WithEvents colRecSeqNr As System.Windows.Forms.DataGridViewLinkColumn
   Friend WithEvents ColAdj As System.Windows.Forms.DataGridViewCheckBoxColumn
   Friend WithEvents colCardNr As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colClaimedAmt As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colPaidAmt As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colDiscountAmount As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colMRC As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colARF As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colARFcd As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colPOSCC As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colTerminal As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents TraceNrDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colTxnDt As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colCorD As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colAdjustAmt As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colAdjustMemo As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colMRCCd As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colCardNumber As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colMessageTypeCd As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colOMRC As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colOrigTraceAuditNr As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colOrigDtTime As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents colOrAcqInstID As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
