' Lets the user look up an FI by number, shows its dates and amounts, and asks the presenter to
' issue a replacement FI for an exact payment amount. The form acts as a view: it passes the typed
' number to the presenter, which supplies the data for bsFIList, with bsFIVendor chained beneath
' it. Through Validate and PayExactlyAmt, the presenter also decides whether the amount box and
' the Print button are enabled. Retrieve rebinds the sources and labels, Print sends the amount
' and shows the returned new FI number, and leaving the number box blank rebinds to FI 0. The
' presenter must be injected before the form loads, and PrepareToClose stops focus and list events
' from reacting during teardown.
Imports UserController.Interface
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Exceptions
Imports TALMEBEX.VendorManagement.DataModule.Interface.Entities

Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports Microsoft.Practices.ObjectBuilder
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports System.ComponentModel


<SmartPart()> _
    Public Class ReissueFItoVendor
    Inherits BaseClass_Form
    Implements IReissueFItoVendor


#Region "Private Fields"
    Private _presenter As ReissueFItoVendorPresenter
    Private _fINumber As Integer
    ''' <summary>
    ''' Set only by PrepareToClose; while true, the number box's LostFocus no longer rebinds or
    ''' validates.
    ''' </summary>
    Private _closing As Boolean = False
#End Region

#Region "Constructor"

    Public Sub New()
        'This call is required by the Windows.Form.Designer
        InitializeComponent()
        ' A form can be placed inside another control only when it is not top-level, as a hosted
        ' smart part is.
        Me.TopLevel = False
        ' Under Mono a binding source whose data source is a type (or a source bound to one) drops
        ' its data member, so each member is set again on an empty source; BindBindingSource chains them.
        Me.bsFIList.DataSource = Nothing
        Me.bsFIList.DataMember = "cFIList"
        Me.bsFIVendor.DataSource = Nothing
        Me.bsFIVendor.DataMember = "cFIVendorInfoList"

    End Sub

#End Region

#Region "Public"

    ''' <summary>
    ''' ObjectBuilder fills this with a new presenter, and the setter points the presenter back at
    ''' this form, so every later _presenter call depends on this having run.
    ''' </summary>
    <CreateNew()> _
     Public WriteOnly Property Presenter() As ReissueFItoVendorPresenter
        Set(ByVal Value As ReissueFItoVendorPresenter)
            _presenter = Value
            _presenter.View = Me
        End Set
    End Property

    ''' <summary>
    ''' Uses Visual Basic's implicit string-to-Integer conversion, so the box must hold a whole
    ''' number when this is read.
    ''' </summary>
    Public ReadOnly Property OrigFI() As Integer Implements IReissueFItoVendor.OrigFI
        Get
            Return Me.txtFINumber.Text
        End Get
    End Property

#End Region

#Region "Protected"

    ''' <summary>
    ''' The presenter is told the view is ready before the base load runs.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        _presenter.OnViewReady()

        MyBase.OnLoad(e)

        Dim _fiNum As Integer
        ' An empty number box leaves _fiNum at 0, and Validate then receives 0.
        If Not String.IsNullOrEmpty(Me.txtFINumber.Text) Then
            _fiNum = Me.txtFINumber.Text
        End If
        ' Print stays off until Retrieve, LostFocus or an item change finds that Validate and
        ' PayExactlyAmt both pass.
        Me.btnPrint.Enabled = False

        _presenter.Validate(_fiNum)
    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        Me.txtFINumber.Focus()
    End Sub

    Public Sub SetFocus() Implements IReissueFItoVendor.SetFocus
        txtFocus.Focus()
    End Sub

#End Region


