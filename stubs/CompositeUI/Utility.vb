' Stands in for the Composite UI Application Block / ObjectBuilder (utility namespace: the argument
' guard its collections use). Written from the callers in this program.
Namespace Global.Microsoft.Practices.CompositeUI.Utility

    ''' <summary>Argument checks shared by the work item collections.</summary>
    Public NotInheritable Class Guard

        Private Sub New()
        End Sub

        ''' <summary>Throws ArgumentNullException when argumentValue is Nothing.</summary>
        Public Shared Sub ArgumentNotNull(argumentValue As Object, argumentName As String)
            If argumentValue Is Nothing Then Throw New ArgumentNullException(argumentName)
        End Sub

    End Class

End Namespace
