' Stand-in for the work item of the Composite UI Application Block: services, child work items,
' smart parts, workspaces and tool strips, and the builder that injects them. Only the members
' that this program calls.
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.ObjectBuilder

Namespace Microsoft.Practices.CompositeUI

    Public Class WorkItem

        Private _parent As WorkItem
        Private ReadOnly _broker As New Broker()
        Private ReadOnly _services As ServiceCollection
        Private ReadOnly _workItems As ManagedObjectCollection(Of WorkItem)
        Private ReadOnly _smartParts As ManagedObjectCollection(Of Object)
        Private ReadOnly _items As ManagedObjectCollection(Of Object)
        Private ReadOnly _workspaces As New WorkspaceCollection(Me)
        Private ReadOnly _uiExtensionSites As New UIExtensionSiteCollection(Me)

        Public Sub New()
            _services = New ServiceCollection(Me)
            _workItems = New ManagedObjectCollection(Of WorkItem)(Me)
            _smartParts = New ManagedObjectCollection(Of Object)(Me)
            _items = New ManagedObjectCollection(Of Object)(Me)
        End Sub

        Public ReadOnly Property Parent() As WorkItem
            Get
                Return _parent
            End Get
        End Property

        Public ReadOnly Property Services() As ServiceCollection
            Get
                Return _services
            End Get
        End Property

        Public ReadOnly Property WorkItems() As ManagedObjectCollection(Of WorkItem)
            Get
                Return _workItems
            End Get
        End Property

        Public ReadOnly Property SmartParts() As ManagedObjectCollection(Of Object)
            Get
                Return _smartParts
            End Get
        End Property

        Public ReadOnly Property Items() As ManagedObjectCollection(Of Object)
            Get
                Return _items
            End Get
        End Property

        Public ReadOnly Property Workspaces() As WorkspaceCollection
            Get
                Return _workspaces
            End Get
        End Property

        Public ReadOnly Property UIExtensionSites() As UIExtensionSiteCollection
            Get
                Return _uiExtensionSites
            End Get
        End Property

        ''' <summary>
        ''' The root work item's broker serves the whole tree.
        ''' </summary>
        Friend ReadOnly Property Broker() As Broker
            Get
                If _parent Is Nothing Then Return _broker
                Return _parent.Broker
            End Get
        End Property

        ''' <summary>
        ''' Creates an object through the constructor marked InjectionConstructor, else the only
        ''' public one, with its ServiceDependency and CreateNew parameters filled, then builds
        ''' it up.
        ''' </summary>
        Friend Function Build(ByVal type As Type) As Object
            Dim constructors() As ConstructorInfo = type.GetConstructors()
            Dim constructor As ConstructorInfo = Array.Find(constructors, Function(c) c.IsDefined(GetType(InjectionConstructorAttribute), False))
            If constructor Is Nothing Then
                If constructors.Length = 1 Then
                    constructor = constructors(0)
                Else
                    constructor = type.GetConstructor(Type.EmptyTypes)
                End If
            End If
            If constructor Is Nothing Then
                Throw New InvalidOperationException("No constructor of " & type.FullName & " can be used to build it.")
            End If
            Dim parameters() As ParameterInfo = constructor.GetParameters()
            Dim args(parameters.Length - 1) As Object
            For index As Integer = 0 To parameters.Length - 1
                args(index) = Resolve(parameters(index), parameters(index).ParameterType)
            Next
            Dim result As Object
            Try
                result = constructor.Invoke(args)
            Catch ex As TargetInvocationException
                Throw ex.InnerException
            End Try
            BuildUp(result)
            Return result
        End Function

        ''' <summary>
        ''' Fills the public ServiceDependency and CreateNew properties and joins the object's
        ''' event subscriptions and publications.
        ''' </summary>
        Friend Sub BuildUp(ByVal item As Object)
            For Each prop As PropertyInfo In item.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                If prop.CanWrite Then
                    Dim value As Object = Resolve(prop, prop.PropertyType)
                    If value IsNot Nothing Then prop.SetValue(item, value, Nothing)
                End If
            Next
            Broker.Register(item)
        End Sub

        Friend Sub TearDown(ByVal item As Object)
            Broker.Unregister(item)
        End Sub

        Private Function Resolve(ByVal member As ICustomAttributeProvider, ByVal type As Type) As Object
            If member.IsDefined(GetType(ServiceDependencyAttribute), False) Then
                If type.IsAssignableFrom(GetType(WorkItem)) Then Return Me
                Return Services.Get(type, True)
            End If
            If member.IsDefined(GetType(CreateNewAttribute), False) Then
                Return Items.AddNew(type)
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Looks the key up in the dictionary that select gives for this work item, then for each
        ''' parent in turn.
        ''' </summary>
        Friend Function Lookup(Of TKey, TValue)(ByVal [select] As Func(Of WorkItem, Dictionary(Of TKey, TValue)), ByVal key As TKey, ByRef value As TValue) As Boolean
            Dim workItem As WorkItem = Me
            While workItem IsNot Nothing
                If [select](workItem).TryGetValue(key, value) Then Return True
                workItem = workItem.Parent
            End While
            Return False
        End Function

        Friend Sub SetParent(ByVal parent As WorkItem)
            _parent = parent
        End Sub

    End Class

    ''' <summary>
    ''' The services of a work item; a lookup that misses goes on through the parent work items.
    ''' </summary>
    Public Class ServiceCollection

        Private ReadOnly _owner As WorkItem
        Private ReadOnly _services As New Dictionary(Of Type, Object)

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

        Public Sub Add(Of TService)(ByVal service As TService)
            _services(GetType(TService)) = service
        End Sub

        Public Function [Get](Of TService)() As TService
            Return [Get](Of TService)(False)
        End Function

        Public Function [Get](Of TService)(ByVal ensureExists As Boolean) As TService
            Return DirectCast([Get](GetType(TService), ensureExists), TService)
        End Function

        ''' <summary>
        ''' Returns Nothing for a missing service, or throws naming its type when ensureExists
        ''' is True.
        ''' </summary>
        Public Function [Get](ByVal serviceType As Type, ByVal ensureExists As Boolean) As Object
            Dim service As Object = Nothing
            If _owner.Lookup(Function(w) w.Services._services, serviceType, service) Then Return service
            If ensureExists Then
                Throw New ServiceMissingException("The service " & serviceType.FullName & " is not registered.")
            End If
            Return Nothing
        End Function

    End Class

    Public Class ServiceMissingException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

    End Class

    ''' <summary>
    ''' Objects that a work item holds. AddNew builds them; Remove forgets an object and drops its
    ''' event subscriptions.
    ''' </summary>
    Public Class ManagedObjectCollection(Of TItem)

        Private ReadOnly _owner As WorkItem
        Private ReadOnly _items As New List(Of TItem)

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

        Public Function AddNew(Of TTypeToBuild As TItem)() As TTypeToBuild
            Return DirectCast(AddNew(GetType(TTypeToBuild)), TTypeToBuild)
        End Function

        Public Function AddNew(ByVal typeToBuild As Type) As TItem
            Dim item As TItem
            If GetType(WorkItem).IsAssignableFrom(typeToBuild) Then
                ' A child work item gets its parent before it is built up, so its lookups reach
                ' the parent's services.
                Dim child As WorkItem = DirectCast(Activator.CreateInstance(typeToBuild), WorkItem)
                child.SetParent(_owner)
                _owner.BuildUp(child)
                item = DirectCast(DirectCast(child, Object), TItem)
            Else
                item = DirectCast(_owner.Build(typeToBuild), TItem)
            End If
            _items.Add(item)
            Return item
        End Function

        Public Sub Remove(ByVal item As TItem)
            If _items.Remove(item) Then _owner.TearDown(item)
        End Sub

    End Class

    ''' <summary>
    ''' Named workspaces; a lookup that misses goes on through the parent work items.
    ''' </summary>
    Public Class WorkspaceCollection

        Private ReadOnly _owner As WorkItem
        Private ReadOnly _workspaces As New Dictionary(Of String, IWorkspace)

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

        Public Sub Add(ByVal workspace As IWorkspace, ByVal name As String)
            _workspaces(name) = workspace
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As IWorkspace
            Get
                Dim workspace As IWorkspace = Nothing
                If _owner.Lookup(Function(w) w.Workspaces._workspaces, name, workspace) Then Return workspace
                Throw New KeyNotFoundException("No workspace is named " & name & ".")
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Named tool strips where commands are put; a lookup that misses goes on through the parent
    ''' work items.
    ''' </summary>
    Public Class UIExtensionSiteCollection

        Private ReadOnly _owner As WorkItem
        Private ReadOnly _sites As New Dictionary(Of String, ToolStrip)

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

        Public Sub RegisterSite(ByVal siteName As String, ByVal site As ToolStrip)
            _sites(siteName) = site
        End Sub

        Default Public ReadOnly Property Item(ByVal siteName As String) As ToolStripItemCollection
            Get
                Dim site As ToolStrip = Nothing
                If _owner.Lookup(Function(w) w.UIExtensionSites._sites, siteName, site) Then Return site.Items
                Throw New KeyNotFoundException("No UI extension site is named " & siteName & ".")
            End Get
        End Property

    End Class

End Namespace
