<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplitList
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container
        Me.pnlInfo = New System.Windows.Forms.Panel
        Me.lblName = New System.Windows.Forms.Label
        Me.lblSkill = New System.Windows.Forms.Label
        Me.lnkPri = New System.Windows.Forms.Label
        Me.lnkStat = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblNam = New System.Windows.Forms.Label
        Me.lblSkil = New System.Windows.Forms.Label
        Me.lblStat = New System.Windows.Forms.Label
        Me.cmsState = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuLogin = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLogout = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsActions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsPriority = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPri1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPri2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPri3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPri4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPri5 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPri6 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPri7 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPri8 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPri10 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCancelPri = New System.Windows.Forms.ToolStripMenuItem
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
        Me.btnSplit7 = New ixneVex.RollButton
        Me.btnSplit8 = New ixneVex.RollButton
        Me.btnSplit6 = New ixneVex.RollButton
        Me.btnSplit5 = New ixneVex.RollButton
        Me.btnSplit4 = New ixneVex.RollButton
        Me.btnSplit3 = New ixneVex.RollButton
        Me.btnSplit2 = New ixneVex.RollButton
        Me.btnSplit1 = New ixneVex.RollButton
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlInfo.SuspendLayout()
        Me.cmsState.SuspendLayout()
        Me.cmsActions.SuspendLayout()
        Me.cmsPriority.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlInfo
        '
        Me.pnlInfo.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlInfo.Controls.Add(Me.lblName)
        Me.pnlInfo.Controls.Add(Me.lblSkill)
        Me.pnlInfo.Controls.Add(Me.lnkPri)
        Me.pnlInfo.Controls.Add(Me.lnkStat)
        Me.pnlInfo.Controls.Add(Me.Label1)
        Me.pnlInfo.Controls.Add(Me.lblNam)
        Me.pnlInfo.Controls.Add(Me.lblSkil)
        Me.pnlInfo.Controls.Add(Me.lblStat)
        Me.pnlInfo.Location = New System.Drawing.Point(423, 5)
        Me.pnlInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(256, 65)
        Me.pnlInfo.TabIndex = 8
        Me.pnlInfo.Visible = False
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(82, 15)
        Me.lblName.Margin = New System.Windows.Forms.Padding(5, 3, 5, 0)
        Me.lblName.MinimumSize = New System.Drawing.Size(74, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(74, 13)
        Me.lblName.TabIndex = 9
        Me.lblName.Text = "Split Name"
        '
        'lblSkill
        '
        Me.lblSkill.AutoSize = True
        Me.lblSkill.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSkill.Location = New System.Drawing.Point(82, 32)
        Me.lblSkill.Margin = New System.Windows.Forms.Padding(5, 3, 5, 0)
        Me.lblSkill.MinimumSize = New System.Drawing.Size(74, 0)
        Me.lblSkill.Name = "lblSkill"
        Me.lblSkill.Size = New System.Drawing.Size(74, 13)
        Me.lblSkill.TabIndex = 8
        Me.lblSkill.Text = "Skill Level"
        '
        'lnkPri
        '
        Me.lnkPri.AutoSize = True
        Me.lnkPri.Enabled = False
        Me.lnkPri.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkPri.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lnkPri.Location = New System.Drawing.Point(82, 49)
        Me.lnkPri.Margin = New System.Windows.Forms.Padding(3, 3, 5, 0)
        Me.lnkPri.Name = "lnkPri"
        Me.lnkPri.Size = New System.Drawing.Size(48, 13)
        Me.lnkPri.TabIndex = 7
        Me.lnkPri.Text = "Priority"
        '
        'lnkStat
        '
        Me.lnkStat.AutoSize = True
        Me.lnkStat.Enabled = False
        Me.lnkStat.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkStat.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lnkStat.Location = New System.Drawing.Point(82, 0)
        Me.lnkStat.Margin = New System.Windows.Forms.Padding(3, 3, 5, 0)
        Me.lnkStat.Name = "lnkStat"
        Me.lnkStat.Size = New System.Drawing.Size(64, 13)
        Me.lnkStat.TabIndex = 6
        Me.lnkStat.Text = "Logged In"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 49)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5, 3, 5, 0)
        Me.Label1.MinimumSize = New System.Drawing.Size(74, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Priority:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNam
        '
        Me.lblNam.AutoSize = True
        Me.lblNam.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNam.Location = New System.Drawing.Point(5, 14)
        Me.lblNam.Margin = New System.Windows.Forms.Padding(5, 3, 5, 0)
        Me.lblNam.MinimumSize = New System.Drawing.Size(74, 0)
        Me.lblNam.Name = "lblNam"
        Me.lblNam.Size = New System.Drawing.Size(74, 13)
        Me.lblNam.TabIndex = 2
        Me.lblNam.Text = "Split Name:"
        Me.lblNam.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSkil
        '
        Me.lblSkil.AutoSize = True
        Me.lblSkil.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSkil.Location = New System.Drawing.Point(5, 32)
        Me.lblSkil.Margin = New System.Windows.Forms.Padding(5, 3, 5, 0)
        Me.lblSkil.MinimumSize = New System.Drawing.Size(74, 0)
        Me.lblSkil.Name = "lblSkil"
        Me.lblSkil.Size = New System.Drawing.Size(74, 13)
        Me.lblSkil.TabIndex = 1
        Me.lblSkil.Text = "Skill Level:"
        Me.lblSkil.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblStat
        '
        Me.lblStat.AutoSize = True
        Me.lblStat.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStat.Location = New System.Drawing.Point(5, 0)
        Me.lblStat.Margin = New System.Windows.Forms.Padding(5, 3, 0, 0)
        Me.lblStat.MinimumSize = New System.Drawing.Size(74, 0)
        Me.lblStat.Name = "lblStat"
        Me.lblStat.Size = New System.Drawing.Size(74, 13)
        Me.lblStat.TabIndex = 0
        Me.lblStat.Text = "My Status:"
        Me.lblStat.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmsState
        '
        Me.cmsState.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLogin, Me.mnuLogout, Me.ToolStripSeparator1, Me.mnuCancel})
        Me.cmsState.Name = "cmsState"
        Me.cmsState.Size = New System.Drawing.Size(110, 76)
        '
        'mnuLogin
        '
        Me.mnuLogin.BackColor = System.Drawing.SystemColors.Control
        Me.mnuLogin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuLogin.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.mnuLogin.Name = "mnuLogin"
        Me.mnuLogin.Size = New System.Drawing.Size(109, 22)
        Me.mnuLogin.Text = "Log &In"
        Me.mnuLogin.Visible = False
        '
        'mnuLogout
        '
        Me.mnuLogout.BackColor = System.Drawing.SystemColors.Control
        Me.mnuLogout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuLogout.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.mnuLogout.Name = "mnuLogout"
        Me.mnuLogout.Size = New System.Drawing.Size(109, 22)
        Me.mnuLogout.Text = "Log &Out"
        Me.mnuLogout.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(106, 6)
        '
        'mnuCancel
        '
        Me.mnuCancel.BackColor = System.Drawing.SystemColors.Control
        Me.mnuCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuCancel.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.mnuCancel.Name = "mnuCancel"
        Me.mnuCancel.Size = New System.Drawing.Size(109, 22)
        Me.mnuCancel.Text = "&Cancel"
        '
        'cmsActions
        '
        Me.cmsActions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClose})
        Me.cmsActions.Name = "cmsActions"
        Me.cmsActions.Size = New System.Drawing.Size(184, 26)
        '
        'mnuClose
        '
        Me.mnuClose.BackColor = System.Drawing.SystemColors.Control
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(183, 22)
        Me.mnuClose.Text = "&Close Split List Window"
        '
        'cmsPriority
        '
        Me.cmsPriority.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPri1, Me.mnuPri2, Me.mnuPri3, Me.mnuPri4, Me.mnuPri5, Me.mnuPri6, Me.mnuPri7, Me.mnuPri8, Me.mnuPri10, Me.ToolStripSeparator2, Me.mnuCancelPri})
        Me.cmsPriority.Name = "cmsState"
        Me.cmsPriority.Size = New System.Drawing.Size(175, 230)
        '
        'mnuPri1
        '
        Me.mnuPri1.BackColor = System.Drawing.SystemColors.Control
        Me.mnuPri1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuPri1.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.mnuPri1.Name = "mnuPri1"
        Me.mnuPri1.Size = New System.Drawing.Size(174, 22)
        Me.mnuPri1.Text = "Set Priority &1 (Highest)"
        '
        'mnuPri2
        '
        Me.mnuPri2.BackColor = System.Drawing.SystemColors.Control
        Me.mnuPri2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuPri2.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.mnuPri2.Name = "mnuPri2"
        Me.mnuPri2.Size = New System.Drawing.Size(174, 22)
        Me.mnuPri2.Text = "Set Priority &2"
        '
        'mnuPri3
        '
        Me.mnuPri3.BackColor = System.Drawing.SystemColors.Control
        Me.mnuPri3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuPri3.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.mnuPri3.Name = "mnuPri3"
        Me.mnuPri3.Size = New System.Drawing.Size(174, 22)
        Me.mnuPri3.Text = "Set Priority &3"
        '
        'mnuPri4
        '
        Me.mnuPri4.BackColor = System.Drawing.SystemColors.Control
        Me.mnuPri4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuPri4.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.mnuPri4.Name = "mnuPri4"
        Me.mnuPri4.Size = New System.Drawing.Size(174, 22)
        Me.mnuPri4.Text = "Set Priority &4"
        '
        'mnuPri5
        '
        Me.mnuPri5.BackColor = System.Drawing.SystemColors.Control
        Me.mnuPri5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuPri5.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.mnuPri5.Name = "mnuPri5"
        Me.mnuPri5.Size = New System.Drawing.Size(174, 22)
        Me.mnuPri5.Text = "Set Priority &5"
        '
        'mnuPri6
        '
        Me.mnuPri6.BackColor = System.Drawing.SystemColors.Control
        Me.mnuPri6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuPri6.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.mnuPri6.Name = "mnuPri6"
        Me.mnuPri6.Size = New System.Drawing.Size(174, 22)
        Me.mnuPri6.Text = "Set Priority &6"
        '
        'mnuPri7
        '
        Me.mnuPri7.BackColor = System.Drawing.SystemColors.Control
        Me.mnuPri7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuPri7.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.mnuPri7.Name = "mnuPri7"
        Me.mnuPri7.Size = New System.Drawing.Size(174, 22)
        Me.mnuPri7.Text = "Set Priority &7"
        '
        'mnuPri8
        '
        Me.mnuPri8.BackColor = System.Drawing.SystemColors.Control
        Me.mnuPri8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuPri8.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.mnuPri8.Name = "mnuPri8"
        Me.mnuPri8.Size = New System.Drawing.Size(174, 22)
        Me.mnuPri8.Text = "Set Priority &8"
        '
        'mnuPri10
        '
        Me.mnuPri10.BackColor = System.Drawing.SystemColors.Control
        Me.mnuPri10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuPri10.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.mnuPri10.Name = "mnuPri10"
        Me.mnuPri10.Size = New System.Drawing.Size(174, 22)
        Me.mnuPri10.Text = "Set Priority &0 (Lowest)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(171, 6)
        '
        'mnuCancelPri
        '
        Me.mnuCancelPri.BackColor = System.Drawing.SystemColors.Control
        Me.mnuCancelPri.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuCancelPri.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.mnuCancelPri.Name = "mnuCancelPri"
        Me.mnuCancelPri.Size = New System.Drawing.Size(174, 22)
        Me.mnuCancelPri.Text = "&Cancel"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu1ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(5, 5)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(151, 24)
        Me.MenuStrip1.TabIndex = 10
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
        Me.AgentWindowToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.AgentWindowToolStripMenuItem.Text = "Agent Window"
        '
        'OptionsWindowToolStripMenuItem
        '
        Me.OptionsWindowToolStripMenuItem.Name = "OptionsWindowToolStripMenuItem"
        Me.OptionsWindowToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.OptionsWindowToolStripMenuItem.Text = "Options Window"
        '
        'DialToolStripMenuItem
        '
        Me.DialToolStripMenuItem.Name = "DialToolStripMenuItem"
        Me.DialToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.DialToolStripMenuItem.Text = "Dial"
        '
        'AnswerToolStripMenuItem
        '
        Me.AnswerToolStripMenuItem.Name = "AnswerToolStripMenuItem"
        Me.AnswerToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.AnswerToolStripMenuItem.Text = "Answer"
        '
        'DisconnectToolStripMenuItem
        '
        Me.DisconnectToolStripMenuItem.Name = "DisconnectToolStripMenuItem"
        Me.DisconnectToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.DisconnectToolStripMenuItem.Text = "Disconnect"
        '
        'RedialToolStripMenuItem
        '
        Me.RedialToolStripMenuItem.Name = "RedialToolStripMenuItem"
        Me.RedialToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.RedialToolStripMenuItem.Text = "Redial"
        '
        'HoldToolStripMenuItem
        '
        Me.HoldToolStripMenuItem.Name = "HoldToolStripMenuItem"
        Me.HoldToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.HoldToolStripMenuItem.Text = "Hold"
        '
        'TransferToolStripMenuItem
        '
        Me.TransferToolStripMenuItem.Name = "TransferToolStripMenuItem"
        Me.TransferToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.TransferToolStripMenuItem.Text = "Transfer"
        '
        'ConferenceToolStripMenuItem
        '
        Me.ConferenceToolStripMenuItem.Name = "ConferenceToolStripMenuItem"
        Me.ConferenceToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ConferenceToolStripMenuItem.Text = "Conference"
        '
        'RequestAssistanceToolStripMenuItem
        '
        Me.RequestAssistanceToolStripMenuItem.Name = "RequestAssistanceToolStripMenuItem"
        Me.RequestAssistanceToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.RequestAssistanceToolStripMenuItem.Text = "Request Assistance"
        '
        'RecordToolStripMenuItem
        '
        Me.RecordToolStripMenuItem.Name = "RecordToolStripMenuItem"
        Me.RecordToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.RecordToolStripMenuItem.Text = "Record"
        '
        'DNDToolStripMenuItem
        '
        Me.DNDToolStripMenuItem.Name = "DNDToolStripMenuItem"
        Me.DNDToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.DNDToolStripMenuItem.Text = "DND"
        '
        'AutoAnswerToolStripMenuItem
        '
        Me.AutoAnswerToolStripMenuItem.Name = "AutoAnswerToolStripMenuItem"
        Me.AutoAnswerToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.AutoAnswerToolStripMenuItem.Text = "Auto Answer"
        '
        'WrapupToolStripMenuItem
        '
        Me.WrapupToolStripMenuItem.Name = "WrapupToolStripMenuItem"
        Me.WrapupToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.WrapupToolStripMenuItem.Text = "Wrapup"
        '
        'mnuCallerInfo
        '
        Me.mnuCallerInfo.Name = "mnuCallerInfo"
        Me.mnuCallerInfo.Size = New System.Drawing.Size(170, 22)
        Me.mnuCallerInfo.Text = "ToolStripMenuItem1"
        '
        'btnSplit7
        '
        Me.btnSplit7.Back = My.Resources.Resources.GreenBall
        Me.btnSplit7.BackColor = System.Drawing.Color.Transparent
        Me.btnSplit7.Fore = My.Resources.Resources.Agent
        Me.btnSplit7.Location = New System.Drawing.Point(311, 8)
        Me.btnSplit7.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSplit7.Name = "btnSplit7"
        Me.btnSplit7.Size = New System.Drawing.Size(51, 56)
        Me.btnSplit7.TabIndex = 19
        Me.btnSplit7.Text = "Split 7"
        '
        'btnSplit8
        '
        Me.btnSplit8.Back = My.Resources.Resources.GreenBall
        Me.btnSplit8.BackColor = System.Drawing.Color.Transparent
        Me.btnSplit8.Fore = My.Resources.Resources.Agent
        Me.btnSplit8.Location = New System.Drawing.Point(362, 8)
        Me.btnSplit8.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSplit8.Name = "btnSplit8"
        Me.btnSplit8.Size = New System.Drawing.Size(48, 56)
        Me.btnSplit8.TabIndex = 20
        Me.btnSplit8.Text = "Split 8"
        '
        'btnSplit6
        '
        Me.btnSplit6.Back = My.Resources.Resources.GreenBall
        Me.btnSplit6.BackColor = System.Drawing.Color.Transparent
        Me.btnSplit6.Fore = My.Resources.Resources.Agent
        Me.btnSplit6.Location = New System.Drawing.Point(260, 8)
        Me.btnSplit6.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSplit6.Name = "btnSplit6"
        Me.btnSplit6.Size = New System.Drawing.Size(51, 56)
        Me.btnSplit6.TabIndex = 18
        Me.btnSplit6.Text = "Split 6"
        '
        'btnSplit5
        '
        Me.btnSplit5.Back = My.Resources.Resources.GreenBall
        Me.btnSplit5.BackColor = System.Drawing.Color.Transparent
        Me.btnSplit5.Fore = My.Resources.Resources.Agent
        Me.btnSplit5.Location = New System.Drawing.Point(209, 8)
        Me.btnSplit5.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSplit5.Name = "btnSplit5"
        Me.btnSplit5.Size = New System.Drawing.Size(51, 56)
        Me.btnSplit5.TabIndex = 18
        Me.btnSplit5.Text = "Split 5"
        '
        'btnSplit4
        '
        Me.btnSplit4.Back = My.Resources.Resources.GreenBall
        Me.btnSplit4.BackColor = System.Drawing.Color.Transparent
        Me.btnSplit4.Fore = My.Resources.Resources.Agent
        Me.btnSplit4.Location = New System.Drawing.Point(158, 8)
        Me.btnSplit4.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSplit4.Name = "btnSplit4"
        Me.btnSplit4.Size = New System.Drawing.Size(51, 56)
        Me.btnSplit4.TabIndex = 18
        Me.btnSplit4.Text = "Split 4"
        '
        'btnSplit3
        '
        Me.btnSplit3.Back = My.Resources.Resources.GreenBall
        Me.btnSplit3.BackColor = System.Drawing.Color.Transparent
        Me.btnSplit3.Fore = My.Resources.Resources.Agent
        Me.btnSplit3.Location = New System.Drawing.Point(107, 8)
        Me.btnSplit3.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSplit3.Name = "btnSplit3"
        Me.btnSplit3.Size = New System.Drawing.Size(51, 56)
        Me.btnSplit3.TabIndex = 18
        Me.btnSplit3.Text = "Split 3"
        '
        'btnSplit2
        '
        Me.btnSplit2.Back = My.Resources.Resources.GreenBall
        Me.btnSplit2.BackColor = System.Drawing.Color.Transparent
        Me.btnSplit2.Fore = My.Resources.Resources.Agent
        Me.btnSplit2.Location = New System.Drawing.Point(56, 8)
        Me.btnSplit2.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSplit2.Name = "btnSplit2"
        Me.btnSplit2.Size = New System.Drawing.Size(51, 56)
        Me.btnSplit2.TabIndex = 18
        Me.btnSplit2.Text = "Split 2"
        '
        'btnSplit1
        '
        Me.btnSplit1.Back = My.Resources.Resources.GreenBall
        Me.btnSplit1.BackColor = System.Drawing.Color.Transparent
        Me.btnSplit1.Fore = My.Resources.Resources.Agent
        Me.btnSplit1.Location = New System.Drawing.Point(5, 8)
        Me.btnSplit1.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSplit1.Name = "btnSplit1"
        Me.btnSplit1.Size = New System.Drawing.Size(51, 56)
        Me.btnSplit1.TabIndex = 17
        Me.btnSplit1.Text = "Split 1"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'frmSplitList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Magenta
        Me.BackgroundImage = My.Resources.Resources.Splits_Banner
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(680, 72)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnSplit7)
        Me.Controls.Add(Me.btnSplit8)
        Me.Controls.Add(Me.btnSplit6)
        Me.Controls.Add(Me.btnSplit5)
        Me.Controls.Add(Me.btnSplit4)
        Me.Controls.Add(Me.btnSplit3)
        Me.Controls.Add(Me.btnSplit2)
        Me.Controls.Add(Me.btnSplit1)
        Me.Controls.Add(Me.pnlInfo)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(686, 78)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(680, 78)
        Me.Name = "frmSplitList"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TransparencyKey = System.Drawing.Color.Magenta
        Me.pnlInfo.ResumeLayout(False)
        Me.pnlInfo.PerformLayout()
        Me.cmsState.ResumeLayout(False)
        Me.cmsActions.ResumeLayout(False)
        Me.cmsPriority.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlInfo As System.Windows.Forms.Panel
    Friend WithEvents btnSplit1 As ixneVex.RollButton
    Friend WithEvents btnSplit2 As ixneVex.RollButton
    Friend WithEvents btnSplit3 As ixneVex.RollButton
    Friend WithEvents btnSplit4 As ixneVex.RollButton
    Friend WithEvents btnSplit5 As ixneVex.RollButton
    Friend WithEvents btnSplit6 As ixneVex.RollButton
    Friend WithEvents btnSplit7 As ixneVex.RollButton
    Friend WithEvents btnSplit8 As ixneVex.RollButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblNam As System.Windows.Forms.Label
    Friend WithEvents lblSkil As System.Windows.Forms.Label
    Friend WithEvents lblStat As System.Windows.Forms.Label
    Friend WithEvents lnkStat As System.Windows.Forms.Label
    Friend WithEvents cmsState As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuLogin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLogout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsActions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lnkPri As System.Windows.Forms.Label
    Friend WithEvents cmsPriority As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPri10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCancelPri As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPri1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPri2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPri3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPri4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPri5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPri6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPri7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPri8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblSkill As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Menu1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgentWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnswerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisconnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HoldToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransferToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConferenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RequestAssistanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DNDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoAnswerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WrapupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCallerInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
