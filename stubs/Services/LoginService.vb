' Stand-in for the login module's service (the sign-in server): answers for the signed-in user
' named in StubData.xml.
Imports TALMEBEX.LoginController.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.Stubs

Namespace TALMEBEX.LoginController.Services

    ''' <summary>
    ''' The signed-in user, read from the data file's Users element.
    ''' </summary>
    Public Class LoginService
        Implements ILoginService

        ''' <summary>One session for the sign-in, shared by every LoginService of the process.</summary>
        Private Shared ReadOnly _sessionId As Guid = Guid.NewGuid()

        Public Sub New()
        End Sub

        Private ReadOnly Property SignedInUser() As XElement
            Get
                Dim users As XElement = StubData.Root.<Users>.First()
                Return users.<User>.First(Function(u) u.@StfpID = users.@SignedIn)
            End Get
        End Property

        ''' <summary>The signed-in user's staff ID.</summary>
        Public Function GetStfpID() As Guid Implements ILoginService.GetStfpID
            Return New Guid(SignedInUser.@StfpID)
        End Function

        ''' <summary>The session ID of this sign-in.</summary>
        Public Function GetSessionID() As Guid Implements ILoginService.GetSessionID
            Return _sessionId
        End Function

        ''' <summary>A new table of every user's staff ID and display name.</summary>
        Public Function GetUserNames() As Dictionary(Of Guid, String) Implements ILoginService.GetUserNames
            Return StubData.Elements("User").ToDictionary(Function(u) New Guid(u.@StfpID), Function(u) u.@Name)
        End Function

        ''' <summary>The signed-in user's local agency and clinic.</summary>
        Public Function GetUserApplicationSetting() As cUserApplicationSetting Implements ILoginService.GetUserApplicationSetting
            Dim user As XElement = SignedInUser
            Return New cUserApplicationSetting With {.LAID = New Guid(user.@LAID), .ClinicID = New Guid(user.@ClinicID)}
        End Function

    End Class

End Namespace
