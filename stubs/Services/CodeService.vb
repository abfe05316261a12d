' Stand-in for the code module's service; the Caseload module calls none of its members.
Imports TALMEBEX.CodeController.Interface.Services

Namespace TALMEBEX.Stubs

    ''' <summary>
    ''' The code service, registered so that the presenter's dependency is met.
    ''' </summary>
    Public Class CodeService
        Implements ICodeService
    End Class

End Namespace
