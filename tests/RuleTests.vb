Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.Services
Imports TALMEBEX.Finance.CaseLoad
Imports TALMEBEX.Finance.CaseLoad.Interface.BusinessEntities
Imports TALMEBEX.Finance.CaseLoad.EntityTranslators
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.Services.Finance.BusinessObjects

''' <summary>
''' The rules that the screen's tasks rest on.
''' </summary>
Public Class RuleTests

    ''' <summary>
    ''' Builds an active agency so each test row differs only in its ID and name.
    ''' </summary>
    Private Shared Function Agency(ByVal id As Integer, ByVal name As String) As cLocalAgency
        Return New cLocalAgency() With {.FFLocalAgencyID = id, .Name = name, .Active = True}
    End Function

    <Fact>
    Public Sub ClientListFindsByEveryValueAndSortsStably()
        Dim list As New ClientList(Of cLocalAgency)
        For Each item As cLocalAgency In {Agency(2, "B"), Agency(1, "A"), Agency(2, "C"), Agency(3, "A")}
            list.Add(item)
        Next
        Dim found As New ClientList(Of cLocalAgency)
        ' Each key of the table names a property and its value must match; only the row with both
        ' Name "A" and ID 3 matches, and that is the fourth one added.
        list.FindIntheList(New Hashtable From {{"Name", "A"}, {"FFLocalAgencyID", 3}}, found)
        Assert.Same(list(3), found.Single())
        ' Rows with ID 2 are named "B" and "C", so no row meets both values and the method gives
        ' Nothing rather than throwing.
        Assert.Null(list.FindFirstInTheList(New Hashtable From {{"Name", "A"}, {"FFLocalAgencyID", 2}}))

        ' Descending by ID gives 3, 2, 2, 1; names A, B, C, A show that the two rows with ID 2
        ' keep the order they were added in.
        list.SortList("FFLocalAgencyID", System.ComponentModel.ListSortDirection.Descending)
        Assert.Equal({"A", "B", "C", "A"}, list.Select(Function(a) a.Name))
        list.SortList("FFLocalAgencyID", System.ComponentModel.ListSortDirection.Ascending)
        Assert.Equal({1, 2, 2, 3}, list.Select(Function(a) a.FFLocalAgencyID))
    End Sub

    <Fact>
    Public Sub AnEntityIsChangedOnlyWhileARecordedValueDiffers()
        Dim row As New cLocalAgencyCaseload()
        row.NewAllocationNr = 10
        ' Only properties recorded in OriginalValues are compared, so 10 is taken as the value the
        ' row was loaded with.
        row.OriginalValues.Add("NewAllocationNr", row.NewAllocationNr)
        Assert.False(row.isChanged)
        row.NewAllocationNr = Nothing
        Assert.True(row.isChanged)
        row.NewAllocationNr = 10
        Assert.False(row.isChanged)
        ' LaName has no recorded value, so changing it does not mark the row as changed.
        row.LaName = "not recorded"
        Assert.False(row.isChanged)
    End Sub

    <Fact>
    Public Sub OnlyNewChangedAndDeletedDataIsKeptForSaving()
        Using h As New Harness()
            ' Turns the service's data into the screen's entities through the translators the
            ' shell registered.
            Dim data As cCaseLoadDataSetEntity = h.RootWorkItem.Services.Get(Of IEntityTranslatorService)().Translate(Of cCaseLoadDataSetEntity)(h.GetCaseLoad())
            ' Freshly loaded data counts as unchanged, so nothing needs saving.
            Assert.False(data.CheckIfSaveNeeded())
            Dim withDeletedRow As cCaseload = data.cCaseloadList(1)
            ' Moving a row into the deleted list is what marks a deletion, and that alone makes a
            ' save needed.
            withDeletedRow.cLocalAgencyCaseloadDeletedList.Add(withDeletedRow.cLocalAgencyCaseloadList(0))
            withDeletedRow.cLocalAgencyCaseloadList.RemoveAt(0)
            Assert.True(data.CheckIfSaveNeeded())
            data.cCaseloadList(0).cLocalAgencyCaseloadList(1).LaWomen = 1

            data.RemoveUnchanged()
            ' Only the caseload with an edited row and the one with a deleted row survive the
            ' pruning.
            Assert.Equal(2, data.cCaseloadList.Count)
            Assert.Equal(1, data.cCaseloadList(0).cLocalAgencyCaseloadList.Single().LaWomen)
            ' The remaining rows of the caseload with a deletion were not edited, so they are
            ' dropped while its deleted list stays.
            Assert.Empty(withDeletedRow.cLocalAgencyCaseloadList)
            Assert.Empty(data.cTwelveMonCostList)
        End Using
    End Sub

    <Fact>
    Public Sub LoadValuesGivesZeroSharesForZeroFiguresAndTakesTheStrictlyEarlierCaseload()
        Using h As New Harness()
            Dim presenter As CaseLoadViewPresenter = h.RootWorkItem.Items.AddNew(Of CaseLoadViewPresenter)()
            presenter.data = h.RootWorkItem.Services.Get(Of IEntityTranslatorService)().Translate(Of cCaseLoadDataSetEntity)(h.GetCaseLoad())
            Dim experimental As cCaseload = presenter.data.cCaseloadList(0)
            Dim rows As ClientList(Of cLocalAgencyCaseload) = experimental.cLocalAgencyCaseloadList
            rows(0).Part12Mn = 0
            rows(1).PrevAllocationNr = 0
            rows(2).NewAllocationNr = 0
            presenter.LoadValues(experimental)
            ' A zero in the figure a share divides by gives "0%" instead of a division error.
            Assert.Equal({"0%", "0%", "0%"}, {rows(0).AchievementPercentage, rows(1).PreviousPercentage, rows(2).NewPercentage})
            Assert.Equal({"80%", "67%", "100%"}, {rows(0).PreviousPercentage, rows(0).NewPercentage, rows(2).AchievementPercentage})

            ' A non-experimental caseload on the same date as the one shown is not its previous one.
            experimental.ExperimentalIn = False
            experimental.EffectiveDt = New Date(2026, 1, 1)
            ' Caseload 1 takes the latest caseload dated strictly before its own as its previous
            ' one.
            presenter.LoadValues(presenter.data.cCaseloadList(1))
            Assert.Equal("07/01/2025", presenter.data.cCaseloadList(1).PreviousAllocationDate)
            presenter.LoadValues(presenter.data.cCaseloadList(2))
            ' With no earlier caseload, the previous date is Date.MinValue as text.
            Assert.Equal(CStr(Date.MinValue), presenter.data.cCaseloadList(2).PreviousAllocationDate)
        End Using
    End Sub

    <Fact>
    Public Sub TheTranslatorServicePicksTheTranslatorByBothTypes()
        Dim service As New EntityTranslatorService()
        service.RegisterEntityTranslator(New ThreeMonCostTranslator())
        service.RegisterEntityTranslator(New TwelveMonCostTranslator())
        ' The pair of source and target types picks the twelve-month translator, not the
        ' three-month one.
        Dim screen As cTwelveMonCost = service.Translate(Of cTwelveMonCost)(New TwelveMonCost() With {.TwelveMonthCost = 45.3D})
        Assert.Equal(45.3D, service.Translate(Of TwelveMonCost)(screen).TwelveMonthCost)
        ' No registered translator handles this pair of types, so the call throws, and the message
        ' names both types.
        Dim missing As Exception = Assert.ThrowsAny(Of Exception)(Function() service.Translate(Of cFTERatioClinic)(New FTERatioClinic()))
        Assert.Contains("FTERatioClinic", missing.Message)
        Assert.Contains("cFTERatioClinic", missing.Message)
    End Sub

End Class
