' A Windows Forms view, hosted inside another container, edits the risk records of the currently
' selected vendor in a grid and hands data, lookup lists, validation, delete confirmation and
' access checks to a RiskPresenter. The presenter arrives through the Presenter setter, which
' links the view back to it, and OnLoad then calls OnViewReady. PrepareControls chains bsRisk to
' bsVendor so the grid always shows the current vendor's cVendorRiskList. Edits go through
' ValidateData, which sets the grid's row-valid flag, while PrepareToSave and PrepareToClose
' detach the grid and binding sources.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Control
Imports Microsoft.Practices.ObjectBuilder

Public Class Risk
    Implements IRisk

    Private _presenter As RiskPresenter

    Public Sub New()
        MyBase.New()

        ' A form with TopLevel set to False can be added as a child control, which lets this view
        ' sit inside a parent container.
        Me.TopLevel = False

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub BindAll() Implements IRisk.BindAll
        ' PrepareControls assigns this same data source again, after setting the DataMember.
        bsVendor.DataSource = Me._presenter.DataService.Data
        Me.PrepareControls()
    End Sub

#Region " Property(ies) "

    '   Property Name: CurrentRisk
    '   Created Date: 02/17/2010
    Private ReadOnly Property CurrentRisk() As cVendorRisk
        Get
            ' When bsRisk is empty, Current is Nothing and so is this property.
            Return CType(Me.bsRisk.Current, cVendorRisk)
        End Get
    End Property

    '   Property Name: CurrentVendor
    '   Created Date: 02/17/2010
    Private ReadOnly Property CurrentVendor() As cVendor
        Get
            Return CType(Me.bsVendor.Current, cVendor)
        End Get
    End Property

#End Region


