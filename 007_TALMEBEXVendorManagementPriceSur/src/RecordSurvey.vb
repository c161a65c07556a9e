' A hosted form that lets the user step through price surveys with a navigator, see each survey's
' name, type and counts, and open a popup per vendor row to record dates and prices. The presenter
' supplies the data, permission levels and business actions, and the view does the binding.
' bsPriceSurvey is bound to the presenter's data, and bsSurveyVendor is bound as a child member of
' it, so the vendor grid follows the navigator's position. The Presenter setter must run before
' PrepareControls and OnLoad, because both use _presenter. Long presenter calls run alongside a
' background KeepAlive thread, and the shared isAlive flag stops that thread.
#Region " Imports "

Imports TALMEBEX.VMViewModule.Constants
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports System.Threading
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
#End Region

Public Class RecordSurvey
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Navigator_Form
    Implements IRecordSurvey

#Region " Variables "
    
    Private _chainFilterGuid As Guid
    ''' <summary>
    ''' ID of the survey last seen by the CurrentChanged handler, so the calculate button is
    ''' recomputed only when the survey really changes; it holds Guid.Empty when there is no current
    ''' survey.
    ''' </summary>
    Private _currentPriceSurveyId As Guid
    Private _ownerFilterGuid As Guid
    Private _presenter As RecordSurveyPresenter
    ''' <summary>
    ''' GetMyagencies sets both fields to the same list; SetGridRowSecurity reads _myAgencies to
    ''' decide which vendor rows are editable.
    ''' </summary>
    Private _agencies As ClientList(Of cLocalAgency)
    Private _myAgencies As ClientList(Of cLocalAgency)
    ''' <summary>
    ''' Shared between the UI thread and the KeepAlive thread: it is set True before the thread
    ''' starts and set False in a Finally block so the loop ends.
    ''' </summary>
    Private isAlive As Boolean
#End Region

#Region " Constructor "

    Public Sub New()

        ' Clearing TopLevel lets this form be added to another container as a child control
        ' instead of opening as its own window.
        Me.TopLevel = False

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

#End Region

#Region " Bind "

    ''' <summary>
    ''' Rebinds the survey list to the presenter's current Data and reattaches the navigator; the
    ''' DataMember set in PrepareBindingSources stays in place.
    ''' </summary>
    Public Sub BindAll() Implements IRecordSurvey.BindAll
        bsPriceSurvey.DataSource = _presenter.Data
        Me.NavigatorControl.BindingSource = bsPriceSurvey
    End Sub

    ''' <summary>
    ''' Rebinds, then moves to the given survey; Guid.Empty means rebind only. MakeCurrent returns
    ''' the index the binding source should be at.
    ''' </summary>
    Private Sub BindAllImpl(ByVal mainViewedGuid As System.Guid) Implements IRecordSurvey.BindAll

        BindAll()

        If Not mainViewedGuid.Equals(Guid.Empty) Then

            Dim newIndex As Integer = _presenter.MakeCurrent(mainViewedGuid)

            ' The vendor source is a child list of bsPriceSurvey, so its DataMember must name the
            ' included vendor list or the grid shows the wrong rows.
            If Not (Me.bsSurveyVendor.DataMember.Equals("IncludedSurveyVendorList")) Then
                Me.bsSurveyVendor.DataMember = "IncludedSurveyVendorList"
            End If

            If Me.bsPriceSurvey.Position <> newIndex Then
                Me.bsPriceSurvey.Position = newIndex
            End If

            ' With no chain or owner filter chosen, the grid is repopulated (up to twice) while it
            ' is still empty. With a filter chosen, the same handler the combo boxes use is called
            ' to reapply it.
            If Me.cboFilterByChain.SelectedValue.Equals(System.Guid.Empty) AndAlso _
                        Me.cboFilterByOwner.SelectedValue.Equals(System.Guid.Empty) Then
                If Me.bsSurveyVendor.Count <= 0 Then
                    PopulateGrid()
                    If Me.bsSurveyVendor.Count <= 0 Then
                        PopulateGrid()
                    End If
                End If
                Me.bsSurveyVendor.CurrencyManager.Refresh()
            Else
                Me.onFilterSelection(Me, New System.EventArgs())
            End If

        End If

        ' Cleared after rebinding, so later filtering passes False to the presenter's
        ' FilterSurveyVendors.
        Me._enableValidate = False

    End Sub

    ''' <summary>
    ''' List-change events are switched off before the references are dropped, so no grid updates
    ''' fire while the form closes.
    ''' </summary>
    Private Sub PrepareToClose() Implements IRecordSurvey.PrepareToClose

        ' Because we're populating the datagrid ourselves, we have to remove
        ' the binding sources ourselves.

        If Me.bsSurveyVendor IsNot Nothing Then
            Me.bsSurveyVendor.RaiseListChangedEvents = False
            Me.bsSurveyVendor = Nothing
        End If

        If Me.bsPriceSurvey IsNot Nothing Then
            Me.bsPriceSurvey.RaiseListChangedEvents = False
            Me.bsPriceSurvey = Nothing
        End If
    End Sub
    ''' <summary>
    ''' True when the peer group is the statewide group and the vendor belongs to another group, or
    ''' when the group is not statewide and the vendor is in that same group. For example, with
    ''' statewide number S, a vendor in group 3 is included for S and for 3 but not for 4.
    ''' </summary>
    Private Function IncludeVendor(ByVal surveyVendor As cSurveyVendor, ByVal peerGroup As TALMEBEX.PeerGroupController.Interface.BusinessEntities.cPeerGroup)
        Return (peerGroup.PeerGroupNumber = Me._presenter.StatewidePeerGroupNumber AndAlso _
                    surveyVendor.PeerGroupNumber <> peerGroup.PeerGroupNumber) OrElse _
                (peerGroup.PeerGroupNumber <> Me._presenter.StatewidePeerGroupNumber AndAlso _
                    surveyVendor.PeerGroupNumber = peerGroup.PeerGroupNumber)
    End Function

    ''' <summary>
    ''' surveyId keeps its default Guid.Empty when there is no current survey.
    ''' </summary>
    Private Function CurrentMainViewedGuidImpl() As System.Guid Implements IRecordSurvey.CurrentMainViewedGuid

        Dim surveyId As Guid
        If CurrentPriceSurvey IsNot Nothing Then
            surveyId = CurrentPriceSurvey.ID
        End If
        Return surveyId
    End Function

#End Region

#Region "Properites"

    ''' <summary>
    ''' Nothing when the survey list is empty or has no current item.
    ''' </summary>
    Private ReadOnly Property CurrentPriceSurvey() As cPriceSurvey
        Get
            Return Me.bsPriceSurvey.Current
        End Get
    End Property

