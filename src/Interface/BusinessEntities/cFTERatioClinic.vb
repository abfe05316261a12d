Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace [Interface].BusinessEntities

    ''' <summary>
    ''' An agency's full-time-equivalent staffing, read-only data for the FTE ratio.
    ''' </summary>
    Public Class cFTERatioClinic
        Inherits BusinessEntity

        Public Property LA_ID As Guid
        Public Property FTE As Decimal?

    End Class

End Namespace
