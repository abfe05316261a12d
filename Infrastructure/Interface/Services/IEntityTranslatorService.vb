Namespace TALMEBEX.Infrastructure.Interface.Services

    ''' <summary>
    ''' Converts one kind of entity to another, in either direction.
    ''' </summary>
    Public Interface IEntityTranslator
        Function CanTranslate(ByVal targetType As Type, ByVal sourceType As Type) As Boolean
        Function Translate(ByVal service As IEntityTranslatorService, ByVal targetType As Type, ByVal source As Object) As Object
    End Interface

    ''' <summary>
    ''' Holds the registered translators and converts an entity with the one that fits.
    ''' </summary>
    Public Interface IEntityTranslatorService
        Sub RegisterEntityTranslator(ByVal translator As IEntityTranslator)
        Function Translate(Of TTarget)(ByVal source As Object) As TTarget
    End Interface

End Namespace
