' Presenter for the FI detail view: it loads an FI entity through the injected vendor data
' service, looks up user names and code descriptions for display, and validates a chosen FI
' number. Validation turns each failed rule into an error message from the work item's error
' message service. It publishes those messages on the global ShowMessages topic. Either the Close
' or the CloseYourView event tears the view down through OnCloseView.
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.VendorManagement.DataModule.Interface.Services
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports System.Text
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.UserController.Interface.Services
Imports TALMEBEX.UserController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.Services

Public Class FIDetailPresenter
    Inherits Presenter(Of IFIDetail)

#Region " Private "

    Private _userService As IUserService
    Private _dataService As IVendorManagementDataModuleServices
    Private _codeService As ICodeService
    ''' <summary>
    ''' Rebuilt on each Validate or RemoveErrorMessage call; it collects only the blocking message
    ''' texts, so its length decides the Boolean those methods return.
    ''' </summary>
    Protected _strErrorMsg As StringBuilder

#End Region

#Region " Event "

    ''' <summary>
    ''' Published application-wide; handlers receive the full list of messages from the latest call,
    ''' and an empty list means nothing to show.
    ''' </summary>
    <EventPublication("ShowMessages", PublicationScope.Global)> _
    Public Event SendMessages As EventHandler(Of TALMEBEX.Infrastructure.Interface.EventArgs(Of ClientList(Of cErrorMessage)))

#End Region

#Region " Service "

    ''' <summary>
    ''' The composite UI container fills this in when it builds the presenter, as it does the user
    ''' and code services below; the methods that use them assume injection has already happened.
    ''' </summary>
    <ServiceDependency()> _
    Public Property DataService() As IVendorManagementDataModuleServices
        Get
            Return Me._dataService
        End Get
        Set(ByVal value As IVendorManagementDataModuleServices)
            Me._dataService = value
        End Set
    End Property

    <ServiceDependency()> _
    Public WriteOnly Property UserService() As IUserService
        Set(ByVal value As IUserService)
            Me._userService = value
        End Set
    End Property

    <ServiceDependency()> _
    Public WriteOnly Property CodeService() As ICodeService
        Set(ByVal value As ICodeService)
            Me._codeService = value
        End Set
    End Property

#End Region

#Region " Functions for UI "

    ''' <summary>
    ''' Functions that are called automatically
    ''' </summary>
    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
        Me.ShowSystemMessage()
    End Sub

    ''' <summary>
    ''' Usually, Parent will send Close event to close the view
    ''' </summary>
    <EventSubscription("Close", ThreadOption.UserInterface)> _
    Public Sub OnClose(ByVal sender As Object, ByVal e As EventArgs(Of Boolean))
        Me.CloseMyView(e)
    End Sub

    ''' <summary>
    ''' Event from child to close the view
    ''' </summary>
    <EventSubscription("CloseYourView", ThreadOption.UserInterface)> _
    Public Sub OnCloseMyView(ByVal sender As Object, ByVal e As EventArgs(Of Boolean))
        Me.CloseMyView(e)
    End Sub

    ''' <summary>
    ''' The base close runs first, then the system messages shown in OnViewReady are removed, then
    ''' the view is disposed if it supports it. The presenter disposes itself last.
    ''' </summary>
    Public Sub OnCloseView()
        MyBase.CloseView()
        RemoveSystemMessage()
        If TypeOf Me.View Is IDisposable Then
            CType(Me.View, IDisposable).Dispose()
        End If
        Me.Dispose()
    End Sub

    Private Sub CloseMyView(ByVal e As EventArgs(Of Boolean))
        OnCloseView()
    End Sub

    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()
        View.PrepareToClose()
    End Sub

#End Region

#Region " Functions "

    Public Function GetFiVendor(ByVal fINumber As Integer) As cFIDatasetEntity
        Dim _fiVendor As New cFIDatasetEntity
        _fiVendor = DataService.GetFiEntity(fINumber)
        Dim _fiContacts As New ClientList(Of cFIVendorInfo)
        Return _fiVendor
    End Function

    ''' <summary>
    ''' Returns an empty string rather than Nothing when no staff person matches the ID.
    ''' </summary>
    Public Function GetUserName(ByVal _stfpId As Guid) As String
        Dim _stfPerson As cStaffPerson = Nothing
        Dim _userName As String = String.Empty
        _stfPerson = _userService.GetUserNameByStaffPersonID(_stfpId)
        If Not _stfPerson Is Nothing Then
            _userName = CType(_stfPerson, cStaffPerson).UserID
        End If
        Return _userName
    End Function

    Friend Function MyCodeDescription(ByVal codeType As Integer, ByVal code As String) As String
        Dim _description As String = String.Empty
        ' In Visual Basic a Nothing string compares equal to String.Empty, so both null and empty
        ' codes skip the service call and yield an empty description.
        If (Not code = String.Empty) AndAlso code.Length > 0 Then
            _description = _codeService.GetCodeDescription(codeType, code)
        End If
        Return _description
    End Function

