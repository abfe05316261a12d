Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace [Interface].BusinessEntities

    ''' <summary>
    ''' An agency's twelve-month cost per participant, read-only data.
    ''' </summary>
    Public Class cTwelveMonCost
        Inherits BusinessEntity

        Public Property La_id As Guid
        Public Property TwelveMonthCost As Decimal?

    End Class

End Namespace
