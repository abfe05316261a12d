' Stand-in for the event broker of the Composite UI Application Block: topics joined by name
' between public methods marked EventSubscription and public events marked EventPublication.
Imports System.Reflection
Imports System.Threading

Namespace Microsoft.Practices.CompositeUI.EventBroker

    ''' <summary>
    ''' Lacks the library's Background option, so a subscription here runs either on the publishing
    ''' thread or through the captured UI context.
    ''' </summary>
    Public Enum ThreadOption
        Publisher
        UserInterface
    End Enum

    ''' <summary>
    ''' Only Global exists here; the library also offers WorkItem and Descendants scopes.
    ''' </summary>
    Public Enum PublicationScope
        [Global]
    End Enum

    <AttributeUsage(AttributeTargets.Method)> _
    Public Class EventSubscriptionAttribute
        Inherits Attribute

        Private _topic As String
        Private _thread As ThreadOption = ThreadOption.Publisher

        Public Sub New(ByVal topic As String)
            _topic = topic
        End Sub

        Public ReadOnly Property Topic() As String
            Get
                Return _topic
            End Get
        End Property

        Public Property Thread() As ThreadOption
            Get
                Return _thread
            End Get
            Set(ByVal value As ThreadOption)
                _thread = value
            End Set
        End Property

    End Class

    <AttributeUsage(AttributeTargets.Event)> _
    Public Class EventPublicationAttribute
        Inherits Attribute

        Private _topic As String
        ''' <summary>
        ''' Stored but never read: every publication here reaches all subscribers of its topic in
        ''' the whole tree, whatever scope is given.
        ''' </summary>
        Private _scope As PublicationScope

        Public Sub New(ByVal topic As String, ByVal scope As PublicationScope)
            _topic = topic
            _scope = scope
        End Sub

        Public ReadOnly Property Topic() As String
            Get
                Return _topic
            End Get
        End Property

    End Class

    ''' <summary>
    ''' One broker serves a root work item and all its descendants, so a Global publication
    ''' reaches the subscribers of its topic in every work item.
    ''' </summary>
    Friend Class Broker

        Private Class Subscription
            Public Target As Object
            Public Method As MethodInfo
            Public Thread As ThreadOption
            Public OwnerThread As Thread
            Public Context As SynchronizationContext
        End Class

        Private ReadOnly _subscriptions As New Dictionary(Of String, List(Of Subscription))
        Private ReadOnly _publications As New List(Of KeyValuePair(Of Object, KeyValuePair(Of EventInfo, [Delegate])))

        ''' <summary>
        ''' Joins the public subscriptions and publications of the object.
        ''' </summary>
        Public Sub Register(ByVal target As Object)
            For Each method As MethodInfo In target.GetType().GetMethods(BindingFlags.Public Or BindingFlags.Instance)
                For Each attr As EventSubscriptionAttribute In method.GetCustomAttributes(GetType(EventSubscriptionAttribute), True)
                    Dim s As New Subscription()
                    s.Target = target
                    s.Method = method
                    s.Thread = attr.Thread
                    s.OwnerThread = System.Threading.Thread.CurrentThread
                    s.Context = SynchronizationContext.Current
                    If Not _subscriptions.ContainsKey(attr.Topic) Then _subscriptions.Add(attr.Topic, New List(Of Subscription))
                    _subscriptions(attr.Topic).Add(s)
                Next
            Next
            For Each ev As EventInfo In target.GetType().GetEvents(BindingFlags.Public Or BindingFlags.Instance)
                For Each attr As EventPublicationAttribute In ev.GetCustomAttributes(GetType(EventPublicationAttribute), True)
                    Dim handler As [Delegate] = New Publisher(Me, attr.Topic).CreateHandler(ev.EventHandlerType)
                    ev.AddEventHandler(target, handler)
                    _publications.Add(New KeyValuePair(Of Object, KeyValuePair(Of EventInfo, [Delegate]))(target, New KeyValuePair(Of EventInfo, [Delegate])(ev, handler)))
                Next
            Next
        End Sub

        ''' <summary>
        ''' Drops the object's subscriptions and detaches the broker from its events.
        ''' </summary>
        Public Sub Unregister(ByVal target As Object)
            For Each list As List(Of Subscription) In _subscriptions.Values
                list.RemoveAll(Function(s) s.Target Is target)
            Next
            For Each pub In _publications.FindAll(Function(p) p.Key Is target)
                pub.Value.Key.RemoveEventHandler(target, pub.Value.Value)
                _publications.Remove(pub)
            Next
        End Sub

        Public Sub Fire(ByVal topic As String, ByVal sender As Object, ByVal e As System.EventArgs)
            If Not _subscriptions.ContainsKey(topic) Then Return
            For Each s As Subscription In _subscriptions(topic).ToArray()
                Dim args() As Object = {sender, e}
                Dim subscription As Subscription = s
                If s.Thread = ThreadOption.UserInterface AndAlso s.Context IsNot Nothing AndAlso _
                   s.OwnerThread IsNot System.Threading.Thread.CurrentThread Then
                    s.Context.Send(Sub(state) subscription.Method.Invoke(subscription.Target, args), Nothing)
                Else
                    Try
                        s.Method.Invoke(s.Target, args)
                    Catch ex As TargetInvocationException
                        ' The first subscriber's exception is rethrown and the later subscribers
                        ' are skipped, whereas the library runs every subscriber and gathers their
                        ' exceptions into one EventTopicException.
                        Throw ex.InnerException
                    End Try
                End If
            Next
        End Sub

        ''' <summary>
        ''' The handler that the broker attaches to a published event: it fires the topic.
        ''' </summary>
        Private Class Publisher
            Private ReadOnly _broker As Broker
            Private ReadOnly _topic As String

            Public Sub New(ByVal broker As Broker, ByVal topic As String)
                _broker = broker
                _topic = topic
            End Sub

            Public Sub OnEvent(ByVal sender As Object, ByVal e As System.EventArgs)
                _broker.Fire(_topic, sender, e)
            End Sub

            Public Function CreateHandler(ByVal handlerType As Type) As [Delegate]
                Return [Delegate].CreateDelegate(handlerType, Me, GetType(Publisher).GetMethod("OnEvent"))
            End Function
        End Class

    End Class

End Namespace
