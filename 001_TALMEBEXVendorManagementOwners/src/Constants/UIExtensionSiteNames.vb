' Makes the shared UIExtensionSiteNames members reachable from this module's Constants namespace
' through inheritance.
Namespace Constants
    Public Class UIExtensionSiteNames

        Inherits TALMEBEX.Infrastructure.Interface.Constants.UIExtensionSiteNames

    End Class
End Namespace
