Namespace TALMEBEX.Infrastructure.Control

    ''' <summary>
    ''' The binding that the screens add to their controls.
    ''' </summary>
    Public Class WicBinding
        Inherits System.Windows.Forms.Binding

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String, ByVal formattingEnabled As Boolean)
            MyBase.New(propertyName, dataSource, dataMember, formattingEnabled)
        End Sub

    End Class

End Namespace
