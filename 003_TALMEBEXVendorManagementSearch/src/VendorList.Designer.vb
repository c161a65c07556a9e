<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VendorList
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.extBase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.lblVendorID = New System.Windows.Forms.Label()
        Me.lblResultsString = New System.Windows.Forms.Label()
        Me.txtVendorID = New System.Windows.Forms.TextBox()
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.grdSearchResults = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        Me.grdVendorID = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.grdVendorName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRSR = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.gridAgencyName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LAID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.grdSearchResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblmodifiedDate
        '
        Me.lblmodifiedDate.Location = New System.Drawing.Point(479, 478)
        Me.extBase.SetNeverResize(Me.lblmodifiedDate, False)
        Me.extBase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.Size = New System.Drawing.Size(218, 13)
        Me.lblmodifiedDate.TabIndex = 23
        Me.lblmodifiedDate.UseMnemonic = False
        Me.lblmodifiedDate.Visible = False
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Location = New System.Drawing.Point(703, 478)
        Me.extBase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extBase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.Size = New System.Drawing.Size(85, 13)
        Me.lblModifiedUser.TabIndex = 24
        Me.lblModifiedUser.UseMnemonic = False
        Me.lblModifiedUser.Visible = False
        '
        'txtFocus
        '
        Me.extBase.SetCanBeNegative(Me.txtFocus, False)
        Me.extBase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.txtFocus.Location = New System.Drawing.Point(-50, 116)
        Me.txtFocus.Size = New System.Drawing.Size(28, 20)
        Me.txtFocus.TabIndex = 0
        Me.extBase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.All)
        '
        'lblVendorID
        '
        Me.lblVendorID.AutoSize = True
        Me.lblVendorID.Location = New System.Drawing.Point(12, 37)
        Me.lblVendorID.Name = "lblVendorID"
        Me.extBase.SetNeverResize(Me.lblVendorID, False)
        Me.extBase.SetRequired(Me.lblVendorID, False)
        Me.lblVendorID.Size = New System.Drawing.Size(59, 13)
        Me.lblVendorID.TabIndex = 0
        Me.lblVendorID.Text = "Vendor ID:"
        Me.lblVendorID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblVendorID.UseMnemonic = False
        '
        'lblResultsString
        '
        Me.lblResultsString.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblResultsString.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblResultsString.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResultsString.Location = New System.Drawing.Point(11, 106)
        Me.lblResultsString.Name = "lblResultsString"
        Me.extBase.SetNeverResize(Me.lblResultsString, False)
        Me.extBase.SetRequired(Me.lblResultsString, False)
        Me.lblResultsString.Size = New System.Drawing.Size(725, 20)
        Me.lblResultsString.TabIndex = 24
        Me.lblResultsString.Text = "Active Vendor List"
        Me.lblResultsString.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblResultsString.UseMnemonic = False
        '
        'txtVendorID
        '
        Me.extBase.SetCanBeNegative(Me.txtVendorID, False)
        Me.extBase.SetIntegerLength(Me.txtVendorID, CType(0, Byte))
        Me.txtVendorID.Location = New System.Drawing.Point(73, 33)
        Me.txtVendorID.MaxLength = 6
        Me.txtVendorID.Name = "txtVendorID"
        Me.txtVendorID.Size = New System.Drawing.Size(220, 20)
        Me.txtVendorID.TabIndex = 5
        Me.extBase.SetValueType(Me.txtVendorID, TALMEBEX.Infrastructure.Control.AcceptedType.NumberOnly)
        '
        'btnLoad
        '
        Me.btnLoad.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer))
        Me.btnLoad.Location = New System.Drawing.Point(309, 31)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(80, 23)
        Me.btnLoad.TabIndex = 15
        Me.btnLoad.Text = "Loa&d"
        Me.btnLoad.UseVisualStyleBackColor = False
        '
        'btnRefresh
        '
        Me.btnRefresh.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer))
        Me.btnRefresh.Enabled = False
        Me.btnRefresh.Location = New System.Drawing.Point(12, 65)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(80, 23)
        Me.btnRefresh.TabIndex = 17
        Me.btnRefresh.Text = "&Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'grdSearchResults
        '
        Me.grdSearchResults.AddRowButton = Nothing
        Me.grdSearchResults.AllowUserToAddRows = False
        Me.grdSearchResults.AllowUserToDeleteRows = False
        Me.grdSearchResults.AllowUserToResizeColumns = False
        Me.grdSearchResults.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdSearchResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdSearchResults.BackgroundColor = System.Drawing.Color.LightGray
        Me.grdSearchResults.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdSearchResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdSearchResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSearchResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdVendorID, Me.grdVendorName, Me.colRSR, Me.gridAgencyName, Me.ID, Me.LAID})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdSearchResults.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdSearchResults.EnableHeadersVisualStyles = False
        Me.grdSearchResults.GridColor = System.Drawing.Color.Gainsboro
        Me.grdSearchResults.Location = New System.Drawing.Point(11, 124)
        Me.grdSearchResults.MultiSelect = False
        Me.grdSearchResults.Name = "grdSearchResults"
        Me.grdSearchResults.ReadOnly = True
        Me.grdSearchResults.RemoveRowButton = Nothing
        Me.grdSearchResults.RowEditing = -1
        Me.grdSearchResults.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSearchResults.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdSearchResults.RowHeadersWidth = 21
        Me.grdSearchResults.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdSearchResults.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdSearchResults.RowValid = True
        Me.grdSearchResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdSearchResults.Size = New System.Drawing.Size(725, 354)
        Me.grdSearchResults.TabIndex = 22
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'grdVendorID
        '
        Me.grdVendorID.DataPropertyName = "PaddedFFVendorID"
        Me.grdVendorID.Frozen = True
        Me.grdVendorID.HeaderText = "Vendor ID"
        Me.grdVendorID.Name = "grdVendorID"
        Me.grdVendorID.ReadOnly = True
        Me.grdVendorID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdVendorID.Width = 90
        '
        'grdVendorName
        '
        Me.grdVendorName.DataPropertyName = "StoreName"
        Me.grdVendorName.HeaderText = "Vendor Name"
        Me.grdVendorName.Name = "grdVendorName"
        Me.grdVendorName.ReadOnly = True
        Me.grdVendorName.Width = 260
        '
        'colRSR
        '
        Me.colRSR.HeaderText = ""
        Me.colRSR.Name = "colRSR"
        Me.colRSR.ReadOnly = True
        Me.colRSR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colRSR.Text = "RSR"
        Me.colRSR.UseColumnTextForLinkValue = True
        Me.colRSR.Visible = False
        Me.colRSR.Width = 35
        '
        'gridAgencyName
        '
        Me.gridAgencyName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.gridAgencyName.DataPropertyName = "Name"
        Me.gridAgencyName.HeaderText = "Local Agency Name"
        Me.gridAgencyName.MinimumWidth = 40
        Me.gridAgencyName.Name = "gridAgencyName"
        Me.gridAgencyName.ReadOnly = True
        '
        'ID
        '
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Visible = False
        '
        'LAID
        '
        Me.LAID.HeaderText = "LAID"
        Me.LAID.Name = "LAID"
        Me.LAID.ReadOnly = True
        Me.LAID.Visible = False
        '
        'VendorList
        '
        Me.AcceptButton = Me.btnLoad
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.txtVendorID)
        Me.Controls.Add(Me.lblResultsString)
        Me.Controls.Add(Me.grdSearchResults)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.lblVendorID)
        Me.HeaderText = "Active Vendor List"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Search_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "VendorList"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Text = "VM_List"
        Me.Controls.SetChildIndex(Me.lblVendorID, 0)
        Me.Controls.SetChildIndex(Me.btnLoad, 0)
        Me.Controls.SetChildIndex(Me.btnRefresh, 0)
        Me.Controls.SetChildIndex(Me.grdSearchResults, 0)
        Me.Controls.SetChildIndex(Me.lblResultsString, 0)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.txtVendorID, 0)
        CType(Me.grdSearchResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents lblVendorID As System.Windows.Forms.Label
    Friend WithEvents extBase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents lblResultsString As System.Windows.Forms.Label
    Friend WithEvents grdSearchResults As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents txtVendorID As System.Windows.Forms.TextBox
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents grdVendorID As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents grdVendorName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRSR As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents gridAgencyName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LAID As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
