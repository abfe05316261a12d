Namespace TALMEBEX.Infrastructure.Layout

    ''' <summary>
    ''' Record navigator of a screen: Previous, the list of records, Next, and the Add, Edit and
    ''' Delete buttons, whose clicks it raises for the owning form.
    ''' </summary>
    Public Class NavigatorUserControl
        Inherits UserControl

        Private WithEvents btnPrevious As New Button
        Private WithEvents btnNext As New Button
        Private WithEvents btnAdd As New Button
        Private WithEvents btnEdit As New Button
        Private WithEvents btnDelete As New Button
        Private ReadOnly cboList As New ComboBox
        Private ReadOnly lblList As New Label
        Private ReadOnly lblPen As New Label
        ''' <summary>
        ''' WithEvents routes PositionChanged, ListChanged and CurrentChanged of whichever source is
        ''' assigned to OnSourceChanged.
        ''' </summary>
        Private WithEvents _bindingSource As BindingSource

        ''' <summary>
        ''' Each of Add, Edit and Delete has three flags. Enabled is set by the form, Used controls
        ''' visibility, and Allowed comes from ApplyPermissions. A button is enabled only when both
        ''' Enabled and Allowed are True. Enabled starts False, so the buttons start disabled;
        ''' Allowed starts True, so it restricts nothing until permissions are applied.
        ''' </summary>
        Private _addEnabled, _editEnabled, _deleteEnabled As Boolean
        Private _addUsed As Boolean = True, _editUsed As Boolean = True, _deleteUsed As Boolean = True
        Private _addAllowed As Boolean = True, _editAllowed As Boolean = True, _deleteAllowed As Boolean = True
        ''' <summary>
        ''' This flag disables Previous, Next and the list, and also blocks their click events in
        ''' the handlers below.
        ''' </summary>
        Private _enableNavigation As Boolean = True
        Private _penVisible As Boolean

        ''' <summary>
        ''' The events carry no data; the owning form reads BindingSource itself to act on the
        ''' current record.
        ''' </summary>
        Public Event MovePreviousClick As EventHandler
        Public Event MoveNextClick As EventHandler
        Public Event AddClick As EventHandler
        Public Event EditClick As EventHandler
        Public Event DeleteClick As EventHandler

        Public Sub New()
            Size = New System.Drawing.Size(800, 28)
            lblList.SetBounds(4, 7, 90, 16)
            lblList.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            btnPrevious.SetBounds(98, 3, 28, 22)
            btnPrevious.Text = "<"
            cboList.SetBounds(130, 4, 150, 21)
            cboList.DropDownStyle = ComboBoxStyle.DropDownList
            btnNext.SetBounds(284, 3, 28, 22)
            btnNext.Text = ">"
            btnAdd.SetBounds(330, 3, 60, 22)
            btnAdd.Text = "Add"
            btnEdit.SetBounds(394, 3, 60, 22)
            btnEdit.Text = "Edit"
            btnDelete.SetBounds(458, 3, 60, 22)
            btnDelete.Text = "Delete"
            lblPen.SetBounds(524, 4, 22, 20)
            lblPen.Text = ChrW(&H270E)
            lblPen.Font = New System.Drawing.Font(Font.FontFamily, 12.0!)
            Controls.AddRange(New System.Windows.Forms.Control() {lblList, btnPrevious, cboList, btnNext, btnAdd, btnEdit, btnDelete, lblPen})
            ' With no source yet, Previous, Next and Delete are disabled, and Add and Edit stay
            ' disabled because their Enabled flags start False.
            UpdateButtons()
        End Sub

#Region "Properties"

        ''' <summary>
        ''' The Add button's own switch. It takes effect only together with the permission set by
        ''' ApplyPermissions.
        ''' </summary>
        Public Property NavigatorAddIsEnabled() As Boolean
            Get
                Return _addEnabled
            End Get
            Set(ByVal value As Boolean)
                _addEnabled = value
                UpdateButtons()
            End Set
        End Property

        ''' <summary>Shows or hides the Add button.</summary>
        Public Property NavigatorAddIsUsed() As Boolean
            Get
                Return _addUsed
            End Get
            Set(ByVal value As Boolean)
                _addUsed = value
                UpdateButtons()
            End Set
        End Property

        ''' <summary>
        ''' The Edit button's own switch, capped by the Edit permission. The base navigator form's
        ''' SetSecurity passes the permission but does not set this flag.
        ''' </summary>
        Public Property NavigatorEditIsEnabled() As Boolean
            Get
                Return _editEnabled
            End Get
            Set(ByVal value As Boolean)
                _editEnabled = value
                UpdateButtons()
            End Set
        End Property

        ''' <summary>Shows or hides the Edit button.</summary>
        Public Property NavigatorEditIsUsed() As Boolean
            Get
                Return _editUsed
            End Get
            Set(ByVal value As Boolean)
                _editUsed = value
                UpdateButtons()
            End Set
        End Property

        ''' <summary>The Delete button is enabled only while there is also a current record.</summary>
        Public Property NavigatorDeleteIsEnabled() As Boolean
            Get
                Return _deleteEnabled
            End Get
            Set(ByVal value As Boolean)
                _deleteEnabled = value
                UpdateButtons()
            End Set
        End Property

        ''' <summary>Shows or hides the Delete button.</summary>
        Public Property NavigatorDeleteIsUsed() As Boolean
            Get
                Return _deleteUsed
            End Get
            Set(ByVal value As Boolean)
                _deleteUsed = value
                UpdateButtons()
            End Set
        End Property

        ''' <summary>The caption before the list of records.</summary>
        Public Property NavigatorLabelText() As String
            Get
                Return lblList.Text
            End Get
            Set(ByVal value As String)
                lblList.Text = value
            End Set
        End Property

        ''' <summary>Shows the pen mark after the buttons.</summary>
        Public Property PenVisible() As Boolean
            Get
                Return _penVisible
            End Get
            Set(ByVal value As Boolean)
                _penVisible = value
                lblPen.Visible = value
            End Set
        End Property

        ''' <summary>The record property that the list shows.</summary>
        Public Property DisplayMember() As String
            Get
                Return cboList.DisplayMember
            End Get
            Set(ByVal value As String)
                cboList.DisplayMember = value
            End Set
        End Property

        ''' <summary>
        ''' This is passed to the list. Its selection is still kept in step with the source by index
        ''' in OnSourceChanged, not by value.
        ''' </summary>
        Public Property ValueMember() As String
            Get
                Return cboList.ValueMember
            End Get
            Set(ByVal value As String)
                cboList.ValueMember = value
            End Set
        End Property

        ''' <summary>
        ''' The records. The list shares the source's position: choosing an entry moves the source
        ''' and moving the source selects the entry.
        ''' </summary>
        Public Property BindingSource() As BindingSource
            Get
                Return _bindingSource
            End Get
            Set(ByVal value As BindingSource)
                _bindingSource = value
                ' The list is bound to the BindingSource itself, so both share one position.
                ' Nothing clears the list.
                cboList.DataSource = value
                ' ItemChanged also reaches OnSourceChanged, so editing a single record refreshes
                ' the buttons and the selection too.
                If value IsNot Nothing Then AddHandler value.CurrencyManager.ItemChanged, AddressOf OnSourceChanged
                UpdateButtons()
            End Set
        End Property

        ''' <summary>Turns Previous, Next and the list on or off.</summary>
        Public Property EnableNavigation() As Boolean
            Get
                Return _enableNavigation
            End Get
            Set(ByVal value As Boolean)
                _enableNavigation = value
                UpdateButtons()
            End Set
        End Property

