Partial Class frmFavoritesList
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.cmsOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCall = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuXfer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuConf = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnAddAgent = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnAddSplit = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnAddExternal = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemove = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAuto = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuByName = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuByUsage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuByType = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuClose1 = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsActions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsType = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAddAgent = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAddSplit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAddExternal = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAddCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.Menu1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AgentWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AnswerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DisconnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RedialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HoldToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TransferToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConferenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RequestAssistanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DNDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AutoAnswerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WrapupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCallerInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnFave1 = New ixneVex.RollButton1
        Me.btnFave13 = New ixneVex.RollButton1
        Me.btnFave11 = New ixneVex.RollButton1
        Me.btnFave12 = New ixneVex.RollButton1
        Me.btnFave9 = New ixneVex.RollButton1
        Me.btnFave10 = New ixneVex.RollButton1
        Me.btnFave7 = New ixneVex.RollButton1
        Me.btnFave8 = New ixneVex.RollButton1
        Me.btnFave6 = New ixneVex.RollButton1
        Me.btnFave5 = New ixneVex.RollButton1
        Me.btnFave4 = New ixneVex.RollButton1
        Me.btnFave3 = New ixneVex.RollButton1
        Me.btnFave2 = New ixneVex.RollButton1
        Me.cmsOptions.SuspendLayout()
        Me.cmsActions.SuspendLayout()
        Me.cmsType.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmsOptions
        '
        Me.cmsOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCall, Me.mnuXfer, Me.mnuConf, Me.ToolStripSeparator2, Me.mnuAdd, Me.mnuEdit, Me.mnuRemove, Me.ToolStripSeparator3, Me.mnuAuto, Me.mnuByName, Me.mnuByUsage, Me.mnuByType, Me.ToolStripSeparator4, Me.mnuCancel, Me.ToolStripSeparator5, Me.mnuClose1})
        Me.cmsOptions.Name = "cmsOptions"
        Me.cmsOptions.ShowCheckMargin = True
        Me.cmsOptions.ShowImageMargin = False
        Me.cmsOptions.Size = New System.Drawing.Size(190, 292)
        '
        'mnuCall
        '
        Me.mnuCall.BackColor = System.Drawing.SystemColors.Control
        Me.mnuCall.Name = "mnuCall"
        Me.mnuCall.Size = New System.Drawing.Size(189, 22)
        Me.mnuCall.Text = "Ca&ll Favorite"
        '
        'mnuXfer
        '
        Me.mnuXfer.BackColor = System.Drawing.SystemColors.Control
        Me.mnuXfer.Name = "mnuXfer"
        Me.mnuXfer.Size = New System.Drawing.Size(189, 22)
        Me.mnuXfer.Text = "Tran&sfer To Favorite"
        '
        'mnuConf
        '
        Me.mnuConf.BackColor = System.Drawing.SystemColors.Control
        Me.mnuConf.Name = "mnuConf"
        Me.mnuConf.Size = New System.Drawing.Size(189, 22)
        Me.mnuConf.Text = "Con&ference Favorite"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripSeparator2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(186, 6)
        '
        'mnuAdd
        '
        Me.mnuAdd.BackColor = System.Drawing.SystemColors.Control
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
        Me.mnuEdit.BackColor = System.Drawing.SystemColors.Control
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(189, 22)
        Me.mnuEdit.Text = "&Edit Favorite"
        '
        'mnuRemove
        '
        Me.mnuRemove.BackColor = System.Drawing.SystemColors.Control
        Me.mnuRemove.Name = "mnuRemove"
        Me.mnuRemove.Size = New System.Drawing.Size(189, 22)
        Me.mnuRemove.Text = "&Remove Favorite"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(186, 6)
        '
        'mnuAuto
        '
        Me.mnuAuto.BackColor = System.Drawing.SystemColors.Control
        Me.mnuAuto.Checked = True
        Me.mnuAuto.CheckOnClick = True
        Me.mnuAuto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuAuto.Name = "mnuAuto"
        Me.mnuAuto.Size = New System.Drawing.Size(189, 22)
        Me.mnuAuto.Text = "Aut&oArrange"
        '
        'mnuByName
        '
        Me.mnuByName.BackColor = System.Drawing.SystemColors.Control
        Me.mnuByName.Checked = True
        Me.mnuByName.CheckOnClick = True
        Me.mnuByName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuByName.Name = "mnuByName"
        Me.mnuByName.Size = New System.Drawing.Size(189, 22)
        Me.mnuByName.Text = "Sort By &Name"
        '
        'mnuByUsage
        '
        Me.mnuByUsage.BackColor = System.Drawing.SystemColors.Control
        Me.mnuByUsage.CheckOnClick = True
        Me.mnuByUsage.Name = "mnuByUsage"
        Me.mnuByUsage.Size = New System.Drawing.Size(189, 22)
        Me.mnuByUsage.Text = "Sort By &Usage"
        '
        'mnuByType
        '
        Me.mnuByType.BackColor = System.Drawing.SystemColors.Control
        Me.mnuByType.CheckOnClick = True
        Me.mnuByType.Name = "mnuByType"
        Me.mnuByType.Size = New System.Drawing.Size(189, 22)
        Me.mnuByType.Text = "Sort By &Type"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(186, 6)
        '
        'mnuCancel
        '
        Me.mnuCancel.BackColor = System.Drawing.SystemColors.Control
        Me.mnuCancel.Name = "mnuCancel"
        Me.mnuCancel.Size = New System.Drawing.Size(189, 22)
        Me.mnuCancel.Text = "&Cancel"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(186, 6)
        '
        'mnuClose1
        '
        Me.mnuClose1.BackColor = System.Drawing.SystemColors.Control
        Me.mnuClose1.Name = "mnuClose1"
        Me.mnuClose1.Size = New System.Drawing.Size(189, 22)
        Me.mnuClose1.Text = "Close Favorites &Window"
        '
        'cmsActions
        '
        Me.cmsActions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClose})
        Me.cmsActions.Name = "cmsActions"
        Me.cmsActions.Size = New System.Drawing.Size(190, 26)
        '
        'mnuClose
        '
        Me.mnuClose.BackColor = System.Drawing.SystemColors.Control
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(189, 22)
        Me.mnuClose.Text = "&Close Favorites Window"
        '
        'cmsType
        '
        Me.cmsType.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddAgent, Me.mnuAddSplit, Me.mnuAddExternal, Me.ToolStripSeparator1, Me.mnuAddCancel})
        Me.cmsType.Name = "cmsActions"
        Me.cmsType.Size = New System.Drawing.Size(167, 98)
        '
        'mnuAddAgent
        '
        Me.mnuAddAgent.BackColor = System.Drawing.SystemColors.Control
        Me.mnuAddAgent.Name = "mnuAddAgent"
        Me.mnuAddAgent.Size = New System.Drawing.Size(166, 22)
        Me.mnuAddAgent.Text = "Add &Agent"
        '
        'mnuAddSplit
        '
        Me.mnuAddSplit.BackColor = System.Drawing.SystemColors.Control
        Me.mnuAddSplit.Name = "mnuAddSplit"
        Me.mnuAddSplit.Size = New System.Drawing.Size(166, 22)
        Me.mnuAddSplit.Text = "Add &Split"
        '
        'mnuAddExternal
        '
        Me.mnuAddExternal.BackColor = System.Drawing.SystemColors.Control
        Me.mnuAddExternal.Name = "mnuAddExternal"
        Me.mnuAddExternal.Size = New System.Drawing.Size(166, 22)
        Me.mnuAddExternal.Text = "Add Phone &Number"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(163, 6)
        '
        'mnuAddCancel
        '
        Me.mnuAddCancel.BackColor = System.Drawing.SystemColors.Control
        Me.mnuAddCancel.Name = "mnuAddCancel"
        Me.mnuAddCancel.Size = New System.Drawing.Size(166, 22)
        Me.mnuAddCancel.Text = "&Cancel"
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = False
        Me.ToolTip1.AutomaticDelay = 100
        Me.ToolTip1.AutoPopDelay = 1000
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.ReshowDelay = 10
        Me.ToolTip1.ShowAlways = True
        Me.ToolTip1.ToolTipTitle = "BACD"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu1ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(5, 5)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(670, 24)
        Me.MenuStrip1.TabIndex = 26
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
        Me.mnuCallerInfo.Text = "Caller Info Popup"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'btnFave1
        '
        Me.btnFave1.Back = My.Resources.Resources.GreenBall
        Me.btnFave1.BackColor = System.Drawing.Color.Transparent
        Me.btnFave1.Fore = My.Resources.Resources.Agent
        Me.btnFave1.Location = New System.Drawing.Point(5, 9)
        Me.btnFave1.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFave1.Name = "btnFave1"
        Me.btnFave1.Size = New System.Drawing.Size(51, 80)
        Me.btnFave1.TabIndex = 17
        Me.btnFave1.Text = "Fave 1"
        '
        'btnFave13
        '
        Me.btnFave13.Back = My.Resources.Resources.GreenBall
        Me.btnFave13.BackColor = System.Drawing.Color.Transparent
        Me.btnFave13.Fore = My.Resources.Resources.Agent
        Me.btnFave13.Location = New System.Drawing.Point(617, 9)
        Me.btnFave13.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFave13.Name = "btnFave13"
        Me.btnFave13.Size = New System.Drawing.Size(51, 80)
        Me.btnFave13.TabIndex = 25
        Me.btnFave13.Text = "Fave 13"
        '
        'btnFave11
        '
        Me.btnFave11.Back = My.Resources.Resources.GreenBall
        Me.btnFave11.BackColor = System.Drawing.Color.Transparent
        Me.btnFave11.Fore = My.Resources.Resources.Agent
        Me.btnFave11.Location = New System.Drawing.Point(515, 9)
        Me.btnFave11.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFave11.Name = "btnFave11"
        Me.btnFave11.Size = New System.Drawing.Size(51, 80)
        Me.btnFave11.TabIndex = 23
        Me.btnFave11.Text = "Fave 11"
        '
        'btnFave12
        '
        Me.btnFave12.Back = My.Resources.Resources.GreenBall
        Me.btnFave12.BackColor = System.Drawing.Color.Transparent
        Me.btnFave12.Fore = My.Resources.Resources.Agent
        Me.btnFave12.Location = New System.Drawing.Point(566, 9)
        Me.btnFave12.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFave12.Name = "btnFave12"
        Me.btnFave12.Size = New System.Drawing.Size(51, 80)
        Me.btnFave12.TabIndex = 24
        Me.btnFave12.Text = "Fave 12"
        '
        'btnFave9
        '
        Me.btnFave9.Back = My.Resources.Resources.GreenBall
        Me.btnFave9.BackColor = System.Drawing.Color.Transparent
        Me.btnFave9.Fore = My.Resources.Resources.Agent
        Me.btnFave9.Location = New System.Drawing.Point(413, 9)
        Me.btnFave9.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFave9.Name = "btnFave9"
        Me.btnFave9.Size = New System.Drawing.Size(51, 80)
        Me.btnFave9.TabIndex = 21
        Me.btnFave9.Text = "Fave 9"
        '
        'btnFave10
        '
        Me.btnFave10.Back = My.Resources.Resources.GreenBall
        Me.btnFave10.BackColor = System.Drawing.Color.Transparent
        Me.btnFave10.Fore = My.Resources.Resources.Agent
        Me.btnFave10.Location = New System.Drawing.Point(464, 9)
        Me.btnFave10.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFave10.Name = "btnFave10"
        Me.btnFave10.Size = New System.Drawing.Size(51, 80)
        Me.btnFave10.TabIndex = 22
        Me.btnFave10.Text = "Fave 10"
        '
        'btnFave7
        '
        Me.btnFave7.Back = My.Resources.Resources.GreenBall
        Me.btnFave7.BackColor = System.Drawing.Color.Transparent
        Me.btnFave7.Fore = My.Resources.Resources.Agent
        Me.btnFave7.Location = New System.Drawing.Point(311, 9)
        Me.btnFave7.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFave7.Name = "btnFave7"
        Me.btnFave7.Size = New System.Drawing.Size(51, 80)
        Me.btnFave7.TabIndex = 19
        Me.btnFave7.Text = "Fave 7"
        '
        'btnFave8
        '
        Me.btnFave8.Back = My.Resources.Resources.GreenBall
        Me.btnFave8.BackColor = System.Drawing.Color.Transparent
        Me.btnFave8.Fore = My.Resources.Resources.Agent
        Me.btnFave8.Location = New System.Drawing.Point(362, 9)
        Me.btnFave8.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFave8.Name = "btnFave8"
        Me.btnFave8.Size = New System.Drawing.Size(51, 80)
        Me.btnFave8.TabIndex = 20
        Me.btnFave8.Text = "Fave 8"
        '
        'btnFave6
        '
        Me.btnFave6.Back = My.Resources.Resources.GreenBall
        Me.btnFave6.BackColor = System.Drawing.Color.Transparent
        Me.btnFave6.Fore = My.Resources.Resources.Agent
        Me.btnFave6.Location = New System.Drawing.Point(260, 9)
        Me.btnFave6.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFave6.Name = "btnFave6"
        Me.btnFave6.Size = New System.Drawing.Size(51, 80)
        Me.btnFave6.TabIndex = 18
        Me.btnFave6.Text = "Fave 6"
        '
        'btnFave5
        '
        Me.btnFave5.Back = My.Resources.Resources.GreenBall
        Me.btnFave5.BackColor = System.Drawing.Color.Transparent
        Me.btnFave5.Fore = My.Resources.Resources.Agent
        Me.btnFave5.Location = New System.Drawing.Point(209, 9)
        Me.btnFave5.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFave5.Name = "btnFave5"
        Me.btnFave5.Size = New System.Drawing.Size(51, 80)
        Me.btnFave5.TabIndex = 18
        Me.btnFave5.Text = "Fave 5"
        '
        'btnFave4
        '
        Me.btnFave4.Back = My.Resources.Resources.GreenBall
        Me.btnFave4.BackColor = System.Drawing.Color.Transparent
        Me.btnFave4.Fore = My.Resources.Resources.Agent
        Me.btnFave4.Location = New System.Drawing.Point(158, 9)
        Me.btnFave4.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFave4.Name = "btnFave4"
        Me.btnFave4.Size = New System.Drawing.Size(51, 80)
        Me.btnFave4.TabIndex = 18
        Me.btnFave4.Text = "Fave 4"
        '
        'btnFave3
        '
        Me.btnFave3.Back = My.Resources.Resources.GreenBall
        Me.btnFave3.BackColor = System.Drawing.Color.Transparent
        Me.btnFave3.Fore = My.Resources.Resources.Agent
        Me.btnFave3.Location = New System.Drawing.Point(107, 9)
        Me.btnFave3.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFave3.Name = "btnFave3"
        Me.btnFave3.Size = New System.Drawing.Size(51, 80)
        Me.btnFave3.TabIndex = 18
        Me.btnFave3.Text = "Fave 3"
        '
        'btnFave2
        '
        Me.btnFave2.Back = My.Resources.Resources.GreenBall
        Me.btnFave2.BackColor = System.Drawing.Color.Transparent
        Me.btnFave2.Fore = My.Resources.Resources.Agent
        Me.btnFave2.Location = New System.Drawing.Point(56, 9)
        Me.btnFave2.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFave2.Name = "btnFave2"
        Me.btnFave2.Size = New System.Drawing.Size(51, 80)
        Me.btnFave2.TabIndex = 18
        Me.btnFave2.Text = "Fave 2"
        '
        'frmFavoritesList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Magenta
        Me.BackgroundImage = My.Resources.Resources.Fave_Banner
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(680, 94)
        Me.ControlBox = False
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.btnFave1)
        Me.Controls.Add(Me.btnFave13)
        Me.Controls.Add(Me.btnFave11)
        Me.Controls.Add(Me.btnFave12)
        Me.Controls.Add(Me.btnFave9)
        Me.Controls.Add(Me.btnFave10)
        Me.Controls.Add(Me.btnFave7)
        Me.Controls.Add(Me.btnFave8)
        Me.Controls.Add(Me.btnFave6)
        Me.Controls.Add(Me.btnFave5)
        Me.Controls.Add(Me.btnFave4)
        Me.Controls.Add(Me.btnFave3)
        Me.Controls.Add(Me.btnFave2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(686, 100)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(686, 76)
        Me.Name = "frmFavoritesList"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TransparencyKey = System.Drawing.Color.Magenta
        Me.cmsOptions.ResumeLayout(False)
        Me.cmsActions.ResumeLayout(False)
        Me.cmsType.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
