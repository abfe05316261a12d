Namespace TALMEBEX.Infrastructure.Interface.BusinessEntities

    ''' <summary>
    ''' The list that the screens bind to.
    ''' </summary>
    Public Class ClientList(Of T)
        Inherits BindingList(Of T)

        ''' <summary>
        ''' Adds to resultList the items whose named properties equal every value given.
        ''' </summary>
        Public Sub FindIntheList(ByVal searchTable As Hashtable, ByVal resultList As ClientList(Of T))
            For Each item As T In Me
                If Matches(item, searchTable) Then resultList.Add(item)
            Next
        End Sub

        ''' <summary>
        ''' Returns the first item whose named properties equal every value given, or Nothing.
        ''' </summary>
        Public Function FindFirstInTheList(ByVal searchTable As Hashtable) As T
            For Each item As T In Me
                If Matches(item, searchTable) Then Return item
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Sorts the list in place by the named property, keeping the order of equal items; the
        ''' bound controls are told only when the order changes.
        ''' </summary>
        Public Sub SortList(ByVal propertyName As String, ByVal direction As ListSortDirection)
            Dim prop As PropertyDescriptor = TypeDescriptor.GetProperties(GetType(T)).Find(propertyName, False)
            Dim sorted As List(Of T)
            If direction = ListSortDirection.Ascending Then
                sorted = Me.OrderBy(Function(item) prop.GetValue(item), Comparer(Of Object).Default).ToList()
            Else
                sorted = Me.OrderByDescending(Function(item) prop.GetValue(item), Comparer(Of Object).Default).ToList()
            End If
            If sorted.SequenceEqual(Me) Then Return
            For index As Integer = 0 To sorted.Count - 1
                Items(index) = sorted(index)
            Next
            ResetBindings()
        End Sub

        Private Shared Function Matches(ByVal item As T, ByVal searchTable As Hashtable) As Boolean
            Dim properties As PropertyDescriptorCollection = TypeDescriptor.GetProperties(item)
            For Each entry As DictionaryEntry In searchTable
                If Not Object.Equals(properties(CStr(entry.Key)).GetValue(item), entry.Value) Then Return False
            Next
            Return True
        End Function

    End Class

End Namespace
