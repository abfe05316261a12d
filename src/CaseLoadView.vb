' Shows caseload records in a navigator form. The bsCaseLoad binding source walks the presenter's
' caseload list, and bsLaCaseLoad is chained to it, so the grid shows the local agency rows of the
' current caseload while labels show that caseload's totals. The presenter comes in through
' Presenter and gets this form back as its view. It recalculates values (LoadValues), validates
' agency rows, supplies security, and creates caseloads or confirms their deletion. BindData has
' to fill the binding sources before editing starts. Each grid edit then triggers recalculation
' and validation, and an invalid set of rows turns off navigation. Deleted records are queued in
' deleted lists rather than removed from storage at once.
Option Strict On

Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Finance.CaseLoad.Interface.BusinessEntities

<Microsoft.Practices.CompositeUI.SmartParts.SmartPart()> _
Public Class CaseLoadView
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Navigator_Form
    Implements ICaseLoadView

#Region "Variables"

    Private _presenter As CaseLoadViewPresenter = Nothing
    ''' <summary>
    ''' Stays False while BindData rebuilds bindings so that the grid's EditingControlShowing
    ''' handlers do not validate half-bound data; it becomes True once PrepareBindingSources has
    ''' finished.
    ''' </summary>
    Private _bDataBound As Boolean = False

#End Region

    Public Sub New()

        Me.TopLevel = False

        InitializeComponent()

    End Sub

#Region "Properties"

    <Microsoft.Practices.ObjectBuilder.CreateNew()> _
    Public WriteOnly Property Presenter() As CaseLoadViewPresenter

        Set(ByVal value As CaseLoadViewPresenter)
            _presenter = value
            ' Hands this form to the presenter as its ICaseLoadView, so the presenter can drive
            ' BindData, MakeReadOnly and the other view members.
            _presenter.View = Me
        End Set

    End Property

#End Region

#Region "OnLoad/OnShown"

    ''' <summary>
    ''' OnViewReady runs before the base OnLoad, so the presenter acts before the base form finishes
    ''' loading; the form then opens locked until Add or Edit is clicked.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        ' WIC-52
        _presenter.OnViewReady()

        MyBase.OnLoad(e)

        'WIC-884
        grdCaseLoad.SetGridStyle()

        MakeReadOnly(True)

    End Sub

#End Region

#Region "Control Properties"

    ''' <summary>
    ''' Returns Nothing when PrepareToClose has released the binding source or no caseload is
    ''' current, so callers such as DeleteItem and bsCaseLoad_CurrentChanged test for it.
    ''' </summary>
    Public ReadOnly Property CurrentCaseLoad() As cCaseload Implements ICaseLoadView.CurrentCaseLoad
        Get
            Dim CaseLoad As cCaseload = Nothing

            If Not bsCaseLoad Is Nothing AndAlso Not bsCaseLoad.Current Is Nothing Then
                CaseLoad = DirectCast(bsCaseLoad.Current, cCaseload)
            End If

            Return CaseLoad
        End Get
    End Property

    Private ReadOnly Property CurrentLaCaseLoad() As cLocalAgencyCaseload
        Get
            Dim LaCaseLoad As cLocalAgencyCaseload = Nothing

            If Not bsCaseLoad Is Nothing AndAlso Not bsCaseLoad.Current Is Nothing Then
                LaCaseLoad = DirectCast(bsCaseLoad.Current, cLocalAgencyCaseload)
            End If

            Return LaCaseLoad
        End Get
    End Property

#End Region

