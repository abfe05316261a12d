' Stand-in for Enterprise Library validation: self-validation declared by attributes on the
' validated class. Only the members that this program calls.
Imports System.Reflection
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

Namespace Microsoft.Practices.EnterpriseLibrary.Validation

    Public Class ValidationResult

        Private ReadOnly _message As String
        Private ReadOnly _target As Object
        Private ReadOnly _key As String

        Public Sub New(ByVal message As String, ByVal target As Object, ByVal key As String)
            _message = message
            _target = target
            _key = key
        End Sub

        Public ReadOnly Property Message() As String
            Get
                Return _message
            End Get
        End Property

        Public ReadOnly Property Target() As Object
            Get
                Return _target
            End Get
        End Property

        Public ReadOnly Property Key() As String
            Get
                Return _key
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Offers no IsValid or Count, unlike the library's class; results can only be added and
    ''' enumerated.
    ''' </summary>
    Public Class ValidationResults
        Implements IEnumerable(Of ValidationResult)

        Private ReadOnly _results As New List(Of ValidationResult)

        Public Sub AddResult(ByVal result As ValidationResult)
            _results.Add(result)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ValidationResult) Implements IEnumerable(Of ValidationResult).GetEnumerator
            Return _results.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _results.GetEnumerator()
        End Function

    End Class

    Public NotInheritable Class Validation

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Runs every public SelfValidation method of a class marked HasSelfValidation.
        ''' </summary>
        Public Shared Function Validate(Of T)(ByVal target As T) As ValidationResults
            Dim results As New ValidationResults()
            ' Only self-validation runs here; the library's Validate also applies validator
            ' attributes and configured rule sets.
            If GetType(T).IsDefined(GetType(HasSelfValidationAttribute), True) Then
                For Each method As MethodInfo In GetType(T).GetMethods(BindingFlags.Public Or BindingFlags.Instance)
                    If method.IsDefined(GetType(SelfValidationAttribute), True) Then
                        method.Invoke(target, New Object() {results})
                    End If
                Next
            End If
            Return results
        End Function

    End Class

End Namespace

Namespace Microsoft.Practices.EnterpriseLibrary.Validation.Validators

    <AttributeUsage(AttributeTargets.Class)> _
    Public Class HasSelfValidationAttribute
        Inherits Attribute
    End Class

    <AttributeUsage(AttributeTargets.Method)> _
    Public Class SelfValidationAttribute
        Inherits Attribute
    End Class

End Namespace
