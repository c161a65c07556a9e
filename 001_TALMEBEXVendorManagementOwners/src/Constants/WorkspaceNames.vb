' Makes the shared WorkspaceNames members reachable from this module's Constants namespace through
' inheritance.
Namespace Constants
    Public Class WorkspaceNames

        Inherits TALMEBEX.Infrastructure.Interface.Constants.WorkspaceNames

    End Class
End Namespace
