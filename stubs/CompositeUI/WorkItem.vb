' Stands in for the Composite UI Application Block / ObjectBuilder (work items, services, state,
' managed collections, workspaces, modules). Written from the callers in this program: only the
' members they use, each doing the work they rely on.
Imports System.Reflection
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.Services
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.CompositeUI.Utility
Imports Microsoft.Practices.ObjectBuilder

Namespace Global.Microsoft.Practices.CompositeUI

    ''' <summary>
    ''' A unit of work: its own services, state, items, smart parts, workspaces and child work items.
    ''' A work item made with New is a root; one added through a parent's WorkItems is wired into that
    ''' parent, so service and workspace lookups climb to it and the whole tree shares one event broker.
    ''' Each work item is registered in its own Services as the WorkItem service.
    ''' </summary>
    Public Class WorkItem

        Private _parent As WorkItem
        Private ReadOnly _broker As New Broker()

        Public Sub New()
            Services = New ServiceCollection(Me)
            State = New State()
            Items = New ManagedObjectCollection(Of Object)(Me, True)
            SmartParts = New ManagedObjectCollection(Of Object)(Me, False)
            WorkItems = New ManagedObjectCollection(Of WorkItem)(Me, False)
            Workspaces = New WorkspaceCollection(Me)
            EventTopics = New EventTopicCollection()
            Services.Register(GetType(WorkItem), Me)
        End Sub

        ''' <summary>Services of this work item; lookups fall back to the parents.</summary>
        Public ReadOnly Property Services As ServiceCollection

        ''' <summary>Object-valued store of this work item; a missing key reads as Nothing.</summary>
        Public ReadOnly Property State As State

        ''' <summary>Objects built or added into this work item.</summary>
        Public ReadOnly Property Items As ManagedObjectCollection(Of Object)

        ''' <summary>Views built or added into this work item.</summary>
        Public ReadOnly Property SmartParts As ManagedObjectCollection(Of Object)

        ''' <summary>Child work items.</summary>
        Public ReadOnly Property WorkItems As ManagedObjectCollection(Of WorkItem)

        ''' <summary>Named workspaces; lookups fall back to the parents.</summary>
        Public ReadOnly Property Workspaces As WorkspaceCollection

        ''' <summary>Topics of the tree's event broker, to publish by name.</summary>
        Public ReadOnly Property EventTopics As EventTopicCollection

        ''' <summary>The work item this one was added under, or Nothing for a root.</summary>
        Public ReadOnly Property Parent As WorkItem
            Get
                Return _parent
            End Get
        End Property

        ''' <summary>The topmost ancestor, or this work item when it is the root.</summary>
        Public ReadOnly Property RootWorkItem As WorkItem
            Get
                Dim item As WorkItem = Me
                While item._parent IsNot Nothing
                    item = item._parent
                End While
                Return item
            End Get
        End Property

        ''' <summary>
        ''' Called once the work item has been built and wired into its parent (not for a root made
        ''' with New). Derived work items create their own content here.
        ''' </summary>
        Protected Overridable Sub OnBuiltUp(id As String)
        End Sub

        ''' <summary>The event broker shared by the whole tree (the root's).</summary>
        Friend ReadOnly Property EventBroker As Broker
            Get
                Return RootWorkItem._broker
            End Get
        End Property

        Friend Sub AttachTo(parent As WorkItem)
            _parent = parent
        End Sub

        Friend Sub BuiltUp(id As String)
            OnBuiltUp(id)
        End Sub

    End Class

    ''' <summary>
    ''' Services of a work item, keyed by the type they are registered under. Safe to read from a
    ''' background thread.
    ''' </summary>
    Public Class ServiceCollection

        Private ReadOnly _workItem As WorkItem
        Private ReadOnly _services As New Dictionary(Of Type, Object)

        Friend Sub New(workItem As WorkItem)
            _workItem = workItem
        End Sub

        ''' <summary>The service registered as TService here or in a parent, or Nothing.</summary>
        Public Function [Get](Of TService)() As TService
            Return CType([Get](GetType(TService), False), TService)
        End Function

        ''' <summary>
        ''' The service registered as TService here or in a parent; when missing, Nothing, or a
        ''' ServiceMissingException if ensureExists is True.
        ''' </summary>
        Public Function [Get](Of TService)(ensureExists As Boolean) As TService
            Return CType([Get](GetType(TService), ensureExists), TService)
        End Function

        ''' <summary>The service registered as serviceType here or in a parent.</summary>
        Public Function [Get](serviceType As Type, ensureExists As Boolean) As Object
            Dim item As WorkItem = _workItem
            While item IsNot Nothing
                Dim service As Object = Nothing
                If item.Services.TryGetLocal(serviceType, service) Then Return service
                item = item.Parent
            End While
            If ensureExists Then
                Throw New ServiceMissingException(String.Format("Service {0} is not available in the current work item or its parents.", serviceType.FullName))
            End If
            Return Nothing
        End Function

        ''' <summary>Registers instance as a TService service and builds it up in this work item.</summary>
        Public Sub Add(Of TService)(instance As TService)
            Add(GetType(TService), instance)
        End Sub

        ''' <summary>
        ''' Registers instance as a serviceType service, then builds it up in this work item
        ''' (service dependencies, CreateNew properties, event wiring).
        ''' </summary>
        Public Sub Add(serviceType As Type, instance As Object)
            Guard.ArgumentNotNull(instance, "instance")
            Register(serviceType, instance)
            Builder.BuildUp(instance, _workItem)
        End Sub

        ''' <summary>Builds a new TService in this work item and registers it as TService.</summary>
        Public Function AddNew(Of TService)() As TService
            Return CType(AddNew(GetType(TService), GetType(TService)), TService)
        End Function

        ''' <summary>Builds a new TService in this work item and registers it as TRegisterAs.</summary>
        Public Function AddNew(Of TService, TRegisterAs)() As TService
            Return CType(AddNew(GetType(TService), GetType(TRegisterAs)), TService)
        End Function

        Friend Function AddNew(serviceType As Type, registerAs As Type) As Object
            Dim instance As Object = Builder.BuildNew(serviceType, _workItem)
            Register(registerAs, instance)
            Return instance
        End Function

        Friend Sub Register(serviceType As Type, instance As Object)
            SyncLock _services
                If _services.ContainsKey(serviceType) Then
                    Throw New ArgumentException(String.Format("A service of type {0} is already registered in this work item.", serviceType.FullName))
                End If
                _services.Add(serviceType, instance)
            End SyncLock
        End Sub

        Private Function TryGetLocal(serviceType As Type, ByRef service As Object) As Boolean
            SyncLock _services
                Return _services.TryGetValue(serviceType, service)
            End SyncLock
        End Function

    End Class

    ''' <summary>
    ''' Object-valued, string-keyed store. A missing key reads as Nothing and removing it is a no-op.
    ''' Safe to read from a background thread.
    ''' </summary>
    Public Class State

        Private ReadOnly _values As New Dictionary(Of String, Object)

        Friend Sub New()
        End Sub

        ''' <summary>The value stored under key, or Nothing; setting adds or replaces it.</summary>
        Default Public Property Item(key As String) As Object
            Get
                Dim value As Object = Nothing
                SyncLock _values
                    _values.TryGetValue(key, value)
                End SyncLock
                Return value
            End Get
            Set(value As Object)
                SyncLock _values
                    _values(key) = value
                End SyncLock
            End Set
        End Property

        ''' <summary>Removes key if it is present.</summary>
        Public Sub Remove(key As String)
            SyncLock _values
                _values.Remove(key)
            End SyncLock
        End Sub

    End Class

    ''' <summary>
    ''' Objects held by a work item. AddNew builds a new object in the work item, Add builds up an
    ''' existing one; both keep it. Remove lets it go: from Items it also unhooks the object's event
    ''' publications and subscriptions, from SmartParts and WorkItems it does not.
    ''' </summary>
    Public Class ManagedObjectCollection(Of TItem)

        Private ReadOnly _workItem As WorkItem
        Private ReadOnly _unhookOnRemove As Boolean
        Private ReadOnly _items As New List(Of TItem)

        Friend Sub New(workItem As WorkItem, unhookOnRemove As Boolean)
            _workItem = workItem
            _unhookOnRemove = unhookOnRemove
        End Sub

        ''' <summary>
        ''' Builds a new TTypeToBuild in the work item (constructor choice, service dependencies,
        ''' CreateNew properties, event wiring; a work item is wired in as a child first), keeps it
        ''' and returns it.
        ''' </summary>
        Public Function AddNew(Of TTypeToBuild As TItem)() As TTypeToBuild
            Dim item As TTypeToBuild = CType(Builder.BuildNew(GetType(TTypeToBuild), _workItem), TTypeToBuild)
            SyncLock _items
                _items.Add(item)
            End SyncLock
            Return item
        End Function

        ''' <summary>Builds up an existing object in the work item (injection, event wiring) and keeps it.</summary>
        Public Sub Add(item As TItem)
            Guard.ArgumentNotNull(item, "item")
            Builder.BuildUp(item, _workItem)
            SyncLock _items
                _items.Add(item)
            End SyncLock
        End Sub

        ''' <summary>Lets the work item stop holding item (it is not closed or disposed).</summary>
        Public Sub Remove(item As TItem)
            SyncLock _items
                _items.Remove(item)
            End SyncLock
            If _unhookOnRemove AndAlso item IsNot Nothing Then _workItem.EventBroker.Unregister(item)
        End Sub

    End Class

    ''' <summary>Named workspaces of a work item; a name not found here is looked up in the parents.</summary>
    Public Class WorkspaceCollection

        Private ReadOnly _workItem As WorkItem
        Private ReadOnly _workspaces As New Dictionary(Of String, IWorkspace)

        Friend Sub New(workItem As WorkItem)
            _workItem = workItem
        End Sub

        ''' <summary>The workspace registered under name here or in a parent, or Nothing.</summary>
        Default Public ReadOnly Property Item(name As String) As IWorkspace
            Get
                Dim owner As WorkItem = _workItem
                While owner IsNot Nothing
                    Dim workspace As IWorkspace = Nothing
                    If owner.Workspaces._workspaces.TryGetValue(name, workspace) Then Return workspace
                    owner = owner.Parent
                End While
                Return Nothing
            End Get
        End Property

        ''' <summary>Registers workspace under name in this work item.</summary>
        Public Sub Add(workspace As IWorkspace, name As String)
            Guard.ArgumentNotNull(workspace, "workspace")
            _workspaces.Add(name, workspace)
        End Sub

    End Class

    ''' <summary>
    ''' Base of a module's initializer. The module loader builds the subclass in the root work item
    ''' (so its constructor and properties get their service dependencies) and calls Load.
    ''' </summary>
    Public MustInherit Class ModuleInit

        Protected Sub New()
        End Sub

        ''' <summary>Called once the module has been built; subclasses start their work here.</summary>
        Public Overridable Sub Load()
        End Sub

    End Class

    ''' <summary>
    ''' Marks a class that the module loader registers as a service of the root work item when its
    ''' module loads: under registerAs if given, else under its own type.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class, Inherited:=False)>
    Public NotInheritable Class ServiceAttribute
        Inherits Attribute

        Public Sub New(Optional registerAs As Type = Nothing)
            Me.RegisterAs = registerAs
        End Sub

        Public ReadOnly Property RegisterAs As Type

    End Class

    ''' <summary>
    ''' Marks a property or constructor parameter that the builder fills with the service of its
    ''' declared type, found in the building work item or its parents; a missing service fails.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property Or AttributeTargets.Parameter)>
    Public NotInheritable Class ServiceDependencyAttribute
        Inherits Attribute
    End Class

End Namespace
