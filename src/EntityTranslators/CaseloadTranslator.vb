Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Finance.CaseLoad.Interface.BusinessEntities
Imports TALMEBEX.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services

Namespace EntityTranslators

    ''' <summary>
    ''' Converts a caseload header and its agency rows between screen and service forms. The
    ''' outgoing direction stamps who inserted or changed the header and when; the rows go through
    ''' the translator service. The incoming direction records the loaded fields in OriginalValues.
    ''' </summary>
    Public Class CaseloadTranslator
        Inherits EntityMapperTranslator(Of cCaseload, TALMEBEX.Services.Finance.BusinessObjects.Caseload)

        Private _stfpId As System.Guid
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
        ''' Uses the staff ID given at construction. If none was set, as with the parameterless
        ''' constructor, it asks a new LoginService for the current login's ID.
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
        ''' Loads the name table from a new LoginService only when none was supplied, and then keeps
        ''' it. An ID with no entry yields an empty string rather than an error.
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

        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cCaseload) As TALMEBEX.Services.Finance.BusinessObjects.Caseload
            Dim result As TALMEBEX.Services.Finance.BusinessObjects.Caseload

            result = New TALMEBEX.Services.Finance.BusinessObjects.Caseload
            result.isNew = value.isNew
            result.isChanged = value.isChanged

            result.ID = value.ID
            result.EffectiveDt = value.EffectiveDt
            result.ExperimentalIn = value.ExperimentalIn
            result.Comment = value.Comment

            ' New rows get the current user and UTC time as insert stamp; existing rows keep theirs.
            If value.isNew Then
                result.InsertStfpID = GetStfpID()
                result.InsertDt = DateTime.UtcNow
            Else
                result.InsertStfpID = value.InsertStfpID
                result.InsertDt = value.InsertDt
            End If
            ' New and changed rows get a fresh modify stamp; unchanged rows pass theirs through.
            If value.isChanged Or value.isNew Then
                result.ModifyStfpID = GetStfpID()
                result.ModifyDt = DateTime.UtcNow
            Else
                result.ModifyStfpID = value.ModifyStfpID
                result.ModifyDt = value.ModifyDt
            End If

            ' The agency rows, kept and deleted, are stamped by their own translator.
            For Each row As cLocalAgencyCaseload In value.cLocalAgencyCaseloadList
                result.LocalAgencyCaseloadList.Add(service.Translate(Of TALMEBEX.Services.Finance.BusinessObjects.LocalAgencyCaseload)(row))
            Next
            For Each row As cLocalAgencyCaseload In value.cLocalAgencyCaseloadDeletedList
                result.LocalAgencyCaseloadDeletedList.Add(service.Translate(Of TALMEBEX.Services.Finance.BusinessObjects.LocalAgencyCaseload)(row))
            Next
            Return result

        End Function

        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TALMEBEX.Services.Finance.BusinessObjects.Caseload) As cCaseload
            Dim result As cCaseload

            result = New cCaseload
            ' OriginalValues keeps the loaded values under the property names; the display-only
            ' fields are not recorded.
            result.OriginalValues.Clear()
            result.ID = value.ID
            result.OriginalValues.Add("ID", value.ID)
            result.EffectiveDt = value.EffectiveDt
            result.OriginalValues.Add("EffectiveDt", value.EffectiveDt)
            result.ExperimentalIn = value.ExperimentalIn
            result.OriginalValues.Add("ExperimentalIn", value.ExperimentalIn)
            result.Comment = value.Comment
            result.OriginalValues.Add("Comment", value.Comment)

            result.InsertStfpID = value.InsertStfpID
            result.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
            result.InsertDt = value.InsertDt
            result.OriginalValues.Add("InsertDt", value.InsertDt)
            ' Stored times are UTC; the Local fields show them in local time.
            result.LocalInsertDt = value.InsertDt.ToLocalTime()

            result.ModifyStfpID = value.ModifyStfpID
            result.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
            result.ModifiedUserName = GetUserName(value.ModifyStfpID)
            result.ModifyDt = value.ModifyDt
            result.OriginalValues.Add("ModifyDt", value.ModifyDt)
            ' As for the agency rows, ModifiedDate is the date of the stored UTC value.
            result.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
            result.LocalModifiedDt = value.ModifyDt.ToLocalTime()
            result.LocalModifiedDate = result.LocalModifiedDt.ToString("MM/dd/yyyy")

            For Each row As TALMEBEX.Services.Finance.BusinessObjects.LocalAgencyCaseload In value.LocalAgencyCaseloadList
                result.cLocalAgencyCaseloadList.Add(service.Translate(Of cLocalAgencyCaseload)(row))
            Next
            For Each row As TALMEBEX.Services.Finance.BusinessObjects.LocalAgencyCaseload In value.LocalAgencyCaseloadDeletedList
                result.cLocalAgencyCaseloadDeletedList.Add(service.Translate(Of cLocalAgencyCaseload)(row))
            Next

            Return result

        End Function

    End Class

End Namespace
