Namespace TALMEBEX.Services.Finance.BusinessObjects

    ''' <summary>
    ''' The finance service's objects, as its clients see them.
    ''' </summary>
    Public Class CaseLoadDataSetEntity
        ''' <summary>
        ''' CaseLoadDataSetTranslator sets this from its constructor argument when it builds the
        ''' outgoing set. It stays Guid.Empty if that translator was made with the parameterless
        ''' constructor. It is not copied back when the set is loaded.
        ''' </summary>
        Public Property SessionID As Guid
        ''' <summary>
        ''' Every list is created along with its object, so the translators can Add items without
        ''' checking for Nothing.
        ''' </summary>
        Public Property CaseloadList As New List(Of Caseload)
        ''' <summary>
        ''' Deleted caseloads travel in their own list, apart from the kept ones, and are translated
        ''' in full.
        ''' </summary>
        Public Property CaseloadDeletedList As New List(Of Caseload)
        Public Property ParticipantManPartReadOnlyList As New List(Of ParticipantManPartReadOnly)
        Public Property TwelveMonCostList As New List(Of TwelveMonCost)
        Public Property ThreeMonCostList As New List(Of ThreeMonCost)
        Public Property FTERatioClinicList As New List(Of FTERatioClinic)
    End Class

    ''' <summary>
    ''' isNew and isChanged tell the service how to save the row. CaseloadTranslator reads them to
    ''' decide whether to write fresh insert and modify stamps.
    ''' </summary>
    Public Class Caseload
        Public Property isNew As Boolean
        Public Property isChanged As Boolean
        Public Property ID As Guid
        Public Property EffectiveDt As Date
        Public Property ExperimentalIn As Boolean
        Public Property Comment As String
        Public Property InsertStfpID As Guid
        ''' <summary>
        ''' CaseloadTranslator writes InsertDt and ModifyDt as UTC times and shows them converted to
        ''' local time.
        ''' </summary>
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        ''' <summary>
        ''' Agency rows of this caseload, kept and deleted. Each row is translated by the translator
        ''' registered for LocalAgencyCaseload.
        ''' </summary>
        Public Property LocalAgencyCaseloadList As New List(Of LocalAgencyCaseload)
        Public Property LocalAgencyCaseloadDeletedList As New List(Of LocalAgencyCaseload)
    End Class

    Public Class LocalAgencyCaseload
        Public Property isNew As Boolean
        Public Property isChanged As Boolean
        Public Property ID As Guid
        Public Property Case_ID As Guid
        Public Property LA_ID As Guid
        Public Property WomenNr As Integer
        Public Property InfantNr As Integer
        Public Property ChildNr As Integer
        ''' <summary>
        ''' For the nullable figures, Nothing means no value, which is different from zero.
        ''' WaitingListNr and the three counts above are not nullable and default to 0.
        ''' </summary>
        Public Property PrevAllocationNr As Integer?
        Public Property PrevCost As Decimal?
        Public Property Part12Mn As Decimal?
        Public Property Cost12Mn As Decimal?
        Public Property Cost3Mn As Decimal?
        Public Property FTERatio As Decimal?
        Public Property NewAllocationNr As Integer?
        Public Property NewCost As Decimal?
        Public Property WaitingListNr As Integer
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    ''' <summary>
    ''' Read-only per-agency figures, keyed by LA_ID. They still carry isNew and isChanged like the
    ''' editable rows.
    ''' </summary>
    Public Class ParticipantManPartReadOnly
        Public Property isNew As Boolean
        Public Property isChanged As Boolean
        Public Property LA_ID As Guid
        Public Property WomanFullyBF As Integer?
        Public Property WomanWithFBPartBF As Integer?
        Public Property WomanWithoutFBPartBF As Integer?
        Public Property WomanPregnant As Integer?
        Public Property Womanpostpartum As Integer?
        Public Property childnonspecial As Integer?
        Public Property childspecial As Integer?
        Public Property infantexclbreastfed As Integer?
        Public Property infantexclbfcomp As Integer?
        Public Property infantformula As Integer?
        Public Property infantnotexclbf As Integer?
        Public Property AvgManPart As Decimal?
    End Class

    ''' <summary>
    ''' One figure per agency. The key is named La_id here and in ThreeMonCost, but LA_ID in
    ''' FTERatioClinic, so the spelling must match exactly in the translators.
    ''' </summary>
    Public Class TwelveMonCost
        Public Property isNew As Boolean
        Public Property isChanged As Boolean
        Public Property La_id As Guid
        Public Property TwelveMonthCost As Decimal?
    End Class

    Public Class ThreeMonCost
        Public Property isNew As Boolean
        Public Property isChanged As Boolean
        Public Property La_id As Guid
        Public Property ThreeMonthCost As Decimal?
    End Class

    Public Class FTERatioClinic
        Public Property isNew As Boolean
        Public Property isChanged As Boolean
        Public Property LA_ID As Guid
        Public Property FTE As Decimal?
    End Class

End Namespace
