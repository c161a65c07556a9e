Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities

''' <summary>
''' Lists the D4 records found for a card number and date; the user picks one.
''' </summary>
<Microsoft.Practices.CompositeUI.SmartParts.SmartPart()> _
Public Class ARFD4SearchPopUp
    Inherits Infrastructure.Layout.BaseClass_Simple_Popup
    Implements IARFD4SearchPopUp

    Private _presenter As ARFD4SearchPopUpPresenter
    Private _cardNr As String
    Private _targetDate As DateTime
    Private _d4List As ClientList(Of cARFD4)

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
    <CreateNew()> Public WriteOnly Property Presenter() As ARFD4SearchPopUpPresenter
        Set(ByVal value As ARFD4SearchPopUpPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

    ''' <summary>
    ''' The search to show: set before the popup is shown.
    ''' </summary>
    Public Sub SetSearch(ByVal cardNr As String, ByVal targetDate As DateTime, ByVal d4List As ClientList(Of cARFD4))
        _cardNr = cardNr
        _targetDate = targetDate
        _d4List = d4List
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Closed through Select or Cancel only.
        Me.ParentForm.ControlBox = False
        _presenter.OnViewReady()
    End Sub

    Public Sub BindData() Implements IARFD4SearchPopUp.BindData
        lblSearchValue.Text = _cardNr & "   " & _targetDate.ToString("MM/dd/yyyy")
        grdD4.AutoGenerateColumns = False
        grdD4.DataSource = _d4List
        grdD4.SetGridStyle()
        btnSelect.Enabled = grdD4.Rows.Count > 0
    End Sub

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        If grdD4.CurrentRow IsNot Nothing Then
            _presenter.SelectD4(DirectCast(grdD4.CurrentRow.DataBoundItem, cARFD4))
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        _presenter.OnCloseView()
    End Sub

End Class
