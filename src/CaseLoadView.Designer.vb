<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CaseLoadView
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Navigator_Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lblAlloc = New System.Windows.Forms.Label
        Me.lblEligible = New System.Windows.Forms.Label
        Me.lblFood = New System.Windows.Forms.Label
        Me.lblFoodcst = New System.Windows.Forms.Label
        Me.lblAch = New System.Windows.Forms.Label
        Me.lblTotalAlc = New System.Windows.Forms.Label
        Me.lblTotal = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtComment = New System.Windows.Forms.TextBox
        Me.lblCaseLoad = New System.Windows.Forms.Label
        Me.rdbAll = New System.Windows.Forms.RadioButton
        Me.rdbParticipant = New System.Windows.Forms.RadioButton
        Me.chkExperimental = New System.Windows.Forms.CheckBox
        Me.LblDate = New System.Windows.Forms.Label
        Me.lblWaiting = New System.Windows.Forms.Label
        Me.lblTotalEligible = New System.Windows.Forms.Label
        Me.lblPrevAllocation = New System.Windows.Forms.Label
        Me.lblPrevFoodCost = New System.Windows.Forms.Label
        Me.lblprevAllocationDate = New System.Windows.Forms.Label
        Me.lblTotalParticipation = New System.Windows.Forms.Label
        Me.lblTotalAllocation = New System.Windows.Forms.Label
        Me.lblTotalAchievement = New System.Windows.Forms.Label
        Me.lblTotalFoodCosts = New System.Windows.Forms.Label
        Me.lblTotalWaitings = New System.Windows.Forms.Label
        Me.bsCaseLoad = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsLaCaseLoad = New System.Windows.Forms.BindingSource(Me.components)
        Me.grdCaseLoad = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.La = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Women = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Infants = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Child = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PrevAlloc = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Prevpercentage = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PrevCost = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TwelveMinPart = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Achieve = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TwelveMinCost = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FTERatio = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ThreeMinCost = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NewAlloc = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Newpercentage = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NewCost = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Waiting = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LaName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.extBase = New TALMEBEX.Infrastructure.Control.WICExtender
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        CType(Me.bsCaseLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLaCaseLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdCaseLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'baseNavigatorUserControl
        '
        Me.baseNavigatorUserControl.NavigatorAddIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorAddIsUsed = True
        Me.baseNavigatorUserControl.NavigatorDeleteIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorDeleteIsUsed = True
        Me.baseNavigatorUserControl.NavigatorEditIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorEditIsUsed = True
        Me.baseNavigatorUserControl.NavigatorLabelText = "Effective Date"
        Me.baseNavigatorUserControl.PenVisible = True
        '
        'lblmodifiedDate
        '
        Me.extBase.SetRequired(Me.lblmodifiedDate, False)
        '
        'lblModifiedUser
        '
        Me.extBase.SetRequired(Me.lblModifiedUser, False)
        '
        'txtFocus
        '
        Me.extBase.SetCanBeNegative(Me.txtFocus, False)
        Me.extBase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.extBase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.AlphaNumeric)
        '
        'lblAlloc
        '
        Me.lblAlloc.AutoSize = True
        Me.lblAlloc.ForeColor = System.Drawing.Color.Black
        Me.lblAlloc.Location = New System.Drawing.Point(121, 110)
        Me.lblAlloc.Name = "lblAlloc"
        Me.extBase.SetRequired(Me.lblAlloc, False)
        Me.lblAlloc.Size = New System.Drawing.Size(128, 13)
        Me.lblAlloc.TabIndex = 407
        Me.lblAlloc.Text = "Total Previous Allocation:"
        Me.lblAlloc.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblEligible
        '
        Me.lblEligible.AutoSize = True
        Me.lblEligible.ForeColor = System.Drawing.Color.Black
        Me.lblEligible.Location = New System.Drawing.Point(179, 88)
        Me.lblEligible.Name = "lblEligible"
        Me.extBase.SetRequired(Me.lblEligible, False)
        Me.lblEligible.Size = New System.Drawing.Size(70, 13)
        Me.lblEligible.TabIndex = 406
        Me.lblEligible.Text = "Total Eligible:"
        Me.lblEligible.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFood
        '
        Me.lblFood.AutoSize = True
        Me.lblFood.ForeColor = System.Drawing.Color.Black
        Me.lblFood.Location = New System.Drawing.Point(118, 133)
        Me.lblFood.Name = "lblFood"
        Me.extBase.SetRequired(Me.lblFood, False)
        Me.lblFood.Size = New System.Drawing.Size(131, 13)
        Me.lblFood.TabIndex = 408
        Me.lblFood.Text = "Total Previous Food Cost:"
        Me.lblFood.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFoodcst
        '
        Me.lblFoodcst.AutoSize = True
        Me.lblFoodcst.ForeColor = System.Drawing.Color.Black
        Me.lblFoodcst.Location = New System.Drawing.Point(409, 133)
        Me.lblFoodcst.Name = "lblFoodcst"
        Me.extBase.SetRequired(Me.lblFoodcst, False)
        Me.lblFoodcst.Size = New System.Drawing.Size(87, 13)
        Me.lblFoodcst.TabIndex = 412
        Me.lblFoodcst.Text = "Total Food Cost:"
        Me.lblFoodcst.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAch
        '
        Me.lblAch.AutoSize = True
        Me.lblAch.ForeColor = System.Drawing.Color.Black
        Me.lblAch.Location = New System.Drawing.Point(409, 110)
        Me.lblAch.Name = "lblAch"
        Me.extBase.SetRequired(Me.lblAch, False)
        Me.lblAch.Size = New System.Drawing.Size(87, 13)
        Me.lblAch.TabIndex = 411
        Me.lblAch.Text = "Achievement %:"
        Me.lblAch.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotalAlc
        '
        Me.lblTotalAlc.AutoSize = True
        Me.lblTotalAlc.ForeColor = System.Drawing.Color.Black
        Me.lblTotalAlc.Location = New System.Drawing.Point(412, 88)
        Me.lblTotalAlc.Name = "lblTotalAlc"
        Me.extBase.SetRequired(Me.lblTotalAlc, False)
        Me.lblTotalAlc.Size = New System.Drawing.Size(84, 13)
        Me.lblTotalAlc.TabIndex = 410
        Me.lblTotalAlc.Text = "Total Allocation:"
        Me.lblTotalAlc.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.ForeColor = System.Drawing.Color.Black
        Me.lblTotal.Location = New System.Drawing.Point(400, 64)
        Me.lblTotal.Name = "lblTotal"
        Me.extBase.SetRequired(Me.lblTotal, False)
        Me.lblTotal.Size = New System.Drawing.Size(97, 13)
        Me.lblTotal.TabIndex = 409
        Me.lblTotal.Text = "Total Participation:"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(181, 188)
        Me.Label9.Name = "Label9"
        Me.extBase.SetRequired(Me.Label9, False)
        Me.Label9.Size = New System.Drawing.Size(52, 13)
        Me.Label9.TabIndex = 414
        Me.Label9.Text = "Comment"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtComment
        '
        Me.txtComment.AcceptsReturn = True
        Me.extBase.SetCanBeNegative(Me.txtComment, False)
        Me.extBase.SetIntegerLength(Me.txtComment, CType(0, Byte))
        Me.txtComment.Location = New System.Drawing.Point(240, 185)
        Me.txtComment.MaxLength = 4000
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComment.Size = New System.Drawing.Size(328, 63)
        Me.txtComment.TabIndex = 2
        Me.extBase.SetValueType(Me.txtComment, TALMEBEX.Infrastructure.Control.AcceptedType.AlphaNumeric)
        '
        'lblCaseLoad
        '
        Me.lblCaseLoad.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblCaseLoad.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaseLoad.Location = New System.Drawing.Point(12, 276)
        Me.lblCaseLoad.Name = "lblCaseLoad"
        Me.extBase.SetRequired(Me.lblCaseLoad, False)
        Me.lblCaseLoad.Size = New System.Drawing.Size(758, 33)
        Me.lblCaseLoad.TabIndex = 416
        Me.lblCaseLoad.Text = "Caseload - Participant View"
        '
        'rdbAll
        '
        Me.rdbAll.AutoSize = True
        Me.rdbAll.Location = New System.Drawing.Point(101, 255)
        Me.rdbAll.Name = "rdbAll"
        Me.rdbAll.Size = New System.Drawing.Size(57, 17)
        Me.rdbAll.TabIndex = 418
        Me.rdbAll.TabStop = True
        Me.rdbAll.Text = "Dollars"
        Me.extBase.SetToggle(Me.rdbAll, False)
        Me.rdbAll.UseVisualStyleBackColor = True
        '
        'rdbParticipant
        '
        Me.rdbParticipant.AutoSize = True
        Me.rdbParticipant.Location = New System.Drawing.Point(15, 254)
        Me.rdbParticipant.Name = "rdbParticipant"
        Me.rdbParticipant.Size = New System.Drawing.Size(76, 17)
        Me.rdbParticipant.TabIndex = 3
        Me.rdbParticipant.TabStop = True
        Me.rdbParticipant.Text = "Participant"
        Me.extBase.SetToggle(Me.rdbParticipant, False)
        Me.rdbParticipant.UseVisualStyleBackColor = True
        '
        'chkExperimental
        '
        Me.chkExperimental.AutoSize = True
        Me.chkExperimental.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkExperimental.Location = New System.Drawing.Point(178, 62)
        Me.chkExperimental.Name = "chkExperimental"
        Me.chkExperimental.Size = New System.Drawing.Size(88, 17)
        Me.chkExperimental.TabIndex = 1
        Me.chkExperimental.Text = "Experimental"
        Me.chkExperimental.UseVisualStyleBackColor = True
        '
        'LblDate
        '
        Me.LblDate.AutoSize = True
        Me.LblDate.ForeColor = System.Drawing.Color.Black
        Me.LblDate.Location = New System.Drawing.Point(122, 154)
        Me.LblDate.Name = "LblDate"
        Me.extBase.SetRequired(Me.LblDate, False)
        Me.LblDate.Size = New System.Drawing.Size(127, 13)
        Me.LblDate.TabIndex = 420
        Me.LblDate.Text = "Previous Allocation Date:"
        Me.LblDate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblWaiting
        '
        Me.lblWaiting.AutoSize = True
        Me.lblWaiting.ForeColor = System.Drawing.Color.Black
        Me.lblWaiting.Location = New System.Drawing.Point(423, 154)
        Me.lblWaiting.Name = "lblWaiting"
        Me.extBase.SetRequired(Me.lblWaiting, False)
        Me.lblWaiting.Size = New System.Drawing.Size(74, 13)
        Me.lblWaiting.TabIndex = 421
        Me.lblWaiting.Text = "Total Waiting:"
        Me.lblWaiting.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotalEligible
        '
        Me.lblTotalEligible.AutoSize = True
        Me.lblTotalEligible.ForeColor = System.Drawing.Color.Black
        Me.lblTotalEligible.Location = New System.Drawing.Point(255, 88)
        Me.lblTotalEligible.Name = "lblTotalEligible"
        Me.extBase.SetRequired(Me.lblTotalEligible, False)
        Me.lblTotalEligible.Size = New System.Drawing.Size(0, 13)
        Me.lblTotalEligible.TabIndex = 422
        Me.lblTotalEligible.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrevAllocation
        '
        Me.lblPrevAllocation.AutoSize = True
        Me.lblPrevAllocation.ForeColor = System.Drawing.Color.Black
        Me.lblPrevAllocation.Location = New System.Drawing.Point(255, 110)
        Me.lblPrevAllocation.Name = "lblPrevAllocation"
        Me.extBase.SetRequired(Me.lblPrevAllocation, False)
        Me.lblPrevAllocation.Size = New System.Drawing.Size(0, 13)
        Me.lblPrevAllocation.TabIndex = 423
        Me.lblPrevAllocation.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrevFoodCost
        '
        Me.lblPrevFoodCost.AutoSize = True
        Me.lblPrevFoodCost.ForeColor = System.Drawing.Color.Black
        Me.lblPrevFoodCost.Location = New System.Drawing.Point(255, 133)
        Me.lblPrevFoodCost.Name = "lblPrevFoodCost"
        Me.extBase.SetRequired(Me.lblPrevFoodCost, False)
        Me.lblPrevFoodCost.Size = New System.Drawing.Size(0, 13)
        Me.lblPrevFoodCost.TabIndex = 424
        Me.lblPrevFoodCost.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblprevAllocationDate
        '
        Me.lblprevAllocationDate.AutoSize = True
        Me.lblprevAllocationDate.ForeColor = System.Drawing.Color.Black
        Me.lblprevAllocationDate.Location = New System.Drawing.Point(255, 154)
        Me.lblprevAllocationDate.Name = "lblprevAllocationDate"
        Me.extBase.SetRequired(Me.lblprevAllocationDate, False)
        Me.lblprevAllocationDate.Size = New System.Drawing.Size(0, 13)
        Me.lblprevAllocationDate.TabIndex = 425
        Me.lblprevAllocationDate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotalParticipation
        '
        Me.lblTotalParticipation.AutoSize = True
        Me.lblTotalParticipation.ForeColor = System.Drawing.Color.Black
        Me.lblTotalParticipation.Location = New System.Drawing.Point(502, 66)
        Me.lblTotalParticipation.Name = "lblTotalParticipation"
        Me.extBase.SetRequired(Me.lblTotalParticipation, False)
        Me.lblTotalParticipation.Size = New System.Drawing.Size(0, 13)
        Me.lblTotalParticipation.TabIndex = 426
        Me.lblTotalParticipation.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotalAllocation
        '
        Me.lblTotalAllocation.AutoSize = True
        Me.lblTotalAllocation.ForeColor = System.Drawing.Color.Black
        Me.lblTotalAllocation.Location = New System.Drawing.Point(502, 88)
        Me.lblTotalAllocation.Name = "lblTotalAllocation"
        Me.extBase.SetRequired(Me.lblTotalAllocation, False)
        Me.lblTotalAllocation.Size = New System.Drawing.Size(0, 13)
        Me.lblTotalAllocation.TabIndex = 427
        Me.lblTotalAllocation.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotalAchievement
        '
        Me.lblTotalAchievement.AutoSize = True
        Me.lblTotalAchievement.ForeColor = System.Drawing.Color.Black
        Me.lblTotalAchievement.Location = New System.Drawing.Point(502, 110)
        Me.lblTotalAchievement.Name = "lblTotalAchievement"
        Me.extBase.SetRequired(Me.lblTotalAchievement, False)
        Me.lblTotalAchievement.Size = New System.Drawing.Size(0, 13)
        Me.lblTotalAchievement.TabIndex = 428
        Me.lblTotalAchievement.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotalFoodCosts
        '
        Me.lblTotalFoodCosts.AutoSize = True
        Me.lblTotalFoodCosts.ForeColor = System.Drawing.Color.Black
        Me.lblTotalFoodCosts.Location = New System.Drawing.Point(502, 133)
        Me.lblTotalFoodCosts.Name = "lblTotalFoodCosts"
        Me.extBase.SetRequired(Me.lblTotalFoodCosts, False)
        Me.lblTotalFoodCosts.Size = New System.Drawing.Size(0, 13)
        Me.lblTotalFoodCosts.TabIndex = 429
        Me.lblTotalFoodCosts.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotalWaitings
        '
        Me.lblTotalWaitings.AutoSize = True
        Me.lblTotalWaitings.ForeColor = System.Drawing.Color.Black
        Me.lblTotalWaitings.Location = New System.Drawing.Point(502, 154)
        Me.lblTotalWaitings.Name = "lblTotalWaitings"
        Me.extBase.SetRequired(Me.lblTotalWaitings, False)
        Me.lblTotalWaitings.Size = New System.Drawing.Size(0, 13)
        Me.lblTotalWaitings.TabIndex = 430
        Me.lblTotalWaitings.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'grdCaseLoad
        '
        Me.grdCaseLoad.AddRowButton = Nothing
        Me.grdCaseLoad.AllowUserToAddRows = False
        Me.grdCaseLoad.AllowUserToDeleteRows = False
        Me.grdCaseLoad.AllowUserToResizeColumns = False
        Me.grdCaseLoad.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdCaseLoad.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdCaseLoad.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdCaseLoad.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdCaseLoad.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdCaseLoad.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdCaseLoad.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCaseLoad.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.La, Me.Women, Me.Infants, Me.Child, Me.PrevAlloc, Me.Prevpercentage, Me.PrevCost, Me.TwelveMinPart, Me.Achieve, Me.TwelveMinCost, Me.FTERatio, Me.ThreeMinCost, Me.NewAlloc, Me.Newpercentage, Me.NewCost, Me.Waiting, Me.LaName})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdCaseLoad.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdCaseLoad.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdCaseLoad.EnableHeadersVisualStyles = False
        Me.grdCaseLoad.GridColor = System.Drawing.SystemColors.Control
        Me.grdCaseLoad.Location = New System.Drawing.Point(12, 289)
        Me.grdCaseLoad.MultiSelect = False
        Me.grdCaseLoad.Name = "grdCaseLoad"
        Me.grdCaseLoad.RemoveRowButton = Nothing
        Me.grdCaseLoad.RowEditing = -1
        Me.grdCaseLoad.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdCaseLoad.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdCaseLoad.RowHeadersWidth = 21
        Me.grdCaseLoad.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdCaseLoad.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdCaseLoad.RowValid = True
        Me.grdCaseLoad.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdCaseLoad.Size = New System.Drawing.Size(758, 145)
        Me.grdCaseLoad.TabIndex = 4
        '
        'La
        '
        Me.La.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.La.DataPropertyName = "LaId"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.La.DefaultCellStyle = DataGridViewCellStyle6
        Me.La.Frozen = True
        Me.La.HeaderText = "LA"
        Me.La.Name = "La"
        Me.La.ReadOnly = True
        Me.La.Width = 30
        '
        'Women
        '
        Me.Women.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Women.DataPropertyName = "LaWomen"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N0"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.Women.DefaultCellStyle = DataGridViewCellStyle7
        Me.Women.HeaderText = "Women"
        Me.Women.MaxInputLength = 7
        Me.Women.MinimumWidth = 50
        Me.Women.Name = "Women"
        Me.Women.Width = 55
        '
        'Infants
        '
        Me.Infants.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Infants.DataPropertyName = "LaInfant"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N0"
        Me.Infants.DefaultCellStyle = DataGridViewCellStyle8
        Me.Infants.HeaderText = "Infants"
        Me.Infants.MaxInputLength = 7
        Me.Infants.Name = "Infants"
        Me.Infants.Width = 55
        '
        'Child
        '
        Me.Child.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Child.DataPropertyName = "LaChild"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N0"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.Child.DefaultCellStyle = DataGridViewCellStyle9
        Me.Child.HeaderText = "Child"
        Me.Child.MaxInputLength = 7
        Me.Child.Name = "Child"
        Me.Child.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Child.Width = 45
        '
        'PrevAlloc
        '
        Me.PrevAlloc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PrevAlloc.DataPropertyName = "PrevAllocationNr"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N0"
        Me.PrevAlloc.DefaultCellStyle = DataGridViewCellStyle10
        Me.PrevAlloc.HeaderText = "Prev Alloc"
        Me.PrevAlloc.MaxInputLength = 8
        Me.PrevAlloc.Name = "PrevAlloc"
        Me.PrevAlloc.Width = 70
        '
        'Prevpercentage
        '
        Me.Prevpercentage.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Prevpercentage.DataPropertyName = "PreviousPercentage"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "#0%"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.Prevpercentage.DefaultCellStyle = DataGridViewCellStyle11
        Me.Prevpercentage.HeaderText = "Prev %"
        Me.Prevpercentage.MaxInputLength = 3
        Me.Prevpercentage.Name = "Prevpercentage"
        Me.Prevpercentage.ReadOnly = True
        Me.Prevpercentage.Width = 55
        '
        'PrevCost
        '
        Me.PrevCost.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PrevCost.DataPropertyName = "LaPrevCost"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.NullValue = Nothing
        Me.PrevCost.DefaultCellStyle = DataGridViewCellStyle12
        Me.PrevCost.HeaderText = "Prev Cost"
        Me.PrevCost.MaxInputLength = 8
        Me.PrevCost.Name = "PrevCost"
        Me.PrevCost.Width = 65
        '
        'TwelveMinPart
        '
        Me.TwelveMinPart.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.TwelveMinPart.DataPropertyName = "Part12Mn"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N0"
        Me.TwelveMinPart.DefaultCellStyle = DataGridViewCellStyle13
        Me.TwelveMinPart.HeaderText = "12 Mn Part"
        Me.TwelveMinPart.MaxInputLength = 7
        Me.TwelveMinPart.Name = "TwelveMinPart"
        Me.TwelveMinPart.ReadOnly = True
        Me.TwelveMinPart.Width = 82
        '
        'Achieve
        '
        Me.Achieve.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Achieve.DataPropertyName = "AchievementPercentage"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "#0%"
        Me.Achieve.DefaultCellStyle = DataGridViewCellStyle14
        Me.Achieve.HeaderText = "Ach %"
        Me.Achieve.MaxInputLength = 3
        Me.Achieve.Name = "Achieve"
        Me.Achieve.ReadOnly = True
        Me.Achieve.Width = 55
        '
        'TwelveMinCost
        '
        Me.TwelveMinCost.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.TwelveMinCost.DataPropertyName = "Cost12Mn"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "C2"
        DataGridViewCellStyle15.NullValue = Nothing
        Me.TwelveMinCost.DefaultCellStyle = DataGridViewCellStyle15
        Me.TwelveMinCost.HeaderText = "12 Mn Cost"
        Me.TwelveMinCost.Name = "TwelveMinCost"
        Me.TwelveMinCost.ReadOnly = True
        Me.TwelveMinCost.Width = 75
        '
        'FTERatio
        '
        Me.FTERatio.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.FTERatio.DataPropertyName = "FTERatio"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "N2"
        DataGridViewCellStyle16.NullValue = Nothing
        Me.FTERatio.DefaultCellStyle = DataGridViewCellStyle16
        Me.FTERatio.HeaderText = "FTE Ratio"
        Me.FTERatio.MaxInputLength = 4
        Me.FTERatio.Name = "FTERatio"
        Me.FTERatio.ReadOnly = True
        Me.FTERatio.Width = 70
        '
        'ThreeMinCost
        '
        Me.ThreeMinCost.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ThreeMinCost.DataPropertyName = "Cost3Mn"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Format = "C2"
        DataGridViewCellStyle17.NullValue = Nothing
        Me.ThreeMinCost.DefaultCellStyle = DataGridViewCellStyle17
        Me.ThreeMinCost.HeaderText = "3 Mn Cost"
        Me.ThreeMinCost.Name = "ThreeMinCost"
        Me.ThreeMinCost.ReadOnly = True
        Me.ThreeMinCost.Width = 70
        '
        'NewAlloc
        '
        Me.NewAlloc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NewAlloc.DataPropertyName = "NewAllocationNr"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle18.Format = "N0"
        Me.NewAlloc.DefaultCellStyle = DataGridViewCellStyle18
        Me.NewAlloc.HeaderText = "New Alloc"
        Me.NewAlloc.MaxInputLength = 7
        Me.NewAlloc.Name = "NewAlloc"
        Me.NewAlloc.Width = 70
        '
        'Newpercentage
        '
        Me.Newpercentage.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Newpercentage.DataPropertyName = "NewPercentage"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.Format = "#0%"
        Me.Newpercentage.DefaultCellStyle = DataGridViewCellStyle19
        Me.Newpercentage.HeaderText = "New %"
        Me.Newpercentage.MaxInputLength = 3
        Me.Newpercentage.Name = "Newpercentage"
        Me.Newpercentage.ReadOnly = True
        Me.Newpercentage.Width = 55
        '
        'NewCost
        '
        Me.NewCost.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NewCost.DataPropertyName = "LaNewCost"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.NullValue = Nothing
        Me.NewCost.DefaultCellStyle = DataGridViewCellStyle20
        Me.NewCost.HeaderText = "New Cost"
        Me.NewCost.MaxInputLength = 7
        Me.NewCost.Name = "NewCost"
        Me.NewCost.ReadOnly = True
        Me.NewCost.Width = 70
        '
        'Waiting
        '
        Me.Waiting.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Waiting.DataPropertyName = "LaWaiting"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Format = "N0"
        Me.Waiting.DefaultCellStyle = DataGridViewCellStyle21
        Me.Waiting.HeaderText = "Waiting"
        Me.Waiting.MaxInputLength = 5
        Me.Waiting.Name = "Waiting"
        Me.Waiting.Width = 55
        '
        'LaName
        '
        Me.LaName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.LaName.DataPropertyName = "LaName"
        Me.LaName.HeaderText = "Local Agency Name"
        Me.LaName.MinimumWidth = 130
        Me.LaName.Name = "LaName"
        Me.LaName.ReadOnly = True
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'CaseLoadView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.grdCaseLoad)
        Me.Controls.Add(Me.lblTotalWaitings)
        Me.Controls.Add(Me.lblTotalFoodCosts)
        Me.Controls.Add(Me.lblTotalAchievement)
        Me.Controls.Add(Me.lblTotalAllocation)
        Me.Controls.Add(Me.lblTotalParticipation)
        Me.Controls.Add(Me.lblprevAllocationDate)
        Me.Controls.Add(Me.lblPrevFoodCost)
        Me.Controls.Add(Me.lblPrevAllocation)
        Me.Controls.Add(Me.lblTotalEligible)
        Me.Controls.Add(Me.lblWaiting)
        Me.Controls.Add(Me.LblDate)
        Me.Controls.Add(Me.chkExperimental)
        Me.Controls.Add(Me.rdbAll)
        Me.Controls.Add(Me.rdbParticipant)
        Me.Controls.Add(Me.lblCaseLoad)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.lblFoodcst)
        Me.Controls.Add(Me.lblAch)
        Me.Controls.Add(Me.lblTotalAlc)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.lblFood)
        Me.Controls.Add(Me.lblAlloc)
        Me.Controls.Add(Me.lblEligible)
        Me.HeaderText = "Caseload"
        Me.hpHelp.SetHelpKeyword(Me, "/Finance_Panels/Caseload_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "CaseLoadView"
        Me.PenVisible = True
        Me.hpHelp.SetShowHelp(Me, True)
        Me.ViewName = "CaseLoad"
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
        Me.Controls.SetChildIndex(Me.lblEligible, 0)
        Me.Controls.SetChildIndex(Me.lblAlloc, 0)
        Me.Controls.SetChildIndex(Me.lblFood, 0)
        Me.Controls.SetChildIndex(Me.lblTotal, 0)
        Me.Controls.SetChildIndex(Me.lblTotalAlc, 0)
        Me.Controls.SetChildIndex(Me.lblAch, 0)
        Me.Controls.SetChildIndex(Me.lblFoodcst, 0)
        Me.Controls.SetChildIndex(Me.txtComment, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.lblCaseLoad, 0)
        Me.Controls.SetChildIndex(Me.rdbParticipant, 0)
        Me.Controls.SetChildIndex(Me.rdbAll, 0)
        Me.Controls.SetChildIndex(Me.chkExperimental, 0)
        Me.Controls.SetChildIndex(Me.LblDate, 0)
        Me.Controls.SetChildIndex(Me.lblWaiting, 0)
        Me.Controls.SetChildIndex(Me.lblTotalEligible, 0)
        Me.Controls.SetChildIndex(Me.lblPrevAllocation, 0)
        Me.Controls.SetChildIndex(Me.lblPrevFoodCost, 0)
        Me.Controls.SetChildIndex(Me.lblprevAllocationDate, 0)
        Me.Controls.SetChildIndex(Me.lblTotalParticipation, 0)
        Me.Controls.SetChildIndex(Me.lblTotalAllocation, 0)
        Me.Controls.SetChildIndex(Me.lblTotalAchievement, 0)
        Me.Controls.SetChildIndex(Me.lblTotalFoodCosts, 0)
        Me.Controls.SetChildIndex(Me.lblTotalWaitings, 0)
        Me.Controls.SetChildIndex(Me.grdCaseLoad, 0)
        CType(Me.bsCaseLoad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLaCaseLoad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdCaseLoad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblAlloc As System.Windows.Forms.Label
    Friend WithEvents lblEligible As System.Windows.Forms.Label
    Friend WithEvents lblFood As System.Windows.Forms.Label
    Friend WithEvents lblFoodcst As System.Windows.Forms.Label
    Friend WithEvents lblAch As System.Windows.Forms.Label
    Friend WithEvents lblTotalAlc As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents lblCaseLoad As System.Windows.Forms.Label
    Friend WithEvents rdbAll As System.Windows.Forms.RadioButton
    Friend WithEvents rdbParticipant As System.Windows.Forms.RadioButton
    Friend WithEvents chkExperimental As System.Windows.Forms.CheckBox
    Friend WithEvents LblDate As System.Windows.Forms.Label
    Friend WithEvents lblWaiting As System.Windows.Forms.Label

    Friend WithEvents lblTotalEligible As System.Windows.Forms.Label
    Friend WithEvents lblPrevAllocation As System.Windows.Forms.Label
    Friend WithEvents lblPrevFoodCost As System.Windows.Forms.Label
    Friend WithEvents lblprevAllocationDate As System.Windows.Forms.Label
    Friend WithEvents lblTotalParticipation As System.Windows.Forms.Label
    Friend WithEvents lblTotalAllocation As System.Windows.Forms.Label
    Friend WithEvents lblTotalAchievement As System.Windows.Forms.Label
    Friend WithEvents lblTotalFoodCosts As System.Windows.Forms.Label
    Friend WithEvents lblTotalWaitings As System.Windows.Forms.Label
    Friend WithEvents bsCaseLoad As System.Windows.Forms.BindingSource
    Friend WithEvents bsLaCaseLoad As System.Windows.Forms.BindingSource
    Friend WithEvents grdCaseLoad As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents extBase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider

    Friend WithEvents La As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Women As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Infants As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Child As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrevAlloc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Prevpercentage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrevCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TwelveMinPart As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Achieve As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TwelveMinCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FTERatio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ThreeMinCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NewAlloc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Newpercentage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NewCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Waiting As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LaName As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
