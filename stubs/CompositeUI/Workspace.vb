' Stand-in for the Windows Forms workspaces of the Composite UI Application Block.
Imports System.Windows.Forms

Namespace Microsoft.Practices.CompositeUI.SmartParts

    Public Interface IWorkspace
        Sub Show(ByVal smartPart As Object)
        Sub Close(ByVal smartPart As Object)
    End Interface

End Namespace

Namespace Microsoft.Practices.CompositeUI.WinForms

    ''' <summary>
    ''' Shows smart parts stacked like a deck of cards: the last one shown fills the workspace on
    ''' top; closing one shows the one beneath.
    ''' </summary>
    Public Class DeckWorkspace
        Inherits Panel
        Implements SmartParts.IWorkspace

        Public Overloads Sub Show(ByVal smartPart As Object) Implements SmartParts.IWorkspace.Show
            Dim control As Control = DirectCast(smartPart, Control)
            control.Dock = DockStyle.Fill
            Controls.Add(control)
            control.Show()
            control.BringToFront()
        End Sub

        Public Sub Close(ByVal smartPart As Object) Implements SmartParts.IWorkspace.Close
            Controls.Remove(DirectCast(smartPart, Control))
        End Sub

    End Class

End Namespace
