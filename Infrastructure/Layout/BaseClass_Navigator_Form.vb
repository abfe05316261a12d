Namespace TALMEBEX.Infrastructure.Layout

    ''' <summary>
    ''' Base of a screen that browses records with a navigator: a header at the top, the navigator
    ''' below it and the last modified date and user at the bottom. The navigator's Add, Edit and
    ''' Delete reach the Overridable members only when the matching permission field is True.
    ''' </summary>
    Public Class BaseClass_Navigator_Form
        Inherits Form

        Protected WithEvents baseNavigatorUserControl As NavigatorUserControl
        Protected WithEvents txtFocus As TextBox
        Protected WithEvents lblmodifiedDate As Label
        Protected WithEvents lblModifiedUser As Label
        Protected WithEvents lblHeader As Label
        Private lblModifiedCaption As Label

        Protected _canAdd As Boolean
        Protected _canEdit As Boolean
        Protected _canDelete As Boolean

        Public Sub New()
            InitializeComponent()
        End Sub

        Private Sub InitializeComponent()
            baseNavigatorUserControl = New NavigatorUserControl
            txtFocus = New TextBox
            lblmodifiedDate = New Label
            lblModifiedUser = New Label
            lblHeader = New Label
            lblModifiedCaption = New Label
            baseNavigatorUserControl.Name = "baseNavigatorUserControl"
            txtFocus.Name = "txtFocus"
            lblmodifiedDate.Name = "lblmodifiedDate"
            lblModifiedUser.Name = "lblModifiedUser"
            lblHeader.Name = "lblHeader"
            SuspendLayout()
            FormBorderStyle = FormBorderStyle.None
            ClientSize = New System.Drawing.Size(800, 500)
            lblHeader.SetBounds(0, 0, 800, 25)
            lblHeader.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            lblHeader.BackColor = System.Drawing.Color.MidnightBlue
            lblHeader.ForeColor = System.Drawing.Color.WhiteSmoke
            lblHeader.Font = New System.Drawing.Font(Font.FontFamily, 11.0!, System.Drawing.FontStyle.Bold)
            lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            baseNavigatorUserControl.Location = New System.Drawing.Point(0, 28)
            baseNavigatorUserControl.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            txtFocus.SetBounds(-20, -30, 10, 20)
            txtFocus.TabStop = False
            lblModifiedCaption.SetBounds(12, 452, 80, 16)
            lblModifiedCaption.Text = "Last Modified:"
            lblmodifiedDate.SetBounds(96, 452, 150, 16)
            lblModifiedUser.SetBounds(250, 452, 200, 16)
            For Each label As Label In New Label() {lblModifiedCaption, lblmodifiedDate, lblModifiedUser}
                label.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            Next
            Controls.AddRange(New System.Windows.Forms.Control() {lblHeader, baseNavigatorUserControl, txtFocus, lblModifiedCaption, lblmodifiedDate, lblModifiedUser})
            ResumeLayout(False)
        End Sub

#Region "Properties"

        ''' <summary>The screen's title, shown in the header.</summary>
        Public Property HeaderText() As String
            Get
                Return lblHeader.Text
            End Get
            Set(ByVal value As String)
                lblHeader.Text = value
            End Set
        End Property

        ''' <summary>The security unit whose permissions the screen asks for.</summary>
        Public Property ViewName() As String

        ''' <summary>Shows the navigator's pen mark.</summary>
        Public Property PenVisible() As Boolean
            Get
                Return baseNavigatorUserControl.PenVisible
            End Get
            Set(ByVal value As Boolean)
                baseNavigatorUserControl.PenVisible = value
            End Set
        End Property

#End Region

#Region "Overridable"

        ''' <summary>
        ''' Applies _canAdd, _canEdit and _canDelete to the navigator's buttons; Add and Delete are
        ''' enabled when permitted, Edit keeps its state but is capped by the permission.
        ''' </summary>
        Protected Overridable Sub SetSecurity()
            baseNavigatorUserControl.ApplyPermissions(_canAdd, _canEdit, _canDelete)
            baseNavigatorUserControl.NavigatorAddIsEnabled = _canAdd
            baseNavigatorUserControl.NavigatorDeleteIsEnabled = _canDelete
        End Sub

        ''' <summary>Deletes the current record; returns True when it was deleted.</summary>
        Protected Overridable Function DeleteItem() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Adds a record through the BindingSource (an AddingNew handler supplies it) and leaves
        ''' the source on it. Mono adds the object again when the handler already added it to the
        ''' list; the extra copy is removed.
        ''' </summary>
        Protected Overridable Sub OnAddNewItemClick()
            Dim source As BindingSource = baseNavigatorUserControl.BindingSource
            If source Is Nothing Then Return
            Dim item As Object = source.AddNew()
            Dim first As Integer = -1
            Dim index As Integer = 0
            Do While index < source.Count
                If source(index) IsNot item Then
                    index += 1
                ElseIf first < 0 Then
                    first = index
                    index += 1
                Else
                    DirectCast(source, ICancelAddNew).EndNew(index)
                    source.RemoveAt(index)
                End If
            Loop
            source.EndEdit()
            If first >= 0 Then source.Position = first
        End Sub

        ''' <summary>Opens the screen for editing.</summary>
        Protected Overridable Sub OnEditItemClick()
            MakeReadOnly(False)
        End Sub

        Protected Overridable Sub OnMoveNextItemClick()
            If baseNavigatorUserControl.BindingSource IsNot Nothing Then baseNavigatorUserControl.BindingSource.MoveNext()
        End Sub

        Protected Overridable Sub OnMovePreviousItemClick()
            If baseNavigatorUserControl.BindingSource IsNot Nothing Then baseNavigatorUserControl.BindingSource.MovePrevious()
        End Sub

        ''' <summary>Makes the screen's input controls read-only or editable; the base has none.</summary>
        Protected Overridable Sub MakeReadOnly(ByVal value As Boolean)
        End Sub

#End Region

        Private Sub Navigator_AddClick(ByVal sender As Object, ByVal e As EventArgs) Handles baseNavigatorUserControl.AddClick
            If _canAdd Then OnAddNewItemClick()
        End Sub

        Private Sub Navigator_EditClick(ByVal sender As Object, ByVal e As EventArgs) Handles baseNavigatorUserControl.EditClick
            If _canEdit Then OnEditItemClick()
        End Sub

        Private Sub Navigator_DeleteClick(ByVal sender As Object, ByVal e As EventArgs) Handles baseNavigatorUserControl.DeleteClick
            Dim source As BindingSource = baseNavigatorUserControl.BindingSource
            If _canDelete AndAlso source IsNot Nothing AndAlso source.Current IsNot Nothing Then DeleteItem()
        End Sub

        Private Sub Navigator_MoveNextClick(ByVal sender As Object, ByVal e As EventArgs) Handles baseNavigatorUserControl.MoveNextClick
            OnMoveNextItemClick()
        End Sub

        Private Sub Navigator_MovePreviousClick(ByVal sender As Object, ByVal e As EventArgs) Handles baseNavigatorUserControl.MovePreviousClick
            OnMovePreviousItemClick()
        End Sub

    End Class

End Namespace
