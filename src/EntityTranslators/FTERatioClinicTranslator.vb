' Converts clinic FTE ratio records between the business entity cFTERatioClinic and the finance
' service object FTERatioClinic. BusinessToService copies the isNew and isChanged flags plus LA_ID
' and FTE outward, and ServiceToBusiness copies LA_ID and FTE back, recording each as an original
' value. The staff id and the user-name map feed the GetStfpID and GetUserName helpers. Those
' helpers fall back to a new LoginService when the constructor left them empty.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Finance.CaseLoad.Interface.BusinessEntities
Imports TALMEBEX.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services

Namespace EntityTranslators

    Public Class FTERatioClinicTranslator
        Inherits EntityMapperTranslator(Of cFTERatioClinic, TALMEBEX.Services.Finance.BusinessObjects.FTERatioClinic)

        ''' <summary>
        ''' Staff id given at construction or through StfpID. An empty Guid makes GetStfpID ask the
        ''' login service instead.
        ''' </summary>
        Private _stfpId As System.Guid
        ''' <summary>
        ''' Map from user id to name. It stays Nothing until it is supplied or first loaded by
        ''' GetUserName, and is reused after that.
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
        ''' Returns the name for id, or an empty string when the id is unknown or no map could be
        ''' loaded. If GetUserNames returns Nothing, every later call asks the service again.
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

        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cFTERatioClinic) As TALMEBEX.Services.Finance.BusinessObjects.FTERatioClinic
            Dim result As TALMEBEX.Services.Finance.BusinessObjects.FTERatioClinic

            result = New TALMEBEX.Services.Finance.BusinessObjects.FTERatioClinic
            result.isNew = value.isNew
            result.isChanged = value.isChanged

            result.LA_ID = value.LA_ID
            result.FTE = value.FTE
            Return result

        End Function

        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TALMEBEX.Services.Finance.BusinessObjects.FTERatioClinic) As cFTERatioClinic
            Dim result As cFTERatioClinic

            result = New cFTERatioClinic
            ' Clearing first means OriginalValues ends with exactly the two entries added below,
            ' keyed by property name.
            result.OriginalValues.Clear()
            result.LA_ID = value.LA_ID
            result.OriginalValues.Add("LA_ID", value.LA_ID)
            result.FTE = value.FTE
            result.OriginalValues.Add("FTE", value.FTE)
            Return result

        End Function

    End Class

End Namespace
