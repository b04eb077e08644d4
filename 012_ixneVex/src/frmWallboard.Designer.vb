Partial Class frmWallboard
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Label70 As System.Windows.Forms.Label
        Dim Label76 As System.Windows.Forms.Label
        Dim Label61 As System.Windows.Forms.Label
        Dim Label67 As System.Windows.Forms.Label
        Dim Label52 As System.Windows.Forms.Label
        Dim Label47 As System.Windows.Forms.Label
        Dim Label37 As System.Windows.Forms.Label
        Dim Label27 As System.Windows.Forms.Label
        Me.cmsOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuXfer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConf = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnAddAgent = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnAddSplit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnAddExternal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAuto = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuByName = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuByUsage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuByType = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuClose1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsActions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuChange = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsType = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAddAgent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddSplit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddExternal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAddCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlStat1 = New System.Windows.Forms.Panel()
        Me.lblStat1 = New System.Windows.Forms.Label()
        Me.pnlStat4 = New System.Windows.Forms.Panel()
        Me.lblVal40 = New System.Windows.Forms.Label()
        Me.lblStat4 = New System.Windows.Forms.Label()
        Me.pnlStat5 = New System.Windows.Forms.Panel()
        Me.lblVal50 = New System.Windows.Forms.Label()
        Me.lblStat5 = New System.Windows.Forms.Label()
        Me.pnlStat3 = New System.Windows.Forms.Panel()
        Me.lblVal30 = New System.Windows.Forms.Label()
        Me.lblStat3 = New System.Windows.Forms.Label()
        Me.pnlStat6 = New System.Windows.Forms.Panel()
        Me.lblVal60 = New System.Windows.Forms.Label()
        Me.lblStat6 = New System.Windows.Forms.Label()
        Me.pnlStat7 = New System.Windows.Forms.Panel()
        Me.lblVal70 = New System.Windows.Forms.Label()
        Me.lblStat7 = New System.Windows.Forms.Label()
        Me.pnlStat2 = New System.Windows.Forms.Panel()
        Me.lblVal20 = New System.Windows.Forms.Label()
        Me.lblStat2 = New System.Windows.Forms.Label()
        Me.pnlWallboard = New System.Windows.Forms.Panel()
        Me.lblVal77 = New System.Windows.Forms.Label()
        Me.lblVal76 = New System.Windows.Forms.Label()
        Me.lblVal75 = New System.Windows.Forms.Label()
        Me.lblVal74 = New System.Windows.Forms.Label()
        Me.lblVal73 = New System.Windows.Forms.Label()
        Me.lblVal72 = New System.Windows.Forms.Label()
        Me.lblVal71 = New System.Windows.Forms.Label()
        Me.lblVal67 = New System.Windows.Forms.Label()
        Me.lblVal66 = New System.Windows.Forms.Label()
        Me.lblVal65 = New System.Windows.Forms.Label()
        Me.lblVal64 = New System.Windows.Forms.Label()
        Me.lblVal63 = New System.Windows.Forms.Label()
        Me.lblVal62 = New System.Windows.Forms.Label()
        Me.lblVal61 = New System.Windows.Forms.Label()
        Me.lblVal57 = New System.Windows.Forms.Label()
        Me.lblVal56 = New System.Windows.Forms.Label()
        Me.lblVal55 = New System.Windows.Forms.Label()
        Me.lblVal54 = New System.Windows.Forms.Label()
        Me.lblVal53 = New System.Windows.Forms.Label()
        Me.lblVal52 = New System.Windows.Forms.Label()
        Me.lblVal51 = New System.Windows.Forms.Label()
        Me.lblVal47 = New System.Windows.Forms.Label()
        Me.lblVal46 = New System.Windows.Forms.Label()
        Me.lblVal45 = New System.Windows.Forms.Label()
        Me.lblVal44 = New System.Windows.Forms.Label()
        Me.lblVal43 = New System.Windows.Forms.Label()
        Me.lblVal42 = New System.Windows.Forms.Label()
        Me.lblVal41 = New System.Windows.Forms.Label()
        Me.lblVal37 = New System.Windows.Forms.Label()
        Me.lblVal36 = New System.Windows.Forms.Label()
        Me.lblVal35 = New System.Windows.Forms.Label()
        Me.lblVal34 = New System.Windows.Forms.Label()
        Me.lblVal33 = New System.Windows.Forms.Label()
        Me.lblVal32 = New System.Windows.Forms.Label()
        Me.lblVal31 = New System.Windows.Forms.Label()
        Me.lblVal27 = New System.Windows.Forms.Label()
        Me.lblVal26 = New System.Windows.Forms.Label()
        Me.lblVal25 = New System.Windows.Forms.Label()
        Me.lblVal24 = New System.Windows.Forms.Label()
        Me.lblVal23 = New System.Windows.Forms.Label()
        Me.lblVal22 = New System.Windows.Forms.Label()
        Me.lblVal21 = New System.Windows.Forms.Label()
        Me.lblSplit8 = New System.Windows.Forms.Label()
        Me.lblSplit7 = New System.Windows.Forms.Label()
        Me.lblSplit6 = New System.Windows.Forms.Label()
        Me.lblSplit5 = New System.Windows.Forms.Label()
        Me.lblSplit4 = New System.Windows.Forms.Label()
        Me.lblSplit3 = New System.Windows.Forms.Label()
        Me.lblSplit2 = New System.Windows.Forms.Label()
        Me.lblSplit1 = New System.Windows.Forms.Label()
        Me.btnLeft = New ixneVex.ImageButton()
        Me.btnRight = New ixneVex.ImageButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip4 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip5 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip6 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip7 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip8 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTipSplit1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTipSplit2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTipSplit3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTipSplit4 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTipSplit5 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTipSplit6 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTipSplit7 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTipSplit8 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.Menu1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgentWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnswerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisconnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HoldToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConferenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RequestAssistanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DNDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoAnswerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WrapupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCallerInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Label70 = New System.Windows.Forms.Label()
        Label76 = New System.Windows.Forms.Label()
        Label61 = New System.Windows.Forms.Label()
        Label67 = New System.Windows.Forms.Label()
        Label52 = New System.Windows.Forms.Label()
        Label47 = New System.Windows.Forms.Label()
        Label37 = New System.Windows.Forms.Label()
        Label27 = New System.Windows.Forms.Label()
        Me.cmsOptions.SuspendLayout()
        Me.cmsActions.SuspendLayout()
        Me.cmsType.SuspendLayout()
        Me.pnlStat1.SuspendLayout()
        Me.pnlStat4.SuspendLayout()
        Me.pnlStat5.SuspendLayout()
        Me.pnlStat3.SuspendLayout()
        Me.pnlStat6.SuspendLayout()
        Me.pnlStat7.SuspendLayout()
        Me.pnlStat2.SuspendLayout()
        Me.pnlWallboard.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label70
        '
        Label70.BackColor = System.Drawing.Color.ForestGreen
        Label70.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Label70.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Label70.ForeColor = System.Drawing.Color.White
        Label70.Location = New System.Drawing.Point(-1, 38)
        Label70.Name = "lblVal10"
        Label70.Size = New System.Drawing.Size(63, 28)
        Label70.TabIndex = 1
        Label70.Text = "Label9"
        Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        AddHandler Label70.MouseClick, AddressOf Me.frmWallboard_MouseClick
        '
        'Label76
        '
        Label76.BackColor = System.Drawing.Color.ForestGreen
        Label76.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Label76.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Label76.ForeColor = System.Drawing.Color.White
        Label76.Location = New System.Drawing.Point(194, 73)
        Label76.Name = "lblVal11"
        Label76.Size = New System.Drawing.Size(63, 28)
        Label76.TabIndex = 1
        Label76.Text = "Label9"
        Label76.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        AddHandler Label76.MouseClick, AddressOf Me.frmWallboard_MouseClick
        '
        'Label61
        '
        Label61.BackColor = System.Drawing.Color.ForestGreen
        Label61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Label61.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Label61.ForeColor = System.Drawing.Color.White
        Label61.Location = New System.Drawing.Point(194, 101)
        Label61.Name = "lblVal12"
        Label61.Size = New System.Drawing.Size(63, 28)
        Label61.TabIndex = 1
        Label61.Text = "Label9"
        Label61.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        AddHandler Label61.MouseClick, AddressOf Me.frmWallboard_MouseClick
        '
        'Label67
        '
        Label67.BackColor = System.Drawing.Color.ForestGreen
        Label67.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Label67.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Label67.ForeColor = System.Drawing.Color.White
        Label67.Location = New System.Drawing.Point(194, 129)
        Label67.Name = "lblVal13"
        Label67.Size = New System.Drawing.Size(63, 28)
        Label67.TabIndex = 1
        Label67.Text = "Label9"
        Label67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        AddHandler Label67.MouseClick, AddressOf Me.frmWallboard_MouseClick
        '
        'Label52
        '
        Label52.BackColor = System.Drawing.Color.ForestGreen
        Label52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Label52.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Label52.ForeColor = System.Drawing.Color.White
        Label52.Location = New System.Drawing.Point(194, 157)
        Label52.Name = "lblVal14"
        Label52.Size = New System.Drawing.Size(63, 28)
        Label52.TabIndex = 1
        Label52.Text = "Label9"
        Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        AddHandler Label52.MouseClick, AddressOf Me.frmWallboard_MouseClick
        '
        'Label47
        '
        Label47.BackColor = System.Drawing.Color.ForestGreen
        Label47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Label47.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Label47.ForeColor = System.Drawing.Color.White
        Label47.Location = New System.Drawing.Point(194, 185)
        Label47.Name = "lblVal15"
        Label47.Size = New System.Drawing.Size(63, 28)
        Label47.TabIndex = 1
        Label47.Text = "Label9"
        Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        AddHandler Label47.MouseClick, AddressOf Me.frmWallboard_MouseClick
        '
        'Label37
        '
        Label37.BackColor = System.Drawing.Color.ForestGreen
        Label37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Label37.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Label37.ForeColor = System.Drawing.Color.White
        Label37.Location = New System.Drawing.Point(194, 213)
        Label37.Name = "lblVal16"
        Label37.Size = New System.Drawing.Size(63, 28)
        Label37.TabIndex = 1
        Label37.Text = "Label9"
        Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        AddHandler Label37.MouseClick, AddressOf Me.frmWallboard_MouseClick
        '
        'Label27
        '
        Label27.BackColor = System.Drawing.Color.ForestGreen
        Label27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Label27.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Label27.ForeColor = System.Drawing.Color.White
        Label27.Location = New System.Drawing.Point(194, 241)
        Label27.Name = "lblVal17"
        Label27.Size = New System.Drawing.Size(63, 28)
        Label27.TabIndex = 1
        Label27.Text = "Label9"
        Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        AddHandler Label27.MouseClick, AddressOf Me.frmWallboard_MouseClick
        '
        'cmsOptions
        '
        Me.cmsOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCall, Me.mnuXfer, Me.mnuConf, Me.ToolStripSeparator1, Me.mnuAdd, Me.mnuEdit, Me.mnuRemove, Me.ToolStripSeparator2, Me.mnuAuto, Me.mnuByName, Me.mnuByUsage, Me.mnuByType, Me.ToolStripSeparator3, Me.mnuCancel, Me.ToolStripSeparator4, Me.mnuClose1})
        Me.cmsOptions.Name = "cmsOptions"
        Me.cmsOptions.Size = New System.Drawing.Size(190, 292)
        '
        'mnuCall
        '
        Me.mnuCall.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuCall.Name = "mnuCall"
        Me.mnuCall.Size = New System.Drawing.Size(189, 22)
        Me.mnuCall.Text = "Ca&ll Favorite"
        '
        'mnuXfer
        '
        Me.mnuXfer.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuXfer.Name = "mnuXfer"
        Me.mnuXfer.Size = New System.Drawing.Size(189, 22)
        Me.mnuXfer.Text = "Tran&sfer To Favorite"
        '
        'mnuConf
        '
        Me.mnuConf.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuConf.Name = "mnuConf"
        Me.mnuConf.Size = New System.Drawing.Size(189, 22)
        Me.mnuConf.Text = "Con&ference Favorite"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(186, 6)
        '
        'mnuAdd
        '
        Me.mnuAdd.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuAdd.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnAddAgent, Me.cmnAddSplit, Me.cmnAddExternal})
        Me.mnuAdd.Name = "mnuAdd"
        Me.mnuAdd.Size = New System.Drawing.Size(189, 22)
        Me.mnuAdd.Text = "&Add Favorite"
        '
        'cmnAddAgent
        '
        Me.cmnAddAgent.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmnAddAgent.Name = "cmnAddAgent"
        Me.cmnAddAgent.Size = New System.Drawing.Size(166, 22)
        Me.cmnAddAgent.Text = "Add &Agent"
        '
        'cmnAddSplit
        '
        Me.cmnAddSplit.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmnAddSplit.Name = "cmnAddSplit"
        Me.cmnAddSplit.Size = New System.Drawing.Size(166, 22)
        Me.cmnAddSplit.Text = "Add &Split"
        '
        'cmnAddExternal
        '
        Me.cmnAddExternal.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmnAddExternal.Name = "cmnAddExternal"
        Me.cmnAddExternal.Size = New System.Drawing.Size(166, 22)
        Me.cmnAddExternal.Text = "Add Phone &Number"
        '
        'mnuEdit
        '
        Me.mnuEdit.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(189, 22)
        Me.mnuEdit.Text = "&Edit Favorite"
        '
        'mnuRemove
        '
        Me.mnuRemove.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuRemove.Name = "mnuRemove"
        Me.mnuRemove.Size = New System.Drawing.Size(189, 22)
        Me.mnuRemove.Text = "&Remove Favorite"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(186, 6)
        '
        'mnuAuto
        '
        Me.mnuAuto.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuAuto.Checked = True
        Me.mnuAuto.CheckOnClick = True
        Me.mnuAuto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuAuto.Name = "mnuAuto"
        Me.mnuAuto.Size = New System.Drawing.Size(189, 22)
        Me.mnuAuto.Text = "Aut&oArrange"
        '
        'mnuByName
        '
        Me.mnuByName.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuByName.Checked = True
        Me.mnuByName.CheckOnClick = True
        Me.mnuByName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuByName.Name = "mnuByName"
        Me.mnuByName.Size = New System.Drawing.Size(189, 22)
        Me.mnuByName.Text = "Sort By &Name"
        '
        'mnuByUsage
        '
        Me.mnuByUsage.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuByUsage.CheckOnClick = True
        Me.mnuByUsage.Name = "mnuByUsage"
        Me.mnuByUsage.Size = New System.Drawing.Size(189, 22)
        Me.mnuByUsage.Text = "Sort By &Usage"
        '
        'mnuByType
        '
        Me.mnuByType.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuByType.CheckOnClick = True
        Me.mnuByType.Name = "mnuByType"
        Me.mnuByType.Size = New System.Drawing.Size(189, 22)
        Me.mnuByType.Text = "Sort By &Type"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(186, 6)
        '
        'mnuCancel
        '
        Me.mnuCancel.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuCancel.Name = "mnuCancel"
        Me.mnuCancel.Size = New System.Drawing.Size(189, 22)
        Me.mnuCancel.Text = "&Cancel"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(186, 6)
        '
        'mnuClose1
        '
        Me.mnuClose1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuClose1.Name = "mnuClose1"
        Me.mnuClose1.Size = New System.Drawing.Size(189, 22)
        Me.mnuClose1.Text = "Close Favorites &Window"
        '
        'cmsActions
        '
        Me.cmsActions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuChange, Me.mnuClose})
        Me.cmsActions.Name = "cmsActions"
        Me.cmsActions.Size = New System.Drawing.Size(188, 70)
        '
        'mnuChange
        '
        Me.mnuChange.BackColor = System.Drawing.SystemColors.Control
        Me.mnuChange.Name = "mnuChange"
        Me.mnuChange.Size = New System.Drawing.Size(187, 22)
        Me.mnuChange.Text = "Choose &Split Stat Items"
        '
        'mnuClose
        '
        Me.mnuClose.BackColor = System.Drawing.SystemColors.Control
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(187, 22)
        Me.mnuClose.Text = "&Close Split Stat Window"
        '
        'cmsType
        '
        Me.cmsType.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddAgent, Me.mnuAddSplit, Me.mnuAddExternal, Me.ToolStripSeparator5, Me.mnuAddCancel})
        Me.cmsType.Name = "cmsActions"
        Me.cmsType.Size = New System.Drawing.Size(167, 98)
        '
        'mnuAddAgent
        '
        Me.mnuAddAgent.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuAddAgent.Name = "mnuAddAgent"
        Me.mnuAddAgent.Size = New System.Drawing.Size(166, 22)
        Me.mnuAddAgent.Text = "Add &Agent"
        '
        'mnuAddSplit
        '
        Me.mnuAddSplit.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuAddSplit.Name = "mnuAddSplit"
        Me.mnuAddSplit.Size = New System.Drawing.Size(166, 22)
        Me.mnuAddSplit.Text = "Add &Split"
        '
        'mnuAddExternal
        '
        Me.mnuAddExternal.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuAddExternal.Name = "mnuAddExternal"
        Me.mnuAddExternal.Size = New System.Drawing.Size(166, 22)
        Me.mnuAddExternal.Text = "Add Phone &Number"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(163, 6)
        '
        'mnuAddCancel
        '
        Me.mnuAddCancel.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuAddCancel.Name = "mnuAddCancel"
        Me.mnuAddCancel.Size = New System.Drawing.Size(166, 22)
        Me.mnuAddCancel.Text = "&Cancel"
        '
        'pnlStat1
        '
        Me.pnlStat1.Controls.Add(Label70)
        Me.pnlStat1.Controls.Add(Me.lblStat1)
        Me.pnlStat1.Location = New System.Drawing.Point(195, 7)
        Me.pnlStat1.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlStat1.Name = "pnlStat1"
        Me.pnlStat1.Size = New System.Drawing.Size(64, 77)
        Me.pnlStat1.TabIndex = 0
        Me.pnlStat1.Visible = False
        '
        'lblStat1
        '
        Me.lblStat1.BackColor = System.Drawing.Color.MediumBlue
        Me.lblStat1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStat1.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblStat1.ForeColor = System.Drawing.Color.White
        Me.lblStat1.Location = New System.Drawing.Point(-2, 8)
        Me.lblStat1.Name = "lblStat1"
        Me.lblStat1.Size = New System.Drawing.Size(64, 16)
        Me.lblStat1.TabIndex = 0
        Me.lblStat1.Text = "Label2"
        Me.lblStat1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlStat4
        '
        Me.pnlStat4.Controls.Add(Me.lblVal40)
        Me.pnlStat4.Controls.Add(Me.lblStat4)
        Me.pnlStat4.Location = New System.Drawing.Point(387, 7)
        Me.pnlStat4.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlStat4.Name = "pnlStat4"
        Me.pnlStat4.Size = New System.Drawing.Size(64, 66)
        Me.pnlStat4.TabIndex = 3
        Me.pnlStat4.Visible = False
        '
        'lblVal40
        '
        Me.lblVal40.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal40.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal40.ForeColor = System.Drawing.Color.White
        Me.lblVal40.Location = New System.Drawing.Point(-1, 38)
        Me.lblVal40.Name = "lblVal40"
        Me.lblVal40.Size = New System.Drawing.Size(63, 28)
        Me.lblVal40.TabIndex = 2
        Me.lblVal40.Text = "Label12"
        Me.lblVal40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStat4
        '
        Me.lblStat4.BackColor = System.Drawing.Color.MediumBlue
        Me.lblStat4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStat4.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblStat4.ForeColor = System.Drawing.Color.White
        Me.lblStat4.Location = New System.Drawing.Point(-2, 8)
        Me.lblStat4.Name = "lblStat4"
        Me.lblStat4.Size = New System.Drawing.Size(64, 16)
        Me.lblStat4.TabIndex = 1
        Me.lblStat4.Text = "Label5"
        Me.lblStat4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlStat5
        '
        Me.pnlStat5.Controls.Add(Me.lblVal50)
        Me.pnlStat5.Controls.Add(Me.lblStat5)
        Me.pnlStat5.Location = New System.Drawing.Point(451, 7)
        Me.pnlStat5.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlStat5.Name = "pnlStat5"
        Me.pnlStat5.Size = New System.Drawing.Size(64, 66)
        Me.pnlStat5.TabIndex = 4
        Me.pnlStat5.Visible = False
        '
        'lblVal50
        '
        Me.lblVal50.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal50.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal50.ForeColor = System.Drawing.Color.White
        Me.lblVal50.Location = New System.Drawing.Point(-1, 38)
        Me.lblVal50.Name = "lblVal50"
        Me.lblVal50.Size = New System.Drawing.Size(63, 28)
        Me.lblVal50.TabIndex = 2
        Me.lblVal50.Text = "Label13"
        Me.lblVal50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStat5
        '
        Me.lblStat5.BackColor = System.Drawing.Color.MediumBlue
        Me.lblStat5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStat5.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblStat5.ForeColor = System.Drawing.Color.White
        Me.lblStat5.Location = New System.Drawing.Point(-2, 8)
        Me.lblStat5.Name = "lblStat5"
        Me.lblStat5.Size = New System.Drawing.Size(64, 16)
        Me.lblStat5.TabIndex = 1
        Me.lblStat5.Text = "Label6"
        Me.lblStat5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlStat3
        '
        Me.pnlStat3.Controls.Add(Me.lblVal30)
        Me.pnlStat3.Controls.Add(Me.lblStat3)
        Me.pnlStat3.Location = New System.Drawing.Point(323, 7)
        Me.pnlStat3.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlStat3.Name = "pnlStat3"
        Me.pnlStat3.Size = New System.Drawing.Size(64, 66)
        Me.pnlStat3.TabIndex = 2
        Me.pnlStat3.Visible = False
        '
        'lblVal30
        '
        Me.lblVal30.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal30.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal30.ForeColor = System.Drawing.Color.White
        Me.lblVal30.Location = New System.Drawing.Point(-1, 38)
        Me.lblVal30.Name = "lblVal30"
        Me.lblVal30.Size = New System.Drawing.Size(63, 28)
        Me.lblVal30.TabIndex = 2
        Me.lblVal30.Text = "Label11"
        Me.lblVal30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStat3
        '
        Me.lblStat3.BackColor = System.Drawing.Color.MediumBlue
        Me.lblStat3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStat3.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblStat3.ForeColor = System.Drawing.Color.White
        Me.lblStat3.Location = New System.Drawing.Point(-2, 8)
        Me.lblStat3.Name = "lblStat3"
        Me.lblStat3.Size = New System.Drawing.Size(64, 16)
        Me.lblStat3.TabIndex = 1
        Me.lblStat3.Text = "Label4"
        Me.lblStat3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlStat6
        '
        Me.pnlStat6.BackColor = System.Drawing.Color.Transparent
        Me.pnlStat6.Controls.Add(Me.lblVal60)
        Me.pnlStat6.Controls.Add(Me.lblStat6)
        Me.pnlStat6.Location = New System.Drawing.Point(515, 7)
        Me.pnlStat6.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlStat6.Name = "pnlStat6"
        Me.pnlStat6.Size = New System.Drawing.Size(64, 66)
        Me.pnlStat6.TabIndex = 2
        Me.pnlStat6.Visible = False
        '
        'lblVal60
        '
        Me.lblVal60.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal60.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal60.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal60.ForeColor = System.Drawing.Color.White
        Me.lblVal60.Location = New System.Drawing.Point(-1, 38)
        Me.lblVal60.Name = "lblVal60"
        Me.lblVal60.Size = New System.Drawing.Size(63, 28)
        Me.lblVal60.TabIndex = 2
        Me.lblVal60.Text = "Label14"
        Me.lblVal60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStat6
        '
        Me.lblStat6.BackColor = System.Drawing.Color.MediumBlue
        Me.lblStat6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStat6.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblStat6.ForeColor = System.Drawing.Color.White
        Me.lblStat6.Location = New System.Drawing.Point(-2, 8)
        Me.lblStat6.Name = "lblStat6"
        Me.lblStat6.Size = New System.Drawing.Size(64, 16)
        Me.lblStat6.TabIndex = 1
        Me.lblStat6.Text = "Label7"
        Me.lblStat6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlStat7
        '
        Me.pnlStat7.Controls.Add(Me.lblVal70)
        Me.pnlStat7.Controls.Add(Me.lblStat7)
        Me.pnlStat7.Location = New System.Drawing.Point(579, 7)
        Me.pnlStat7.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlStat7.Name = "pnlStat7"
        Me.pnlStat7.Size = New System.Drawing.Size(64, 66)
        Me.pnlStat7.TabIndex = 2
        Me.pnlStat7.Visible = False
        '
        'lblVal70
        '
        Me.lblVal70.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal70.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal70.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal70.ForeColor = System.Drawing.Color.White
        Me.lblVal70.Location = New System.Drawing.Point(-1, 38)
        Me.lblVal70.Name = "lblVal70"
        Me.lblVal70.Size = New System.Drawing.Size(63, 28)
        Me.lblVal70.TabIndex = 2
        Me.lblVal70.Text = "Label15"
        Me.lblVal70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStat7
        '
        Me.lblStat7.BackColor = System.Drawing.Color.MediumBlue
        Me.lblStat7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStat7.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblStat7.ForeColor = System.Drawing.Color.White
        Me.lblStat7.Location = New System.Drawing.Point(-2, 8)
        Me.lblStat7.Name = "lblStat7"
        Me.lblStat7.Size = New System.Drawing.Size(64, 16)
        Me.lblStat7.TabIndex = 1
        Me.lblStat7.Text = "Label8"
        Me.lblStat7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlStat2
        '
        Me.pnlStat2.BackColor = System.Drawing.Color.Transparent
        Me.pnlStat2.Controls.Add(Me.lblVal20)
        Me.pnlStat2.Controls.Add(Me.lblStat2)
        Me.pnlStat2.Location = New System.Drawing.Point(259, 7)
        Me.pnlStat2.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlStat2.Name = "pnlStat2"
        Me.pnlStat2.Size = New System.Drawing.Size(64, 66)
        Me.pnlStat2.TabIndex = 1
        Me.pnlStat2.Visible = False
        '
        'lblVal20
        '
        Me.lblVal20.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal20.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal20.ForeColor = System.Drawing.Color.White
        Me.lblVal20.Location = New System.Drawing.Point(-1, 38)
        Me.lblVal20.Name = "lblVal20"
        Me.lblVal20.Size = New System.Drawing.Size(63, 28)
        Me.lblVal20.TabIndex = 2
        Me.lblVal20.Text = "Label10"
        Me.lblVal20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStat2
        '
        Me.lblStat2.BackColor = System.Drawing.Color.MediumBlue
        Me.lblStat2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStat2.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblStat2.ForeColor = System.Drawing.Color.White
        Me.lblStat2.Location = New System.Drawing.Point(-2, 8)
        Me.lblStat2.Name = "lblStat2"
        Me.lblStat2.Size = New System.Drawing.Size(64, 16)
        Me.lblStat2.TabIndex = 1
        Me.lblStat2.Text = "Label3"
        Me.lblStat2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlWallboard
        '
        Me.pnlWallboard.BackColor = System.Drawing.Color.Transparent
        Me.pnlWallboard.BackgroundImage = My.Resources.Resources.Grid
        Me.pnlWallboard.Controls.Add(Me.lblVal77)
        Me.pnlWallboard.Controls.Add(Me.lblVal76)
        Me.pnlWallboard.Controls.Add(Me.lblVal75)
        Me.pnlWallboard.Controls.Add(Me.lblVal74)
        Me.pnlWallboard.Controls.Add(Me.lblVal73)
        Me.pnlWallboard.Controls.Add(Me.lblVal72)
        Me.pnlWallboard.Controls.Add(Me.lblVal71)
        Me.pnlWallboard.Controls.Add(Me.lblVal67)
        Me.pnlWallboard.Controls.Add(Me.lblVal66)
        Me.pnlWallboard.Controls.Add(Me.lblVal65)
        Me.pnlWallboard.Controls.Add(Me.lblVal64)
        Me.pnlWallboard.Controls.Add(Me.lblVal63)
        Me.pnlWallboard.Controls.Add(Me.lblVal62)
        Me.pnlWallboard.Controls.Add(Me.lblVal61)
        Me.pnlWallboard.Controls.Add(Me.lblVal57)
        Me.pnlWallboard.Controls.Add(Me.lblVal56)
        Me.pnlWallboard.Controls.Add(Me.lblVal55)
        Me.pnlWallboard.Controls.Add(Me.lblVal54)
        Me.pnlWallboard.Controls.Add(Me.lblVal53)
        Me.pnlWallboard.Controls.Add(Me.lblVal52)
        Me.pnlWallboard.Controls.Add(Me.lblVal51)
        Me.pnlWallboard.Controls.Add(Me.lblVal47)
        Me.pnlWallboard.Controls.Add(Me.lblVal46)
        Me.pnlWallboard.Controls.Add(Me.lblVal45)
        Me.pnlWallboard.Controls.Add(Me.lblVal44)
        Me.pnlWallboard.Controls.Add(Me.lblVal43)
        Me.pnlWallboard.Controls.Add(Me.lblVal42)
        Me.pnlWallboard.Controls.Add(Me.lblVal41)
        Me.pnlWallboard.Controls.Add(Me.lblVal37)
        Me.pnlWallboard.Controls.Add(Me.lblVal36)
        Me.pnlWallboard.Controls.Add(Me.lblVal35)
        Me.pnlWallboard.Controls.Add(Me.lblVal34)
        Me.pnlWallboard.Controls.Add(Me.lblVal33)
        Me.pnlWallboard.Controls.Add(Me.lblVal32)
        Me.pnlWallboard.Controls.Add(Me.lblVal31)
        Me.pnlWallboard.Controls.Add(Me.lblVal27)
        Me.pnlWallboard.Controls.Add(Me.lblVal26)
        Me.pnlWallboard.Controls.Add(Me.lblVal25)
        Me.pnlWallboard.Controls.Add(Me.lblVal24)
        Me.pnlWallboard.Controls.Add(Me.lblVal23)
        Me.pnlWallboard.Controls.Add(Me.lblVal22)
        Me.pnlWallboard.Controls.Add(Me.lblVal21)
        Me.pnlWallboard.Controls.Add(Label27)
        Me.pnlWallboard.Controls.Add(Label37)
        Me.pnlWallboard.Controls.Add(Label47)
        Me.pnlWallboard.Controls.Add(Label52)
        Me.pnlWallboard.Controls.Add(Label67)
        Me.pnlWallboard.Controls.Add(Label61)
        Me.pnlWallboard.Controls.Add(Label76)
        Me.pnlWallboard.Controls.Add(Me.lblSplit8)
        Me.pnlWallboard.Controls.Add(Me.lblSplit7)
        Me.pnlWallboard.Controls.Add(Me.lblSplit6)
        Me.pnlWallboard.Controls.Add(Me.lblSplit5)
        Me.pnlWallboard.Controls.Add(Me.lblSplit4)
        Me.pnlWallboard.Controls.Add(Me.lblSplit3)
        Me.pnlWallboard.Controls.Add(Me.lblSplit2)
        Me.pnlWallboard.Controls.Add(Me.lblSplit1)
        Me.pnlWallboard.Controls.Add(Me.btnLeft)
        Me.pnlWallboard.Controls.Add(Me.btnRight)
        Me.pnlWallboard.Controls.Add(Me.pnlStat2)
        Me.pnlWallboard.Controls.Add(Me.pnlStat7)
        Me.pnlWallboard.Controls.Add(Me.pnlStat6)
        Me.pnlWallboard.Controls.Add(Me.pnlStat3)
        Me.pnlWallboard.Controls.Add(Me.pnlStat5)
        Me.pnlWallboard.Controls.Add(Me.pnlStat4)
        Me.pnlWallboard.Controls.Add(Me.pnlStat1)
        Me.pnlWallboard.Location = New System.Drawing.Point(4, 8)
        Me.pnlWallboard.Name = "pnlWallboard"
        Me.pnlWallboard.Size = New System.Drawing.Size(668, 279)
        Me.pnlWallboard.TabIndex = 3
        '
        'lblVal77
        '
        Me.lblVal77.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal77.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal77.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal77.ForeColor = System.Drawing.Color.White
        Me.lblVal77.Location = New System.Drawing.Point(578, 241)
        Me.lblVal77.Name = "lblVal77"
        Me.lblVal77.Size = New System.Drawing.Size(63, 28)
        Me.lblVal77.TabIndex = 2
        Me.lblVal77.Text = "Label15"
        Me.lblVal77.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal76
        '
        Me.lblVal76.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal76.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal76.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal76.ForeColor = System.Drawing.Color.White
        Me.lblVal76.Location = New System.Drawing.Point(578, 213)
        Me.lblVal76.Name = "lblVal76"
        Me.lblVal76.Size = New System.Drawing.Size(63, 28)
        Me.lblVal76.TabIndex = 2
        Me.lblVal76.Text = "Label15"
        Me.lblVal76.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal75
        '
        Me.lblVal75.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal75.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal75.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal75.ForeColor = System.Drawing.Color.White
        Me.lblVal75.Location = New System.Drawing.Point(578, 185)
        Me.lblVal75.Name = "lblVal75"
        Me.lblVal75.Size = New System.Drawing.Size(63, 28)
        Me.lblVal75.TabIndex = 2
        Me.lblVal75.Text = "Label15"
        Me.lblVal75.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal74
        '
        Me.lblVal74.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal74.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal74.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal74.ForeColor = System.Drawing.Color.White
        Me.lblVal74.Location = New System.Drawing.Point(578, 157)
        Me.lblVal74.Name = "lblVal74"
        Me.lblVal74.Size = New System.Drawing.Size(63, 28)
        Me.lblVal74.TabIndex = 2
        Me.lblVal74.Text = "Label15"
        Me.lblVal74.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal73
        '
        Me.lblVal73.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal73.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal73.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal73.ForeColor = System.Drawing.Color.White
        Me.lblVal73.Location = New System.Drawing.Point(578, 129)
        Me.lblVal73.Name = "lblVal73"
        Me.lblVal73.Size = New System.Drawing.Size(63, 28)
        Me.lblVal73.TabIndex = 2
        Me.lblVal73.Text = "Label15"
        Me.lblVal73.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal72
        '
        Me.lblVal72.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal72.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal72.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal72.ForeColor = System.Drawing.Color.White
        Me.lblVal72.Location = New System.Drawing.Point(578, 101)
        Me.lblVal72.Name = "lblVal72"
        Me.lblVal72.Size = New System.Drawing.Size(63, 28)
        Me.lblVal72.TabIndex = 2
        Me.lblVal72.Text = "Label15"
        Me.lblVal72.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal71
        '
        Me.lblVal71.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal71.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal71.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal71.ForeColor = System.Drawing.Color.White
        Me.lblVal71.Location = New System.Drawing.Point(578, 73)
        Me.lblVal71.Name = "lblVal71"
        Me.lblVal71.Size = New System.Drawing.Size(63, 28)
        Me.lblVal71.TabIndex = 2
        Me.lblVal71.Text = "Label15"
        Me.lblVal71.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal67
        '
        Me.lblVal67.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal67.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal67.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal67.ForeColor = System.Drawing.Color.White
        Me.lblVal67.Location = New System.Drawing.Point(514, 241)
        Me.lblVal67.Name = "lblVal67"
        Me.lblVal67.Size = New System.Drawing.Size(63, 28)
        Me.lblVal67.TabIndex = 2
        Me.lblVal67.Text = "Label14"
        Me.lblVal67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal66
        '
        Me.lblVal66.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal66.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal66.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal66.ForeColor = System.Drawing.Color.White
        Me.lblVal66.Location = New System.Drawing.Point(514, 213)
        Me.lblVal66.Name = "lblVal66"
        Me.lblVal66.Size = New System.Drawing.Size(63, 28)
        Me.lblVal66.TabIndex = 2
        Me.lblVal66.Text = "Label14"
        Me.lblVal66.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal65
        '
        Me.lblVal65.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal65.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal65.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal65.ForeColor = System.Drawing.Color.White
        Me.lblVal65.Location = New System.Drawing.Point(514, 185)
        Me.lblVal65.Name = "lblVal65"
        Me.lblVal65.Size = New System.Drawing.Size(63, 28)
        Me.lblVal65.TabIndex = 2
        Me.lblVal65.Text = "Label14"
        Me.lblVal65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal64
        '
        Me.lblVal64.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal64.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal64.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal64.ForeColor = System.Drawing.Color.White
        Me.lblVal64.Location = New System.Drawing.Point(514, 157)
        Me.lblVal64.Name = "lblVal64"
        Me.lblVal64.Size = New System.Drawing.Size(63, 28)
        Me.lblVal64.TabIndex = 2
        Me.lblVal64.Text = "Label14"
        Me.lblVal64.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal63
        '
        Me.lblVal63.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal63.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal63.ForeColor = System.Drawing.Color.White
        Me.lblVal63.Location = New System.Drawing.Point(514, 129)
        Me.lblVal63.Name = "lblVal63"
        Me.lblVal63.Size = New System.Drawing.Size(63, 28)
        Me.lblVal63.TabIndex = 2
        Me.lblVal63.Text = "Label14"
        Me.lblVal63.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal62
        '
        Me.lblVal62.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal62.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal62.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal62.ForeColor = System.Drawing.Color.White
        Me.lblVal62.Location = New System.Drawing.Point(514, 101)
        Me.lblVal62.Name = "lblVal62"
        Me.lblVal62.Size = New System.Drawing.Size(63, 28)
        Me.lblVal62.TabIndex = 2
        Me.lblVal62.Text = "Label14"
        Me.lblVal62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal61
        '
        Me.lblVal61.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal61.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal61.ForeColor = System.Drawing.Color.White
        Me.lblVal61.Location = New System.Drawing.Point(514, 73)
        Me.lblVal61.Name = "lblVal61"
        Me.lblVal61.Size = New System.Drawing.Size(63, 28)
        Me.lblVal61.TabIndex = 2
        Me.lblVal61.Text = "Label14"
        Me.lblVal61.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal57
        '
        Me.lblVal57.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal57.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal57.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal57.ForeColor = System.Drawing.Color.White
        Me.lblVal57.Location = New System.Drawing.Point(450, 241)
        Me.lblVal57.Name = "lblVal57"
        Me.lblVal57.Size = New System.Drawing.Size(63, 28)
        Me.lblVal57.TabIndex = 2
        Me.lblVal57.Text = "Label13"
        Me.lblVal57.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal56
        '
        Me.lblVal56.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal56.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal56.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal56.ForeColor = System.Drawing.Color.White
        Me.lblVal56.Location = New System.Drawing.Point(450, 213)
        Me.lblVal56.Name = "lblVal56"
        Me.lblVal56.Size = New System.Drawing.Size(63, 28)
        Me.lblVal56.TabIndex = 2
        Me.lblVal56.Text = "Label13"
        Me.lblVal56.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal55
        '
        Me.lblVal55.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal55.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal55.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal55.ForeColor = System.Drawing.Color.White
        Me.lblVal55.Location = New System.Drawing.Point(450, 185)
        Me.lblVal55.Name = "lblVal55"
        Me.lblVal55.Size = New System.Drawing.Size(63, 28)
        Me.lblVal55.TabIndex = 2
        Me.lblVal55.Text = "Label13"
        Me.lblVal55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal54
        '
        Me.lblVal54.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal54.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal54.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal54.ForeColor = System.Drawing.Color.White
        Me.lblVal54.Location = New System.Drawing.Point(450, 157)
        Me.lblVal54.Name = "lblVal54"
        Me.lblVal54.Size = New System.Drawing.Size(63, 28)
        Me.lblVal54.TabIndex = 2
        Me.lblVal54.Text = "Label13"
        Me.lblVal54.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal53
        '
        Me.lblVal53.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal53.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal53.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal53.ForeColor = System.Drawing.Color.White
        Me.lblVal53.Location = New System.Drawing.Point(450, 129)
        Me.lblVal53.Name = "lblVal53"
        Me.lblVal53.Size = New System.Drawing.Size(63, 28)
        Me.lblVal53.TabIndex = 2
        Me.lblVal53.Text = "Label13"
        Me.lblVal53.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal52
        '
        Me.lblVal52.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal52.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal52.ForeColor = System.Drawing.Color.White
        Me.lblVal52.Location = New System.Drawing.Point(450, 101)
        Me.lblVal52.Name = "lblVal52"
        Me.lblVal52.Size = New System.Drawing.Size(63, 28)
        Me.lblVal52.TabIndex = 2
        Me.lblVal52.Text = "Label13"
        Me.lblVal52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal51
        '
        Me.lblVal51.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal51.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal51.ForeColor = System.Drawing.Color.White
        Me.lblVal51.Location = New System.Drawing.Point(450, 73)
        Me.lblVal51.Name = "lblVal51"
        Me.lblVal51.Size = New System.Drawing.Size(63, 28)
        Me.lblVal51.TabIndex = 2
        Me.lblVal51.Text = "Label13"
        Me.lblVal51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal47
        '
        Me.lblVal47.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal47.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal47.ForeColor = System.Drawing.Color.White
        Me.lblVal47.Location = New System.Drawing.Point(386, 241)
        Me.lblVal47.Name = "lblVal47"
        Me.lblVal47.Size = New System.Drawing.Size(63, 28)
        Me.lblVal47.TabIndex = 2
        Me.lblVal47.Text = "Label12"
        Me.lblVal47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal46
        '
        Me.lblVal46.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal46.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal46.ForeColor = System.Drawing.Color.White
        Me.lblVal46.Location = New System.Drawing.Point(386, 213)
        Me.lblVal46.Name = "lblVal46"
        Me.lblVal46.Size = New System.Drawing.Size(63, 28)
        Me.lblVal46.TabIndex = 2
        Me.lblVal46.Text = "Label12"
        Me.lblVal46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal45
        '
        Me.lblVal45.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal45.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal45.ForeColor = System.Drawing.Color.White
        Me.lblVal45.Location = New System.Drawing.Point(386, 185)
        Me.lblVal45.Name = "lblVal45"
        Me.lblVal45.Size = New System.Drawing.Size(63, 28)
        Me.lblVal45.TabIndex = 2
        Me.lblVal45.Text = "Label12"
        Me.lblVal45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal44
        '
        Me.lblVal44.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal44.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal44.ForeColor = System.Drawing.Color.White
        Me.lblVal44.Location = New System.Drawing.Point(386, 157)
        Me.lblVal44.Name = "lblVal44"
        Me.lblVal44.Size = New System.Drawing.Size(63, 28)
        Me.lblVal44.TabIndex = 2
        Me.lblVal44.Text = "Label12"
        Me.lblVal44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal43
        '
        Me.lblVal43.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal43.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal43.ForeColor = System.Drawing.Color.White
        Me.lblVal43.Location = New System.Drawing.Point(386, 129)
        Me.lblVal43.Name = "lblVal43"
        Me.lblVal43.Size = New System.Drawing.Size(63, 28)
        Me.lblVal43.TabIndex = 2
        Me.lblVal43.Text = "Label12"
        Me.lblVal43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal42
        '
        Me.lblVal42.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal42.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal42.ForeColor = System.Drawing.Color.White
        Me.lblVal42.Location = New System.Drawing.Point(386, 101)
        Me.lblVal42.Name = "lblVal42"
        Me.lblVal42.Size = New System.Drawing.Size(63, 28)
        Me.lblVal42.TabIndex = 2
        Me.lblVal42.Text = "Label12"
        Me.lblVal42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal41
        '
        Me.lblVal41.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal41.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal41.ForeColor = System.Drawing.Color.White
        Me.lblVal41.Location = New System.Drawing.Point(386, 73)
        Me.lblVal41.Name = "lblVal41"
        Me.lblVal41.Size = New System.Drawing.Size(63, 28)
        Me.lblVal41.TabIndex = 2
        Me.lblVal41.Text = "Label12"
        Me.lblVal41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal37
        '
        Me.lblVal37.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal37.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal37.ForeColor = System.Drawing.Color.White
        Me.lblVal37.Location = New System.Drawing.Point(322, 241)
        Me.lblVal37.Name = "lblVal37"
        Me.lblVal37.Size = New System.Drawing.Size(63, 28)
        Me.lblVal37.TabIndex = 2
        Me.lblVal37.Text = "Label11"
        Me.lblVal37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal36
        '
        Me.lblVal36.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal36.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal36.ForeColor = System.Drawing.Color.White
        Me.lblVal36.Location = New System.Drawing.Point(322, 213)
        Me.lblVal36.Name = "lblVal36"
        Me.lblVal36.Size = New System.Drawing.Size(63, 28)
        Me.lblVal36.TabIndex = 2
        Me.lblVal36.Text = "Label11"
        Me.lblVal36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal35
        '
        Me.lblVal35.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal35.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal35.ForeColor = System.Drawing.Color.White
        Me.lblVal35.Location = New System.Drawing.Point(322, 185)
        Me.lblVal35.Name = "lblVal35"
        Me.lblVal35.Size = New System.Drawing.Size(63, 28)
        Me.lblVal35.TabIndex = 2
        Me.lblVal35.Text = "Label11"
        Me.lblVal35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal34
        '
        Me.lblVal34.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal34.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal34.ForeColor = System.Drawing.Color.White
        Me.lblVal34.Location = New System.Drawing.Point(322, 157)
        Me.lblVal34.Name = "lblVal34"
        Me.lblVal34.Size = New System.Drawing.Size(63, 28)
        Me.lblVal34.TabIndex = 2
        Me.lblVal34.Text = "Label11"
        Me.lblVal34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal33
        '
        Me.lblVal33.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal33.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal33.ForeColor = System.Drawing.Color.White
        Me.lblVal33.Location = New System.Drawing.Point(322, 129)
        Me.lblVal33.Name = "lblVal33"
        Me.lblVal33.Size = New System.Drawing.Size(63, 28)
        Me.lblVal33.TabIndex = 2
        Me.lblVal33.Text = "Label11"
        Me.lblVal33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal32
        '
        Me.lblVal32.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal32.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal32.ForeColor = System.Drawing.Color.White
        Me.lblVal32.Location = New System.Drawing.Point(322, 101)
        Me.lblVal32.Name = "lblVal32"
        Me.lblVal32.Size = New System.Drawing.Size(63, 28)
        Me.lblVal32.TabIndex = 2
        Me.lblVal32.Text = "Label11"
        Me.lblVal32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal31
        '
        Me.lblVal31.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal31.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal31.ForeColor = System.Drawing.Color.White
        Me.lblVal31.Location = New System.Drawing.Point(322, 73)
        Me.lblVal31.Name = "lblVal31"
        Me.lblVal31.Size = New System.Drawing.Size(63, 28)
        Me.lblVal31.TabIndex = 2
        Me.lblVal31.Text = "Label11"
        Me.lblVal31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal27
        '
        Me.lblVal27.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal27.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal27.ForeColor = System.Drawing.Color.White
        Me.lblVal27.Location = New System.Drawing.Point(258, 241)
        Me.lblVal27.Name = "lblVal27"
        Me.lblVal27.Size = New System.Drawing.Size(63, 28)
        Me.lblVal27.TabIndex = 2
        Me.lblVal27.Text = "Label10"
        Me.lblVal27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal26
        '
        Me.lblVal26.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal26.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal26.ForeColor = System.Drawing.Color.White
        Me.lblVal26.Location = New System.Drawing.Point(258, 213)
        Me.lblVal26.Name = "lblVal26"
        Me.lblVal26.Size = New System.Drawing.Size(63, 28)
        Me.lblVal26.TabIndex = 2
        Me.lblVal26.Text = "Label10"
        Me.lblVal26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal25
        '
        Me.lblVal25.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal25.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal25.ForeColor = System.Drawing.Color.White
        Me.lblVal25.Location = New System.Drawing.Point(258, 185)
        Me.lblVal25.Name = "lblVal25"
        Me.lblVal25.Size = New System.Drawing.Size(63, 28)
        Me.lblVal25.TabIndex = 2
        Me.lblVal25.Text = "Label10"
        Me.lblVal25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal24
        '
        Me.lblVal24.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal24.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal24.ForeColor = System.Drawing.Color.White
        Me.lblVal24.Location = New System.Drawing.Point(258, 157)
        Me.lblVal24.Name = "lblVal24"
        Me.lblVal24.Size = New System.Drawing.Size(63, 28)
        Me.lblVal24.TabIndex = 2
        Me.lblVal24.Text = "Label10"
        Me.lblVal24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal23
        '
        Me.lblVal23.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal23.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal23.ForeColor = System.Drawing.Color.White
        Me.lblVal23.Location = New System.Drawing.Point(258, 129)
        Me.lblVal23.Name = "lblVal23"
        Me.lblVal23.Size = New System.Drawing.Size(63, 28)
        Me.lblVal23.TabIndex = 2
        Me.lblVal23.Text = "Label10"
        Me.lblVal23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal22
        '
        Me.lblVal22.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal22.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal22.ForeColor = System.Drawing.Color.White
        Me.lblVal22.Location = New System.Drawing.Point(258, 101)
        Me.lblVal22.Name = "lblVal22"
        Me.lblVal22.Size = New System.Drawing.Size(63, 28)
        Me.lblVal22.TabIndex = 2
        Me.lblVal22.Text = "Label10"
        Me.lblVal22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVal21
        '
        Me.lblVal21.BackColor = System.Drawing.Color.ForestGreen
        Me.lblVal21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal21.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal21.ForeColor = System.Drawing.Color.White
        Me.lblVal21.Location = New System.Drawing.Point(258, 73)
        Me.lblVal21.Name = "lblVal21"
        Me.lblVal21.Size = New System.Drawing.Size(63, 28)
        Me.lblVal21.TabIndex = 2
        Me.lblVal21.Text = "Label10"
        Me.lblVal21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSplit8
        '
        Me.lblSplit8.Font = New System.Drawing.Font("Verdana", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSplit8.ForeColor = System.Drawing.Color.Khaki
        Me.lblSplit8.Location = New System.Drawing.Point(13, 245)
        Me.lblSplit8.Name = "lblSplit8"
        Me.lblSplit8.Size = New System.Drawing.Size(168, 20)
        Me.lblSplit8.TabIndex = 10
        Me.lblSplit8.Text = "Label1"
        Me.lblSplit8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSplit7
        '
        Me.lblSplit7.Font = New System.Drawing.Font("Verdana", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSplit7.ForeColor = System.Drawing.Color.Khaki
        Me.lblSplit7.Location = New System.Drawing.Point(13, 217)
        Me.lblSplit7.Name = "lblSplit7"
        Me.lblSplit7.Size = New System.Drawing.Size(168, 20)
        Me.lblSplit7.TabIndex = 10
        Me.lblSplit7.Text = "Label1"
        Me.lblSplit7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSplit6
        '
        Me.lblSplit6.Font = New System.Drawing.Font("Verdana", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSplit6.ForeColor = System.Drawing.Color.Khaki
        Me.lblSplit6.Location = New System.Drawing.Point(13, 189)
        Me.lblSplit6.Name = "lblSplit6"
        Me.lblSplit6.Size = New System.Drawing.Size(168, 20)
        Me.lblSplit6.TabIndex = 10
        Me.lblSplit6.Text = "Label1"
        Me.lblSplit6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSplit5
        '
        Me.lblSplit5.Font = New System.Drawing.Font("Verdana", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSplit5.ForeColor = System.Drawing.Color.Khaki
        Me.lblSplit5.Location = New System.Drawing.Point(13, 161)
        Me.lblSplit5.Name = "lblSplit5"
        Me.lblSplit5.Size = New System.Drawing.Size(168, 20)
        Me.lblSplit5.TabIndex = 10
        Me.lblSplit5.Text = "Label1"
        Me.lblSplit5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSplit4
        '
        Me.lblSplit4.Font = New System.Drawing.Font("Verdana", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSplit4.ForeColor = System.Drawing.Color.Khaki
        Me.lblSplit4.Location = New System.Drawing.Point(13, 133)
        Me.lblSplit4.Name = "lblSplit4"
        Me.lblSplit4.Size = New System.Drawing.Size(168, 20)
        Me.lblSplit4.TabIndex = 10
        Me.lblSplit4.Text = "Label1"
        Me.lblSplit4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSplit3
        '
        Me.lblSplit3.Font = New System.Drawing.Font("Verdana", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSplit3.ForeColor = System.Drawing.Color.Khaki
        Me.lblSplit3.Location = New System.Drawing.Point(13, 105)
        Me.lblSplit3.Name = "lblSplit3"
        Me.lblSplit3.Size = New System.Drawing.Size(168, 20)
        Me.lblSplit3.TabIndex = 10
        Me.lblSplit3.Text = "Label1"
        Me.lblSplit3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSplit2
        '
        Me.lblSplit2.Font = New System.Drawing.Font("Verdana", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSplit2.ForeColor = System.Drawing.Color.Khaki
        Me.lblSplit2.Location = New System.Drawing.Point(13, 77)
        Me.lblSplit2.Name = "lblSplit2"
        Me.lblSplit2.Size = New System.Drawing.Size(168, 20)
        Me.lblSplit2.TabIndex = 10
        Me.lblSplit2.Text = "Label1"
        Me.lblSplit2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSplit1
        '
        Me.lblSplit1.Font = New System.Drawing.Font("Verdana", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSplit1.ForeColor = System.Drawing.Color.Khaki
        Me.lblSplit1.Location = New System.Drawing.Point(13, 49)
        Me.lblSplit1.Name = "lblSplit1"
        Me.lblSplit1.Size = New System.Drawing.Size(168, 20)
        Me.lblSplit1.TabIndex = 10
        Me.lblSplit1.Text = "Label1"
        Me.lblSplit1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnLeft
        '
        Me.btnLeft.BackColor = System.Drawing.Color.Transparent
        Me.btnLeft.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnLeft.DisabledBackground = Nothing
        Me.btnLeft.DisabledColor = System.Drawing.Color.Black
        Me.btnLeft.DisabledImage = My.Resources.Resources.LeftRightBtn_Blank
        Me.btnLeft.Enabled = False
        Me.btnLeft.HoverBackground = Nothing
        Me.btnLeft.HoverColor = System.Drawing.Color.Black
        Me.btnLeft.HoverImage = My.Resources.Resources.LeftBtn_Enabled_Hover
        Me.btnLeft.Image = My.Resources.Resources.LeftBtn_Enabled
        Me.btnLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnLeft.Location = New System.Drawing.Point(171, -3)
        Me.btnLeft.Margin = New System.Windows.Forms.Padding(0)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.PressedBackground = Nothing
        Me.btnLeft.PressedColor = System.Drawing.Color.Black
        Me.btnLeft.PressedImage = My.Resources.Resources.LeftBtn_Enabled_Pressed
        Me.btnLeft.Size = New System.Drawing.Size(24, 52)
        Me.btnLeft.TabIndex = 7
        Me.btnLeft.Text = Nothing
        Me.btnLeft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnLeft.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnRight
        '
        Me.btnRight.BackColor = System.Drawing.Color.Transparent
        Me.btnRight.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnRight.DisabledBackground = Nothing
        Me.btnRight.DisabledColor = System.Drawing.Color.Black
        Me.btnRight.DisabledImage = My.Resources.Resources.LeftRightBtn_Blank
        Me.btnRight.Enabled = False
        Me.btnRight.HoverBackground = Nothing
        Me.btnRight.HoverColor = System.Drawing.Color.Black
        Me.btnRight.HoverImage = My.Resources.Resources.RightBtn_Enabled_Hover
        Me.btnRight.Image = My.Resources.Resources.RightBtn_Enabled
        Me.btnRight.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnRight.Location = New System.Drawing.Point(643, -3)
        Me.btnRight.Margin = New System.Windows.Forms.Padding(0)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.PressedBackground = Nothing
        Me.btnRight.PressedColor = System.Drawing.Color.Black
        Me.btnRight.PressedImage = My.Resources.Resources.RightBtn_Enabled_Pressed
        Me.btnRight.Size = New System.Drawing.Size(23, 52)
        Me.btnRight.TabIndex = 6
        Me.btnRight.Text = Nothing
        Me.btnRight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRight.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'ToolTipSplit1
        '
        Me.ToolTipSplit1.AutoPopDelay = 5000
        Me.ToolTipSplit1.InitialDelay = 0
        Me.ToolTipSplit1.ReshowDelay = 100
        Me.ToolTipSplit1.ShowAlways = True
        '
        'ToolTipSplit2
        '
        Me.ToolTipSplit2.AutoPopDelay = 5000
        Me.ToolTipSplit2.InitialDelay = 0
        Me.ToolTipSplit2.ReshowDelay = 100
        Me.ToolTipSplit2.ShowAlways = True
        '
        'ToolTipSplit3
        '
        Me.ToolTipSplit3.AutoPopDelay = 5000
        Me.ToolTipSplit3.InitialDelay = 0
        Me.ToolTipSplit3.ReshowDelay = 100
        Me.ToolTipSplit3.ShowAlways = True
        '
        'ToolTipSplit4
        '
        Me.ToolTipSplit4.AutoPopDelay = 5000
        Me.ToolTipSplit4.InitialDelay = 0
        Me.ToolTipSplit4.ReshowDelay = 100
        Me.ToolTipSplit4.ShowAlways = True
        '
        'ToolTipSplit5
        '
        Me.ToolTipSplit5.AutoPopDelay = 5000
        Me.ToolTipSplit5.InitialDelay = 0
        Me.ToolTipSplit5.ReshowDelay = 100
        Me.ToolTipSplit5.ShowAlways = True
        '
        'ToolTipSplit6
        '
        Me.ToolTipSplit6.AutoPopDelay = 5000
        Me.ToolTipSplit6.InitialDelay = 0
        Me.ToolTipSplit6.ReshowDelay = 100
        Me.ToolTipSplit6.ShowAlways = True
        '
        'ToolTipSplit7
        '
        Me.ToolTipSplit7.AutoPopDelay = 5000
        Me.ToolTipSplit7.InitialDelay = 0
        Me.ToolTipSplit7.ReshowDelay = 100
        Me.ToolTipSplit7.ShowAlways = True
        '
        'ToolTipSplit8
        '
        Me.ToolTipSplit8.AutoPopDelay = 5000
        Me.ToolTipSplit8.InitialDelay = 0
        Me.ToolTipSplit8.ReshowDelay = 100
        Me.ToolTipSplit8.ShowAlways = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu1ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(5, 5)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(59, 24)
        Me.MenuStrip1.TabIndex = 11
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'Menu1ToolStripMenuItem
        '
        Me.Menu1ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgentWindowToolStripMenuItem, Me.OptionsWindowToolStripMenuItem, Me.DialToolStripMenuItem, Me.AnswerToolStripMenuItem, Me.DisconnectToolStripMenuItem, Me.RedialToolStripMenuItem, Me.HoldToolStripMenuItem, Me.TransferToolStripMenuItem, Me.ConferenceToolStripMenuItem, Me.RequestAssistanceToolStripMenuItem, Me.RecordToolStripMenuItem, Me.DNDToolStripMenuItem, Me.AutoAnswerToolStripMenuItem, Me.WrapupToolStripMenuItem, Me.mnuCallerInfo, Me.ExitToolStripMenuItem})
        Me.Menu1ToolStripMenuItem.Name = "Menu1ToolStripMenuItem"
        Me.Menu1ToolStripMenuItem.Size = New System.Drawing.Size(51, 20)
        Me.Menu1ToolStripMenuItem.Text = "Menu1"
        '
        'AgentWindowToolStripMenuItem
        '
        Me.AgentWindowToolStripMenuItem.Name = "AgentWindowToolStripMenuItem"
        Me.AgentWindowToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.AgentWindowToolStripMenuItem.Text = "Agent Window"
        '
        'OptionsWindowToolStripMenuItem
        '
        Me.OptionsWindowToolStripMenuItem.Name = "OptionsWindowToolStripMenuItem"
        Me.OptionsWindowToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.OptionsWindowToolStripMenuItem.Text = "Options Window"
        '
        'DialToolStripMenuItem
        '
        Me.DialToolStripMenuItem.Name = "DialToolStripMenuItem"
        Me.DialToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.DialToolStripMenuItem.Text = "Dial"
        '
        'AnswerToolStripMenuItem
        '
        Me.AnswerToolStripMenuItem.Name = "AnswerToolStripMenuItem"
        Me.AnswerToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.AnswerToolStripMenuItem.Text = "Answer"
        '
        'DisconnectToolStripMenuItem
        '
        Me.DisconnectToolStripMenuItem.Name = "DisconnectToolStripMenuItem"
        Me.DisconnectToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.DisconnectToolStripMenuItem.Text = "Disconnect"
        '
        'RedialToolStripMenuItem
        '
        Me.RedialToolStripMenuItem.Name = "RedialToolStripMenuItem"
        Me.RedialToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.RedialToolStripMenuItem.Text = "Redial"
        '
        'HoldToolStripMenuItem
        '
        Me.HoldToolStripMenuItem.Name = "HoldToolStripMenuItem"
        Me.HoldToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.HoldToolStripMenuItem.Text = "Hold"
        '
        'TransferToolStripMenuItem
        '
        Me.TransferToolStripMenuItem.Name = "TransferToolStripMenuItem"
        Me.TransferToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.TransferToolStripMenuItem.Text = "Transfer"
        '
        'ConferenceToolStripMenuItem
        '
        Me.ConferenceToolStripMenuItem.Name = "ConferenceToolStripMenuItem"
        Me.ConferenceToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ConferenceToolStripMenuItem.Text = "Conference"
        '
        'RequestAssistanceToolStripMenuItem
        '
        Me.RequestAssistanceToolStripMenuItem.Name = "RequestAssistanceToolStripMenuItem"
        Me.RequestAssistanceToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.RequestAssistanceToolStripMenuItem.Text = "Request Assistance"
        '
        'RecordToolStripMenuItem
        '
        Me.RecordToolStripMenuItem.Name = "RecordToolStripMenuItem"
        Me.RecordToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.RecordToolStripMenuItem.Text = "Record"
        '
        'DNDToolStripMenuItem
        '
        Me.DNDToolStripMenuItem.Name = "DNDToolStripMenuItem"
        Me.DNDToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.DNDToolStripMenuItem.Text = "DND"
        '
        'AutoAnswerToolStripMenuItem
        '
        Me.AutoAnswerToolStripMenuItem.Name = "AutoAnswerToolStripMenuItem"
        Me.AutoAnswerToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.AutoAnswerToolStripMenuItem.Text = "Auto Answer"
        '
        'WrapupToolStripMenuItem
        '
        Me.WrapupToolStripMenuItem.Name = "WrapupToolStripMenuItem"
        Me.WrapupToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.WrapupToolStripMenuItem.Text = "Wrapup"
        '
        'mnuCallerInfo
        '
        Me.mnuCallerInfo.Name = "mnuCallerInfo"
        Me.mnuCallerInfo.Size = New System.Drawing.Size(168, 22)
        Me.mnuCallerInfo.Text = "Caller Info"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'frmWallboard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Magenta
        Me.BackgroundImage = My.Resources.Resources.Wallboard_Banner8
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(680, 295)
        Me.ControlBox = False
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.pnlWallboard)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(686, 600)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(686, 76)
        Me.Name = "frmWallboard"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TransparencyKey = System.Drawing.Color.Magenta
        Me.cmsOptions.ResumeLayout(False)
        Me.cmsActions.ResumeLayout(False)
        Me.cmsType.ResumeLayout(False)
        Me.pnlStat1.ResumeLayout(False)
        Me.pnlStat4.ResumeLayout(False)
        Me.pnlStat5.ResumeLayout(False)
        Me.pnlStat3.ResumeLayout(False)
        Me.pnlStat6.ResumeLayout(False)
        Me.pnlStat7.ResumeLayout(False)
        Me.pnlStat2.ResumeLayout(False)
        Me.pnlWallboard.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
