' Stand-in for the error message module's service: serves the messages listed in StubData.xml.
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.Services

Namespace TALMEBEX.Stubs

    ''' <summary>
    ''' The messages of the data file.
    ''' </summary>
    Public Class ErrorMessageService
        Implements IErrorMessageService

        ''' <summary>
        ''' A new message object for that number on every call, or Nothing where none is recorded.
        ''' </summary>
        Public Function GetErrorMessage(ByVal errorNr As Integer) As cErrorMessage Implements IErrorMessageService.GetErrorMessage
            Dim found As XElement = StubData.Elements("Message").FirstOrDefault(Function(e) CInt(e.@ErrorNr) = errorNr)
            If found Is Nothing Then Return Nothing
            Return StubData.Read(Of cErrorMessage)(found)
        End Function

    End Class

End Namespace
