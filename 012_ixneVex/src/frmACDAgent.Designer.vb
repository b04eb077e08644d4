Partial Class frmACDAgent
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmACDAgent))
        Me.mnuMain = New ixneVex.FocusMenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSplits = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFavorites = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMessage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWallboard = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAgtStat = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAlwaysOnTop = New System.Windows.Forms.ToolStripMenuItem
        Me.AgentWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCallerInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAgentControl = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLogin = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBreak = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToggleWrapup = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPassword = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCallControl = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDial = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAnswer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDisconnect = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRedial = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHold = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTransfer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuConference = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuStnLock = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuUnlock = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOutLock = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLock = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDND = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAutoAns = New System.Windows.Forms.ToolStripMenuItem
        Me.RequestAssistanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.DevelopmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewCallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewMessageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewAbandonedCallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewCallbackRequestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.lblTitle = New System.Windows.Forms.Label
        Me.strAgent = New ixneVex.MyToolStrip
        Me.lblGrille1 = New System.Windows.Forms.ToolStripLabel
        Me.tbtLogin = New System.Windows.Forms.ToolStripButton
        Me.tbtLoginSpec = New System.Windows.Forms.ToolStripButton
        Me.tbtStatus = New System.Windows.Forms.ToolStripButton
        Me.tbtStatusSpec = New System.Windows.Forms.ToolStripButton
        Me.tbtWrapup = New System.Windows.Forms.ToolStripButton
        Me.sepAgtSep = New System.Windows.Forms.ToolStripSeparator
        Me.tbtCallRec = New System.Windows.Forms.ToolStripButton
        Me.tbtReq = New System.Windows.Forms.ToolStripButton
        Me.lblGrille2 = New System.Windows.Forms.ToolStripLabel
        Me.strCall = New ixneVex.MyToolStrip
        Me.lblGrille3 = New System.Windows.Forms.ToolStripLabel
        Me.tbtDial = New System.Windows.Forms.ToolStripButton
        Me.tbtAnswer = New System.Windows.Forms.ToolStripButton
        Me.tbtRelease = New System.Windows.Forms.ToolStripButton
        Me.sepCallSep = New System.Windows.Forms.ToolStripSeparator
        Me.tbtHold = New System.Windows.Forms.ToolStripButton
        Me.tbtTransfer = New System.Windows.Forms.ToolStripButton
        Me.tbtConference = New System.Windows.Forms.ToolStripButton
        Me.lblGrille4 = New System.Windows.Forms.ToolStripLabel
        Me.strStatus = New System.Windows.Forms.StatusStrip
        Me.lblStatusLogin = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblStatusTime = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblStatusCallState = New System.Windows.Forms.ToolStripStatusLabel
        Me.LblStatusCall1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.LblStatusCall2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblStatusLockState = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblStatusDND = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblStatusVIP = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblStatusAutoAnswer = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.btnSystem = New System.Windows.Forms.PictureBox
        Me.picTitleBar = New System.Windows.Forms.PictureBox
        Me.BottomToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.TopToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.RightToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.LeftToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.ContentPanel = New System.Windows.Forms.ToolStripContentPanel
        Me.stcToolbars = New System.Windows.Forms.ToolStripContainer
        Me.nicTaskbar = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.cmsAgent = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem32 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem
        Me.MainWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CallerInformationPopupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem26 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem27 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem30 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem31 = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsHeld = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuHeldCall1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHeldCall2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHeldCall3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHeldCall4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHeldCall5 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHeldCall6 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHeldCall7 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHeldCall8 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHoldCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.str2 = New System.Windows.Forms.StatusStrip
        Me.lblCall5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblCall6 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblCall7 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblCall8 = New System.Windows.Forms.ToolStripStatusLabel
        Me.cmsCall = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cbtAnswer = New System.Windows.Forms.ToolStripMenuItem
        Me.cbtRelease = New System.Windows.Forms.ToolStripMenuItem
        Me.cbtHold = New System.Windows.Forms.ToolStripMenuItem
        Me.cbtPickup = New System.Windows.Forms.ToolStripMenuItem
        Me.cbtTransfer = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem45 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem46 = New System.Windows.Forms.ToolStripMenuItem
        Me.AutoAnswerTimer = New System.Windows.Forms.Timer(Me.components)
        Me.AUtoEndWrapUpTimer = New System.Windows.Forms.Timer(Me.components)
        Me.DisconnectFailTimer = New System.Windows.Forms.Timer(Me.components)
        Me.FavAgtStateTimer = New System.Windows.Forms.Timer(Me.components)
        Me.cmsWrapUp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExtendWrapUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EndWrapUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.lblCall1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblCall2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblCall3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblCall4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.str1 = New System.Windows.Forms.StatusStrip
        Me.AutoLogDelTimer = New System.Windows.Forms.Timer(Me.components)
        Me.AxSCP_WBD1 = New AxSCP_WBDLib.AxSCP_WBD
        Me.AxGoldMineDDE1 = New AxGOLDMINEDDELib.AxGoldMineDDE
        Me.btnClose = New ixneVex.ImageButton
        Me.btnMaximize = New ixneVex.ImageButton
        Me.btnMinimize = New ixneVex.ImageButton
        Me.AgentStateTimer = New System.Windows.Forms.Timer(Me.components)
        Me.AxSCall1 = New AxSCALLLib.AxSCall
        Me.ConsultFailTimer = New System.Windows.Forms.Timer(Me.components)
        Me.mnuMain.SuspendLayout()
        Me.strAgent.SuspendLayout()
        Me.strCall.SuspendLayout()
        Me.strStatus.SuspendLayout()
        CType(Me.btnSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTitleBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.stcToolbars.ContentPanel.SuspendLayout()
        Me.stcToolbars.SuspendLayout()
        Me.cmsAgent.SuspendLayout()
        Me.cmsHeld.SuspendLayout()
        Me.str2.SuspendLayout()
        Me.cmsCall.SuspendLayout()
        Me.cmsWrapUp.SuspendLayout()
        Me.str1.SuspendLayout()
        CType(Me.AxSCP_WBD1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxGoldMineDDE1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxSCall1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.AutoSize = False
        Me.mnuMain.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView, Me.mnuAgentControl, Me.mnuCallControl, Me.mnuHelp, Me.DevelopmentToolStripMenuItem})
        Me.mnuMain.Location = New System.Drawing.Point(0, 22)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(680, 24)
        Me.mnuMain.TabIndex = 0
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptions, Me.mnuExit})
        Me.mnuFile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(42, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuOptions
        '
        Me.mnuOptions.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(150, 22)
        Me.mnuOptions.Text = "&Options"
        '
        'mnuExit
        '
        Me.mnuExit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.mnuExit.Size = New System.Drawing.Size(150, 22)
        Me.mnuExit.Text = "&Exit"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSplits, Me.mnuFavorites, Me.mnuMessage, Me.mnuWallboard, Me.mnuAgtStat, Me.ToolStripSeparator1, Me.mnuAlwaysOnTop, Me.AgentWindowToolStripMenuItem, Me.mnuCallerInfo})
        Me.mnuView.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(51, 20)
        Me.mnuView.Text = "&View"
        Me.mnuView.Visible = False
        '
        'mnuSplits
        '
        Me.mnuSplits.CheckOnClick = True
        Me.mnuSplits.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuSplits.Name = "mnuSplits"
        Me.mnuSplits.Size = New System.Drawing.Size(241, 22)
        Me.mnuSplits.Text = "&Split Information Window"
        '
        'mnuFavorites
        '
        Me.mnuFavorites.CheckOnClick = True
        Me.mnuFavorites.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuFavorites.Name = "mnuFavorites"
        Me.mnuFavorites.Size = New System.Drawing.Size(241, 22)
        Me.mnuFavorites.Text = "&Favorites Window"
        '
        'mnuMessage
        '
        Me.mnuMessage.CheckOnClick = True
        Me.mnuMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuMessage.Name = "mnuMessage"
        Me.mnuMessage.Size = New System.Drawing.Size(241, 22)
        Me.mnuMessage.Text = "&Message Ticker Window"
        '
        'mnuWallboard
        '
        Me.mnuWallboard.CheckOnClick = True
        Me.mnuWallboard.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuWallboard.Name = "mnuWallboard"
        Me.mnuWallboard.Size = New System.Drawing.Size(241, 22)
        Me.mnuWallboard.Text = "S&plit Stat Window"
        '
        'mnuAgtStat
        '
        Me.mnuAgtStat.CheckOnClick = True
        Me.mnuAgtStat.Name = "mnuAgtStat"
        Me.mnuAgtStat.Size = New System.Drawing.Size(241, 22)
        Me.mnuAgtStat.Text = "A&gent Stat Window"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(238, 6)
        '
        'mnuAlwaysOnTop
        '
        Me.mnuAlwaysOnTop.CheckOnClick = True
        Me.mnuAlwaysOnTop.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuAlwaysOnTop.Name = "mnuAlwaysOnTop"
        Me.mnuAlwaysOnTop.Size = New System.Drawing.Size(241, 22)
        Me.mnuAlwaysOnTop.Text = "&Always On Top"
        '
        'AgentWindowToolStripMenuItem
        '
        Me.AgentWindowToolStripMenuItem.Name = "AgentWindowToolStripMenuItem"
        Me.AgentWindowToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.AgentWindowToolStripMenuItem.Text = "Agent Window"
        Me.AgentWindowToolStripMenuItem.Visible = False
        '
        'mnuCallerInfo
        '
        Me.mnuCallerInfo.CheckOnClick = True
        Me.mnuCallerInfo.Name = "mnuCallerInfo"
        Me.mnuCallerInfo.Size = New System.Drawing.Size(241, 22)
        Me.mnuCallerInfo.Text = "Caller Information Popup"
        '
        'mnuAgentControl
        '
        Me.mnuAgentControl.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLogin, Me.mnuBreak, Me.mnuToggleWrapup, Me.mnuPassword})
        Me.mnuAgentControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuAgentControl.Name = "mnuAgentControl"
        Me.mnuAgentControl.Size = New System.Drawing.Size(111, 20)
        Me.mnuAgentControl.Text = "&Agent Control"
        '
        'mnuLogin
        '
        Me.mnuLogin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuLogin.Name = "mnuLogin"
        Me.mnuLogin.Size = New System.Drawing.Size(207, 22)
        Me.mnuLogin.Text = "&Login"
        '
        'mnuBreak
        '
        Me.mnuBreak.Enabled = False
        Me.mnuBreak.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuBreak.Name = "mnuBreak"
        Me.mnuBreak.Size = New System.Drawing.Size(207, 22)
        Me.mnuBreak.Text = "&Set Break"
        Me.mnuBreak.Visible = False
        '
        'mnuToggleWrapup
        '
        Me.mnuToggleWrapup.Enabled = False
        Me.mnuToggleWrapup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuToggleWrapup.Name = "mnuToggleWrapup"
        Me.mnuToggleWrapup.Size = New System.Drawing.Size(207, 22)
        Me.mnuToggleWrapup.Text = "&Toggle Wrapup"
        Me.mnuToggleWrapup.Visible = False
        '
        'mnuPassword
        '
        Me.mnuPassword.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuPassword.Name = "mnuPassword"
        Me.mnuPassword.Size = New System.Drawing.Size(207, 22)
        Me.mnuPassword.Text = "&Change Password..."
        Me.mnuPassword.Visible = False
        '
        'mnuCallControl
        '
        Me.mnuCallControl.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDial, Me.mnuAnswer, Me.mnuDisconnect, Me.mnuRedial, Me.mnuHold, Me.mnuTransfer, Me.mnuConference, Me.ToolStripSeparator2, Me.mnuStnLock, Me.mnuDND, Me.mnuAutoAns, Me.RequestAssistanceToolStripMenuItem, Me.RecordToolStripMenuItem})
        Me.mnuCallControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuCallControl.Name = "mnuCallControl"
        Me.mnuCallControl.Size = New System.Drawing.Size(95, 20)
        Me.mnuCallControl.Text = "&Call Control"
        Me.mnuCallControl.Visible = False
        '
        'mnuDial
        '
        Me.mnuDial.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuDial.Name = "mnuDial"
        Me.mnuDial.Size = New System.Drawing.Size(204, 22)
        Me.mnuDial.Text = "&Dial"
        '
        'mnuAnswer
        '
        Me.mnuAnswer.Enabled = False
        Me.mnuAnswer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuAnswer.Name = "mnuAnswer"
        Me.mnuAnswer.Size = New System.Drawing.Size(204, 22)
        Me.mnuAnswer.Text = "&Answer"
        '
        'mnuDisconnect
        '
        Me.mnuDisconnect.Enabled = False
        Me.mnuDisconnect.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuDisconnect.Name = "mnuDisconnect"
        Me.mnuDisconnect.Size = New System.Drawing.Size(204, 22)
        Me.mnuDisconnect.Text = "D&isconnect"
        '
        'mnuRedial
        '
        Me.mnuRedial.Enabled = False
        Me.mnuRedial.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuRedial.Name = "mnuRedial"
        Me.mnuRedial.Size = New System.Drawing.Size(204, 22)
        Me.mnuRedial.Text = "&Redial"
        '
        'mnuHold
        '
        Me.mnuHold.Enabled = False
        Me.mnuHold.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuHold.Name = "mnuHold"
        Me.mnuHold.Size = New System.Drawing.Size(204, 22)
        Me.mnuHold.Text = "&Hold"
        '
        'mnuTransfer
        '
        Me.mnuTransfer.Enabled = False
        Me.mnuTransfer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuTransfer.Name = "mnuTransfer"
        Me.mnuTransfer.Size = New System.Drawing.Size(204, 22)
        Me.mnuTransfer.Text = "&Transfer"
        '
        'mnuConference
        '
        Me.mnuConference.Enabled = False
        Me.mnuConference.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuConference.Name = "mnuConference"
        Me.mnuConference.Size = New System.Drawing.Size(204, 22)
        Me.mnuConference.Text = "&Conference"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(201, 6)
        '
        'mnuStnLock
        '
        Me.mnuStnLock.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUnlock, Me.mnuOutLock, Me.mnuLock})
        Me.mnuStnLock.Enabled = False
        Me.mnuStnLock.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuStnLock.Name = "mnuStnLock"
        Me.mnuStnLock.Size = New System.Drawing.Size(204, 22)
        Me.mnuStnLock.Text = "Station &Lock"
        Me.mnuStnLock.Visible = False
        '
        'mnuUnlock
        '
        Me.mnuUnlock.Checked = True
        Me.mnuUnlock.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuUnlock.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuUnlock.Name = "mnuUnlock"
        Me.mnuUnlock.Size = New System.Drawing.Size(175, 22)
        Me.mnuUnlock.Text = "&Unlocked"
        '
        'mnuOutLock
        '
        Me.mnuOutLock.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuOutLock.Name = "mnuOutLock"
        Me.mnuOutLock.Size = New System.Drawing.Size(175, 22)
        Me.mnuOutLock.Text = "&Outbound Lock"
        '
        'mnuLock
        '
        Me.mnuLock.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuLock.Name = "mnuLock"
        Me.mnuLock.Size = New System.Drawing.Size(175, 22)
        Me.mnuLock.Text = "&Full Lock"
        '
        'mnuDND
        '
        Me.mnuDND.CheckOnClick = True
        Me.mnuDND.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuDND.Name = "mnuDND"
        Me.mnuDND.Size = New System.Drawing.Size(204, 22)
        Me.mnuDND.Text = "D&o Not Disturb"
        '
        'mnuAutoAns
        '
        Me.mnuAutoAns.CheckOnClick = True
        Me.mnuAutoAns.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuAutoAns.Name = "mnuAutoAns"
        Me.mnuAutoAns.Size = New System.Drawing.Size(204, 22)
        Me.mnuAutoAns.Text = "A&uto Answer"
        '
        'RequestAssistanceToolStripMenuItem
        '
        Me.RequestAssistanceToolStripMenuItem.Name = "RequestAssistanceToolStripMenuItem"
        Me.RequestAssistanceToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.RequestAssistanceToolStripMenuItem.Text = "Request assistance"
        Me.RequestAssistanceToolStripMenuItem.Visible = False
        '
        'RecordToolStripMenuItem
        '
        Me.RecordToolStripMenuItem.Name = "RecordToolStripMenuItem"
        Me.RecordToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.RecordToolStripMenuItem.Text = "Record"
        Me.RecordToolStripMenuItem.Visible = False
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbout})
        Me.mnuHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(48, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuAbout
        '
        Me.mnuAbout.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(191, 22)
        Me.mnuAbout.Text = "About ACD Agent"
        '
        'DevelopmentToolStripMenuItem
        '
        Me.DevelopmentToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewCallToolStripMenuItem, Me.NewMessageToolStripMenuItem, Me.NewAbandonedCallToolStripMenuItem, Me.NewCallbackRequestToolStripMenuItem})
        Me.DevelopmentToolStripMenuItem.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DevelopmentToolStripMenuItem.Name = "DevelopmentToolStripMenuItem"
        Me.DevelopmentToolStripMenuItem.Size = New System.Drawing.Size(117, 20)
        Me.DevelopmentToolStripMenuItem.Text = "Development"
        Me.DevelopmentToolStripMenuItem.Visible = False
        '
        'NewCallToolStripMenuItem
        '
        Me.NewCallToolStripMenuItem.Name = "NewCallToolStripMenuItem"
        Me.NewCallToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.NewCallToolStripMenuItem.Text = "New Inbound Call"
        Me.NewCallToolStripMenuItem.Visible = False
        '
        'NewMessageToolStripMenuItem
        '
        Me.NewMessageToolStripMenuItem.Name = "NewMessageToolStripMenuItem"
        Me.NewMessageToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.NewMessageToolStripMenuItem.Text = "New Message"
        '
        'NewAbandonedCallToolStripMenuItem
        '
        Me.NewAbandonedCallToolStripMenuItem.Name = "NewAbandonedCallToolStripMenuItem"
        Me.NewAbandonedCallToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.NewAbandonedCallToolStripMenuItem.Text = "New Abandoned Call"
        '
        'NewCallbackRequestToolStripMenuItem
        '
        Me.NewCallbackRequestToolStripMenuItem.Name = "NewCallbackRequestToolStripMenuItem"
        Me.NewCallbackRequestToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.NewCallbackRequestToolStripMenuItem.Text = "New Callback Request"
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(15, 1)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(603, 20)
        Me.lblTitle.TabIndex = 10
        Me.lblTitle.Text = "Label2"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'strAgent
        '
        Me.strAgent.AutoSize = False
        Me.strAgent.BackgroundImage = CType(resources.GetObject("strAgent.BackgroundImage"), System.Drawing.Image)
        Me.strAgent.Dock = System.Windows.Forms.DockStyle.None
        Me.strAgent.GripMargin = New System.Windows.Forms.Padding(5, 2, 2, 2)
        Me.strAgent.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblGrille1, Me.tbtLogin, Me.tbtLoginSpec, Me.tbtStatus, Me.tbtStatusSpec, Me.tbtWrapup, Me.sepAgtSep, Me.tbtCallRec, Me.tbtReq, Me.lblGrille2})
        Me.strAgent.Location = New System.Drawing.Point(0, 0)
        Me.strAgent.Name = "strAgent"
        Me.strAgent.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.strAgent.Size = New System.Drawing.Size(343, 49)
        Me.strAgent.Stretch = True
        Me.strAgent.TabIndex = 15
        Me.strAgent.Text = "ToolStrip1"
        '
        'lblGrille1
        '
        Me.lblGrille1.Enabled = False
        Me.lblGrille1.Image = CType(resources.GetObject("lblGrille1.Image"), System.Drawing.Image)
        Me.lblGrille1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblGrille1.Margin = New System.Windows.Forms.Padding(8, 1, 3, 2)
        Me.lblGrille1.Name = "lblGrille1"
        Me.lblGrille1.Size = New System.Drawing.Size(20, 46)
        '
        'tbtLogin
        '
        Me.tbtLogin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbtLogin.Image = CType(resources.GetObject("tbtLogin.Image"), System.Drawing.Image)
        Me.tbtLogin.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbtLogin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbtLogin.Margin = New System.Windows.Forms.Padding(2, 1, 0, 2)
        Me.tbtLogin.Name = "tbtLogin"
        Me.tbtLogin.Size = New System.Drawing.Size(35, 46)
        Me.tbtLogin.Tag = "Enabled"
        Me.tbtLogin.Text = "Login"
        Me.tbtLogin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tbtLoginSpec
        '
        Me.tbtLoginSpec.AutoSize = False
        Me.tbtLoginSpec.BackColor = System.Drawing.Color.Transparent
        Me.tbtLoginSpec.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.tbtLoginSpec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbtLoginSpec.Image = CType(resources.GetObject("tbtLoginSpec.Image"), System.Drawing.Image)
        Me.tbtLoginSpec.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbtLoginSpec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbtLoginSpec.Margin = New System.Windows.Forms.Padding(-12, 1, 2, 2)
        Me.tbtLoginSpec.Name = "tbtLoginSpec"
        Me.tbtLoginSpec.Size = New System.Drawing.Size(33, 46)
        Me.tbtLoginSpec.Tag = "Enabled"
        Me.tbtLoginSpec.Text = "DropDown"
        '
        'tbtStatus
        '
        Me.tbtStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbtStatus.Enabled = False
        Me.tbtStatus.Image = CType(resources.GetObject("tbtStatus.Image"), System.Drawing.Image)
        Me.tbtStatus.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbtStatus.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbtStatus.Margin = New System.Windows.Forms.Padding(2, 1, 0, 2)
        Me.tbtStatus.Name = "tbtStatus"
        Me.tbtStatus.Size = New System.Drawing.Size(35, 46)
        Me.tbtStatus.Tag = "Enabled"
        Me.tbtStatus.Text = "Status"
        '
        'tbtStatusSpec
        '
        Me.tbtStatusSpec.AutoSize = False
        Me.tbtStatusSpec.BackColor = System.Drawing.Color.Transparent
        Me.tbtStatusSpec.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.tbtStatusSpec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbtStatusSpec.Enabled = False
        Me.tbtStatusSpec.Image = CType(resources.GetObject("tbtStatusSpec.Image"), System.Drawing.Image)
        Me.tbtStatusSpec.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbtStatusSpec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbtStatusSpec.Margin = New System.Windows.Forms.Padding(-12, 1, 2, 2)
        Me.tbtStatusSpec.Name = "tbtStatusSpec"
        Me.tbtStatusSpec.Size = New System.Drawing.Size(33, 46)
        Me.tbtStatusSpec.Tag = "Enabled"
        Me.tbtStatusSpec.Text = "DropDown"
        '
        'tbtWrapup
        '
        Me.tbtWrapup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbtWrapup.Enabled = False
        Me.tbtWrapup.Image = CType(resources.GetObject("tbtWrapup.Image"), System.Drawing.Image)
        Me.tbtWrapup.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbtWrapup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbtWrapup.Margin = New System.Windows.Forms.Padding(2, 1, 0, 2)
        Me.tbtWrapup.Name = "tbtWrapup"
        Me.tbtWrapup.Size = New System.Drawing.Size(35, 46)
        Me.tbtWrapup.Tag = "Enabled"
        Me.tbtWrapup.Text = "Wrapup"
        '
        'sepAgtSep
        '
        Me.sepAgtSep.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.sepAgtSep.Name = "sepAgtSep"
        Me.sepAgtSep.Size = New System.Drawing.Size(6, 49)
        '
        'tbtCallRec
        '
        Me.tbtCallRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbtCallRec.Enabled = False
        Me.tbtCallRec.Image = CType(resources.GetObject("tbtCallRec.Image"), System.Drawing.Image)
        Me.tbtCallRec.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbtCallRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbtCallRec.Margin = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.tbtCallRec.Name = "tbtCallRec"
        Me.tbtCallRec.Size = New System.Drawing.Size(35, 46)
        Me.tbtCallRec.Tag = "Enabled"
        Me.tbtCallRec.Text = "CallRecord"
        '
        'tbtReq
        '
        Me.tbtReq.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbtReq.Enabled = False
        Me.tbtReq.Image = CType(resources.GetObject("tbtReq.Image"), System.Drawing.Image)
        Me.tbtReq.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbtReq.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbtReq.Margin = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.tbtReq.Name = "tbtReq"
        Me.tbtReq.Size = New System.Drawing.Size(35, 46)
        Me.tbtReq.Tag = "Enabled"
        Me.tbtReq.Text = "ReqAssist"
        '
        'lblGrille2
        '
        Me.lblGrille2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lblGrille2.Enabled = False
        Me.lblGrille2.Image = CType(resources.GetObject("lblGrille2.Image"), System.Drawing.Image)
        Me.lblGrille2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblGrille2.Margin = New System.Windows.Forms.Padding(8, 1, 3, 2)
        Me.lblGrille2.Name = "lblGrille2"
        Me.lblGrille2.Size = New System.Drawing.Size(20, 46)
        '
        'strCall
        '
        Me.strCall.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.strCall.AutoSize = False
        Me.strCall.BackgroundImage = CType(resources.GetObject("strCall.BackgroundImage"), System.Drawing.Image)
        Me.strCall.Dock = System.Windows.Forms.DockStyle.None
        Me.strCall.GripMargin = New System.Windows.Forms.Padding(5, 2, 2, 2)
        Me.strCall.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblGrille3, Me.tbtDial, Me.tbtAnswer, Me.tbtRelease, Me.sepCallSep, Me.tbtHold, Me.tbtTransfer, Me.tbtConference, Me.lblGrille4})
        Me.strCall.Location = New System.Drawing.Point(343, 0)
        Me.strCall.Name = "strCall"
        Me.strCall.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.strCall.Size = New System.Drawing.Size(337, 49)
        Me.strCall.Stretch = True
        Me.strCall.TabIndex = 16
        Me.strCall.Text = "ToolStrip2"
        '
        'lblGrille3
        '
        Me.lblGrille3.Enabled = False
        Me.lblGrille3.Image = CType(resources.GetObject("lblGrille3.Image"), System.Drawing.Image)
        Me.lblGrille3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblGrille3.Margin = New System.Windows.Forms.Padding(8, 1, 3, 2)
        Me.lblGrille3.Name = "lblGrille3"
        Me.lblGrille3.Size = New System.Drawing.Size(20, 46)
        '
        'tbtDial
        '
        Me.tbtDial.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbtDial.Enabled = False
        Me.tbtDial.Image = CType(resources.GetObject("tbtDial.Image"), System.Drawing.Image)
        Me.tbtDial.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbtDial.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbtDial.Margin = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.tbtDial.Name = "tbtDial"
        Me.tbtDial.Size = New System.Drawing.Size(35, 46)
        Me.tbtDial.Tag = "Enabled"
        Me.tbtDial.Text = "Call"
        '
        'tbtAnswer
        '
        Me.tbtAnswer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbtAnswer.Enabled = False
        Me.tbtAnswer.Image = CType(resources.GetObject("tbtAnswer.Image"), System.Drawing.Image)
        Me.tbtAnswer.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbtAnswer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbtAnswer.Margin = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.tbtAnswer.Name = "tbtAnswer"
        Me.tbtAnswer.Size = New System.Drawing.Size(35, 46)
        Me.tbtAnswer.Tag = "Enabled"
        Me.tbtAnswer.Text = "Answer"
        '
        'tbtRelease
        '
        Me.tbtRelease.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbtRelease.Enabled = False
        Me.tbtRelease.Image = CType(resources.GetObject("tbtRelease.Image"), System.Drawing.Image)
        Me.tbtRelease.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbtRelease.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbtRelease.Margin = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.tbtRelease.Name = "tbtRelease"
        Me.tbtRelease.Size = New System.Drawing.Size(35, 46)
        Me.tbtRelease.Tag = "Disabled"
        Me.tbtRelease.Text = "Release"
        '
        'sepCallSep
        '
        Me.sepCallSep.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.sepCallSep.Name = "sepCallSep"
        Me.sepCallSep.Size = New System.Drawing.Size(6, 49)
        '
        'tbtHold
        '
        Me.tbtHold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbtHold.Enabled = False
        Me.tbtHold.Image = CType(resources.GetObject("tbtHold.Image"), System.Drawing.Image)
        Me.tbtHold.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbtHold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbtHold.Margin = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.tbtHold.Name = "tbtHold"
        Me.tbtHold.Size = New System.Drawing.Size(35, 46)
        Me.tbtHold.Tag = "Disabled"
        Me.tbtHold.Text = "Hold"
        '
        'tbtTransfer
        '
        Me.tbtTransfer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbtTransfer.Enabled = False
        Me.tbtTransfer.Image = CType(resources.GetObject("tbtTransfer.Image"), System.Drawing.Image)
        Me.tbtTransfer.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbtTransfer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbtTransfer.Margin = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.tbtTransfer.Name = "tbtTransfer"
        Me.tbtTransfer.Size = New System.Drawing.Size(35, 46)
        Me.tbtTransfer.Tag = "Disabled"
        Me.tbtTransfer.Text = "Transfer"
        '
        'tbtConference
        '
        Me.tbtConference.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbtConference.Enabled = False
        Me.tbtConference.Image = CType(resources.GetObject("tbtConference.Image"), System.Drawing.Image)
        Me.tbtConference.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbtConference.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbtConference.Margin = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.tbtConference.Name = "tbtConference"
        Me.tbtConference.Size = New System.Drawing.Size(35, 46)
        Me.tbtConference.Tag = "Disabled"
        Me.tbtConference.Text = "Conference"
        '
        'lblGrille4
        '
        Me.lblGrille4.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lblGrille4.Enabled = False
        Me.lblGrille4.Image = CType(resources.GetObject("lblGrille4.Image"), System.Drawing.Image)
        Me.lblGrille4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblGrille4.Margin = New System.Windows.Forms.Padding(3, 1, 8, 2)
        Me.lblGrille4.Name = "lblGrille4"
        Me.lblGrille4.Size = New System.Drawing.Size(20, 46)
        '
        'strStatus
        '
        Me.strStatus.BackgroundImage = CType(resources.GetObject("strStatus.BackgroundImage"), System.Drawing.Image)
        Me.strStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatusLogin, Me.lblStatusTime, Me.lblStatusCallState, Me.LblStatusCall1, Me.LblStatusCall2, Me.lblStatusLockState, Me.lblStatusDND, Me.lblStatusVIP, Me.lblStatusAutoAnswer})
        Me.strStatus.Location = New System.Drawing.Point(0, 91)
        Me.strStatus.Name = "strStatus"
        Me.strStatus.Size = New System.Drawing.Size(680, 22)
        Me.strStatus.SizingGrip = False
        Me.strStatus.TabIndex = 14
        Me.strStatus.Text = "StatusStrip1"
        '
        'lblStatusLogin
        '
        Me.lblStatusLogin.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusLogin.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblStatusLogin.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusLogin.Name = "lblStatusLogin"
        Me.lblStatusLogin.Size = New System.Drawing.Size(72, 17)
        Me.lblStatusLogin.Text = "Logged Out"
        Me.lblStatusLogin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatusTime
        '
        Me.lblStatusTime.AutoSize = False
        Me.lblStatusTime.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusTime.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblStatusTime.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblStatusTime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusTime.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblStatusTime.Name = "lblStatusTime"
        Me.lblStatusTime.Size = New System.Drawing.Size(58, 17)
        Me.lblStatusTime.Text = "00:00:00"
        '
        'lblStatusCallState
        '
        Me.lblStatusCallState.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusCallState.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblStatusCallState.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusCallState.Name = "lblStatusCallState"
        Me.lblStatusCallState.Size = New System.Drawing.Size(104, 17)
        Me.lblStatusCallState.Spring = True
        Me.lblStatusCallState.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblStatusCall1
        '
        Me.LblStatusCall1.AutoSize = False
        Me.LblStatusCall1.BackgroundImage = CType(resources.GetObject("LblStatusCall1.BackgroundImage"), System.Drawing.Image)
        Me.LblStatusCall1.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.LblStatusCall1.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.LblStatusCall1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.LblStatusCall1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.LblStatusCall1.Name = "LblStatusCall1"
        Me.LblStatusCall1.Size = New System.Drawing.Size(140, 17)
        Me.LblStatusCall1.Text = "Call1"
        Me.LblStatusCall1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblStatusCall2
        '
        Me.LblStatusCall2.AutoSize = False
        Me.LblStatusCall2.BackgroundImage = CType(resources.GetObject("LblStatusCall2.BackgroundImage"), System.Drawing.Image)
        Me.LblStatusCall2.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.LblStatusCall2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.LblStatusCall2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.LblStatusCall2.Name = "LblStatusCall2"
        Me.LblStatusCall2.Size = New System.Drawing.Size(140, 17)
        Me.LblStatusCall2.Text = "Call2"
        Me.LblStatusCall2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatusLockState
        '
        Me.lblStatusLockState.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusLockState.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblStatusLockState.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblStatusLockState.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusLockState.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblStatusLockState.Name = "lblStatusLockState"
        Me.lblStatusLockState.Size = New System.Drawing.Size(63, 17)
        Me.lblStatusLockState.Text = "Unlocked"
        Me.lblStatusLockState.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStatusLockState.Visible = False
        '
        'lblStatusDND
        '
        Me.lblStatusDND.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusDND.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblStatusDND.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblStatusDND.DoubleClickEnabled = True
        Me.lblStatusDND.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusDND.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblStatusDND.Name = "lblStatusDND"
        Me.lblStatusDND.Size = New System.Drawing.Size(37, 17)
        Me.lblStatusDND.Text = "DND"
        Me.lblStatusDND.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatusVIP
        '
        Me.lblStatusVIP.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusVIP.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblStatusVIP.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblStatusVIP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusVIP.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblStatusVIP.Name = "lblStatusVIP"
        Me.lblStatusVIP.Size = New System.Drawing.Size(31, 17)
        Me.lblStatusVIP.Text = "VIP"
        Me.lblStatusVIP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatusAutoAnswer
        '
        Me.lblStatusAutoAnswer.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusAutoAnswer.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblStatusAutoAnswer.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblStatusAutoAnswer.DoubleClickEnabled = True
        Me.lblStatusAutoAnswer.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusAutoAnswer.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblStatusAutoAnswer.Name = "lblStatusAutoAnswer"
        Me.lblStatusAutoAnswer.Size = New System.Drawing.Size(83, 17)
        Me.lblStatusAutoAnswer.Text = "Auto Answer"
        Me.lblStatusAutoAnswer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.SystemColors.Control
        Me.lblStatus.BackgroundImage = CType(resources.GetObject("lblStatus.BackgroundImage"), System.Drawing.Image)
        Me.lblStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblStatus.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(33, 17)
        Me.lblStatus.Text = "Idle"
        '
        'btnSystem
        '
        Me.btnSystem.BackColor = System.Drawing.Color.Transparent
        Me.btnSystem.Image = My.Resources.Resources.System_Icon1
        Me.btnSystem.Location = New System.Drawing.Point(0, 1)
        Me.btnSystem.Name = "btnSystem"
        Me.btnSystem.Size = New System.Drawing.Size(13, 20)
        Me.btnSystem.TabIndex = 2
        Me.btnSystem.TabStop = False
        '
        'picTitleBar
        '
        Me.picTitleBar.BackgroundImage = CType(resources.GetObject("picTitleBar.BackgroundImage"), System.Drawing.Image)
        Me.picTitleBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.picTitleBar.Image = CType(resources.GetObject("picTitleBar.Image"), System.Drawing.Image)
        Me.picTitleBar.Location = New System.Drawing.Point(0, 0)
        Me.picTitleBar.Name = "picTitleBar"
        Me.picTitleBar.Size = New System.Drawing.Size(680, 22)
        Me.picTitleBar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picTitleBar.TabIndex = 1
        Me.picTitleBar.TabStop = False
        '
        'BottomToolStripPanel
        '
        Me.BottomToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.BottomToolStripPanel.Name = "BottomToolStripPanel"
        Me.BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.BottomToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.BottomToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'TopToolStripPanel
        '
        Me.TopToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopToolStripPanel.Name = "TopToolStripPanel"
        Me.TopToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.TopToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.TopToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'RightToolStripPanel
        '
        Me.RightToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.RightToolStripPanel.Name = "RightToolStripPanel"
        Me.RightToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RightToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.RightToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'LeftToolStripPanel
        '
        Me.LeftToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftToolStripPanel.Name = "LeftToolStripPanel"
        Me.LeftToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.LeftToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.LeftToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'ContentPanel
        '
        Me.ContentPanel.Size = New System.Drawing.Size(686, 49)
        '
        'stcToolbars
        '
        Me.stcToolbars.BottomToolStripPanelVisible = False
        '
        'stcToolbars.ContentPanel
        '
        Me.stcToolbars.ContentPanel.Controls.Add(Me.strAgent)
        Me.stcToolbars.ContentPanel.Controls.Add(Me.strCall)
        Me.stcToolbars.ContentPanel.Size = New System.Drawing.Size(680, 45)
        Me.stcToolbars.Dock = System.Windows.Forms.DockStyle.Fill
        Me.stcToolbars.LeftToolStripPanelVisible = False
        Me.stcToolbars.Location = New System.Drawing.Point(0, 46)
        Me.stcToolbars.Margin = New System.Windows.Forms.Padding(0)
        Me.stcToolbars.Name = "stcToolbars"
        Me.stcToolbars.RightToolStripPanelVisible = False
        Me.stcToolbars.Size = New System.Drawing.Size(680, 45)
        Me.stcToolbars.TabIndex = 17
        Me.stcToolbars.Text = "ToolStripContainer1"
        Me.stcToolbars.TopToolStripPanelVisible = False
        '
        'nicTaskbar
        '
        Me.nicTaskbar.ContextMenuStrip = Me.cmsAgent
        Me.nicTaskbar.Icon = CType(resources.GetObject("nicTaskbar.Icon"), System.Drawing.Icon)
        Me.nicTaskbar.Text = "AlroLio ACD Agent"
        Me.nicTaskbar.Visible = True
        '
        'cmsAgent
        '
        Me.cmsAgent.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem4, Me.ToolStripMenuItem11, Me.ToolStripMenuItem16, Me.ToolStripMenuItem30})
        Me.cmsAgent.Name = "cmsActions"
        Me.cmsAgent.Size = New System.Drawing.Size(142, 114)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3})
        Me.ToolStripMenuItem1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(141, 22)
        Me.ToolStripMenuItem1.Text = "&File"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(132, 22)
        Me.ToolStripMenuItem2.Text = "&Options"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(132, 22)
        Me.ToolStripMenuItem3.Text = "&Exit"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem9, Me.ToolStripMenuItem32, Me.ToolStripSeparator3, Me.ToolStripMenuItem10, Me.MainWindowToolStripMenuItem, Me.CallerInformationPopupToolStripMenuItem})
        Me.ToolStripMenuItem4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(141, 22)
        Me.ToolStripMenuItem4.Text = "&View"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem5.CheckOnClick = True
        Me.ToolStripMenuItem5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(194, 22)
        Me.ToolStripMenuItem5.Text = "&Split Information Window"
        Me.ToolStripMenuItem5.Visible = False
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem6.CheckOnClick = True
        Me.ToolStripMenuItem6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(194, 22)
        Me.ToolStripMenuItem6.Text = "&Favorites Window"
        Me.ToolStripMenuItem6.Visible = False
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem7.CheckOnClick = True
        Me.ToolStripMenuItem7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(194, 22)
        Me.ToolStripMenuItem7.Text = "&Message Ticker Window"
        Me.ToolStripMenuItem7.Visible = False
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem9.CheckOnClick = True
        Me.ToolStripMenuItem9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(194, 22)
        Me.ToolStripMenuItem9.Text = "S&plit Stat Window"
        Me.ToolStripMenuItem9.Visible = False
        '
        'ToolStripMenuItem32
        '
        Me.ToolStripMenuItem32.CheckOnClick = True
        Me.ToolStripMenuItem32.Name = "ToolStripMenuItem32"
        Me.ToolStripMenuItem32.Size = New System.Drawing.Size(194, 22)
        Me.ToolStripMenuItem32.Text = "A&gent Stat Window"
        Me.ToolStripMenuItem32.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripSeparator3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(191, 6)
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem10.CheckOnClick = True
        Me.ToolStripMenuItem10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(194, 22)
        Me.ToolStripMenuItem10.Text = "&Always On Top"
        '
        'MainWindowToolStripMenuItem
        '
        Me.MainWindowToolStripMenuItem.BackColor = System.Drawing.SystemColors.Control
        Me.MainWindowToolStripMenuItem.CheckOnClick = True
        Me.MainWindowToolStripMenuItem.Name = "MainWindowToolStripMenuItem"
        Me.MainWindowToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.MainWindowToolStripMenuItem.Text = "Mai&n Window"
        '
        'CallerInformationPopupToolStripMenuItem
        '
        Me.CallerInformationPopupToolStripMenuItem.Name = "CallerInformationPopupToolStripMenuItem"
        Me.CallerInformationPopupToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CallerInformationPopupToolStripMenuItem.Text = "Caller Information Popup"
        Me.CallerInformationPopupToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem11.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem12, Me.ToolStripMenuItem13, Me.ToolStripMenuItem14, Me.ToolStripMenuItem15})
        Me.ToolStripMenuItem11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(141, 22)
        Me.ToolStripMenuItem11.Text = "&Agent Control"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(172, 22)
        Me.ToolStripMenuItem12.Text = "&Login"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem13.Enabled = False
        Me.ToolStripMenuItem13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(172, 22)
        Me.ToolStripMenuItem13.Text = "&Set Break"
        Me.ToolStripMenuItem13.Visible = False
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem14.Enabled = False
        Me.ToolStripMenuItem14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(172, 22)
        Me.ToolStripMenuItem14.Text = "&Toggle Wrapup"
        Me.ToolStripMenuItem14.Visible = False
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem15.CheckOnClick = True
        Me.ToolStripMenuItem15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(172, 22)
        Me.ToolStripMenuItem15.Text = "&Change Password..."
        Me.ToolStripMenuItem15.Visible = False
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem16.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem17, Me.ToolStripMenuItem18, Me.ToolStripMenuItem19, Me.ToolStripMenuItem20, Me.ToolStripMenuItem21, Me.ToolStripMenuItem22, Me.ToolStripMenuItem23, Me.ToolStripSeparator4, Me.ToolStripMenuItem24, Me.ToolStripMenuItem28, Me.ToolStripMenuItem29})
        Me.ToolStripMenuItem16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(141, 22)
        Me.ToolStripMenuItem16.Text = "&Call Control"
        Me.ToolStripMenuItem16.Visible = False
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(144, 22)
        Me.ToolStripMenuItem17.Text = "&Dial"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem18.Enabled = False
        Me.ToolStripMenuItem18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(144, 22)
        Me.ToolStripMenuItem18.Text = "&Answer"
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem19.Enabled = False
        Me.ToolStripMenuItem19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(144, 22)
        Me.ToolStripMenuItem19.Text = "D&isconnect"
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem20.Enabled = False
        Me.ToolStripMenuItem20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(144, 22)
        Me.ToolStripMenuItem20.Text = "&Redial"
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem21.Enabled = False
        Me.ToolStripMenuItem21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(144, 22)
        Me.ToolStripMenuItem21.Text = "&Hold"
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem22.Enabled = False
        Me.ToolStripMenuItem22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(144, 22)
        Me.ToolStripMenuItem22.Text = "&Transfer"
        '
        'ToolStripMenuItem23
        '
        Me.ToolStripMenuItem23.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem23.Enabled = False
        Me.ToolStripMenuItem23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Size = New System.Drawing.Size(144, 22)
        Me.ToolStripMenuItem23.Text = "&Conference"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(141, 6)
        '
        'ToolStripMenuItem24
        '
        Me.ToolStripMenuItem24.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem24.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem25, Me.ToolStripMenuItem26, Me.ToolStripMenuItem27})
        Me.ToolStripMenuItem24.Enabled = False
        Me.ToolStripMenuItem24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.ToolStripMenuItem24.Size = New System.Drawing.Size(144, 22)
        Me.ToolStripMenuItem24.Text = "Station &Lock"
        Me.ToolStripMenuItem24.Visible = False
        '
        'ToolStripMenuItem25
        '
        Me.ToolStripMenuItem25.Checked = True
        Me.ToolStripMenuItem25.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Size = New System.Drawing.Size(146, 22)
        Me.ToolStripMenuItem25.Text = "&Unlocked"
        '
        'ToolStripMenuItem26
        '
        Me.ToolStripMenuItem26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem26.Name = "ToolStripMenuItem26"
        Me.ToolStripMenuItem26.Size = New System.Drawing.Size(146, 22)
        Me.ToolStripMenuItem26.Text = "&Outbound Lock"
        '
        'ToolStripMenuItem27
        '
        Me.ToolStripMenuItem27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem27.Name = "ToolStripMenuItem27"
        Me.ToolStripMenuItem27.Size = New System.Drawing.Size(146, 22)
        Me.ToolStripMenuItem27.Text = "&Full Lock"
        '
        'ToolStripMenuItem28
        '
        Me.ToolStripMenuItem28.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem28.CheckOnClick = True
        Me.ToolStripMenuItem28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        Me.ToolStripMenuItem28.Size = New System.Drawing.Size(144, 22)
        Me.ToolStripMenuItem28.Text = "D&o Not Disturb"
        '
        'ToolStripMenuItem29
        '
        Me.ToolStripMenuItem29.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem29.CheckOnClick = True
        Me.ToolStripMenuItem29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        Me.ToolStripMenuItem29.Size = New System.Drawing.Size(144, 22)
        Me.ToolStripMenuItem29.Text = "A&uto Answer"
        '
        'ToolStripMenuItem30
        '
        Me.ToolStripMenuItem30.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem30.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem31})
        Me.ToolStripMenuItem30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem30.Name = "ToolStripMenuItem30"
        Me.ToolStripMenuItem30.Size = New System.Drawing.Size(141, 22)
        Me.ToolStripMenuItem30.Text = "&Help"
        '
        'ToolStripMenuItem31
        '
        Me.ToolStripMenuItem31.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem31.Name = "ToolStripMenuItem31"
        Me.ToolStripMenuItem31.Size = New System.Drawing.Size(159, 22)
        Me.ToolStripMenuItem31.Text = "About ACD Agent"
        '
        'cmsHeld
        '
        Me.cmsHeld.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHeldCall1, Me.mnuHeldCall2, Me.mnuHeldCall3, Me.mnuHeldCall4, Me.mnuHeldCall5, Me.mnuHeldCall6, Me.mnuHeldCall7, Me.mnuHeldCall8, Me.ToolStripMenuItem8, Me.mnuHoldCancel})
        Me.cmsHeld.Name = "cmsActions"
        Me.cmsHeld.Size = New System.Drawing.Size(147, 224)
        '
        'mnuHeldCall1
        '
        Me.mnuHeldCall1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuHeldCall1.Name = "mnuHeldCall1"
        Me.mnuHeldCall1.Size = New System.Drawing.Size(146, 22)
        Me.mnuHeldCall1.Text = "Held Call &1"
        Me.mnuHeldCall1.Visible = False
        '
        'mnuHeldCall2
        '
        Me.mnuHeldCall2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuHeldCall2.Name = "mnuHeldCall2"
        Me.mnuHeldCall2.Size = New System.Drawing.Size(146, 22)
        Me.mnuHeldCall2.Text = "Held Call &2"
        Me.mnuHeldCall2.Visible = False
        '
        'mnuHeldCall3
        '
        Me.mnuHeldCall3.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuHeldCall3.Name = "mnuHeldCall3"
        Me.mnuHeldCall3.Size = New System.Drawing.Size(146, 22)
        Me.mnuHeldCall3.Text = "Held Call &3"
        Me.mnuHeldCall3.Visible = False
        '
        'mnuHeldCall4
        '
        Me.mnuHeldCall4.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuHeldCall4.Name = "mnuHeldCall4"
        Me.mnuHeldCall4.Size = New System.Drawing.Size(146, 22)
        Me.mnuHeldCall4.Text = "Held Call &4"
        Me.mnuHeldCall4.Visible = False
        '
        'mnuHeldCall5
        '
        Me.mnuHeldCall5.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuHeldCall5.Name = "mnuHeldCall5"
        Me.mnuHeldCall5.Size = New System.Drawing.Size(146, 22)
        Me.mnuHeldCall5.Text = "Held Call &5"
        Me.mnuHeldCall5.Visible = False
        '
        'mnuHeldCall6
        '
        Me.mnuHeldCall6.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuHeldCall6.Name = "mnuHeldCall6"
        Me.mnuHeldCall6.Size = New System.Drawing.Size(146, 22)
        Me.mnuHeldCall6.Text = "Held Call &6"
        Me.mnuHeldCall6.Visible = False
        '
        'mnuHeldCall7
        '
        Me.mnuHeldCall7.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuHeldCall7.Name = "mnuHeldCall7"
        Me.mnuHeldCall7.Size = New System.Drawing.Size(146, 22)
        Me.mnuHeldCall7.Text = "Held Call &7"
        Me.mnuHeldCall7.Visible = False
        '
        'mnuHeldCall8
        '
        Me.mnuHeldCall8.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuHeldCall8.Name = "mnuHeldCall8"
        Me.mnuHeldCall8.Size = New System.Drawing.Size(146, 22)
        Me.mnuHeldCall8.Text = "Held Call &8"
        Me.mnuHeldCall8.Visible = False
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(146, 22)
        Me.ToolStripMenuItem8.Text = "------------------"
        '
        'mnuHoldCancel
        '
        Me.mnuHoldCancel.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.mnuHoldCancel.Name = "mnuHoldCancel"
        Me.mnuHoldCancel.Size = New System.Drawing.Size(146, 22)
        Me.mnuHoldCancel.Text = "&Cancel"
        '
        'str2
        '
        Me.str2.AutoSize = False
        Me.str2.BackgroundImage = CType(resources.GetObject("str2.BackgroundImage"), System.Drawing.Image)
        Me.str2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblCall5, Me.lblCall6, Me.lblCall7, Me.lblCall8})
        Me.str2.Location = New System.Drawing.Point(0, 91)
        Me.str2.Name = "str2"
        Me.str2.Size = New System.Drawing.Size(680, 22)
        Me.str2.SizingGrip = False
        Me.str2.TabIndex = 21
        Me.str2.Text = "StatusStrip1"
        Me.str2.Visible = False
        '
        'lblCall5
        '
        Me.lblCall5.AutoSize = False
        Me.lblCall5.BackColor = System.Drawing.Color.Transparent
        Me.lblCall5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblCall5.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblCall5.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCall5.ForeColor = System.Drawing.Color.DarkGray
        Me.lblCall5.Name = "lblCall5"
        Me.lblCall5.Size = New System.Drawing.Size(166, 17)
        Me.lblCall5.Spring = True
        Me.lblCall5.Text = "5-No Call"
        Me.lblCall5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCall6
        '
        Me.lblCall6.AutoSize = False
        Me.lblCall6.BackColor = System.Drawing.Color.Transparent
        Me.lblCall6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblCall6.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblCall6.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCall6.ForeColor = System.Drawing.Color.DarkGray
        Me.lblCall6.Name = "lblCall6"
        Me.lblCall6.Size = New System.Drawing.Size(166, 17)
        Me.lblCall6.Spring = True
        Me.lblCall6.Text = "6-No Call"
        Me.lblCall6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCall7
        '
        Me.lblCall7.AutoSize = False
        Me.lblCall7.BackColor = System.Drawing.Color.Transparent
        Me.lblCall7.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblCall7.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblCall7.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCall7.ForeColor = System.Drawing.Color.DarkGray
        Me.lblCall7.Name = "lblCall7"
        Me.lblCall7.Size = New System.Drawing.Size(166, 17)
        Me.lblCall7.Spring = True
        Me.lblCall7.Text = "7-No Call"
        Me.lblCall7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCall8
        '
        Me.lblCall8.AutoSize = False
        Me.lblCall8.BackColor = System.Drawing.Color.Transparent
        Me.lblCall8.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblCall8.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCall8.ForeColor = System.Drawing.Color.DarkGray
        Me.lblCall8.Name = "lblCall8"
        Me.lblCall8.Size = New System.Drawing.Size(166, 17)
        Me.lblCall8.Spring = True
        Me.lblCall8.Text = "8-No Call"
        Me.lblCall8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmsCall
        '
        Me.cmsCall.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cbtAnswer, Me.cbtRelease, Me.cbtHold, Me.cbtPickup, Me.cbtTransfer, Me.ToolStripMenuItem45, Me.ToolStripMenuItem46})
        Me.cmsCall.Name = "cmsActions"
        Me.cmsCall.Size = New System.Drawing.Size(160, 158)
        '
        'cbtAnswer
        '
        Me.cbtAnswer.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cbtAnswer.Name = "cbtAnswer"
        Me.cbtAnswer.Size = New System.Drawing.Size(159, 22)
        Me.cbtAnswer.Text = "&Answer Call"
        Me.cbtAnswer.Visible = False
        '
        'cbtRelease
        '
        Me.cbtRelease.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cbtRelease.Name = "cbtRelease"
        Me.cbtRelease.Size = New System.Drawing.Size(159, 22)
        Me.cbtRelease.Text = "&Disconnect Caller"
        Me.cbtRelease.Visible = False
        '
        'cbtHold
        '
        Me.cbtHold.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cbtHold.Name = "cbtHold"
        Me.cbtHold.Size = New System.Drawing.Size(159, 22)
        Me.cbtHold.Text = "Put On &Hold"
        Me.cbtHold.Visible = False
        '
        'cbtPickup
        '
        Me.cbtPickup.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cbtPickup.Name = "cbtPickup"
        Me.cbtPickup.Size = New System.Drawing.Size(159, 22)
        Me.cbtPickup.Text = "&Pick Up From Hold"
        Me.cbtPickup.Visible = False
        '
        'cbtTransfer
        '
        Me.cbtTransfer.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cbtTransfer.Name = "cbtTransfer"
        Me.cbtTransfer.Size = New System.Drawing.Size(159, 22)
        Me.cbtTransfer.Text = "&Transfer"
        Me.cbtTransfer.Visible = False
        '
        'ToolStripMenuItem45
        '
        Me.ToolStripMenuItem45.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripMenuItem45.Enabled = False
        Me.ToolStripMenuItem45.Name = "ToolStripMenuItem45"
        Me.ToolStripMenuItem45.Size = New System.Drawing.Size(159, 22)
        Me.ToolStripMenuItem45.Text = "------------------"
        '
        'ToolStripMenuItem46
        '
        Me.ToolStripMenuItem46.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStripMenuItem46.Name = "ToolStripMenuItem46"
        Me.ToolStripMenuItem46.Size = New System.Drawing.Size(159, 22)
        Me.ToolStripMenuItem46.Text = "&Cancel"
        '
        'DisconnectFailTimer
        '
        Me.DisconnectFailTimer.Interval = 50
        '
        'cmsWrapUp
        '
        Me.cmsWrapUp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExtendWrapUpToolStripMenuItem, Me.EndWrapUpToolStripMenuItem})
        Me.cmsWrapUp.Name = "cmsWrapUp"
        Me.cmsWrapUp.Size = New System.Drawing.Size(155, 48)
        '
        'ExtendWrapUpToolStripMenuItem
        '
        Me.ExtendWrapUpToolStripMenuItem.Name = "ExtendWrapUpToolStripMenuItem"
        Me.ExtendWrapUpToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.ExtendWrapUpToolStripMenuItem.Text = "Extend Wrap-Up"
        '
        'EndWrapUpToolStripMenuItem
        '
        Me.EndWrapUpToolStripMenuItem.Name = "EndWrapUpToolStripMenuItem"
        Me.EndWrapUpToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.EndWrapUpToolStripMenuItem.Text = "End Wrap-Up"
        '
        'lblCall1
        '
        Me.lblCall1.AutoSize = False
        Me.lblCall1.BackColor = System.Drawing.Color.Transparent
        Me.lblCall1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblCall1.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblCall1.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCall1.ForeColor = System.Drawing.Color.DarkGray
        Me.lblCall1.Name = "lblCall1"
        Me.lblCall1.Size = New System.Drawing.Size(167, 17)
        Me.lblCall1.Spring = True
        Me.lblCall1.Text = "1-No Call"
        Me.lblCall1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCall2
        '
        Me.lblCall2.AutoSize = False
        Me.lblCall2.BackColor = System.Drawing.Color.Transparent
        Me.lblCall2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblCall2.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblCall2.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCall2.ForeColor = System.Drawing.Color.DarkGray
        Me.lblCall2.Name = "lblCall2"
        Me.lblCall2.Size = New System.Drawing.Size(167, 17)
        Me.lblCall2.Spring = True
        Me.lblCall2.Text = "2-No Call"
        Me.lblCall2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCall3
        '
        Me.lblCall3.AutoSize = False
        Me.lblCall3.BackColor = System.Drawing.Color.Transparent
        Me.lblCall3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblCall3.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblCall3.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCall3.ForeColor = System.Drawing.Color.DarkGray
        Me.lblCall3.Name = "lblCall3"
        Me.lblCall3.Size = New System.Drawing.Size(167, 17)
        Me.lblCall3.Spring = True
        Me.lblCall3.Text = "3-No Call"
        Me.lblCall3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCall4
        '
        Me.lblCall4.AutoSize = False
        Me.lblCall4.BackColor = System.Drawing.Color.Transparent
        Me.lblCall4.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblCall4.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCall4.ForeColor = System.Drawing.Color.DarkGray
        Me.lblCall4.Name = "lblCall4"
        Me.lblCall4.Size = New System.Drawing.Size(167, 17)
        Me.lblCall4.Spring = True
        Me.lblCall4.Text = "4-No Call"
        Me.lblCall4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'str1
        '
        Me.str1.AutoSize = False
        Me.str1.BackgroundImage = CType(resources.GetObject("str1.BackgroundImage"), System.Drawing.Image)
        Me.str1.Dock = System.Windows.Forms.DockStyle.None
        Me.str1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblCall1, Me.lblCall2, Me.lblCall3, Me.lblCall4})
        Me.str1.Location = New System.Drawing.Point(0, 148)
        Me.str1.Name = "str1"
        Me.str1.Size = New System.Drawing.Size(684, 22)
        Me.str1.SizingGrip = False
        Me.str1.TabIndex = 22
        Me.str1.Text = "StatusStrip2"
        '
        'AxSCP_WBD1
        '
        Me.AxSCP_WBD1.Enabled = True
        Me.AxSCP_WBD1.Location = New System.Drawing.Point(549, 28)
        Me.AxSCP_WBD1.Name = "AxSCP_WBD1"
        Me.AxSCP_WBD1.OcxState = CType(resources.GetObject("AxSCP_WBD1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxSCP_WBD1.Size = New System.Drawing.Size(16, 9)
        Me.AxSCP_WBD1.TabIndex = 27
        Me.AxSCP_WBD1.Visible = False
        '
        'AxGoldMineDDE1
        '
        Me.AxGoldMineDDE1.Enabled = True
        Me.AxGoldMineDDE1.Location = New System.Drawing.Point(644, 22)
        Me.AxGoldMineDDE1.Name = "AxGoldMineDDE1"
        Me.AxGoldMineDDE1.OcxState = CType(resources.GetObject("AxGoldMineDDE1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxGoldMineDDE1.Size = New System.Drawing.Size(24, 24)
        Me.AxGoldMineDDE1.TabIndex = 26
        Me.AxGoldMineDDE1.Visible = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.BackgroundImage = CType(resources.GetObject("btnClose.BackgroundImage"), System.Drawing.Image)
        Me.btnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClose.DisabledBackground = CType(resources.GetObject("btnClose.DisabledBackground"), System.Drawing.Image)
        Me.btnClose.DisabledColor = System.Drawing.Color.Black
        Me.btnClose.DisabledImage = Nothing
        Me.btnClose.HoverBackground = CType(resources.GetObject("btnClose.HoverBackground"), System.Drawing.Image)
        Me.btnClose.HoverColor = System.Drawing.Color.Black
        Me.btnClose.HoverImage = Nothing
        Me.btnClose.Image = Nothing
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(656, 2)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.PressedBackground = CType(resources.GetObject("btnClose.PressedBackground"), System.Drawing.Image)
        Me.btnClose.PressedColor = System.Drawing.Color.Black
        Me.btnClose.PressedImage = Nothing
        Me.btnClose.Size = New System.Drawing.Size(14, 17)
        Me.btnClose.TabIndex = 20
        Me.btnClose.Text = Nothing
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnMaximize
        '
        Me.btnMaximize.BackColor = System.Drawing.Color.Transparent
        Me.btnMaximize.BackgroundImage = CType(resources.GetObject("btnMaximize.BackgroundImage"), System.Drawing.Image)
        Me.btnMaximize.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnMaximize.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnMaximize.DisabledBackground = CType(resources.GetObject("btnMaximize.DisabledBackground"), System.Drawing.Image)
        Me.btnMaximize.DisabledColor = System.Drawing.Color.Black
        Me.btnMaximize.DisabledImage = Nothing
        Me.btnMaximize.HoverBackground = CType(resources.GetObject("btnMaximize.HoverBackground"), System.Drawing.Image)
        Me.btnMaximize.HoverColor = System.Drawing.Color.Black
        Me.btnMaximize.HoverImage = Nothing
        Me.btnMaximize.Image = Nothing
        Me.btnMaximize.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMaximize.Location = New System.Drawing.Point(644, 2)
        Me.btnMaximize.Margin = New System.Windows.Forms.Padding(0)
        Me.btnMaximize.Name = "btnMaximize"
        Me.btnMaximize.PressedBackground = CType(resources.GetObject("btnMaximize.PressedBackground"), System.Drawing.Image)
        Me.btnMaximize.PressedColor = System.Drawing.Color.Black
        Me.btnMaximize.PressedImage = Nothing
        Me.btnMaximize.Size = New System.Drawing.Size(12, 17)
        Me.btnMaximize.TabIndex = 19
        Me.btnMaximize.Text = Nothing
        Me.btnMaximize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnMaximize.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnMinimize
        '
        Me.btnMinimize.BackColor = System.Drawing.Color.Transparent
        Me.btnMinimize.BackgroundImage = CType(resources.GetObject("btnMinimize.BackgroundImage"), System.Drawing.Image)
        Me.btnMinimize.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnMinimize.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnMinimize.DisabledBackground = CType(resources.GetObject("btnMinimize.DisabledBackground"), System.Drawing.Image)
        Me.btnMinimize.DisabledColor = System.Drawing.Color.Black
        Me.btnMinimize.DisabledImage = Nothing
        Me.btnMinimize.HoverBackground = CType(resources.GetObject("btnMinimize.HoverBackground"), System.Drawing.Image)
        Me.btnMinimize.HoverColor = System.Drawing.Color.Black
        Me.btnMinimize.HoverImage = Nothing
        Me.btnMinimize.Image = Nothing
        Me.btnMinimize.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMinimize.Location = New System.Drawing.Point(629, 2)
        Me.btnMinimize.Margin = New System.Windows.Forms.Padding(0)
        Me.btnMinimize.Name = "btnMinimize"
        Me.btnMinimize.PressedBackground = CType(resources.GetObject("btnMinimize.PressedBackground"), System.Drawing.Image)
        Me.btnMinimize.PressedColor = System.Drawing.Color.Black
        Me.btnMinimize.PressedImage = Nothing
        Me.btnMinimize.Size = New System.Drawing.Size(15, 17)
        Me.btnMinimize.TabIndex = 18
        Me.btnMinimize.Text = Nothing
        Me.btnMinimize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnMinimize.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'AgentStateTimer
        '
        Me.AgentStateTimer.Interval = 1000
        '
        'AxSCall1
        '
        Me.AxSCall1.Enabled = True
        Me.AxSCall1.Location = New System.Drawing.Point(514, 22)
        Me.AxSCall1.Name = "AxSCall1"
        Me.AxSCall1.OcxState = CType(resources.GetObject("AxSCall1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxSCall1.Size = New System.Drawing.Size(29, 21)
        Me.AxSCall1.TabIndex = 28
        '
        'ConsultFailTimer
        '
        Me.ConsultFailTimer.Interval = 6000
        '
        'frmACDAgent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BackgroundImage = My.Resources.Resources.Bottom_Img_Tile
        Me.ClientSize = New System.Drawing.Size(680, 113)
        Me.ControlBox = False
        Me.Controls.Add(Me.AxSCall1)
        Me.Controls.Add(Me.AxSCP_WBD1)
        Me.Controls.Add(Me.AxGoldMineDDE1)
        Me.Controls.Add(Me.stcToolbars)
        Me.Controls.Add(Me.strStatus)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnSystem)
        Me.Controls.Add(Me.btnMinimize)
        Me.Controls.Add(Me.str1)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnMaximize)
        Me.Controls.Add(Me.picTitleBar)
        Me.Controls.Add(Me.str2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuMain
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(686, 119)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(686, 119)
        Me.Name = "frmACDAgent"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.strAgent.ResumeLayout(False)
        Me.strAgent.PerformLayout()
        Me.strCall.ResumeLayout(False)
        Me.strCall.PerformLayout()
        Me.strStatus.ResumeLayout(False)
        Me.strStatus.PerformLayout()
        CType(Me.btnSystem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTitleBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.stcToolbars.ContentPanel.ResumeLayout(False)
        Me.stcToolbars.ResumeLayout(False)
        Me.stcToolbars.PerformLayout()
        Me.cmsAgent.ResumeLayout(False)
        Me.cmsHeld.ResumeLayout(False)
        Me.str2.ResumeLayout(False)
        Me.str2.PerformLayout()
        Me.cmsCall.ResumeLayout(False)
        Me.cmsWrapUp.ResumeLayout(False)
        Me.str1.ResumeLayout(False)
        Me.str1.PerformLayout()
        CType(Me.AxSCP_WBD1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxGoldMineDDE1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxSCall1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
