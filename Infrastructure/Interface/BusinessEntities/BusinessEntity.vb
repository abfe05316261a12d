Imports System.Reflection

Namespace TALMEBEX.Infrastructure.Interface.BusinessEntities

    ''' <summary>
    ''' Base of the screen entities. The translators record the loaded values in OriginalValues
    ''' under the property names; the entity is changed when one of those properties now holds
    ''' another value.
    ''' </summary>
    Public MustInherit Class BusinessEntity
        Implements INotifyPropertyChanged

        Private _isNew As Boolean
        Private ReadOnly _originalValues As New Dictionary(Of String, Object)

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Sub New()
        End Sub

        Protected Sub New(ByVal isNew As Boolean)
            _isNew = isNew
        End Sub

        Public Property isNew() As Boolean
            Get
                Return _isNew
            End Get
            Set(ByVal value As Boolean)
                _isNew = value
            End Set
        End Property

        Public ReadOnly Property OriginalValues() As Dictionary(Of String, Object)
            Get
                Return _originalValues
            End Get
        End Property

        Public ReadOnly Property isChanged() As Boolean
            Get
                For Each original As KeyValuePair(Of String, Object) In _originalValues
                    Dim prop As PropertyInfo = Me.GetType().GetProperty(original.Key)
                    If prop IsNot Nothing AndAlso Not Object.Equals(prop.GetValue(Me, Nothing), original.Value) Then
                        Return True
                    End If
                Next
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Raised by the properties that the user edits, so that a bound list reports the change.
        ''' </summary>
        Protected Sub OnPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

End Namespace
