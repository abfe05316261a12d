Namespace TALMEBEX.Infrastructure.Interface

    ''' <summary>
    ''' What the user may do on one screen (security unit).
    ''' </summary>
    Public Interface IUnitAccess
        ReadOnly Property CanAdd() As Boolean
        ReadOnly Property CanEdit() As Boolean
        ReadOnly Property CanDelete() As Boolean
    End Interface

End Namespace
