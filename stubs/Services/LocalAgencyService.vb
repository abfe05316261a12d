' Stand-in for the local agency service of the agencies, clinics and counties module: serves the
' local agencies listed in StubData.xml.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.Services

Namespace TALMEBEX.Stubs

    ''' <summary>
    ''' The local agencies of the data file.
    ''' </summary>
    Public Class LocalAgencyService
        Implements ILocalAgencyService

        ''' <summary>
        ''' A new list of the active agencies (and the inactive ones when includeInactive), in file
        ''' order or, when sortByID, by FFLocalAgencyID.
        ''' </summary>
        Public Function GetLocalAgencies(ByVal includeInactive As Boolean, ByVal sortByID As Boolean) As ClientList(Of cLocalAgency) Implements ILocalAgencyService.GetLocalAgencies
            Dim agencies As IEnumerable(Of cLocalAgency) = StubData.Elements("LocalAgency").Select(Function(e) StubData.Read(Of cLocalAgency)(e)).Where(Function(a) includeInactive OrElse a.Active)
            If sortByID Then agencies = agencies.OrderBy(Function(a) a.FFLocalAgencyID)
            Dim result As New ClientList(Of cLocalAgency)
            For Each agency As cLocalAgency In agencies
                result.Add(agency)
            Next
            Return result
        End Function

    End Class

End Namespace
