Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace [Interface].BusinessEntities

    ''' <summary>
    ''' Everything the Caseload screen loads and saves: the caseloads, the deleted ones, and the
    ''' read-only participation, cost and FTE data for new caseloads.
    ''' </summary>
    Public Class cCaseLoadDataSetEntity

        Public Property cCaseloadList As New ClientList(Of cCaseload)
        Public Property cCaseloadDeletedList As New ClientList(Of cCaseload)
        Public Property cParticipantManPartReadOnlyList As New ClientList(Of cParticipantManPartReadOnly)
        Public Property cTwelveMonCostList As New ClientList(Of cTwelveMonCost)
        Public Property cThreeMonCostList As New ClientList(Of cThreeMonCost)
        Public Property cFTERatioClinicList As New ClientList(Of cFTERatioClinic)

        ''' <summary>
        ''' True when a caseload or agency row is new or changed, a caseload has deleted agency
        ''' rows, or a caseload was deleted.
        ''' </summary>
        Public Function CheckIfSaveNeeded() As Boolean
            If cCaseloadDeletedList.Count > 0 Then Return True
            For Each caseload As cCaseload In cCaseloadList
                If caseload.isNew OrElse caseload.isChanged OrElse caseload.cLocalAgencyCaseloadDeletedList.Count > 0 Then Return True
                For Each row As cLocalAgencyCaseload In caseload.cLocalAgencyCaseloadList
                    If row.isNew OrElse row.isChanged Then Return True
                Next
            Next
            Return False
        End Function

        ''' <summary>
        ''' Keeps only what is to be saved: unchanged caseloads with no new, changed or deleted
        ''' agency rows are left out, unchanged agency rows are removed from the others, and the
        ''' read-only lists are cleared. The deleted lists stay.
        ''' </summary>
        Public Sub RemoveUnchanged()
            ' The screen stays bound to the loaded list, at its position, until it is bound anew
            ' after the save: the caseloads to save go to a list of their own.
            Dim kept As New ClientList(Of cCaseload)
            For Each caseload As cCaseload In cCaseloadList
                Dim rows As ClientList(Of cLocalAgencyCaseload) = caseload.cLocalAgencyCaseloadList
                For rowIndex As Integer = rows.Count - 1 To 0 Step -1
                    If Not (rows(rowIndex).isNew OrElse rows(rowIndex).isChanged) Then rows.RemoveAt(rowIndex)
                Next
                If caseload.isNew OrElse caseload.isChanged OrElse rows.Count > 0 _
                   OrElse caseload.cLocalAgencyCaseloadDeletedList.Count > 0 Then
                    kept.Add(caseload)
                End If
            Next
            cCaseloadList = kept
            cParticipantManPartReadOnlyList.Clear()
            cTwelveMonCostList.Clear()
            cThreeMonCostList.Clear()
            cFTERatioClinicList.Clear()
        End Sub

    End Class

End Namespace
