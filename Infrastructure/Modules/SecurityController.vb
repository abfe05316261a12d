Imports TALMEBEX.Infrastructure.Interface

Namespace TALMEBEX.SecurityController.Interface.Services

    Public Interface ISecurityService
        ''' <summary>
        ''' Returns what the user may do on the view at the agency and clinic, or Nothing where no
        ''' permission is recorded.
        ''' </summary>
        Function GetUnitPermission(ByVal viewName As String, ByVal laId As Guid, ByVal clinicId As Guid) As IUnitAccess
    End Interface

End Namespace
