Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.SmartParts

Namespace TALMEBEX.Infrastructure.Interface

    ''' <summary>
    ''' Base of a screen's presenter. The view sets View; the work item injects WorkItem.
    ''' </summary>
    Public MustInherit Class Presenter(Of TView)
        Implements IDisposable

        Private _view As TView
        Private _workItem As WorkItem
        Private _saveTask As ToolStripButton

        <ServiceDependency()> _
        Public Property WorkItem() As WorkItem
            Get
                Return _workItem
            End Get
            Set(ByVal value As WorkItem)
                _workItem = value
            End Set
        End Property

        Public Property View() As TView
            Get
                Return _view
            End Get
            Set(ByVal value As TView)
                _view = value
            End Set
        End Property

        ''' <summary>
        ''' Shows or takes away the shell's message area.
        ''' </summary>
        <EventPublication("SystemMessage", PublicationScope.Global)> _
        Public Event SystemMessage As EventHandler(Of EventArgs(Of Boolean))

        Public Overridable Sub OnViewReady()
        End Sub

        ''' <summary>
        ''' Puts a command with the given text on the shell's tool strip; it runs Save.
        ''' </summary>
        Public Sub AddSaveTask(ByVal name As String, ByVal text As String)
            _saveTask = New ToolStripButton(text)
            _saveTask.Name = name
            AddHandler _saveTask.Click, AddressOf OnSaveTaskClick
            WorkItem.UIExtensionSites(UIExtensionSiteNames.MainToolbar).Add(_saveTask)
        End Sub

        Public Sub RemoveSaveTask()
            If _saveTask IsNot Nothing Then
                WorkItem.UIExtensionSites(UIExtensionSiteNames.MainToolbar).Remove(_saveTask)
                _saveTask.Dispose()
                _saveTask = Nothing
            End If
        End Sub

        Private Sub OnSaveTaskClick(ByVal sender As Object, ByVal e As System.EventArgs)
            Save()
        End Sub

        Public Sub ShowSystemMessage()
            RaiseEvent SystemMessage(Me, New EventArgs(Of Boolean)(True))
        End Sub

        Public Sub RemoveSystemMessage()
            RaiseEvent SystemMessage(Me, New EventArgs(Of Boolean)(False))
        End Sub

        ''' <summary>
        ''' Runs PrepareToClose and closes the view in the workspace that shows it.
        ''' </summary>
        Public Sub CloseView()
            PrepareToClose()
            Dim view As System.Windows.Forms.Control = TryCast(_view, System.Windows.Forms.Control)
            If view IsNot Nothing AndAlso TypeOf view.Parent Is IWorkspace Then
                DirectCast(view.Parent, IWorkspace).Close(view)
            End If
        End Sub

        Protected Overridable Function Save() As Boolean
            Return True
        End Function

        Protected Overridable Sub PrepareToClose()
        End Sub

        ''' <summary>
        ''' Leaves the work item, so the presenter no longer receives its topics.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If _workItem IsNot Nothing Then _workItem.Items.Remove(Me)
        End Sub

    End Class

End Namespace
