<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FIDetail
#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.extBase = New TALMEBEX.Infrastructure.Control.WICExtender
        Me.lblFINumber = New System.Windows.Forms.Label
        Me.lblComplianceBuyIndicator = New System.Windows.Forms.Label
        Me.lblNTEAmount = New System.Windows.Forms.Label
        Me.lblAveragePrice = New System.Windows.Forms.Label
        Me.lblVoidCode = New System.Windows.Forms.Label
        Me.lblRebateProcessedDate = New System.Windows.Forms.Label
        Me.lblReissuedToVendor = New System.Windows.Forms.Label
        Me.lblRejectedCode = New System.Windows.Forms.Label
        Me.lblRequestedDate = New System.Windows.Forms.Label
        Me.lblVoidDate = New System.Windows.Forms.Label
        Me.lblOriginalFINumber = New System.Windows.Forms.Label
        Me.lblReissuedToParticipant = New System.Windows.Forms.Label
        Me.lblVendorUsesACH = New System.Windows.Forms.Label
        Me.lblRequestedAmount = New System.Windows.Forms.Label
        Me.lblVendor = New System.Windows.Forms.Label
        Me.lblRedeemedAmount = New System.Windows.Forms.Label
        Me.lblRedeemedDate = New System.Windows.Forms.Label
        Me.lblBankExtractDate = New System.Windows.Forms.Label
        Me.lblMailedReason = New System.Windows.Forms.Label
        Me.lblMailedIndicator = New System.Windows.Forms.Label
        Me.lblOverrideReason = New System.Windows.Forms.Label
        Me.lblProration = New System.Windows.Forms.Label
        Me.lblStaffMember = New System.Windows.Forms.Label
        Me.lblExpirationDate = New System.Windows.Forms.Label
        Me.lblCreateDate = New System.Windows.Forms.Label
        Me.lblFISequenceNo = New System.Windows.Forms.Label
        Me.lblLastDateToUse = New System.Windows.Forms.Label
        Me.lblComplianceBuyIndicatorData = New System.Windows.Forms.Label
        Me.lblNTEAmountData = New System.Windows.Forms.Label
        Me.lblAveragePriceData = New System.Windows.Forms.Label
        Me.lblVoidCodeData = New System.Windows.Forms.Label
        Me.lblVoidDateData = New System.Windows.Forms.Label
        Me.lblRebateProcessedDateData = New System.Windows.Forms.Label
        Me.lblOriginalFINumberData = New System.Windows.Forms.Label
        Me.lblReissuedToVendorData = New System.Windows.Forms.Label
        Me.lblReissuedToParticipantData = New System.Windows.Forms.Label
        Me.lblVendorUsesACHData = New System.Windows.Forms.Label
        Me.lblRejectedCodeData = New System.Windows.Forms.Label
        Me.lblRequestedAmountData = New System.Windows.Forms.Label
        Me.lblRequestedDateData = New System.Windows.Forms.Label
        Me.lblVendorData = New System.Windows.Forms.Label
        Me.lblRedeemedAmountData = New System.Windows.Forms.Label
        Me.lblRedeemedDateData = New System.Windows.Forms.Label
        Me.lblBankExtractDateData = New System.Windows.Forms.Label
        Me.lblMailedReasonData = New System.Windows.Forms.Label
        Me.lblMailedIndicatorData = New System.Windows.Forms.Label
        Me.lblOverrideReasonData = New System.Windows.Forms.Label
        Me.lblProrationData = New System.Windows.Forms.Label
        Me.lblStaffMemberData = New System.Windows.Forms.Label
        Me.lblExpirationDateData = New System.Windows.Forms.Label
        Me.lblCreateDateData = New System.Windows.Forms.Label
        Me.lblFISequenceNoData = New System.Windows.Forms.Label
        Me.lblLastDateToUseData = New System.Windows.Forms.Label
        Me.lblFirstDateToUseData = New System.Windows.Forms.Label
        Me.lblFirstDateToUse = New System.Windows.Forms.Label
        Me.txtFINumber = New System.Windows.Forms.TextBox
        Me.lblDirectShipdata = New System.Windows.Forms.Label
        Me.lblDirectShip = New System.Windows.Forms.Label
        Me.lblCVV = New System.Windows.Forms.Label
        Me.grpVendorManagerOnly = New System.Windows.Forms.GroupBox
        Me.grpFIStatus = New System.Windows.Forms.GroupBox
        Me.grpRedemptionInformation = New System.Windows.Forms.GroupBox
        Me.grpIssuanceInformation = New System.Windows.Forms.GroupBox
        Me.btnRetrieveFI = New System.Windows.Forms.Button
        Me.bsFIVendor = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsFIList = New System.Windows.Forms.BindingSource(Me.components)
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        Me.grpVendorManagerOnly.SuspendLayout()
        Me.grpFIStatus.SuspendLayout()
        Me.grpRedemptionInformation.SuspendLayout()
        Me.grpIssuanceInformation.SuspendLayout()
        CType(Me.bsFIVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsFIList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblmodifiedDate
        '
        Me.lblmodifiedDate.Location = New System.Drawing.Point(691, 599)
        Me.extBase.SetNeverResize(Me.lblmodifiedDate, False)
        Me.extBase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.UseMnemonic = False
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Location = New System.Drawing.Point(18, 599)
        Me.extBase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extBase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.UseMnemonic = False
        '
        'txtFocus
        '
        Me.extBase.SetCanBeNegative(Me.txtFocus, False)
        Me.extBase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.extBase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.All)
        '
        'lblFINumber
        '
        Me.lblFINumber.AutoSize = True
        Me.lblFINumber.ForeColor = System.Drawing.Color.Red
        Me.lblFINumber.Location = New System.Drawing.Point(329, 33)
        Me.lblFINumber.Name = "lblFINumber"
        Me.extBase.SetNeverResize(Me.lblFINumber, False)
        Me.extBase.SetRequired(Me.lblFINumber, True)
        Me.lblFINumber.Size = New System.Drawing.Size(63, 13)
        Me.lblFINumber.TabIndex = 2
        Me.lblFINumber.Text = "*FI Number"
        Me.lblFINumber.UseMnemonic = False
        '
        'lblComplianceBuyIndicator
        '
        Me.lblComplianceBuyIndicator.AutoSize = True
        Me.lblComplianceBuyIndicator.Location = New System.Drawing.Point(359, 14)
        Me.lblComplianceBuyIndicator.Name = "lblComplianceBuyIndicator"
        Me.extBase.SetNeverResize(Me.lblComplianceBuyIndicator, False)
        Me.extBase.SetRequired(Me.lblComplianceBuyIndicator, False)
        Me.lblComplianceBuyIndicator.Size = New System.Drawing.Size(132, 13)
        Me.lblComplianceBuyIndicator.TabIndex = 3
        Me.lblComplianceBuyIndicator.Text = "Compliance Buy Indicator:"
        Me.lblComplianceBuyIndicator.UseMnemonic = False
        '
        'lblNTEAmount
        '
        Me.lblNTEAmount.AutoSize = True
        Me.lblNTEAmount.Location = New System.Drawing.Point(86, 34)
        Me.lblNTEAmount.Name = "lblNTEAmount"
        Me.extBase.SetNeverResize(Me.lblNTEAmount, False)
        Me.extBase.SetRequired(Me.lblNTEAmount, False)
        Me.lblNTEAmount.Size = New System.Drawing.Size(70, 13)
        Me.lblNTEAmount.TabIndex = 4
        Me.lblNTEAmount.Text = "NTE Amount:"
        Me.lblNTEAmount.UseMnemonic = False
        '
        'lblAveragePrice
        '
        Me.lblAveragePrice.AutoSize = True
        Me.lblAveragePrice.Location = New System.Drawing.Point(78, 14)
        Me.lblAveragePrice.Name = "lblAveragePrice"
        Me.extBase.SetNeverResize(Me.lblAveragePrice, False)
        Me.extBase.SetRequired(Me.lblAveragePrice, False)
        Me.lblAveragePrice.Size = New System.Drawing.Size(78, 13)
        Me.lblAveragePrice.TabIndex = 5
        Me.lblAveragePrice.Text = "Average Price:"
        Me.lblAveragePrice.UseMnemonic = False
        '
        'lblVoidCode
        '
        Me.lblVoidCode.AutoSize = True
        Me.lblVoidCode.Location = New System.Drawing.Point(430, 39)
        Me.lblVoidCode.Name = "lblVoidCode"
        Me.extBase.SetNeverResize(Me.lblVoidCode, False)
        Me.extBase.SetRequired(Me.lblVoidCode, False)
        Me.lblVoidCode.Size = New System.Drawing.Size(59, 13)
        Me.lblVoidCode.TabIndex = 6
        Me.lblVoidCode.Text = "Void Code:"
        Me.lblVoidCode.UseMnemonic = False
        '
        'lblRebateProcessedDate
        '
        Me.lblRebateProcessedDate.AutoSize = True
        Me.lblRebateProcessedDate.Location = New System.Drawing.Point(33, 89)
        Me.lblRebateProcessedDate.Name = "lblRebateProcessedDate"
        Me.extBase.SetNeverResize(Me.lblRebateProcessedDate, False)
        Me.extBase.SetRequired(Me.lblRebateProcessedDate, False)
        Me.lblRebateProcessedDate.Size = New System.Drawing.Size(124, 13)
        Me.lblRebateProcessedDate.TabIndex = 7
        Me.lblRebateProcessedDate.Text = "Rebate Processed Date:"
        Me.lblRebateProcessedDate.UseMnemonic = False
        '
        'lblReissuedToVendor
        '
        Me.lblReissuedToVendor.AutoSize = True
        Me.lblReissuedToVendor.Location = New System.Drawing.Point(51, 39)
        Me.lblReissuedToVendor.Name = "lblReissuedToVendor"
        Me.extBase.SetNeverResize(Me.lblReissuedToVendor, False)
        Me.extBase.SetRequired(Me.lblReissuedToVendor, False)
        Me.lblReissuedToVendor.Size = New System.Drawing.Size(106, 13)
        Me.lblReissuedToVendor.TabIndex = 8
        Me.lblReissuedToVendor.Text = "Reissued To Vendor:"
        Me.lblReissuedToVendor.UseMnemonic = False
        '
        'lblRejectedCode
        '
        Me.lblRejectedCode.AutoSize = True
        Me.lblRejectedCode.Location = New System.Drawing.Point(407, 67)
        Me.lblRejectedCode.Name = "lblRejectedCode"
        Me.extBase.SetNeverResize(Me.lblRejectedCode, False)
        Me.extBase.SetRequired(Me.lblRejectedCode, False)
        Me.lblRejectedCode.Size = New System.Drawing.Size(82, 13)
        Me.lblRejectedCode.TabIndex = 9
        Me.lblRejectedCode.Text = "Rejected Code:"
        Me.lblRejectedCode.UseMnemonic = False
        '
        'lblRequestedDate
        '
        Me.lblRequestedDate.AutoSize = True
        Me.lblRequestedDate.Location = New System.Drawing.Point(409, 17)
        Me.lblRequestedDate.Name = "lblRequestedDate"
        Me.extBase.SetNeverResize(Me.lblRequestedDate, False)
        Me.extBase.SetRequired(Me.lblRequestedDate, False)
        Me.lblRequestedDate.Size = New System.Drawing.Size(80, 13)
        Me.lblRequestedDate.TabIndex = 10
        Me.lblRequestedDate.Text = "Rejected Date:"
        Me.lblRequestedDate.UseMnemonic = False
        '
        'lblVoidDate
        '
        Me.lblVoidDate.AutoSize = True
        Me.lblVoidDate.Location = New System.Drawing.Point(432, 14)
        Me.lblVoidDate.Name = "lblVoidDate"
        Me.extBase.SetNeverResize(Me.lblVoidDate, False)
        Me.extBase.SetRequired(Me.lblVoidDate, False)
        Me.lblVoidDate.Size = New System.Drawing.Size(57, 13)
        Me.lblVoidDate.TabIndex = 13
        Me.lblVoidDate.Text = "Void Date:"
        Me.lblVoidDate.UseMnemonic = False
        '
        'lblOriginalFINumber
        '
        Me.lblOriginalFINumber.AutoSize = True
        Me.lblOriginalFINumber.Location = New System.Drawing.Point(57, 64)
        Me.lblOriginalFINumber.Name = "lblOriginalFINumber"
        Me.extBase.SetNeverResize(Me.lblOriginalFINumber, False)
        Me.extBase.SetRequired(Me.lblOriginalFINumber, False)
        Me.lblOriginalFINumber.Size = New System.Drawing.Size(100, 13)
        Me.lblOriginalFINumber.TabIndex = 14
        Me.lblOriginalFINumber.Text = "Original FI Number:"
        Me.lblOriginalFINumber.UseMnemonic = False
        '
        'lblReissuedToParticipant
        '
        Me.lblReissuedToParticipant.AutoSize = True
        Me.lblReissuedToParticipant.Location = New System.Drawing.Point(34, 14)
        Me.lblReissuedToParticipant.Name = "lblReissuedToParticipant"
        Me.extBase.SetNeverResize(Me.lblReissuedToParticipant, False)
        Me.extBase.SetRequired(Me.lblReissuedToParticipant, False)
        Me.lblReissuedToParticipant.Size = New System.Drawing.Size(123, 13)
        Me.lblReissuedToParticipant.TabIndex = 15
        Me.lblReissuedToParticipant.Text = "Reissued To Participant:"
        Me.lblReissuedToParticipant.UseMnemonic = False
        '
        'lblVendorUsesACH
        '
        Me.lblVendorUsesACH.AutoSize = True
        Me.lblVendorUsesACH.Location = New System.Drawing.Point(394, 92)
        Me.lblVendorUsesACH.Name = "lblVendorUsesACH"
        Me.extBase.SetNeverResize(Me.lblVendorUsesACH, False)
        Me.extBase.SetRequired(Me.lblVendorUsesACH, False)
        Me.lblVendorUsesACH.Size = New System.Drawing.Size(95, 13)
        Me.lblVendorUsesACH.TabIndex = 16
        Me.lblVendorUsesACH.Text = "Vendor Uses ACH:"
        Me.lblVendorUsesACH.UseMnemonic = False
        '
        'lblRequestedAmount
        '
        Me.lblRequestedAmount.AutoSize = True
        Me.lblRequestedAmount.Location = New System.Drawing.Point(395, 42)
        Me.lblRequestedAmount.Name = "lblRequestedAmount"
        Me.extBase.SetNeverResize(Me.lblRequestedAmount, False)
        Me.extBase.SetRequired(Me.lblRequestedAmount, False)
        Me.lblRequestedAmount.Size = New System.Drawing.Size(94, 13)
        Me.lblRequestedAmount.TabIndex = 17
        Me.lblRequestedAmount.Text = "Rejected Amount:"
        Me.lblRequestedAmount.UseMnemonic = False
        '
        'lblVendor
        '
        Me.lblVendor.AutoSize = True
        Me.lblVendor.Location = New System.Drawing.Point(111, 67)
        Me.lblVendor.Name = "lblVendor"
        Me.extBase.SetNeverResize(Me.lblVendor, False)
        Me.extBase.SetRequired(Me.lblVendor, False)
        Me.lblVendor.Size = New System.Drawing.Size(45, 13)
        Me.lblVendor.TabIndex = 18
        Me.lblVendor.Text = "Vendor:"
        Me.lblVendor.UseMnemonic = False
        '
        'lblRedeemedAmount
        '
        Me.lblRedeemedAmount.AutoSize = True
        Me.lblRedeemedAmount.Location = New System.Drawing.Point(54, 42)
        Me.lblRedeemedAmount.Name = "lblRedeemedAmount"
        Me.extBase.SetNeverResize(Me.lblRedeemedAmount, False)
        Me.extBase.SetRequired(Me.lblRedeemedAmount, False)
        Me.lblRedeemedAmount.Size = New System.Drawing.Size(102, 13)
        Me.lblRedeemedAmount.TabIndex = 19
        Me.lblRedeemedAmount.Text = "Redeemed Amount:"
        Me.lblRedeemedAmount.UseMnemonic = False
        '
        'lblRedeemedDate
        '
        Me.lblRedeemedDate.AutoSize = True
        Me.lblRedeemedDate.Location = New System.Drawing.Point(68, 17)
        Me.lblRedeemedDate.Name = "lblRedeemedDate"
        Me.extBase.SetNeverResize(Me.lblRedeemedDate, False)
        Me.extBase.SetRequired(Me.lblRedeemedDate, False)
        Me.lblRedeemedDate.Size = New System.Drawing.Size(88, 13)
        Me.lblRedeemedDate.TabIndex = 20
        Me.lblRedeemedDate.Text = "Redeemed Date:"
        Me.lblRedeemedDate.UseMnemonic = False
        '
        'lblBankExtractDate
        '
        Me.lblBankExtractDate.AutoSize = True
        Me.lblBankExtractDate.Location = New System.Drawing.Point(391, 113)
        Me.lblBankExtractDate.Name = "lblBankExtractDate"
        Me.extBase.SetNeverResize(Me.lblBankExtractDate, False)
        Me.extBase.SetRequired(Me.lblBankExtractDate, False)
        Me.lblBankExtractDate.Size = New System.Drawing.Size(98, 13)
        Me.lblBankExtractDate.TabIndex = 21
        Me.lblBankExtractDate.Text = "Bank Extract Date:"
        Me.lblBankExtractDate.UseMnemonic = False
        '
        'lblMailedReason
        '
        Me.lblMailedReason.AutoSize = True
        Me.lblMailedReason.Location = New System.Drawing.Point(409, 89)
        Me.lblMailedReason.Name = "lblMailedReason"
        Me.extBase.SetNeverResize(Me.lblMailedReason, False)
        Me.extBase.SetRequired(Me.lblMailedReason, False)
        Me.lblMailedReason.Size = New System.Drawing.Size(80, 13)
        Me.lblMailedReason.TabIndex = 22
        Me.lblMailedReason.Text = "Mailed Reason:"
        Me.lblMailedReason.UseMnemonic = False
        '
        'lblMailedIndicator
        '
        Me.lblMailedIndicator.AutoSize = True
        Me.lblMailedIndicator.Location = New System.Drawing.Point(402, 63)
        Me.lblMailedIndicator.Name = "lblMailedIndicator"
        Me.extBase.SetNeverResize(Me.lblMailedIndicator, False)
        Me.extBase.SetRequired(Me.lblMailedIndicator, False)
        Me.lblMailedIndicator.Size = New System.Drawing.Size(87, 13)
        Me.lblMailedIndicator.TabIndex = 23
        Me.lblMailedIndicator.Text = "Mailed Indicator:"
        Me.lblMailedIndicator.UseMnemonic = False
        '
        'lblOverrideReason
        '
        Me.lblOverrideReason.AutoSize = True
        Me.lblOverrideReason.Location = New System.Drawing.Point(397, 38)
        Me.lblOverrideReason.Name = "lblOverrideReason"
        Me.extBase.SetNeverResize(Me.lblOverrideReason, False)
        Me.extBase.SetRequired(Me.lblOverrideReason, False)
        Me.lblOverrideReason.Size = New System.Drawing.Size(92, 13)
        Me.lblOverrideReason.TabIndex = 24
        Me.lblOverrideReason.Text = "Override Reason:"
        Me.lblOverrideReason.UseMnemonic = False
        '
        'lblProration
        '
        Me.lblProration.AutoSize = True
        Me.lblProration.Location = New System.Drawing.Point(434, 13)
        Me.lblProration.Name = "lblProration"
        Me.extBase.SetNeverResize(Me.lblProration, False)
        Me.extBase.SetRequired(Me.lblProration, False)
        Me.lblProration.Size = New System.Drawing.Size(55, 13)
        Me.lblProration.TabIndex = 25
        Me.lblProration.Text = "Proration:"
        Me.lblProration.UseMnemonic = False
        '
        'lblStaffMember
        '
        Me.lblStaffMember.AutoSize = True
        Me.lblStaffMember.Location = New System.Drawing.Point(80, 142)
        Me.lblStaffMember.Name = "lblStaffMember"
        Me.extBase.SetNeverResize(Me.lblStaffMember, False)
        Me.extBase.SetRequired(Me.lblStaffMember, False)
        Me.lblStaffMember.Size = New System.Drawing.Size(76, 13)
        Me.lblStaffMember.TabIndex = 26
        Me.lblStaffMember.Text = "Staff Member:"
        Me.lblStaffMember.UseMnemonic = False
        '
        'lblExpirationDate
        '
        Me.lblExpirationDate.AutoSize = True
        Me.lblExpirationDate.Location = New System.Drawing.Point(71, 117)
        Me.lblExpirationDate.Name = "lblExpirationDate"
        Me.extBase.SetNeverResize(Me.lblExpirationDate, False)
        Me.extBase.SetRequired(Me.lblExpirationDate, False)
        Me.lblExpirationDate.Size = New System.Drawing.Size(85, 13)
        Me.lblExpirationDate.TabIndex = 27
        Me.lblExpirationDate.Text = "Expiration Date:"
        Me.lblExpirationDate.UseMnemonic = False
        '
        'lblCreateDate
        '
        Me.lblCreateDate.AutoSize = True
        Me.lblCreateDate.Location = New System.Drawing.Point(86, 92)
        Me.lblCreateDate.Name = "lblCreateDate"
        Me.extBase.SetNeverResize(Me.lblCreateDate, False)
        Me.extBase.SetRequired(Me.lblCreateDate, False)
        Me.lblCreateDate.Size = New System.Drawing.Size(70, 13)
        Me.lblCreateDate.TabIndex = 28
        Me.lblCreateDate.Text = "Create Date:"
        Me.lblCreateDate.UseMnemonic = False
        '
        'lblFISequenceNo
        '
        Me.lblFISequenceNo.AutoSize = True
        Me.lblFISequenceNo.Location = New System.Drawing.Point(74, 67)
        Me.lblFISequenceNo.Name = "lblFISequenceNo"
        Me.extBase.SetNeverResize(Me.lblFISequenceNo, False)
        Me.extBase.SetRequired(Me.lblFISequenceNo, False)
        Me.lblFISequenceNo.Size = New System.Drawing.Size(82, 13)
        Me.lblFISequenceNo.TabIndex = 29
        Me.lblFISequenceNo.Text = "FI Sequence #:"
        Me.lblFISequenceNo.UseMnemonic = False
        '
        'lblLastDateToUse
        '
        Me.lblLastDateToUse.AutoSize = True
        Me.lblLastDateToUse.Location = New System.Drawing.Point(63, 42)
        Me.lblLastDateToUse.Name = "lblLastDateToUse"
        Me.extBase.SetNeverResize(Me.lblLastDateToUse, False)
        Me.extBase.SetRequired(Me.lblLastDateToUse, False)
        Me.lblLastDateToUse.Size = New System.Drawing.Size(93, 13)
        Me.lblLastDateToUse.TabIndex = 30
        Me.lblLastDateToUse.Text = "Last Date To Use:"
        Me.lblLastDateToUse.UseMnemonic = False
        '
        'lblComplianceBuyIndicatorData
        '
        Me.lblComplianceBuyIndicatorData.Location = New System.Drawing.Point(499, 14)
        Me.lblComplianceBuyIndicatorData.Name = "lblComplianceBuyIndicatorData"
        Me.extBase.SetNeverResize(Me.lblComplianceBuyIndicatorData, False)
        Me.extBase.SetRequired(Me.lblComplianceBuyIndicatorData, False)
        Me.lblComplianceBuyIndicatorData.Size = New System.Drawing.Size(68, 17)
        Me.lblComplianceBuyIndicatorData.TabIndex = 88
        Me.lblComplianceBuyIndicatorData.UseMnemonic = False
        '
        'lblNTEAmountData
        '
        Me.lblNTEAmountData.Location = New System.Drawing.Point(164, 34)
        Me.lblNTEAmountData.Name = "lblNTEAmountData"
        Me.extBase.SetNeverResize(Me.lblNTEAmountData, False)
        Me.extBase.SetRequired(Me.lblNTEAmountData, False)
        Me.lblNTEAmountData.Size = New System.Drawing.Size(68, 17)
        Me.lblNTEAmountData.TabIndex = 87
        Me.lblNTEAmountData.UseMnemonic = False
        '
        'lblAveragePriceData
        '
        Me.lblAveragePriceData.Location = New System.Drawing.Point(164, 14)
        Me.lblAveragePriceData.Name = "lblAveragePriceData"
        Me.extBase.SetNeverResize(Me.lblAveragePriceData, False)
        Me.extBase.SetRequired(Me.lblAveragePriceData, False)
        Me.lblAveragePriceData.Size = New System.Drawing.Size(68, 17)
        Me.lblAveragePriceData.TabIndex = 86
        Me.lblAveragePriceData.UseMnemonic = False
        '
        'lblVoidCodeData
        '
        Me.lblVoidCodeData.Location = New System.Drawing.Point(495, 39)
        Me.lblVoidCodeData.Name = "lblVoidCodeData"
        Me.extBase.SetNeverResize(Me.lblVoidCodeData, False)
        Me.extBase.SetRequired(Me.lblVoidCodeData, False)
        Me.lblVoidCodeData.Size = New System.Drawing.Size(135, 17)
        Me.lblVoidCodeData.TabIndex = 83
        Me.lblVoidCodeData.UseMnemonic = False
        '
        'lblVoidDateData
        '
        Me.lblVoidDateData.Location = New System.Drawing.Point(495, 14)
        Me.lblVoidDateData.Name = "lblVoidDateData"
        Me.extBase.SetNeverResize(Me.lblVoidDateData, False)
        Me.extBase.SetRequired(Me.lblVoidDateData, False)
        Me.lblVoidDateData.Size = New System.Drawing.Size(68, 17)
        Me.lblVoidDateData.TabIndex = 82
        Me.lblVoidDateData.UseMnemonic = False
        '
        'lblRebateProcessedDateData
        '
        Me.lblRebateProcessedDateData.Location = New System.Drawing.Point(164, 89)
        Me.lblRebateProcessedDateData.Name = "lblRebateProcessedDateData"
        Me.extBase.SetNeverResize(Me.lblRebateProcessedDateData, False)
        Me.extBase.SetRequired(Me.lblRebateProcessedDateData, False)
        Me.lblRebateProcessedDateData.Size = New System.Drawing.Size(68, 17)
        Me.lblRebateProcessedDateData.TabIndex = 81
        Me.lblRebateProcessedDateData.UseMnemonic = False
        '
        'lblOriginalFINumberData
        '
        Me.lblOriginalFINumberData.Location = New System.Drawing.Point(164, 64)
        Me.lblOriginalFINumberData.Name = "lblOriginalFINumberData"
        Me.extBase.SetNeverResize(Me.lblOriginalFINumberData, False)
        Me.extBase.SetRequired(Me.lblOriginalFINumberData, False)
        Me.lblOriginalFINumberData.Size = New System.Drawing.Size(68, 17)
        Me.lblOriginalFINumberData.TabIndex = 80
        Me.lblOriginalFINumberData.UseMnemonic = False
        '
        'lblReissuedToVendorData
        '
        Me.lblReissuedToVendorData.Location = New System.Drawing.Point(164, 39)
        Me.lblReissuedToVendorData.Name = "lblReissuedToVendorData"
        Me.extBase.SetNeverResize(Me.lblReissuedToVendorData, False)
        Me.extBase.SetRequired(Me.lblReissuedToVendorData, False)
        Me.lblReissuedToVendorData.Size = New System.Drawing.Size(68, 17)
        Me.lblReissuedToVendorData.TabIndex = 79
        Me.lblReissuedToVendorData.UseMnemonic = False
        '
        'lblReissuedToParticipantData
        '
        Me.lblReissuedToParticipantData.Location = New System.Drawing.Point(164, 14)
        Me.lblReissuedToParticipantData.Name = "lblReissuedToParticipantData"
        Me.extBase.SetNeverResize(Me.lblReissuedToParticipantData, False)
        Me.extBase.SetRequired(Me.lblReissuedToParticipantData, False)
        Me.lblReissuedToParticipantData.Size = New System.Drawing.Size(68, 17)
        Me.lblReissuedToParticipantData.TabIndex = 78
        Me.lblReissuedToParticipantData.UseMnemonic = False
        '
        'lblVendorUsesACHData
        '
        Me.lblVendorUsesACHData.Location = New System.Drawing.Point(495, 92)
        Me.lblVendorUsesACHData.Name = "lblVendorUsesACHData"
        Me.extBase.SetNeverResize(Me.lblVendorUsesACHData, False)
        Me.extBase.SetRequired(Me.lblVendorUsesACHData, False)
        Me.lblVendorUsesACHData.Size = New System.Drawing.Size(68, 17)
        Me.lblVendorUsesACHData.TabIndex = 77
        Me.lblVendorUsesACHData.UseMnemonic = False
        '
        'lblRejectedCodeData
        '
        Me.lblRejectedCodeData.Location = New System.Drawing.Point(495, 67)
        Me.lblRejectedCodeData.Name = "lblRejectedCodeData"
        Me.extBase.SetNeverResize(Me.lblRejectedCodeData, False)
        Me.extBase.SetRequired(Me.lblRejectedCodeData, False)
        Me.lblRejectedCodeData.Size = New System.Drawing.Size(198, 17)
        Me.lblRejectedCodeData.TabIndex = 76
        Me.lblRejectedCodeData.UseMnemonic = False
        '
        'lblRequestedAmountData
        '
        Me.lblRequestedAmountData.Location = New System.Drawing.Point(495, 42)
        Me.lblRequestedAmountData.Name = "lblRequestedAmountData"
        Me.extBase.SetNeverResize(Me.lblRequestedAmountData, False)
        Me.extBase.SetRequired(Me.lblRequestedAmountData, False)
        Me.lblRequestedAmountData.Size = New System.Drawing.Size(68, 17)
        Me.lblRequestedAmountData.TabIndex = 75
        Me.lblRequestedAmountData.UseMnemonic = False
        '
        'lblRequestedDateData
        '
        Me.lblRequestedDateData.Location = New System.Drawing.Point(495, 17)
        Me.lblRequestedDateData.Name = "lblRequestedDateData"
        Me.extBase.SetNeverResize(Me.lblRequestedDateData, False)
        Me.extBase.SetRequired(Me.lblRequestedDateData, False)
        Me.lblRequestedDateData.Size = New System.Drawing.Size(68, 17)
        Me.lblRequestedDateData.TabIndex = 74
        Me.lblRequestedDateData.UseMnemonic = False
        '
        'lblVendorData
        '
        Me.lblVendorData.Location = New System.Drawing.Point(164, 67)
        Me.lblVendorData.Name = "lblVendorData"
        Me.extBase.SetNeverResize(Me.lblVendorData, False)
        Me.extBase.SetRequired(Me.lblVendorData, False)
        Me.lblVendorData.Size = New System.Drawing.Size(224, 95)
        Me.lblVendorData.TabIndex = 73
        Me.lblVendorData.UseMnemonic = False
        '
        'lblRedeemedAmountData
        '
        Me.lblRedeemedAmountData.Location = New System.Drawing.Point(164, 42)
        Me.lblRedeemedAmountData.Name = "lblRedeemedAmountData"
        Me.extBase.SetNeverResize(Me.lblRedeemedAmountData, False)
        Me.extBase.SetRequired(Me.lblRedeemedAmountData, False)
        Me.lblRedeemedAmountData.Size = New System.Drawing.Size(68, 17)
        Me.lblRedeemedAmountData.TabIndex = 72
        Me.lblRedeemedAmountData.UseMnemonic = False
        '
        'lblRedeemedDateData
        '
        Me.lblRedeemedDateData.Location = New System.Drawing.Point(164, 17)
        Me.lblRedeemedDateData.Name = "lblRedeemedDateData"
        Me.extBase.SetNeverResize(Me.lblRedeemedDateData, False)
        Me.extBase.SetRequired(Me.lblRedeemedDateData, False)
        Me.lblRedeemedDateData.Size = New System.Drawing.Size(68, 17)
        Me.lblRedeemedDateData.TabIndex = 71
        Me.lblRedeemedDateData.UseMnemonic = False
        '
        'lblBankExtractDateData
        '
        Me.lblBankExtractDateData.Location = New System.Drawing.Point(495, 113)
        Me.lblBankExtractDateData.Name = "lblBankExtractDateData"
        Me.extBase.SetNeverResize(Me.lblBankExtractDateData, False)
        Me.extBase.SetRequired(Me.lblBankExtractDateData, False)
        Me.lblBankExtractDateData.Size = New System.Drawing.Size(68, 17)
        Me.lblBankExtractDateData.TabIndex = 70
        Me.lblBankExtractDateData.UseMnemonic = False
        '
        'lblMailedReasonData
        '
        Me.lblMailedReasonData.Location = New System.Drawing.Point(495, 89)
        Me.lblMailedReasonData.Name = "lblMailedReasonData"
        Me.extBase.SetNeverResize(Me.lblMailedReasonData, False)
        Me.extBase.SetRequired(Me.lblMailedReasonData, False)
        Me.lblMailedReasonData.Size = New System.Drawing.Size(135, 17)
        Me.lblMailedReasonData.TabIndex = 69
        Me.lblMailedReasonData.UseMnemonic = False
        '
        'lblMailedIndicatorData
        '
        Me.lblMailedIndicatorData.Location = New System.Drawing.Point(495, 63)
        Me.lblMailedIndicatorData.Name = "lblMailedIndicatorData"
        Me.extBase.SetNeverResize(Me.lblMailedIndicatorData, False)
        Me.extBase.SetRequired(Me.lblMailedIndicatorData, False)
        Me.lblMailedIndicatorData.Size = New System.Drawing.Size(68, 17)
        Me.lblMailedIndicatorData.TabIndex = 68
        Me.lblMailedIndicatorData.UseMnemonic = False
        '
        'lblOverrideReasonData
        '
        Me.lblOverrideReasonData.Location = New System.Drawing.Point(495, 38)
        Me.lblOverrideReasonData.Name = "lblOverrideReasonData"
        Me.extBase.SetNeverResize(Me.lblOverrideReasonData, False)
        Me.extBase.SetRequired(Me.lblOverrideReasonData, False)
        Me.lblOverrideReasonData.Size = New System.Drawing.Size(135, 17)
        Me.lblOverrideReasonData.TabIndex = 67
        Me.lblOverrideReasonData.UseMnemonic = False
        '
        'lblProrationData
        '
        Me.lblProrationData.Location = New System.Drawing.Point(495, 13)
        Me.lblProrationData.Name = "lblProrationData"
        Me.extBase.SetNeverResize(Me.lblProrationData, False)
        Me.extBase.SetRequired(Me.lblProrationData, False)
        Me.lblProrationData.Size = New System.Drawing.Size(99, 17)
        Me.lblProrationData.TabIndex = 66
        Me.lblProrationData.UseMnemonic = False
        '
        'lblStaffMemberData
        '
        Me.lblStaffMemberData.Location = New System.Drawing.Point(164, 142)
        Me.lblStaffMemberData.Name = "lblStaffMemberData"
        Me.extBase.SetNeverResize(Me.lblStaffMemberData, False)
        Me.extBase.SetRequired(Me.lblStaffMemberData, False)
        Me.lblStaffMemberData.Size = New System.Drawing.Size(215, 17)
        Me.lblStaffMemberData.TabIndex = 65
        Me.lblStaffMemberData.UseMnemonic = False
        '
        'lblExpirationDateData
        '
        Me.lblExpirationDateData.Location = New System.Drawing.Point(164, 117)
        Me.lblExpirationDateData.Name = "lblExpirationDateData"
        Me.extBase.SetNeverResize(Me.lblExpirationDateData, False)
        Me.extBase.SetRequired(Me.lblExpirationDateData, False)
        Me.lblExpirationDateData.Size = New System.Drawing.Size(68, 17)
        Me.lblExpirationDateData.TabIndex = 64
        Me.lblExpirationDateData.UseMnemonic = False
        '
        'lblCreateDateData
        '
        Me.lblCreateDateData.Location = New System.Drawing.Point(164, 92)
        Me.lblCreateDateData.Name = "lblCreateDateData"
        Me.extBase.SetNeverResize(Me.lblCreateDateData, False)
        Me.extBase.SetRequired(Me.lblCreateDateData, False)
        Me.lblCreateDateData.Size = New System.Drawing.Size(68, 17)
        Me.lblCreateDateData.TabIndex = 63
        Me.lblCreateDateData.UseMnemonic = False
        '
        'lblFISequenceNoData
        '
        Me.lblFISequenceNoData.Location = New System.Drawing.Point(164, 67)
        Me.lblFISequenceNoData.Name = "lblFISequenceNoData"
        Me.extBase.SetNeverResize(Me.lblFISequenceNoData, False)
        Me.extBase.SetRequired(Me.lblFISequenceNoData, False)
        Me.lblFISequenceNoData.Size = New System.Drawing.Size(68, 17)
        Me.lblFISequenceNoData.TabIndex = 62
        Me.lblFISequenceNoData.UseMnemonic = False
        '
        'lblLastDateToUseData
        '
        Me.lblLastDateToUseData.Location = New System.Drawing.Point(164, 42)
        Me.lblLastDateToUseData.Name = "lblLastDateToUseData"
        Me.extBase.SetNeverResize(Me.lblLastDateToUseData, False)
        Me.extBase.SetRequired(Me.lblLastDateToUseData, False)
        Me.lblLastDateToUseData.Size = New System.Drawing.Size(68, 17)
        Me.lblLastDateToUseData.TabIndex = 36
        Me.lblLastDateToUseData.UseMnemonic = False
        '
        'lblFirstDateToUseData
        '
        Me.lblFirstDateToUseData.Location = New System.Drawing.Point(164, 17)
        Me.lblFirstDateToUseData.Name = "lblFirstDateToUseData"
        Me.extBase.SetNeverResize(Me.lblFirstDateToUseData, False)
        Me.extBase.SetRequired(Me.lblFirstDateToUseData, False)
        Me.lblFirstDateToUseData.Size = New System.Drawing.Size(68, 17)
        Me.lblFirstDateToUseData.TabIndex = 35
        Me.lblFirstDateToUseData.UseMnemonic = False
        '
        'lblFirstDateToUse
        '
        Me.lblFirstDateToUse.AutoSize = True
        Me.lblFirstDateToUse.Location = New System.Drawing.Point(62, 17)
        Me.lblFirstDateToUse.Name = "lblFirstDateToUse"
        Me.extBase.SetNeverResize(Me.lblFirstDateToUse, False)
        Me.extBase.SetRequired(Me.lblFirstDateToUse, False)
        Me.lblFirstDateToUse.Size = New System.Drawing.Size(94, 13)
        Me.lblFirstDateToUse.TabIndex = 32
        Me.lblFirstDateToUse.Text = "First Date To Use:"
        Me.lblFirstDateToUse.UseMnemonic = False
        '
        'txtFINumber
        '
        Me.extBase.SetCanBeNegative(Me.txtFINumber, False)
        Me.extBase.SetIntegerLength(Me.txtFINumber, CType(8, Byte))
        Me.txtFINumber.Location = New System.Drawing.Point(397, 31)
        Me.txtFINumber.MaxLength = 8
        Me.txtFINumber.Name = "txtFINumber"
        Me.txtFINumber.Size = New System.Drawing.Size(100, 20)
        Me.txtFINumber.TabIndex = 34
        Me.extBase.SetValueType(Me.txtFINumber, TALMEBEX.Infrastructure.Control.AcceptedType.Integer)
        '
        'lblDirectShipdata
        '
        Me.lblDirectShipdata.Location = New System.Drawing.Point(495, 138)
        Me.lblDirectShipdata.Name = "lblDirectShipdata"
        Me.extBase.SetNeverResize(Me.lblDirectShipdata, False)
        Me.extBase.SetRequired(Me.lblDirectShipdata, False)
        Me.lblDirectShipdata.Size = New System.Drawing.Size(68, 17)
        Me.lblDirectShipdata.TabIndex = 72
        Me.lblDirectShipdata.UseMnemonic = False
        '
        'lblDirectShip
        '
        Me.lblDirectShip.AutoSize = True
        Me.lblDirectShip.Location = New System.Drawing.Point(427, 138)
        Me.lblDirectShip.Name = "lblDirectShip"
        Me.extBase.SetNeverResize(Me.lblDirectShip, False)
        Me.extBase.SetRequired(Me.lblDirectShip, False)
        Me.lblDirectShip.Size = New System.Drawing.Size(62, 13)
        Me.lblDirectShip.TabIndex = 71
        Me.lblDirectShip.Text = "Direct Ship:"
        Me.lblDirectShip.UseMnemonic = False
        '
        'lblCVV
        '
        Me.lblCVV.AutoSize = True
        Me.lblCVV.Location = New System.Drawing.Point(501, 34)
        Me.lblCVV.Name = "lblCVV"
        Me.extBase.SetNeverResize(Me.lblCVV, False)
        Me.extBase.SetRequired(Me.lblCVV, False)
        Me.lblCVV.Size = New System.Drawing.Size(0, 13)
        Me.lblCVV.TabIndex = 73
        Me.lblCVV.UseMnemonic = False
        '
        'grpVendorManagerOnly
        '
        Me.grpVendorManagerOnly.Controls.Add(Me.lblComplianceBuyIndicatorData)
        Me.grpVendorManagerOnly.Controls.Add(Me.lblNTEAmountData)
        Me.grpVendorManagerOnly.Controls.Add(Me.lblAveragePriceData)
        Me.grpVendorManagerOnly.Controls.Add(Me.lblAveragePrice)
        Me.grpVendorManagerOnly.Controls.Add(Me.lblNTEAmount)
        Me.grpVendorManagerOnly.Controls.Add(Me.lblComplianceBuyIndicator)
        Me.grpVendorManagerOnly.Location = New System.Drawing.Point(41, 508)
        Me.grpVendorManagerOnly.Name = "grpVendorManagerOnly"
        Me.grpVendorManagerOnly.Size = New System.Drawing.Size(711, 53)
        Me.grpVendorManagerOnly.TabIndex = 31
        Me.grpVendorManagerOnly.TabStop = False
        Me.grpVendorManagerOnly.Text = "Vendor Manager Only"
        '
        'grpFIStatus
        '
        Me.grpFIStatus.Controls.Add(Me.lblVoidCodeData)
        Me.grpFIStatus.Controls.Add(Me.lblVoidDateData)
        Me.grpFIStatus.Controls.Add(Me.lblRebateProcessedDateData)
        Me.grpFIStatus.Controls.Add(Me.lblOriginalFINumberData)
        Me.grpFIStatus.Controls.Add(Me.lblReissuedToVendorData)
        Me.grpFIStatus.Controls.Add(Me.lblReissuedToParticipantData)
        Me.grpFIStatus.Controls.Add(Me.lblReissuedToParticipant)
        Me.grpFIStatus.Controls.Add(Me.lblReissuedToVendor)
        Me.grpFIStatus.Controls.Add(Me.lblOriginalFINumber)
        Me.grpFIStatus.Controls.Add(Me.lblRebateProcessedDate)
        Me.grpFIStatus.Controls.Add(Me.lblVoidDate)
        Me.grpFIStatus.Controls.Add(Me.lblVoidCode)
        Me.grpFIStatus.Location = New System.Drawing.Point(41, 392)
        Me.grpFIStatus.Name = "grpFIStatus"
        Me.grpFIStatus.Size = New System.Drawing.Size(711, 112)
        Me.grpFIStatus.TabIndex = 32
        Me.grpFIStatus.TabStop = False
        Me.grpFIStatus.Text = "FI Status"
        '
        'grpRedemptionInformation
        '
        Me.grpRedemptionInformation.Controls.Add(Me.lblVendorUsesACHData)
        Me.grpRedemptionInformation.Controls.Add(Me.lblRejectedCodeData)
        Me.grpRedemptionInformation.Controls.Add(Me.lblRequestedAmountData)
        Me.grpRedemptionInformation.Controls.Add(Me.lblRequestedDateData)
        Me.grpRedemptionInformation.Controls.Add(Me.lblVendorData)
        Me.grpRedemptionInformation.Controls.Add(Me.lblRedeemedAmountData)
        Me.grpRedemptionInformation.Controls.Add(Me.lblRedeemedDateData)
        Me.grpRedemptionInformation.Controls.Add(Me.lblRedeemedDate)
        Me.grpRedemptionInformation.Controls.Add(Me.lblRedeemedAmount)
        Me.grpRedemptionInformation.Controls.Add(Me.lblVendor)
        Me.grpRedemptionInformation.Controls.Add(Me.lblRequestedDate)
        Me.grpRedemptionInformation.Controls.Add(Me.lblRequestedAmount)
        Me.grpRedemptionInformation.Controls.Add(Me.lblRejectedCode)
        Me.grpRedemptionInformation.Controls.Add(Me.lblVendorUsesACH)
        Me.grpRedemptionInformation.Location = New System.Drawing.Point(41, 221)
        Me.grpRedemptionInformation.Name = "grpRedemptionInformation"
        Me.grpRedemptionInformation.Size = New System.Drawing.Size(711, 167)
        Me.grpRedemptionInformation.TabIndex = 32
        Me.grpRedemptionInformation.TabStop = False
        Me.grpRedemptionInformation.Text = "Redemption Information"
        '
        'grpIssuanceInformation
        '
        Me.grpIssuanceInformation.Controls.Add(Me.lblDirectShipdata)
        Me.grpIssuanceInformation.Controls.Add(Me.lblDirectShip)
        Me.grpIssuanceInformation.Controls.Add(Me.lblBankExtractDateData)
        Me.grpIssuanceInformation.Controls.Add(Me.lblMailedReasonData)
        Me.grpIssuanceInformation.Controls.Add(Me.lblMailedIndicatorData)
        Me.grpIssuanceInformation.Controls.Add(Me.lblOverrideReasonData)
        Me.grpIssuanceInformation.Controls.Add(Me.lblProrationData)
        Me.grpIssuanceInformation.Controls.Add(Me.lblStaffMemberData)
        Me.grpIssuanceInformation.Controls.Add(Me.lblExpirationDateData)
        Me.grpIssuanceInformation.Controls.Add(Me.lblCreateDateData)
        Me.grpIssuanceInformation.Controls.Add(Me.lblFISequenceNoData)
        Me.grpIssuanceInformation.Controls.Add(Me.lblLastDateToUseData)
        Me.grpIssuanceInformation.Controls.Add(Me.lblFirstDateToUseData)
        Me.grpIssuanceInformation.Controls.Add(Me.lblFirstDateToUse)
        Me.grpIssuanceInformation.Controls.Add(Me.lblLastDateToUse)
        Me.grpIssuanceInformation.Controls.Add(Me.lblFISequenceNo)
        Me.grpIssuanceInformation.Controls.Add(Me.lblCreateDate)
        Me.grpIssuanceInformation.Controls.Add(Me.lblExpirationDate)
        Me.grpIssuanceInformation.Controls.Add(Me.lblStaffMember)
        Me.grpIssuanceInformation.Controls.Add(Me.lblProration)
        Me.grpIssuanceInformation.Controls.Add(Me.lblOverrideReason)
        Me.grpIssuanceInformation.Controls.Add(Me.lblMailedIndicator)
        Me.grpIssuanceInformation.Controls.Add(Me.lblMailedReason)
        Me.grpIssuanceInformation.Controls.Add(Me.lblBankExtractDate)
        Me.grpIssuanceInformation.Location = New System.Drawing.Point(41, 53)
        Me.grpIssuanceInformation.Name = "grpIssuanceInformation"
        Me.grpIssuanceInformation.Size = New System.Drawing.Size(711, 164)
        Me.grpIssuanceInformation.TabIndex = 32
        Me.grpIssuanceInformation.TabStop = False
        Me.grpIssuanceInformation.Text = "Issuance Information"
        '
        'btnRetrieveFI
        '
        Me.btnRetrieveFI.Location = New System.Drawing.Point(231, 28)
        Me.btnRetrieveFI.Name = "btnRetrieveFI"
        Me.btnRetrieveFI.Size = New System.Drawing.Size(75, 23)
        Me.btnRetrieveFI.TabIndex = 33
        Me.btnRetrieveFI.Text = "Retr&ieve FI"
        Me.btnRetrieveFI.UseVisualStyleBackColor = True
        '
        'bsFIVendor
        '
        Me.bsFIVendor.DataMember = "cFIVendorInfoList"
        Me.bsFIVendor.DataSource = Me.bsFIList
        '
        'bsFIList
        '
        Me.bsFIList.DataMember = "cFIList"
        Me.bsFIList.DataSource = GetType(TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cFIDatasetEntity)
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'FIDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 638)
        Me.Controls.Add(Me.lblCVV)
        Me.Controls.Add(Me.grpFIStatus)
        Me.Controls.Add(Me.grpRedemptionInformation)
        Me.Controls.Add(Me.grpIssuanceInformation)
        Me.Controls.Add(Me.txtFINumber)
        Me.Controls.Add(Me.btnRetrieveFI)
        Me.Controls.Add(Me.grpVendorManagerOnly)
        Me.Controls.Add(Me.lblFINumber)
        Me.HeaderText = "FI Detail"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/FI_Detail_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "FIDetail"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.lblFINumber, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.grpVendorManagerOnly, 0)
        Me.Controls.SetChildIndex(Me.btnRetrieveFI, 0)
        Me.Controls.SetChildIndex(Me.txtFINumber, 0)
        Me.Controls.SetChildIndex(Me.grpIssuanceInformation, 0)
        Me.Controls.SetChildIndex(Me.grpRedemptionInformation, 0)
        Me.Controls.SetChildIndex(Me.grpFIStatus, 0)
        Me.Controls.SetChildIndex(Me.lblCVV, 0)
        Me.grpVendorManagerOnly.ResumeLayout(False)
        Me.grpVendorManagerOnly.PerformLayout()
        Me.grpFIStatus.ResumeLayout(False)
        Me.grpFIStatus.PerformLayout()
        Me.grpRedemptionInformation.ResumeLayout(False)
        Me.grpRedemptionInformation.PerformLayout()
        Me.grpIssuanceInformation.ResumeLayout(False)
        Me.grpIssuanceInformation.PerformLayout()
        CType(Me.bsFIVendor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsFIList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFINumber As System.Windows.Forms.Label
    Friend WithEvents lblComplianceBuyIndicator As System.Windows.Forms.Label
    Friend WithEvents lblNTEAmount As System.Windows.Forms.Label
    Friend WithEvents lblAveragePrice As System.Windows.Forms.Label
    Friend WithEvents lblVoidCode As System.Windows.Forms.Label
    Friend WithEvents lblRebateProcessedDate As System.Windows.Forms.Label
    Friend WithEvents lblReissuedToVendor As System.Windows.Forms.Label
    Friend WithEvents lblRejectedCode As System.Windows.Forms.Label
    Friend WithEvents lblRequestedDate As System.Windows.Forms.Label
    Friend WithEvents lblVoidDate As System.Windows.Forms.Label
    Friend WithEvents lblOriginalFINumber As System.Windows.Forms.Label
    Friend WithEvents lblReissuedToParticipant As System.Windows.Forms.Label
    Friend WithEvents lblVendorUsesACH As System.Windows.Forms.Label
    Friend WithEvents lblRequestedAmount As System.Windows.Forms.Label
    Friend WithEvents lblVendor As System.Windows.Forms.Label
    Friend WithEvents lblRedeemedAmount As System.Windows.Forms.Label
    Friend WithEvents lblRedeemedDate As System.Windows.Forms.Label
    Friend WithEvents lblBankExtractDate As System.Windows.Forms.Label
    Friend WithEvents lblMailedReason As System.Windows.Forms.Label
    Friend WithEvents lblMailedIndicator As System.Windows.Forms.Label
    Friend WithEvents lblOverrideReason As System.Windows.Forms.Label
    Friend WithEvents lblProration As System.Windows.Forms.Label
    Friend WithEvents lblStaffMember As System.Windows.Forms.Label
    Friend WithEvents lblExpirationDate As System.Windows.Forms.Label
    Friend WithEvents lblCreateDate As System.Windows.Forms.Label
    Friend WithEvents lblFISequenceNo As System.Windows.Forms.Label
    Friend WithEvents lblLastDateToUse As System.Windows.Forms.Label
    Friend WithEvents grpVendorManagerOnly As System.Windows.Forms.GroupBox
    Friend WithEvents grpFIStatus As System.Windows.Forms.GroupBox
    Friend WithEvents grpRedemptionInformation As System.Windows.Forms.GroupBox
    Friend WithEvents grpIssuanceInformation As System.Windows.Forms.GroupBox
    Friend WithEvents lblFirstDateToUse As System.Windows.Forms.Label
    Friend WithEvents btnRetrieveFI As System.Windows.Forms.Button
    Friend WithEvents txtFINumber As System.Windows.Forms.TextBox
    Friend WithEvents lblFirstDateToUseData As System.Windows.Forms.Label
    Friend WithEvents lblRejectedCodeData As System.Windows.Forms.Label
    Friend WithEvents lblRequestedAmountData As System.Windows.Forms.Label
    Friend WithEvents lblRequestedDateData As System.Windows.Forms.Label
    Friend WithEvents lblVendorData As System.Windows.Forms.Label
    Friend WithEvents lblRedeemedAmountData As System.Windows.Forms.Label
    Friend WithEvents lblRedeemedDateData As System.Windows.Forms.Label
    Friend WithEvents lblBankExtractDateData As System.Windows.Forms.Label
    Friend WithEvents lblMailedReasonData As System.Windows.Forms.Label
    Friend WithEvents lblMailedIndicatorData As System.Windows.Forms.Label
    Friend WithEvents lblOverrideReasonData As System.Windows.Forms.Label
    Friend WithEvents lblProrationData As System.Windows.Forms.Label
    Friend WithEvents lblStaffMemberData As System.Windows.Forms.Label
    Friend WithEvents lblExpirationDateData As System.Windows.Forms.Label
    Friend WithEvents lblCreateDateData As System.Windows.Forms.Label
    Friend WithEvents lblFISequenceNoData As System.Windows.Forms.Label
    Friend WithEvents lblLastDateToUseData As System.Windows.Forms.Label
    Friend WithEvents lblComplianceBuyIndicatorData As System.Windows.Forms.Label
    Friend WithEvents lblNTEAmountData As System.Windows.Forms.Label
    Friend WithEvents lblAveragePriceData As System.Windows.Forms.Label
    Friend WithEvents lblVoidCodeData As System.Windows.Forms.Label
    Friend WithEvents lblVoidDateData As System.Windows.Forms.Label
    Friend WithEvents lblRebateProcessedDateData As System.Windows.Forms.Label
    Friend WithEvents lblOriginalFINumberData As System.Windows.Forms.Label
    Friend WithEvents lblReissuedToVendorData As System.Windows.Forms.Label
    Friend WithEvents lblReissuedToParticipantData As System.Windows.Forms.Label
    Friend WithEvents lblVendorUsesACHData As System.Windows.Forms.Label
    Friend WithEvents extBase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents bsFIVendor As System.Windows.Forms.BindingSource
    Friend WithEvents bsFIList As System.Windows.Forms.BindingSource
    Friend WithEvents lblDirectShipdata As System.Windows.Forms.Label
    Friend WithEvents lblDirectShip As System.Windows.Forms.Label
    Friend WithEvents lblCVV As System.Windows.Forms.Label
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
#End Region
End Class
