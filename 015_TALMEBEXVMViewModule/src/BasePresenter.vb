Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.Services

''' <summary>
''' Base of the price survey screens' presenters: the shared behaviour of ViewPresenter, the system
''' parameters, message texts and the permission levels of a unit.
''' </summary>
Public MustInherit Class BasePresenter(Of TView)
    Inherits ViewPresenter(Of TView)

    ''' <summary>
    ''' The system parameter service.
    ''' </summary>
    Protected ReadOnly Property _systemParameterService() As ISystemParameterService
        Get
            Return WorkItem.Services.Get(Of ISystemParameterService)(True)
        End Get
    End Property

    ''' <summary>
    ''' The text of the message with this id.
    ''' </summary>
    Public Function GetErrorMessage(ByVal id As Integer) As String
        Return WorkItem.Services.Get(Of IErrorMessageService)(True).GetErrorMessage(id).PublicErrorDc
    End Function

    ''' <summary>
    ''' How far the user's right to change the unit's data reaches.
    ''' </summary>
    Public Function GetUpdatePermissionLevel(ByVal unitName As String) As Level
        Return SecurityService().GetUpdatePermissionLevel(unitName)
    End Function

    ''' <summary>
    ''' How far the user's right to see the unit's data reaches.
    ''' </summary>
    Public Function GetViewPermissionLevel(ByVal unitName As String) As Level
        Return SecurityService().GetViewPermissionLevel(unitName)
    End Function

    ''' <summary>
    ''' Writes the value being edited in the view's focused control to the record it is bound to.
    ''' </summary>
    Public Sub WriteCurrentValueToSource()
        Dim active As Control = TryCast(View, Control)
        While TypeOf active Is ContainerControl AndAlso DirectCast(active, ContainerControl).ActiveControl IsNot Nothing
            active = DirectCast(active, ContainerControl).ActiveControl
        End While
        If active Is Nothing OrElse active Is CObj(View) Then Return
        For Each binding As Binding In active.DataBindings
            binding.WriteValue()
        Next
        ' A grid cell being edited is committed to its row.
        Dim container As Control = active
        While container IsNot Nothing AndAlso container IsNot CObj(View)
            If TypeOf container Is DataGridView Then
                DirectCast(container, DataGridView).EndEdit()
                Exit While
            End If
            container = container.Parent
        End While
    End Sub

End Class
