' Stands in for the Composite UI Application Block / ObjectBuilder (the builder and its two
' attributes). Written from the callers in this program.
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports Microsoft.Practices.CompositeUI

Namespace Global.Microsoft.Practices.ObjectBuilder

    ''' <summary>Marks a property that the builder fills with a new object built in the same work item.</summary>
    <AttributeUsage(AttributeTargets.Property)>
    Public NotInheritable Class CreateNewAttribute
        Inherits Attribute
    End Class

    ''' <summary>Marks the constructor the builder uses.</summary>
    <AttributeUsage(AttributeTargets.Constructor)>
    Public NotInheritable Class InjectionConstructorAttribute
        Inherits Attribute
    End Class

    ''' <summary>Builds objects in a work item.</summary>
    Friend NotInheritable Class Builder

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Creates an instance of type through the InjectionConstructor, else the single public
        ''' constructor, else the parameterless one; its parameters get services from the work item
        ''' (and its parents). Then builds it up.
        ''' </summary>
        Friend Shared Function BuildNew(type As Type, workItem As WorkItem) As Object
            If type.IsAbstract OrElse type.IsInterface Then
                Throw New InvalidOperationException(String.Format("Cannot build {0}: it is abstract or an interface.", type.FullName))
            End If
            Dim ctor As ConstructorInfo = ChooseConstructor(type)
            Dim args As Object() = ctor.GetParameters().Select(Function(p) workItem.Services.Get(p.ParameterType, True)).ToArray()
            Dim instance As Object = Nothing
            Try
                instance = ctor.Invoke(args)
            Catch ex As TargetInvocationException
                ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            End Try
            BuildUp(instance, workItem)
            Return instance
        End Function

        ''' <summary>
        ''' Completes instance in workItem: a parentless work item is first wired in as a child; then
        ''' ServiceDependency properties get their services, CreateNew properties get new objects built
        ''' in the same work item, the event publications and subscriptions are wired to the tree's
        ''' broker, and a new child work item gets OnBuiltUp.
        ''' </summary>
        Friend Shared Sub BuildUp(instance As Object, workItem As WorkItem)
            Dim child As WorkItem = TryCast(instance, WorkItem)
            Dim isNewChild As Boolean = child IsNot Nothing AndAlso child IsNot workItem AndAlso child.Parent Is Nothing
            If isNewChild Then child.AttachTo(workItem)

            Dim properties As PropertyInfo() = instance.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(Function(p) p.CanWrite AndAlso p.GetIndexParameters().Length = 0).ToArray()
            For Each prop As PropertyInfo In properties
                If Attribute.IsDefined(prop, GetType(ServiceDependencyAttribute), True) Then
                    SetProperty(prop, instance, workItem.Services.Get(prop.PropertyType, True))
                End If
            Next
            For Each prop As PropertyInfo In properties
                If Attribute.IsDefined(prop, GetType(CreateNewAttribute), True) Then
                    SetProperty(prop, instance, BuildNew(prop.PropertyType, workItem))
                End If
            Next

            workItem.EventBroker.Register(instance)
            If isNewChild Then child.BuiltUp(Guid.NewGuid().ToString())
        End Sub

        Private Shared Function ChooseConstructor(type As Type) As ConstructorInfo
            Dim marked As ConstructorInfo = type.GetConstructors(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance).FirstOrDefault(Function(c) c.IsDefined(GetType(InjectionConstructorAttribute), False))
            If marked IsNot Nothing Then Return marked
            Dim publicCtors As ConstructorInfo() = type.GetConstructors()
            If publicCtors.Length = 1 Then Return publicCtors(0)
            Dim parameterless As ConstructorInfo = type.GetConstructor(Type.EmptyTypes)
            If parameterless Is Nothing Then
                Throw New InvalidOperationException(String.Format("Cannot build {0}: no InjectionConstructor, single public or parameterless constructor.", type.FullName))
            End If
            Return parameterless
        End Function

        Private Shared Sub SetProperty(prop As PropertyInfo, instance As Object, value As Object)
            Try
                prop.SetValue(instance, value, Nothing)
            Catch ex As TargetInvocationException
                ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            End Try
        End Sub

    End Class

End Namespace
