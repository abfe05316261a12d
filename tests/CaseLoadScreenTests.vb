Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Finance.CaseLoad
Imports TALMEBEX.Finance.CaseLoad.Interface.BusinessEntities
Imports TALMEBEX.Services.Finance.BusinessObjects
Imports TALMEBEX.LoginController.Services

''' <summary>
''' One test for each task of the Caseload screen, run through the shell as a user runs it.
''' </summary>
Public Class CaseLoadScreenTests

    ''' <summary>
    ''' Takes the stored data from the harness through the translator the module registered, into
    ''' the screen's entities and back, so a translator or a login service that is not set up fails
    ''' here first.
    ''' </summary>
    <Fact>
    Public Sub LoadingTheModuleRegistersTheTranslatorsWithTheLogin()
        Using h As New Harness()
            Dim translator As IEntityTranslatorService = h.RootWorkItem.Services.Get(Of IEntityTranslatorService)()
            Dim data As cCaseLoadDataSetEntity = translator.Translate(Of cCaseLoadDataSetEntity)(h.GetCaseLoad())
            ' The first caseload is the newest one, because GetCaseLoad orders by EffectiveDt
            ' descending, so the counts here belong to the 03/01/2026 caseload.
            Assert.Equal(3, data.cCaseloadList(0).cLocalAgencyCaseloadList.Count)
            Assert.Equal("Pat Morgan", data.cCaseloadList(0).ModifiedUserName)
            Assert.Equal({3, 2, 2, 3}, {data.cParticipantManPartReadOnlyList.Count, data.cTwelveMonCostList.Count, data.cThreeMonCostList.Count, data.cFTERatioClinicList.Count})

            Dim sent As CaseLoadDataSetEntity = translator.Translate(Of CaseLoadDataSetEntity)(data)
            ' LoginService keeps its session ID in a Shared field, so a new instance returns the
            ' same Guid the translator stamped onto the outgoing entity.
            Assert.Equal(New LoginService().GetSessionID(), sent.SessionID)
            ' Translating back keeps the list order, so index 2 is still the oldest caseload and
            ' still carries all three of its agency rows.
            Assert.Equal(3, sent.CaseloadList(2).LocalAgencyCaseloadList.Count)
        End Using
    End Sub

    <Fact>
    Public Sub OpeningTheScreenShowsTheStoredCaseloadsReadOnlyWithThePermissions()
        Using h As New Harness()
            Dim view As Form = h.OpenCaseload()
            Dim grid As DataGridView = Harness.Find(Of DataGridView)(view, "grdCaseLoad")
            Assert.Equal("03/01/2026", Harness.Current(view).EffectiveDtString)
            Assert.Equal(3, grid.RowCount)
            Assert.True(grid.ReadOnly)
            Assert.Equal("2,093", Harness.Find(Of Label)(view, "lblTotalEligible").Text)
            Assert.Equal("2,160", Harness.Find(Of Label)(view, "lblTotalAllocation").Text)
            Assert.Equal("94%", Harness.Find(Of Label)(view, "lblTotalAchievement").Text)
            Assert.Equal("$1,280,656", Harness.Find(Of Label)(view, "lblTotalFoodCosts").Text)
            Assert.Equal("01/01/2026", Harness.Find(Of Label)(view, "lblprevAllocationDate").Text)
            Assert.Equal("Pat Morgan", Harness.Find(Of Label)(view, "lblModifiedUser").Text)
            Assert.Equal("02/25/2026", Harness.Find(Of Label)(view, "lblmodifiedDate").Text)
            Assert.True(Harness.Navigator(view).Controls.OfType(Of Button)().Where(Function(b) b.Text.Length > 1).All(Function(b) b.Enabled))
            Assert.True(h.Shell.MainToolStrip.Items.ContainsKey("Save"))
            Assert.True(h.Shell.MessageList.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub BrowsingMovesTheHeaderAndTheGridToTheOtherCaseload()
        Using h As New Harness()
            Dim view As Form = h.OpenCaseload()
            Harness.Click(view, ">")
            Assert.Equal("01/01/2026", Harness.Current(view).EffectiveDtString)
            Assert.Equal("07/01/2025", Harness.Find(Of Label)(view, "lblprevAllocationDate").Text)
            Assert.Equal("2,050", Harness.Find(Of Label)(view, "lblTotalAllocation").Text)
            Assert.Equal(310, Harness.Find(Of DataGridView)(view, "grdCaseLoad").Rows(0).Cells("Women").Value)
        End Using
    End Sub

    <Fact>
    Public Sub TheDollarsViewShowsTheCostColumns()
        Using h As New Harness()
            Dim view As Form = h.OpenCaseload()
            Dim grid As DataGridView = Harness.Find(Of DataGridView)(view, "grdCaseLoad")
            ' Checking rdbAll switches to the Dollars view. Checking rdbParticipant afterwards
            ' must hide the cost column again, so the switch works in both directions.
            Harness.Find(Of RadioButton)(view, "rdbAll").Checked = True
            Assert.Equal("Caseload - Dollars View", Harness.Find(Of Label)(view, "lblCaseLoad").Text)
            Assert.True(grid.Columns("NewCost").Visible)
            Assert.False(grid.Columns("Newpercentage").Visible)
            Harness.Find(Of RadioButton)(view, "rdbParticipant").Checked = True
            Assert.Equal("Caseload - Participant View", Harness.Find(Of Label)(view, "lblCaseLoad").Text)
            Assert.False(grid.Columns("NewCost").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AddingCarriesTheLatestStoredNonExperimentalCaseload()
        Using h As New Harness()
            Dim view As Form = h.OpenCaseload()
            ' Agency 2's FTE is zero and agency 3's is missing: neither gets an FTE ratio.
            Dim presenter As CaseLoadViewPresenter = DirectCast(view.GetType().GetField("_presenter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(view), CaseLoadViewPresenter)
            presenter.data.cFTERatioClinicList(1).FTE = 0
            presenter.data.cFTERatioClinicList(2).FTE = Nothing
            Harness.Click(view, "Add")
            Dim added As cCaseload = Harness.Current(view)
            Assert.True(added.isNew)
            ' Three stored caseloads plus the added one.
            Assert.Equal(4, Harness.Navigator(view).BindingSource.Count)
            Dim first As cLocalAgencyCaseload = added.cLocalAgencyCaseloadList(0)
            ' The new caseload starts with the previous allocation as its new allocation, so both
            ' are 1200 for the first agency.
            Assert.Equal({310, 1200, 1200}, {first.LaWomen, first.PrevAllocationNr.Value, first.NewAllocationNr.Value})
            ' PrevCost is the previous allocation times the twelve-month cost: 1200 × 999.99 =
            ' 1,199,988.
            Assert.Equal(1199988D, first.PrevCost)
            Assert.Equal(999.99D, first.Cost12Mn)
            Assert.Equal(999.99D, first.Cost3Mn)
            Assert.Equal(300D, first.FTERatio)
            Assert.Null(added.cLocalAgencyCaseloadList(1).FTERatio)
            Assert.Null(added.cLocalAgencyCaseloadList(2).FTERatio)
            ' Agency 3 has no twelve-month cost in the data, so Cost12Mn stays Nothing instead of
            ' becoming zero.
            Assert.Null(added.cLocalAgencyCaseloadList(2).Cost12Mn)
            Assert.Equal("$1,224,903", Harness.Find(Of Label)(view, "lblTotalFoodCosts").Text)
            Dim grid As DataGridView = Harness.Find(Of DataGridView)(view, "grdCaseLoad")
            Assert.False(grid.ReadOnly)
            ' The grid becomes editable, but NewCost is a computed column and stays read-only.
            Assert.True(grid.Columns("NewCost").ReadOnly)
        End Using
    End Sub

    <Fact>
    Public Sub EditingRecomputesAndAnEmptyNewAllocStopsNavigation()
        Using h As New Harness()
            Dim view As Form = h.OpenCaseload()
            Harness.Click(view, "Edit")
            ' Total allocation rises from 2,160 to 2,240, a rise of 80, so row 2's New Alloc was
            ' 320 before this edit.
            Harness.Type(view, 2, "NewAlloc", "400")
            Assert.Equal("2,240", Harness.Find(Of Label)(view, "lblTotalAllocation").Text)
            Assert.True(Harness.Navigator(view).EnableNavigation)

            ' Clearing a required cell must post a message naming the agency and turn navigation
            ' off, so the user cannot move to another record while this one is invalid.
            Harness.Type(view, 2, "NewAlloc", "")
            Assert.Equal("New Alloc is required for local agency Eastgate Community Health.", h.Shell.MessageList.GetItemText(h.Shell.MessageList.Items(0)))
            Assert.False(Harness.Navigator(view).EnableNavigation)
        End Using
    End Sub

    <Fact>
    Public Sub DeletingAfterTheConfirmationPutsTheCaseloadOnTheDeletedLists()
        Using h As New Harness()
            Dim view As Form = h.OpenCaseload()
            Dim experimental As cCaseload = Harness.Current(view)
            ' Answer collects every prompt shown. Except leaves nothing only when the delete
            ' confirmation was the sole prompt. Answering No must leave the same caseload object
            ' current.
            Assert.Empty(Harness.Answer(Sub() Harness.Click(view, "Delete"), DialogResult.No).Except({"Are you sure you want to delete this Caseload record?"}))
            Assert.Same(experimental, Harness.Current(view))

            Harness.Answer(Sub() Harness.Click(view, "Delete"), DialogResult.Yes)
            Assert.Equal(2, Harness.Navigator(view).BindingSource.Count)
            ' Deleting a caseload moves all three of its agency rows onto its deleted list.
            Assert.Equal(3, experimental.cLocalAgencyCaseloadDeletedList.Count)
            h.Shell.MainToolStrip.Items("Save").PerformClick()
            ' SaveCaseLoad removes each entry of CaseloadDeletedList by ID, so reading again
            ' afterwards finds two caseloads.
            Assert.Equal(experimental.ID, h.Saved.Single().CaseloadDeletedList.Single().ID)
            Assert.Equal(2, h.GetCaseLoad().CaseloadList.Count)
        End Using
    End Sub

    <Fact>
    Public Sub SavingSendsOnlyTheChangesAndShowsTheReloadedCaseloadReadOnly()
        Using h As New Harness()
            Dim view As Form = h.OpenCaseload()
            Harness.Click(view, ">")
            Dim id As Guid = Harness.Current(view).ID
            Harness.Click(view, "Edit")
            Harness.Type(view, 0, "NewAlloc", "1300")
            h.Shell.MainToolStrip.Items("Save").PerformClick()
            ' DoEvents lets the reload that follows the save finish before the view is inspected.
            Application.DoEvents()

            ' Only the edited caseload goes out, and only with its single changed row.
            ' SaveCaseLoad finds that row by ID and copies its fields because isChanged is set.
            Dim sent As Caseload = h.Saved.Single().CaseloadList.Single()
            Assert.Equal(1300, sent.LocalAgencyCaseloadList.Single().NewAllocationNr)
            Assert.Equal(Harness.PatMorgan, sent.LocalAgencyCaseloadList.Single().ModifyStfpID)
            ' The read-only participation list is not sent back with a save.
            Assert.Empty(h.Saved.Single().ParticipantManPartReadOnlyList)
            ' After the reload the view stays on the same caseload ID, now with isChanged cleared
            ' and the saved value of 1300.
            Assert.Equal(id, Harness.Current(view).ID)
            Assert.False(Harness.Current(view).isChanged)
            Assert.Equal(1300, Harness.Current(view).cLocalAgencyCaseloadList(0).NewAllocationNr)
            Assert.True(Harness.Find(Of DataGridView)(view, "grdCaseLoad").ReadOnly)
        End Using
    End Sub

    ''' <summary>
    ''' Yes saves once and then closes. No closes without saving. Cancel keeps the shell, the view
    ''' and the Save button.
    ''' </summary>
    <Theory>
    <InlineData(DialogResult.Yes, 1, True)>
    <InlineData(DialogResult.No, 0, True)>
    <InlineData(DialogResult.Cancel, 0, False)>
    Public Sub ClosingWithPendingChangesAsksFirst(ByVal answer As DialogResult, ByVal saves As Integer, ByVal closes As Boolean)
        Using h As New Harness()
            Dim view As Form = h.OpenCaseload()
            Harness.Click(view, "Edit")
            Harness.Type(view, 0, "NewAlloc", "1300")
            Dim asked As List(Of String) = Harness.Answer(Sub() h.Shell.Close(), answer)
            Assert.Equal({"Do you want to save your changes before closing?"}, asked)
            Assert.Equal(saves, h.Saved.Count)
            Assert.Equal(closes, h.Shell.IsDisposed)
            Assert.Equal(Not closes, h.Shell.MainWorkspace.Controls.Contains(view))
            Assert.Equal(Not closes, h.Shell.MainToolStrip.Items.ContainsKey("Save"))
        End Using
    End Sub

    <Fact>
    Public Sub TranslatingStampsTheNewAndChangedRowsAndRecordsTheLoadedValues()
        Using h As New Harness()
            Dim translator As IEntityTranslatorService = h.RootWorkItem.Services.Get(Of IEntityTranslatorService)()
            Dim caseload As cCaseload = translator.Translate(Of cCaseLoadDataSetEntity)(h.GetCaseLoad()).cCaseloadList(0)
            Dim changed As cLocalAgencyCaseload = caseload.cLocalAgencyCaseloadList(2)
            Assert.Equal(320, changed.OriginalValues("NewAllocationNr"))
            Assert.Equal("Lee Chen", changed.ModifiedUserName)
            ' LocalModifiedDt is the stored UTC ModifyDt converted to local time.
            Assert.Equal(changed.ModifyDt.ToLocalTime(), changed.LocalModifiedDt)
            Dim stored As Date = changed.ModifyDt
            changed.NewAllocationNr = 330
            caseload.cLocalAgencyCaseloadList.Add(New cLocalAgencyCaseload(True, caseload.ID, Guid.NewGuid()))

            ' Taken before translating, so the stamps written during translation must fall between
            ' this time and Date.UtcNow.
            Dim started As Date = Date.UtcNow
            Dim rows As List(Of LocalAgencyCaseload) = translator.Translate(Of Caseload)(caseload).LocalAgencyCaseloadList
            Assert.Equal(Harness.PatMorgan, rows(2).ModifyStfpID)
            Assert.InRange(rows(2).ModifyDt, started, Date.UtcNow)
            ' A changed row gets a new modifier and a new ModifyDt, but keeps its InsertDt. An
            ' untouched row keeps its ModifyDt.
            Assert.Equal(caseload.cLocalAgencyCaseloadList(2).InsertDt, rows(2).InsertDt)
            Assert.Equal(caseload.cLocalAgencyCaseloadList(1).ModifyDt, rows(1).ModifyDt)
            ' The row added above goes out marked new, stamped as inserted by the signed-in user.
            Assert.True(rows(3).isNew)
            Assert.Equal(Harness.PatMorgan, rows(3).InsertStfpID)
            Assert.InRange(rows(3).InsertDt, started, Date.UtcNow)
            Assert.NotEqual(stored, rows(2).ModifyDt)
        End Using
    End Sub

End Class
