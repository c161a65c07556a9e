' Stands in for the Composite UI Application Block / ObjectBuilder (event broker: the publication and
' subscription attributes and a synchronous broker shared by a work item tree). Written from the
' callers in this program.
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports System.Windows.Forms

Namespace Global.Microsoft.Practices.CompositeUI.EventBroker

    ''' <summary>How far a published event reaches.</summary>
    Public Enum PublicationScope
        ''' <summary>Every subscriber in the work item tree.</summary>
        [Global]
    End Enum

    ''' <summary>Thread a subscriber runs on.</summary>
    Public Enum ThreadOption
        ''' <summary>The thread that raised the event.</summary>
        Publisher
        ''' <summary>The user interface thread; a raise from another thread is marshalled to it.</summary>
        UserInterface
    End Enum

    ''' <summary>Marks an event (Public or Private) whose raises are delivered to the topic's subscribers.</summary>
    <AttributeUsage(AttributeTargets.Event)>
    Public NotInheritable Class EventPublicationAttribute
        Inherits Attribute

        Public Sub New(topic As String, scope As PublicationScope)
            Me.Topic = topic
            Me.Scope = scope
        End Sub

        Public ReadOnly Property Topic As String
        Public ReadOnly Property Scope As PublicationScope
    End Class

    ''' <summary>Marks a Sub(sender, e) that is called whenever the topic is published.</summary>
    <AttributeUsage(AttributeTargets.Method)>
    Public NotInheritable Class EventSubscriptionAttribute
        Inherits Attribute

        Public Sub New(topic As String)
            Me.Topic = topic
        End Sub

        Public Sub New(topic As String, threadOption As ThreadOption)
            Me.Topic = topic
            Me.Thread = threadOption
        End Sub

        Public ReadOnly Property Topic As String
        Public Property Thread As ThreadOption
    End Class

    ''' <summary>The work item tree's topics by name, for publishing without a declared event.</summary>
    Public Class EventTopicCollection

        Friend Sub New()
        End Sub

        ''' <summary>The topic named topic (exact, case-sensitive).</summary>
        Default Public ReadOnly Property Item(topic As String) As EventTopic
            Get
                Return New EventTopic(topic)
            End Get
        End Property

    End Class

    ''' <summary>A topic that can be published directly.</summary>
    Public Class EventTopic

        Private ReadOnly _name As String

        Friend Sub New(name As String)
            _name = name
        End Sub

        ''' <summary>
        ''' Delivers (sender, e) to every subscriber of the topic in workItem's tree, as a raise of
        ''' a published event would, before returning.
        ''' </summary>
        Public Sub Fire(sender As Object, e As EventArgs, workItem As WorkItem, scope As PublicationScope)
            workItem.EventBroker.Fire(_name, sender, e)
        End Sub

    End Class

    ''' <summary>
    ''' The broker of one work item tree. Topics match by exact, case-sensitive string; any number of
    ''' publishers and subscribers per topic; delivery is synchronous, in subscription order.
    ''' Subscribers are held weakly, and an object's wiring can be undone (Items.Remove).
    ''' </summary>
    Friend NotInheritable Class Broker

        Private Const DeclaredMembers As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly
        Private ReadOnly _lock As New Object
        Private ReadOnly _topics As New Dictionary(Of String, List(Of Subscription))(StringComparer.Ordinal)
        Private ReadOnly _wired As New ConditionalWeakTable(Of Object, List(Of Action))
        Private _uiContext As SynchronizationContext
        Private _uiThreadId As Integer

        ''' <summary>
        ''' Wires target's EventPublication events (declared on its class or any base) to the broker
        ''' and registers its EventSubscription methods. An object already wired is left as it is.
        ''' </summary>
        Friend Sub Register(target As Object)
            Dim undo As New List(Of Action)
            SyncLock _lock
                Dim existing As List(Of Action) = Nothing
                If _wired.TryGetValue(target, existing) Then Return
                _wired.Add(target, undo)
            End SyncLock

            Dim seen As New HashSet(Of Tuple(Of Type, Integer))
            Dim level As Type = target.GetType()
            While level IsNot Nothing
                For Each ev As EventInfo In level.GetEvents(DeclaredMembers)
                    For Each publication As EventPublicationAttribute In ev.GetCustomAttributes(GetType(EventPublicationAttribute), False)
                        Dim handler As [Delegate] = [Delegate].CreateDelegate(ev.EventHandlerType, New Publisher(Me, publication.Topic), Publisher.FireMethod)
                        Dim remover As MethodInfo = ev.GetRemoveMethod(True)
                        ev.GetAddMethod(True).Invoke(target, New Object() {handler})
                        undo.Add(Sub() remover.Invoke(target, New Object() {handler}))
                    Next
                Next
                For Each method As MethodInfo In level.GetMethods(DeclaredMembers)
                    ' An override is seen once, at its most derived level, with the base's attribute.
                    Dim root As MethodInfo = method.GetBaseDefinition()
                    If Not seen.Add(Tuple.Create(root.DeclaringType, root.MetadataToken)) Then Continue For
                    For Each subscription As EventSubscriptionAttribute In Attribute.GetCustomAttributes(method, GetType(EventSubscriptionAttribute), True)
                        Dim entry As New Subscription(target, method, subscription.Thread)
                        Dim topic As String = subscription.Topic
                        SyncLock _lock
                            If subscription.Thread = ThreadOption.UserInterface AndAlso _uiContext Is Nothing Then
                                _uiContext = If(TryCast(SynchronizationContext.Current, WindowsFormsSynchronizationContext), New WindowsFormsSynchronizationContext())
                                _uiThreadId = Thread.CurrentThread.ManagedThreadId
                            End If
                            Dim list As List(Of Subscription) = Nothing
                            If Not _topics.TryGetValue(topic, list) Then
                                list = New List(Of Subscription)
                                _topics.Add(topic, list)
                            End If
                            list.Add(entry)
                        End SyncLock
                        undo.Add(Sub() RemoveSubscription(topic, entry))
                    Next
                Next
                level = level.BaseType
            End While
        End Sub

        ''' <summary>Undoes Register: unhooks target's publications and drops its subscriptions.</summary>
        Friend Sub Unregister(target As Object)
            Dim undo As List(Of Action) = Nothing
            SyncLock _lock
                If Not _wired.TryGetValue(target, undo) Then Return
                _wired.Remove(target)
            End SyncLock
            For Each action As Action In undo
                action()
            Next
        End Sub

        ''' <summary>
        ''' Calls every live subscriber of topic with (sender, e) before returning. A UserInterface
        ''' subscriber is called on the UI thread when the raise comes from another thread. A
        ''' subscriber's exception reaches the raiser.
        ''' </summary>
        Friend Sub Fire(topic As String, sender As Object, e As Object)
            Dim targets As Subscription()
            SyncLock _lock
                Dim list As List(Of Subscription) = Nothing
                If Not _topics.TryGetValue(topic, list) Then Return
                list.RemoveAll(Function(s) s.Target Is Nothing)
                targets = list.ToArray()
            End SyncLock
            For Each entry As Subscription In targets
                Dim subscriber As Object = entry.Target
                If subscriber Is Nothing Then Continue For
                Dim failure As ExceptionDispatchInfo = Nothing
                If entry.Thread = ThreadOption.UserInterface AndAlso _uiContext IsNot Nothing AndAlso Thread.CurrentThread.ManagedThreadId <> _uiThreadId Then
                    _uiContext.Send(Sub(state) failure = entry.Invoke(subscriber, sender, e), Nothing)
                Else
                    failure = entry.Invoke(subscriber, sender, e)
                End If
                If failure IsNot Nothing Then failure.Throw()
            Next
        End Sub

        Private Sub RemoveSubscription(topic As String, entry As Subscription)
            SyncLock _lock
                Dim list As List(Of Subscription) = Nothing
                If _topics.TryGetValue(topic, list) Then list.Remove(entry)
            End SyncLock
        End Sub

        ''' <summary>The handler attached to one published event; forwards each raise to the broker.</summary>
        Private NotInheritable Class Publisher
            Friend Shared ReadOnly FireMethod As MethodInfo = GetType(Publisher).GetMethod("Fire")
            Private ReadOnly _broker As Broker
            Private ReadOnly _topic As String

            Friend Sub New(broker As Broker, topic As String)
                _broker = broker
                _topic = topic
            End Sub

            Public Sub Fire(sender As Object, e As Object)
                _broker.Fire(_topic, sender, e)
            End Sub
        End Class

        ''' <summary>A subscriber method, its object (held weakly) and its thread option.</summary>
        Private NotInheritable Class Subscription
            Private ReadOnly _target As WeakReference
            Private ReadOnly _method As MethodInfo
            Friend ReadOnly Thread As ThreadOption

            Friend Sub New(target As Object, method As MethodInfo, thread As ThreadOption)
                _target = New WeakReference(target)
                _method = method
                Me.Thread = thread
            End Sub

            Friend ReadOnly Property Target As Object
                Get
                    Return _target.Target
                End Get
            End Property

            ''' <summary>Calls the method; returns the subscriber's own exception, if any.</summary>
            Friend Function Invoke(subscriber As Object, sender As Object, e As Object) As ExceptionDispatchInfo
                Try
                    _method.Invoke(subscriber, New Object() {sender, e})
                    Return Nothing
                Catch ex As TargetInvocationException
                    Return ExceptionDispatchInfo.Capture(ex.InnerException)
                End Try
            End Function
        End Class

    End Class

End Namespace
