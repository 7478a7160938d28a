' Stand-in for the Composite UI Application Block's Microsoft.Practices.CompositeUI (not served by any
' registry here): the WorkItem with its services, state, objects, workspaces, commands and topics.
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.ObjectBuilder

Namespace Microsoft.Practices.CompositeUI

    ''' <summary>
    ''' Marks a constructor parameter or a property that is filled from the WorkItem's services.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Parameter Or AttributeTargets.Property)> _
    Public NotInheritable Class ServiceDependencyAttribute
        Inherits Attribute
    End Class

    ''' <summary>
    ''' A container of services, state and the objects built in it. Building an object injects its
    ''' dependencies and wires its published events and its subscriptions to the topics; removing it
    ''' unwires it.
    ''' </summary>
    Public Class WorkItem

        Private ReadOnly _services As New ServiceCollection()
        Private ReadOnly _state As New State()
        Private ReadOnly _items As ManagedObjectCollection
        Private ReadOnly _smartParts As ManagedObjectCollection
        Private ReadOnly _workspaces As New WorkspaceCollection()
        Private ReadOnly _commands As New CommandCollection()
        Private ReadOnly _eventTopics As New EventTopicCollection()
        Private ReadOnly _publications As New List(Of KeyValuePair(Of Object, Action))

        Public Sub New()
            Me._items = New ManagedObjectCollection(Me)
            Me._smartParts = New ManagedObjectCollection(Me)
        End Sub

        Public ReadOnly Property Services() As ServiceCollection
            Get
                Return Me._services
            End Get
        End Property

        Public ReadOnly Property State() As State
            Get
                Return Me._state
            End Get
        End Property

        Public ReadOnly Property Items() As ManagedObjectCollection
            Get
                Return Me._items
            End Get
        End Property

        Public ReadOnly Property SmartParts() As ManagedObjectCollection
            Get
                Return Me._smartParts
            End Get
        End Property

        Public ReadOnly Property Workspaces() As WorkspaceCollection
            Get
                Return Me._workspaces
            End Get
        End Property

        Public ReadOnly Property Commands() As CommandCollection
            Get
                Return Me._commands
            End Get
        End Property

        Public ReadOnly Property EventTopics() As EventTopicCollection
            Get
                Return Me._eventTopics
            End Get
        End Property

#Region "Building and wiring"

        ''' <summary>
        ''' Creates an object through its widest public constructor, then fills its dependencies.
        ''' </summary>
        Friend Function Build(ByVal type As Type) As Object
            Dim ctor As ConstructorInfo = type.GetConstructors().OrderByDescending(Function(c) c.GetParameters().Length).First()
            Dim args As Object() = ctor.GetParameters().Select(Function(p) Me.Resolve(p.ParameterType)).ToArray()
            Dim item As Object = ctor.Invoke(args)
            For Each prop As PropertyInfo In type.GetProperties(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                If prop.IsDefined(GetType(ServiceDependencyAttribute), True) Then
                    prop.SetValue(item, Me.Resolve(prop.PropertyType), Nothing)
                ElseIf prop.IsDefined(GetType(CreateNewAttribute), True) Then
                    prop.SetValue(item, Me._items.AddNew(prop.PropertyType), Nothing)
                End If
            Next
            Return item
        End Function

        Private Function Resolve(ByVal type As Type) As Object
            If type.IsAssignableFrom(GetType(WorkItem)) Then Return Me
            Return Me._services.Get(type, True)
        End Function

        ''' <summary>
        ''' Hooks the object's published events to their topics and adds its (sender, e) methods
        ''' to the topics they subscribe to.
        ''' </summary>
        Friend Sub Wire(ByVal item As Object)
            Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
            For Each evt As EventInfo In item.GetType().GetEvents(flags)
                For Each publication As EventPublicationAttribute In evt.GetCustomAttributes(GetType(EventPublicationAttribute), True)
                    Dim topic As EventTopic = Me._eventTopics(publication.Topic)
                    Dim handler As [Delegate] = [Delegate].CreateDelegate(evt.EventHandlerType, topic, GetType(EventTopic).GetMethod("Fire", New Type() {GetType(Object), GetType(EventArgs)}))
                    evt.GetAddMethod(True).Invoke(item, New Object() {handler})
                    Dim remover As MethodInfo = evt.GetRemoveMethod(True)
                    Me._publications.Add(New KeyValuePair(Of Object, Action)(item, Sub() remover.Invoke(item, New Object() {handler})))
                Next
            Next
            For Each method As MethodInfo In item.GetType().GetMethods(flags)
                If method.GetParameters().Length = 2 Then
                    For Each subscription As EventSubscriptionAttribute In method.GetCustomAttributes(GetType(EventSubscriptionAttribute), True)
                        Me._eventTopics(subscription.Topic).AddSubscription(item, method)
                    Next
                End If
            Next
        End Sub

        Friend Sub Unwire(ByVal item As Object)
            For Each publication As KeyValuePair(Of Object, Action) In Me._publications.Where(Function(p) p.Key Is item).ToList()
                publication.Value.Invoke()
                Me._publications.Remove(publication)
            Next
            For Each topic As EventTopic In Me._eventTopics
                topic.RemoveSubscriptions(item)
            Next
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' The services of a WorkItem, by the type they were added under.
    ''' </summary>
    Public Class ServiceCollection

        Private ReadOnly _services As New Dictionary(Of Type, Object)

        Public Sub Add(Of TService)(ByVal service As TService)
            Me._services(GetType(TService)) = service
        End Sub

        Public Function [Get](Of TService)() As TService
            Return CType(Me.Get(GetType(TService), False), TService)
        End Function

        Public Function [Get](Of TService)(ByVal ensureExists As Boolean) As TService
            Return CType(Me.Get(GetType(TService), ensureExists), TService)
        End Function

        ''' <summary>
        ''' Returns the service, or Nothing; with ensureExists a missing service throws.
        ''' </summary>
        Public Function [Get](ByVal serviceType As Type, ByVal ensureExists As Boolean) As Object
            Dim service As Object = Nothing
            If Not Me._services.TryGetValue(serviceType, service) AndAlso ensureExists Then
                Throw New InvalidOperationException("Service " & serviceType.FullName & " is not available.")
            End If
            Return service
        End Function

    End Class

    ''' <summary>
    ''' Values kept by key for the life of the WorkItem; an absent key reads as Nothing.
    ''' </summary>
    Public Class State

        Private ReadOnly _values As New Dictionary(Of String, Object)

        Default Public Property Item(ByVal key As String) As Object
            Get
                Dim value As Object = Nothing
                Me._values.TryGetValue(key, value)
                Return value
            End Get
            Set(ByVal value As Object)
                Me._values(key) = value
            End Set
        End Property

        Public Sub Remove(ByVal key As String)
            Me._values.Remove(key)
        End Sub

    End Class

    ''' <summary>
    ''' Objects that a WorkItem built or was given; adding wires them, removing unwires them.
    ''' </summary>
    Public Class ManagedObjectCollection
        Implements IEnumerable(Of Object)

        Private ReadOnly _workItem As WorkItem
        Private ReadOnly _items As New List(Of Object)

        Friend Sub New(ByVal workItem As WorkItem)
            Me._workItem = workItem
        End Sub

        Public Function AddNew(Of TItem)() As TItem
            Return CType(Me.AddNew(GetType(TItem)), TItem)
        End Function

        Public Function AddNew(ByVal type As Type) As Object
            Dim item As Object = Me._workItem.Build(type)
            Me.Add(item)
            Return item
        End Function

        Public Sub Add(ByVal item As Object)
            Me._items.Add(item)
            Me._workItem.Wire(item)
        End Sub

        Public Sub Remove(ByVal item As Object)
            If Me._items.Remove(item) Then Me._workItem.Unwire(item)
        End Sub

        Public Function Contains(ByVal item As Object) As Boolean
            Return Me._items.Contains(item)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Object) Implements IEnumerable(Of Object).GetEnumerator
            Return Me._items.ToList().GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Me.GetEnumerator()
        End Function

    End Class

    ''' <summary>
    ''' The named workspaces that views are shown in.
    ''' </summary>
    Public Class WorkspaceCollection
        Implements IEnumerable(Of IWorkspace)

        Private ReadOnly _workspaces As New Dictionary(Of String, IWorkspace)

        Public Sub Add(ByVal workspace As IWorkspace, ByVal name As String)
            Me._workspaces(name) = workspace
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As IWorkspace
            Get
                Return Me._workspaces(name)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of IWorkspace) Implements IEnumerable(Of IWorkspace).GetEnumerator
            Return Me._workspaces.Values.GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Me.GetEnumerator()
        End Function

    End Class

    ''' <summary>
    ''' A command of the shell, such as Save, that a presenter attaches its handler to.
    ''' </summary>
    Public Class Command

        Public Event ExecuteAction As EventHandler

        Public Property Text As String

        Public Sub Execute()
            RaiseEvent ExecuteAction(Me, EventArgs.Empty)
        End Sub

    End Class

    ''' <summary>
    ''' The commands by name; a name not seen before gets a new command.
    ''' </summary>
    Public Class CommandCollection

        Private ReadOnly _commands As New Dictionary(Of String, Command)

        Default Public ReadOnly Property Item(ByVal name As String) As Command
            Get
                If Not Me._commands.ContainsKey(name) Then Me._commands(name) = New Command()
                Return Me._commands(name)
            End Get
        End Property

    End Class

End Namespace

Namespace Microsoft.Practices.CompositeUI.SmartParts

    ''' <summary>
    ''' Marks a view that is shown in a workspace.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class)> _
    Public NotInheritable Class SmartPartAttribute
        Inherits Attribute
    End Class

    ''' <summary>
    ''' A place in the shell that shows views.
    ''' </summary>
    Public Interface IWorkspace
        Sub Show(ByVal smartPart As Object)
        Sub Close(ByVal smartPart As Object)
    End Interface

End Namespace

Namespace Microsoft.Practices.CompositeUI.WinForms

    ''' <summary>
    ''' A workspace that shows its views stacked in one panel, the last shown on top.
    ''' </summary>
    Public Class DeckWorkspace
        Inherits Panel
        Implements IWorkspace

        Public Overloads Sub Show(ByVal smartPart As Object) Implements IWorkspace.Show
            Dim view As Control = DirectCast(smartPart, Control)
            If TypeOf view Is Form Then DirectCast(view, Form).FormBorderStyle = FormBorderStyle.None
            view.Dock = DockStyle.Fill
            Me.Controls.Add(view)
            view.Show()
            view.BringToFront()
        End Sub

        Public Sub Close(ByVal smartPart As Object) Implements IWorkspace.Close
            Me.Controls.Remove(TryCast(smartPart, Control))
        End Sub

    End Class

End Namespace

Namespace Microsoft.Practices.ObjectBuilder

    ''' <summary>
    ''' Marks a property that is filled with a newly built object of its type.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property)> _
    Public NotInheritable Class CreateNewAttribute
        Inherits Attribute
    End Class

End Namespace
