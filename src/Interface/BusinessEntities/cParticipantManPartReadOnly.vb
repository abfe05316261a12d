Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace [Interface].BusinessEntities

    ''' <summary>
    ''' An agency's participation counts by category and its twelve-month average participation,
    ''' read-only data.
    ''' </summary>
    Public Class cParticipantManPartReadOnly
        Inherits BusinessEntity

        Public Property LA_ID As Guid
        ''' <summary>
        ''' Nullable, so a count that has no value stays Nothing rather than reading as zero.
        ''' </summary>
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
        ''' <summary>
        ''' A Decimal? unlike the counts above, so the average can carry a fraction.
        ''' </summary>
        Public Property AvgManPart As Decimal?

    End Class

End Namespace
