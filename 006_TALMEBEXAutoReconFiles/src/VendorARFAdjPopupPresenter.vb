' Presenter for a modal popup that edits the first vendor adjustment of a cARF. When the view is
' ready it totals claimed-minus-paid amounts over the cARFD4 items flagged for vendor adjustment
' and stores that as the calculated amount. For a new adjustment it also fills in a default amount
' and MRC code, then binds the view. validate checks the required fields, shows the result through
' the view and sets whether the modal workspace may close. OnViewReady must run before validate
' because it captures that workspace.
Imports Microsoft.Practices.ObjectBuilder
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports System.Text
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule
Imports System.ComponentModel

Public Class VendorARFAdjPopupPresenter
    Inherits VMPresenter(Of IVendorARFAdjPopup)

    ''' <summary>
    ''' Set by the caller through CurrentARF before the view is ready; when it is Nothing,
    ''' OnViewReady skips all calculation.
    ''' </summary>
    Private _currentARF As cARF
    Private _vendorControllerService As TALMEBEX.VendorManagementController.Interface.Services.IVendorService
    Private _claimList As ClientList(Of cClaimErrorCodeReadonly)
    Private _myWorkSpace As WindowWorkspace

    Friend Property CurrentARF() As cARF
        Get
            Return _currentARF
        End Get
        Set(ByVal value As cARF)
            _currentARF = value
        End Set
    End Property

    Public ReadOnly Property ClaimErrorCodeList() As ClientList(Of cClaimErrorCodeReadonly)
        Get
            ' Loaded once from the vendor service with fixed arguments and then cached, so later
            ' calls return the same list, kept in ascending ErrorCodeDescription order.
            If _claimList Is Nothing Then
                _claimList = _vendorControllerService.GetClaimErrorCodes(True, "ARD5", "04  ", "TRXN")
                _claimList.SortList("ErrorCodeDescription", ListSortDirection.Ascending)
            End If
            Return _claimList
        End Get
    End Property

