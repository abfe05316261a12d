Namespace TALMEBEX.Infrastructure.Interface

    ''' <summary>
    ''' Names under which the shell registers the places that modules extend.
    ''' </summary>
    Public NotInheritable Class UIExtensionSiteNames

        Public Const MainToolbar As String = "MainToolbar"

        Private Sub New()
        End Sub

    End Class

End Namespace
