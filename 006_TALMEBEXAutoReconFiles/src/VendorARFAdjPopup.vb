' Popup view for a single vendor adjustment that belongs to the presenter's current ARF record.
' Its fields are bound through two binding sources, and the create button is enabled only while
' the presenter validates the adjustment. The presenter is injected through the Presenter
' property, which also sets itself as the presenter's View. On load the presenter is notified, and
' once the form is shown FormatView makes the fields editable for a new adjustment or read-only
' for an existing one. Create adds the adjustment to the data service's vendor adjustment list and
' closes the popup. Close first detaches an unsaved new adjustment from the ARF.
Imports System.ComponentModel
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.VendorManagement.DataModule.Interface
<SmartPart()> _
Public Class VendorARFAdjPopup
    Inherits BaseClass_Simple_Popup
    Implements IVendorARFAdjPopup
    ''' <summary>
    ''' Set only through the injected Presenter property. Most members dereference it without a
    ''' check, so it must be assigned before the view loads.
    ''' </summary>
    Private _presenter As VendorARFAdjPopupPresenter = Nothing

#Region "Ctor"
    Public Sub New()
        Me.InitializeComponent()
        Me.TopLevel = False
    End Sub

    ''' <summary>
    ''' ObjectBuilder builds a fresh presenter for this attribute and passes it in. The setter links
    ''' the presenter back to this view so it can call BindData and the other interface members.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As VendorARFAdjPopupPresenter
        Set(ByVal value As VendorARFAdjPopupPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property
#End Region

#Region "Base Method Overrides"

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Runs before the base load. The next step uses ParentForm, which works because TopLevel
        ' is False and this view is hosted inside another form.
        _presenter.OnViewReady()
        ' Disable the control box of the form
        Me.ParentForm.ControlBox = False
        MyBase.OnLoad(e)
    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        ' Formatting waits until after the base OnShown, by which time the binding sources and
        ' CurrentArf have been set.
        FormatView()
    End Sub

#End Region

#Region "IView Implementation"
    Public Sub BindData() Implements IVendorARFAdjPopup.BindData
        ' bsVendorAdjustment is bound to the ARF's VendorAdjList, so its Current is the list's
        ' current item.
        Me.bsARF.DataSource = _presenter.CurrentARF

        Me.bsVendorAdjustment.DataSource = Me.CurrentArf.VendorAdjList

        Me.cboMRCCode.DisplayMember = "ErrorCodeDescription"
        Me.cboMRCCode.ValueMember = "CodeValue"
        Me.cboMRCCode.DataSource = _presenter.ClaimErrorCodeList

        ' Clearing the bindings first lets BindData run more than once. Adding a second binding to
        ' the same control property would otherwise throw.
        Me.txtDescription.DataBindings.Clear()
        Me.cboMRCCode.DataBindings.Clear()
        Me.lblCalAmountValue.DataBindings.Clear()
        Me.txtMemo.DataBindings.Clear()
        Me.txtAmountValue.DataBindings.Clear()
        Me.txtCommentValue.DataBindings.Clear()
        Me.lblModifiedUser.DataBindings.Clear()
        Me.lblModifiedDate.DataBindings.Clear()

        Me.txtDescription.DataBindings.Add(New WicBinding("Text", Me.bsVendorAdjustment, "Description", True))
        ' The amount is formatted for display and written back on validation. For example, 1234.5
        ' shows as "$1,234.50".
        Me.lblCalAmountValue.DataBindings.Add(New WicBinding("Text", Me.bsVendorAdjustment, "CalculatedAmount", True, DataSourceUpdateMode.OnValidation, Nothing, "$#,##0.#0"))
        Me.cboMRCCode.DataBindings.Add(New WicBinding("NullableValue", Me.bsVendorAdjustment, "MRCCd", True))
        Me.txtMemo.DataBindings.Add(New WicBinding("Text", Me.bsVendorAdjustment, "Memo", True))
        Me.txtCommentValue.DataBindings.Add(New WicBinding("Text", Me.bsVendorAdjustment, "Comment", True))
        Me.txtAmountValue.DataBindings.Add(New WicBinding("Text", Me.bsVendorAdjustment, "AdjAmount", True, DataSourceUpdateMode.OnValidation, Nothing, "$#,##0.#0"))
        Me.lblModifiedUser.DataBindings.Add(New WicBinding("Text", Me.bsVendorAdjustment, "ModifiedUserName", True))
        Me.lblModifiedDate.DataBindings.Add(New WicBinding("Text", Me.bsVendorAdjustment, "LocalModifiedDate", True))

        ' For a new first adjustment that already carries a code, the combo's selection is set
        ' explicitly to that code.
        If Not Me.CurrentArf Is Nothing AndAlso Me.CurrentArf.VendorAdjList.Count > 0 Then
            If Me.CurrentArf.VendorAdjList(0).isNew AndAlso Not String.IsNullOrEmpty(Me.CurrentArf.VendorAdjList(0).MRCCd) Then
                Me.cboMRCCode.SelectedValue = Me.CurrentArf.VendorAdjList(0).MRCCd
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stops list-change events and drops both references. The event handlers that check for
    ''' Nothing then do nothing.
    ''' </summary>
    Public Sub PrepareToClose() Implements IVendorARFAdjPopup.PrepareToClose
        If Not bsVendorAdjustment Is Nothing Then
            bsVendorAdjustment.RaiseListChangedEvents = False
            bsVendorAdjustment = Nothing
        End If
        If Not bsARF Is Nothing Then
            bsARF.RaiseListChangedEvents = False
            bsARF = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Holds no state of its own; it reads and writes the presenter's ARF.
    ''' </summary>
    Public Property CurrentArf() As cARF Implements IVendorARFAdjPopup.CurrentArf
        Get
            Return _presenter.CurrentARF
        End Get
        Set(ByVal value As cARF)
            _presenter.CurrentARF = value
        End Set
    End Property

    Public Sub displayError(ByVal errorMessage As String) Implements IVendorARFAdjPopup.displayError
        ' Errors appear in the status label rather than in a dialog.
        Me.lblBaseStatus.Text = errorMessage
    End Sub
