Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities

Namespace SystemParameterController.Interface.Services

    Public Interface ISystemParameterService

        ''' <summary>
        ''' A new copy of the parameter with this dotted name, or Nothing when there is none.
        ''' </summary>
        Function GetSystemParameter(ByVal name As String) As cSystemParameter

    End Interface

End Namespace
