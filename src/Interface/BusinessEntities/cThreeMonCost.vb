Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace [Interface].BusinessEntities

    ''' <summary>
    ''' An agency's three-month cost per participant, read-only data.
    ''' </summary>
    Public Class cThreeMonCost
        Inherits BusinessEntity

        Public Property La_id As Guid
        Public Property ThreeMonthCost As Decimal?

    End Class

End Namespace
