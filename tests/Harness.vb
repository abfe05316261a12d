Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.Shell
Imports TALMEBEX.Services.Finance.BusinessObjects
Imports TALMEBEX.Services.Finance.FinanceProxyService
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Finance.CaseLoad.Interface.BusinessEntities

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program as the shell joins it: the root work item, the services, the main window and the
''' module; the finance service records what is saved.
''' </summary>
Public Class Harness
    Implements IDisposable, IFinanceProxyService

    Public Shared ReadOnly PatMorgan As New Guid("22222222-0000-0000-0000-000000000001")

    Public ReadOnly RootWorkItem As New WorkItem()
    Public ReadOnly Shell As ShellForm
    Public ReadOnly Saved As New List(Of CaseLoadDataSetEntity)
    Private ReadOnly _finance As IFinanceProxyService

    Public Sub New()
        Shell = ShellApplication.CreateShell(RootWorkItem)
        _finance = RootWorkItem.Services.Get(Of IFinanceProxyService)()
        RootWorkItem.Services.Add(Of IFinanceProxyService)(Me)
        Shell.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks "Caseload" and returns the screen it opens.</summary>
    Public Function OpenCaseload() As Form
        Shell.MainToolStrip.Items("Caseload").PerformClick()
        Application.DoEvents()
        Return DirectCast(Shell.MainWorkspace.Controls(0), Form)
    End Function

    Public Shared Function Find(Of T As System.Windows.Forms.Control)(ByVal parent As System.Windows.Forms.Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    Public Shared Function Navigator(ByVal view As Form) As NavigatorUserControl
        Return view.Controls.OfType(Of NavigatorUserControl)().Single()
    End Function

    ''' <summary>Clicks the navigator's button with that text (Add, Edit, Delete, &lt;, &gt;).</summary>
    Public Shared Sub Click(ByVal view As Form, ByVal text As String)
        Navigator(view).Controls.OfType(Of Button)().Single(Function(b) b.Text = text).PerformClick()
        Application.DoEvents()
    End Sub

    Public Shared Function Current(ByVal view As Form) As cCaseload
        Return DirectCast(Navigator(view).BindingSource.Current, cCaseload)
    End Function

    ''' <summary>Types the text into the grid cell as the user does, and leaves the cell.</summary>
    Public Shared Sub Type(ByVal view As Form, ByVal row As Integer, ByVal column As String, ByVal text As String)
        Dim grid As DataGridView = Find(Of DataGridView)(view, "grdCaseLoad")
        grid.CurrentCell = grid.Rows(row).Cells(column)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        grid.EndEdit()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs the action and answers each message box it shows with the next answer; returns the
    ''' texts shown.
    ''' </summary>
    Public Shared Function Answer(ByVal action As Action, ByVal ParamArray answers() As DialogResult) As List(Of String)
        Dim shown As New List(Of String)
        Dim timer As New Timer() With {.Interval = 20}
        AddHandler timer.Tick, Sub()
                                   For Each box As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                       If box.GetType().Name = "MessageBoxForm" AndAlso box.Visible Then
                                           ' Mono keeps the message in a field of its message box form.
                                           shown.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
                                           box.DialogResult = answers(shown.Count - 1)
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return shown
    End Function

    Public Function GetCaseLoad() As CaseLoadDataSetEntity Implements IFinanceProxyService.GetCaseLoad
        Return _finance.GetCaseLoad()
    End Function

    Public Sub SaveCaseLoad(ByVal caseLoad As CaseLoadDataSetEntity) Implements IFinanceProxyService.SaveCaseLoad
        Saved.Add(caseLoad)
        _finance.SaveCaseLoad(caseLoad)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Shell.Dispose()
    End Sub

End Class