#End Region

#Region " Make Control Read-Only "

    ''' <summary>
    ''' Only the grid's tab stop follows value; the required markers on both filter labels are
    ''' cleared whatever value is.
    ''' </summary>
    Protected Overrides Sub MakeReadOnly(ByVal value As Boolean) Implements IRecordSurvey.MakeReadOnly

        Me.grdVendor.TabStop = Not (value)

        extbase.SetRequired(Me.lblFilterByChain, False)
        extbase.SetRequired(Me.lblFilterByOwner, False)

    End Sub

#End Region

#Region " Events "

#Region " OnCalculate_Click "

    Private Sub OnCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalculate.Click

        ' Captured before DoSave so that its ID can be used afterwards to move the navigator back
        ' to the same survey.
        Dim currentSurvey As cPriceSurvey = Me.CurrentPriceSurvey

        Try
            _presenter.DisplayStatusMessage("Creating and Getting Survey Results...", Cursors.WaitCursor)
            _presenter.Context.IsMySessionGood()

            If _presenter.DoSave Then
                Dim surveyIndex As Integer = _presenter.MakeCurrent(currentSurvey.ID)
                If Me.bsPriceSurvey.Position <> surveyIndex Then
                    Me.bsPriceSurvey.Position = surveyIndex
                End If
                bsSurveyVendor.CurrencyManager.Refresh()

                ' The keep-alive thread runs only while CreateSurveyResult works. It is a
                ' background thread, so it does not hold the process open. After isAlive is
                ' cleared, the thread may still sleep up to one interval before its loop notices
                ' and ends.
                Me.isAlive = True
                Dim keepThread As Thread = New Thread(AddressOf KeepAlive)
                keepThread.IsBackground = True
                keepThread.Start()
                Me._presenter.CreateSurveyResult(Me.CurrentPriceSurvey)
                Me.isAlive = False

                _presenter.DisplayStatusMessage("Ready", Cursors.Default)

                ' Listeners receive the current survey's ID, or Guid.Empty when no survey is
                ' current.
                If Me.CurrentPriceSurvey IsNot Nothing Then
                    _presenter.RaiseSurveyResultEvent(Me.CurrentPriceSurvey.ID)
                Else
                    _presenter.RaiseSurveyResultEvent(System.Guid.Empty)
                End If

            Else
                _presenter.DisplayStatusMessage("Ready", Cursors.Default)
            End If
        Finally
            ' Clearing the flag here ends the keep-alive loop even if saving or creating the
            ' result throws.
            Me.isAlive = False
        End Try
    End Sub

