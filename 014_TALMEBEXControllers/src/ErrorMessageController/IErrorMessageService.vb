Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities

Namespace ErrorMessageController.Interface.Services

    Public Interface IErrorMessageService

        ''' <summary>
        ''' A new copy of the message with this id, so callers may format its text in place.
        ''' </summary>
        Function GetErrorMessage(ByVal id As Integer) As cErrorMessage

    End Interface

End Namespace
