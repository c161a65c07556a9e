<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InventoryAudit
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_HeaderNavigator_Form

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
        Me.extbase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.lblEndDateInventoryAudit = New System.Windows.Forms.Label()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.lblGridFoodItem = New System.Windows.Forms.Label()
        Me.lblGrid2 = New System.Windows.Forms.Label()
        Me.lblGrid1 = New System.Windows.Forms.Label()
        Me.lblOutcome = New System.Windows.Forms.Label()
        Me.dtmStart = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        Me.dtmEnd = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        Me.btnAddFood = New System.Windows.Forms.Button()
        Me.btnRemoveFood = New System.Windows.Forms.Button()
        Me.grdFood = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.grdFoodItem = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colCategory = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ColSubcategory = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ColUPCPLU = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.grdFoodProduct = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.grdBeginQuantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdEndQuantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdInvoiceQuantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdNonWicQuantitySold = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdWicQuantitySold = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdTotalQuantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdTotalCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdWicCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdShelfPrice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bsVendor = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsInvestigation = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsActivity = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsFood = New System.Windows.Forms.BindingSource(Me.components)
        Me.grdViolation = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.grdAction = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.btnRemoveViolation = New System.Windows.Forms.Button()
        Me.btnAddAction = New System.Windows.Forms.Button()
        Me.btnRemoveAction = New System.Windows.Forms.Button()
        Me.btnAddViolation = New System.Windows.Forms.Button()
        Me.bsAction = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsViolation = New System.Windows.Forms.BindingSource(Me.components)
        Me.cboOutcome = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        Me.grdViolationDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdViolationType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.grdPoints = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdSanctionsEndDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdDetails = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdPatternEst = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.grdNotifications = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.grdNonNotification = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.grdStartDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdExpectedEnd = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdActualEnd = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdActionType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.grdSASanction = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.grdRefToFsDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.grdAlertMe = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.pnlHeader.SuspendLayout()
        CType(Me.grdFood, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsInvestigation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsFood, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdViolation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsAction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsViolation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'baseNavigatorUserControl
        '
        Me.baseNavigatorUserControl.Location = New System.Drawing.Point(0, 50)
        Me.baseNavigatorUserControl.NavigatorAddIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorAddIsUsed = True
        Me.baseNavigatorUserControl.NavigatorDeleteIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorDeleteIsUsed = True
        Me.baseNavigatorUserControl.NavigatorEditIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorEditIsUsed = True
        Me.baseNavigatorUserControl.NavigatorLabelText = "Audit Dates"
        Me.baseNavigatorUserControl.TabIndex = 0
        '
        'bngPrimary
        '
        Me.bngPrimary.Dock = System.Windows.Forms.DockStyle.Top
        Me.bngPrimary.NavigatorLabelText = "Investigation Dates"
        '
        'pnlHeader
        '
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Size = New System.Drawing.Size(800, 50)
        '
        'lblmodifiedDate
        '
        Me.extbase.SetNeverResize(Me.lblmodifiedDate, False)
        Me.extbase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.TabIndex = 23
        Me.lblmodifiedDate.UseMnemonic = False
        Me.lblmodifiedDate.Visible = False
        '
        'lblModifiedUser
        '
        Me.extbase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extbase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.TabIndex = 22
        Me.lblModifiedUser.UseMnemonic = False
        Me.lblModifiedUser.Visible = False
        '
        'txtFocus
        '
        Me.extbase.SetCanBeNegative(Me.txtFocus, False)
        Me.extbase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.txtFocus.TabIndex = 1
        Me.extbase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.Text)
        '
        'lblStartDate
        '
        Me.lblStartDate.AutoSize = True
        Me.lblStartDate.ForeColor = System.Drawing.Color.Red
        Me.lblStartDate.Location = New System.Drawing.Point(184, 98)
        Me.lblStartDate.Name = "lblStartDate"
        Me.extbase.SetNeverResize(Me.lblStartDate, False)
        Me.extbase.SetRequired(Me.lblStartDate, True)
        Me.lblStartDate.Size = New System.Drawing.Size(63, 13)
        Me.lblStartDate.TabIndex = 2
        Me.lblStartDate.Text = "*Start Date"
        Me.lblStartDate.UseMnemonic = False
        '
        'lblEndDateInventoryAudit
        '
        Me.lblEndDateInventoryAudit.AutoSize = True
        Me.lblEndDateInventoryAudit.Location = New System.Drawing.Point(392, 98)
        Me.lblEndDateInventoryAudit.Name = "lblEndDateInventoryAudit"
        Me.extbase.SetNeverResize(Me.lblEndDateInventoryAudit, False)
        Me.extbase.SetRequired(Me.lblEndDateInventoryAudit, False)
        Me.lblEndDateInventoryAudit.Size = New System.Drawing.Size(51, 13)
        Me.lblEndDateInventoryAudit.TabIndex = 4
        Me.lblEndDateInventoryAudit.Text = "End Date"
        Me.lblEndDateInventoryAudit.UseMnemonic = False
        '
        'lblComments
        '
        Me.lblComments.AutoSize = True
        Me.lblComments.Location = New System.Drawing.Point(35, 419)
        Me.lblComments.Name = "lblComments"
        Me.extbase.SetNeverResize(Me.lblComments, False)
        Me.extbase.SetRequired(Me.lblComments, False)
        Me.lblComments.Size = New System.Drawing.Size(57, 13)
        Me.lblComments.TabIndex = 20
        Me.lblComments.Text = "Comments"
        Me.lblComments.UseMnemonic = False
        '
        'txtComments
        '
        Me.extbase.SetCanBeNegative(Me.txtComments, False)
        Me.extbase.SetIntegerLength(Me.txtComments, CType(0, Byte))
        Me.txtComments.Location = New System.Drawing.Point(98, 419)
        Me.txtComments.MaxLength = 4000
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtComments.Size = New System.Drawing.Size(690, 39)
        Me.txtComments.TabIndex = 21
        Me.extbase.SetValueType(Me.txtComments, TALMEBEX.Infrastructure.Control.AcceptedType.Text)
        '
        'lblGridFoodItem
        '
        Me.lblGridFoodItem.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGridFoodItem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGridFoodItem.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGridFoodItem.Location = New System.Drawing.Point(12, 137)
        Me.lblGridFoodItem.Name = "lblGridFoodItem"
        Me.extbase.SetNeverResize(Me.lblGridFoodItem, False)
        Me.extbase.SetRequired(Me.lblGridFoodItem, False)
        Me.lblGridFoodItem.Size = New System.Drawing.Size(776, 20)
        Me.lblGridFoodItem.TabIndex = 10
        Me.lblGridFoodItem.Text = "Food Items Audited"
        Me.lblGridFoodItem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGridFoodItem.UseMnemonic = False
        '
        'lblGrid2
        '
        Me.lblGrid2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid2.Location = New System.Drawing.Point(98, 333)
        Me.lblGrid2.Name = "lblGrid2"
        Me.extbase.SetNeverResize(Me.lblGrid2, False)
        Me.extbase.SetRequired(Me.lblGrid2, False)
        Me.lblGrid2.Size = New System.Drawing.Size(690, 20)
        Me.lblGrid2.TabIndex = 18
        Me.lblGrid2.Text = "Actions"
        Me.lblGrid2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGrid2.UseMnemonic = False
        '
        'lblGrid1
        '
        Me.lblGrid1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid1.Location = New System.Drawing.Point(98, 248)
        Me.lblGrid1.Name = "lblGrid1"
        Me.extbase.SetNeverResize(Me.lblGrid1, False)
        Me.extbase.SetRequired(Me.lblGrid1, False)
        Me.lblGrid1.Size = New System.Drawing.Size(690, 20)
        Me.lblGrid1.TabIndex = 14
        Me.lblGrid1.Text = "Violations"
        Me.lblGrid1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGrid1.UseMnemonic = False
        '
        'lblOutcome
        '
        Me.lblOutcome.AutoSize = True
        Me.lblOutcome.Location = New System.Drawing.Point(608, 97)
        Me.lblOutcome.Name = "lblOutcome"
        Me.extbase.SetNeverResize(Me.lblOutcome, False)
        Me.extbase.SetRequired(Me.lblOutcome, False)
        Me.lblOutcome.Size = New System.Drawing.Size(89, 13)
        Me.lblOutcome.TabIndex = 6
        Me.lblOutcome.Text = "Activity Outcome"
        Me.lblOutcome.UseMnemonic = False
        '
        'dtmStart
        '
        Me.dtmStart.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.UseDateOnly
        Me.dtmStart.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmStart.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmStart.CanBeNull = True
        Me.dtmStart.CustomFormat = "MM/dd/yyyy"
        Me.dtmStart.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmStart.DateOnly = New Date(CType(0, Long))
        Me.dtmStart.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateAndTime
        Me.dtmStart.IncompleteDate = False
        Me.dtmStart.Location = New System.Drawing.Point(253, 95)
        Me.dtmStart.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmStart.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmStart.Name = "dtmStart"
        Me.dtmStart.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmStart.Offset = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("-05:00:00"))
        Me.dtmStart.ReadOnly = False
        Me.dtmStart.Size = New System.Drawing.Size(100, 20)
        Me.dtmStart.SuppressValidation = False
        Me.dtmStart.TabIndex = 3
        Me.dtmStart.UseTime = False
        Me.dtmStart.UseUTC = False
        Me.dtmStart.UsingShortDate = False
        Me.dtmStart.Value = New Date(CType(0, Long))
        '
        'dtmEnd
        '
        Me.dtmEnd.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.UseDateOnly
        Me.dtmEnd.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmEnd.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmEnd.CanBeNull = True
        Me.dtmEnd.CustomFormat = "MM/dd/yyyy"
        Me.dtmEnd.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmEnd.DateOnly = New Date(CType(0, Long))
        Me.dtmEnd.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateAndTime
        Me.dtmEnd.IncompleteDate = False
        Me.dtmEnd.Location = New System.Drawing.Point(449, 95)
        Me.dtmEnd.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmEnd.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmEnd.Name = "dtmEnd"
        Me.dtmEnd.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmEnd.Offset = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("-05:00:00"))
        Me.dtmEnd.ReadOnly = False
        Me.dtmEnd.Size = New System.Drawing.Size(100, 20)
        Me.dtmEnd.SuppressValidation = False
        Me.dtmEnd.TabIndex = 5
        Me.dtmEnd.UseTime = False
        Me.dtmEnd.UseUTC = False
        Me.dtmEnd.UsingShortDate = False
        Me.dtmEnd.Value = New Date(CType(0, Long))
        '
        'btnAddFood
        '
        Me.btnAddFood.Location = New System.Drawing.Point(12, 82)
        Me.btnAddFood.Name = "btnAddFood"
        Me.btnAddFood.Size = New System.Drawing.Size(80, 23)
        Me.btnAddFood.TabIndex = 8
        Me.btnAddFood.Text = "Add Row"
        Me.btnAddFood.UseVisualStyleBackColor = True
        '
        'btnRemoveFood
        '
        Me.btnRemoveFood.Location = New System.Drawing.Point(12, 111)
        Me.btnRemoveFood.Name = "btnRemoveFood"
        Me.btnRemoveFood.Size = New System.Drawing.Size(80, 23)
        Me.btnRemoveFood.TabIndex = 9
        Me.btnRemoveFood.Text = "Remove Row"
        Me.btnRemoveFood.UseVisualStyleBackColor = True
        '
        'grdFood
        '
        Me.grdFood.AddRowButton = Nothing
        Me.grdFood.AllowUserToAddRows = False
        Me.grdFood.AllowUserToDeleteRows = False
        Me.grdFood.AllowUserToResizeColumns = False
        Me.grdFood.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdFood.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdFood.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdFood.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.BottomLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdFood.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdFood.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdFood.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdFoodItem, Me.colCategory, Me.ColSubcategory, Me.ColUPCPLU, Me.grdFoodProduct, Me.grdBeginQuantity, Me.grdEndQuantity, Me.grdInvoiceQuantity, Me.grdNonWicQuantitySold, Me.grdWicQuantitySold, Me.grdTotalQuantity, Me.grdTotalCost, Me.grdWicCost, Me.grdShelfPrice})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdFood.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdFood.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdFood.EnableHeadersVisualStyles = False
        Me.grdFood.GridColor = System.Drawing.SystemColors.Control
        Me.grdFood.Location = New System.Drawing.Point(12, 156)
        Me.grdFood.MultiSelect = False
        Me.grdFood.Name = "grdFood"
        Me.grdFood.RemoveRowButton = Nothing
        Me.grdFood.RowEditing = -1
        Me.grdFood.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdFood.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdFood.RowHeadersWidth = 21
        Me.grdFood.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdFood.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdFood.RowValid = True
        Me.grdFood.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdFood.Size = New System.Drawing.Size(776, 87)
        Me.grdFood.TabIndex = 11
        '
        'grdFoodItem
        '
        Me.grdFoodItem.Frozen = True
        Me.grdFoodItem.HeaderText = "Food Item"
        Me.grdFoodItem.Name = "grdFoodItem"
        '
        'colCategory
        '
        Me.colCategory.HeaderText = "Category"
        Me.colCategory.Name = "colCategory"
        Me.colCategory.Visible = False
        '
        'ColSubcategory
        '
        Me.ColSubcategory.HeaderText = "Subcategory"
        Me.ColSubcategory.Name = "ColSubcategory"
        Me.ColSubcategory.Visible = False
        '
        'ColUPCPLU
        '
        Me.ColUPCPLU.HeaderText = "UPC/PLU"
        Me.ColUPCPLU.Name = "ColUPCPLU"
        Me.ColUPCPLU.Visible = False
        '
        'grdFoodProduct
        '
        Me.grdFoodProduct.HeaderText = "Detailed Product"
        Me.grdFoodProduct.Name = "grdFoodProduct"
        '
        'grdBeginQuantity
        '
        Me.grdBeginQuantity.HeaderText = "Begin Qty"
        Me.grdBeginQuantity.MaxInputLength = 4
        Me.grdBeginQuantity.Name = "grdBeginQuantity"
        Me.grdBeginQuantity.Width = 40
        '
        'grdEndQuantity
        '
        Me.grdEndQuantity.HeaderText = "End Qty"
        Me.grdEndQuantity.MaxInputLength = 4
        Me.grdEndQuantity.Name = "grdEndQuantity"
        Me.grdEndQuantity.Width = 40
        '
        'grdInvoiceQuantity
        '
        Me.grdInvoiceQuantity.HeaderText = "Invoice Qty"
        Me.grdInvoiceQuantity.MaxInputLength = 4
        Me.grdInvoiceQuantity.Name = "grdInvoiceQuantity"
        Me.grdInvoiceQuantity.Width = 50
        '
        'grdNonWicQuantitySold
        '
        Me.grdNonWicQuantitySold.HeaderText = "Non-WIC Sold Qty"
        Me.grdNonWicQuantitySold.MaxInputLength = 4
        Me.grdNonWicQuantitySold.Name = "grdNonWicQuantitySold"
        Me.grdNonWicQuantitySold.Width = 60
        '
        'grdWicQuantitySold
        '
        Me.grdWicQuantitySold.HeaderText = "WIC Sold Qty"
        Me.grdWicQuantitySold.MaxInputLength = 4
        Me.grdWicQuantitySold.Name = "grdWicQuantitySold"
        Me.grdWicQuantitySold.Width = 77
        '
        'grdTotalQuantity
        '
        Me.grdTotalQuantity.HeaderText = "Calc Total Qty"
        Me.grdTotalQuantity.MaxInputLength = 4
        Me.grdTotalQuantity.Name = "grdTotalQuantity"
        Me.grdTotalQuantity.ReadOnly = True
        Me.grdTotalQuantity.Width = 82
        '
        'grdTotalCost
        '
        Me.grdTotalCost.HeaderText = "Calc Cost"
        Me.grdTotalCost.Name = "grdTotalCost"
        Me.grdTotalCost.ReadOnly = True
        Me.grdTotalCost.Width = 60
        '
        'grdWicCost
        '
        Me.grdWicCost.HeaderText = "Calc WIC Cost"
        Me.grdWicCost.Name = "grdWicCost"
        Me.grdWicCost.ReadOnly = True
        Me.grdWicCost.Width = 79
        '
        'grdShelfPrice
        '
        Me.grdShelfPrice.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.grdShelfPrice.HeaderText = "Shelf Price"
        Me.grdShelfPrice.MinimumWidth = 40
        Me.grdShelfPrice.Name = "grdShelfPrice"
        '
        'grdViolation
        '
        Me.grdViolation.AddRowButton = Nothing
        Me.grdViolation.AllowUserToAddRows = False
        Me.grdViolation.AllowUserToDeleteRows = False
        Me.grdViolation.AllowUserToResizeColumns = False
        Me.grdViolation.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdViolation.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.grdViolation.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdViolation.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdViolation.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.grdViolation.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdViolation.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdViolationDate, Me.grdViolationType, Me.grdPoints, Me.grdSanctionsEndDate, Me.grdDetails, Me.grdPatternEst, Me.grdNotifications, Me.grdNonNotification})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdViolation.DefaultCellStyle = DataGridViewCellStyle8
        Me.grdViolation.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdViolation.EnableHeadersVisualStyles = False
        Me.grdViolation.GridColor = System.Drawing.SystemColors.Control
        Me.grdViolation.Location = New System.Drawing.Point(98, 267)
        Me.grdViolation.MultiSelect = False
        Me.grdViolation.Name = "grdViolation"
        Me.grdViolation.RemoveRowButton = Nothing
        Me.grdViolation.RowEditing = -1
        Me.grdViolation.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdViolation.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.grdViolation.RowHeadersWidth = 21
        Me.grdViolation.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdViolation.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.grdViolation.RowValid = True
        Me.grdViolation.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdViolation.Size = New System.Drawing.Size(690, 61)
        Me.grdViolation.TabIndex = 15
        '
        'grdAction
        '
        Me.grdAction.AddRowButton = Nothing
        Me.grdAction.AllowUserToAddRows = False
        Me.grdAction.AllowUserToDeleteRows = False
        Me.grdAction.AllowUserToResizeColumns = False
        Me.grdAction.AllowUserToResizeRows = False
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdAction.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
        Me.grdAction.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdAction.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdAction.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.grdAction.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAction.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdStartDate, Me.grdExpectedEnd, Me.grdActualEnd, Me.grdActionType, Me.grdSASanction, Me.grdRefToFsDate, Me.grdAlertMe})
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdAction.DefaultCellStyle = DataGridViewCellStyle13
        Me.grdAction.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdAction.EnableHeadersVisualStyles = False
        Me.grdAction.GridColor = System.Drawing.SystemColors.Control
        Me.grdAction.Location = New System.Drawing.Point(98, 352)
        Me.grdAction.MultiSelect = False
        Me.grdAction.Name = "grdAction"
        Me.grdAction.RemoveRowButton = Nothing
        Me.grdAction.RowEditing = -1
        Me.grdAction.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdAction.RowHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.grdAction.RowHeadersWidth = 21
        Me.grdAction.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdAction.RowsDefaultCellStyle = DataGridViewCellStyle15
        Me.grdAction.RowValid = True
        Me.grdAction.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdAction.Size = New System.Drawing.Size(690, 61)
        Me.grdAction.TabIndex = 19
        '
        'btnRemoveViolation
        '
        Me.btnRemoveViolation.Location = New System.Drawing.Point(12, 277)
        Me.btnRemoveViolation.Name = "btnRemoveViolation"
        Me.btnRemoveViolation.Size = New System.Drawing.Size(80, 23)
        Me.btnRemoveViolation.TabIndex = 13
        Me.btnRemoveViolation.Text = "Remove Row"
        Me.btnRemoveViolation.UseVisualStyleBackColor = True
        '
        'btnAddAction
        '
        Me.btnAddAction.Location = New System.Drawing.Point(12, 333)
        Me.btnAddAction.Name = "btnAddAction"
        Me.btnAddAction.Size = New System.Drawing.Size(80, 23)
        Me.btnAddAction.TabIndex = 16
        Me.btnAddAction.Text = "Add Row"
        Me.btnAddAction.UseVisualStyleBackColor = True
        '
        'btnRemoveAction
        '
        Me.btnRemoveAction.Location = New System.Drawing.Point(12, 362)
        Me.btnRemoveAction.Name = "btnRemoveAction"
        Me.btnRemoveAction.Size = New System.Drawing.Size(80, 23)
        Me.btnRemoveAction.TabIndex = 17
        Me.btnRemoveAction.Text = "Remove Row"
        Me.btnRemoveAction.UseVisualStyleBackColor = True
        '
        'btnAddViolation
        '
        Me.btnAddViolation.Location = New System.Drawing.Point(12, 248)
        Me.btnAddViolation.Name = "btnAddViolation"
        Me.btnAddViolation.Size = New System.Drawing.Size(80, 23)
        Me.btnAddViolation.TabIndex = 12
        Me.btnAddViolation.Text = "Add Row"
        Me.btnAddViolation.UseVisualStyleBackColor = True
        '
        'cboOutcome
        '
        Me.cboOutcome.AllowNull = False
        Me.cboOutcome.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutcome.FormattingEnabled = True
        Me.cboOutcome.Location = New System.Drawing.Point(706, 94)
        Me.cboOutcome.MyActiveList = Nothing
        Me.cboOutcome.MyList = Nothing
        Me.cboOutcome.Name = "cboOutcome"
        Me.cboOutcome.ReadOnly = False
        Me.cboOutcome.Size = New System.Drawing.Size(82, 21)
        Me.cboOutcome.TabIndex = 7
        Me.cboOutcome.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Text
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'grdViolationDate
        '
        Me.grdViolationDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.UseDateOnly
        Me.grdViolationDate.CustomFormat = "MM/dd/yyyy"
        Me.grdViolationDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateAndTime
        Me.grdViolationDate.Frozen = True
        Me.grdViolationDate.HeaderText = "Date"
        Me.grdViolationDate.Name = "grdViolationDate"
        Me.grdViolationDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdViolationDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdViolationDate.UseUTC = False
        Me.grdViolationDate.Width = 90
        '
        'grdViolationType
        '
        Me.grdViolationType.HeaderText = "Type"
        Me.grdViolationType.Name = "grdViolationType"
        Me.grdViolationType.Width = 140
        '
        'grdPoints
        '
        Me.grdPoints.HeaderText = "Sanc Pts"
        Me.grdPoints.MaxInputLength = 3
        Me.grdPoints.Name = "grdPoints"
        Me.grdPoints.ReadOnly = True
        Me.grdPoints.Width = 70
        '
        'grdSanctionsEndDate
        '
        Me.grdSanctionsEndDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.UseDateOnly
        Me.grdSanctionsEndDate.CustomFormat = "MM/dd/yyyy"
        Me.grdSanctionsEndDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateAndTime
        Me.grdSanctionsEndDate.HeaderText = "Sanc Pts End Dt"
        Me.grdSanctionsEndDate.Name = "grdSanctionsEndDate"
        Me.grdSanctionsEndDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSanctionsEndDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdSanctionsEndDate.UseUTC = False
        '
        'grdDetails
        '
        Me.grdDetails.HeaderText = "Details"
        Me.grdDetails.MaxInputLength = 80
        Me.grdDetails.MinimumWidth = 40
        Me.grdDetails.Name = "grdDetails"
        Me.grdDetails.Width = 157
        '
        'grdPatternEst
        '
        Me.grdPatternEst.HeaderText = "Pattern Established"
        Me.grdPatternEst.Name = "grdPatternEst"
        Me.grdPatternEst.Width = 150
        '
        'grdNotifications
        '
        Me.grdNotifications.HeaderText = "Notification Sent"
        Me.grdNotifications.Name = "grdNotifications"
        Me.grdNotifications.Width = 150
        '
        'grdNonNotification
        '
        Me.grdNonNotification.HeaderText = "Documented Non-notification"
        Me.grdNonNotification.Name = "grdNonNotification"
        Me.grdNonNotification.Width = 150
        '
        'grdStartDate
        '
        Me.grdStartDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.UseDateOnly
        Me.grdStartDate.CustomFormat = "MM/dd/yyyy"
        Me.grdStartDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateAndTime
        Me.grdStartDate.Frozen = True
        Me.grdStartDate.HeaderText = "Start Date"
        Me.grdStartDate.Name = "grdStartDate"
        Me.grdStartDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdStartDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdStartDate.UseUTC = False
        Me.grdStartDate.Width = 90
        '
        'grdExpectedEnd
        '
        Me.grdExpectedEnd.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.UseDateOnly
        Me.grdExpectedEnd.CustomFormat = "MM/dd/yyyy"
        Me.grdExpectedEnd.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateAndTime
        Me.grdExpectedEnd.HeaderText = "Expected End Date"
        Me.grdExpectedEnd.Name = "grdExpectedEnd"
        Me.grdExpectedEnd.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdExpectedEnd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdExpectedEnd.UseUTC = False
        Me.grdExpectedEnd.Width = 120
        '
        'grdActualEnd
        '
        Me.grdActualEnd.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.UseDateOnly
        Me.grdActualEnd.CustomFormat = "MM/dd/yyyy"
        Me.grdActualEnd.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateAndTime
        Me.grdActualEnd.HeaderText = "Actual End Date"
        Me.grdActualEnd.Name = "grdActualEnd"
        Me.grdActualEnd.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdActualEnd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdActualEnd.UseUTC = False
        '
        'grdActionType
        '
        Me.grdActionType.HeaderText = "Type"
        Me.grdActionType.Name = "grdActionType"
        Me.grdActionType.Width = 197
        '
        'grdSASanction
        '
        Me.grdSASanction.HeaderText = "SA Sanction"
        Me.grdSASanction.Name = "grdSASanction"
        '
        'grdRefToFsDate
        '
        Me.grdRefToFsDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.UseDateOnly
        Me.grdRefToFsDate.CustomFormat = "MM/dd/yyyy"
        Me.grdRefToFsDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateAndTime
        Me.grdRefToFsDate.HeaderText = "Ref. to FS Date"
        Me.grdRefToFsDate.Name = "grdRefToFsDate"
        Me.grdRefToFsDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdRefToFsDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdRefToFsDate.UseUTC = False
        '
        'grdAlertMe
        '
        Me.grdAlertMe.HeaderText = "Alert Me"
        Me.grdAlertMe.MinimumWidth = 40
        Me.grdAlertMe.Name = "grdAlertMe"
        '
        'InventoryAudit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.cboOutcome)
        Me.Controls.Add(Me.lblOutcome)
        Me.Controls.Add(Me.lblGrid2)
        Me.Controls.Add(Me.lblGrid1)
        Me.Controls.Add(Me.grdViolation)
        Me.Controls.Add(Me.grdAction)
        Me.Controls.Add(Me.btnRemoveViolation)
        Me.Controls.Add(Me.btnAddAction)
        Me.Controls.Add(Me.btnRemoveAction)
        Me.Controls.Add(Me.btnAddViolation)
        Me.Controls.Add(Me.lblGridFoodItem)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.lblComments)
        Me.Controls.Add(Me.grdFood)
        Me.Controls.Add(Me.btnRemoveFood)
        Me.Controls.Add(Me.btnAddFood)
        Me.Controls.Add(Me.dtmEnd)
        Me.Controls.Add(Me.dtmStart)
        Me.Controls.Add(Me.lblEndDateInventoryAudit)
        Me.Controls.Add(Me.lblStartDate)
        Me.HeaderText = "Inventory Audit Activity"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Inventory_Audit_Activity_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "InventoryAudit"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.pnlHeader, 0)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
        Me.Controls.SetChildIndex(Me.lblStartDate, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblEndDateInventoryAudit, 0)
        Me.Controls.SetChildIndex(Me.dtmStart, 0)
        Me.Controls.SetChildIndex(Me.dtmEnd, 0)
        Me.Controls.SetChildIndex(Me.btnAddFood, 0)
        Me.Controls.SetChildIndex(Me.btnRemoveFood, 0)
        Me.Controls.SetChildIndex(Me.grdFood, 0)
        Me.Controls.SetChildIndex(Me.lblComments, 0)
        Me.Controls.SetChildIndex(Me.txtComments, 0)
        Me.Controls.SetChildIndex(Me.lblGridFoodItem, 0)
        Me.Controls.SetChildIndex(Me.btnAddViolation, 0)
        Me.Controls.SetChildIndex(Me.btnRemoveAction, 0)
        Me.Controls.SetChildIndex(Me.btnAddAction, 0)
        Me.Controls.SetChildIndex(Me.btnRemoveViolation, 0)
        Me.Controls.SetChildIndex(Me.grdAction, 0)
        Me.Controls.SetChildIndex(Me.grdViolation, 0)
        Me.Controls.SetChildIndex(Me.lblGrid1, 0)
        Me.Controls.SetChildIndex(Me.lblGrid2, 0)
        Me.Controls.SetChildIndex(Me.lblOutcome, 0)
        Me.Controls.SetChildIndex(Me.cboOutcome, 0)
        Me.pnlHeader.ResumeLayout(False)
        CType(Me.grdFood, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsVendor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsInvestigation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsFood, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdViolation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsAction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsViolation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents lblEndDateInventoryAudit As System.Windows.Forms.Label
    Friend WithEvents dtmStart As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents dtmEnd As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents btnAddFood As System.Windows.Forms.Button
    Friend WithEvents btnRemoveFood As System.Windows.Forms.Button
    Friend WithEvents grdFood As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents bsVendor As System.Windows.Forms.BindingSource
    Friend WithEvents bsInvestigation As System.Windows.Forms.BindingSource
    Friend WithEvents bsActivity As System.Windows.Forms.BindingSource
    Friend WithEvents bsFood As System.Windows.Forms.BindingSource
    Friend WithEvents lblGridFoodItem As System.Windows.Forms.Label
    Friend WithEvents lblGrid2 As System.Windows.Forms.Label
    Friend WithEvents lblGrid1 As System.Windows.Forms.Label
    Friend WithEvents grdViolation As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents grdAction As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents btnRemoveViolation As System.Windows.Forms.Button
    Friend WithEvents btnAddAction As System.Windows.Forms.Button
    Friend WithEvents btnRemoveAction As System.Windows.Forms.Button
    Friend WithEvents btnAddViolation As System.Windows.Forms.Button
    Friend WithEvents bsAction As System.Windows.Forms.BindingSource
    Friend WithEvents bsViolation As System.Windows.Forms.BindingSource
    Friend WithEvents cboOutcome As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblOutcome As System.Windows.Forms.Label
    Friend WithEvents hpHelp As HelpProvider
    Friend WithEvents grdFoodItem As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colCategory As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ColSubcategory As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ColUPCPLU As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents grdFoodProduct As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents grdBeginQuantity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdEndQuantity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdInvoiceQuantity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdNonWicQuantitySold As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdWicQuantitySold As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdTotalQuantity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdTotalCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdWicCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdShelfPrice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents extbase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents grdViolationDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdViolationType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents grdPoints As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdSanctionsEndDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdDetails As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdPatternEst As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents grdNotifications As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents grdNonNotification As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents grdStartDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdExpectedEnd As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdActualEnd As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdActionType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents grdSASanction As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents grdRefToFsDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents grdAlertMe As System.Windows.Forms.DataGridViewCheckBoxColumn

End Class
