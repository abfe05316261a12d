' Stand-in for the system parameter module's service; the Caseload module calls none of its
' members.
Imports TALMEBEX.SystemParameterController.Interface.Services

Namespace TALMEBEX.Stubs

    ''' <summary>
    ''' The system parameter service, registered so that the presenter's dependency is met.
    ''' </summary>
    Public Class SystemParameterService
        Implements ISystemParameterService
    End Class

End Namespace
