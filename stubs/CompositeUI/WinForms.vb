' Stands in for the Composite UI Application Block / ObjectBuilder (Windows Forms namespace: the
' window smart part info). Written from the callers in this program.
Imports Microsoft.Practices.CompositeUI.SmartParts

Namespace Global.Microsoft.Practices.CompositeUI.WinForms

    ''' <summary>Smart part info for a view shown in its own window.</summary>
    Public Class WindowSmartPartInfo
        Inherits SmartPartInfo

        ''' <summary>True when the window is shown modally.</summary>
        Public Property Modal As Boolean
    End Class

End Namespace