#End Region

#Region " OnLoad "

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' Parallel.Invoke returns only after all four loads finish, so GetMyagencies sees both
        ' permission levels set. The base OnLoad, and so the Load event, runs only in this branch.
        If _presenter.IsDataAvailable Then
            _presenter.IsMySessionGood()
            Parallel.Invoke(AddressOf _presenter.GetDetailProducts, _
                             AddressOf _presenter.GetVendors, _
                                 AddressOf GetUpdatePermissionLevel, _
                                    AddressOf GetViewPermissionLevel)
            Me.GetMyagencies()
            _presenter.OnViewReady()
            MyBase.OnLoad(e)
        Else
            ' Without data the form stays visible but inert: navigation, calculate and filters are
            ' disabled and the grid is read-only.
            Me.baseNavigatorUserControl.Enabled = False
            Me.btnCalculate.Enabled = False
            Me.cboFilterByChain.Enabled = False
            Me.cboFilterByOwner.Enabled = False
            Me.grdVendor.ReadOnly = True
            Me.extbase.SetRequired(Me.lblFilterByChain, False)
            Me.extbase.SetRequired(Me.lblFilterByOwner, False)
        End If

    End Sub

    ''' <summary>
    ''' Called from Parallel.Invoke, so it may run on a worker thread; it writes only the inherited
    ''' _updateLevel field.
    ''' </summary>
    Private Sub GetUpdatePermissionLevel()
        Me._updateLevel = _presenter.GetUpdatePermissionLevel("Record Survey")
    End Sub

    Private Sub GetViewPermissionLevel()
        Me._viewLevel = _presenter.GetViewPermissionLevel("Record Survey")
    End Sub

    ''' <summary>
    ''' Depends on _viewLevel and _updateLevel, so it must run after the permission levels are
    ''' loaded.
    ''' </summary>
    Private Sub GetMyagencies()
        _agencies = Me._presenter.GetMyLocalAgencies(Me._viewLevel, Me._updateLevel)
        Me._myAgencies = Me._agencies
    End Sub

#End Region