#End Region

        ''' <summary>
        ''' The user's permissions, which cap the Add, Edit and Delete buttons whatever their
        ''' IsEnabled flags say.
        ''' </summary>
        Friend Sub ApplyPermissions(ByVal canAdd As Boolean, ByVal canEdit As Boolean, ByVal canDelete As Boolean)
            ' Permissions are stored apart from the Enabled flags, so a later
            ' NavigatorAddIsEnabled = True cannot turn on a button whose permission is False.
            _addAllowed = canAdd
            _editAllowed = canEdit
            _deleteAllowed = canDelete
            UpdateButtons()
        End Sub

        Private Sub UpdateButtons()
            ' Every check that reads the source comes after hasSource with AndAlso, so a missing
            ' source disables those buttons instead of failing.
            Dim hasSource As Boolean = _bindingSource IsNot Nothing
            ' Previous is disabled at Position 0, and also on an empty source, where Position is
            ' -1.
            btnPrevious.Enabled = _enableNavigation AndAlso hasSource AndAlso _bindingSource.Position > 0
            ' With Count 5 and Position 4, the check is 4 < 4, which is False, so Next is disabled
            ' on the last record. With an empty source, -1 < -1 is False as well.
            btnNext.Enabled = _enableNavigation AndAlso hasSource AndAlso _bindingSource.Position < _bindingSource.Count - 1
            cboList.Enabled = _enableNavigation
            ' Visibility and enabled state are set independently, so a hidden button still keeps
            ' its computed Enabled value.
            btnAdd.Visible = _addUsed
            btnAdd.Enabled = _addEnabled AndAlso _addAllowed
            btnEdit.Visible = _editUsed
            btnEdit.Enabled = _editEnabled AndAlso _editAllowed
            btnDelete.Visible = _deleteUsed
            ' Delete also needs a current record, so it is disabled on an empty list even when
            ' enabled and permitted.
            btnDelete.Enabled = _deleteEnabled AndAlso _deleteAllowed AndAlso hasSource AndAlso _bindingSource.Current IsNot Nothing
        End Sub

        ''' <summary>
        ''' Also puts the list back on the current record: under Mono the list can lose its
        ''' selection when records are added or removed, or when the source's CurrencyManager is
        ''' refreshed (the list then reloads its items and selects none).
        ''' </summary>
        Private Sub OnSourceChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _bindingSource.PositionChanged, _bindingSource.ListChanged, _bindingSource.CurrentChanged
            ' The buttons are recomputed first, because every routed event can change Position or
            ' Count.
            UpdateButtons()
            Dim position As Integer = _bindingSource.Position
            ' The list is reselected only when it differs from the source, which avoids a
            ' selection change that would move the source again. The bound skips the case where
            ' the list has not reloaded its items yet; a Position of -1 clears the selection.
            If cboList.SelectedIndex <> position AndAlso position < cboList.Items.Count Then cboList.SelectedIndex = position
        End Sub

        ''' <summary>
        ''' The flag is checked again because the button's Enabled state may not be refreshed yet.
        ''' The form, not this control, moves the source.
        ''' </summary>
        Private Sub btnPrevious_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrevious.Click
            If _enableNavigation Then RaiseEvent MovePreviousClick(Me, EventArgs.Empty)
        End Sub

        Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
            If _enableNavigation Then RaiseEvent MoveNextClick(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Add, Edit and Delete raise their events without checking flags. A disabled button does
        ''' not click, and the navigator form checks its permission fields again before acting.
        ''' </summary>
        Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
            RaiseEvent AddClick(Me, EventArgs.Empty)
        End Sub

        Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEdit.Click
            RaiseEvent EditClick(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' The navigator form also requires a current record before it calls DeleteItem.
        ''' </summary>
        Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
            RaiseEvent DeleteClick(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace
