' Gives the data module's work item a controller: construction only defers to the base class, and
' Run does nothing.
Imports TALMEBEX.VendorManagement.DataModule.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface
Namespace Global.TALMEBEX.VendorManagement.DataModule
Public Class ModuleController : Inherits WorkItemController

    Public Sub New()

        MyBase.New()


    End Sub

    Public Overrides Sub Run()

    End Sub

End Class
End Namespace