#Region "Control Methods"

    Public Sub SetFocus() Implements ICaseLoadView.SetFocus

        txtFocus.Focus()

    End Sub

    ''' <summary>
    ''' Full rebind: recomputes every caseload, wires the chained binding sources and labels, then
    ''' sets the participant view.
    ''' </summary>
    Public Sub BindData() Implements ICaseLoadView.BindData

        _bDataBound = False

        BindList()

        PrepareBindingSources()

        _bDataBound = True

        ' CheckedChanged fires only if the radio button was unchecked before, so this only
        ' switches the grid back to participant columns when another view was showing.
        rdbParticipant.Checked = True

        ' Edit is enabled only when at least one caseload exists; with an empty list the edit
        ' button keeps its previous state.
        If bsCaseLoad.List.Count > 0 Then
            baseNavigatorUserControl.NavigatorEditIsEnabled = True
        End If

    End Sub

    ''' <summary>
    ''' Rebinds and then reselects the caseload whose ID equals newID, relying on the DataMember
    ''' settings and chaining left by an earlier PrepareBindingSources; if no ID matches, the
    ''' position stays where the rebind left it.
    ''' </summary>
    Public Sub BindData(ByVal newID As Guid) Implements ICaseLoadView.BindData

        baseNavigatorUserControl.NavigatorEditIsEnabled = True

        BindList()

        bsCaseLoad.DataSource = _presenter.Data.cCaseloadList
        ' Reattaches the grid that PrepareToSave detached.
        grdCaseLoad.DataSource = bsLaCaseLoad

        ' Linear search by position; for example, with three caseloads and newID matching the
        ' second, Position becomes 1.
        For index As Integer = 0 To bsCaseLoad.Count - 1
            If DirectCast(bsCaseLoad.Item(index), cCaseload).ID = newID Then
                bsCaseLoad.Position = index
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Stops list-change notifications before dropping each binding source, so handlers such as
    ''' bsLacaseload_ListChanged are not raised during teardown; afterwards CurrentCaseLoad returns
    ''' Nothing.
    ''' </summary>
    Private Sub PrepareToClose() Implements ICaseLoadView.PrepareToClose

        'WIC-578
        If Not bsLaCaseLoad Is Nothing Then
            bsLaCaseLoad.RaiseListChangedEvents = False
            bsLaCaseLoad = Nothing
        End If

        If Not bsCaseLoad Is Nothing Then
            bsCaseLoad.RaiseListChangedEvents = False
            bsCaseLoad = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Detaches the grid from bsLaCaseLoad during a save; BindData(newID) attaches it again.
    ''' </summary>
    Private Sub PrepareToSave() Implements ICaseLoadView.PrepareToSave

        'WIC-578
        grdCaseLoad.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Lets the presenter fill derived values on every caseload before any control binds to them.
    ''' </summary>
    Private Sub BindList()
        For Each caseLoad As cCaseload In _presenter.Data.cCaseloadList
            _presenter.LoadValues(caseLoad)
        Next

    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)

        SetSecurity()

        MyBase.OnShown(e)
    End Sub

    Protected Overrides Sub SetSecurity()

        ' Without unit access, add, edit and delete are all denied.
        Dim unitAccess As TALMEBEX.Infrastructure.Interface.IUnitAccess = _presenter.Setsecurity(ViewName)

        If Not unitAccess Is Nothing Then
            _canAdd = unitAccess.CanAdd
            _canEdit = unitAccess.CanEdit
            _canDelete = unitAccess.CanDelete
        Else
            _canAdd = False
            _canEdit = False
            _canDelete = False
        End If

        ' The grid is locked here in addition to the flags, which the base SetSecurity applies
        ' afterwards.
        If _canEdit = False Then
            Me.grdCaseLoad.ReadOnly = True
        End If

        MyBase.SetSecurity()

    End Sub

    ''' <summary>
    ''' bsLaCaseLoad uses bsCaseLoad as its data source, so moving bsCaseLoad's position swaps the
    ''' grid to that caseload's cLocalAgencyCaseloadList; the navigator lists caseloads by
    ''' EffectiveDtString and uses EffectiveDt as the value.
    ''' </summary>
    Private Sub PrepareBindingSources()
        bsCaseLoad.DataMember = "cCaseloadList"
        bsLaCaseLoad.DataMember = "cLocalAgencyCaseloadList"
        bsCaseLoad.DataSource = _presenter.Data.cCaseloadList
        bsLaCaseLoad.DataSource = bsCaseLoad

        baseNavigatorUserControl.DisplayMember = "EffectiveDtString"
        baseNavigatorUserControl.ValueMember = "EffectiveDt"
        baseNavigatorUserControl.BindingSource = bsCaseLoad

        grdCaseLoad.DataSource = bsLaCaseLoad

        BindControls()

    End Sub

    ''' <summary>
    ''' After a confirmed deletion, the caseload is added to the deleted list before RemoveCurrent,
    ''' because CurrentCaseLoad points at another caseload once the current item is removed. The
    ''' result is the user's answer even when no caseload was current.
    ''' </summary>
    Protected Overrides Function DeleteItem() As Boolean


        Dim deleteCaseLoad As Boolean = _presenter.GetDeleteConfirmation

        ' check if user hit yes to confirm deletion
        If deleteCaseLoad AndAlso Not CurrentCaseLoad Is Nothing Then
            ' Only agency rows that already exist in storage are queued for deletion; new rows
            ' simply disappear with their caseload.
            For Each objCaseLoad As cLocalAgencyCaseload In CurrentCaseLoad.cLocalAgencyCaseloadList
                If Not objCaseLoad.isNew Then
                    CurrentCaseLoad.cLocalAgencyCaseloadDeletedList.Add(objCaseLoad)
                End If

            Next

            ' add current case load to the deleted list
            _presenter.Data.cCaseloadDeletedList.Add(CurrentCaseLoad)

            ' then remove it from the binding source object
            bsCaseLoad.RemoveCurrent()

            ' clear out any messages and just let the caseload be deleted at save
            _presenter.ClearMessages()
        End If

        ' return true to indicate item was deleted
        Return deleteCaseLoad

    End Function

    ''' <summary>
    ''' Clearing first lets BindData run repeatedly; adding a second binding for the same control
    ''' property throws an ArgumentException in Windows Forms.
    ''' </summary>
    Private Sub BindControls()

        txtComment.DataBindings.Clear()
        chkExperimental.DataBindings.Clear()
        lblTotalEligible.DataBindings.Clear()
        lblPrevAllocation.DataBindings.Clear()
        lblPrevFoodCost.DataBindings.Clear()
        lblprevAllocationDate.DataBindings.Clear()
        lblTotalParticipation.DataBindings.Clear()
        lblTotalAllocation.DataBindings.Clear()
        lblTotalAchievement.DataBindings.Clear()
        lblTotalFoodCosts.DataBindings.Clear()
        lblTotalWaitings.DataBindings.Clear()

        lblmodifiedDate.DataBindings.Clear()
        lblModifiedUser.DataBindings.Clear()

        ' cCaseload
        txtComment.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", bsCaseLoad, "Comment", True))
        ' All labels and fields bind to bsCaseLoad, so they follow the navigator position;
        ' bsLaCaseLoad_ListChanged refreshes them after grid edits.
        chkExperimental.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Checked", bsCaseLoad, "ExperimentalIn", True))
        lblTotalEligible.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", bsCaseLoad, "TotalEligibleFormatted", True))
        lblPrevAllocation.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", bsCaseLoad, "TotalPreviousAllocationFormatted", True))
        lblPrevFoodCost.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", bsCaseLoad, "TotalPreviousFoodCost", True))
        lblprevAllocationDate.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", bsCaseLoad, "PreviousAllocationDate", True))
        lblTotalParticipation.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", bsCaseLoad, "TotalParticipationFormatted", True))
        lblTotalAllocation.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", bsCaseLoad, "TotalAllocationFormatted", True))
        lblTotalAchievement.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", bsCaseLoad, "Achievement", True))
        lblTotalFoodCosts.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", bsCaseLoad, "TotalFoodCost", True))
        lblTotalWaitings.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", bsCaseLoad, "TotalWaitingFormatted", True))

        lblmodifiedDate.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", bsCaseLoad, "ModifiedDt", True))
        lblModifiedUser.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", bsCaseLoad, "ModifiedUser", True))

    End Sub

    ''' <summary>
    ''' The base navigator handles the add itself, then the fields are unlocked, and calculated
    ''' columns are locked and shown to match the selected view.
    ''' </summary>
    Protected Overrides Sub OnAddNewItemClick()

        MyBase.OnAddNewItemClick()

        MakeReadOnly(False)
        MakeColumnsReadonly()
        chkExperimental.Focus()

    End Sub

    Protected Overrides Sub OnEditItemClick()

        ' Turns off Edit while editing; moving to the next or previous record turns it back on.
        baseNavigatorUserControl.NavigatorEditIsEnabled = False
        MakeReadOnly(False)
        MakeColumnsReadonly()
        chkExperimental.Focus()

    End Sub

    Protected Overrides Sub OnMoveNextItemClick()

        MyBase.OnMoveNextItemClick()

        baseNavigatorUserControl.NavigatorEditIsEnabled = True

    End Sub

    Protected Overrides Sub OnMovePreviousItemClick()

        MyBase.OnMovePreviousItemClick()

        baseNavigatorUserControl.NavigatorEditIsEnabled = True

    End Sub

    ''' <summary>
    ''' The comment box and grid become read-only and the checkbox is disabled together, so one call
    ''' switches the form between view and edit modes.
    ''' </summary>
    Protected Overrides Sub MakeReadOnly(ByVal value As Boolean) Implements ICaseLoadView.MakeReadOnly

        txtComment.ReadOnly = value
        grdCaseLoad.ReadOnly = value

        chkExperimental.Enabled = Not value

    End Sub

    ''' <summary>
    ''' Repeats the visibility logic from rdbParticipant_CheckedChanged and locks calculated and
    ''' identifying columns, so only columns not listed here, such as Women, Infants, Child,
    ''' NewAlloc and Waiting, stay editable when the grid is unlocked.
    ''' </summary>
    Private Sub MakeColumnsReadonly()

        If rdbParticipant.Checked = True Then
            Prevpercentage.Visible = True
            Achieve.Visible = True
            FTERatio.Visible = True
            Newpercentage.Visible = True
            PrevCost.Visible = False
            TwelveMinCost.Visible = False
            ThreeMinCost.Visible = False
            NewCost.Visible = False
        Else
            Prevpercentage.Visible = False
            Achieve.Visible = False
            FTERatio.Visible = False
            Newpercentage.Visible = False
            PrevCost.Visible = True
            TwelveMinCost.Visible = True
            ThreeMinCost.Visible = True
            NewCost.Visible = True

        End If

        PrevAlloc.ReadOnly = True
        PrevCost.ReadOnly = True
        Prevpercentage.ReadOnly = True
        TwelveMinPart.ReadOnly = True
        TwelveMinCost.ReadOnly = True
        ThreeMinCost.ReadOnly = True
        Achieve.ReadOnly = True
        FTERatio.ReadOnly = True
        Newpercentage.ReadOnly = True
        NewCost.ReadOnly = True
        La.ReadOnly = True
        LaName.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Validates the current rows when a cell enters edit mode, but only after binding has
    ''' finished; grdCaseLoad_EditingControlShowing also handles this event.
    ''' </summary>
    Private Sub OnEditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdCaseLoad.EditingControlShowing

        If _bDataBound Then
            ValidateLaCaseLoad()
        End If

    End Sub

    ''' <summary>
    ''' Handles only edits to an existing agency row. It recalculates the caseload, validates it and
    ''' refreshes the labels, while keeping the grid's scroll position.
    ''' </summary>
    Private Sub bsLacaseload_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsLaCaseLoad.ListChanged

        Dim currentRowIndex As Integer

        If e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged Then
            ' Remembers the top visible row, for example 10 if rows 10 onward are on screen; with
            ' no rows it stays 0 and is not restored.
            currentRowIndex = If(grdCaseLoad.RowCount > 0, _
                                 grdCaseLoad.FirstDisplayedScrollingRowIndex, _
                                 currentRowIndex)

            _presenter.LoadValues(CurrentCaseLoad)

            ValidateLaCaseLoad()

            ' Refreshing the currency manager makes the bound labels show the totals that
            ' LoadValues just recalculated.
            bsCaseLoad.CurrencyManager.Refresh()

            If grdCaseLoad.RowCount > 0 Then
                grdCaseLoad.FirstDisplayedScrollingRowIndex = currentRowIndex
            End If
        End If

    End Sub

    ''' <summary>
    ''' Does nothing for a caseload with no agency rows. Otherwise the presenter's verdict marks the
    ''' grid row state and blocks navigation to other caseloads while the rows are invalid.
    ''' </summary>
    Private Sub ValidateLaCaseLoad()

        If bsLaCaseLoad.List.Count > 0 Then
            ' The cast requires the chained list to be a ClientList(Of cLocalAgencyCaseload); any
            ' other list type throws an InvalidCastException.
            Dim rowValid As Boolean = _presenter.ValidateLaCaseLoad(DirectCast(bsLaCaseLoad.List, ClientList(Of cLocalAgencyCaseload)))

            If grdCaseLoad.RowCount > 0 Then
                grdCaseLoad.RowValid = rowValid
            End If

            baseNavigatorUserControl.EnableNavigation = rowValid
        End If

    End Sub

    Private Sub bsCaseLoad_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsCaseLoad.AddingNew

        ' Supplying NewObject makes the binding source use the presenter's caseload instead of
        ' constructing one itself.
        e.NewObject = _presenter.CreateCaseLoad()

        ' Also added to the presenter's data list and computed at once, so its totals exist before
        ' the binding source shows it.
        _presenter.Data.cCaseloadList.Add(DirectCast(e.NewObject, cCaseload))
        _presenter.LoadValues(DirectCast(e.NewObject, cCaseload))

        ' Moves to the new caseload at the end of the list, then refreshes so the labels and grid
        ' show it.
        bsCaseLoad.MoveLast()
        bsCaseLoad.CurrencyManager.Refresh()
        MakeColumnsReadonly()

        rdbParticipant.Checked = True

    End Sub

    ''' <summary>
    ''' Participant view shows percentage, achievement and FTE columns; dollars view shows the cost
    ''' columns instead and retitles the header label.
    ''' </summary>
    Private Sub rdbParticipant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbParticipant.CheckedChanged
        If rdbParticipant.Checked = True Then
            lblCaseLoad.Text = "Caseload - Participant View"
            Prevpercentage.Visible = True
            Achieve.Visible = True
            FTERatio.Visible = True
            Newpercentage.Visible = True
            PrevCost.Visible = False
            TwelveMinCost.Visible = False
            ThreeMinCost.Visible = False
            NewCost.Visible = False

        Else
            lblCaseLoad.Text = "Caseload - Dollars View"
            Prevpercentage.Visible = False
            Achieve.Visible = False
            FTERatio.Visible = False
            Newpercentage.Visible = False
            PrevCost.Visible = True
            TwelveMinCost.Visible = True
            ThreeMinCost.Visible = True
            NewCost.Visible = True

        End If

    End Sub

    'WIC-870
    Private Sub grdCaseLoad_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdCaseLoad.EditingControlShowing
        ' Same validation as OnEditingControlShowing; once both handlers are attached, one edit
        ' start validates twice.
        If _bDataBound Then
            ValidateLaCaseLoad()
        End If

        ' Women, Infants, Child and NewAlloc cells accept only numbers of up to 7 integer digits,
        ' and Waiting up to 5, applied to the TextBox the grid uses for the cell being edited.
        If TypeOf grdCaseLoad.EditingControl Is TextBox AndAlso grdCaseLoad.Columns(grdCaseLoad.CurrentCell.ColumnIndex).Name = "Women" Then
            extBase.SetValueType(CType(grdCaseLoad.EditingControl, TextBox), TALMEBEX.Infrastructure.Control.AcceptedType.Numeric)
            extBase.SetIntegerLength(CType(grdCaseLoad.EditingControl, TextBox), CByte(7))
        End If

        If TypeOf grdCaseLoad.EditingControl Is TextBox AndAlso grdCaseLoad.Columns(grdCaseLoad.CurrentCell.ColumnIndex).Name = "Infants" Then
            extBase.SetValueType(CType(grdCaseLoad.EditingControl, TextBox), TALMEBEX.Infrastructure.Control.AcceptedType.Numeric)
            extBase.SetIntegerLength(CType(grdCaseLoad.EditingControl, TextBox), CByte(7))
        End If

        If TypeOf grdCaseLoad.EditingControl Is TextBox AndAlso grdCaseLoad.Columns(grdCaseLoad.CurrentCell.ColumnIndex).Name = "Child" Then
            extBase.SetValueType(CType(grdCaseLoad.EditingControl, TextBox), TALMEBEX.Infrastructure.Control.AcceptedType.Numeric)
            extBase.SetIntegerLength(CType(grdCaseLoad.EditingControl, TextBox), CByte(7))
        End If

        If TypeOf grdCaseLoad.EditingControl Is TextBox AndAlso grdCaseLoad.Columns(grdCaseLoad.CurrentCell.ColumnIndex).Name = "NewAlloc" Then
            extBase.SetValueType(CType(grdCaseLoad.EditingControl, TextBox), TALMEBEX.Infrastructure.Control.AcceptedType.Numeric)
            extBase.SetIntegerLength(CType(grdCaseLoad.EditingControl, TextBox), CByte(7))
        End If

        If TypeOf grdCaseLoad.EditingControl Is TextBox AndAlso grdCaseLoad.Columns(grdCaseLoad.CurrentCell.ColumnIndex).Name = "Waiting" Then
            extBase.SetValueType(CType(grdCaseLoad.EditingControl, TextBox), TALMEBEX.Infrastructure.Control.AcceptedType.Numeric)
            extBase.SetIntegerLength(CType(grdCaseLoad.EditingControl, TextBox), CByte(5))
        End If

    End Sub

    Private Sub bsCaseLoad_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsCaseLoad.CurrentChanged
        ' Runs validation on moving to a caseload only if it is new or changed; an unchanged
        ' stored caseload is not rechecked on navigation.
        If Not CurrentCaseLoad Is Nothing AndAlso (CurrentCaseLoad.isNew Or CurrentCaseLoad.isChanged) Then
            ValidateLaCaseLoad()
        End If
    End Sub

#End Region

End Class
