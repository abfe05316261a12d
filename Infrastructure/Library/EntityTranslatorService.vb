Imports TALMEBEX.Infrastructure.Interface.Services

Namespace TALMEBEX.Infrastructure.Library.Services

    ''' <summary>
    ''' The translator service that the shell registers: it finds the registered translator for
    ''' the source's type and the target type.
    ''' </summary>
    Public Class EntityTranslatorService
        Implements IEntityTranslatorService

        ''' <summary>
        ''' Registration order is lookup order: Translate uses the first translator whose
        ''' CanTranslate accepts the pair, so a later translator registered for the same pair is
        ''' never reached.
        ''' </summary>
        Private ReadOnly _translators As New List(Of IEntityTranslator)

        Public Sub RegisterEntityTranslator(ByVal translator As IEntityTranslator) Implements IEntityTranslatorService.RegisterEntityTranslator
            _translators.Add(translator)
        End Sub

        ''' <summary>
        ''' The match uses the source's runtime type, and each translator's CanTranslate decides
        ''' what counts as a match. The source must not be Nothing, because GetType is called on it.
        ''' </summary>
        Public Function Translate(Of TTarget)(ByVal source As Object) As TTarget Implements IEntityTranslatorService.Translate
            Dim targetType As Type = GetType(TTarget)
            For Each translator As IEntityTranslator In _translators
                If translator.CanTranslate(targetType, source.GetType()) Then
                    ' Passes itself in so the chosen translator can translate nested items through
                    ' the same set of registered translators.
                    Return DirectCast(translator.Translate(Me, targetType, source), TTarget)
                End If
            Next
            ' Reached when no translator is registered or none accepts this source type and target
            ' type.
            Throw New InvalidOperationException("No translator is registered from " & source.GetType().FullName & " to " & targetType.FullName & ".")
        End Function

    End Class

End Namespace
