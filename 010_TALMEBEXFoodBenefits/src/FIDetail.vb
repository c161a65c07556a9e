' Shows the details of one FI and its vendor, looked up by the number typed into txtFINumber, as a
' form hosted inside another window. Clicking retrieve does four steps in order: the presenter's
' data is loaded into bsFIList, with bsFIVendor chained to it. Display-only text is then filled on
' the current FI, the labels are rebound, and the presenter validates the number. The presenter is
' injected through the Presenter property and gets this view back. It must be in place before
' OnLoad, which calls it first.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Control

<Microsoft.Practices.CompositeUI.SmartParts.SmartPartAttribute()> _
Public Class FIDetail
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Form
    Implements IFIDetail

    Private _presenter As FIDetailPresenter

    ''' <summary>
    ''' Gives the presenter a reference to this view as soon as it is injected, so the presenter can
    ''' call back through IFIDetail.
    ''' </summary>
    <Microsoft.Practices.ObjectBuilder.CreateNew()> _
    Public WriteOnly Property Presenter() As FIDetailPresenter
        Set(ByVal value As FIDetailPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' With TopLevel False the form can be added as a child control of a host instead of
        ' opening its own window.
        Me.TopLevel = False
        ' Under Mono a binding source whose data source is a type (or a source bound to one) drops
        ' its data member, so each member is set again on an empty source; BindBindingSource chains them.
        Me.bsFIList.DataSource = Nothing
        Me.bsFIList.DataMember = "cFIList"
        Me.bsFIVendor.DataSource = Nothing
        Me.bsFIVendor.DataMember = "cFIVendorInfoList"
    End Sub

    ''' <summary>
    ''' Focus can only move to a control once the form is visible, so the FI number box is focused
    ''' here and not in OnLoad.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        txtFINumber.Focus()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The presenter is readied before the base load raises Load, so any Load handlers see a
        ' prepared presenter. Empty text leaves fiNumber at 0, and that is the value Validate
        ' receives.
        _presenter.OnViewReady()
        MyBase.OnLoad(e)

        Dim fiNumber As Integer
        If Not String.IsNullOrEmpty(txtFINumber.Text) Then fiNumber = CType(txtFINumber.Text, Integer)
        _presenter.Validate(fiNumber)

    End Sub

    ''' <summary>
    ''' Moves focus to txtFocus, away from the FI number box.
    ''' </summary>
    Public Sub SetFocus() Implements IFIDetail.SetFocus
        txtFocus.Focus()
    End Sub

#Region " Private Methods "
    Private Sub BindBindingSource(ByVal _fiNum As Integer)
        ' Under Mono a source chained to a list that turns empty reads a record that is gone, so the
        ' vendor source lets go of the FI list while it changes.
        bsFIVendor.DataSource = Nothing
        ' The member is set before the data source so the new data is read under cFIList at once.
        ' The vendor source is then pointed at bsFIList, which makes it follow whichever FI is
        ' current.
        bsFIList.DataMember = "cFIList"
        bsFIList.DataSource = _presenter.GetFiVendor(_fiNum)

        bsFIVendor.DataMember = "cFIVendorInfoList"
        bsFIVendor.DataSource = bsFIList
        ' Under Mono a binding to an empty list leaves its control showing the FI shown before, so
        ' the controls bound to an empty source are cleared.
        For Each source As BindingSource In New BindingSource() {bsFIList, bsFIVendor}
            ' A source with no rows has its bound controls' Text blanked. Sources that have rows
            ' are left to the bindings.
            If source.Count = 0 Then
                For Each b As Binding In source.CurrencyManager.Bindings
                    b.Control.Text = String.Empty
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Each label's bindings are cleared before the new one is added, so repeated retrievals leave
    ''' one binding per label, and DataBindings(0) is always the binding just added. ReadValue pulls
    ''' the current row's value into the label straight away. Vendor fields bind to bsFIVendor; all
    ''' other fields bind to bsFIList.
    ''' </summary>
    Private Sub BindControls()

        lblFirstDateToUseData.DataBindings.Clear()
        lblFirstDateToUseData.DataBindings.Add(New WicBinding("Text", bsFIList, "FirstUseDtDisplay", True))
        lblFirstDateToUseData.DataBindings(0).ReadValue()

        lblLastDateToUseData.DataBindings.Clear()
        lblLastDateToUseData.DataBindings.Add(New WicBinding("Text", bsFIList, "LastUseDtDisplay", True))
        lblLastDateToUseData.DataBindings(0).ReadValue()

        lblFISequenceNoData.DataBindings.Clear()
        lblFISequenceNoData.DataBindings.Add(New WicBinding("Text", bsFIList, "FISeqNr", True))
        lblFISequenceNoData.DataBindings(0).ReadValue()

        lblCreateDateData.DataBindings.Clear()
        lblCreateDateData.DataBindings.Add(New WicBinding("Text", bsFIList, "CreateDtDisplay", True))
        lblCreateDateData.DataBindings(0).ReadValue()

        lblExpirationDateData.DataBindings.Clear()
        lblExpirationDateData.DataBindings.Add(New WicBinding("Text", bsFIList, "ExpirationDtDisplay", True))
        lblExpirationDateData.DataBindings(0).ReadValue()

        lblStaffMemberData.DataBindings.Clear()
        lblStaffMemberData.DataBindings.Add(New WicBinding("Text", bsFIList, "StaffMemberDisplay", True))
        lblStaffMemberData.DataBindings(0).ReadValue()

        lblProrationData.DataBindings.Clear()
        lblProrationData.DataBindings.Add(New WicBinding("Text", bsFIList, "ProrationDisplay", True))
        lblProrationData.DataBindings(0).ReadValue()

        lblOverrideReasonData.DataBindings.Clear()
        lblOverrideReasonData.DataBindings.Add(New WicBinding("Text", bsFIList, "ProrationOverrideDisplay", True))
        lblOverrideReasonData.DataBindings(0).ReadValue()

        lblMailedIndicatorData.DataBindings.Clear()
        lblMailedIndicatorData.DataBindings.Add(New WicBinding("Text", bsFIList, "MailedInYN", True))
        lblMailedIndicatorData.DataBindings(0).ReadValue()

        lblMailedReasonData.DataBindings.Clear()
        lblMailedReasonData.DataBindings.Add(New WicBinding("Text", bsFIList, "MailedReasonDisplay", True))
        lblMailedReasonData.DataBindings(0).ReadValue()

        lblBankExtractDateData.DataBindings.Clear()
        lblBankExtractDateData.DataBindings.Add(New WicBinding("Text", bsFIList, "BankExtractDtDisplay", True))
        lblBankExtractDateData.DataBindings(0).ReadValue()

        lblDirectShipdata.DataBindings.Clear()
        lblDirectShipdata.DataBindings.Add(New WicBinding("Text", bsFIList, "DirectShipInYN", True))
        lblDirectShipdata.DataBindings(0).ReadValue()

        lblRedeemedDateData.DataBindings.Clear()
        lblRedeemedDateData.DataBindings.Add(New WicBinding("Text", bsFIList, "RedemptionDtDisplay", True))
        lblRedeemedDateData.DataBindings(0).ReadValue()

        lblRedeemedAmountData.DataBindings.Clear()
        lblRedeemedAmountData.DataBindings.Add(New WicBinding("Text", bsFIList, "RedemptionAmtDisplay", True))
        lblRedeemedAmountData.DataBindings(0).ReadValue()

        lblVendorData.DataBindings.Clear()
        lblVendorData.DataBindings.Add(New WicBinding("Text", bsFIVendor, "VendorDisplay", True))
        lblVendorData.DataBindings(0).ReadValue()

        lblRequestedDateData.DataBindings.Clear()
        lblRequestedDateData.DataBindings.Add(New WicBinding("Text", bsFIList, "BankRejectDtDisplay", True))
        lblRequestedDateData.DataBindings(0).ReadValue()

        lblRequestedAmountData.DataBindings.Clear()
        lblRequestedAmountData.DataBindings.Add(New WicBinding("Text", bsFIList, "BankRejectAmtDisplay", True))
        lblRequestedAmountData.DataBindings(0).ReadValue()

        ' From here on, labels get no ReadValue call, so their text is left to the binding itself.
        lblRejectedCodeData.DataBindings.Clear()
        lblRejectedCodeData.DataBindings.Add(New WicBinding("Text", bsFIList, "RejectedCodeDisplay", True))

        lblVendorUsesACHData.DataBindings.Clear()
        lblVendorUsesACHData.DataBindings.Add(New WicBinding("Text", bsFIVendor, "VendorUsesAch", True))

        lblReissuedToParticipantData.DataBindings.Clear()
        lblReissuedToParticipantData.DataBindings.Add(New WicBinding("Text", bsFIList, "ReissuedFIInYesNo", True))

        lblReissuedToVendorData.DataBindings.Clear()
        lblReissuedToVendorData.DataBindings.Add(New WicBinding("Text", bsFIList, "ReissuedToVendorInYesNo", True))

        lblOriginalFINumberData.DataBindings.Clear()
        lblOriginalFINumberData.DataBindings.Add(New WicBinding("Text", bsFIList, "OriginalFINr", True))


        lblRebateProcessedDateData.DataBindings.Clear()
        lblRebateProcessedDateData.DataBindings.Add(New WicBinding("Text", bsFIList, "RebateProcDtDisplay", True))

        lblVoidDateData.DataBindings.Clear()
        lblVoidDateData.DataBindings.Add(New WicBinding("Text", bsFIList, "VoidDtDisplay", True))

        lblVoidCodeData.DataBindings.Clear()
        lblVoidCodeData.DataBindings.Add(New WicBinding("Text", bsFIList, "VoidCodeDisplay", True))

        lblAveragePriceData.DataBindings.Clear()
        lblAveragePriceData.DataBindings.Add(New WicBinding("Text", bsFIList, "AvgPriceAmtDisplay", True))

        lblNTEAmountData.DataBindings.Clear()
        lblNTEAmountData.DataBindings.Add(New WicBinding("Text", bsFIList, "NotToExceedAmtDisplay", True))

        lblComplianceBuyIndicatorData.DataBindings.Clear()
        lblComplianceBuyIndicatorData.DataBindings.Add(New WicBinding("Text", bsFIList, "ComplianceBuyInYN", True))

        lblCVV.DataBindings.Clear()
        lblCVV.DataBindings.Add(New WicBinding("Text", bsFIList, "CashValueVoucher", True))

    End Sub

    ''' <summary>
    ''' Fills the Display properties of the current FI from its raw codes. It has to run before
    ''' BindControls, whose ReadValue calls read these properties. Only the current FI is filled,
    ''' and nothing happens when the list is empty.
    ''' </summary>
    Private Sub setDisplayValues()
        If Not CurrentFI Is Nothing Then
            CurrentFI.StaffMemberDisplay = _presenter.GetUserName(CurrentFI.Stfp_ID)
            ' A cash value voucher always shows as a full package, whatever its proration code is.
            If CurrentFI.CashValueVoucherIn Then
                CurrentFI.ProrationDisplay = "Full Package"
            Else
                If Not String.IsNullOrEmpty(CurrentFI.ProrationCd) Then
                    ' The code is trimmed before matching, so " 2" gives "2/3 Package". Any other
                    ' non-empty code shows "Full Package". An empty or Nothing code leaves
                    ' ProrationDisplay as it was.
                    Select Case CurrentFI.ProrationCd.Trim
                        Case "2"
                            CurrentFI.ProrationDisplay = "2/3 Package"
                        Case "1"
                            CurrentFI.ProrationDisplay = "1/3 Package"
                        Case Else
                            CurrentFI.ProrationDisplay = "Full Package"
                    End Select
                End If
            End If

            ' Each code description comes from the presenter's lookup, keyed by a category number
            ' and the FI's raw code.
            CurrentFI.ProrationOverrideDisplay = _presenter.MyCodeDescription(112, CurrentFI.ProrationOverrideCd)
            CurrentFI.MailedReasonDisplay = _presenter.MyCodeDescription(86, CurrentFI.CheckMailedRsnCd)

            ' An FI never rejected has no code; Trim gives an empty string for it.
            Select Case Trim(CurrentFI.BankRejectCd)
                ' Only the trimmed value is compared. Any code other than "00", an empty one
                ' included, is passed to the lookup untrimmed.
                Case "00"
                    CurrentFI.RejectedCodeDisplay = String.Empty
                Case Else
                    CurrentFI.RejectedCodeDisplay = _presenter.MyCodeDescription(169, CurrentFI.BankRejectCd)
            End Select

            CurrentFI.VoidCodeDisplay = _presenter.MyCodeDescription(59, CurrentFI.VoidReasonCd)

        End If
    End Sub

#End Region

#Region "Public Properties & Methods "

    ''' <summary>
    ''' Turns off list-change notifications and drops both binding sources, so no further binding
    ''' updates reach the form while it closes. CurrentFI and CurrentFIVendor read these fields, so
    ''' they must not be used after this call.
    ''' </summary>
    Public Sub PrepareToClose() Implements IFIDetail.PrepareToClose
        If Not bsFIVendor Is Nothing Then
            bsFIVendor.RaiseListChangedEvents = False
            bsFIVendor = Nothing
        End If

        If Not bsFIList Is Nothing Then
            bsFIList.RaiseListChangedEvents = False
            bsFIList = Nothing
        End If

    End Sub

    Public ReadOnly Property CurrentFIVendor() As cFIVendorInfo Implements IFIDetail.CurrentFIVendor
        Get
            ' Current is Nothing when the vendor list is empty, so callers get Nothing in that
            ' case.
            Return CType(bsFIVendor.Current, cFIVendorInfo)
        End Get
    End Property

    Public ReadOnly Property CurrentFI() As cFI Implements IFIDetail.CurrentFI
        Get
            ' Current is Nothing when no FI was found, which is what setDisplayValues checks for.
            Return CType(bsFIList.Current, cFI)
        End Get
    End Property

#End Region

#Region "Control Events "

    Private Sub btnRetrieveFI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetrieveFI.Click
        Dim fiNumber As Integer
        If Not String.IsNullOrEmpty(txtFINumber.Text) Then
            ' Blank text leaves fiNumber at 0. That 0 is passed both to the data lookup and to
            ' Validate.
            fiNumber = CType(txtFINumber.Text.Trim, Integer)
        End If
        ' The order matters: the sources must be loaded before display values are computed on the
        ' current FI, and those values must be set before the labels are bound and read.
        BindBindingSource(fiNumber)
        setDisplayValues()
        BindControls()
        _presenter.Validate(fiNumber)
    End Sub


    ''' <summary>
    ''' Leaving the box with any text in it clears the presenter's error message. Leaving it blank
    ''' runs the same Validate(0) as retrieving with an empty box.
    ''' </summary>
    Private Sub txtFINumber_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFINumber.LostFocus
        If txtFINumber.Text.Trim <> "" Then
            _presenter.RemoveErrorMessage()
        Else
            _presenter.Validate(0)
        End If

    End Sub

#End Region


End Class
