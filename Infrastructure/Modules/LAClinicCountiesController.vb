Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities

Namespace TALMEBEX.LAClinicCountiesController.Interface.Services

    Public Interface ILocalAgencyService
        ''' <summary>
        ''' Returns the local agencies, the inactive ones only when asked, sorted by their
        ''' federal ID when asked.
        ''' </summary>
        Function GetLocalAgencies(ByVal includeInactive As Boolean, ByVal sortByID As Boolean) As ClientList(Of cLocalAgency)
    End Interface

End Namespace

Namespace TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities

    ''' <summary>
    ''' One local agency, keyed by the Guid ID, which is separate from the integer FFLocalAgencyID.
    ''' </summary>
    Public Class cLocalAgency
        Public Property ID As Guid
        Public Property FFLocalAgencyID As Integer
        Public Property Name As String
        Public Property Active As Boolean

        ''' <summary>
        ''' Display text made from the number and the name. For example, 42 and "North" give "42 -
        ''' North". A Nothing Name gives "42 - ", because &amp; treats Nothing as an empty string.
        ''' </summary>
        Public ReadOnly Property LocalAgency_FFID_Name() As String
            Get
                Return FFLocalAgencyID.ToString() & " - " & Name
            End Get
        End Property
    End Class

End Namespace