#Region " OnShown "

    ''' <summary>
    ''' Access is set before the base OnShown, so permission-driven state is in place when the Shown
    ''' event fires.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        SetAccess()
        MyBase.OnShown(e)
    End Sub

#End Region

    Private Sub OnPriceSurvey_CurrentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bsPriceSurvey.CurrentChanged

        ' New Guid is Guid.Empty, which is the value used for "no current survey".
        Dim currentId As New Guid

        If Me.CurrentPriceSurvey IsNot Nothing Then
            currentId = Me.CurrentPriceSurvey.ID
        End If

        If Not (currentId.Equals(_currentPriceSurveyId)) Then
            _currentPriceSurveyId = currentId
            Me.SetCalculateButtonEnableProperty()
        End If
    End Sub

    ''' <summary>
    ''' This event also fires when a property of the current survey changes. The name and type
    ''' labels are bound to this form's properties rather than to the binding source, so they must
    ''' be re-read by hand.
    ''' </summary>
    Private Sub OnPriceSurvey_CurrentItemChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bsPriceSurvey.CurrentItemChanged
        RefreshLabels()
    End Sub


    Private Sub OnVendor_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdVendor.CellContentClick

        ' Only clicks on the name column of a data row count; RowIndex -1 is the header row.
        If e.ColumnIndex = Me.grdName.Index AndAlso e.RowIndex > -1 Then

            ' The row's read-only state is passed through a shared Presenter property so the popup
            ' can tell whether the row may be edited.
            TALMEBEX.VMViewModule.Constants.Presenter.IsReadOnly = Me.grdVendor.Rows(e.RowIndex).ReadOnly
            If Me.grdVendor.CurrentRow IsNot Nothing AndAlso Me.grdVendor.CurrentRow.DataBoundItem IsNot Nothing Then
                Dim currentsurveyvendor = DirectCast(Me.grdVendor.CurrentRow.DataBoundItem, cSurveyVendor)
                ' The chain flag and the context are set before the popup opens, because the popup
                ' works from the context's SurveyVendor and PriceSurvey.
                currentsurveyvendor.HasOtherVendorChainUpdate = Me.CurrentPriceSurvey.HasOtherVendorForChainUpdate(currentsurveyvendor)
                _presenter.ArrangeContainerPeerGroups()
                _presenter.Context.SurveyVendor = currentsurveyvendor
                _presenter.Context.PriceSurvey = Me.CurrentPriceSurvey

                _presenter.OpenRecordVendorPopup()

                ' After the popup call returns, its dates are copied back, the grid is refreshed
                ' and the calculate button is re-evaluated.
                UpdateCurrentPriceSurvey(currentsurveyvendor)

                bsSurveyVendor.ResetBindings(False)
                SetCalculateButtonEnableProperty()
            End If
        End If

    End Sub

    ''' <summary>
    ''' The grid row's object is matched by ID against cSurveyVendorList, and its dates are copied
    ''' onto that entry. A keep-alive thread runs while chain vendors may be updated through the
    ''' presenter.
    ''' </summary>
    Private Sub UpdateCurrentPriceSurvey(ByVal currentSurveyVendor As cSurveyVendor)
        Dim realSurveyVendor = (From thisvendor In Me.CurrentPriceSurvey.cSurveyVendorList _
                               Where thisvendor.ID.Equals(currentSurveyVendor.ID)).FirstOrDefault
        Dim keepThread As New Thread(AddressOf KeepAlive)
        Me.isAlive = True
        keepThread.IsBackground = True
        keepThread.Start()
        Try
            If realSurveyVendor IsNot Nothing Then
                With realSurveyVendor
                    .Completeddt = currentSurveyVendor.Completeddt
                    .ReceivedDt = currentSurveyVendor.ReceivedDt
                End With
            End If

            ' When the edited vendor asks for it, every other included vendor with the same
            ' Chain_ID gets the same data. The IsNot test compares object references, not IDs.
            If currentSurveyVendor.UpdateAssociatedChainVendors Then
                ' we don't need a recursive funciton here because if the current vendor is not a 
                ' chain vendor then initialized survey products (in UpdateAssociatedChainVendors)
                ' will be false hence we won't end up in an infinite loop.
                Me.CurrentPriceSurvey.IncludedSurveyVendorList.ForEach(Sub(thisVendor As cSurveyVendor)
                                                                            If thisVendor IsNot currentSurveyVendor AndAlso thisVendor.Chain_ID.Equals(currentSurveyVendor.Chain_ID) Then
                                                                                realSurveyVendor = (From theVendor In Me.CurrentPriceSurvey.cSurveyVendorList _
                                                                                                    Where theVendor.ID.Equals(thisVendor.ID)).FirstOrDefault
                                                                                Me.UpdateAssociatedChainVendors(currentSurveyVendor, realSurveyVendor)
                                                                            End If
                                                                        End Sub)
            End If

            ' The count labels are re-read so the received and entered totals reflect the dates
            ' just copied.
            If Me.lblReceivedCount.DataBindings IsNot Nothing AndAlso Me.lblReceivedCount.DataBindings.Count > 0 Then
                Me.lblReceivedCount.DataBindings.Item(0).ReadValue()
            End If

            If Me.lblEnteredCount.DataBindings IsNot Nothing AndAlso Me.lblEnteredCount.DataBindings.Count > 0 Then
                Me.lblEnteredCount.DataBindings.Item(0).ReadValue()
            End If
        Finally
            Me.isAlive = False
        End Try
    End Sub

    ''' <summary>
    ''' Only a destination vendor whose entered and received strings are both "No" is overwritten.
    ''' Its dates are copied, its products are initialized, and each price is copied from the source
    ''' product with the same DP_ID; a product with no match keeps its initialized price. The result
    ''' is then saved through the presenter.
    ''' </summary>
    Private Sub UpdateAssociatedChainVendors(ByVal sourceVendor As cSurveyVendor, ByVal destVendor As cSurveyVendor)
        If destVendor.IsEnteredString = "No" AndAlso destVendor.IsReceivedString = "No" Then
            destVendor.ReceivedDt = sourceVendor.ReceivedDt
            destVendor.Completeddt = sourceVendor.Completeddt
            Me._presenter.InitializeSurveyProducts(Me.CurrentPriceSurvey, destVendor, True)
            For Each product As cSurveyProduct In destVendor.cSurveyProductList
                Dim thisProduct = product
                Dim sourceProduct = (From theProduct As cSurveyProduct In sourceVendor.cSurveyProductList Where theProduct.DP_ID.Equals(thisProduct.DP_ID)).FirstOrDefault
                If sourceProduct IsNot Nothing Then
                    product.PriceAmt = sourceProduct.PriceAmt
                End If
            Next
            Me._presenter.UpdateSurveyProducts(destVendor)
        End If
    End Sub

#End Region

#Region " Populate Fields "

    Private Sub PopulateGrid()

        ' Make sure the IncludedSurveyVendorList object is populated.
        Me._presenter.InitializeIncludedSurveyVendorList(Me.CurrentPriceSurvey, True)

        ' Binding to bsPriceSurvey with a DataMember makes the vendor list follow the survey the
        ' navigator is on.
        bsSurveyVendor.DataSource = bsPriceSurvey
        bsSurveyVendor.DataMember = "IncludedSurveyVendorList"
        Me.SetCalculateButtonEnableProperty()

        bsSurveyVendor.Position = 0
        ' Row security runs last, because grid rows exist only after binding.
        Me.SetGridRowSecurity()
    End Sub

#End Region

#Region " Prepare Controls "

    Private Sub PrepareBindingSources()
        ' DataMember is set before DataSource, so the source binds straight to the survey list.
        bsPriceSurvey.DataMember = "cPriceSurveyList"
        bsPriceSurvey.DataSource = _presenter.Data
        _presenter.ArrangeContainerPeerGroups()
    End Sub

    Private Sub PrepareCboFilterByChain()
        With Me.cboFilterByChain
            .MyList = Me._presenter.GetChains(True, True)
            .MyActiveList = .MyList
            .DisplayMember = "Name"
            ' With ID as the value member, SelectedValue is the Guid that FilterSurveyVendors
            ' reads.
            .ValueMember = "ID"
        End With
    End Sub

    Private Sub PrepareCboFilterByOwner()
        With Me.cboFilterByOwner
            .MyList = Me._presenter.GetOwners(True, True)
            .MyActiveList = .MyList
            .DisplayMember = "Name"
            .ValueMember = "ID"
        End With
    End Sub

    ''' <summary>
    ''' The name and type labels bind to this form's SurveyName and SurveyType properties and never
    ''' write back; the count labels bind to fields of the current survey.
    ''' </summary>
    Private Sub PrepareControlBindings()
        Me.lblDueDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsPriceSurvey, "DueDateDisplay", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.lblNameData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me, "SurveyName", False, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.lblTypeData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me, "SurveyType", False, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.lblEnteredCount.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", bsPriceSurvey, "EnteredCount"))
        Me.lblReceivedCount.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", bsPriceSurvey, "ReceivedCount"))
        Me.lblVendorCount.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", bsPriceSurvey, "SurveyedVendorCount"))

    End Sub

    Private Sub RefreshLabels()
        If Me.lblNameData.DataBindings.Count > 0 Then
            Me.lblNameData.DataBindings.Item(0).ReadValue()
        End If
        If Me.lblTypeData.DataBindings.Count > 0 Then
            Me.lblTypeData.DataBindings.Item(0).ReadValue()
        End If
    End Sub

#End Region

#Region " Public Interface "

    ''' <summary>
    ''' The order matters: binding sources come before the navigator and label bindings, and the
    ''' grid comes last because PrepareGrid calls PopulateGrid, which reads the current survey. For
    ''' EBT food delivery, the type labels and the calculate button are hidden.
    ''' </summary>
    Public Sub PrepareControls() Implements IRecordSurvey.PrepareControls

        If _presenter.IsEbtFoodDelivery Then
            Me.lblType.Visible = False
            Me.lblTypeData.Visible = False
        End If
        PrepareBindingSources()
        PrepareNavigator()
        PrepareControlBindings()
        PrepareCboFilterByChain()
        PrepareCboFilterByOwner()
        PrepareGrid()
        MakeReadOnly(True)
        Me.btnCalculate.Visible = Not (_presenter.IsEbtFoodDelivery)
    End Sub

