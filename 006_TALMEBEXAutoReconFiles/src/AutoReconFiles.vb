' Shows the auto recon files of a vendor, or the daily activity of an online EBT vendor, with each
' file's D4 and D5 records and its vendor adjustment. The presenter is injected through Presenter,
' and its data service feeds a chain of binding sources that BindData links from vendor to file to
' the record lists. Moving to another file (bsARF) reformats the labels and recomputes edit
' rights. Grid events stay idle until _databind is set, and FormatView and SetSecurity read
' whichever file is current. Changing an Adj cell decides whether the adjustment link is enabled.
' That link opens the presenter's adjustment popup, first creating an adjustment when the file has
' none.
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports System.ComponentModel


<Microsoft.Practices.CompositeUI.SmartParts.SmartPart()> _
Partial Public Class AutoReconFiles : Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Navigator_Form : Implements IAutoReconFiles

   ''' <summary>
   ''' Set only by the Presenter setter; the handlers that run before that point must check it for
   ''' Nothing.
   ''' </summary>
   Private _presenter As AutoReconFilesPresenter = Nothing
   ''' <summary>
   ''' False while BindData rewires the sources, so grid handlers ignore events fired during
   ''' rebinding; True once binding is complete.
   ''' </summary>
   Private _databind As Boolean

   ''' <summary>
   ''' The form is hosted inside another container rather than shown as a window, hence TopLevel =
   ''' False.
   ''' </summary>
   Public Sub New()

      ' This call is required by the Windows Form Designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.
      Me.TopLevel = False
      ' Under Mono a binding source whose data source is a type (or a source bound to one) drops
      ' its data member, so each member is set again on an empty source; BindData chains them.
      Me.bsVendor.DataSource = Nothing
      Me.bsVendor.DataMember = "cRSRVendorList"
      Me.bsARF.DataSource = Nothing
      Me.bsARF.DataMember = "cARFList"
      Me.bsD4.DataSource = Nothing
      Me.bsD4.DataMember = "cARFD4List"
      Me.bsD5.DataSource = Nothing
      Me.bsD5.DataMember = "cARFD5List"
      Me.bsVendorARFAdj.DataSource = Nothing
      Me.bsVendorARFAdj.DataMember = "VendorAdjList"

   End Sub

   ''' <summary>
   ''' The object builder creates a new presenter and injects it here; the setter links it back to
   ''' this form as its view.
   ''' </summary>
   <Microsoft.Practices.ObjectBuilder.CreateNew()> _
   Public WriteOnly Property Presenter() As AutoReconFilesPresenter
      Set(ByVal value As AutoReconFilesPresenter)
         _presenter = value
         _presenter.View = Me
      End Set
   End Property

   ''' <summary>
   ''' Grid styles are applied before the base load runs. The presenter is told the view is ready
   ''' before the navigator buttons are configured, so those settings are applied after anything the
   ''' presenter does.
   ''' </summary>
   Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
      grdD4Records.SetGridStyle()
      grdD5Records.SetGridStyle()
      MyBase.OnLoad(e)
      _presenter.OnViewReady()
      'this form must always use the edit button
      Me.baseNavigatorUserControl.NavigatorEditIsUsed = True
      Me.baseNavigatorUserControl.NavigatorEditIsEnabled = True
      Me.baseNavigatorUserControl.NavigatorAddIsUsed = False
      Me.baseNavigatorUserControl.NavigatorDeleteIsUsed = False
      Me.baseNavigatorUserControl.cboNavigator.Size = New System.Drawing.Size(340, 25)
      SetNavigatorMoveFirstLast()
   End Sub
   ''' <summary>
   ''' Only a definite True from IsOnlineEBT switches the form to Daily Activity; Nothing or False
   ''' keep the auto recon layout. FormatView runs in every case.
   ''' </summary>
   Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
      'format view if online ebt (Daily Activity or Auto Recon)
      MyBase.OnShown(e)
      If _presenter.IsOnlineEBT().HasValue Then
         If _presenter.IsOnlineEBT().Value Then
            'change to Daily Activity
            Me.HeaderText = "Daily Activity"
            Me.baseNavigatorUserControl.NavigatorLabelText = "Daily Activity"
            hpHelp.SetHelpKeyword(Me, "/Vendor_Management_Panels/Daily_Activity_(Online_Obrefen_EBT).htm")
            Me.lblCreateTime.Visible = False
            Me.lblCreateTimeValue.Visible = False
            Me.lblACHORFileNm.Visible = False
            Me.lblACHORFileNmValue.Visible = False
            Me.lblACHORCreateDt.Visible = False
            Me.lblACHORCreateDtValue.Visible = False
            Me.grpVendorAdj.Visible = False
            ' The adjustment, POS and trace columns and the original-transaction columns do not
            ' apply to daily activity, so they are removed.
            Me.grdD4Records.Columns.Remove(ColAdj)
            Me.grdD4Records.Columns.Remove(colPOSCC)
            Me.grdD4Records.Columns.Remove(TraceNrDataGridViewTextBoxColumn)

            Me.grdD5Records.Columns.Remove(colDescription)
            Me.grdD5Records.Columns.Remove(colMessageTypeCd)
            Me.grdD5Records.Columns.Remove(colOMRC)
            Me.grdD5Records.Columns.Remove(colOrigTraceAuditNr)
            Me.grdD5Records.Columns.Remove(colOrigDtTime)
            Me.grdD5Records.Columns.Remove(colOrAcqInstID)
            Dim txnDtTime As DataGridViewTextBoxColumn
            txnDtTime = New DataGridViewTextBoxColumn()
            txnDtTime.DataPropertyName = "DisplayTxnDtTm"
            txnDtTime.HeaderText = "Txn Dt/Tm"
            txnDtTime.Name = "colTxnDtTm"
            txnDtTime.ReadOnly = True
            txnDtTime.SortMode = DataGridViewColumnSortMode.NotSortable
            txnDtTime.Width = 150
            ' Index 5 is counted after the removals above, so the transaction time lands at
            ' position 5 and the user column at position 6 of the reduced D5 grid.
            Me.grdD5Records.Columns.Insert(5, txnDtTime)
            Dim user As DataGridViewTextBoxColumn
            user = New DataGridViewTextBoxColumn()
            user.DataPropertyName = "InitiatingUserID"
            user.HeaderText = "User"
            user.Name = "colUser"
            user.ReadOnly = True
            user.SortMode = DataGridViewColumnSortMode.NotSortable
            user.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            user.Width = 150

            Me.grdD5Records.Columns.Insert(6, user)

         End If
      End If
      FormatView()
   End Sub
   ''' <summary>
   ''' When edit is pressed, the Adj column is locked only if the file already shows detail but no
   ''' D4 record matches isChanged = True. For example, detail visible with no changed record gives
   ''' ReadOnly = True; detail hidden gives ReadOnly = False.
   ''' </summary>
   Protected Overrides Sub OnEditItemClick()
      MyBase.OnEditItemClick()
      If Not bsARF Is Nothing AndAlso Not bsARF.Current Is Nothing Then
         Dim ARF As cARF = DirectCast(bsARF.Current, cARF)
         lnlDetail.Enabled = ARF.IsDetailVisible
         Dim D4 As cARFD4 = Nothing
         If ARF.IsDetailVisible Then
            Dim criteria As Hashtable = New Hashtable()
            criteria.Add("isChanged", True)
            ' D4 starts as Nothing, so if the lookup leaves it unset, the result below treats the
            ' file as having no changed record.
            ARF.cARFD4List.FindFirstInTheList(criteria, D4)
         End If
         ColAdj.ReadOnly = ARF.IsDetailVisible AndAlso D4 Is Nothing
      End If

   End Sub
   ''' <summary>
   ''' Edit is allowed only when a vendor is loaded, the Daily Activity unit grants edit for that
   ''' vendor's LA_ID, a file is current, and that file has no vendor adjustments yet. For example,
   ''' CanEdit True with one adjustment gives _canEdit = False. The base call runs last, after
   ''' _canEdit is decided.
   ''' </summary>
   Protected Overrides Sub SetSecurity()

      Dim access As IUnitAccess = Nothing
      Dim vendor As cRSRVendor = _presenter.DataService.VendorRSR
      Const BusinessUnit As String = "Daily Activity"

      If Not vendor Is Nothing Then
         access = _presenter.GetAccess(BusinessUnit, vendor.LA_ID)
      End If

      If Not access Is Nothing Then
         If Not bsARF.Current Is Nothing Then
            Dim arf As cARF = DirectCast(Me.bsARF.Current, cARF)

            _canEdit = (access.CanEdit AndAlso arf.VendorAdjList.Count = 0)

            lnlDetail.Enabled = arf.IsDetailVisible
         Else
            _canEdit = False
         End If
      Else
         _canEdit = False
      End If
      MyBase.SetSecurity()
   End Sub