#End Region

#Region " Handle Control Events "

    ''' <summary>
    ''' Only new adjustments are revalidated here. For existing ones the create button keeps the
    ''' state FormatView gave it.
    ''' </summary>
    Private Sub bsVendorAdjustment_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsVendorAdjustment.CurrentChanged
        If Not _presenter Is Nothing AndAlso Not bsVendorAdjustment Is Nothing AndAlso Not bsVendorAdjustment.Current Is Nothing Then
            Dim vendorAdjust As cVendorAdjustment = CType(bsVendorAdjustment.Current, cVendorAdjustment)
            If vendorAdjust.isNew Then
                Dim bValidate As Boolean = _presenter.validate(vendorAdjust)
                Me.btnCreateAdjust.Enabled = bValidate
            End If
        End If
    End Sub

    ''' <summary>
    ''' ItemChanged is raised when a bound field writes a value back to the adjustment, so the
    ''' button follows each committed edit.
    ''' </summary>
    Private Sub bsVendorAdjustment_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsVendorAdjustment.ListChanged
        ' Under Mono a new list is reported before the source has a position (Current then throws).
        If e.ListChangedType = ListChangedType.ItemChanged AndAlso Not _presenter Is Nothing AndAlso Not bsVendorAdjustment Is Nothing AndAlso Not bsVendorAdjustment.Current Is Nothing Then
            If e.ListChangedType = ListChangedType.ItemChanged Then
                Dim vendorAdjust As cVendorAdjustment = CType(bsVendorAdjustment.Current, cVendorAdjustment)
                Dim bValidate As Boolean = _presenter.validate(vendorAdjust)
                Me.btnCreateAdjust.Enabled = bValidate
            End If
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Closing without creating removes the draft adjustment and clears the ARF's adjustment
        ' ID, so nothing unsaved stays attached to the ARF.
        If Not bsVendorAdjustment.Current Is Nothing AndAlso CType(bsVendorAdjustment.Current, cVendorAdjustment).isNew Then
            Me.CurrentArf.VendorAdj_ID = Nothing
            Me.CurrentArf.VendorAdjList.Clear()
        End If
        _presenter.OnCloseView()
    End Sub

    Private Sub btnCreateAdjust_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCreateAdjust.Click
        If Not bsVendorAdjustment Is Nothing AndAlso Not bsVendorAdjustment.Current Is Nothing Then
            Dim vendorAdjust As cVendorAdjustment = CType(bsVendorAdjustment.Current, cVendorAdjustment)
            ' Validation is repeated at click time. An invalid adjustment leaves the popup open
            ' with nothing added.
            Dim bValidate As Boolean = _presenter.validate(vendorAdjust)
            If bValidate Then
                _presenter.DataService.VendorRSR.cVendorAdjustmentList.Add(vendorAdjust)
                _presenter.OnCloseView()
            End If
        End If
    End Sub
#End Region

#Region "Form Format"
    Private Sub FormatView()
        ' Acts only when an ARF with at least one adjustment is bound. The first adjustment's
        ' isNew flag decides the mode: new enables create and marks description and amount as
        ' required, and anything else locks every input.
        If Not bsARF Is Nothing AndAlso Not Me.CurrentArf Is Nothing AndAlso Me.CurrentArf.VendorAdjList.Count > 0 Then
            If Me.CurrentArf.VendorAdjList(0).isNew Then
                Me.btnCreateAdjust.Enabled = True
                Me.txtDescription.TabStop = True
                Me.cboMRCCode.TabStop = True
                Me.txtMemo.TabStop = True
                Me.txtCommentValue.TabStop = True
                Me.txtAmountValue.TabStop = True
                extBase.SetRequired(lblDescription, True)
                extBase.SetRequired(lblAmount, True)

            Else
                Me.btnCreateAdjust.Enabled = False

                Me.txtDescription.ReadOnly = True
                Me.txtDescription.TabStop = False

                Me.cboMRCCode.ReadOnly = True
                Me.cboMRCCode.TabStop = False

                Me.txtMemo.ReadOnly = True
                Me.txtMemo.TabStop = False

                Me.txtCommentValue.ReadOnly = True
                Me.txtCommentValue.TabStop = False

                Me.txtAmountValue.ReadOnly = True
                Me.txtAmountValue.TabStop = False

                extBase.SetRequired(lblDescription, False)
                extBase.SetRequired(lblAmount, False)
            End If
        End If
    End Sub
#End Region

End Class
