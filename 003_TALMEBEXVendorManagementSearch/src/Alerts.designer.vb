<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Alerts
    Inherits Infrastructure.Layout.BaseClass_Form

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
        Dim LinkData3 As TALMEBEX.Infrastructure.Control.WICLinkRichTextBox.LinkData = New TALMEBEX.Infrastructure.Control.WICLinkRichTextBox.LinkData()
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
        Me.extBase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.lblGrid = New System.Windows.Forms.Label()
        Me.lblGridHeader = New System.Windows.Forms.Label()
        Me.txtAlerts = New TALMEBEX.Infrastructure.Control.WICLinkRichTextBox()
        Me.grdStatus = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.grdVendorIDLink = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.grdName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdCity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdStatusColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdLocalAgency = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        Me.grdFederalFiscalYearTotals = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.grdFirstColumnDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdPercent = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.grdStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdFederalFiscalYearTotals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblmodifiedDate
        '
        Me.lblmodifiedDate.Enabled = False
        Me.lblmodifiedDate.Location = New System.Drawing.Point(703, 422)
        Me.extBase.SetNeverResize(Me.lblmodifiedDate, False)
        Me.extBase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.TabIndex = 8
        Me.lblmodifiedDate.UseMnemonic = False
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Enabled = False
        Me.lblModifiedUser.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblModifiedUser.Location = New System.Drawing.Point(463, 412)
        Me.extBase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extBase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.Size = New System.Drawing.Size(305, 10)
        Me.lblModifiedUser.TabIndex = 7
        Me.lblModifiedUser.UseMnemonic = False
        '
        'txtFocus
        '
        Me.extBase.SetCanBeNegative(Me.txtFocus, False)
        Me.extBase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.txtFocus.Location = New System.Drawing.Point(-20, 37)
        Me.txtFocus.Size = New System.Drawing.Size(18, 20)
        Me.txtFocus.TabIndex = 0
        Me.extBase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.None)
        '
        'lblGrid
        '
        Me.lblGrid.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid.Location = New System.Drawing.Point(12, 332)
        Me.lblGrid.Name = "lblGrid"
        Me.extBase.SetNeverResize(Me.lblGrid, False)
        Me.extBase.SetRequired(Me.lblGrid, False)
        Me.lblGrid.Size = New System.Drawing.Size(758, 20)
        Me.lblGrid.TabIndex = 5
        Me.lblGrid.Text = "Upcoming Status Changes"
        Me.lblGrid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGrid.UseMnemonic = False
        '
        'lblGridHeader
        '
        Me.lblGridHeader.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGridHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGridHeader.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGridHeader.Location = New System.Drawing.Point(122, 29)
        Me.lblGridHeader.Name = "lblGridHeader"
        Me.extBase.SetNeverResize(Me.lblGridHeader, False)
        Me.extBase.SetRequired(Me.lblGridHeader, False)
        Me.lblGridHeader.Size = New System.Drawing.Size(373, 20)
        Me.lblGridHeader.TabIndex = 403
        Me.lblGridHeader.Text = "Federal Fiscal Year Totals"
        Me.lblGridHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblGridHeader.UseMnemonic = False
        '
        'txtAlerts
        '
        Me.txtAlerts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAlerts.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtAlerts.DetectUrls = False
        Me.txtAlerts.Location = New System.Drawing.Point(12, 187)
        LinkData3.HyperLinkData = Nothing
        LinkData3.LinkText = Nothing
        LinkData3.SupplementLinkData1 = Nothing
        LinkData3.SupplementLinkData2 = Nothing
        LinkData3.SupplementLinkData3 = Nothing
        LinkData3.SupplementLinkData4 = Nothing
        LinkData3.Type = 0
        Me.txtAlerts.MyLinkData = LinkData3
        Me.txtAlerts.Name = "txtAlerts"
        Me.txtAlerts.ReadOnly = True
        Me.txtAlerts.Size = New System.Drawing.Size(758, 140)
        Me.txtAlerts.TabIndex = 4
        Me.txtAlerts.TabStop = False
        Me.txtAlerts.Text = ""
        '
        'grdStatus
        '
        Me.grdStatus.AddRowButton = Nothing
        Me.grdStatus.AllowUserToAddRows = False
        Me.grdStatus.AllowUserToDeleteRows = False
        Me.grdStatus.AllowUserToResizeColumns = False
        Me.grdStatus.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdStatus.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdStatus.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdStatus.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdStatus.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdStatus.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdStatus.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdVendorIDLink, Me.grdName, Me.grdAddress, Me.grdCity, Me.grdStatusColumn, Me.grdLocalAgency})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdStatus.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdStatus.EnableHeadersVisualStyles = False
        Me.grdStatus.GridColor = System.Drawing.SystemColors.Control
        Me.grdStatus.Location = New System.Drawing.Point(12, 352)
        Me.grdStatus.MultiSelect = False
        Me.grdStatus.Name = "grdStatus"
        Me.grdStatus.ReadOnly = True
        Me.grdStatus.RemoveRowButton = Nothing
        Me.grdStatus.RowEditing = -1
        Me.grdStatus.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdStatus.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdStatus.RowHeadersWidth = 21
        Me.grdStatus.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdStatus.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdStatus.RowValid = True
        Me.grdStatus.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdStatus.Size = New System.Drawing.Size(758, 140)
        Me.grdStatus.TabIndex = 6
        '
        'grdVendorIDLink
        '
        Me.grdVendorIDLink.Frozen = True
        Me.grdVendorIDLink.HeaderText = "Vendor ID"
        Me.grdVendorIDLink.Name = "grdVendorIDLink"
        Me.grdVendorIDLink.ReadOnly = True
        Me.grdVendorIDLink.Width = 70
        '
        'grdName
        '
        Me.grdName.HeaderText = "Vendor Name"
        Me.grdName.Name = "grdName"
        Me.grdName.ReadOnly = True
        Me.grdName.Width = 160
        '
        'grdAddress
        '
        Me.grdAddress.HeaderText = "Address"
        Me.grdAddress.Name = "grdAddress"
        Me.grdAddress.ReadOnly = True
        Me.grdAddress.Width = 140
        '
        'grdCity
        '
        Me.grdCity.HeaderText = "City"
        Me.grdCity.Name = "grdCity"
        Me.grdCity.ReadOnly = True
        Me.grdCity.Width = 110
        '
        'grdStatusColumn
        '
        Me.grdStatusColumn.HeaderText = "Status"
        Me.grdStatusColumn.Name = "grdStatusColumn"
        Me.grdStatusColumn.ReadOnly = True
        Me.grdStatusColumn.Width = 110
        '
        'grdLocalAgency
        '
        Me.grdLocalAgency.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.grdLocalAgency.HeaderText = "Local Agency"
        Me.grdLocalAgency.MinimumWidth = 40
        Me.grdLocalAgency.Name = "grdLocalAgency"
        Me.grdLocalAgency.ReadOnly = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(12, 37)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.btnRefresh.TabIndex = 1
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'grdFederalFiscalYearTotals
        '
        Me.grdFederalFiscalYearTotals.AddRowButton = Nothing
        Me.grdFederalFiscalYearTotals.AllowUserToAddRows = False
        Me.grdFederalFiscalYearTotals.AllowUserToDeleteRows = False
        Me.grdFederalFiscalYearTotals.AllowUserToResizeColumns = False
        Me.grdFederalFiscalYearTotals.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdFederalFiscalYearTotals.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.grdFederalFiscalYearTotals.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdFederalFiscalYearTotals.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdFederalFiscalYearTotals.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.grdFederalFiscalYearTotals.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdFederalFiscalYearTotals.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdFirstColumnDescription, Me.grdCount, Me.grdPercent})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdFederalFiscalYearTotals.DefaultCellStyle = DataGridViewCellStyle8
        Me.grdFederalFiscalYearTotals.EnableHeadersVisualStyles = False
        Me.grdFederalFiscalYearTotals.GridColor = System.Drawing.SystemColors.Control
        Me.grdFederalFiscalYearTotals.Location = New System.Drawing.Point(122, 49)
        Me.grdFederalFiscalYearTotals.MultiSelect = False
        Me.grdFederalFiscalYearTotals.Name = "grdFederalFiscalYearTotals"
        Me.grdFederalFiscalYearTotals.ReadOnly = True
        Me.grdFederalFiscalYearTotals.RemoveRowButton = Nothing
        Me.grdFederalFiscalYearTotals.RowEditing = -1
        Me.grdFederalFiscalYearTotals.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.grdFederalFiscalYearTotals.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.grdFederalFiscalYearTotals.RowHeadersWidth = 21
        Me.grdFederalFiscalYearTotals.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdFederalFiscalYearTotals.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.grdFederalFiscalYearTotals.RowValid = True
        Me.grdFederalFiscalYearTotals.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdFederalFiscalYearTotals.Size = New System.Drawing.Size(373, 132)
        Me.grdFederalFiscalYearTotals.TabIndex = 402
        '
        'grdFirstColumnDescription
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.grdFirstColumnDescription.DefaultCellStyle = DataGridViewCellStyle10
        Me.grdFirstColumnDescription.HeaderText = ""
        Me.grdFirstColumnDescription.Name = "grdFirstColumnDescription"
        Me.grdFirstColumnDescription.ReadOnly = True
        Me.grdFirstColumnDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.grdFirstColumnDescription.Width = 210
        '
        'grdCount
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.grdCount.DefaultCellStyle = DataGridViewCellStyle11
        Me.grdCount.HeaderText = "Count"
        Me.grdCount.Name = "grdCount"
        Me.grdCount.ReadOnly = True
        Me.grdCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.grdCount.Width = 70
        '
        'grdPercent
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.grdPercent.DefaultCellStyle = DataGridViewCellStyle12
        Me.grdPercent.HeaderText = "Percent"
        Me.grdPercent.Name = "grdPercent"
        Me.grdPercent.ReadOnly = True
        Me.grdPercent.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.grdPercent.Width = 70
        '
        'Alerts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.lblGridHeader)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.lblGrid)
        Me.Controls.Add(Me.grdStatus)
        Me.Controls.Add(Me.txtAlerts)
        Me.Controls.Add(Me.grdFederalFiscalYearTotals)
        Me.HeaderText = "Date Alerts"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Date_Alerts_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "Alerts"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Text = "EventsSummary"
        Me.Controls.SetChildIndex(Me.grdFederalFiscalYearTotals, 0)
        Me.Controls.SetChildIndex(Me.txtAlerts, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.grdStatus, 0)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.lblGrid, 0)
        Me.Controls.SetChildIndex(Me.btnRefresh, 0)
        Me.Controls.SetChildIndex(Me.lblGridHeader, 0)
        CType(Me.grdStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdFederalFiscalYearTotals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdStatus As Infrastructure.Control.WICDataGridView
    Friend WithEvents extBase As Infrastructure.Control.WICExtender
    Friend WithEvents lblGrid As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents txtAlerts As Infrastructure.Control.WICLinkRichTextBox
    Friend WithEvents grdVendorIDLink As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents grdName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdAddress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdStatusColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdLocalAgency As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents grdFederalFiscalYearTotals As Infrastructure.Control.WICDataGridView
    Friend WithEvents lblGridHeader As System.Windows.Forms.Label
    Friend WithEvents grdFirstColumnDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdPercent As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
