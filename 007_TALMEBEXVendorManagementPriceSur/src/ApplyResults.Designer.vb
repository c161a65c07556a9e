<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ApplyResults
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
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.extbase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.lblFilterByCategory = New System.Windows.Forms.Label()
        Me.lblEffectiveDate = New System.Windows.Forms.Label()
        Me.lblGrid1 = New System.Windows.Forms.Label()
        Me.cboCategory = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.dtmEffectiveDt = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        Me.btnIncludeNone = New System.Windows.Forms.Button()
        Me.btnIncludeAll = New System.Windows.Forms.Button()
        Me.btnApplyPrices = New System.Windows.Forms.Button()
        Me.grdDetail = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.grdDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdPeerGroupNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdLastDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdLastPrice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdLastSD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdLastMax = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdSampleCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdSurveyPrice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdSurvSD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdSurveyMax = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdOverridePrice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdOverrideSD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdInclude = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.bsSurveyResult = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsSurveyResultsDetail = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsPriceSurvey = New System.Windows.Forms.BindingSource(Me.components)
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        Me.pnlHeader.SuspendLayout()
        CType(Me.grdDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsSurveyResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsSurveyResultsDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsPriceSurvey, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.baseNavigatorUserControl.NavigatorLabelText = "Processed Dates"
        Me.baseNavigatorUserControl.TabIndex = 0
        '
        'bngPrimary
        '
        Me.bngPrimary.Dock = System.Windows.Forms.DockStyle.Top
        Me.bngPrimary.NavigatorLabelText = "Surveys"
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
        Me.lblmodifiedDate.TabIndex = 12
        Me.lblmodifiedDate.UseMnemonic = False
        '
        'lblModifiedUser
        '
        Me.extbase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extbase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.TabIndex = 11
        Me.lblModifiedUser.UseMnemonic = False
        '
        'txtFocus
        '
        Me.extbase.SetCanBeNegative(Me.txtFocus, False)
        Me.extbase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.txtFocus.TabIndex = 1
        Me.extbase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.StringType)
        '
        'lblFilterByCategory
        '
        Me.lblFilterByCategory.AutoSize = True
        Me.lblFilterByCategory.Location = New System.Drawing.Point(135, 120)
        Me.lblFilterByCategory.Name = "lblFilterByCategory"
        Me.extbase.SetNeverResize(Me.lblFilterByCategory, False)
        Me.extbase.SetRequired(Me.lblFilterByCategory, False)
        Me.lblFilterByCategory.Size = New System.Drawing.Size(94, 13)
        Me.lblFilterByCategory.TabIndex = 5
        Me.lblFilterByCategory.Text = "Filter By Category"
        Me.lblFilterByCategory.UseMnemonic = False
        '
        'lblEffectiveDate
        '
        Me.lblEffectiveDate.ForeColor = System.Drawing.Color.Red
        Me.lblEffectiveDate.Location = New System.Drawing.Point(127, 91)
        Me.lblEffectiveDate.Name = "lblEffectiveDate"
        Me.extbase.SetNeverResize(Me.lblEffectiveDate, False)
        Me.extbase.SetRequired(Me.lblEffectiveDate, True)
        Me.lblEffectiveDate.Size = New System.Drawing.Size(102, 20)
        Me.lblEffectiveDate.TabIndex = 3
        Me.lblEffectiveDate.Text = "*Effective Date"
        Me.lblEffectiveDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblEffectiveDate.UseMnemonic = False
        '
        'lblGrid1
        '
        Me.lblGrid1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblGrid1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGrid1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid1.Location = New System.Drawing.Point(12, 161)
        Me.lblGrid1.Name = "lblGrid1"
        Me.extbase.SetNeverResize(Me.lblGrid1, False)
        Me.extbase.SetRequired(Me.lblGrid1, False)
        Me.lblGrid1.Size = New System.Drawing.Size(776, 20)
        Me.lblGrid1.TabIndex = 9
        Me.lblGrid1.Text = "Subcategory Container/Peer Groups"
        Me.lblGrid1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGrid1.UseMnemonic = False
        '
        'cboCategory
        '
        Me.cboCategory.AllowNull = False
        Me.cboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategory.FormattingEnabled = True
        Me.cboCategory.Location = New System.Drawing.Point(235, 117)
        Me.cboCategory.MyActiveList = Nothing
        Me.cboCategory.MyList = Nothing
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.ReadOnly = False
        Me.cboCategory.Size = New System.Drawing.Size(260, 21)
        Me.cboCategory.TabIndex = 6
        Me.cboCategory.Type = TALMEBEX.Infrastructure.Control.AcceptedType.StringType
        '
        'dtmEffectiveDt
        '
        Me.dtmEffectiveDt.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.NormalBind
        Me.dtmEffectiveDt.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmEffectiveDt.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmEffectiveDt.CanBeNull = True
        Me.dtmEffectiveDt.CustomFormat = "MM/dd/yyyy"
        Me.dtmEffectiveDt.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmEffectiveDt.DateOnly = New Date(CType(0, Long))
        Me.dtmEffectiveDt.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.Standard
        Me.dtmEffectiveDt.IncompleteDate = False
        Me.dtmEffectiveDt.Location = New System.Drawing.Point(235, 91)
        Me.dtmEffectiveDt.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmEffectiveDt.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmEffectiveDt.Name = "dtmEffectiveDt"
        Me.dtmEffectiveDt.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmEffectiveDt.Offset = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("-05:00:00"))
        Me.dtmEffectiveDt.ReadOnly = False
        Me.dtmEffectiveDt.Size = New System.Drawing.Size(100, 20)
        Me.dtmEffectiveDt.SuppressValidation = False
        Me.dtmEffectiveDt.TabIndex = 4
        Me.dtmEffectiveDt.UseTime = False
        Me.dtmEffectiveDt.UseUTC = False
        Me.dtmEffectiveDt.UsingShortDate = False
        Me.dtmEffectiveDt.Value = New Date(CType(0, Long))
        '
        'btnIncludeNone
        '
        Me.btnIncludeNone.Location = New System.Drawing.Point(12, 135)
        Me.btnIncludeNone.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.btnIncludeNone.Name = "btnIncludeNone"
        Me.btnIncludeNone.Size = New System.Drawing.Size(80, 23)
        Me.btnIncludeNone.TabIndex = 8
        Me.btnIncludeNone.Text = "Incl&ude None"
        Me.btnIncludeNone.UseVisualStyleBackColor = True
        '
        'btnIncludeAll
        '
        Me.btnIncludeAll.Location = New System.Drawing.Point(12, 110)
        Me.btnIncludeAll.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.btnIncludeAll.Name = "btnIncludeAll"
        Me.btnIncludeAll.Size = New System.Drawing.Size(80, 23)
        Me.btnIncludeAll.TabIndex = 7
        Me.btnIncludeAll.Text = "&Include All"
        Me.btnIncludeAll.UseVisualStyleBackColor = True
        '
        'btnApplyPrices
        '
        Me.btnApplyPrices.Location = New System.Drawing.Point(12, 81)
        Me.btnApplyPrices.Name = "btnApplyPrices"
        Me.btnApplyPrices.Size = New System.Drawing.Size(80, 23)
        Me.btnApplyPrices.TabIndex = 2
        Me.btnApplyPrices.Text = "App&ly Prices"
        Me.btnApplyPrices.UseVisualStyleBackColor = True
        '
        'grdDetail
        '
        Me.grdDetail.AddRowButton = Nothing
        Me.grdDetail.AllowUserToAddRows = False
        Me.grdDetail.AllowUserToDeleteRows = False
        Me.grdDetail.AllowUserToResizeColumns = False
        Me.grdDetail.AllowUserToResizeRows = False
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdDetail.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.grdDetail.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdDetail.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdDetail.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.grdDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdDetail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdDescription, Me.grdPeerGroupNumber, Me.grdLastDate, Me.grdLastPrice, Me.grdLastSD, Me.grdLastMax, Me.grdSampleCount, Me.grdSurveyPrice, Me.grdSurvSD, Me.grdSurveyMax, Me.grdOverridePrice, Me.grdOverrideSD, Me.grdInclude})
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdDetail.DefaultCellStyle = DataGridViewCellStyle11
        Me.grdDetail.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdDetail.EnableHeadersVisualStyles = False
        Me.grdDetail.GridColor = System.Drawing.SystemColors.Control
        Me.grdDetail.Location = New System.Drawing.Point(12, 180)
        Me.grdDetail.MultiSelect = False
        Me.grdDetail.Name = "grdDetail"
        Me.grdDetail.RemoveRowButton = Nothing
        Me.grdDetail.RowEditing = -1
        Me.grdDetail.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdDetail.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.grdDetail.RowHeadersWidth = 21
        Me.grdDetail.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdDetail.RowsDefaultCellStyle = DataGridViewCellStyle13
        Me.grdDetail.RowValid = True
        Me.grdDetail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdDetail.Size = New System.Drawing.Size(776, 265)
        Me.grdDetail.TabIndex = 10
        '
        'grdDescription
        '
        Me.grdDescription.FillWeight = 60.0!
        Me.grdDescription.Frozen = True
        Me.grdDescription.HeaderText = "Description"
        Me.grdDescription.MaxInputLength = 30
        Me.grdDescription.Name = "grdDescription"
        Me.grdDescription.ReadOnly = True
        '
        'grdPeerGroupNumber
        '
        Me.grdPeerGroupNumber.HeaderText = "PG"
        Me.grdPeerGroupNumber.Name = "grdPeerGroupNumber"
        Me.grdPeerGroupNumber.ReadOnly = True
        Me.grdPeerGroupNumber.Width = 40
        '
        'grdLastDate
        '
        Me.grdLastDate.HeaderText = "Last Dt"
        Me.grdLastDate.Name = "grdLastDate"
        Me.grdLastDate.ReadOnly = True
        Me.grdLastDate.Width = 60
        '
        'grdLastPrice
        '
        Me.grdLastPrice.HeaderText = "Last Price"
        Me.grdLastPrice.Name = "grdLastPrice"
        Me.grdLastPrice.ReadOnly = True
        Me.grdLastPrice.Width = 70
        '
        'grdLastSD
        '
        Me.grdLastSD.HeaderText = "Last SD"
        Me.grdLastSD.Name = "grdLastSD"
        Me.grdLastSD.ReadOnly = True
        '
        'grdLastMax
        '
        Me.grdLastMax.HeaderText = "Last Max"
        Me.grdLastMax.Name = "grdLastMax"
        Me.grdLastMax.ReadOnly = True
        Me.grdLastMax.Width = 70
        '
        'grdSampleCount
        '
        Me.grdSampleCount.HeaderText = "Sample"
        Me.grdSampleCount.Name = "grdSampleCount"
        Me.grdSampleCount.ReadOnly = True
        Me.grdSampleCount.Width = 60
        '
        'grdSurveyPrice
        '
        Me.grdSurveyPrice.HeaderText = "Surv Price"
        Me.grdSurveyPrice.Name = "grdSurveyPrice"
        Me.grdSurveyPrice.ReadOnly = True
        Me.grdSurveyPrice.Width = 90
        '
        'grdSurvSD
        '
        Me.grdSurvSD.HeaderText = "Surv SD"
        Me.grdSurvSD.Name = "grdSurvSD"
        Me.grdSurvSD.ReadOnly = True
        '
        'grdSurveyMax
        '
        Me.grdSurveyMax.HeaderText = "Surv Max"
        Me.grdSurveyMax.Name = "grdSurveyMax"
        Me.grdSurveyMax.ReadOnly = True
        Me.grdSurveyMax.Width = 80
        '
        'grdOverridePrice
        '
        Me.grdOverridePrice.HeaderText = "OR Price"
        Me.grdOverridePrice.MaxInputLength = 10
        Me.grdOverridePrice.Name = "grdOverridePrice"
        Me.grdOverridePrice.Width = 70
        '
        'grdOverrideSD
        '
        Me.grdOverrideSD.HeaderText = "OR SD"
        Me.grdOverrideSD.MaxInputLength = 6
        Me.grdOverrideSD.Name = "grdOverrideSD"
        '
        'grdInclude
        '
        Me.grdInclude.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.grdInclude.HeaderText = "Include"
        Me.grdInclude.MinimumWidth = 40
        Me.grdInclude.Name = "grdInclude"
        '
        'bsSurveyResult
        '
        '
        'bsSurveyResultsDetail
        '
        '
        'bsPriceSurvey
        '
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'ApplyResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.grdDetail)
        Me.Controls.Add(Me.dtmEffectiveDt)
        Me.Controls.Add(Me.lblEffectiveDate)
        Me.Controls.Add(Me.lblFilterByCategory)
        Me.Controls.Add(Me.btnApplyPrices)
        Me.Controls.Add(Me.cboCategory)
        Me.Controls.Add(Me.btnIncludeAll)
        Me.Controls.Add(Me.btnIncludeNone)
        Me.Controls.Add(Me.lblGrid1)
        Me.HeaderText = "Survey Results"
        Me.hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Survey_Results_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "ApplyResults"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.lblGrid1, 0)
        Me.Controls.SetChildIndex(Me.btnIncludeNone, 0)
        Me.Controls.SetChildIndex(Me.btnIncludeAll, 0)
        Me.Controls.SetChildIndex(Me.cboCategory, 0)
        Me.Controls.SetChildIndex(Me.btnApplyPrices, 0)
        Me.Controls.SetChildIndex(Me.lblFilterByCategory, 0)
        Me.Controls.SetChildIndex(Me.lblEffectiveDate, 0)
        Me.Controls.SetChildIndex(Me.dtmEffectiveDt, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.grdDetail, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.pnlHeader, 0)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
        Me.pnlHeader.ResumeLayout(False)
        CType(Me.grdDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsSurveyResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsSurveyResultsDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsPriceSurvey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private extbase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents cboCategory As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblFilterByCategory As System.Windows.Forms.Label
    Friend WithEvents lblEffectiveDate As System.Windows.Forms.Label
    Friend WithEvents dtmEffectiveDt As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents btnIncludeNone As System.Windows.Forms.Button
    Friend WithEvents btnIncludeAll As System.Windows.Forms.Button
    Friend WithEvents btnApplyPrices As System.Windows.Forms.Button
    Friend WithEvents lblGrid1 As System.Windows.Forms.Label
    Friend WithEvents grdDetail As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents bsPriceSurvey As System.Windows.Forms.BindingSource
    Friend WithEvents bsSurveyResult As System.Windows.Forms.BindingSource
    Friend WithEvents bsSurveyResultsDetail As System.Windows.Forms.BindingSource
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider

    Friend WithEvents grdDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdPeerGroupNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdLastDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdLastPrice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdLastSD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdLastMax As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdSampleCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdSurveyPrice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdSurvSD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdSurveyMax As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdOverridePrice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdOverrideSD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdInclude As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