#Region "Private"


    Private Sub BindBindingSource(ByVal _fiNum As Integer)
        ' DataMember is set before DataSource. bsFIVendor is chained to bsFIList again, so the
        ' vendor rows follow the current FI.
        ' Under Mono a source chained to a list that turns empty reads a record that is gone, so the
        ' vendor source lets go of the FI list while it changes.
        bsFIVendor.DataSource = Nothing
        bsFIList.DataMember = "cFIList"
        bsFIList.DataSource = _presenter.GetFiVendor(_fiNum)
        bsFIVendor.DataMember = "cFIVendorInfoList"
        bsFIVendor.DataSource = bsFIList
        ' Under Mono a binding to an empty list leaves its control showing the FI shown before, so
        ' the controls bound to an empty source are cleared.
        For Each source As BindingSource In New BindingSource() {bsFIList, bsFIVendor}
            ' The currency manager's Bindings are the controls bound through that source, here the
            ' labels set up by BindControls.
            If source.Count = 0 Then
                For Each b As Binding In source.CurrencyManager.Bindings
                    b.Control.Text = String.Empty
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each label's bindings are cleared before one is added, so repeated Retrieve clicks never try
    ''' to bind the same Text property twice.
    ''' </summary>
    Private Sub BindControls()
        Me.lblOriginalFDTUData.DataBindings.Clear()
        Me.lblOriginalFDTUData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsFIList, "FirstUseDtDisplay"))

        Me.lblPaymentRequestedData.DataBindings.Clear()
        Me.lblPaymentRequestedData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsFIList, "BankRejectAmtDisplay"))

        Me.lblRedemptionDateData.DataBindings.Clear()
        Me.lblRedemptionDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsFIList, "BankRejectDtDisplay"))

        Me.lblPeerGroupNTEAmountData.DataBindings.Clear()
        Me.lblPeerGroupNTEAmountData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsFIList, "NotToExceedAmtDisplay"))

        Me.lblPeerGroupAveragePriceData.DataBindings.Clear()
        Me.lblPeerGroupAveragePriceData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsFIList, "AvgPriceAmtDisplay"))

    End Sub

    Public Sub PrepareToClose() Implements IReissueFItoVendor.PrepareToClose

        Me._closing = True

        ' Events are switched off before the source is dropped, so ListChanged does not run while
        ' the form is closing.
        If Not Me.bsFIVendor Is Nothing Then
            Me.bsFIVendor.RaiseListChangedEvents = False
            Me.bsFIVendor = Nothing
        End If

        If Not Me.bsFIList Is Nothing Then
            Me.bsFIList.RaiseListChangedEvents = False
            Me.bsFIList = Nothing
        End If
    End Sub

    Public Sub SaveFI(ByVal newFI As cFI) Implements IReissueFItoVendor.SaveFI
        ' The FI is appended to whatever list bsFIList currently wraps, which is the result of the
        ' last GetFiVendor call.
        Me.bsFIList.Add(newFI)
    End Sub

    Public ReadOnly Property CurrentFIVendor() As cFIVendorInfo Implements IReissueFItoVendor.CurrentFIVendor
        Get
            ' When the chained source has no rows, Current is Nothing, and so is the result.
            Return DirectCast(Me.bsFIVendor.Current, cFIVendorInfo)
        End Get
    End Property

    Public ReadOnly Property CurrentFI() As cFI Implements IReissueFItoVendor.CurrentFI
        Get
            Return DirectCast(Me.bsFIList.Current, cFI)
        End Get
    End Property


    Private Sub btnRetrieveFI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRetrieveFI.Click
        Dim _fiNum As Integer
        If Not String.IsNullOrEmpty(Me.txtFINumber.Text) Then
            ' Leading and trailing spaces are removed before conversion, so " 1234 " becomes 1234;
            ' an empty box leaves 0.
            _fiNum = Me.txtFINumber.Text.Trim
        End If

        ' Sources are rebound before the labels are bound to them, and validation runs only after
        ' both steps.
        BindBindingSource(_fiNum)

        BindControls()

        Dim isOk As Boolean = _presenter.Validate(_fiNum)
        ' The required marker shows only when rows were found and the number validated; a valid
        ' number with no rows leaves it off while the amount box is still enabled.
        extBase.SetRequired(Me.lblPayExactlyAmount, Me.bsFIList IsNot Nothing AndAlso Me.bsFIList.List.Count > 0 AndAlso isOk)

        Me.txtPayExactlyAmount.Enabled = isOk

        Me.btnPrint.Enabled = (isOk AndAlso _presenter.PayExactlyAmt)
        Me.lblNewFINumberData.Text = String.Empty
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' The amount is sent as typed, and the reset that follows means another reprint needs a
        ' fresh Retrieve.
        Dim newFI As Integer = _presenter.AddFItoReprint(Me.txtPayExactlyAmount.Text)
        Me.lblNewFINumberData.Text = newFI
        Me.btnPrint.Enabled = False
        Me.txtPayExactlyAmount.Text = String.Empty
        Me.txtPayExactlyAmount.Enabled = False
        extBase.SetRequired(Me.lblPayExactlyAmount, False)
    End Sub

    Private Sub bsFIList_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsFIList.AddingNew
        Dim newFI As New cFI
        ' Rows the binding source creates come from the presenter's CreatenewFI.
        newFI = _presenter.CreatenewFI
        e.NewObject = newFI
    End Sub

    Private Sub txtFINumber_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFINumber.LostFocus
        ' A box holding only spaces counts as empty: "   " trims to "" and binds FI 0.
        If Not _closing AndAlso (String.IsNullOrEmpty(txtFINumber.Text) OrElse String.IsNullOrEmpty(txtFINumber.Text.Trim)) Then
            BindBindingSource(0)
            Dim isOk As Boolean = _presenter.Validate(0)
            Me.btnPrint.Enabled = (isOk AndAlso _presenter.PayExactlyAmt)
            ' Amount entry is reset only on failure; when FI 0 validates, the box and the marker
            ' keep their state.
            If Not isOk Then
                Me.txtPayExactlyAmount.Text = String.Empty
                Me.txtPayExactlyAmount.Enabled = False
                Me.lblNewFINumberData.Text = String.Empty
                extBase.SetRequired(Me.lblPayExactlyAmount, False)
            End If
        End If
    End Sub

    Private Sub bsFIList_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsFIList.ListChanged
        ' Guards against list events raised before the presenter is injected.
        If _presenter IsNot Nothing Then

            ' Only edits to an existing row trigger revalidation, so Print follows changes made
            ' through bound fields; adds, deletes and resets are ignored here.
            If e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged Then
                Dim _fiNum As Integer
                If Not String.IsNullOrEmpty(Me.txtFINumber.Text) Then
                    _fiNum = Me.txtFINumber.Text.Trim
                End If
                Me.btnPrint.Enabled = (_presenter.Validate(_fiNum) AndAlso _presenter.PayExactlyAmt)

            End If
        End If
    End Sub

#End Region

End Class