#Region " Event(s) "


    '   Event Name: OnAddRiskClick
    '   Created Date: 02/17/2010
    Private Sub OnAddRiskClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddRisk.Click

        ' A new row is added only if the current row passes validation, so there is never more
        ' than one invalid row pending. After AddNew the new item becomes current, and the edit
        ' begins and ends on its first cell.
        If Me.ValidateData(Me.CurrentRisk) Then
            Me.bsRisk.AddNew()
            Me.grdRisk.CurrentCell = Me.grdRisk(0, Me.grdRisk.CurrentRow.Index)
            Me.grdRisk.BeginEdit(False)
            Me.grdRisk.EndEdit()
        End If

    End Sub


    '   Event Name: OnAddingRisk
    '   Created Date: 02/17/2010
    Private Sub OnAddingRisk(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsRisk.AddingNew
        ' Each new risk is built with the selected vendor's ID, so it belongs to that vendor.
        e.NewObject = New cVendorRisk(True, Me.CurrentVendor.ID)
    End Sub


    '   Event Name: OnLoad
    '   Created Date: 02/17/2010
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' The presenter is told before the base OnLoad raises Load, so its setup runs before any
        ' Load handlers.
        Me._presenter.OnViewReady()
        MyBase.OnLoad(e)

    End Sub

    '   Event Name: OnRemoveRiskClick
    '   Created Date: 02/17/2010
    Private Sub OnRemoveRiskClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveRisk.Click

        ' The guard makes an empty list a no-op, and in that case no confirmation is asked. The
        ' risk goes into the deleted list before removal, because Remove drops it from
        ' cVendorRiskList.
        If Me.CurrentVendor.cVendorRiskList.Count > 0 _
                AndAlso Me._presenter.GetDeleteConfirmation("Risk") Then
            Me.CurrentVendor.cVendorRiskDeletedList.Add(Me.CurrentRisk)
            Me.bsRisk.Remove(Me.CurrentRisk)
            ' The row flag is reset and then recomputed for whichever risk becomes current after
            ' the removal.
            Me.grdRisk.RowValid = True
            Me.ValidateData(Me.CurrentRisk)
        End If

    End Sub


    '   Event Name: OnRiskListChanged
    '   Created Date: 02/17/2010
    Private Sub OnRiskListChanged(ByVal sender As Object, _
                                  ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsRisk.ListChanged

        ' ListChanged can fire while the bindings are set up, before a presenter is assigned. Only
        ' in-place item edits trigger validation.
        If Not Me._presenter Is Nothing _
                    AndAlso e.ListChangedType = ComponentModel.ListChangedType.ItemChanged Then
            Me.ValidateData(Me.CurrentRisk)
        End If

    End Sub

    Private Sub OnRiskCellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdRisk.CellEndEdit

        Dim Inv As cVendorInvestigation

        ' After the investigation cell is edited, the read-only status and closed-date columns are
        ' refilled from the chosen investigation. When VInv_ID is empty, the first item of
        ' InvestigationsList is used instead.
        If Me.grdRisk.CurrentCell.ColumnIndex = Me.grdInvestigationId.Index Then
            If CurrentRisk.VInv_ID.HasValue Then
                Dim ht As New Hashtable
                ht.Add("ID", CurrentRisk.VInv_ID)
                Inv = Me._presenter.InvestigationsList().FindFirstInTheList(ht)
            Else
                Inv = Me._presenter.InvestigationsList().Item(0)
            End If
            CurrentRisk.InvestigationStatusDisplay = Inv.StatusDisplay
            If Inv.ClosedDt.HasValue Then
                ' The closed date is shown as a two-digit month and day with a four-digit year,
                ' separated by slashes.
                CurrentRisk.InvestigationClosedDisplay = Convert.ToDateTime(Inv.ClosedDt).ToString("MM/dd/yyyy")
            Else
                CurrentRisk.InvestigationClosedDisplay = String.Empty
            End If
        End If
    End Sub

    Private Sub OnRiskListShowControl(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdRisk.EditingControlShowing
        Me.ValidateData(Me.CurrentRisk)
        ' The risk-type editor receives VendorHighRiskList(True, True), while the column's display
        ' list uses (False, True).
        If Me.grdRisk.CurrentCell.ColumnIndex = Me.grdRiskType.Index Then
            Me._presenter.OnShowGridCboColumn(Of cVendorRiskType)(e.Control, Me._presenter.VendorHighRiskList(True, True))
        End If
    End Sub

    ''' <summary>
    ''' Security is applied only once the form is shown, because it needs CurrentVendor's LA_ID from
    ''' the bound data.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        Me.SetSecurity()
        Me.grdRisk.SetSecurity(_canAdd, _canEdit, _canDelete)
    End Sub
#End Region


#Region " Public Method(s) "

    '   Method Name: PrepareBindingSources
    '   Created Date: 02/17/2010
    Private Sub PrepareBindingSources()

        ' Each DataMember is set before its DataSource. bsRisk takes bsVendor as its source, so
        ' moving to another vendor refreshes the risk list.
        Me.bsVendor.DataMember = "cVendorList"
        Me.bsRisk.DataMember = "cVendorRiskList"
        Me.bsVendor.DataSource = Me._presenter.DataService.Data
        Me.bsRisk.DataSource = Me.bsVendor

    End Sub


    '   Method Name: PrepareControls
    '   Created Date: 02/17/2010
    Public Sub PrepareControls() Implements IRisk.PrepareControls

        Me.PrepareBindingSources()
        Me.PrepareRiskGrid()

    End Sub

    '   Method Name: PrepareToClose
    '   Created Date: 02/17/2010
    Private Sub PrepareToClose() Implements IRisk.PrepareToClose

        ' Turning off RaiseListChangedEvents stops handlers such as OnRiskListChanged from running
        ' while the sources are released.
        If Not Me.bsRisk Is Nothing Then
            Me.bsRisk.RaiseListChangedEvents = False
            Me.bsRisk = Nothing
        End If

        If Not Me.bsVendor Is Nothing Then
            Me.bsVendor.RaiseListChangedEvents = False
            Me.bsVendor = Nothing
        End If

    End Sub

    '   Method Name: PrepareRiskGrid
    '   Created Date: 02/17/2010
    Private Sub PrepareRiskGrid()

        Me.grdRisk.DataSource = Me.bsRisk
        ' The grid's own add and delete are turned off, so rows change only through these buttons
        ' and their handlers.
        Me.grdRisk.AddRowButton = Me.btnAddRisk
        Me.grdRisk.RemoveRowButton = Me.btnRemoveRisk


        Me.grdRisk.AllowUserToAddRows = False
        Me.grdRisk.AllowUserToDeleteRows = False
        Me.grdRisk.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2

        With Me.grdEffectiveDate
            .DataPropertyName = "EffectiveDtDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True
            .Width = 90
        End With


        With Me.grdRiskEndDate
            .DataPropertyName = "EndDtDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CanBeNull = True
            .Width = 88
        End With

        With Me.grdRiskType
            .DataPropertyName = "VRT_ID"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DataSource = Me._presenter.VendorHighRiskList(False, True)
            .DisplayMember = "Name"
            .ValueMember = "ID"
            ' With DisplayStyle Nothing, the combo cell is drawn as plain text until it enters
            ' edit mode.
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
            .Width = 174
        End With

        With Me.grdInvestigationId
            ' The stored value is the investigation ID, and its DisplayDate is shown.
            .DataPropertyName = "VInv_ID"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DataSource = Me._presenter.InvestigationsList()
            .DisplayMember = "DisplayDate"
            .ValueMember = "ID"
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
            .Width = 117
        End With

        With Me.grdInvestigationStatus
            .DataPropertyName = "InvestigationStatusDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' This column and the closed-date column are read-only because OnRiskCellEndEdit fills
            ' them.
            .ReadOnly = True
            .Width = 127
        End With

        With Me.grdInvestigationClosedDate
            .DataPropertyName = "InvestigationClosedDisplay"
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ReadOnly = True
            .Width = 157
        End With

        Me.grdRisk.SetGridStyle()

    End Sub

#End Region

    ''' <summary>
    ''' ObjectBuilder creates a new RiskPresenter and injects it here. Most methods dereference
    ''' _presenter, so injection must happen before OnLoad.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As RiskPresenter
        Set(ByVal value As RiskPresenter)
            Me._presenter = value
            Me._presenter.View = Me
        End Set
    End Property

    Public Sub SetFocus() Implements IRisk.SetFocus
        Me.txtFocus.Focus()
    End Sub

    Protected Overrides Sub SetSecurity()
        ' Access is looked up by view name and the current vendor's LA_ID. With no access record,
        ' add, edit and delete are all denied.
        Dim UnitAccess As Infrastructure.Interface.IUnitAccess = Me._presenter.GetAccess(Me.ViewName, Me.CurrentVendor.LA_ID)

        If Not UnitAccess Is Nothing Then
            Me._canAdd = UnitAccess.CanAdd
            Me._canEdit = UnitAccess.CanEdit
            Me._canDelete = UnitAccess.CanDelete
        Else
            Me._canAdd = False
            Me._canEdit = False
            Me._canDelete = False
        End If
        Me.grdRisk.SetSecurity(Me._canAdd, Me._canEdit, Me._canDelete)
        MyBase.SetSecurity()

    End Sub

    '   Method Name: ValidateData
    '   Created Date: 02/17/2010
    Private Function ValidateData(ByVal currentObject As Infrastructure.Interface.BusinessEntities.cWICBusinessObject) As Boolean

        Dim CurrentChildRisk As cVendorRisk
        Dim ValidData As Boolean

        ' The presenter chooses which grid row's risk to validate. The grid's row flag changes
        ' only when that risk is the same instance that was passed in, and the result also decides
        ' whether OnAddRiskClick adds a row.
        CurrentChildRisk = Me._presenter.GetChildToValidate(Of cVendorRisk)(currentObject, Me.grdRisk)
        ValidData = Me._presenter.Validate(CurrentChildRisk, currentObject)

        If currentObject Is CurrentChildRisk Then
            Me.grdRisk.RowValid = ValidData
        End If

        Return ValidData

    End Function

    Public Sub PrepareToSave() Implements IRisk.PrepareToSave
        ' The grid is not rebound here; it stays empty until PrepareRiskGrid runs again.
        Me.grdRisk.DataSource = Nothing
    End Sub
End Class
