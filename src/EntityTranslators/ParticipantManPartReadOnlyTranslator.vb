' Converts read-only participant rows between the business entity cParticipantManPartReadOnly and
' the finance service object ParticipantManPartReadOnly. The rows are keyed by LA_ID and carry
' twelve category values plus AvgManPart. BusinessToService passes on the isNew and isChanged
' flags with all thirteen values. ServiceToBusiness copies the same thirteen back and records each
' in OriginalValues. Neither direction stamps audit data, so the staff id and user map are read
' only by the private helpers GetStfpID and GetUserName.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Finance.CaseLoad.Interface.BusinessEntities
Imports TALMEBEX.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services

Namespace EntityTranslators

    Public Class ParticipantManPartReadOnlyTranslator
        Inherits EntityMapperTranslator(Of cParticipantManPartReadOnly, TALMEBEX.Services.Finance.BusinessObjects.ParticipantManPartReadOnly)

        ''' <summary>
        ''' Staff id from the constructor or StfpID. When empty, GetStfpID falls back to the login
        ''' service.
        ''' </summary>
        Private _stfpId As System.Guid
        ''' <summary>
        ''' Lazily loaded user id to name map. GetUserName fills it on first use when the
        ''' constructor received Nothing.
        ''' </summary>
        Private _users As Dictionary(Of Guid, String)

        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' With a non-empty stfpId and a non-Nothing users map, neither helper needs to create a
        ''' LoginService.
        ''' </summary>
        Public Sub New(ByVal stfpId As System.Guid, ByVal users As Dictionary(Of Guid, String))
            MyBase.New()
            _stfpId = stfpId
            _users = users
        End Sub

        Public Overridable Property StfpID() As System.Guid
            Get
                Return _stfpId
            End Get
            Set(ByVal value As System.Guid)
                _stfpId = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the stored staff id unless it is empty, in which case it builds a LoginService
        ''' and returns its id on every such call without storing it.
        ''' </summary>
        Private Function GetStfpID() As Guid
            Dim result As Guid = Guid.Empty

            If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
                Dim loginService As ILoginService = New LoginService()
                result = loginService.GetStfpID()
            Else
                result = _stfpId
            End If

            Return result
        End Function

        ''' <summary>
        ''' Looks the id up in the cached map and returns an empty string when the map is missing or
        ''' lacks the key. A map that fails to load is retried on the next call.
        ''' </summary>
        Private Function GetUserName(ByVal id As Guid) As String
            Dim result As String = String.Empty

            If _users Is Nothing Then
                Dim loginservice As ILoginService = New LoginService()
                _users = loginService.GetUserNames()
            End If

            If Not _users Is Nothing AndAlso _users.ContainsKey(id) Then
                result = _users.Item(id)
            End If

            Return result
        End Function

        ''' <summary>
        ''' Copies the two flags and the thirteen values one to one. Nothing is computed or stamped,
        ''' so the service object mirrors the entity exactly.
        ''' </summary>
        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cParticipantManPartReadOnly) As TALMEBEX.Services.Finance.BusinessObjects.ParticipantManPartReadOnly
            Dim result As TALMEBEX.Services.Finance.BusinessObjects.ParticipantManPartReadOnly

            result = New TALMEBEX.Services.Finance.BusinessObjects.ParticipantManPartReadOnly
            result.isNew = value.isNew
            result.isChanged = value.isChanged

            result.LA_ID = value.LA_ID
            result.WomanFullyBF = value.WomanFullyBF
            result.WomanWithFBPartBF = value.WomanWithFBPartBF
            result.WomanWithoutFBPartBF = value.WomanWithoutFBPartBF
            result.WomanPregnant = value.WomanPregnant
            result.Womanpostpartum = value.Womanpostpartum
            result.childnonspecial = value.childnonspecial
            result.childspecial = value.childspecial
            result.infantexclbreastfed = value.infantexclbreastfed
            result.infantexclbfcomp = value.infantexclbfcomp
            result.infantformula = value.infantformula
            result.infantnotexclbf = value.infantnotexclbf
            result.AvgManPart = value.AvgManPart
            Return result

        End Function

        ''' <summary>
        ''' The returned entity's flags are left at their defaults because only data values are
        ''' copied in.
        ''' </summary>
        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TALMEBEX.Services.Finance.BusinessObjects.ParticipantManPartReadOnly) As cParticipantManPartReadOnly
            Dim result As cParticipantManPartReadOnly

            result = New cParticipantManPartReadOnly
            ' Clearing first means OriginalValues holds exactly the thirteen entries added below.
            result.OriginalValues.Clear()
            result.LA_ID = value.LA_ID
            ' Keys are literal strings spelled like the property names, including lowercase ones
            ' such as childnonspecial. Renaming a property therefore leaves its key unchanged
            ' unless the string is edited too.
            result.OriginalValues.Add("LA_ID", value.LA_ID)
            result.WomanFullyBF = value.WomanFullyBF
            result.OriginalValues.Add("WomanFullyBF", value.WomanFullyBF)
            result.WomanWithFBPartBF = value.WomanWithFBPartBF
            result.OriginalValues.Add("WomanWithFBPartBF", value.WomanWithFBPartBF)
            result.WomanWithoutFBPartBF = value.WomanWithoutFBPartBF
            result.OriginalValues.Add("WomanWithoutFBPartBF", value.WomanWithoutFBPartBF)
            result.WomanPregnant = value.WomanPregnant
            result.OriginalValues.Add("WomanPregnant", value.WomanPregnant)
            result.Womanpostpartum = value.Womanpostpartum
            result.OriginalValues.Add("Womanpostpartum", value.Womanpostpartum)
            result.childnonspecial = value.childnonspecial
            result.OriginalValues.Add("childnonspecial", value.childnonspecial)
            result.childspecial = value.childspecial
            result.OriginalValues.Add("childspecial", value.childspecial)
            result.infantexclbreastfed = value.infantexclbreastfed
            result.OriginalValues.Add("infantexclbreastfed", value.infantexclbreastfed)
            result.infantexclbfcomp = value.infantexclbfcomp
            result.OriginalValues.Add("infantexclbfcomp", value.infantexclbfcomp)
            result.infantformula = value.infantformula
            result.OriginalValues.Add("infantformula", value.infantformula)
            result.infantnotexclbf = value.infantnotexclbf
            result.OriginalValues.Add("infantnotexclbf", value.infantnotexclbf)
            result.AvgManPart = value.AvgManPart
            result.OriginalValues.Add("AvgManPart", value.AvgManPart)
            Return result

        End Function

    End Class

End Namespace
