Imports System.ComponentModel
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule

''' <summary>
''' The current vendor's food waivers, opened from the routine monitoring screen's Food Waiver
''' link. Rows can be added, changed and removed only while that screen is in edit mode; the
''' changes stay in the vendor and are saved with it.
''' </summary>
<Microsoft.Practices.CompositeUI.SmartParts.SmartPart()> _
Public Class FoodWaiverPopup
    Implements IFoodWaiverPopup

    Private _presenter As FoodWaiverPopupPresenter

    Public Sub New()
        MyBase.New()
        ' The popup is hosted inside the dialog of the ModalWindows workspace.
        Me.TopLevel = False
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' ObjectBuilder creates the presenter, and the setter links it back to this view.
    ''' </summary>
    <CreateNew()> Public WriteOnly Property Presenter() As FoodWaiverPopupPresenter
        Set(ByVal value As FoodWaiverPopupPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

    Private ReadOnly Property CurrentFoodWaiver() As cFoodWaiver
        Get
            Return CType(bsFoodWaiver.Current, cFoodWaiver)
        End Get
    End Property

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Closed through Close only, so the waivers are checked before the popup goes.
        Me.ParentForm.ControlBox = False
        _presenter.OnViewReady()
    End Sub

    Public Sub BindAll() Implements IFoodWaiverPopup.BindAll
        bsFoodWaiver.DataSource = _presenter.DataService.Vendor.cFoodWaiverList
        grdFoodWaiver.DataSource = bsFoodWaiver
        grdFoodWaiver.AddRowButton = btnAddRow
        grdFoodWaiver.RemoveRowButton = btnRemoveRow

        ' Read-only whenever the routine monitoring screen that opened the popup is.
        grdFoodWaiver.ReadOnly = Constants.Presenter.IsReadOnly
        btnAddRow.Visible = Not Constants.Presenter.IsReadOnly
        btnRemoveRow.Visible = Not Constants.Presenter.IsReadOnly
        colRecorded.ReadOnly = True
        grdFoodWaiver.SetGridStyle()
    End Sub

    Private Sub OnAddingFoodWaiver(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsFoodWaiver.AddingNew
        e.NewObject = New cFoodWaiver(True, _presenter.DataService.Vendor.ID)
    End Sub

    ''' <summary>
    ''' A new row is added only while the current one is valid, and is checked at once, so it shows
    ''' its messages and stays current until it is completed or removed.
    ''' </summary>
    Private Sub btnAddRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddRow.Click
        If ValidateData(CurrentFoodWaiver) Then
            bsFoodWaiver.AddNew()
            grdFoodWaiver.CurrentCell = grdFoodWaiver(colWaiverType.Index, grdFoodWaiver.CurrentRow.Index)
            grdFoodWaiver.BeginEdit(False)
            grdFoodWaiver.EndEdit()
            ValidateData(CurrentFoodWaiver)
        End If
    End Sub

    Private Sub btnRemoveRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveRow.Click
        If CurrentFoodWaiver IsNot Nothing AndAlso _presenter.GetDeleteConfirmation("Food Waiver") Then
            ' Queued before the removal, after which Current points at another row.
            _presenter.DataService.Vendor.cFoodWaiverDeletedList.Add(CurrentFoodWaiver)
            bsFoodWaiver.Remove(CurrentFoodWaiver)
            grdFoodWaiver.RowValid = True
            ValidateData(CurrentFoodWaiver)
        End If
    End Sub

    Private Sub OnFoodWaiverListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsFoodWaiver.ListChanged
        If _presenter IsNot Nothing AndAlso e.ListChangedType = ListChangedType.ItemChanged Then
            ValidateData(CurrentFoodWaiver)
        End If
    End Sub

    ''' <summary>
    ''' The popup closes only when every waiver of the vendor passes its rules.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        grdFoodWaiver.EndEdit()
        If ShowErrors(_presenter.Validate(_presenter.DataService.Vendor.cFoodWaiverList)) Then
            _presenter.OnCloseView()
        End If
    End Sub

    Private Function ValidateData(ByVal waiver As cFoodWaiver) As Boolean
        Dim waivers As New List(Of cFoodWaiver)
        If waiver IsNot Nothing Then
            waivers.Add(waiver)
        End If
        Dim success As Boolean = ShowErrors(_presenter.Validate(waivers))
        grdFoodWaiver.RowValid = success
        Return success
    End Function

    ''' <summary>
    ''' The first error is shown in the status line of the popup.
    ''' </summary>
    Private Function ShowErrors(ByVal success As Boolean) As Boolean
        lblBaseStatus.Text = _presenter.FirstErrorText
        Return success
    End Function

End Class
