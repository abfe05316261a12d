Namespace TALMEBEX.Infrastructure.Control

    ''' <summary>
    ''' What a text box accepts from the keyboard.
    ''' </summary>
    Public Enum AcceptedType
        Numeric
        AlphaNumeric
    End Enum

End Namespace