#Region "CAB Service Injection"
    ''' <summary>
    ''' Injected by the CAB container; ClaimErrorCodeList needs it set before its first use.
    ''' </summary>
    <ServiceDependency()> Public WriteOnly Property VendorControllerService() As TALMEBEX.VendorManagementController.Interface.Services.IVendorService
        Set(ByVal value As TALMEBEX.VendorManagementController.Interface.Services.IVendorService)
            _vendorControllerService = value
        End Set
    End Property
#End Region

    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
        ' Captured here because validate sets CanClose on this modal workspace and relies on it
        ' being set.
        _myWorkSpace = CType(WorkItem.Workspaces("ModalWindows"), WindowWorkspace)
        If CurrentARF IsNot Nothing Then
            Dim vendorAdjAmt As Decimal
            Dim _tmpD4List As ClientList(Of cARFD4)
            Dim _mrcCd As String = Nothing
            Dim searchValues As Hashtable
            _tmpD4List = New ClientList(Of cARFD4)
            searchValues = New Hashtable
            searchValues.Add("IncludeVenAdjIn", True)
            ' Copies into _tmpD4List only the D4 items whose IncludeVenAdjIn matches True.
            CurrentARF.cARFD4List.FindIntheList(searchValues, _tmpD4List)
            If _tmpD4List.Count > 0 Then
                _mrcCd = _tmpD4List(0).MRCCd
                ' After the loop _mrcCd holds the shared MRC code when every item has the same
                ' one, or an empty string otherwise; with no items it stays Nothing. Example:
                ' codes A, A, B give A, then A, then empty.
                For Each d4Item As cARFD4 In _tmpD4List
                    If d4Item.MRCCd = _mrcCd Then
                        _mrcCd = d4Item.MRCCd
                    Else
                        _mrcCd = String.Empty
                    End If
                    ' Each item adds its unpaid part, so claimed 100 paid 60 plus claimed 50 paid
                    ' 50 gives 40.
                    vendorAdjAmt = vendorAdjAmt + (d4Item.ClaimedAmt - d4Item.PaidAmt)
                Next
            End If
            ' Expects VendorAdjList to hold at least one entry; only the first adjustment is
            ' edited here.
            CType(CurrentARF.VendorAdjList(0), cVendorAdjustment).CalculatedAmount = vendorAdjAmt
            If CType(CurrentARF.VendorAdjList(0), cVendorAdjustment).isNew Then
                ' An amount already present is kept, and a zero or negative total leaves the
                ' amount empty.
                If Not CType(CurrentARF.VendorAdjList(0), cVendorAdjustment).AdjAmount.HasValue AndAlso vendorAdjAmt > 0 Then
                    CType(CurrentARF.VendorAdjList(0), cVendorAdjustment).AdjAmount = vendorAdjAmt
                End If
                ' An empty code from mixed items still passes this test and is searched for; the
                ' code is copied only when it exists in the claim error code list.
                If _mrcCd IsNot Nothing AndAlso ClaimErrorCodeList IsNot Nothing AndAlso ClaimErrorCodeList.Count > 0 Then
                    searchValues.Clear()
                    searchValues.Add("CodeValue", _mrcCd)
                    Dim objClaimErrorCode As cClaimErrorCodeReadonly = Nothing
                    _claimList.FindFirstInTheList(searchValues, objClaimErrorCode)

                    If objClaimErrorCode IsNot Nothing Then
                        CType(CurrentARF.VendorAdjList(0), cVendorAdjustment).MRCCd = _mrcCd
                    End If
                End If

            End If

        End If
        ' Runs even when CurrentARF is Nothing, so the view is bound in every case.
        View.BindData()
    End Sub

    Protected Overrides Sub AddCommands()

    End Sub

    Protected Overrides Sub RemoveSystemMessage()
        ''RemoveSystemMessage should not have been implemented since it does not needed.
    End Sub

    Protected Overrides Sub ShowSystemMessage()
        ''ShowSystemMessage should not have been implemented since it does not needed.
    End Sub

    Protected Overrides ReadOnly Property IsGoingToSameUnitOfWork() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Returns True, and lets the workspace close, only when no required field is missing; a
    ''' Nothing item counts as valid.
    ''' </summary>
    Public Function validate(ByVal vendorAdjItem As cVendorAdjustment) As Boolean
        Dim _errorLog As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim _errorMessageList As New ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage)
        Dim _tempErr As ErrorMessageController.Interface.BusinessEntities.cErrorMessage
        Dim strErrorMsg As String = String.Empty

        _strErrorMsg = New System.Text.StringBuilder()
        If vendorAdjItem IsNot Nothing Then
            If Not vendorAdjItem.AdjAmount.HasValue Then
                ' Message 9001 is a template whose placeholder takes the missing field's name.
                _tempErr = _errorLog.GetErrorMessage(9001)
                _tempErr.PublicErrorDc = String.Format(_tempErr.PublicErrorDc, "Adjustment Amount")
                _strErrorMsg.AppendLine(_tempErr.PublicErrorDc)
                _errorMessageList.Add(_tempErr)
                ' Only the last error's code and description reach displayError, while the builder
                ' collects every description.
                strErrorMsg = _tempErr.PublicErrorCd.ToString & " " & _tempErr.PublicErrorDc
            End If
            If String.IsNullOrEmpty(vendorAdjItem.Description) OrElse String.IsNullOrEmpty(vendorAdjItem.Description.Trim) Then
                _tempErr = _errorLog.GetErrorMessage(9001)
                _tempErr.PublicErrorDc = String.Format(_tempErr.PublicErrorDc, "Description")
                _strErrorMsg.AppendLine(_tempErr.PublicErrorDc)
                _errorMessageList.Add(_tempErr)
                strErrorMsg = _tempErr.PublicErrorCd.ToString & " " & _tempErr.PublicErrorDc
            End If
        End If
        ' On success the error display is cleared and an empty message list is published globally.
        If _errorMessageList.Count <= 0 Then
            ClearErrorMessages()
        End If
        View.displayError(strErrorMsg)
        _myWorkSpace.CanClose = (_errorMessageList.Count = 0)
        Return _myWorkSpace.CanClose
    End Function

    ''' <summary>
    ''' Raised with the "ShowMessages" topic to subscribers across the whole application because of
    ''' Global scope.
    ''' </summary>
    <EventPublication("ShowMessages", PublicationScope.Global)> _
    Public Event SendMessages1 As EventHandler(Of Infrastructure.Interface.EventArgs(Of ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage)))

    Private Sub ClearErrorMessages()
        Dim errorMessageList As New ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage)()
        errorMessageList.Clear()
        If _strErrorMsg IsNot Nothing Then
            _strErrorMsg.Length = 0
        End If
        View.displayError(Nothing)
        RaiseEvent SendMessages1(Me, New Infrastructure.Interface.EventArgs(Of ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage))(errorMessageList))
    End Sub

    Friend Function ForcedSaveData() As Boolean
        Dim _canclose As Boolean = True
        ' Saves only when the adjustment already has an ID; the function returns True either way.
        If CurrentARF.VendorAdj_ID.HasValue Then
            Save()
        End If
        Return _canclose
    End Function

    Public Overrides Sub OnCloseView()
        MyBase.OnCloseView()
    End Sub

    Protected Overrides Sub PrepareToClose()
        ' Base cleanup runs before the view's own PrepareToClose.
        MyBase.PrepareToClose()
        View.PrepareToClose()

    End Sub
End Class
