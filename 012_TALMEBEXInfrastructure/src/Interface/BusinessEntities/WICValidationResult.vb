Imports Microsoft.Practices.EnterpriseLibrary.Validation

Namespace [Interface].BusinessEntities

    ''' <summary>
    ''' A validation result whose Message is the numeric id of an error message, not its text.
    ''' Parameters holds the strings that fill the numbered placeholders of that message's text,
    ''' in the order given.
    ''' </summary>
    Public Class WICValidationResult
        Inherits ValidationResult

        Private ReadOnly _parameters As String()

        Public Sub New(ByVal parameters As List(Of String), ByVal messageCode As String, ByVal target As Object, ByVal key As String)
            Me.New(parameters, messageCode, target, key, Nothing, Nothing)
        End Sub

        ''' <summary>
        ''' tag is kept as the result's Tag; validator is accepted for the callers' argument list
        ''' and not used.
        ''' </summary>
        Public Sub New(ByVal parameters As List(Of String), ByVal messageCode As String, ByVal target As Object, ByVal key As String, ByVal tag As String, ByVal validator As Object)
            MyBase.New(messageCode, target, key, tag)
            _parameters = parameters.ToArray()
        End Sub

        ''' <summary>
        ''' The format arguments of the message, as an array so String.Format spreads them over
        ''' the placeholders {0}, {1}, ...
        ''' </summary>
        Public ReadOnly Property Parameters() As String()
            Get
                Return _parameters
            End Get
        End Property

    End Class

End Namespace
