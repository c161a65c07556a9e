<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecordSurvey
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.extbase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.lblDueDate = New System.Windows.Forms.Label()
        Me.lblSurveysReceived = New System.Windows.Forms.Label()
        Me.lblTotalVendors = New System.Windows.Forms.Label()
        Me.lblFilterByOwner = New System.Windows.Forms.Label()
        Me.lblFilterByChain = New System.Windows.Forms.Label()
        Me.lblType = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblSurveysEntered = New System.Windows.Forms.Label()
        Me.lblVendorCount = New System.Windows.Forms.Label()
        Me.lblReceivedCount = New System.Windows.Forms.Label()
        Me.lblEnteredCount = New System.Windows.Forms.Label()
        Me.lblDueDateData = New System.Windows.Forms.Label()
        Me.lblNameData = New System.Windows.Forms.Label()
        Me.lblTypeData = New System.Windows.Forms.Label()
        Me.lblGrid1 = New System.Windows.Forms.Label()
        Me.btnCalculate = New System.Windows.Forms.Button()
        Me.cboFilterByChain = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.cboFilterByOwner = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.grdVendor = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.grdLaId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdFFvendorId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdName = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.grdPeerGroupNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdIsReceived = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdIsEntered = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bsPriceSurvey = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsSurveyVendor = New System.Windows.Forms.BindingSource(Me.components)
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        CType(Me.grdVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsPriceSurvey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsSurveyVendor, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.baseNavigatorUserControl.NavigatorLabelText = "Surveys"
        '
        'lblmodifiedDate
        '
        Me.extbase.SetNeverResize(Me.lblmodifiedDate, False)
        Me.extbase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.UseMnemonic = False
        '
        'lblModifiedUser
        '
        Me.extbase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extbase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.UseMnemonic = False
        '
        'txtFocus
        '
        Me.extbase.SetCanBeNegative(Me.txtFocus, False)
        Me.extbase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.extbase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.AllPrintable)
        '
        'lblDueDate
        '
        Me.lblDueDate.AutoSize = True
        Me.lblDueDate.Location = New System.Drawing.Point(290, 66)
        Me.lblDueDate.Name = "lblDueDate"
        Me.extbase.SetNeverResize(Me.lblDueDate, False)
        Me.extbase.SetRequired(Me.lblDueDate, False)
        Me.lblDueDate.Size = New System.Drawing.Size(56, 13)
        Me.lblDueDate.TabIndex = 2
        Me.lblDueDate.Text = "Due Date:"
        Me.lblDueDate.UseMnemonic = False
        '
        'lblSurveysReceived
        '
        Me.lblSurveysReceived.AutoSize = True
        Me.lblSurveysReceived.Location = New System.Drawing.Point(260, 184)
        Me.lblSurveysReceived.Name = "lblSurveysReceived"
        Me.extbase.SetNeverResize(Me.lblSurveysReceived, False)
        Me.extbase.SetRequired(Me.lblSurveysReceived, False)
        Me.lblSurveysReceived.Size = New System.Drawing.Size(97, 13)
        Me.lblSurveysReceived.TabIndex = 3
        Me.lblSurveysReceived.Text = "Surveys Received:"
        Me.lblSurveysReceived.UseMnemonic = False
        '
        'lblTotalVendors
        '
        Me.lblTotalVendors.AutoSize = True
        Me.lblTotalVendors.Location = New System.Drawing.Point(61, 184)
        Me.lblTotalVendors.Name = "lblTotalVendors"
        Me.extbase.SetNeverResize(Me.lblTotalVendors, False)
        Me.extbase.SetRequired(Me.lblTotalVendors, False)
        Me.lblTotalVendors.Size = New System.Drawing.Size(77, 13)
        Me.lblTotalVendors.TabIndex = 4
        Me.lblTotalVendors.Text = "Total Vendors:"
        Me.lblTotalVendors.UseMnemonic = False
        '
        'lblFilterByOwner
        '
        Me.lblFilterByOwner.ForeColor = System.Drawing.Color.Red
        Me.lblFilterByOwner.Location = New System.Drawing.Point(392, 149)
        Me.lblFilterByOwner.Name = "lblFilterByOwner"
        Me.extbase.SetNeverResize(Me.lblFilterByOwner, False)
        Me.extbase.SetRequired(Me.lblFilterByOwner, True)
        Me.lblFilterByOwner.Size = New System.Drawing.Size(109, 13)
        Me.lblFilterByOwner.TabIndex = 5
        Me.lblFilterByOwner.Text = "*Filter By Owner"
        Me.lblFilterByOwner.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFilterByOwner.UseMnemonic = False
        '
        'lblFilterByChain
        '
        Me.lblFilterByChain.ForeColor = System.Drawing.Color.Red
        Me.lblFilterByChain.Location = New System.Drawing.Point(31, 149)
        Me.lblFilterByChain.Name = "lblFilterByChain"
        Me.extbase.SetNeverResize(Me.lblFilterByChain, False)
        Me.extbase.SetRequired(Me.lblFilterByChain, True)
        Me.lblFilterByChain.Size = New System.Drawing.Size(86, 13)
        Me.lblFilterByChain.TabIndex = 6
        Me.lblFilterByChain.Text = "*Filter By Chain"
        Me.lblFilterByChain.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFilterByChain.UseMnemonic = False
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(248, 117)
        Me.lblType.Name = "lblType"
        Me.extbase.SetNeverResize(Me.lblType, False)
        Me.extbase.SetRequired(Me.lblType, False)
        Me.lblType.Size = New System.Drawing.Size(98, 13)
        Me.lblType.TabIndex = 7
        Me.lblType.Text = "Survey Price Type:"
        Me.lblType.UseMnemonic = False
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(282, 92)
        Me.lblName.Name = "lblName"
        Me.extbase.SetNeverResize(Me.lblName, False)
        Me.extbase.SetRequired(Me.lblName, False)
        Me.lblName.Size = New System.Drawing.Size(64, 13)
        Me.lblName.TabIndex = 8
        Me.lblName.Text = "Survey List:"
        Me.lblName.UseMnemonic = False
        '
        'lblSurveysEntered
        '
        Me.lblSurveysEntered.AutoSize = True
        Me.lblSurveysEntered.Location = New System.Drawing.Point(483, 184)
        Me.lblSurveysEntered.Name = "lblSurveysEntered"
        Me.extbase.SetNeverResize(Me.lblSurveysEntered, False)
        Me.extbase.SetRequired(Me.lblSurveysEntered, False)
        Me.lblSurveysEntered.Size = New System.Drawing.Size(94, 13)
        Me.lblSurveysEntered.TabIndex = 20
        Me.lblSurveysEntered.Text = "Surveys Entered: "
        Me.lblSurveysEntered.UseMnemonic = False
        '
        'lblVendorCount
        '
        Me.lblVendorCount.Location = New System.Drawing.Point(144, 184)
        Me.lblVendorCount.Name = "lblVendorCount"
        Me.extbase.SetNeverResize(Me.lblVendorCount, False)
        Me.extbase.SetRequired(Me.lblVendorCount, False)
        Me.lblVendorCount.Size = New System.Drawing.Size(81, 18)
        Me.lblVendorCount.TabIndex = 21
        Me.lblVendorCount.UseMnemonic = False
        '
        'lblReceivedCount
        '
        Me.lblReceivedCount.Location = New System.Drawing.Point(363, 184)
        Me.lblReceivedCount.Name = "lblReceivedCount"
        Me.extbase.SetNeverResize(Me.lblReceivedCount, False)
        Me.extbase.SetRequired(Me.lblReceivedCount, False)
        Me.lblReceivedCount.Size = New System.Drawing.Size(79, 18)
        Me.lblReceivedCount.TabIndex = 22
        Me.lblReceivedCount.UseMnemonic = False
        '
        'lblEnteredCount
        '
        Me.lblEnteredCount.Location = New System.Drawing.Point(583, 184)
        Me.lblEnteredCount.Name = "lblEnteredCount"
        Me.extbase.SetNeverResize(Me.lblEnteredCount, False)
        Me.extbase.SetRequired(Me.lblEnteredCount, False)
        Me.lblEnteredCount.Size = New System.Drawing.Size(94, 18)
        Me.lblEnteredCount.TabIndex = 23
        Me.lblEnteredCount.UseMnemonic = False
        '
        'lblDueDateData
        '
        Me.lblDueDateData.Location = New System.Drawing.Point(352, 66)
        Me.lblDueDateData.Name = "lblDueDateData"
        Me.extbase.SetNeverResize(Me.lblDueDateData, False)
        Me.extbase.SetRequired(Me.lblDueDateData, False)
        Me.lblDueDateData.Size = New System.Drawing.Size(345, 13)
        Me.lblDueDateData.TabIndex = 24
        Me.lblDueDateData.UseMnemonic = False
        '
        'lblNameData
        '
        Me.lblNameData.Location = New System.Drawing.Point(352, 92)
        Me.lblNameData.Name = "lblNameData"
        Me.extbase.SetNeverResize(Me.lblNameData, False)
        Me.extbase.SetRequired(Me.lblNameData, False)
        Me.lblNameData.Size = New System.Drawing.Size(345, 13)
        Me.lblNameData.TabIndex = 25
        Me.lblNameData.UseMnemonic = False
        '
        'lblTypeData
        '
        Me.hpHelp.SetHelpKeyword(Me.lblTypeData, "/Vendor_Management_Panels/Record_Survey_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me.lblTypeData, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblTypeData.Location = New System.Drawing.Point(352, 117)
        Me.lblTypeData.Name = "lblTypeData"
        Me.extbase.SetNeverResize(Me.lblTypeData, False)
        Me.extbase.SetRequired(Me.lblTypeData, False)
        Me.hpHelp.SetShowHelp(Me.lblTypeData, True)
        Me.lblTypeData.Size = New System.Drawing.Size(345, 13)
        Me.lblTypeData.TabIndex = 26
        Me.lblTypeData.UseMnemonic = False
        '
        'lblGrid1
        '
        Me.lblGrid1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid1.Location = New System.Drawing.Point(12, 202)
        Me.lblGrid1.Name = "lblGrid1"
        Me.extbase.SetNeverResize(Me.lblGrid1, False)
        Me.extbase.SetRequired(Me.lblGrid1, False)
        Me.lblGrid1.Size = New System.Drawing.Size(776, 20)
        Me.lblGrid1.TabIndex = 402
        Me.lblGrid1.Text = "Vendors Included In Survey"
        Me.lblGrid1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGrid1.UseMnemonic = False
        '
        'btnCalculate
        '
        Me.btnCalculate.Location = New System.Drawing.Point(63, 66)
        Me.btnCalculate.Name = "btnCalculate"
        Me.btnCalculate.Size = New System.Drawing.Size(143, 26)
        Me.btnCalculate.TabIndex = 15
        Me.btnCalculate.Text = "Ca&lculate Average Prices"
        Me.btnCalculate.UseVisualStyleBackColor = True
        '
        'cboFilterByChain
        '
        Me.cboFilterByChain.AllowNull = False
        Me.cboFilterByChain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterByChain.FormattingEnabled = True
        Me.cboFilterByChain.Location = New System.Drawing.Point(123, 146)
        Me.cboFilterByChain.MyActiveList = Nothing
        Me.cboFilterByChain.MyList = Nothing
        Me.cboFilterByChain.Name = "cboFilterByChain"
        Me.cboFilterByChain.ReadOnly = False
        Me.cboFilterByChain.Size = New System.Drawing.Size(278, 21)
        Me.cboFilterByChain.TabIndex = 16
        Me.cboFilterByChain.Type = TALMEBEX.Infrastructure.Control.AcceptedType.AllPrintable
        '
        'cboFilterByOwner
        '
        Me.cboFilterByOwner.AllowNull = False
        Me.cboFilterByOwner.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterByOwner.FormattingEnabled = True
        Me.cboFilterByOwner.Location = New System.Drawing.Point(507, 146)
        Me.cboFilterByOwner.MyActiveList = Nothing
        Me.cboFilterByOwner.MyList = Nothing
        Me.cboFilterByOwner.Name = "cboFilterByOwner"
        Me.cboFilterByOwner.ReadOnly = False
        Me.cboFilterByOwner.Size = New System.Drawing.Size(266, 21)
        Me.cboFilterByOwner.TabIndex = 17
        Me.cboFilterByOwner.Type = TALMEBEX.Infrastructure.Control.AcceptedType.AllPrintable
        '
        'grdVendor
        '
        Me.grdVendor.AddRowButton = Nothing
        Me.grdVendor.AllowUserToAddRows = False
        Me.grdVendor.AllowUserToDeleteRows = False
        Me.grdVendor.AllowUserToResizeColumns = False
        Me.grdVendor.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdVendor.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdVendor.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdVendor.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdVendor.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdVendor.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdVendor.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdLaId, Me.grdFFvendorId, Me.grdName, Me.grdPeerGroupNumber, Me.grdIsReceived, Me.grdIsEntered})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdVendor.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdVendor.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdVendor.EnableHeadersVisualStyles = False
        Me.grdVendor.GridColor = System.Drawing.SystemColors.Control
        Me.grdVendor.Location = New System.Drawing.Point(12, 221)
        Me.grdVendor.MultiSelect = False
        Me.grdVendor.Name = "grdVendor"
        Me.grdVendor.ReadOnly = True
        Me.grdVendor.RemoveRowButton = Nothing
        Me.grdVendor.RowEditing = -1
        Me.grdVendor.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdVendor.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdVendor.RowHeadersWidth = 21
        Me.grdVendor.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdVendor.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdVendor.RowValid = True
        Me.grdVendor.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdVendor.Size = New System.Drawing.Size(776, 224)
        Me.grdVendor.TabIndex = 19
        '
        'grdLaId
        '
        Me.grdLaId.HeaderText = "LA ID"
        Me.grdLaId.Name = "grdLaId"
        Me.grdLaId.ReadOnly = True
        '
        'grdFFvendorId
        '
        Me.grdFFvendorId.HeaderText = "Vendor ID"
        Me.grdFFvendorId.Name = "grdFFvendorId"
        Me.grdFFvendorId.ReadOnly = True
        '
        'grdName
        '
        Me.grdName.HeaderText = "Name"
        Me.grdName.Name = "grdName"
        Me.grdName.ReadOnly = True
        '
        'grdPeerGroupNumber
        '
        Me.grdPeerGroupNumber.HeaderText = "PG #"
        Me.grdPeerGroupNumber.Name = "grdPeerGroupNumber"
        Me.grdPeerGroupNumber.ReadOnly = True
        '
        'grdIsReceived
        '
        Me.grdIsReceived.HeaderText = "Received?"
        Me.grdIsReceived.Name = "grdIsReceived"
        Me.grdIsReceived.ReadOnly = True
        Me.grdIsReceived.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'grdIsEntered
        '
        Me.grdIsEntered.HeaderText = "Entered?"
        Me.grdIsEntered.Name = "grdIsEntered"
        Me.grdIsEntered.ReadOnly = True
        Me.grdIsEntered.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'RecordSurvey
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.cboFilterByChain)
        Me.Controls.Add(Me.lblGrid1)
        Me.Controls.Add(Me.lblTypeData)
        Me.Controls.Add(Me.lblNameData)
        Me.Controls.Add(Me.lblDueDateData)
        Me.Controls.Add(Me.lblEnteredCount)
        Me.Controls.Add(Me.lblReceivedCount)
        Me.Controls.Add(Me.lblVendorCount)
        Me.Controls.Add(Me.lblSurveysEntered)
        Me.Controls.Add(Me.grdVendor)
        Me.Controls.Add(Me.cboFilterByOwner)
        Me.Controls.Add(Me.btnCalculate)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.lblFilterByChain)
        Me.Controls.Add(Me.lblFilterByOwner)
        Me.Controls.Add(Me.lblTotalVendors)
        Me.Controls.Add(Me.lblSurveysReceived)
        Me.Controls.Add(Me.lblDueDate)
        Me.HeaderText = "Record Survey"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Record_Survey_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "RecordSurvey"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
        Me.Controls.SetChildIndex(Me.lblDueDate, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblSurveysReceived, 0)
        Me.Controls.SetChildIndex(Me.lblTotalVendors, 0)
        Me.Controls.SetChildIndex(Me.lblFilterByOwner, 0)
        Me.Controls.SetChildIndex(Me.lblFilterByChain, 0)
        Me.Controls.SetChildIndex(Me.lblType, 0)
        Me.Controls.SetChildIndex(Me.lblName, 0)
        Me.Controls.SetChildIndex(Me.btnCalculate, 0)
        Me.Controls.SetChildIndex(Me.cboFilterByOwner, 0)
        Me.Controls.SetChildIndex(Me.grdVendor, 0)
        Me.Controls.SetChildIndex(Me.lblSurveysEntered, 0)
        Me.Controls.SetChildIndex(Me.lblVendorCount, 0)
        Me.Controls.SetChildIndex(Me.lblReceivedCount, 0)
        Me.Controls.SetChildIndex(Me.lblEnteredCount, 0)
        Me.Controls.SetChildIndex(Me.lblDueDateData, 0)
        Me.Controls.SetChildIndex(Me.lblNameData, 0)
        Me.Controls.SetChildIndex(Me.lblTypeData, 0)
        Me.Controls.SetChildIndex(Me.lblGrid1, 0)
        Me.Controls.SetChildIndex(Me.cboFilterByChain, 0)
        CType(Me.grdVendor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsPriceSurvey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsSurveyVendor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDueDate As System.Windows.Forms.Label
    Friend WithEvents lblSurveysReceived As System.Windows.Forms.Label
    Friend WithEvents lblTotalVendors As System.Windows.Forms.Label
    Friend WithEvents lblFilterByOwner As System.Windows.Forms.Label
    Friend WithEvents lblFilterByChain As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents btnCalculate As System.Windows.Forms.Button
    Friend WithEvents cboFilterByChain As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents cboFilterByOwner As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents grdVendor As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents lblSurveysEntered As System.Windows.Forms.Label
    Friend WithEvents lblVendorCount As System.Windows.Forms.Label
    Friend WithEvents lblReceivedCount As System.Windows.Forms.Label
    Friend WithEvents lblEnteredCount As System.Windows.Forms.Label
    Friend WithEvents lblDueDateData As System.Windows.Forms.Label
    Friend WithEvents lblNameData As System.Windows.Forms.Label
    Friend WithEvents lblTypeData As System.Windows.Forms.Label
    Friend WithEvents lblGrid1 As System.Windows.Forms.Label
    Friend WithEvents bsPriceSurvey As System.Windows.Forms.BindingSource
    Friend WithEvents bsSurveyVendor As System.Windows.Forms.BindingSource
    Friend WithEvents grdLaId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdFFvendorId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdName As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents grdPeerGroupNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdIsReceived As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdIsEntered As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider

End Class
