Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.WinForms
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities

''' <summary>
''' The main window: a tool strip for the screens' tasks, the workspace "MainWorkspace" and the
''' message area.
''' </summary>
Public Class ShellForm
    Inherits Form

    ''' <summary>
    ''' These are public and read-only so that CreateShell can register them as the workspace and
    ''' the toolbar site.
    ''' </summary>
    Public ReadOnly MainToolStrip As New ToolStrip()
    Public ReadOnly MainWorkspace As New DeckWorkspace()
    ''' <summary>
    ''' It stays hidden until a SystemMessage event arrives with True.
    ''' </summary>
    Public ReadOnly MessageList As New ListBox()

    ''' <summary>
    ''' Global scope: subscribers to "nodeCaseload" and "Close" in any work item receive these
    ''' events.
    ''' </summary>
    <EventPublication("nodeCaseload", PublicationScope.Global)> _
    Public Event ShowCaseload As EventHandler(Of EventArgs(Of String, String))

    <EventPublication("Close", PublicationScope.Global)> _
    Public Event CloseViews As EventHandler(Of EventArgs(Of Boolean))

    Public Sub New()
        Text = "TALMEBEX - Finance"
        ClientSize = New System.Drawing.Size(820, 620)
        MainToolStrip.Items.Add(New ToolStripButton("Caseload", Nothing, AddressOf OnCaseloadClick, "Caseload"))
        MessageList.Dock = DockStyle.Bottom
        MessageList.Height = 70
        ' Shows each bound cErrorMessage by its PublicErrorDc.
        MessageList.DisplayMember = "PublicErrorDc"
        MessageList.Visible = False
        MainWorkspace.Dock = DockStyle.Fill
        ' Docking is laid out from the last-added control backwards. So the tool strip takes the
        ' top and the message list the bottom before the workspace fills the space left over.
        Controls.Add(MainWorkspace)
        Controls.Add(MessageList)
        Controls.Add(MainToolStrip)
    End Sub

    Private Sub OnCaseloadClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The two strings are the event data that nodeCaseload subscribers receive.
        RaiseEvent ShowCaseload(Me, New EventArgs(Of String, String)("Caseload", "CaseLoad"))
    End Sub

    <EventSubscription("ShowMessages", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowMessages(ByVal sender As Object, ByVal e As EventArgs(Of ClientList(Of cErrorMessage)))
        ' The subscription moves this call onto the UI thread, so publishers may raise
        ' ShowMessages from any thread. Binding a new list replaces the one shown.
        MessageList.DataSource = e.Data
    End Sub

    <EventSubscription("SystemMessage", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnSystemMessage(ByVal sender As Object, ByVal e As EventArgs(Of Boolean))
        MessageList.Visible = e.Data
    End Sub

    ''' <summary>
    ''' The open screens may save or keep the window open: it stays open when Data comes back
    ''' False.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        ' Data starts True. Every subscriber shares this same args object, so the last value any
        ' handler writes decides whether the window closes.
        Dim args As New EventArgs(Of Boolean)(True)
        RaiseEvent CloseViews(Me, args)
        e.Cancel = Not args.Data
        ' The base call comes last, so other FormClosing handlers already see the Cancel value set
        ' here.
        MyBase.OnFormClosing(e)
    End Sub

End Class
