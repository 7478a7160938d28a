' Stand-in for the Composite UI Application Block's Microsoft.Practices.CompositeUI.EventBroker (not
' served by any registry here): topics by name, their publications and subscriptions.
Imports System.Runtime.ExceptionServices

Namespace Microsoft.Practices.CompositeUI.EventBroker

    Public Enum ThreadOption
        Publisher
        Background
        UserInterface
    End Enum

    Public Enum PublicationScope
        [Global]
        WorkItem
        Descendants
    End Enum

    ''' <summary>
    ''' Marks an event whose raising fires the named topic.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Event)> _
    Public NotInheritable Class EventPublicationAttribute
        Inherits Attribute

        Public Sub New(ByVal topic As String, ByVal scope As PublicationScope)
            Me.Topic = topic
            Me.Scope = scope
        End Sub

        Public ReadOnly Property Topic As String
        Public ReadOnly Property Scope As PublicationScope
    End Class

    ''' <summary>
    ''' Marks a (sender, e) method that is called when the named topic fires.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Method, AllowMultiple:=True)> _
    Public NotInheritable Class EventSubscriptionAttribute
        Inherits Attribute

        Public Sub New(ByVal topic As String)
            Me.Topic = topic
        End Sub

        Public Sub New(ByVal topic As String, ByVal thread As ThreadOption)
            Me.Topic = topic
            Me.Thread = thread
        End Sub

        Public ReadOnly Property Topic As String
        ''' <summary>
        ''' Every subscriber runs on the publisher's thread here; the shell publishes from the UI.
        ''' </summary>
        Public Property Thread As ThreadOption
    End Class

    ''' <summary>
    ''' One topic: firing it calls, in order, the subscribers wired when the firing starts.
    ''' </summary>
    Public Class EventTopic

        Private ReadOnly _subscriptions As New List(Of KeyValuePair(Of Object, MethodInfo))

        Public Sub Fire(ByVal sender As Object, ByVal e As EventArgs)
            For Each subscription As KeyValuePair(Of Object, MethodInfo) In Me._subscriptions.ToList()
                Try
                    subscription.Value.Invoke(subscription.Key, New Object() {sender, e})
                Catch ex As TargetInvocationException
                    ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                End Try
            Next
        End Sub

        Public ReadOnly Property SubscriptionCount() As Integer
            Get
                Return Me._subscriptions.Count
            End Get
        End Property

        Friend Sub AddSubscription(ByVal subscriber As Object, ByVal method As MethodInfo)
            Me._subscriptions.Add(New KeyValuePair(Of Object, MethodInfo)(subscriber, method))
        End Sub

        Friend Sub RemoveSubscriptions(ByVal subscriber As Object)
            Me._subscriptions.RemoveAll(Function(s) s.Key Is subscriber)
        End Sub

    End Class

    ''' <summary>
    ''' The topics by name; a name not seen before gets a new topic.
    ''' </summary>
    Public Class EventTopicCollection
        Implements IEnumerable(Of EventTopic)

        Private ReadOnly _topics As New Dictionary(Of String, EventTopic)

        Default Public ReadOnly Property Item(ByVal topic As String) As EventTopic
            Get
                If Not Me._topics.ContainsKey(topic) Then Me._topics(topic) = New EventTopic()
                Return Me._topics(topic)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of EventTopic) Implements IEnumerable(Of EventTopic).GetEnumerator
            Return Me._topics.Values.GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Me.GetEnumerator()
        End Function

    End Class

End Namespace
