Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OwnerVendors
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.extbase = New TALMEBEX.Infrastructure.Control.WICExtender
        Me.lblVendorViolations = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.grdNonChainVendors = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.grdVendor_FFVendorID = New System.Windows.Forms.DataGridViewLinkColumn
        Me.grdVendor_StoreName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdVendor_StreetAddrLine1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdVendor_City = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdVendor_LocalAgency = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdVendor_VendorStatusCd = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.bsVendor = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsOwner = New System.Windows.Forms.BindingSource(Me.components)
        Me.grdChainList = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.grdChainVendor_FFChainID = New System.Windows.Forms.DataGridViewLinkColumn
        Me.grdChainVendor_Name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdChainVendor_StreetAddrLine1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdChainVendor_City = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.txtStatus = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.txtNumberOfVendors = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.bsChain = New System.Windows.Forms.BindingSource(Me.components)
        Me.chkShowAll = New System.Windows.Forms.CheckBox
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        CType(Me.grdNonChainVendors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdChainList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsChain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'baseNavigatorUserControl
        '
        Me.baseNavigatorUserControl.NavigatorAddIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorAddIsUsed = True
        Me.baseNavigatorUserControl.NavigatorDeleteIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorDeleteIsUsed = True
        Me.baseNavigatorUserControl.NavigatorEditIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorEditIsUsed = True
        Me.baseNavigatorUserControl.NavigatorLabelText = "Owners/ACH"
        '
        'extbase
        '
        Me.extbase.SetRequired(Me.lblmodifiedDate, False)
        Me.extbase.SetRequired(Me.lblModifiedUser, False)
        Me.extbase.SetCanBeNegative(Me.txtFocus, False)
        Me.extbase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.extbase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.FreeText_IgnoreSpecialCharacters)
        '
        'lblVendorViolations
        '
        Me.lblVendorViolations.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblVendorViolations.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVendorViolations.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendorViolations.Location = New System.Drawing.Point(12, 76)
        Me.lblVendorViolations.Name = "lblVendorViolations"
        Me.extbase.SetRequired(Me.lblVendorViolations, False)
        Me.lblVendorViolations.Size = New System.Drawing.Size(776, 20)
        Me.lblVendorViolations.TabIndex = 403
        Me.lblVendorViolations.Text = "Chain List"
        Me.lblVendorViolations.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 265)
        Me.Label1.Name = "Label1"
        Me.extbase.SetRequired(Me.Label1, False)
        Me.Label1.Size = New System.Drawing.Size(776, 20)
        Me.Label1.TabIndex = 404
        Me.Label1.Text = "Non-Chain Vendors"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grdNonChainVendors
        '
        Me.grdNonChainVendors.AddRowButton = Nothing
        Me.grdNonChainVendors.AllowUserToAddRows = False
        Me.grdNonChainVendors.AllowUserToDeleteRows = False
        Me.grdNonChainVendors.AllowUserToResizeColumns = False
        Me.grdNonChainVendors.AllowUserToResizeRows = False
        DataGridViewCellStyle43.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle43.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle43.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle43.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdNonChainVendors.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle43
        Me.grdNonChainVendors.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdNonChainVendors.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle44.BackColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle44.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle44.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle44.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdNonChainVendors.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle44
        Me.grdNonChainVendors.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdNonChainVendors.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdVendor_FFVendorID, Me.grdVendor_StoreName, Me.grdVendor_StreetAddrLine1, Me.grdVendor_City, Me.grdVendor_LocalAgency, Me.grdVendor_VendorStatusCd})
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle45.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle45.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle45.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle45.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle45.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle45.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdNonChainVendors.DefaultCellStyle = DataGridViewCellStyle45
        Me.grdNonChainVendors.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdNonChainVendors.EnableHeadersVisualStyles = False
        Me.grdNonChainVendors.GridColor = System.Drawing.SystemColors.Control
        Me.grdNonChainVendors.Location = New System.Drawing.Point(12, 285)
        Me.grdNonChainVendors.MultiSelect = False
        Me.grdNonChainVendors.Name = "grdNonChainVendors"
        Me.grdNonChainVendors.ReadOnly = True
        Me.grdNonChainVendors.RemoveRowButton = Nothing
        Me.grdNonChainVendors.RowEditing = -1
        Me.grdNonChainVendors.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle46.BackColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle46.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle46.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle46.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdNonChainVendors.RowHeadersDefaultCellStyle = DataGridViewCellStyle46
        Me.grdNonChainVendors.RowHeadersWidth = 21
        Me.grdNonChainVendors.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle47.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle47.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle47.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle47.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdNonChainVendors.RowsDefaultCellStyle = DataGridViewCellStyle47
        Me.grdNonChainVendors.RowValid = True
        Me.grdNonChainVendors.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdNonChainVendors.Size = New System.Drawing.Size(776, 160)
        Me.grdNonChainVendors.TabIndex = 21
        '
        'grdVendor_FFVendorID
        '
        Me.grdVendor_FFVendorID.DataPropertyName = "DisplayID"
        Me.grdVendor_FFVendorID.Frozen = True
        Me.grdVendor_FFVendorID.HeaderText = "Vendor ID"
        Me.grdVendor_FFVendorID.Name = "grdVendor_FFVendorID"
        Me.grdVendor_FFVendorID.ReadOnly = True
        Me.grdVendor_FFVendorID.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdVendor_FFVendorID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'grdVendor_StoreName
        '
        Me.grdVendor_StoreName.DataPropertyName = "StoreName"
        Me.grdVendor_StoreName.HeaderText = "Vendor Name"
        Me.grdVendor_StoreName.Name = "grdVendor_StoreName"
        Me.grdVendor_StoreName.ReadOnly = True
        Me.grdVendor_StoreName.Width = 150
        '
        'grdVendor_StreetAddrLine1
        '
        Me.grdVendor_StreetAddrLine1.DataPropertyName = "StreetAddrLine1"
        Me.grdVendor_StreetAddrLine1.HeaderText = "Address"
        Me.grdVendor_StreetAddrLine1.Name = "grdVendor_StreetAddrLine1"
        Me.grdVendor_StreetAddrLine1.ReadOnly = True
        Me.grdVendor_StreetAddrLine1.Width = 150
        '
        'grdVendor_City
        '
        Me.grdVendor_City.DataPropertyName = "City"
        Me.grdVendor_City.HeaderText = "City"
        Me.grdVendor_City.Name = "grdVendor_City"
        Me.grdVendor_City.ReadOnly = True
        Me.grdVendor_City.Width = 110
        '
        'grdVendor_LocalAgency
        '
        Me.grdVendor_LocalAgency.DataPropertyName = "FFLocalAgencyID"
        Me.grdVendor_LocalAgency.HeaderText = "Local Agency ID"
        Me.grdVendor_LocalAgency.Name = "grdVendor_LocalAgency"
        Me.grdVendor_LocalAgency.ReadOnly = True
        Me.grdVendor_LocalAgency.Width = 120
        '
        'grdVendor_VendorStatusCd
        '
        Me.grdVendor_VendorStatusCd.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.grdVendor_VendorStatusCd.DataPropertyName = "StatusCodeDc"
        Me.grdVendor_VendorStatusCd.HeaderText = "Status"
        Me.grdVendor_VendorStatusCd.MinimumWidth = 40
        Me.grdVendor_VendorStatusCd.Name = "grdVendor_VendorStatusCd"
        Me.grdVendor_VendorStatusCd.ReadOnly = True
        '
        'bsVendor
        '
        Me.bsVendor.DataMember = "cOwnerVendorListList"
        Me.bsVendor.DataSource = Me.bsOwner
        '
        'bsOwner
        '
        Me.bsOwner.DataMember = "cVendorOwnerList"
        Me.bsOwner.DataSource = GetType(TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities.cOwnerDatasetEntity)
        '
        'grdChainList
        '
        Me.grdChainList.AddRowButton = Nothing
        Me.grdChainList.AllowUserToAddRows = False
        Me.grdChainList.AllowUserToDeleteRows = False
        Me.grdChainList.AllowUserToResizeColumns = False
        Me.grdChainList.AllowUserToResizeRows = False
        DataGridViewCellStyle39.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle39.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle39.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle39.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdChainList.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle39
        Me.grdChainList.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdChainList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle40.BackColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle40.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle40.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle40.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdChainList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle40
        Me.grdChainList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdChainList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdChainVendor_FFChainID, Me.grdChainVendor_Name, Me.grdChainVendor_StreetAddrLine1, Me.grdChainVendor_City, Me.txtStatus, Me.txtNumberOfVendors})
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle41.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle41.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle41.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle41.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle41.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle41.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdChainList.DefaultCellStyle = DataGridViewCellStyle41
        Me.grdChainList.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdChainList.EnableHeadersVisualStyles = False
        Me.grdChainList.GridColor = System.Drawing.SystemColors.Control
        Me.grdChainList.Location = New System.Drawing.Point(12, 96)
        Me.grdChainList.MultiSelect = False
        Me.grdChainList.Name = "grdChainList"
        Me.grdChainList.ReadOnly = True
        Me.grdChainList.RemoveRowButton = Nothing
        Me.grdChainList.RowEditing = -1
        Me.grdChainList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle42.BackColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle42.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle42.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle42.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdChainList.RowHeadersDefaultCellStyle = DataGridViewCellStyle42
        Me.grdChainList.RowHeadersWidth = 21
        Me.grdChainList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdChainList.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.grdChainList.RowValid = True
        Me.grdChainList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdChainList.Size = New System.Drawing.Size(776, 150)
        Me.grdChainList.TabIndex = 22
        '
        'grdChainVendor_FFChainID
        '
        Me.grdChainVendor_FFChainID.DataPropertyName = "FFChainID"
        Me.grdChainVendor_FFChainID.Frozen = True
        Me.grdChainVendor_FFChainID.HeaderText = "Chain ID"
        Me.grdChainVendor_FFChainID.Name = "grdChainVendor_FFChainID"
        Me.grdChainVendor_FFChainID.ReadOnly = True
        '
        'grdChainVendor_Name
        '
        Me.grdChainVendor_Name.DataPropertyName = "Name"
        Me.grdChainVendor_Name.HeaderText = "Chain Name"
        Me.grdChainVendor_Name.Name = "grdChainVendor_Name"
        Me.grdChainVendor_Name.ReadOnly = True
        Me.grdChainVendor_Name.Width = 150
        '
        'grdChainVendor_StreetAddrLine1
        '
        Me.grdChainVendor_StreetAddrLine1.DataPropertyName = "StreetAddrLine1"
        Me.grdChainVendor_StreetAddrLine1.HeaderText = "Address"
        Me.grdChainVendor_StreetAddrLine1.Name = "grdChainVendor_StreetAddrLine1"
        Me.grdChainVendor_StreetAddrLine1.ReadOnly = True
        Me.grdChainVendor_StreetAddrLine1.Width = 150
        '
        'grdChainVendor_City
        '
        Me.grdChainVendor_City.DataPropertyName = "City"
        Me.grdChainVendor_City.HeaderText = "City"
        Me.grdChainVendor_City.Name = "grdChainVendor_City"
        Me.grdChainVendor_City.ReadOnly = True
        Me.grdChainVendor_City.Width = 110
        '
        'txtStatus
        '
        Me.txtStatus.DataPropertyName = "StatusName"
        Me.txtStatus.HeaderText = "Status"
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ReadOnly = True
        Me.txtStatus.Width = 120
        '
        'txtNumberOfVendors
        '
        Me.txtNumberOfVendors.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.txtNumberOfVendors.DataPropertyName = "VendorCount"
        Me.txtNumberOfVendors.HeaderText = "Number of Vendors"
        Me.txtNumberOfVendors.MinimumWidth = 40
        Me.txtNumberOfVendors.Name = "txtNumberOfVendors"
        Me.txtNumberOfVendors.ReadOnly = True
        '
        'bsChain
        '
        Me.bsChain.DataMember = "cOwnerChainListList"
        Me.bsChain.DataSource = Me.bsOwner
        '
        'chkShowAll
        '
        Me.chkShowAll.AutoSize = True
        Me.chkShowAll.Location = New System.Drawing.Point(12, 56)
        Me.chkShowAll.Name = "chkShowAll"
        Me.chkShowAll.Size = New System.Drawing.Size(66, 17)
        Me.chkShowAll.TabIndex = 405
        Me.chkShowAll.Text = "Show All"
        Me.chkShowAll.UseVisualStyleBackColor = True
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'OwnerVendors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.chkShowAll)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblVendorViolations)
        Me.Controls.Add(Me.grdChainList)
        Me.Controls.Add(Me.grdNonChainVendors)
        Me.HeaderText = "Chain/Vendor Lists"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Chain_Vendor_Lists_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "OwnerVendors"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.grdNonChainVendors, 0)
        Me.Controls.SetChildIndex(Me.grdChainList, 0)
        Me.Controls.SetChildIndex(Me.lblVendorViolations, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.chkShowAll, 0)
        CType(Me.grdNonChainVendors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsOwner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdChainList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsChain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private extbase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents grdNonChainVendors As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents grdChainList As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents bsOwner As System.Windows.Forms.BindingSource
    Friend WithEvents bsChain As System.Windows.Forms.BindingSource
    Friend WithEvents bsVendor As System.Windows.Forms.BindingSource
    Friend WithEvents lblVendorViolations As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkShowAll As System.Windows.Forms.CheckBox
    Friend WithEvents grdVendor_FFVendorID As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents grdVendor_StoreName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdVendor_StreetAddrLine1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdVendor_City As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdVendor_LocalAgency As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdVendor_VendorStatusCd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdChainVendor_FFChainID As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents grdChainVendor_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdChainVendor_StreetAddrLine1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdChainVendor_City As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtNumberOfVendors As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider


End Class
