' Converts local agency caseload rows between the business entity cLocalAgencyCaseload and the
' finance service object LocalAgencyCaseload. Going out, BusinessToService copies the caseload
' figures and stamps the insert and modify audit fields from the isNew and isChanged flags. Coming
' in, ServiceToBusiness copies the same figures back and records each in OriginalValues. It also
' derives local-time and display-date forms of the UTC timestamps and resolves the modifier's name
' through the cached user map. GetStfpID supplies the staff id used for stamps.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Finance.CaseLoad.Interface.BusinessEntities
Imports TALMEBEX.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services

Namespace EntityTranslators

    Public Class LocalAgencyCaseloadTranslator
        Inherits EntityMapperTranslator(Of cLocalAgencyCaseload, TALMEBEX.Services.Finance.BusinessObjects.LocalAgencyCaseload)

        ''' <summary>
        ''' Staff id written into the Insert and Modify stamps. When it is empty, GetStfpID asks a
        ''' new LoginService each time instead.
        ''' </summary>
        Private _stfpId As System.Guid
        ''' <summary>
        ''' User id to name map used for ModifiedUserName. It is loaded lazily on first lookup when
        ''' not supplied, then kept.
        ''' </summary>
        Private _users As Dictionary(Of Guid, String)

        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Passing a non-empty stfpId and a loaded map lets stamping and name lookups run without
        ''' creating any LoginService.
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
        ''' Prefers the stored staff id. For a Guid, Nothing equals Guid.Empty, so both tests check
        ''' for the empty value, and only then is the login service consulted. The service result is
        ''' not cached.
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
        ''' Returns an empty string for an id absent from the map, for example Guid.Empty on a row
        ''' never modified, so ModifiedUserName is never Nothing from this path.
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
        ''' The audit fields follow two flags. A new row gets fresh Insert and Modify stamps. A
        ''' changed existing row keeps its Insert stamp but gets a fresh Modify stamp. An unchanged
        ''' existing row keeps all four values as they were.
        ''' </summary>
        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cLocalAgencyCaseload) As TALMEBEX.Services.Finance.BusinessObjects.LocalAgencyCaseload
            Dim result As TALMEBEX.Services.Finance.BusinessObjects.LocalAgencyCaseload

            result = New TALMEBEX.Services.Finance.BusinessObjects.LocalAgencyCaseload
            result.isNew = value.isNew
            result.isChanged = value.isChanged

            result.ID = value.ID
            result.Case_ID = value.Case_ID
            result.LA_ID = value.LA_ID
            result.WomenNr = value.WomenNr
            result.InfantNr = value.InfantNr
            result.ChildNr = value.ChildNr
            result.PrevAllocationNr = value.PrevAllocationNr
            result.PrevCost = value.PrevCost
            result.Part12Mn = value.Part12Mn
            result.Cost12Mn = value.Cost12Mn
            result.Cost3Mn = value.Cost3Mn
            result.FTERatio = value.FTERatio
            result.NewAllocationNr = value.NewAllocationNr
            result.NewCost = value.NewCost
            result.WaitingListNr = value.WaitingListNr

            ' Insert stamps are taken only for new rows, so an edit of an existing row never
            ' overwrites who created it or when.
            If value.isNew Then
                result.InsertStfpID = GetStfpID()
            Else
                result.InsertStfpID = value.InsertStfpID
            End If
            If value.isNew Then
                result.InsertDt = DateTime.UtcNow
            Else
                result.InsertDt = value.InsertDt
            End If
            ' Example: isNew False and isChanged True gives a fresh ModifyStfpID and ModifyDt,
            ' while InsertStfpID and InsertDt are copied through unchanged.
            If value.isChanged Or value.isNew Then
                result.ModifyStfpID = GetStfpID()
            Else
                result.ModifyStfpID = value.ModifyStfpID
            End If
            ' DateTime.UtcNow is read separately here and for InsertDt, so on a new row the two
            ' times can differ by a few ticks.
            If value.isChanged Or value.isNew Then
                result.ModifyDt = DateTime.UtcNow
            Else
                result.ModifyDt = value.ModifyDt
            End If
            Return result

        End Function

        ''' <summary>
        ''' Each copied field is paired with an OriginalValues entry under the literal property
        ''' name. The isNew and isChanged flags are not set, so they keep the entity's defaults.
        ''' </summary>
        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TALMEBEX.Services.Finance.BusinessObjects.LocalAgencyCaseload) As cLocalAgencyCaseload
            Dim result As cLocalAgencyCaseload
            Dim timestamp As DateTime

            result = New cLocalAgencyCaseload
            ' Clearing first means OriginalValues ends with exactly the entries added below.
            result.OriginalValues.Clear()
            result.ID = value.ID
            result.OriginalValues.Add("ID", value.ID)
            result.Case_ID = value.Case_ID
            result.OriginalValues.Add("Case_ID", value.Case_ID)
            result.LA_ID = value.LA_ID
            result.OriginalValues.Add("LA_ID", value.LA_ID)
            result.WomenNr = value.WomenNr
            result.OriginalValues.Add("WomenNr", value.WomenNr)
            result.InfantNr = value.InfantNr
            result.OriginalValues.Add("InfantNr", value.InfantNr)
            result.ChildNr = value.ChildNr
            result.OriginalValues.Add("ChildNr", value.ChildNr)
            result.PrevAllocationNr = value.PrevAllocationNr
            result.OriginalValues.Add("PrevAllocationNr", value.PrevAllocationNr)
            result.PrevCost = value.PrevCost
            result.OriginalValues.Add("PrevCost", value.PrevCost)
            result.Part12Mn = value.Part12Mn
            result.OriginalValues.Add("Part12Mn", value.Part12Mn)
            result.Cost12Mn = value.Cost12Mn
            result.OriginalValues.Add("Cost12Mn", value.Cost12Mn)
            result.Cost3Mn = value.Cost3Mn
            result.OriginalValues.Add("Cost3Mn", value.Cost3Mn)
            result.FTERatio = value.FTERatio
            result.OriginalValues.Add("FTERatio", value.FTERatio)
            result.NewAllocationNr = value.NewAllocationNr
            result.OriginalValues.Add("NewAllocationNr", value.NewAllocationNr)
            result.NewCost = value.NewCost
            result.OriginalValues.Add("NewCost", value.NewCost)
            result.WaitingListNr = value.WaitingListNr
            result.OriginalValues.Add("WaitingListNr", value.WaitingListNr)

            result.InsertStfpID = value.InsertStfpID
            result.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
            result.InsertDt = value.InsertDt
            result.OriginalValues.Add("InsertDt", value.InsertDt)

            timestamp = value.InsertDt
            ' ToLocalTime treats a value whose Kind is Unspecified as UTC, which matches the
            ' DateTime.UtcNow values stamped by BusinessToService.
            result.LocalInsertDt = timestamp.ToLocalTime

            result.ModifyStfpID = value.ModifyStfpID
            result.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
            ' An id missing from the map gives an empty name rather than an error.
            result.ModifiedUserName = GetUserName(value.ModifyStfpID)
            result.ModifyDt = value.ModifyDt
            result.OriginalValues.Add("ModifyDt", value.ModifyDt)
            timestamp = value.ModifyDt
            ' ModifiedDate formats the raw UTC value, while LocalModifiedDate below formats the
            ' local one. Near midnight they can fall on different days, for example 23:30 UTC in a
            ' zone ahead of UTC. The "/" in the pattern is the current culture's date separator.
            result.ModifiedDate = timestamp.ToString("MM/dd/yyyy")
            timestamp = value.ModifyDt
            result.LocalModifiedDt = timestamp.ToLocalTime()
            timestamp = value.ModifyDt
            ' The conversion must happen before formatting, or LocalModifiedDate would show the
            ' UTC day.
            timestamp = timestamp.ToLocalTime()
            result.LocalModifiedDate = timestamp.ToString("MM/dd/yyyy")

            Return result

        End Function

    End Class

End Namespace
