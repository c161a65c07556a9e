' Makes the shared EventTopicNames members reachable from this module's Constants namespace
' through inheritance.
Namespace Constants
    Public Class EventTopicNames

        Inherits TALMEBEX.Infrastructure.Interface.Constants.EventTopicNames

    End Class
End Namespace