#Region "IAutoReconFiles Implementation"
   ''' <summary>
   ''' Chains each source onto its parent so that moving bsARF refreshes the D4, D5 and adjustment
   ''' lists. The member names set in the constructor pick each child list. The navigator lists
   ''' files by FileNm and keys them by ID.
   ''' </summary>
   Public Sub BindData() Implements IAutoReconFiles.BindData
      Me._databind = False
      Me.bsVendor.DataSource = _presenter.DataService.DataRSR
      Me.bsARF.DataSource = Me.bsVendor
      Me.bsD4.DataSource = Me.bsARF
      Me.bsD5.DataSource = Me.bsARF
      Me.bsVendorARFAdj.DataSource = Me.bsARF
      Me.baseNavigatorUserControl.DisplayMember = "FileNm"
      Me.baseNavigatorUserControl.ValueMember = "ID"
      Me.baseNavigatorUserControl.BindingSource = Me.bsARF
      Me.grdD4Records.DataSource = Me.bsD4
      Me.grdD5Records.DataSource = Me.bsD5
      Me._databind = True
   End Sub

   ''' <summary>
   ''' Child sources are silenced and released before their parents, so no list-change notification
   ''' reaches a source being dropped.
   ''' </summary>
   Public Sub PrepareToClose() Implements IAutoReconFiles.PrepareToClose
      If Not bsD5 Is Nothing Then
         bsD5.RaiseListChangedEvents = False
         bsD5 = Nothing
      End If
      If Not bsD4 Is Nothing Then
         bsD4.RaiseListChangedEvents = False
         bsD4 = Nothing
      End If
      If Not bsARF Is Nothing Then
         bsARF.RaiseListChangedEvents = False
         bsARF = Nothing
      End If
      If Not bsVendor Is Nothing Then
         bsVendor.RaiseListChangedEvents = False
         bsVendor = Nothing
      End If
   End Sub

   Public Sub SetFocus() Implements IAutoReconFiles.SetFocus
      Me.txtFocus.Focus()
   End Sub
   ''' <summary>
   ''' Rebinds and then moves to the file with the given ID. When no file matches, the position
   ''' stays where the rebinding left it.
   ''' </summary>
   Public Sub BindData(ByVal currentARFId As Guid) Implements IAutoReconFiles.BindData
      Me.BindData()

      For i As Integer = 0 To Me.bsARF.Count - 1
         If currentARFId = DirectCast(Me.bsARF(i), cARF).ID Then
            Me.bsARF.Position = i
         End If
      Next

   End Sub

#End Region
   ''' <summary>
   ''' Every change of current file refreshes the labels and the link visibility.
   ''' </summary>
   Private Sub bsARF_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsARF.CurrentChanged
      FormatView()
   End Sub

   ''' <summary>
   ''' Edit rights depend on the current file, so they are recomputed on each move.
   ''' </summary>
   Private Sub bsARF_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsARF.PositionChanged
      ' Under Mono the source already moves while the designer code runs, before the presenter is
      ' set, and a reset reports the move before it has a position (Current then throws).
      If _presenter Is Nothing OrElse (bsARF.Position < 0 AndAlso bsARF.Count > 0) Then Exit Sub
      SetSecurity()
   End Sub
   ''' <summary>
   ''' Gives the MRC cell a tooltip with the code's description for the record in that row.
   ''' </summary>
   Private Sub grdD4Records_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles grdD4Records.CellFormatting
      If Me._databind AndAlso Not Me.bsD4 Is Nothing Then
         If e.ColumnIndex = Me.colMRC.Index Then
            Dim d4 As cARFD4 = DirectCast(Me.bsD4.Item(e.RowIndex), cARFD4)
            If Not d4 Is Nothing Then
               Me.grdD4Records.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = d4.MRCCodeDescription
            End If
         End If
      End If
   End Sub
   ''' <summary>
   ''' Recomputes IsDetailVisible from all D4 records after an Adj cell changes. The flag becomes
   ''' True at the first record whose IncludeVenAdjIn is True. For example, values Nothing, False,
   ''' True leave it True after the third record, while all Nothing or False leave it False.
   ''' </summary>
   Private Sub grdD4Records_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdD4Records.CellValueChanged
      'The vendor adjustment details are available only while at least one D4 record has IncludeVenAdjIn checked.
      If Me._databind Then
         If e.RowIndex >= 0 AndAlso e.ColumnIndex > 0 AndAlso e.ColumnIndex = ColAdj.Index AndAlso Not Me.bsARF.Current Is Nothing Then
            Dim arf As cARF = DirectCast(Me.bsARF.Current, cARF)
            For Each d4 As cARFD4 In arf.cARFD4List
               arf.IsDetailVisible = False
               If d4.IncludeVenAdjIn.HasValue AndAlso d4.IncludeVenAdjIn.Value Then
                  arf.IsDetailVisible = True
                  Exit For
               End If
            Next
            lnlDetail.Enabled = arf.IsDetailVisible

         End If
      End If
   End Sub

   ''' <summary>
   ''' Same tooltip logic as the D4 grid, applied to the D5 MRC code column.
   ''' </summary>
   Private Sub grdD5Records_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles grdD5Records.CellFormatting
      If Not Me.bsD5 Is Nothing AndAlso e.ColumnIndex = Me.colMRCCd.Index Then
         Dim d5 As cARFD5 = DirectCast(Me.bsD5.Item(e.RowIndex), cARFD5)
         If Not d5 Is Nothing Then
            Me.grdD5Records.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = d5.MRCCodeDescription
         End If
      End If
   End Sub

   ''' <summary>
   ''' Only a click in the record sequence column opens details. The current file's name, version
   ''' code and acquiring institution are copied onto the D4 record first, so the presenter receives
   ''' them with it.
   ''' </summary>
   Private Sub grdD4Records_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdD4Records.CellContentClick
      'user wants to display the E2 details for the D4 record indicated by row selected
      If e.RowIndex >= 0 Then
         If Me._databind Then
            If e.ColumnIndex = colRecSeqNr.Index Then
               Dim d4 As cARFD4 = DirectCast(Me.bsD4.Item(e.RowIndex), cARFD4)
               If Not d4 Is Nothing Then
                  If Not Me.bsARF.Current Is Nothing Then
                     Dim arf As cARF = DirectCast(Me.bsARF.Current, cARF)
                     d4.ARFFileName = arf.FileNm
                     d4.X993VersionCd = arf.X993VersionCd
                     d4.Institution = arf.AcquiringInstutitionID

                     Me._presenter.DisplayARFE2Details(d4)

                  End If
               End If
            End If

         End If
      End If
   End Sub

   ''' <summary>
   ''' A file without an adjustment ID gets a new adjustment through AddNew, which raises AddingNew
   ''' below, before the popup opens. Afterwards the adjustment list is rebound so the grid matches
   ''' the file's list whatever the popup did.
   ''' </summary>
   Private Sub lnlDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnlDetail.Click
      If Not bsARF Is Nothing AndAlso Not bsARF.Current Is Nothing Then

         Dim arf As cARF = DirectCast(bsARF.Current, cARF)
         If Not arf.VendorAdj_ID.HasValue OrElse arf.VendorAdj_ID.Value = Guid.Empty Then
            bsVendorARFAdj.AddNew()
         End If
         _presenter.DisplayVendorARFAdj(arf)
         ' The popup may have dropped the new adjustment from the file's list, which does not report it.
         bsVendorARFAdj.ResetBindings(False)

      End If
   End Sub

   ''' <summary>
   ''' The new adjustment comes from the presenter, built for the current file, instead of the
   ''' binding source constructing the item itself.
   ''' </summary>
   Private Sub bsVendorARFAdj_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsVendorARFAdj.AddingNew
      If Not bsARF.Current Is Nothing Then
         Dim arf As cARF = DirectCast(bsARF.Current, cARF)
         e.NewObject = _presenter.CreateVendorARFAdj(arf)
      End If
   End Sub
   Private Enum D4GridColumn

      RecSeqNr
      CardNr
      ClaimAmt
      PaidAmt
      DiscountAmt
      MRC
      POSCC
      Terminal
      Trace
      TxnDateandTime
   End Enum

   Private Enum D5GridColumn
      Description
      AdjustCd
      AdjustAmt
      Memo
      MRC
      CardNr
      Type
      OMRC
      OTrace
      ORDateTime
      ORID
   End Enum

   ''' <summary>
   ''' fill the display fields for the current file, or empty them when there is none
   ''' </summary>
   ''' <remarks></remarks>
   Private Sub FormatView()
      ' Version and institution codes are shown as their presenter descriptions. Each D5 record
      ' also gets a readable original acquiring institution for the grid.
      If Not bsARF.Current Is Nothing Then

         Dim arf As cARF = DirectCast(bsARF.Current, cARF)
         Me.lblVersionValue.Text = _presenter.X993VersionDescription(arf.X993VersionCd)
         Me.lblForwardInstIdValue.Text = _presenter.Institution(arf.ForwardInstitutionID)

         Me.lblAcqInstIdValue.Text = _presenter.Institution(arf.AcquiringInstutitionID)

         For Each d5 As cARFD5 In arf.cARFD5List
            d5.DisplayOrigAcqInstID = _presenter.Institution(d5.OrigAcqInstID)
         Next

         ' Showing a file resets the Adj column to read-only; OnEditItemClick may unlock it later.
         Me.ColAdj.ReadOnly = True
         Me.lnlDetail.Visible = True
      Else
         Me.lblVersionValue.Text = String.Empty
         Me.lblForwardInstIdValue.Text = String.Empty
         Me.lblAcqInstIdValue.Text = String.Empty

         Me.lnlDetail.Visible = False

      End If
   End Sub

   ''' <summary>
   ''' Entering edit mode keeps the D5 grid read-only, so only the D4 adjustment column can become
   ''' editable.
   ''' </summary>
   Private Sub baseNavigatorUserControl_EditItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles baseNavigatorUserControl.EditItemClick
      Me.grdD5Records.ReadOnly = True
   End Sub
End Class
