' Shows vendor alerts in three parts: a rich-text list of date alerts grouped under store headings
' with clickable links, a grid of vendor status alerts, and a grid of federal fiscal year totals.
' The presenter is injected through the Presenter property, which also hands this form to the
' presenter as its view. Load calls the presenter's OnViewReady, and PrepareControls binds the
' grid columns and then runs the same refresh as the Refresh button. Clicks on links in the list
' or grid go back to the presenter, which opens a vendor screen or a linked screen.
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Layout

Public Class Alerts
    Inherits BaseClass_Form
    Implements IAlerts
    Private _presenter As AlertsPresenter

    Public Sub New()
        MyBase.New()
        'Necessary for the WindowManager
        Me.TopLevel = False
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnLoad(e As System.EventArgs)
        ' The wait cursor is set before the presenter runs, and this method never restores it;
        ' only SetCursor or another cursor change does.
        Me.Cursor = Cursors.WaitCursor
        ' The presenter must already be injected through Presenter before the form loads.
        _presenter.OnViewReady()
        MyBase.OnLoad(e)
    End Sub

    Private Sub OnHyperLinkClicked(ByVal sender As Object, ByVal e As TALMEBEX.Infrastructure.Control.HyperLinkClickedEventargs) Handles txtAlerts.HyperLinkClicked
        Dim cStatus As cVendorDateAlerts
        ' PrepareAlerts stores a cVendorDateAlerts as the link data for both vendor links and date
        ' links, so this cast holds for every link it inserts.
        cStatus = DirectCast(e.LinkData.HyperLinkData, cVendorDateAlerts)
        If (e.LinkData.Type = LinkType.VendorLink) Then
            _presenter.LoadVendorScreen(cStatus.VendorID.Value, cStatus.LA_ID.Value)
        Else
            _presenter.LoadLinkedScreen(cStatus)
        End If
    End Sub

    Public Sub SetCursor(ByVal theCursor As System.Windows.Forms.Cursor) Implements IAlerts.SetCursor
        Me.Cursor = theCursor
    End Sub

    Private Sub OnRefresh(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' This message and the final "Ready" message bracket the refresh, which rebinds the totals
        ' grid, rebuilds the alert text and rebinds the status grid.
        _presenter.ShowMsg("Loading Data...", Cursors.WaitCursor)

        grdFederalFiscalYearTotals.DataSource = _presenter.CreateFederalFiscalYearTotalsDataset()
        PrepareAlerts()
        Dim statusAlerts As ClientList(Of cVendorStatusAlerts)
        statusAlerts = _presenter.DataService.GetVendorStatusAlerts()
        ' The list is sorted in place before binding, so the grid shows vendors in ascending
        ' FFVendorID order.
        statusAlerts.SortList("FFVendorID", ComponentModel.ListSortDirection.Ascending)
        grdStatus.DataSource = statusAlerts
        _presenter.ShowMsg("Ready", Cursors.Default)
    End Sub

    Private Sub OnVendorLinkClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdStatus.CellContentClick
        ' A row index of -1 is the header row, so header clicks and clicks in other columns are
        ' ignored.
        If (e.ColumnIndex = grdVendorIDLink.Index AndAlso e.RowIndex > -1) Then
            OnVendorLinkClick()
        End If
    End Sub

    Private Sub OnVendorLinkClick()
        ' This relies on the clicked cell's row being the current row; its bound item is one of
        ' the status alerts bound in OnRefresh.
        Dim statusAlert As cVendorStatusAlerts = DirectCast(grdStatus.CurrentRow.DataBoundItem, cVendorStatusAlerts)
        _presenter.LoadVendorScreen(statusAlert.ID, statusAlert.LA_ID)
    End Sub

    ''' <summary>
    ''' ObjectBuilder builds a new presenter for this property when the form is built up.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As AlertsPresenter
        Set(ByVal value As AlertsPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

#Region "Show Messages"
    <EventPublication("StatusUpdate", PublicationScope.Global)> Private Event ShowStatusMessage As EventHandler(Of EventArgs(Of String))
#End Region

#Region "Private Methods"
    Private Sub PrepareAlerts()
        Dim sStoreName As String = String.Empty

        ' The box is cleared first, so each refresh replaces the text instead of appending to it.
        Me.txtAlerts.Clear()

        Dim alerts As ClientList(Of cVendorDateAlerts)
        alerts = _presenter.DataService.GetVendorDateAlerts
        For Each alert In alerts
            ' A heading is added whenever the store changes from the previous alert, so stores
            ' arriving as A, A, B, A give the headings A, B, A.
            If Not sStoreName.Equals(alert.StoreName) Then
                'add store name
                sStoreName = alert.StoreName
                txtAlerts.SelectedText = ControlChars.CrLf
                txtAlerts.SelectionFont = New System.Drawing.Font("Tahoma", 10, FontStyle.Bold)
                txtAlerts.SelectionColor = Color.Black
                txtAlerts.SelectionIndent = 10
                txtAlerts.SelectionBullet = False
                txtAlerts.MyLinkData.LinkText = alert.PaddedFFVendorID & " " & sStoreName
                txtAlerts.MyLinkData.HyperLinkData = alert
                txtAlerts.MyLinkData.Type = LinkType.VendorLink
                txtAlerts.InsertLink()
            End If

            '--- update date info, describes status changes ---

            'paragraph start
            txtAlerts.SelectedText = ControlChars.CrLf
            ' Formatting set on the selection applies to the text inserted next at the caret.
            txtAlerts.SelectionFont = New System.Drawing.Font("Tahoma", 10, FontStyle.Regular)
            txtAlerts.SelectionColor = Color.Black
            txtAlerts.SelectionIndent = 10
            txtAlerts.SelectionBullet = False

            'prefix
            txtAlerts.SelectedText = alert.HyperLinkPrefix()

            'id link
            txtAlerts.MyLinkData.LinkText = alert.HyperLinkText()
            txtAlerts.MyLinkData.HyperLinkData = alert
            txtAlerts.MyLinkData.Type = LinkType.DateLink
            ' Each date alert becomes one line made of a plain prefix, a date link and a plain
            ' suffix.
            txtAlerts.InsertLink()

            'suffix
            txtAlerts.SelectionFont = New System.Drawing.Font("Tahoma", 10, FontStyle.Regular)
            ' The regular font is set again before the suffix so the suffix is shown in plain text
            ' after the link.
            txtAlerts.SelectedText = alert.HyperLinkSuffix()
        Next
    End Sub

    Public Sub PrepareControls() Implements IAlerts.PrepareControls
        PrepareGrids()
        ' The refresh handler ignores its arguments, so it can be called here without a sender or
        ' event.
        OnRefresh(Nothing, Nothing)
    End Sub

    Private Sub PrepareCounts()

    End Sub

    Private Sub PrepareGrids()
        grdStatus.SetGridStyle()
        ' The link column displays PaddedFFVendorID, while a click opens the vendor by the alert's
        ' ID.
        grdVendorIDLink.DataPropertyName = "PaddedFFVendorID"
        grdName.DataPropertyName = "Name"
        grdAddress.DataPropertyName = "Address"
        grdCity.DataPropertyName = "City"
        grdStatusColumn.DataPropertyName = "Status"
        grdLocalAgency.DataPropertyName = "LocalAgency"

        grdFederalFiscalYearTotals.SetGridStyle()
        ' These columns map to the fields of the dataset the presenter builds for the totals grid.
        grdFirstColumnDescription.DataPropertyName = "FFYearTotalsDescription"
        grdCount.DataPropertyName = "Count"
        grdPercent.DataPropertyName = "Percent"
    End Sub
#End Region

    Private Sub lblMonitored_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
