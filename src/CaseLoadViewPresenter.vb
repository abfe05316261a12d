' Presents and maintains caseload records: each record holds one row per local agency with counts,
' allocations, participation and costs. OnViewReady loads the caseload dataset from the finance
' proxy service, translates it into the client entity kept in _caseLoadEntity, and binds the view.
' The view reads that state back through data, UnExperimentalCaseLoad and GetLocalAgencies, and
' calls CreateCaseLoad and LoadValues to seed and total records. Saving runs through CheckAndSave
' or the save task into Save, which refuses while ValidateLaCaseLoad has left errors in
' _strErrormsg. Save then reloads from the service. The "CloseYourView" and "Close" broker events
' both end in CloseMyView, whose answer tells the publisher whether the view may close.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Services.Finance
Imports System.Collections.ObjectModel
Imports TALMEBEX.Infrastructure.Interface.Services
Imports System.Text
Imports TALMEBEX.Infrastructure.Interface
Imports System.Windows.Forms
Imports Microsoft.Practices


Public Class CaseLoadViewPresenter
    Inherits TALMEBEX.Infrastructure.Interface.Presenter(Of ICaseLoadView)

#Region "Declaration"
    ''' <summary>
    ''' Proxy used for both GetCaseLoad and SaveCaseLoad; it deals in BusinessObjects entities, so
    ''' every exchange passes through _translator.
    ''' </summary>
    Private _caseLoadService As FinanceProxyService.IFinanceProxyService
    Private _codeService As CodeController.Interface.Services.ICodeService
    Private _translator As Infrastructure.Interface.Services.IEntityTranslatorService
    Private _systemParmService As SystemParameterController.Interface.Services.ISystemParameterService
    ''' <summary>
    ''' Client-side dataset shared by every method here; it is set in OnViewReady, replaced after
    ''' each Save, and can also be replaced through data.
    ''' </summary>
    Private _caseLoadEntity As CaseLoad.Interface.BusinessEntities.cCaseLoadDataSetEntity
    Private _codelocalagencyService As LAClinicCountiesController.Interface.Services.ILocalAgencyService
    ''' <summary>
    ''' Error text from the latest ValidateLaCaseLoad call; Save proceeds only while it is empty,
    ''' and it stays Nothing until validation or Save first creates it.
    ''' </summary>
    Private _strErrormsg As StringBuilder
    Private _loginservice As LoginController.Interface.Services.ILoginService
#End Region

#Region "Properties"
    ''' <summary>
    ''' Injected login service, read only by Setsecurity to get the user's local agency and clinic.
    ''' </summary>
    <CompositeUI.ServiceDependency()> _
    Public WriteOnly Property LoginService() As LoginController.Interface.Services.ILoginService
        Set(ByVal value As LoginController.Interface.Services.ILoginService)
            _loginservice = value
        End Set
    End Property

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Both services arrive through constructor injection; the other services are injected later
    ''' through the write-only properties.
    ''' </summary>
    Public Sub New(<CompositeUI.ServiceDependency()> ByVal CaseLoadService As FinanceProxyService.IFinanceProxyService, <CompositeUI.ServiceDependency()> ByVal translator As Infrastructure.Interface.Services.IEntityTranslatorService)

        _translator = translator

        _caseLoadService = CaseLoadService
    End Sub
#End Region

#Region "Composite UI Event Subscriptions"

    <CompositeUI.ServiceDependency()> _
    Public WriteOnly Property CodeService() As CodeController.Interface.Services.ICodeService
        Set(ByVal value As CodeController.Interface.Services.ICodeService)
            _codeService = value
        End Set
    End Property

    <CompositeUI.ServiceDependency()> _
    Public WriteOnly Property SystemParmService() As SystemParameterController.Interface.Services.ISystemParameterService
        Set(ByVal value As SystemParameterController.Interface.Services.ISystemParameterService)
            _systemParmService = value
        End Set
    End Property

    ''' <summary>
    ''' Backs GetLocalAgencies, which CreateCaseLoad and LoadValues use to match agency rows.
    ''' </summary>
    <CompositeUI.ServiceDependency()> _
    Public WriteOnly Property CodeLocalagencyService() As LAClinicCountiesController.Interface.Services.ILocalAgencyService
        Set(ByVal value As LAClinicCountiesController.Interface.Services.ILocalAgencyService)
            _codelocalagencyService = value
        End Set
    End Property

