Namespace TALMEBEX.Infrastructure.Interface

    ''' <summary>
    ''' Carries one value with an event; a subscriber may set Data to answer the publisher.
    ''' </summary>
    Public Class EventArgs(Of T)
        Inherits System.EventArgs

        Private _data As T

        Public Sub New(ByVal data As T)
            _data = data
        End Sub

        Public Property Data() As T
            Get
                Return _data
            End Get
            Set(ByVal value As T)
                _data = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries two values with an event.
    ''' </summary>
    Public Class EventArgs(Of T1, T2)
        Inherits System.EventArgs

        Private ReadOnly _first As T1
        Private ReadOnly _second As T2

        Public Sub New(ByVal first As T1, ByVal second As T2)
            _first = first
            _second = second
        End Sub

        Public ReadOnly Property First() As T1
            Get
                Return _first
            End Get
        End Property

        Public ReadOnly Property Second() As T2
            Get
                Return _second
            End Get
        End Property

    End Class

End Namespace
