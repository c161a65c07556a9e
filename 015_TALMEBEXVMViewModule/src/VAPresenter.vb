Imports TALMEBEX.SystemParameterController.Interface.Services

''' <summary>
''' Base of the owner screens' presenters: the shared behaviour of ViewPresenter and the default area
''' code new owners and contacts start with.
''' </summary>
Public MustInherit Class VAPresenter(Of TView)
    Inherits ViewPresenter(Of TView)

    Private _defaultAreaCode As String

    ''' <summary>
    ''' The system's default telephone area code, trimmed; empty when the parameter has no value.
    ''' Read once per presenter.
    ''' </summary>
    Protected Function GetDefaultAreaCode() As String
        If _defaultAreaCode Is Nothing Then
            Dim areaCode As String = WorkItem.Services.Get(Of ISystemParameterService)(True).GetSystemParameter("System.DefaultAreaCode").CharacterValue
            If areaCode Is Nothing Then
                _defaultAreaCode = String.Empty
            Else
                _defaultAreaCode = areaCode.Trim()
            End If
        End If
        Return _defaultAreaCode
    End Function

End Class
