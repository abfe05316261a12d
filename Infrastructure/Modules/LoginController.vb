Imports TALMEBEX.LoginController.Interface.BusinessEntities

Namespace TALMEBEX.LoginController.Interface.Services

    ''' <summary>
    ''' The signed-in user, as the login module serves it.
    ''' </summary>
    Public Interface ILoginService
        Function GetStfpID() As Guid
        Function GetSessionID() As Guid
        Function GetUserNames() As Dictionary(Of Guid, String)
        Function GetUserApplicationSetting() As cUserApplicationSetting
    End Interface

End Namespace

Namespace TALMEBEX.LoginController.Interface.BusinessEntities

    ''' <summary>
    ''' Where the user works: the local agency and clinic.
    ''' </summary>
    Public Class cUserApplicationSetting
        Public Property LAID As Guid
        Public Property ClinicID As Guid
    End Class

End Namespace