#End Region

#Region " Prepare Grid "

    ''' <summary>
    ''' Only the name column is left without ReadOnly here; clicking its cells opens the vendor
    ''' popup.
    ''' </summary>
    Private Sub PrepareGrid()

        grdVendor.AllowUserToAddRows = False
        grdVendor.AllowUserToDeleteRows = False
        Me.grdVendor.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2

        With grdLaId
            .DataPropertyName = "LaID"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .ReadOnly = True
            .Width = 50
        End With

        With grdFFvendorId
            .DataPropertyName = "PaddedFFVendorID"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .ReadOnly = True
        End With

        With grdName
            .DataPropertyName = "VendorName"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Width = 250
        End With

        With grdPeerGroupNumber
            .DataPropertyName = "PeerGroupNumber"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .ReadOnly = True
            .Width = 50
        End With

        With Me.grdIsReceived
            .DataPropertyName = "IsReceivedString"
            .ReadOnly = True
            .Width = 80
        End With

        With grdIsEntered
            .DataPropertyName = "IsEnteredString"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .ReadOnly = True
        End With

        grdVendor.SetGridStyle()

        grdVendor.DataSource = bsSurveyVendor
        PopulateGrid()

    End Sub

#End Region

#Region " Prepare Navigator "

    ''' <summary>
    ''' Display and value members are both Name; add, delete and edit are turned off, so surveys can
    ''' only be browsed here.
    ''' </summary>
    Private Sub PrepareNavigator()
        Me.NavigatorControl.BindingSource = Me.bsPriceSurvey
        Me.NavigatorControl.DisplayMember = "Name"
        Me.NavigatorControl.ValueMember = "Name"

        Me.NavigatorControl.NavigatorAddIsUsed = False
        Me.NavigatorControl.NavigatorDeleteIsUsed = False
        Me.NavigatorControl.NavigatorEditIsUsed = False
    End Sub

