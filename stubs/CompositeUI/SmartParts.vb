' Stands in for the Composite UI Application Block / ObjectBuilder (smart parts and workspaces:
' the marker attribute, the workspace contract and the smart part info). Written from the callers
' in this program; the workspaces themselves are the program's own.
Namespace Global.Microsoft.Practices.CompositeUI.SmartParts

    ''' <summary>Marks a view class as a smart part. A marker only: any class can be built as a smart part.</summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class SmartPartAttribute
        Inherits Attribute
    End Class

    ''' <summary>Describes how a smart part is shown.</summary>
    Public Interface ISmartPartInfo
        Property Title As String
    End Interface

    ''' <summary>Plain smart part info: a title.</summary>
    Public Class SmartPartInfo
        Implements ISmartPartInfo

        Public Property Title As String Implements ISmartPartInfo.Title
    End Class

    ''' <summary>A place that shows smart parts, registered by name in a work item's Workspaces.</summary>
    Public Interface IWorkspace
        Sub Show(smartPart As Object)
        Sub Show(smartPart As Object, smartPartInfo As ISmartPartInfo)
        Sub Close(smartPart As Object)
    End Interface

End Namespace
