Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Finance.CaseLoad.Interface.BusinessEntities
Imports TALMEBEX.Services

Namespace EntityTranslators

    ''' <summary>
    ''' Converts the whole caseload data set between screen and service forms. Every list item goes
    ''' through the translator service, in order; the outgoing direction stamps the session ID.
    ''' </summary>
    Public Class CaseLoadDataSetTranslator
        Inherits EntityMapperTranslator(Of cCaseLoadDataSetEntity, TALMEBEX.Services.Finance.BusinessObjects.CaseLoadDataSetEntity)

        ''' <summary>
        ''' Guid.Empty when the parameterless constructor is used. It is copied into every outgoing
        ''' set.
        ''' </summary>
        Private _sessionId As System.Guid

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal sessionId As System.Guid)
            MyBase.New()
            _sessionId = sessionId
        End Sub

        ''' <summary>
        ''' Each list is walked in order, and every item is translated through the service. So each
        ''' item type needs a registered translator for its pair, or Translate throws
        ''' InvalidOperationException. The result lists keep the source order and counts.
        ''' </summary>
        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cCaseLoadDataSetEntity) As TALMEBEX.Services.Finance.BusinessObjects.CaseLoadDataSetEntity
            Dim result As New TALMEBEX.Services.Finance.BusinessObjects.CaseLoadDataSetEntity

            result.SessionID = _sessionId
            ' Kept caseloads go to whichever translator is registered for this pair.
            ' CaseloadTranslator stamps insert and modify data and translates the agency rows
            ' inside each caseload.
            For Each item As cCaseload In value.cCaseloadList
                result.CaseloadList.Add(service.Translate(Of TALMEBEX.Services.Finance.BusinessObjects.Caseload)(item))
            Next
            ' Deleted caseloads are translated in full, not just by ID, so the service receives
            ' their complete content.
            For Each item As cCaseload In value.cCaseloadDeletedList
                result.CaseloadDeletedList.Add(service.Translate(Of TALMEBEX.Services.Finance.BusinessObjects.Caseload)(item))
            Next
            ' The read-only figures are sent back with the rest of the set.
            For Each item As cParticipantManPartReadOnly In value.cParticipantManPartReadOnlyList
                result.ParticipantManPartReadOnlyList.Add(service.Translate(Of TALMEBEX.Services.Finance.BusinessObjects.ParticipantManPartReadOnly)(item))
            Next
            For Each item As cTwelveMonCost In value.cTwelveMonCostList
                result.TwelveMonCostList.Add(service.Translate(Of TALMEBEX.Services.Finance.BusinessObjects.TwelveMonCost)(item))
            Next
            For Each item As cThreeMonCost In value.cThreeMonCostList
                result.ThreeMonCostList.Add(service.Translate(Of TALMEBEX.Services.Finance.BusinessObjects.ThreeMonCost)(item))
            Next
            For Each item As cFTERatioClinic In value.cFTERatioClinicList
                result.FTERatioClinicList.Add(service.Translate(Of TALMEBEX.Services.Finance.BusinessObjects.FTERatioClinic)(item))
            Next
            Return result

        End Function

        ''' <summary>
        ''' The reverse direction does not read SessionID; the screen entity gets only the six
        ''' lists. An empty list on the service side gives an empty list here.
        ''' </summary>
        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TALMEBEX.Services.Finance.BusinessObjects.CaseLoadDataSetEntity) As cCaseLoadDataSetEntity
            Dim result As New cCaseLoadDataSetEntity

            ' With CaseloadTranslator registered, each caseload built here gets its OriginalValues
            ' filled from the loaded fields.
            For Each item As TALMEBEX.Services.Finance.BusinessObjects.Caseload In value.CaseloadList
                result.cCaseloadList.Add(service.Translate(Of cCaseload)(item))
            Next
            For Each item As TALMEBEX.Services.Finance.BusinessObjects.Caseload In value.CaseloadDeletedList
                ' Deleted caseloads are rebuilt as well, so their list is carried back to the
                ' screen entity.
                result.cCaseloadDeletedList.Add(service.Translate(Of cCaseload)(item))
            Next
            For Each item As TALMEBEX.Services.Finance.BusinessObjects.ParticipantManPartReadOnly In value.ParticipantManPartReadOnlyList
                result.cParticipantManPartReadOnlyList.Add(service.Translate(Of cParticipantManPartReadOnly)(item))
            Next
            For Each item As TALMEBEX.Services.Finance.BusinessObjects.TwelveMonCost In value.TwelveMonCostList
                result.cTwelveMonCostList.Add(service.Translate(Of cTwelveMonCost)(item))
            Next
            For Each item As TALMEBEX.Services.Finance.BusinessObjects.ThreeMonCost In value.ThreeMonCostList
                result.cThreeMonCostList.Add(service.Translate(Of cThreeMonCost)(item))
            Next
            For Each item As TALMEBEX.Services.Finance.BusinessObjects.FTERatioClinic In value.FTERatioClinicList
                result.cFTERatioClinicList.Add(service.Translate(Of cFTERatioClinic)(item))
            Next
            ' The result holds new objects; nothing in it is shared with value except what the
            ' item translators copy across.
            Return result

        End Function

    End Class

End Namespace
