Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Control
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReissueFItoVendor
    Inherits BaseClass_Form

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
        Me.lblFINumber = New System.Windows.Forms.Label
        Me.lblNewFINumber = New System.Windows.Forms.Label
        Me.lblPeerGroupAveragePrice = New System.Windows.Forms.Label
        Me.lblPeerGroupNTEAmount = New System.Windows.Forms.Label
        Me.lblRedemptionDate = New System.Windows.Forms.Label
        Me.lblPaymentRequested = New System.Windows.Forms.Label
        Me.lblOriginalFDTU = New System.Windows.Forms.Label
        Me.btnRetrieveFI = New System.Windows.Forms.Button
        Me.extBase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.txtFINumber = New System.Windows.Forms.TextBox
        Me.lblOriginalFDTUData = New System.Windows.Forms.Label
        Me.lblRedemptionDateData = New System.Windows.Forms.Label
        Me.lblPeerGroupNTEAmountData = New System.Windows.Forms.Label
        Me.lblPeerGroupAveragePriceData = New System.Windows.Forms.Label
        Me.lblNewFINumberData = New System.Windows.Forms.Label
        Me.lblPaymentRequestedData = New System.Windows.Forms.Label
        Me.lblPayExactlyAmount = New System.Windows.Forms.Label
        Me.txtPayExactlyAmount = New System.Windows.Forms.TextBox
        Me.bsFIList = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnPrint = New System.Windows.Forms.Button
        Me.bsFIVendor = New System.Windows.Forms.BindingSource(Me.components)
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        CType(Me.bsFIList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsFIVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblmodifiedDate
        '
        extBase.SetNeverResize(Me.lblmodifiedDate, False)
        extBase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.UseMnemonic = False
        '
        'lblModifiedUser
        '
        extBase.SetNeverResize(Me.lblModifiedUser, False)
        extBase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.UseMnemonic = False
        '
        'txtFocus
        '
        extBase.SetCanBeNegative(Me.txtFocus, False)
        extBase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        extBase.SetValueType(Me.txtFocus, AcceptedType.All)
        '
        'lblFINumber
        '
        Me.lblFINumber.ForeColor = System.Drawing.Color.Red
        Me.lblFINumber.Location = New System.Drawing.Point(362, 60)
        Me.lblFINumber.Name = "lblFINumber"
        extBase.SetNeverResize(Me.lblFINumber, False)
        extBase.SetRequired(Me.lblFINumber, True)
        Me.lblFINumber.Size = New System.Drawing.Size(34, 13)
        Me.lblFINumber.TabIndex = 2
        Me.lblFINumber.Text = "*FI #"
        Me.lblFINumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblFINumber.UseMnemonic = False
        '
        'lblNewFINumber
        '
        Me.lblNewFINumber.Location = New System.Drawing.Point(343, 210)
        Me.lblNewFINumber.Name = "lblNewFINumber"
        extBase.SetNeverResize(Me.lblNewFINumber, False)
        extBase.SetRequired(Me.lblNewFINumber, False)
        Me.lblNewFINumber.Size = New System.Drawing.Size(56, 13)
        Me.lblNewFINumber.TabIndex = 3
        Me.lblNewFINumber.Text = "New FI #:"
        Me.lblNewFINumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblNewFINumber.UseMnemonic = False
        '
        'lblPeerGroupAveragePrice
        '
        Me.lblPeerGroupAveragePrice.Location = New System.Drawing.Point(264, 185)
        Me.lblPeerGroupAveragePrice.Name = "lblPeerGroupAveragePrice"
        extBase.SetNeverResize(Me.lblPeerGroupAveragePrice, False)
        extBase.SetRequired(Me.lblPeerGroupAveragePrice, False)
        Me.lblPeerGroupAveragePrice.Size = New System.Drawing.Size(135, 13)
        Me.lblPeerGroupAveragePrice.TabIndex = 4
        Me.lblPeerGroupAveragePrice.Text = "Peer Group Average Price:"
        Me.lblPeerGroupAveragePrice.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblPeerGroupAveragePrice.UseMnemonic = False
        '
        'lblPeerGroupNTEAmount
        '
        Me.lblPeerGroupNTEAmount.Location = New System.Drawing.Point(272, 160)
        Me.lblPeerGroupNTEAmount.Name = "lblPeerGroupNTEAmount"
        extBase.SetNeverResize(Me.lblPeerGroupNTEAmount, False)
        extBase.SetRequired(Me.lblPeerGroupNTEAmount, False)
        Me.lblPeerGroupNTEAmount.Size = New System.Drawing.Size(127, 13)
        Me.lblPeerGroupNTEAmount.TabIndex = 5
        Me.lblPeerGroupNTEAmount.Text = "Peer Group NTE Amount:"
        Me.lblPeerGroupNTEAmount.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblPeerGroupNTEAmount.UseMnemonic = False
        '
        'lblRedemptionDate
        '
        Me.lblRedemptionDate.Location = New System.Drawing.Point(305, 135)
        Me.lblRedemptionDate.Name = "lblRedemptionDate"
        extBase.SetNeverResize(Me.lblRedemptionDate, False)
        extBase.SetRequired(Me.lblRedemptionDate, False)
        Me.lblRedemptionDate.Size = New System.Drawing.Size(94, 13)
        Me.lblRedemptionDate.TabIndex = 6
        Me.lblRedemptionDate.Text = "Redemption Date:"
        Me.lblRedemptionDate.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblRedemptionDate.UseMnemonic = False
        '
        'lblPaymentRequested
        '
        Me.lblPaymentRequested.Location = New System.Drawing.Point(291, 110)
        Me.lblPaymentRequested.Name = "lblPaymentRequested"
        extBase.SetNeverResize(Me.lblPaymentRequested, False)
        extBase.SetRequired(Me.lblPaymentRequested, False)
        Me.lblPaymentRequested.Size = New System.Drawing.Size(108, 13)
        Me.lblPaymentRequested.TabIndex = 7
        Me.lblPaymentRequested.Text = "Payment Requested:"
        Me.lblPaymentRequested.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblPaymentRequested.UseMnemonic = False
        '
        'lblOriginalFDTU
        '
        Me.lblOriginalFDTU.Location = New System.Drawing.Point(323, 85)
        Me.lblOriginalFDTU.Name = "lblOriginalFDTU"
        extBase.SetNeverResize(Me.lblOriginalFDTU, False)
        extBase.SetRequired(Me.lblOriginalFDTU, False)
        Me.lblOriginalFDTU.Size = New System.Drawing.Size(76, 13)
        Me.lblOriginalFDTU.TabIndex = 8
        Me.lblOriginalFDTU.Text = "Original FDTU:"
        Me.lblOriginalFDTU.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblOriginalFDTU.UseMnemonic = False
        '
        'btnRetrieveFI
        '
        Me.btnRetrieveFI.Location = New System.Drawing.Point(29, 61)
        Me.btnRetrieveFI.Name = "btnRetrieveFI"
        Me.btnRetrieveFI.Size = New System.Drawing.Size(75, 23)
        Me.btnRetrieveFI.TabIndex = 9
        Me.btnRetrieveFI.Text = "Retr&ieve FI"
        Me.btnRetrieveFI.UseVisualStyleBackColor = True
        '
        'txtFINumber
        '
        extBase.SetCanBeNegative(Me.txtFINumber, False)
        extBase.SetIntegerLength(Me.txtFINumber, CType(8, Byte))
        Me.txtFINumber.Location = New System.Drawing.Point(405, 57)
        Me.txtFINumber.MaxLength = 8
        Me.txtFINumber.Name = "txtFINumber"
        Me.txtFINumber.Size = New System.Drawing.Size(100, 20)
        Me.txtFINumber.TabIndex = 11
        extBase.SetValueType(Me.txtFINumber, TALMEBEX.Infrastructure.Control.AcceptedType.Int)
        '
        'lblOriginalFDTUData
        '
        Me.lblOriginalFDTUData.Location = New System.Drawing.Point(405, 85)
        Me.lblOriginalFDTUData.Name = "lblOriginalFDTUData"
        extBase.SetNeverResize(Me.lblOriginalFDTUData, False)
        extBase.SetRequired(Me.lblOriginalFDTUData, False)
        Me.lblOriginalFDTUData.Size = New System.Drawing.Size(76, 13)
        Me.lblOriginalFDTUData.TabIndex = 18
        Me.lblOriginalFDTUData.UseMnemonic = False
        '
        'lblRedemptionDateData
        '
        Me.lblRedemptionDateData.Location = New System.Drawing.Point(405, 135)
        Me.lblRedemptionDateData.Name = "lblRedemptionDateData"
        extBase.SetNeverResize(Me.lblRedemptionDateData, False)
        extBase.SetRequired(Me.lblRedemptionDateData, False)
        Me.lblRedemptionDateData.Size = New System.Drawing.Size(76, 13)
        Me.lblRedemptionDateData.TabIndex = 20
        Me.lblRedemptionDateData.UseMnemonic = False
        '
        'lblPeerGroupNTEAmountData
        '
        Me.lblPeerGroupNTEAmountData.Location = New System.Drawing.Point(405, 160)
        Me.lblPeerGroupNTEAmountData.Name = "lblPeerGroupNTEAmountData"
        extBase.SetNeverResize(Me.lblPeerGroupNTEAmountData, False)
        extBase.SetRequired(Me.lblPeerGroupNTEAmountData, False)
        Me.lblPeerGroupNTEAmountData.Size = New System.Drawing.Size(76, 13)
        Me.lblPeerGroupNTEAmountData.TabIndex = 21
        Me.lblPeerGroupNTEAmountData.UseMnemonic = False
        '
        'lblPeerGroupAveragePriceData
        '
        Me.lblPeerGroupAveragePriceData.Location = New System.Drawing.Point(405, 185)
        Me.lblPeerGroupAveragePriceData.Name = "lblPeerGroupAveragePriceData"
        extBase.SetNeverResize(Me.lblPeerGroupAveragePriceData, False)
        extBase.SetRequired(Me.lblPeerGroupAveragePriceData, False)
        Me.lblPeerGroupAveragePriceData.Size = New System.Drawing.Size(76, 13)
        Me.lblPeerGroupAveragePriceData.TabIndex = 22
        Me.lblPeerGroupAveragePriceData.UseMnemonic = False
        '
        'lblNewFINumberData
        '
        Me.lblNewFINumberData.Location = New System.Drawing.Point(405, 210)
        Me.lblNewFINumberData.Name = "lblNewFINumberData"
        extBase.SetNeverResize(Me.lblNewFINumberData, False)
        extBase.SetRequired(Me.lblNewFINumberData, False)
        Me.lblNewFINumberData.Size = New System.Drawing.Size(76, 13)
        Me.lblNewFINumberData.TabIndex = 23
        Me.lblNewFINumberData.UseMnemonic = False
        '
        'lblPaymentRequestedData
        '
        Me.lblPaymentRequestedData.Location = New System.Drawing.Point(405, 110)
        Me.lblPaymentRequestedData.Name = "lblPaymentRequestedData"
        extBase.SetNeverResize(Me.lblPaymentRequestedData, False)
        extBase.SetRequired(Me.lblPaymentRequestedData, False)
        Me.lblPaymentRequestedData.Size = New System.Drawing.Size(76, 13)
        Me.lblPaymentRequestedData.TabIndex = 19
        Me.lblPaymentRequestedData.UseMnemonic = False
        '
        'lblPayExactlyAmount
        '
        Me.lblPayExactlyAmount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPayExactlyAmount.Location = New System.Drawing.Point(278, 233)
        Me.lblPayExactlyAmount.Name = "lblPayExactlyAmount"
        extBase.SetNeverResize(Me.lblPayExactlyAmount, False)
        extBase.SetRequired(Me.lblPayExactlyAmount, False)
        Me.lblPayExactlyAmount.Size = New System.Drawing.Size(121, 13)
        Me.lblPayExactlyAmount.TabIndex = 402
        Me.lblPayExactlyAmount.Text = "Pay Exactly Amount"
        Me.lblPayExactlyAmount.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblPayExactlyAmount.UseMnemonic = False
        '
        'txtPayExactlyAmount
        '
        extBase.SetCanBeNegative(Me.txtPayExactlyAmount, False)
        Me.txtPayExactlyAmount.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsFIList, "PayExactAmount", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "C2"))
        Me.txtPayExactlyAmount.Enabled = False
        extBase.SetIntegerLength(Me.txtPayExactlyAmount, CType(3, Byte))
        Me.txtPayExactlyAmount.Location = New System.Drawing.Point(408, 230)
        Me.txtPayExactlyAmount.MaxLength = 6
        Me.txtPayExactlyAmount.Name = "txtPayExactlyAmount"
        Me.txtPayExactlyAmount.Size = New System.Drawing.Size(100, 20)
        Me.txtPayExactlyAmount.TabIndex = 12
        extBase.SetValueType(Me.txtPayExactlyAmount, TALMEBEX.Infrastructure.Control.AcceptedType.Dec2)
        '
        'bsFIList
        '
        Me.bsFIList.DataMember = "cFIList"
        Me.bsFIList.DataSource = GetType(TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cFIDatasetEntity)
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(29, 90)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(75, 23)
        Me.btnPrint.TabIndex = 10
        Me.btnPrint.Text = "&Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'bsFIVendor
        '
        Me.bsFIVendor.DataMember = "cFIVendorInfoList"
        Me.bsFIVendor.DataSource = Me.bsFIList
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'ReissueFItoVendor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.txtPayExactlyAmount)
        Me.Controls.Add(Me.lblPayExactlyAmount)
        Me.Controls.Add(Me.lblNewFINumberData)
        Me.Controls.Add(Me.lblPeerGroupAveragePriceData)
        Me.Controls.Add(Me.lblPeerGroupNTEAmountData)
        Me.Controls.Add(Me.lblRedemptionDateData)
        Me.Controls.Add(Me.lblPaymentRequestedData)
        Me.Controls.Add(Me.lblOriginalFDTUData)
        Me.Controls.Add(Me.txtFINumber)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnRetrieveFI)
        Me.Controls.Add(Me.lblOriginalFDTU)
        Me.Controls.Add(Me.lblPaymentRequested)
        Me.Controls.Add(Me.lblRedemptionDate)
        Me.Controls.Add(Me.lblPeerGroupNTEAmount)
        Me.Controls.Add(Me.lblFINumber)
        Me.Controls.Add(Me.lblPeerGroupAveragePrice)
        Me.Controls.Add(Me.lblNewFINumber)
        Me.HeaderText = "Reissue FI to Vendor"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Reissue_FI_to_Vendor_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "ReissueFItoVendor"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Text = "Reissue FI to Vendor"
        Me.Controls.SetChildIndex(Me.lblNewFINumber, 0)
        Me.Controls.SetChildIndex(Me.lblPeerGroupAveragePrice, 0)
        Me.Controls.SetChildIndex(Me.lblFINumber, 0)
        Me.Controls.SetChildIndex(Me.lblPeerGroupNTEAmount, 0)
        Me.Controls.SetChildIndex(Me.lblRedemptionDate, 0)
        Me.Controls.SetChildIndex(Me.lblPaymentRequested, 0)
        Me.Controls.SetChildIndex(Me.lblOriginalFDTU, 0)
        Me.Controls.SetChildIndex(Me.btnRetrieveFI, 0)
        Me.Controls.SetChildIndex(Me.btnPrint, 0)
        Me.Controls.SetChildIndex(Me.txtFINumber, 0)
        Me.Controls.SetChildIndex(Me.lblOriginalFDTUData, 0)
        Me.Controls.SetChildIndex(Me.lblPaymentRequestedData, 0)
        Me.Controls.SetChildIndex(Me.lblRedemptionDateData, 0)
        Me.Controls.SetChildIndex(Me.lblPeerGroupNTEAmountData, 0)
        Me.Controls.SetChildIndex(Me.lblPeerGroupAveragePriceData, 0)
        Me.Controls.SetChildIndex(Me.lblNewFINumberData, 0)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblPayExactlyAmount, 0)
        Me.Controls.SetChildIndex(Me.txtPayExactlyAmount, 0)
        CType(Me.bsFIList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsFIVendor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFINumber As System.Windows.Forms.Label
    Friend WithEvents lblNewFINumber As System.Windows.Forms.Label
    Friend WithEvents lblPeerGroupAveragePrice As System.Windows.Forms.Label
    Friend WithEvents lblPeerGroupNTEAmount As System.Windows.Forms.Label
    Friend WithEvents lblRedemptionDate As System.Windows.Forms.Label
    Friend WithEvents lblPaymentRequested As System.Windows.Forms.Label
    Friend WithEvents lblOriginalFDTU As System.Windows.Forms.Label
    Friend WithEvents btnRetrieveFI As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents txtFINumber As System.Windows.Forms.TextBox
    Friend WithEvents lblOriginalFDTUData As System.Windows.Forms.Label
    Friend WithEvents lblRedemptionDateData As System.Windows.Forms.Label
    Friend WithEvents lblPeerGroupNTEAmountData As System.Windows.Forms.Label
    Friend WithEvents lblPeerGroupAveragePriceData As System.Windows.Forms.Label
    Friend WithEvents extBase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents bsFIVendor As System.Windows.Forms.BindingSource
    Friend WithEvents bsFIList As System.Windows.Forms.BindingSource
    Friend WithEvents lblNewFINumberData As System.Windows.Forms.Label
    Friend WithEvents lblPaymentRequestedData As System.Windows.Forms.Label
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents lblPayExactlyAmount As System.Windows.Forms.Label
    Private WithEvents txtPayExactlyAmount As System.Windows.Forms.TextBox
End Class
