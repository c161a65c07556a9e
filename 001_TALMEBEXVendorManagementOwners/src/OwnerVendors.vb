' Shows a read-only owner screen in which a navigator steps through owner records and two grids
' list the current owner's non-chain vendors and chains. The owner binding source holds the
' presenter's data, and the vendor and chain sources are chained to it. Moving to another owner
' stores it in the presenter's context. The show-all box asks the presenter to filter the owners.
' A link cell in either grid asks the presenter to open that chain or vendor, and a vendor opens
' only after an access check.
Imports TALMEBEX.Infrastructure
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.VendorManagement.DataModule.Interface.DataEntities
Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities
Imports System.Windows.Forms


Public Class OwnerVendors
    Implements IOwnerVendors

    ''' <summary>
    ''' This is set only through the Presenter property. OnLoad and every bind step dereference it,
    ''' so it must be assigned before the form loads.
    ''' </summary>
    Private _presenter As OwnerVendorsPresenter

#Region " Windows Form Designer generated code "

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        MyBase.New()
        ' The form is not top-level, so it can be placed inside another control instead of opening
        ' as its own window.
        Me.TopLevel = False
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

#Region "Presenter Interaction"

    ''' <summary>
    ''' The order matters. The sources are wired before the navigator and grids attach to them, and
    ''' the show-all filter runs last over the bound owner list.
    ''' </summary>
    Public Sub BindAll() Implements IOwnerVendors.BindAll
        BindBindingSource()
        BindOwnerNavigator()
        BindVendorGrid()
        BindChainVendorGrid()
        BindShowAllCheckBox()
    End Sub

    ''' <summary>
    ''' List-change events stop before each source is dropped, so no late change reaches the
    ''' navigator or grids. The null checks make a second call do nothing.
    ''' </summary>
    Private Sub PrepareToClose() Implements IOwnerVendors.PrepareToClose
        If Not Me.bsVendor Is Nothing Then
            Me.bsVendor.RaiseListChangedEvents = False
            Me.bsVendor = Nothing
        End If
        If Not Me.bsChain Is Nothing Then
            Me.bsChain.RaiseListChangedEvents = False
            Me.bsChain = Nothing
        End If
        If Not Me.bsOwner Is Nothing Then
            Me.bsOwner.RaiseListChangedEvents = False
            Me.bsOwner = Nothing
        End If
    End Sub

    ''' <summary>
    ''' If no owner has this ID, the position stays where binding left it.
    ''' </summary>
    Public Sub BindAll(ByVal guid As System.Guid) Implements IOwnerVendors.BindAll
        BindAll()
        ShowMasterRecord(guid)
    End Sub

    Private Sub BindBindingSource()
        ' Under Mono a binding source drops a data member its data source (a type, or a source
        ' bound to one) lacks, and fails on a list that no longer reaches its position, so each
        ' source is emptied and given its member again before it takes the owners' records.
        Me.bsVendor.DataSource = Nothing
        Me.bsVendor.DataMember = "cOwnerVendorListList"
        Me.bsChain.DataSource = Nothing
        Me.bsChain.DataMember = "cOwnerChainListList"
        Me.bsOwner.DataSource = Nothing
        Me.bsOwner.DataMember = "cVendorOwnerList"
        ' The vendor and chain sources use the owner source as their data source. Their members
        ' therefore name child lists of the current owner and follow it as it moves.
        Me.bsOwner.DataSource = _presenter.Data
        Me.bsVendor.DataSource = Me.bsOwner
        Me.bsChain.DataSource = Me.bsOwner
    End Sub

    Private Sub BindChainVendorGrid()
        Me.grdChainList.DataSource = bsChain
        Me.grdChainList.SetGridStyle()
    End Sub

    Private Sub BindOwnerNavigator()
        ' The navigator only browses. It shows Name and keys on ID.
        OwnerNavigator.NavigatorDeleteIsUsed = False
        OwnerNavigator.NavigatorEditIsUsed = False
        OwnerNavigator.NavigatorAddIsUsed = False
        OwnerNavigator.DisplayMember = "Name"
        OwnerNavigator.ValueMember = "ID"
        OwnerNavigator.BindingSource = Me.bsOwner
    End Sub

    Private Sub BindVendorGrid()
        Me.grdNonChainVendors.DataSource = Me.bsVendor
        Me.grdNonChainVendors.SetGridStyle()

    End Sub


    Private Sub BindShowAllCheckBox()
        ' Setting Checked raises CheckedChanged when the value differs, which filters once more.
        Me.chkShowAll.Checked = _presenter.Context.ShowAll
        _presenter.ShowFilteredRecords(bsOwner, Me.chkShowAll.Checked)
    End Sub

#End Region

    Private Sub bsOwner_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsOwner.CurrentChanged
        ' Under Mono a child list shorter than its position fails, so the vendor and chain lists
        ' start at their first record before they follow the owner.
        Me.bsVendor.Position = 0
        Me.bsChain.Position = 0
        OnCurrentOwnerChanged()
        Me.chkShowAll.Enabled = True
        Me.chkShowAll.TabStop = True
    End Sub

    Private Sub chkShowAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowAll.CheckedChanged
        Dim selectedOwnerID As Guid
        ' Filtering can move the owner source, and through CurrentChanged it can change the
        ' context's owner. For example, if owner A is selected and the filter moves to B, the IDs
        ' differ and ShowMasterRecord(A) returns to A when A is still listed; otherwise B stays
        ' current.
        selectedOwnerID = _presenter.Context.GetOwnerID()
        _presenter.ShowFilteredRecords(bsOwner, chkShowAll.Checked)
        If Not selectedOwnerID.Equals(_presenter.Context.GetOwnerID) Then
            ShowMasterRecord(selectedOwnerID)
        End If
    End Sub

    Public ReadOnly Property CurrentOwner() As cVendorOwner Implements IOwnerVendors.CurrentOwner
        Get
            ' This is Nothing when the owner list is empty.
            Return CType(Me.bsOwner.Current, cVendorOwner)
        End Get
    End Property

    Private Sub grdChainList_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdChainList.CellContentClick
        ' A RowIndex of -1 is the header row, so clicks on the column header open nothing.
        If e.ColumnIndex = grdChainVendor_FFChainID.Index AndAlso e.RowIndex > -1 Then
            Me.OnChainLinkClick()
        End If
    End Sub

    Private Sub grdNonChainVendors_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdNonChainVendors.CellContentClick
        If e.ColumnIndex = grdVendor_FFVendorID.Index AndAlso e.RowIndex > -1 Then
            Me.OnVendorLinkClick()
        End If
    End Sub

    Private Sub OnChainLinkClick()
        ' TypeOf is False for Nothing, so an empty chain list opens no screen.
        If TypeOf Me.bsChain.Current Is cOwnerChainList Then
            Dim ownerChain As cOwnerChainList = CType(Me.bsChain.Current, cOwnerChainList)
            _presenter.LoadChainScreen(ownerChain.ChainID)
        End If
    End Sub

    Private Sub OnCurrentOwnerChanged()
        _presenter.Context.Owner = Me.CurrentOwner
    End Sub

    Private Sub OnVendorLinkClick()
        If TypeOf Me.bsVendor.Current Is cOwnerVendorList Then
            Dim ownerVendor As cOwnerVendorList = CType(Me.bsVendor.Current, cOwnerVendorList)
            If Not (ownerVendor Is Nothing) Then
                ' Access is checked on the vendor's LA_ID. A missing access object counts as no
                ' permission.
                Dim access As IUnitAccess = _presenter.GetAccess("Demographics", ownerVendor.LA_ID)
                If access Is Nothing OrElse Not access.CanAccess Then
                    System.Windows.Forms.MessageBox.Show("You do not have permissions to this Vendor.")
                Else
                    _presenter.LoadVendorScreen(ownerVendor.ID)
                End If
            End If
        End If
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The presenter is told the view is ready before the form is made read-only. The show-all
        ' box is then enabled again so the filter stays usable.
        _presenter.OnViewReady()
        MyBase.MakeReadOnly(True)
        Me.chkShowAll.Enabled = True
        Me.chkShowAll.TabStop = True
        MyBase.OnLoad(e)
        Me.grdChainList.SetGridStyle()
        Me.grdNonChainVendors.SetGridStyle()

    End Sub
    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        ' Focus is set here because the form is visible only once it has been shown.
        Me.grdChainList.Focus()
    End Sub

    Private ReadOnly Property OwnerNavigator() As Infrastructure.Control.NavigatorUserControl
        Get
            Return Me.NavigatorControl
        End Get
    End Property

    ''' <summary>
    ''' ObjectBuilder builds a new presenter and injects it here, and the setter links that
    ''' presenter back to this view.
    ''' </summary>
    <Microsoft.Practices.ObjectBuilder.CreateNew()> _
    Public WriteOnly Property Presenter() As OwnerVendorsPresenter
        Set(ByVal value As OwnerVendorsPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

    Public Sub ShowMasterRecord(ByVal guid As Guid) Implements IOwnerVendors.ShowMasterRecord
        ' This is a linear scan over the owner list as filtered. The first match wins, and an
        ' unknown ID changes nothing. Moving Position raises CurrentChanged, which updates the
        ' context owner.
        For i As Integer = 0 To Me.bsOwner.Count - 1
            If DirectCast(Me.bsOwner.Item(i), cVendorOwner).ID = guid Then
                Me.bsOwner.Position = i
                Exit For
            End If
        Next
    End Sub


End Class
