Namespace TALMEBEX.CodeController.Interface.Services

    ''' <summary>
    ''' Empty contracts; the shell registers a service under each of these types.
    ''' </summary>
    Public Interface ICodeService
    End Interface

End Namespace

Namespace TALMEBEX.SystemParameterController.Interface.Services

    Public Interface ISystemParameterService
    End Interface

End Namespace
