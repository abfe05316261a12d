Imports TALMEBEX.Infrastructure.Interface.Services

Namespace TALMEBEX.Infrastructure.Library.EntityTranslators

    ''' <summary>
    ''' Base of a translator between a screen entity and a service entity.
    ''' </summary>
    Public MustInherit Class EntityMapperTranslator(Of TBusinessEntity, TServiceEntity)
        Implements IEntityTranslator

        ''' <summary>
        ''' Compares types by identity, so a subclass of either type is rejected. Example: target
        ''' TBusinessEntity with source TServiceEntity gives True, and so does the reverse pair.
        ''' Target TBusinessEntity with source TBusinessEntity gives False unless both type
        ''' parameters are the same type.
        ''' </summary>
        Public Function CanTranslate(ByVal targetType As Type, ByVal sourceType As Type) As Boolean Implements IEntityTranslator.CanTranslate
            Return (targetType Is GetType(TBusinessEntity) AndAlso sourceType Is GetType(TServiceEntity)) OrElse _
                   (targetType Is GetType(TServiceEntity) AndAlso sourceType Is GetType(TBusinessEntity))
        End Function

        ''' <summary>
        ''' The direction depends only on targetType: any target other than TBusinessEntity goes to
        ''' BusinessToService. Callers should check CanTranslate first, as EntityTranslatorService
        ''' does. DirectCast throws InvalidCastException when source is not the expected type.
        ''' </summary>
        Public Function Translate(ByVal service As IEntityTranslatorService, ByVal targetType As Type, ByVal source As Object) As Object Implements IEntityTranslator.Translate
            If targetType Is GetType(TBusinessEntity) Then
                Return ServiceToBusiness(service, DirectCast(source, TServiceEntity))
            End If
            Return BusinessToService(service, DirectCast(source, TBusinessEntity))
        End Function

        ''' <summary>
        ''' The service argument lets a subclass translate its child objects through the same
        ''' registered translators.
        ''' </summary>
        Protected MustOverride Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As TBusinessEntity) As TServiceEntity

        Protected MustOverride Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TServiceEntity) As TBusinessEntity

    End Class

End Namespace
