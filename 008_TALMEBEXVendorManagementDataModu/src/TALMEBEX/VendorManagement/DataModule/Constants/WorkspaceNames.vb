' Exposes the inherited infrastructure workspace names under this data module's constants
' namespace, adding none of its own.
Imports TALMEBEX.VendorManagement.DataModule.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface

Namespace Global.TALMEBEX.VendorManagement.DataModule.Constants
Public Class WorkspaceNames
    Inherits Infrastructure.Interface.Constants.WorkspaceNames

End Class
End Namespace
