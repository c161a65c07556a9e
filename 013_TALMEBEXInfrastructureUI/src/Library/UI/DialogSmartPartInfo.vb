Imports Microsoft.Practices.CompositeUI.WinForms

Namespace Library.UI

    ''' <summary>
    ''' Smart part info for a view shown as a modal dialog (the "ModalWindows" workspace).
    ''' </summary>
    Public Class DialogSmartPartInfo
        Inherits WindowSmartPartInfo

        Public Sub New()
            Me.Modal = True
        End Sub

    End Class

End Namespace