#End Region

#Region " Presenter "

    ''' <summary>
    ''' The object builder creates and injects a new presenter; the setter links the presenter back
    ''' to this view.
    ''' </summary>
    <Microsoft.Practices.ObjectBuilder.CreateNew()> _
    Public WriteOnly Property Presenter() As RecordSurveyPresenter
        Set(ByVal Value As RecordSurveyPresenter)
            Me._presenter = Value
            Me._presenter.View = Me
        End Set
    End Property

#End Region

#Region " Set Access "

    ''' <summary>
    ''' The loop stops at the first completed vendor with a positive non-CVV count. For example, a
    ''' completed vendor with 0 followed by one with 3 stops at the second, so the flags are true
    ''' only if some completed vendor has responses. The calculate permission and _canEdit must also
    ''' hold.
    ''' </summary>
    Private Sub SetCalculateButtonEnableProperty()
        Dim hasNonCVVproducts As Boolean = False
        Dim hasCompletedVendor As Boolean = False
        If Me.CurrentPriceSurvey IsNot Nothing Then
            For Each thisvendor As cSurveyVendor In Me.CurrentPriceSurvey.IncludedSurveyVendorList
                If thisvendor.Completeddt.HasValue Then
                    hasCompletedVendor = True
                    hasNonCVVproducts = thisvendor.NonCVVProductResponses.HasValue AndAlso _
                                                                           thisvendor.NonCVVProductResponses.Value > 0
                    If hasCompletedVendor AndAlso hasNonCVVproducts Then
                        Exit For
                    End If
                End If
            Next
        End If
        Dim canExecute As Boolean = Me._presenter.GetAccessForVM("Calculate and Apply Prices").CanExecute
        Me.btnCalculate.Enabled = hasCompletedVendor AndAlso hasNonCVVproducts AndAlso canExecute AndAlso _canEdit
    End Sub

    Public Sub SetFocus() Implements IRecordSurvey.SetFocus

    End Sub

    ''' <summary>
    ''' With no unit access found, add, edit and delete are all denied.
    ''' </summary>
    Protected Sub SetAccess()

        ' First get the viewing and modifying permission levels for this view.
        Dim unitAccess As Infrastructure.Interface.IUnitAccess = Me._presenter.GetAccess(Me.ViewName)

        If unitAccess IsNot Nothing Then
            _canAdd = unitAccess.CanAdd
            _canEdit = unitAccess.CanEdit
            _canDelete = unitAccess.CanDelete
        Else
            _canAdd = False
            _canEdit = False
            _canDelete = False
        End If

        grdVendor.ReadOnly = Not (_canEdit)
        grdVendor.SetSecurity(_canAdd, _canEdit, _canDelete)

        SetGridRowSecurity()

        SetCalculateButtonEnableProperty()
        MyBase.SetSecurity()
    End Sub

    ''' <summary>
    ''' If either permission level is None, the method returns early and no row is changed.
    ''' Otherwise a row is editable only when its LaGuid matches an agency in _myAgencies.
    ''' </summary>
    Private Sub SetGridRowSecurity()
        'first set rows that are not under the us user's control read only.
        If Me._viewLevel = Infrastructure.Interface.Level.None OrElse Me._updateLevel = Infrastructure.Interface.Level.None Then
            Exit Sub
        End If
        For Each surveyVendorRow As DataGridViewRow In grdVendor.Rows
            Dim [readOnly] As Boolean = True
            If surveyVendorRow IsNot Nothing Then
                Dim theVendor = DirectCast(surveyVendorRow.DataBoundItem, cSurveyVendor)
                For Each thisAgency As cLocalAgency In Me._myAgencies
                    If thisAgency.ID.Equals(theVendor.LaGuid) Then
                        [readOnly] = False
                        Exit For
                    End If
                Next
            End If
            surveyVendorRow.ReadOnly = [readOnly]

            ' The informational columns are re-marked read-only, so only the name column can
            ' follow the row's editable state.
            grdLaId.ReadOnly = True
            grdFFvendorId.ReadOnly = True
            grdPeerGroupNumber.ReadOnly = True
            grdIsReceived.ReadOnly = True
            grdIsEntered.ReadOnly = True

        Next
    End Sub

#End Region

    
#Region " Public Property SurveyName "

    Public ReadOnly Property SurveyName() As String
        Get
            ' Get the name of the current survey and display it in the
            ' lblNameData label.  Return string.empty if the current
            ' survey is nothing.
            Dim name As String = String.Empty
            If Me.CurrentPriceSurvey IsNot Nothing Then
                Dim surveylist As cSurveyList = Me._presenter.GetSurvey(Me.CurrentPriceSurvey.SL_ID)
                If surveylist IsNot Nothing Then
                    name = surveylist.Name
                End If
            End If

            Return name
        End Get
    End Property

#End Region

#Region " Public Property SurveyType "

    ''' <summary>
    ''' Starts from the survey list's name, which is replaced by the matching code's long
    ''' description when TypeCd is not empty; the match is made on AssignedCd through the search
    ''' table.
    ''' </summary>
    Public ReadOnly Property SurveyType() As String
        Get
            Dim typecode As String = String.Empty
            If Me.CurrentPriceSurvey IsNot Nothing Then
                ' Get the description of the survey type from the codes.
                typecode = Me._presenter.GetSurvey(Me.CurrentPriceSurvey.SL_ID).Name
                If Me.CurrentPriceSurvey.TypeCd <> "" Then
                    Dim mysearch As New Hashtable
                    mysearch.Add("AssignedCd", Me.CurrentPriceSurvey.TypeCd)
                    Dim mycode As cCode = Nothing
                    Me._presenter.SurveyTypeCodes(False, False).FindFirstInTheList(mysearch, mycode)
                    typecode = mycode.LongDc
                End If
            End If
            Return typecode
        End Get
    End Property

