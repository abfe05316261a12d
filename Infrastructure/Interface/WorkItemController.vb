Imports Microsoft.Practices.CompositeUI

Namespace TALMEBEX.Infrastructure.Interface

    ''' <summary>
    ''' Base of a module's controller, which its ControlledWorkItem builds and runs.
    ''' </summary>
    Public MustInherit Class WorkItemController

        Private _workItem As WorkItem

        <ServiceDependency()> _
        Public Property WorkItem() As WorkItem
            Get
                Return _workItem
            End Get
            Set(ByVal value As WorkItem)
                _workItem = value
            End Set
        End Property

        Public Overridable Sub Run()
        End Sub

        ''' <summary>
        ''' Builds the view through the work item, so its presenter is created and injected, and
        ''' shows it in the named workspace.
        ''' </summary>
        Protected Function ShowViewInWorkspace(Of TView)(ByVal workspaceName As String) As TView
            Dim view As TView = WorkItem.SmartParts.AddNew(Of TView)()
            WorkItem.Workspaces(workspaceName).Show(view)
            Return view
        End Function

    End Class

    ''' <summary>
    ''' A work item that builds its controller on first use.
    ''' </summary>
    Public Class ControlledWorkItem(Of TController As WorkItemController)
        Inherits WorkItem

        Private _controller As TController

        Public ReadOnly Property Controller() As TController
            Get
                If _controller Is Nothing Then
                    _controller = Items.AddNew(Of TController)()
                End If
                Return _controller
            End Get
        End Property

    End Class

End Namespace
