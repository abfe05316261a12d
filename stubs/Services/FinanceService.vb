' Stand-in for the finance server behind the finance proxy service: keeps the caseloads, agency
' rows, participation, costs and FTE of StubData.xml in memory for the process; saves are not
' written back to the file.
Imports System.Reflection
Imports TALMEBEX.Services.Finance.BusinessObjects
Imports TALMEBEX.Services.Finance.FinanceProxyService

Namespace TALMEBEX.Stubs

    ''' <summary>
    ''' The caseload data, loaded from the data file when created.
    ''' </summary>
    Public Class FinanceService
        Implements IFinanceProxyService

        Private ReadOnly _caseloads As New List(Of Caseload)
        Private ReadOnly _participation As List(Of ParticipantManPartReadOnly)
        Private ReadOnly _twelveMonCosts As List(Of TwelveMonCost)
        Private ReadOnly _threeMonCosts As List(Of ThreeMonCost)
        Private ReadOnly _fteRatios As List(Of FTERatioClinic)

        Public Sub New()
            For Each element As XElement In StubData.Elements("Caseload")
                Dim stored As Caseload = StubData.Read(Of Caseload)(element)
                For Each rowElement As XElement In element.<LocalAgencyCaseload>
                    Dim row As LocalAgencyCaseload = StubData.Read(Of LocalAgencyCaseload)(rowElement)
                    row.Case_ID = stored.ID
                    stored.LocalAgencyCaseloadList.Add(row)
                Next
                _caseloads.Add(stored)
            Next
            _participation = StubData.Elements("ParticipantManPartReadOnly").Select(Function(e) StubData.Read(Of ParticipantManPartReadOnly)(e)).ToList()
            _twelveMonCosts = StubData.Elements("TwelveMonCost").Select(Function(e) StubData.Read(Of TwelveMonCost)(e)).ToList()
            _threeMonCosts = StubData.Elements("ThreeMonCost").Select(Function(e) StubData.Read(Of ThreeMonCost)(e)).ToList()
            _fteRatios = StubData.Elements("FTERatioClinic").Select(Function(e) StubData.Read(Of FTERatioClinic)(e)).ToList()
        End Sub

        ''' <summary>
        ''' Copies of everything stored, the caseloads newest first (EffectiveDt descending), each
        ''' with its agency rows; isNew and isChanged are False.
        ''' </summary>
        Public Function GetCaseLoad() As CaseLoadDataSetEntity Implements IFinanceProxyService.GetCaseLoad
            Dim result As New CaseLoadDataSetEntity
            For Each stored As Caseload In _caseloads.OrderByDescending(Function(c) c.EffectiveDt)
                Dim copied As Caseload = Copy(stored)
                copied.LocalAgencyCaseloadList.AddRange(stored.LocalAgencyCaseloadList.Select(Function(r) Copy(r)))
                result.CaseloadList.Add(copied)
            Next
            result.ParticipantManPartReadOnlyList.AddRange(_participation.Select(Function(p) Copy(p)))
            result.TwelveMonCostList.AddRange(_twelveMonCosts.Select(Function(c) Copy(c)))
            result.ThreeMonCostList.AddRange(_threeMonCosts.Select(Function(c) Copy(c)))
            result.FTERatioClinicList.AddRange(_fteRatios.Select(Function(f) Copy(f)))
            Return result
        End Function

        ''' <summary>
        ''' Stores copies of the new caseloads and their rows, updates the changed caseloads'
        ''' fields, then for each caseload sent inserts its new rows, updates its changed rows and
        ''' removes its deleted rows; finally removes the deleted caseloads with their rows. IDs and
        ''' audit stamps are kept as given.
        ''' </summary>
        Public Sub SaveCaseLoad(ByVal caseLoad As CaseLoadDataSetEntity) Implements IFinanceProxyService.SaveCaseLoad
            For Each sent As Caseload In caseLoad.CaseloadList
                Dim stored As Caseload = _caseloads.Find(Function(c) c.ID = sent.ID)
                If sent.isNew AndAlso stored Is Nothing Then
                    stored = Copy(sent)
                    _caseloads.Add(stored)
                ElseIf stored Is Nothing Then
                    Continue For
                ElseIf sent.isChanged Then
                    CopyFields(sent, stored)
                End If
                For Each row As LocalAgencyCaseload In sent.LocalAgencyCaseloadList
                    Dim storedRow As LocalAgencyCaseload = stored.LocalAgencyCaseloadList.Find(Function(r) r.ID = row.ID)
                    If storedRow Is Nothing Then
                        If row.isNew OrElse sent.isNew Then stored.LocalAgencyCaseloadList.Add(Copy(row))
                    ElseIf row.isChanged Then
                        CopyFields(row, storedRow)
                    End If
                Next
                For Each row As LocalAgencyCaseload In sent.LocalAgencyCaseloadDeletedList
                    stored.LocalAgencyCaseloadList.RemoveAll(Function(r) r.ID = row.ID)
                Next
            Next
            For Each deleted As Caseload In caseLoad.CaseloadDeletedList
                _caseloads.RemoveAll(Function(c) c.ID = deleted.ID)
            Next
        End Sub

        ''' <summary>
        ''' A new T with the fields of source (lists empty, isNew and isChanged False).
        ''' </summary>
        Private Shared Function Copy(Of T As New)(ByVal source As T) As T
            Dim result As New T
            CopyFields(source, result)
            Return result
        End Function

        ''' <summary>
        ''' Sets target's fields from source, leaving its lists, isNew and isChanged alone.
        ''' </summary>
        Private Shared Sub CopyFields(ByVal source As Object, ByVal target As Object)
            For Each prop As PropertyInfo In source.GetType().GetProperties()
                If prop.Name = "isNew" OrElse prop.Name = "isChanged" OrElse GetType(IList).IsAssignableFrom(prop.PropertyType) Then Continue For
                prop.SetValue(target, prop.GetValue(source, Nothing), Nothing)
            Next
        End Sub

    End Class

End Namespace
