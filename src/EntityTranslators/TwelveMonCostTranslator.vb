' Converts twelve-month cost records between the business entity cTwelveMonCost and the finance
' service object TwelveMonCost. BusinessToService sends the isNew and isChanged flags together
' with La_id and TwelveMonthCost. ServiceToBusiness loads those two values back, each paired with
' an OriginalValues entry named after its property. Because no audit stamping happens here, the
' staff id and name map are used only by GetStfpID and GetUserName.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Finance.CaseLoad.Interface.BusinessEntities
Imports TALMEBEX.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services

Namespace EntityTranslators

    Public Class TwelveMonCostTranslator
        Inherits EntityMapperTranslator(Of cTwelveMonCost, TALMEBEX.Services.Finance.BusinessObjects.TwelveMonCost)

        ''' <summary>
        ''' Staff id used by GetStfpID. When left empty by the parameterless constructor, the login
        ''' service supplies it on demand.
        ''' </summary>
        Private _stfpId As System.Guid
        ''' <summary>
        ''' Cached user id to name map. GetUserName loads it on first use if the constructor passed
        ''' Nothing.
        ''' </summary>
        Private _users As Dictionary(Of Guid, String)

        Public Sub New()
            MyBase.New()
        End Sub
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
        ''' Returns the stored staff id when it is not empty. Otherwise it asks a newly built
        ''' LoginService each time, since the result is not saved back into _stfpId.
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
        ''' Returns an empty string when the id is not in the map. If loading yields Nothing, the
        ''' map stays Nothing and the next call tries again.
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

        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cTwelveMonCost) As TALMEBEX.Services.Finance.BusinessObjects.TwelveMonCost
            Dim result As TALMEBEX.Services.Finance.BusinessObjects.TwelveMonCost

            result = New TALMEBEX.Services.Finance.BusinessObjects.TwelveMonCost
            result.isNew = value.isNew
            result.isChanged = value.isChanged

            result.La_id = value.La_id
            result.TwelveMonthCost = value.TwelveMonthCost
            Return result

        End Function

        ''' <summary>
        ''' Only data values are copied in, so isNew and isChanged on the returned entity keep their
        ''' defaults.
        ''' </summary>
        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TALMEBEX.Services.Finance.BusinessObjects.TwelveMonCost) As cTwelveMonCost
            Dim result As cTwelveMonCost

            result = New cTwelveMonCost
            ' Clearing first means OriginalValues ends with exactly the two entries added below.
            result.OriginalValues.Clear()
            result.La_id = value.La_id
            result.OriginalValues.Add("La_id", value.La_id)
            result.TwelveMonthCost = value.TwelveMonthCost
            result.OriginalValues.Add("TwelveMonthCost", value.TwelveMonthCost)
            Return result

        End Function

    End Class

End Namespace
