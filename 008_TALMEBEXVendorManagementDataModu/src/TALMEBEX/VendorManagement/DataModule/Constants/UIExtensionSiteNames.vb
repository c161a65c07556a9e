' Exposes the inherited infrastructure extension site names under this data module's constants
' namespace, adding none of its own.
Imports TALMEBEX.VendorManagement.DataModule.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface

Namespace Global.TALMEBEX.VendorManagement.DataModule.Constants
Public Class UIExtensionSiteNames
    Inherits Infrastructure.Interface.Constants.UIExtensionSiteNames

End Class
End Namespace
