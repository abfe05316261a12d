Imports Microsoft.Practices.EnterpriseLibrary.Validation

Namespace TALMEBEX.Infrastructure.Interface.BusinessEntities

    ''' <summary>
    ''' A validation result whose Message is the code of a stored message and whose Parameters
    ''' fill that message's placeholders.
    ''' </summary>
    Public Class WICValidationResult
        Inherits ValidationResult

        Private ReadOnly _parameters() As Object

        Public Sub New(ByVal messageCode As Integer, ByVal target As Object, ByVal key As String, ByVal ParamArray parameters() As Object)
            MyBase.New(messageCode.ToString(), target, key)
            _parameters = parameters
        End Sub

        Public ReadOnly Property Parameters() As Object()
            Get
                Return _parameters
            End Get
        End Property

    End Class

End Namespace