#End Region

#Region " Filter Vendors By Chain And Owner "

    Private Sub FilterSurveyVendors()

        ' A combo box with no selection gives Guid.Empty for that filter.
        Dim chain_id As System.Guid = Guid.Empty
        If Me.cboFilterByChain.SelectedValue IsNot Nothing Then
            chain_id = DirectCast(Me.cboFilterByChain.SelectedValue, Global.System.Guid)
        End If

        Dim owner_id As System.Guid = Guid.Empty
        If Me.cboFilterByOwner.SelectedValue IsNot Nothing Then
            owner_id = DirectCast(Me.cboFilterByOwner.SelectedValue, Global.System.Guid)
        End If

        Me._presenter.FilterSurveyVendors(Me.CurrentPriceSurvey, chain_id, owner_id, Me._enableValidate)

    End Sub

    ''' <summary>
    ''' Both combo boxes share this handler, and the currency manager is refreshed so the grid shows
    ''' the filtered list.
    ''' </summary>
    Private Sub onFilterSelection(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFilterByChain.SelectionChangeCommitted, cboFilterByOwner.SelectionChangeCommitted
        FilterSurveyVendors()
        Me.bsSurveyVendor.CurrencyManager.Refresh()
    End Sub

#End Region

    ''' <summary>
    ''' Checks the session at once and then every 300000 ms (five minutes) while isAlive is set. The
    ''' loop ends when the flag is cleared or a session check fails.
    ''' </summary>
    Private Sub KeepAlive()

        Dim sleepInterval As Integer = 300000
        While Me.isAlive
            If Not _presenter.Context.IsMySessionGood Then
                Me.isAlive = False
            Else
                Thread.Sleep(sleepInterval)
            End If
        End While

    End Sub
End Class