#End Region

#Region "Override Methods"
    ''' <summary>
    ''' The dataset is fetched and translated before BindData, so data already holds fresh content
    ''' when the view binds.
    ''' </summary>
    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()

        ' always add a save task.
        MyBase.AddSaveTask("Save", "&Save")

        Dim DNCaseLoadEntity As BusinessObjects.CaseLoadDataSetEntity

        DNCaseLoadEntity = _caseLoadService.GetCaseLoad
        _caseLoadEntity = _translator.Translate(Of CaseLoad.Interface.BusinessEntities.cCaseLoadDataSetEntity)(DNCaseLoadEntity)

        MyBase.View.BindData()
        ShowSystemMessage()
    End Sub


#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Queries the service anew on every access; LoadValues reads it once per agency row.
    ''' </summary>
    Public ReadOnly Property GetLocalAgencies() As ClientList(Of LAClinicCountiesController.Interface.BusinessEntities.cLocalAgency)
        Get
            Return _codelocalagencyService.GetLocalAgencies(False, True)
        End Get
    End Property

    Public Property data() As CaseLoad.Interface.BusinessEntities.cCaseLoadDataSetEntity

        Get
            Return _caseLoadEntity
        End Get

        Set(ByVal value As CaseLoad.Interface.BusinessEntities.cCaseLoadDataSetEntity)
            _caseLoadEntity = value

        End Set

    End Property

    ''' <summary>
    ''' Retreiving Non-experimental Case loads sorting them by EffectiveDt Descending
    ''' </summary>
    Public ReadOnly Property UnExperimentalCaseLoad() As ClientList(Of CaseLoad.Interface.BusinessEntities.cCaseload)

        Get

            ' Filters on ExperimentalIn = False into a new list, leaving data.cCaseloadList
            ' unchanged, then sorts newest EffectiveDt first.
            Dim returnList As ClientList(Of CaseLoad.Interface.BusinessEntities.cCaseload)
            Dim unExperimentalList As New ClientList(Of CaseLoad.Interface.BusinessEntities.cCaseload)
            Dim searchHashTable As New Hashtable
            returnList = data.cCaseloadList
            searchHashTable.Add("ExperimentalIn", False)
            returnList.FindIntheList(searchHashTable, unExperimentalList)
            unExperimentalList.SortList("EffectiveDt", System.ComponentModel.ListSortDirection.Descending)
            Return unExperimentalList
        End Get
    End Property

    ''' <summary>
    ''' Returns the Non-experimental Case load before the effective date
    ''' </summary>
    Private Function PreviousCaseLoad(ByVal recDate As DateTime) As CaseLoad.Interface.BusinessEntities.cCaseload
        Dim returncaseload As CaseLoad.Interface.BusinessEntities.cCaseload = Nothing
        ' Because UnExperimentalCaseLoad is newest-first, the first entry with an earlier date is
        ' the latest one before recDate. With dates D3 > D2 > D1 and recDate between D2 and D3, D2
        ' is returned. An equal date does not count, and Nothing is returned when none is earlier.
        For Each tempcaseload As CaseLoad.Interface.BusinessEntities.cCaseload In UnExperimentalCaseLoad

            If tempcaseload.EffectiveDt < recDate Then
                returncaseload = tempcaseload
                Exit For
            End If
        Next
        Return returncaseload

    End Function


#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Closes the view, removes the save task and system message, disposes the view if it supports
    ''' it, and then disposes the presenter.
    ''' </summary>
    Public Sub OnCloseView()
        MyBase.CloseView()
        Me.RemoveSaveTask()
        RemoveSystemMessage()

        If TypeOf MyBase.View Is IDisposable Then
            DirectCast(MyBase.View, IDisposable).Dispose()
        End If
        Me.Dispose()
    End Sub


    ''' <summary>
    ''' Writes into e.Data whether closing may go ahead; the view closes only when CheckAndSave
    ''' returns True.
    ''' </summary>
    Private Sub CloseMyView(ByVal e As TALMEBEX.Infrastructure.Interface.EventArgs(Of Boolean))

        MyBase.View.SetFocus()
        e.Data = CheckAndSave()
        If e.Data Then

            OnCloseView()

        End If

    End Sub


    ''' <summary>
    ''' Returns a caseload with a new caseload record filled with Data with a collection of local agencies caseloads
    ''' </summary>
    Public Function CreateCaseLoad() As CaseLoad.Interface.BusinessEntities.cCaseload


        Dim newCaseload As CaseLoad.Interface.BusinessEntities.cCaseload
        '' caseload dataSetEntity object  - for families per LA
        newCaseload = New CaseLoad.Interface.BusinessEntities.cCaseload(True)
        Dim LaCaseLoadComparelist As New ClientList(Of CaseLoad.Interface.BusinessEntities.cLocalAgencyCaseload)

        '' Caseload.cLocalagency object  - for families per LA
        Dim newLaCaseload As CaseLoad.Interface.BusinessEntities.cLocalAgencyCaseload


        ' Creates one row per local agency, keyed by the new caseload's ID and the agency ID, and
        ' copies its display ID and name.
        For Each la As LAClinicCountiesController.Interface.BusinessEntities.cLocalAgency In GetLocalAgencies()
            newLaCaseload = New CaseLoad.Interface.BusinessEntities.cLocalAgencyCaseload(True, newCaseload.ID, la.ID)
            newLaCaseload.LaId = la.FFLocalAgencyID
            newLaCaseload.LaName = la.LocalAgency_FFID_Name
            newCaseload.cLocalAgencyCaseloadList.Add(newLaCaseload)

        Next

        '' Getting the Latest CaseLoad record
        For CaseLoadRecCount As Integer = 0 To data.cCaseloadList.Count - 1
            ' Walks data.cCaseloadList in its stored order without sorting. It collects the agency
            ' rows of the first entry that is both saved and non-experimental, then stops.
            Dim _caseload As CaseLoad.Interface.BusinessEntities.cCaseload = data.cCaseloadList(CaseLoadRecCount)
            If Not _caseload.isNew Then

                If Not _caseload.ExperimentalIn Then
                    For Each _lacaseload As CaseLoad.Interface.BusinessEntities.cLocalAgencyCaseload In _caseload.cLocalAgencyCaseloadList
                        LaCaseLoadComparelist.Add(_lacaseload)
                    Next
                    Exit For
                End If
            End If
        Next


        '' pulling the record from last caseload so that the current caseload screen could pull the data to fill the grid
        If LaCaseLoadComparelist.Count > 0 Then
            ' Matches each new row to the previous record's row by LA_ID. Both PrevAllocationNr
            ' and NewAllocationNr take the old NewAllocationNr, so the new allocation starts equal
            ' to the last one. PrevCost takes the old LaNewCost.
            For Each lacaseload As CaseLoad.Interface.BusinessEntities.cLocalAgencyCaseload In newCaseload.cLocalAgencyCaseloadList

                Dim compareHashtable As New Hashtable
                compareHashtable.Add("LA_ID", lacaseload.LA_ID)
                Dim compareCase As CaseLoad.Interface.BusinessEntities.cLocalAgencyCaseload = LaCaseLoadComparelist.FindFirstInTheList(compareHashtable)
                If compareCase IsNot Nothing Then
                    lacaseload.LaWomen = compareCase.WomenNr
                    lacaseload.LaInfant = compareCase.InfantNr
                    lacaseload.LaChild = compareCase.ChildNr
                    lacaseload.LaWaiting = compareCase.WaitingListNr
                    lacaseload.PrevAllocationNr = compareCase.NewAllocationNr
                    lacaseload.NewAllocationNr = compareCase.NewAllocationNr
                    lacaseload.PrevCost = compareCase.LaNewCost
                Else
                    ' An agency missing from the previous record gets zero counts; its allocation
                    ' and cost fields keep whatever the constructor set.
                    lacaseload.LaWomen = 0
                    lacaseload.LaInfant = 0
                    lacaseload.LaChild = 0
                    lacaseload.LaWaiting = 0
                End If
            Next
        Else
            ' With no saved non-experimental record to copy from, every agency starts with zero
            ' counts.
            For Each lacaseload As CaseLoad.Interface.BusinessEntities.cLocalAgencyCaseload In newCaseload.cLocalAgencyCaseloadList
                lacaseload.LaWomen = 0
                lacaseload.LaInfant = 0
                lacaseload.LaChild = 0
                lacaseload.LaWaiting = 0

            Next
        End If

        ' Fills each agency's participation, costs and FTE ratio from the read-only lists. IDs are
        ' compared as trimmed strings, and when several entries match, the last one wins.
        For Each Localagency In newCaseload.cLocalAgencyCaseloadList
            '' Calculating the Total ideal-participation
            For Each LocalagencyPart In _caseLoadEntity.cParticipantManPartReadOnlyList
                If Localagency.LA_ID.ToString.Trim.Equals(LocalagencyPart.LA_ID.ToString.Trim) Then
                    Localagency.Part12Mn = LocalagencyPart.AvgManPart
                End If
            Next
            '' Taking 12Month cost into account for Projected FY cost
            For Each La12monthCost In _caseLoadEntity.cTwelveMonCostList
                If Localagency.LA_ID.ToString.Trim.Equals(La12monthCost.La_id.ToString.Trim) Then
                    ' A missing or zero cost leaves Cost12Mn unset; larger costs are capped, so
                    ' 1,250.40 becomes 999.99 while 850 is kept.
                    If La12monthCost.TwelveMonthCost.HasValue AndAlso La12monthCost.TwelveMonthCost.Value <> 0 Then
                        If CDbl(La12monthCost.TwelveMonthCost.Value) <= 999.99 Then
                            Localagency.Cost12Mn = La12monthCost.TwelveMonthCost
                        Else
                            Localagency.Cost12Mn = 999.99
                        End If
                    End If
                End If
            Next
            '' if 12month cost is not available then 3 month costs.
            For Each La3monthCost In _caseLoadEntity.cThreeMonCostList
                ' Uses the same cap and zero rule as the twelve-month cost. Both cost fields are
                ' filled whenever their own data exists.
                If Localagency.LA_ID.ToString.Trim.Equals(La3monthCost.La_id.ToString.Trim) Then
                    If La3monthCost.ThreeMonthCost.HasValue AndAlso La3monthCost.ThreeMonthCost.Value <> 0 Then
                        If CDbl(La3monthCost.ThreeMonthCost.Value) <= 999.99 Then

                            Localagency.Cost3Mn = La3monthCost.ThreeMonthCost
                        Else
                            Localagency.Cost3Mn = 999.99
                        End If
                    End If
                End If
            Next

            ' Runs after the participation loop because the ratio needs Part12Mn already set for
            ' this agency.
            For Each FTERatio In _caseLoadEntity.cFTERatioClinicList
                If Localagency.LA_ID.ToString.Trim.Equals(FTERatio.LA_ID.ToString.Trim) Then
                    If Localagency.Part12Mn.HasValue AndAlso FTERatio.FTE.HasValue AndAlso FTERatio.FTE.Value <> 0 Then
                        ' FTE ratio is twelve-month average participation per FTE, e.g. 1,200
                        ' participants over 4.0 FTE gives 300. It is only set when Part12Mn
                        ' was found for this agency above and its FTE is known and not zero.
                        Localagency.FTERatio = CDec(Localagency.Part12Mn.Value) / CDec(FTERatio.FTE.Value)
                    End If
                End If

            Next
        Next



        Return newCaseload

    End Function
    ''' <summary>
    ''' Recomputes header totals, agency costs and percentages for the given record, then records
    ''' who changed it last.
    ''' </summary>
    Public Sub LoadValues(ByVal item As CaseLoad.Interface.BusinessEntities.cCaseload)
        Dim _totalwomenchildinfant As Decimal = 0.0
        Dim _totalprevallocation As Decimal = 0.0
        Dim _totalprevfoodcost As Decimal = 0.0
        Dim _totalIdealPart As Decimal = 0.0
        Dim _totalcurrentallocation As Decimal = 0.0
        Dim _totalNewfoodcost As Decimal = 0.0
        Dim _totalwaiting As Decimal = 0.0

        ' Shows the effective date of the latest non-experimental record before this one,
        ' formatted as MM/dd/yyyy.
        Dim _Prevcaseload As CaseLoad.Interface.BusinessEntities.cCaseload = PreviousCaseLoad(item.EffectiveDt)
        If _Prevcaseload IsNot Nothing Then
            item.PreviousAllocationDate = _Prevcaseload.EffectiveDt.ToString("MM/dd/yyyy")
        Else
            item.PreviousAllocationDate = DateTime.MinValue
        End If

        ' Only rows whose LA_ID matches an agency from GetLocalAgencies enter the totals; other
        ' rows are skipped in this pass. The item's totals are rewritten after each matched row,
        ' so they always hold the running sums.
        For Each localagency In item.cLocalAgencyCaseloadList
            Dim tmpHT As New Hashtable
            tmpHT.Add("ID", localagency.LA_ID)
            Dim tmplocalagency As LAClinicCountiesController.Interface.BusinessEntities.cLocalAgency = Me.GetLocalAgencies.FindFirstInTheList(tmpHT)
            If tmplocalagency IsNot Nothing Then
                ' Eligible counts add women, infants and children; for example, 100 + 40 + 60 adds
                ' 200 to TotalEligible.
                _totalwomenchildinfant = _totalwomenchildinfant + New Decimal(localagency.WomenNr + localagency.InfantNr + localagency.ChildNr)
                item.TotalEligible = _totalwomenchildinfant
                If localagency.PrevAllocationNr IsNot Nothing Then
                    _totalprevallocation = _totalprevallocation + CDec(localagency.PrevAllocationNr)
                    item.TotalPreviousAllocation = _totalprevallocation
                End If
                If localagency.PrevCost IsNot Nothing Then
                    _totalprevfoodcost = _totalprevfoodcost + CDec(localagency.PrevCost)
                End If
                ' The format rounds to whole dollars with thousands separators, so 12345.6 shows
                ' as "$12,346".
                item.TotalPreviousFoodCost = _totalprevfoodcost.ToString("$###,###,###,##0")

                If localagency.Part12Mn IsNot Nothing Then
                    _totalIdealPart = _totalIdealPart + CDec(localagency.Part12Mn)
                    item.TotalParticipation = _totalIdealPart
                End If
                If localagency.NewAllocationNr IsNot Nothing Then
                    _totalcurrentallocation = _totalcurrentallocation + CDec(localagency.NewAllocationNr)
                End If
                item.TotalAllocation = _totalcurrentallocation
                _totalwaiting = _totalwaiting + New Decimal(localagency.WaitingListNr)
                item.TotalWaiting = _totalwaiting

                localagency.LaName = tmplocalagency.Name
                localagency.LaId = tmplocalagency.FFLocalAgencyID
                If localagency.NewAllocationNr IsNot Nothing Then
                    If localagency.Cost12Mn IsNot Nothing Then
                        ' Set only when both allocation and twelve-month cost exist. For example,
                        ' 500 × 45.50 gives "$22,750"; Convert.ToInt32 rounds to the nearest
                        ' integer before formatting.
                        localagency.LaNewCost = Convert.ToInt32((localagency.NewAllocationNr * localagency.Cost12Mn.Value)).ToString("$###,###,###,##0")
                    End If
                End If


                '' 3. % Eligible(PART) for Prev Yr: # PART PREV YR / PREV Yr ALLOCATED/% Eligible (PART) field 
                If localagency.Part12Mn IsNot Nothing Then
                    If localagency.PrevAllocationNr IsNot Nothing Then
                        ' The "0%" format multiplies by 100, so participation 450 over allocation
                        ' 500 gives "90%". A zero on either side gives "0%", and a missing value
                        ' leaves the field as it was.
                        If localagency.Part12Mn = 0 Or localagency.PrevAllocationNr = 0 Then
                            '' Ignore the Calculation Cause of it will give the divising by zero error
                            localagency.AchievementPercentage = "0%"
                        Else
                            localagency.AchievementPercentage = (localagency.Part12Mn.Value / localagency.PrevAllocationNr.Value).ToString("0%")

                        End If
                    End If
                End If
                ' Adds this row's LaNewCost to the running new food cost total.
                _totalNewfoodcost = _totalNewfoodcost + CDbl(localagency.LaNewCost)
                item.TotalFoodCost = _totalNewfoodcost.ToString("$###,###,###,##0")
            End If
        Next
        ' Runs as a second pass because each share needs the allocation totals finished by the
        ' first loop. For example, 200 of a 1,000 total shows "20%", and a zero gives "0%".
        For Each localagency In item.cLocalAgencyCaseloadList
            If localagency.PrevAllocationNr IsNot Nothing Then
                If Not (localagency.PrevAllocationNr = 0 Or _totalprevallocation = 0) Then
                    localagency.PreviousPercentage = (CDec(localagency.PrevAllocationNr) / _totalprevallocation).ToString("0%")
                Else
                    localagency.PreviousPercentage = "0%"
                End If
            End If


            ' Overall achievement is total participation over total allocation, for example 900 /
            ' 1,000 = "90%". It is left unchanged when either total is zero.
            If Not (item.TotalParticipation = 0 Or item.TotalAllocation = 0) Then
                item.Achievement = (_totalIdealPart / _totalcurrentallocation).ToString("0%")
            End If
            If localagency.NewAllocationNr IsNot Nothing Then
                If Not (item.TotalAllocation = 0 Or localagency.NewAllocationNr = 0) Then
                    localagency.NewPercentage = (CDec(localagency.NewAllocationNr) / _totalcurrentallocation).ToString("0%")
                Else
                    localagency.NewPercentage = "0%"
                End If
            End If
        Next
        ' Sorts the agency rows by display ID before the modification scan and later display.
        item.cLocalAgencyCaseloadList.SortList("LaId", System.ComponentModel.ListSortDirection.Ascending)
        Dim _displayindex As Integer
        Dim _lastmodifieduser As String
        Dim _lastmodifieddt As Date
        Dim _lastmodifieddate As String
        _displayindex = 0
        _lastmodifieduser = String.Empty
        _lastmodifieddt = Nothing
        _lastmodifieddate = String.Empty
        ' Finds the latest LocalModifiedDt across the header and all its agency rows. The search
        ' starts from Nothing, which is Date's minimum, so any set date wins. Because the test is
        ' strict, a tie keeps the entry found first.
        If item IsNot Nothing Then
            With item
                If .LocalModifiedDt > _lastmodifieddt Then
                    _lastmodifieddt = .LocalModifiedDt
                    _lastmodifieduser = .ModifiedUserName
                    _lastmodifieddate = .LocalModifiedDate
                End If
                For _displayindex = 0 To .cLocalAgencyCaseloadList.Count - 1
                    With .cLocalAgencyCaseloadList(_displayindex)
                        If .LocalModifiedDt > _lastmodifieddt Then
                            _lastmodifieddt = .LocalModifiedDt
                            _lastmodifieduser = .ModifiedUserName
                            _lastmodifieddate = .LocalModifiedDate
                        End If
                    End With
                Next _displayindex

            End With
        End If
        item.ModifiedDt = _lastmodifieddate
        item.ModifiedUser = _lastmodifieduser
    End Sub
    ''' <summary>
    ''' Fills message 9040's placeholder with "Caseload record" and returns True only when the user
    ''' answers Yes.
    ''' </summary>
    Public Function GetDeleteConfirmation() As Boolean
        '' Getting confirmation for Delete
        Dim msg As TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage = Me.WorkItem.Services.Get(Of ErrorMessageController.Interface.Services.IErrorMessageService)(True).GetErrorMessage(9040)
        msg.PublicErrorDc = String.Format(msg.PublicErrorDc, "Caseload record")

        Dim dr As DialogResult = MessageBox.Show(msg.PublicErrorDc, "Delete Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Return dr.Equals(DialogResult.Yes)
    End Function

    ''' <summary>
    ''' Saving the Case load .
    ''' </summary>
    Protected Overrides Function Save() As Boolean

        MyBase.View.SetFocus()

        Dim bSaveSuccessful As Boolean = True

        ' Created here when no validation has run yet, so the length check below sees an empty
        ' builder.
        If _strErrormsg Is Nothing Then
            _strErrormsg = New StringBuilder
        End If

        ' perform save

        If _strErrormsg.Length <= 0 Then
            ' Captured before the reload replaces the entity, so the same record can be reselected
            ' by ID afterwards.
            Dim currentCaseload As CaseLoad.Interface.BusinessEntities.cCaseload = MyBase.View.CurrentCaseLoad
            PrepareToSave()
            ' The service is called only when something changed. RemoveUnchanged strips untouched
            ' rows first, so only changes are translated and sent.
            If _caseLoadEntity.CheckIfSaveNeeded Then

                _caseLoadEntity.RemoveUnchanged()
                _caseLoadService.SaveCaseLoad(_translator.Translate(Of BusinessObjects.CaseLoadDataSetEntity)(_caseLoadEntity))
            End If

            ' The entity is reloaded whether or not anything was saved, so the stripped entity is
            ' never kept.
            _caseLoadEntity = _translator.Translate(Of CaseLoad.Interface.BusinessEntities.cCaseLoadDataSetEntity)(_caseLoadService.GetCaseLoad)

            If currentCaseload IsNot Nothing Then MyBase.View.BindData(currentCaseload.ID)
            MyBase.View.MakeReadOnly(True)
        Else
            ' Pending validation errors block the save: they are shown, nothing is sent, and False
            ' is returned.
            MessageBox.Show(_strErrormsg.ToString, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            bSaveSuccessful = False
        End If

        Return bSaveSuccessful
    End Function

    ''' <summary>
    ''' Asks the view to prepare its data before Save checks whether anything needs saving.
    ''' </summary>
    Protected Sub PrepareToSave()
        MyBase.View.PrepareToSave()

    End Sub

    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()
        MyBase.View.PrepareToClose()
    End Sub

#End Region

#Region "Validation_Methods"
    ''' <summary>
    ''' Replaces _strErrormsg on every call, so the latest validation decides whether Save proceeds.
    ''' Returns True only when no rule failed.
    ''' </summary>
    Public Function ValidateLaCaseLoad(ByVal list As ClientList(Of CaseLoad.Interface.BusinessEntities.cLocalAgencyCaseload)) As Boolean
        Dim bStatus As Boolean

        _strErrormsg = New StringBuilder

        Dim _err As ErrorMessageController.Interface.Services.IErrorMessageService = Me.WorkItem.Services.Get(Of ErrorMessageController.Interface.Services.IErrorMessageService)()
        Dim _errormessages As New ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage)

        ' Get all errors from entity object validations
        For Each la As CaseLoad.Interface.BusinessEntities.cLocalAgencyCaseload In list
            Dim results As Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults
            results = Microsoft.Practices.EnterpriseLibrary.Validation.Validation.Validate(Of CaseLoad.Interface.BusinessEntities.cLocalAgencyCaseload)(la)

            ' Each result's Message holds an error number, which is converted to Int32, looked up,
            ' and formatted with the result's parameters.
            For Each result As TALMEBEX.Infrastructure.Interface.BusinessEntities.WICValidationResult In results
                Dim tmpError As ErrorMessageController.Interface.BusinessEntities.cErrorMessage = _err.GetErrorMessage(Convert.ToInt32(result.Message))
                tmpError.PublicErrorDc = String.Format(tmpError.PublicErrorDc, result.Parameters)

                _errormessages.Add(tmpError)
                _strErrormsg.AppendLine(tmpError.PublicErrorDc)

            Next
        Next

        ' Publishes the list even when it is empty, so listeners receive the current set after
        ' every validation.
        RaiseEvent SendMessages(Me, New EventArgs(Of ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage))(_errormessages))

        If (_errormessages.Count = 0) Then
            bStatus = True
        Else
            bStatus = False
        End If

        Return bStatus
    End Function

    ''' <summary>
    ''' Publishes an empty list through ShowMessages so listeners clear what they show.
    ''' </summary>
    Public Sub ClearMessages()
        Dim errMessages As New Infrastructure.Interface.BusinessEntities.ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage)
        errMessages.Clear()
        RaiseEvent SendMessages(Me, New EventArgs(Of ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage))(errMessages))

    End Sub

    ''' <summary>
    ''' With nothing new, changed or deleted, returns True without asking. Otherwise Yes returns
    ''' Save's result, No returns True and drops the edits, and Cancel returns False.
    ''' </summary>
    Protected Function CheckAndSave() As Boolean


        Dim bCheckSave As Boolean = False
        Dim bCanClose As Boolean = True
        'check if anything has changed/added
        'check caseload header
        For Each caseload As CaseLoad.Interface.BusinessEntities.cCaseload In _caseLoadEntity.cCaseloadList
            If caseload.isNew OrElse caseload.isChanged Then
                bCheckSave = True
                Exit For
            End If
            'check caseload la detail
            For Each local As CaseLoad.Interface.BusinessEntities.cLocalAgencyCaseload In caseload.cLocalAgencyCaseloadList
                If local.isNew OrElse local.isChanged Then
                    bCheckSave = True
                    Exit For
                End If
            Next
        Next

        ' Deleted records count as changes even when no remaining record is new or changed.
        If _caseLoadEntity.cCaseloadDeletedList.Count > 0 Then
            bCheckSave = True
        End If


        If bCheckSave = True Then
            Select Case MessageBox.Show(Me.WorkItem.Services.Get(Of ErrorMessageController.Interface.Services.IErrorMessageService)().GetErrorMessage(9041).PublicErrorDc, "Save Confirmation", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Yes
                    bCanClose = Save()
                Case DialogResult.No
                    bCanClose = True
                Case DialogResult.Cancel
                    bCanClose = False
            End Select
        End If

        Return bCanClose

    End Function


#End Region

#Region "Security Check"
    ''' <summary>
    ''' Reads the user's local agency and clinic from the login settings and asks the security
    ''' service for this view's permissions under them.
    ''' </summary>
    Public Function Setsecurity(ByVal viewName As String) As Infrastructure.Interface.IUnitAccess
        Dim laId As Guid
        Dim clinicId As Guid
        laId = _loginservice.GetUserApplicationSetting.LAID
        clinicId = _loginservice.GetUserApplicationSetting.ClinicID

        Return Me.WorkItem.Services.Get(Of TALMEBEX.SecurityController.Interface.Services.ISecurityService)(True).GetUnitPermission(viewName, laId, clinicId)

    End Function

#End Region

#Region "Event Subscriptions"

    ''' <summary>
    ''' Published globally under the topic "ShowMessages"; ValidateLaCaseLoad and ClearMessages
    ''' raise it.
    ''' </summary>
    <CompositeUI.EventBroker.EventPublication("ShowMessages", CompositeUI.EventBroker.PublicationScope.Global)> _
    Public Event SendMessages As EventHandler(Of TALMEBEX.Infrastructure.Interface.EventArgs(Of ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage)))

    ''' <summary>
    ''' Both "CloseYourView" and "Close" run on the UI thread and go through CloseMyView, which sets
    ''' e.Data to say whether the view closed.
    ''' </summary>
    <CompositeUI.EventBroker.EventSubscription("CloseYourView", Thread:=CompositeUI.EventBroker.ThreadOption.UserInterface)> _
    Public Sub OnCloseMyView(ByVal sender As Object, ByVal e As TALMEBEX.Infrastructure.Interface.EventArgs(Of Boolean))
        CloseMyView(e)
    End Sub

    <CompositeUI.EventBroker.EventSubscription("Close", Thread:=CompositeUI.EventBroker.ThreadOption.UserInterface)> _
    Public Sub OnClose(ByVal sender As Object, ByVal e As TALMEBEX.Infrastructure.Interface.EventArgs(Of Boolean))
        CloseMyView(e)
    End Sub

#End Region

End Class
