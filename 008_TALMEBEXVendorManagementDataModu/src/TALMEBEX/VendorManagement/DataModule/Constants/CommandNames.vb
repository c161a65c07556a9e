' Exposes the inherited infrastructure command names under this data module's constants namespace,
' adding none of its own.
Imports TALMEBEX.VendorManagement.DataModule.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface

Namespace Global.TALMEBEX.VendorManagement.DataModule.Constants
Public Class CommandNames
    Inherits Infrastructure.Interface.Constants.CommandNames

End Class
End Namespace
