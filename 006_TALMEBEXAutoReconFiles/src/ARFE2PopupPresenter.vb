' Drives a modal popup for one D4 record: it supplies the view with sorted claim error codes, the
' E2 records eligible for a manual vendor adjustment, and a prefilled adjustment, then checks that
' adjustment before the window may close. OnViewReady must run first, since it stores the modal
' workspace whose CanClose flag validate sets. The controller service is injected, and CurrentD4
' must be assigned before IncludedVendAdjE2 is first read. Error text goes to the view, and an
' empty message list is broadcast globally once validation passes.
Imports System.Text
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports VENDOR_MANAGEMENT_BE = TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports VENDOR_MANAGEMENT_DATAMODULE = TALMEBEX.VendorManagement.DataModule.Interface
Imports TALMEBEX.Infrastructure.Interface.Services
Imports ERROR_MESSAGE_CONTROLLER_SERVICE = TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities.cCalendar
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities.cCodeValueMap
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.VendorManagementController.Interface.Services
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule

Public Class ARFE2PopupPresenter : Inherits VMPresenter(Of IARFE2Popup)

#Region "PRIVATE MEMBER VARIABLES"

    ''' <summary>
    ''' Set through the ServiceDependency property; ClaimErrorCodeList and ClaimErrorCodeText both
    ''' call it, so it must be injected before either is used.
    ''' </summary>
    Private _vendorManagementControllerService As IVendorService
    Private _currentD4 As VENDOR_MANAGEMENT_BE.cARFD4
    ''' <summary>
    ''' Cached after the first read of ClaimErrorCodeList and never refreshed.
    ''' </summary>
    Private _claimList As ClientList(Of cClaimErrorCodeReadonly)
    Private _myWorkSpace As WindowWorkspace
    ''' <summary>
    ''' Keyed by Guid and starts empty; the setter replaces the whole dictionary rather than merging
    ''' into it.
    ''' </summary>
    Private _includedE2Records As New Dictionary(Of Guid, VENDOR_MANAGEMENT_BE.cARFE2)
    ''' <summary>
    ''' Built once on first read of IncludedVendAdjE2, so later changes to CurrentD4 or its E2 list
    ''' are not reflected.
    ''' </summary>
    Private _includedvendAdjE2 As ClientList(Of VENDOR_MANAGEMENT_BE.cARFE2)

#End Region

#Region "EVENTS"

    ''' <summary>
    ''' The Global scope delivers the list to every ShowMessages subscriber, not only those in this
    ''' work item.
    ''' </summary>
    <EventPublication("ShowMessages", PublicationScope.Global)>
    Public Event SendMessages1 As EventHandler(Of EventArgs(Of ClientList(Of cErrorMessage)))

#End Region

#Region "PROPERTIES"

    <ServiceDependency()>
    Public WriteOnly Property VendorManagementControllerService As IVendorService
        Set(value As IVendorService)
            _vendorManagementControllerService = value
        End Set
    End Property

    Friend Property CurrentD4 As VENDOR_MANAGEMENT_BE.cARFD4
        Get
            Return _currentD4
        End Get
        Set(value As VENDOR_MANAGEMENT_BE.cARFD4)
            _currentD4 = value
        End Set
    End Property

    Public ReadOnly Property ClaimErrorCodeList() As ClientList(Of cClaimErrorCodeReadonly)
        Get
            ' Lazy load: the service is called once with fixed arguments, including the
            ' space-padded "04  " value, and the sorted list is reused afterwards.
            If _claimList Is Nothing Then
                _claimList = _vendorManagementControllerService.GetClaimErrorCodes(True, "ARD5", "04  ", "TRXN")
                ' Sorts the cached list in place by ErrorCodeDescription, so every caller sees the
                ' descriptions in ascending order.
                _claimList.SortList("ErrorCodeDescription", System.ComponentModel.ListSortDirection.Ascending)
            End If
            Return _claimList
        End Get
    End Property

    Public Property IncludedE2Records() As Dictionary(Of System.Guid, VENDOR_MANAGEMENT_BE.cARFE2)
        Get
            Return _includedE2Records
        End Get
        Set(value As Dictionary(Of System.Guid, VENDOR_MANAGEMENT_BE.cARFE2))
            _includedE2Records = value
        End Set
    End Property

    '''This property holds the list of all eligible E2 records that are allowed to be attached to the Manual VendAdj record
    Public ReadOnly Property IncludedVendAdjE2() As ClientList(Of VENDOR_MANAGEMENT_BE.cARFE2)
        Get
            ' Requires CurrentD4 to be set; it keeps only the E2 entries whose IncludeVenAdjIn
            ' property equals True.
            If _includedvendAdjE2 Is Nothing Then
                _includedvendAdjE2 = New ClientList(Of VENDOR_MANAGEMENT_BE.cARFE2)
                Dim myHash As New Hashtable

                ' Properties need to be specified with ""
                myHash.Add("IncludeVenAdjIn", True)
                'include only those that are marked 'Y'
                CurrentD4.cARFE2List.FindIntheList(myHash, _includedvendAdjE2)
            End If
            Return _includedvendAdjE2
        End Get
    End Property