#End Region

#Region " Validation "

    Public Function Validate(ByVal _fiNum As Integer) As Boolean
        _strErrorMsg = New StringBuilder
        _strErrorMsg.Length = 0

        Dim _result As ValidationResults = New ValidationResults
        Dim _errorMessageService As IErrorMessageService = _
        Me.WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim _errorMessages As New ClientList(Of cErrorMessage)

        ' The two rules exclude each other: zero adds only the first result, while a nonzero
        ' number with no current FI on the view adds only the second. For example, 5 with no
        ' loaded FI yields one result.
        If _fiNum = 0 Then
            Dim _keys As New List(Of String)
            _keys.Add("FI Number")
            _result.AddResult(New WICValidationResult(_keys, "9001", Me, "FI Number", Nothing, Nothing))
        End If

        If _fiNum <> 0 AndAlso View.CurrentFI Is Nothing Then
            Dim _keys As New List(Of String)
            _keys.Add("FI Number")
            _result.AddResult(New WICValidationResult(_keys, "27456", Me, "FI Number", Nothing, Nothing))
        End If

        ' Each result's Message holds a numeric message ID; the ID is looked up, and the stored
        ' text is formatted with the result's parameters.
        For Each wicvalidation As WICValidationResult In _result
            Dim _message As cErrorMessage = _errorMessageService.GetErrorMessage(Convert.ToInt32(CType(wicvalidation, ValidationResult).Message))
            _message.PublicErrorDc = String.Format(_message.PublicErrorDc, wicvalidation.Parameters)
            ' Only messages with no box type or box type 16 count as blocking; the others are
            ' still published but do not make Validate return False.
            If (_message.MessageBoxType Is Nothing OrElse _message.MessageBoxType.Value = 16) Then
                _strErrorMsg.Append(_message.PublicErrorDc & vbNewLine)
            End If
            _errorMessages.Add(_message)
        Next

        RaiseEvent SendMessages(Me, New TALMEBEX.Infrastructure.Interface.EventArgs(Of ClientList(Of cErrorMessage))(_errorMessages))
        Return (_strErrorMsg.Length = 0)
    End Function

    Public Function RemoveErrorMessage() As Boolean
        _strErrorMsg = New StringBuilder
        _strErrorMsg.Length = 0
        Dim _result As ValidationResults = New ValidationResults
        Dim _errorMessageService As IErrorMessageService = _
       Me.WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim _errorMessages As New ClientList(Of cErrorMessage)

        ' Publishing an empty list lets subscribers clear messages shown earlier; the builder is
        ' new and empty, so this always returns True.
        RaiseEvent SendMessages(Me, New Infrastructure.Interface.EventArgs(Of ClientList(Of cErrorMessage))(_errorMessages))
        Return (_strErrorMsg.Length = 0)
    End Function

#End Region

End Class
