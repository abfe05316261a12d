Imports TALMEBEX.Services.Finance.BusinessObjects

Namespace TALMEBEX.Services.Finance.FinanceProxyService

    ''' <summary>
    ''' The finance service's client contract for the caseloads.
    ''' </summary>
    Public Interface IFinanceProxyService
        Function GetCaseLoad() As CaseLoadDataSetEntity
        Sub SaveCaseLoad(ByVal caseLoad As CaseLoadDataSetEntity)
    End Interface

End Namespace
