' Stands in for the Composite UI Application Block / ObjectBuilder (services namespace: the missing
' service failure and the module loader). Written from the callers in this program.
Imports System.Reflection
Imports Microsoft.Practices.ObjectBuilder

Namespace Global.Microsoft.Practices.CompositeUI.Services

    ''' <summary>Thrown when a required service is found neither in a work item nor in its parents.</summary>
    Public Class ServiceMissingException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub

    End Class

    ''' <summary>Loads module assemblies into the root work item.</summary>
    Public Class ModuleLoaderService

        ''' <summary>
        ''' For each assembly in the order given: builds each class marked Service() in root and
        ''' registers it (under the attribute's type, else its own), then builds each ModuleInit
        ''' subclass in root and calls its Load.
        ''' </summary>
        Public Sub Load(root As WorkItem, ParamArray assemblies As Assembly())
            For Each moduleAssembly As Assembly In assemblies
                Dim types As Type() = moduleAssembly.GetTypes().Where(Function(t) t.IsClass AndAlso Not t.IsAbstract AndAlso Not t.ContainsGenericParameters).ToArray()
                For Each serviceType As Type In types
                    Dim marker As ServiceAttribute = CType(Attribute.GetCustomAttribute(serviceType, GetType(ServiceAttribute), False), ServiceAttribute)
                    If marker IsNot Nothing Then root.Services.AddNew(serviceType, If(marker.RegisterAs, serviceType))
                Next
                For Each initType As Type In types.Where(Function(t) GetType(ModuleInit).IsAssignableFrom(t))
                    Dim init As ModuleInit = CType(Builder.BuildNew(initType, root), ModuleInit)
                    init.Load()
                Next
            Next
        End Sub

    End Class

End Namespace
