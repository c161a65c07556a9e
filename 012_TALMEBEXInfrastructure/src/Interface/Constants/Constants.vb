Namespace [Interface].Constants

    ''' <summary>
    ''' Shared command names; the modules' own constants classes derive from it.
    ''' </summary>
    Public Class CommandNames
    End Class

    ''' <summary>
    ''' Shared event topic names; the modules' own constants classes derive from it.
    ''' </summary>
    Public Class EventTopicNames
    End Class

    ''' <summary>
    ''' Shared UI extension site names; the modules' own constants classes derive from it.
    ''' </summary>
    Public Class UIExtensionSiteNames
    End Class

    ''' <summary>
    ''' Shared workspace names; the modules' own constants classes derive from it.
    ''' </summary>
    Public Class WorkspaceNames
    End Class

End Namespace
