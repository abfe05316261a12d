Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities

Namespace TALMEBEX.ErrorMessageController.Interface.Services

    Public Interface IErrorMessageService
        ''' <summary>
        ''' Returns a new copy of the stored message with that number.
        ''' </summary>
        Function GetErrorMessage(ByVal errorNr As Integer) As cErrorMessage
    End Interface

End Namespace

Namespace TALMEBEX.ErrorMessageController.Interface.BusinessEntities

    Public Class cErrorMessage
        Public Property ErrorNr As Integer
        Public Property PublicErrorDc As String
    End Class

End Namespace
