' Makes the shared CommandNames members reachable from this module's Constants namespace through
' inheritance.
Namespace Constants
    Public Class CommandNames

        Inherits TALMEBEX.Infrastructure.Interface.Constants.CommandNames

    End Class
End Namespace