#End Region

#Region "PRESENTER METHODS"

    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
        ' Stored so validate can set CanClose on the modal window; BindData comes after it so the
        ' view is bound only once the workspace is known.
        _myWorkSpace = CType(WorkItem.Workspaces("ModalWindows"), WindowWorkspace)

        Me.View.BindData()

    End Sub

    Protected Overrides Sub AddCommands()
    End Sub

    Protected Overrides Sub RemoveSystemMessage()
    End Sub

    Protected Overrides Sub ShowSystemMessage()
    End Sub

    ''' <summary>
    ''' Always True for this presenter.
    ''' </summary>
    Protected Overrides ReadOnly Property IsGoingToSameUnitOfWork As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' A Nothing item adds no errors, so the window may close. Either failed check adds message
    ''' 9001 formatted with the field name. strError keeps only the last failure, so with AdjAmount
    ''' 0 and Description "  " both messages are listed but the view shows only the Description one,
    ''' and CanClose becomes False.
    ''' </summary>
    Public Function validate(ByVal vendorAdjItem As VENDOR_MANAGEMENT_BE.cVendorAdjustment) As Boolean
        Dim vErrorMsgList As ClientList(Of cErrorMessage)
        Dim ErrMsgService As ERROR_MESSAGE_CONTROLLER_SERVICE.IErrorMessageService = MyBase.WorkItem.Services.Get(Of ERROR_MESSAGE_CONTROLLER_SERVICE.IErrorMessageService)(True)

        vErrorMsgList = New ClientList(Of cErrorMessage)
        _strErrorMsg = New StringBuilder()
        Dim strError As String = String.Empty

        If vendorAdjItem IsNot Nothing Then
            With vendorAdjItem
                '8945
                If Not .AdjAmount.HasValue OrElse .AdjAmount.Value = 0D Then
                    Dim oErrorMessage As cErrorMessage = ErrMsgService.GetErrorMessage(9001)
                    oErrorMessage.PublicErrorDc = String.Format(oErrorMessage.PublicErrorDc, "Adjustment Amount")
                    _strErrorMsg.AppendLine(oErrorMessage.PublicErrorDc)
                    vErrorMsgList.Add(oErrorMessage)

                    strError = oErrorMessage.PublicErrorCd.ToString + " " + oErrorMessage.PublicErrorDc
                End If

                ' Whitespace-only text counts as empty because of the Trim check.
                If String.IsNullOrEmpty(.Description) OrElse String.IsNullOrEmpty(.Description.Trim()) Then
                    Dim oErrorMessage As cErrorMessage = ErrMsgService.GetErrorMessage(9001)
                    oErrorMessage.PublicErrorDc = String.Format(oErrorMessage.PublicErrorDc, "Description")
                    _strErrorMsg.AppendLine(oErrorMessage.PublicErrorDc)
                    vErrorMsgList.Add(oErrorMessage)

                    strError = oErrorMessage.PublicErrorCd.ToString + " " + oErrorMessage.PublicErrorDc
                End If
            End With
        End If

        ' On success, stale messages are cleared before the empty strError reaches the view.
        If vErrorMsgList.Count <= 0 Then
            ClearErrorMessages()
        End If

        MyBase.View.displayError(strError)
        _myWorkSpace.CanClose = (vErrorMsgList.Count = 0)
        Return _myWorkSpace.CanClose
    End Function

    ''' <summary>
    ''' Empties the shared message builder, clears the view's error text and publishes an empty list
    ''' on ShowMessages so subscribers can drop earlier messages.
    ''' </summary>
    Private Sub ClearErrorMessages()
        Dim vErrorMsgList As New ClientList(Of cErrorMessage)
        vErrorMsgList.Clear()
        If _strErrorMsg IsNot Nothing Then _strErrorMsg.Length = 0
        Me.View.displayError(Nothing)
        RaiseEvent SendMessages1(Me, New EventArgs(Of ClientList(Of cErrorMessage))(vErrorMsgList))
    End Sub

    ''' <summary>
    ''' Fetches a fresh list on each call, with False as the first argument, and returns the
    ''' description of the first entry whose CodeValue matches; it returns an empty string when the
    ''' list is Nothing or nothing matches.
    ''' </summary>
    Friend Function ClaimErrorCodeText(ByVal theCode As String, ByVal fileRecordTypeCd As String, ByVal xVersionCd As String, ByVal arfTypeCd As String) As String
        Dim theErrorCodeList As ClientList(Of cClaimErrorCodeReadonly)
        Dim theDesc As String = String.Empty
        theErrorCodeList = _vendorManagementControllerService.GetClaimErrorCodes(False, fileRecordTypeCd, xVersionCd, arfTypeCd)

        If theErrorCodeList IsNot Nothing Then
            For Each anError As cClaimErrorCodeReadonly In theErrorCodeList

                If anError.CodeValue = theCode Then
                    theDesc = anError.CodeDesc
                    Exit For
                End If
            Next
        End If

        Return theDesc
    End Function

    Friend Function CreateVendorAdj() As VENDOR_MANAGEMENT_BE.cVendorAdjustment
        ' The adjustment is built for the RSR vendor's ID, with True passed as the first
        ' constructor argument.
        Dim vendor As VENDOR_MANAGEMENT_BE.cRSRVendor = Me.DataService.VendorRSR
        ' Needs CurrentD4 and the RSR vendor. For example, file "A.txt" and sequence 7 give "Created
        ' from A.txt D4 Seq Nr 7".
        Return New VENDOR_MANAGEMENT_BE.cVendorAdjustment(True, vendor.ID) With {.Description = "Created from " & CurrentD4.ARFFileName & " D4 Seq Nr " & CurrentD4.DisplayRecSeqNr}

    End Function

    Friend Function IsEBTState() As Boolean
        Return Me.DataService.IsEbtFoodDelivery()
    End Function

    Friend Function IsOnlineEBT() As Nullable(Of Boolean)
        Dim onlineEbt As Boolean

        ' Reads .Value directly, so the data service must return a value; the wrapped result
        ' always has one.
        onlineEbt = Me.DataService.IsOnlineEBT().Value

        Return New Nullable(Of Boolean)(onlineEbt)

    End Function

    Public Overrides Sub OnCloseView()
        MyBase.OnCloseView()
    End Sub

    Protected Overrides Sub PrepareToClose()
        ' The base class prepares first, then the view gets its own chance to prepare.
        MyBase.PrepareToClose()

        MyBase.View.PrepareToClose()

    End Sub

#End Region

End Class
