<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgtWallboard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblVal1 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlWallboard = New System.Windows.Forms.Panel
        Me.pnlStat8 = New System.Windows.Forms.Panel
        Me.lblVal8 = New System.Windows.Forms.Label
        Me.lblStat8 = New System.Windows.Forms.Label
        Me.pnlStat7 = New System.Windows.Forms.Panel
        Me.lblVal7 = New System.Windows.Forms.Label
        Me.lblStat7 = New System.Windows.Forms.Label
        Me.pnlStat6 = New System.Windows.Forms.Panel
        Me.lblVal6 = New System.Windows.Forms.Label
        Me.lblStat6 = New System.Windows.Forms.Label
        Me.pnlStat5 = New System.Windows.Forms.Panel
        Me.lblVal5 = New System.Windows.Forms.Label
        Me.lblStat5 = New System.Windows.Forms.Label
        Me.pnlStat4 = New System.Windows.Forms.Panel
        Me.lblVal4 = New System.Windows.Forms.Label
        Me.lblSTat4 = New System.Windows.Forms.Label
        Me.pnlStat3 = New System.Windows.Forms.Panel
        Me.lblVal3 = New System.Windows.Forms.Label
        Me.lblStat3 = New System.Windows.Forms.Label
        Me.pnlStat2 = New System.Windows.Forms.Panel
        Me.lblVal2 = New System.Windows.Forms.Label
        Me.lblStat2 = New System.Windows.Forms.Label
        Me.pnlStat1 = New System.Windows.Forms.Panel
        Me.lblStat1 = New System.Windows.Forms.Label
        Me.cmsActions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuChoose = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip4 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip5 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip6 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip7 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip8 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.AgentWindowToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgentWindowToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DialToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnswerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedialToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisconnectToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HoldToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConferenceToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RequestAssistanceToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecordToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DNDToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoAnswerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.WrapupToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCallerInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnLeft = New ixneVex.ImageButton()
        Me.btnRight = New ixneVex.ImageButton()
        Me.pnlWallboard.SuspendLayout()
        Me.pnlStat8.SuspendLayout()
        Me.pnlStat7.SuspendLayout()
        Me.pnlStat6.SuspendLayout()
        Me.pnlStat5.SuspendLayout()
        Me.pnlStat4.SuspendLayout()
        Me.pnlStat3.SuspendLayout()
        Me.pnlStat2.SuspendLayout()
        Me.pnlStat1.SuspendLayout()
        Me.cmsActions.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblVal1
        '
        Me.lblVal1.BackColor = System.Drawing.Color.CornflowerBlue
        Me.lblVal1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal1.ForeColor = System.Drawing.Color.White
        Me.lblVal1.Location = New System.Drawing.Point(-1, 38)
        Me.lblVal1.Name = "lblVal1"
        Me.lblVal1.Size = New System.Drawing.Size(72, 28)
        Me.lblVal1.TabIndex = 1
        Me.lblVal1.Text = "Label9"
        Me.lblVal1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(200, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'pnlWallboard
        '
        Me.pnlWallboard.BackColor = System.Drawing.Color.Transparent
        Me.pnlWallboard.BackgroundImage = My.Resources.Resources.Grid
        Me.pnlWallboard.Controls.Add(Me.pnlStat8)
        Me.pnlWallboard.Controls.Add(Me.pnlStat7)
        Me.pnlWallboard.Controls.Add(Me.pnlStat6)
        Me.pnlWallboard.Controls.Add(Me.pnlStat5)
        Me.pnlWallboard.Controls.Add(Me.pnlStat4)
        Me.pnlWallboard.Controls.Add(Me.pnlStat3)
        Me.pnlWallboard.Controls.Add(Me.pnlStat2)
        Me.pnlWallboard.Controls.Add(Me.btnLeft)
        Me.pnlWallboard.Controls.Add(Me.btnRight)
        Me.pnlWallboard.Controls.Add(Me.pnlStat1)
        Me.pnlWallboard.Location = New System.Drawing.Point(6, 7)
        Me.pnlWallboard.Name = "pnlWallboard"
        Me.pnlWallboard.Size = New System.Drawing.Size(668, 76)
        Me.pnlWallboard.TabIndex = 4
        '
        'pnlStat8
        '
        Me.pnlStat8.Controls.Add(Me.lblVal8)
        Me.pnlStat8.Controls.Add(Me.lblStat8)
        Me.pnlStat8.Location = New System.Drawing.Point(554, 7)
        Me.pnlStat8.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlStat8.Name = "pnlStat8"
        Me.pnlStat8.Size = New System.Drawing.Size(73, 66)
        Me.pnlStat8.TabIndex = 13
        Me.pnlStat8.Visible = False
        '
        'lblVal8
        '
        Me.lblVal8.BackColor = System.Drawing.Color.CornflowerBlue
        Me.lblVal8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal8.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal8.ForeColor = System.Drawing.Color.White
        Me.lblVal8.Location = New System.Drawing.Point(-1, 38)
        Me.lblVal8.Name = "lblVal8"
        Me.lblVal8.Size = New System.Drawing.Size(72, 28)
        Me.lblVal8.TabIndex = 1
        Me.lblVal8.Text = "Label16"
        Me.lblVal8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStat8
        '
        Me.lblStat8.BackColor = System.Drawing.Color.MediumBlue
        Me.lblStat8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStat8.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblStat8.ForeColor = System.Drawing.Color.White
        Me.lblStat8.Location = New System.Drawing.Point(-2, 8)
        Me.lblStat8.Name = "lblStat8"
        Me.lblStat8.Size = New System.Drawing.Size(73, 16)
        Me.lblStat8.TabIndex = 0
        Me.lblStat8.Text = "Label8"
        Me.lblStat8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlStat7
        '
        Me.pnlStat7.Controls.Add(Me.lblVal7)
        Me.pnlStat7.Controls.Add(Me.lblStat7)
        Me.pnlStat7.Location = New System.Drawing.Point(481, 7)
        Me.pnlStat7.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlStat7.Name = "pnlStat7"
        Me.pnlStat7.Size = New System.Drawing.Size(73, 66)
        Me.pnlStat7.TabIndex = 12
        Me.pnlStat7.Visible = False
        '
        'lblVal7
        '
        Me.lblVal7.BackColor = System.Drawing.Color.CornflowerBlue
        Me.lblVal7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal7.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal7.ForeColor = System.Drawing.Color.White
        Me.lblVal7.Location = New System.Drawing.Point(-1, 38)
        Me.lblVal7.Name = "lblVal7"
        Me.lblVal7.Size = New System.Drawing.Size(72, 28)
        Me.lblVal7.TabIndex = 1
        Me.lblVal7.Text = "Label15"
        Me.lblVal7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStat7
        '
        Me.lblStat7.BackColor = System.Drawing.Color.MediumBlue
        Me.lblStat7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStat7.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblStat7.ForeColor = System.Drawing.Color.White
        Me.lblStat7.Location = New System.Drawing.Point(-2, 8)
        Me.lblStat7.Name = "lblStat7"
        Me.lblStat7.Size = New System.Drawing.Size(73, 16)
        Me.lblStat7.TabIndex = 0
        Me.lblStat7.Text = "Label7"
        Me.lblStat7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlStat6
        '
        Me.pnlStat6.Controls.Add(Me.lblVal6)
        Me.pnlStat6.Controls.Add(Me.lblStat6)
        Me.pnlStat6.Location = New System.Drawing.Point(408, 7)
        Me.pnlStat6.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlStat6.Name = "pnlStat6"
        Me.pnlStat6.Size = New System.Drawing.Size(73, 66)
        Me.pnlStat6.TabIndex = 11
        Me.pnlStat6.Visible = False
        '
        'lblVal6
        '
        Me.lblVal6.BackColor = System.Drawing.Color.CornflowerBlue
        Me.lblVal6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal6.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal6.ForeColor = System.Drawing.Color.White
        Me.lblVal6.Location = New System.Drawing.Point(-1, 38)
        Me.lblVal6.Name = "lblVal6"
        Me.lblVal6.Size = New System.Drawing.Size(72, 28)
        Me.lblVal6.TabIndex = 1
        Me.lblVal6.Text = "Label14"
        Me.lblVal6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStat6
        '
        Me.lblStat6.BackColor = System.Drawing.Color.MediumBlue
        Me.lblStat6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStat6.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblStat6.ForeColor = System.Drawing.Color.White
        Me.lblStat6.Location = New System.Drawing.Point(-2, 8)
        Me.lblStat6.Name = "lblStat6"
        Me.lblStat6.Size = New System.Drawing.Size(73, 16)
        Me.lblStat6.TabIndex = 0
        Me.lblStat6.Text = "Label6"
        Me.lblStat6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlStat5
        '
        Me.pnlStat5.Controls.Add(Me.lblVal5)
        Me.pnlStat5.Controls.Add(Me.lblStat5)
        Me.pnlStat5.Location = New System.Drawing.Point(335, 7)
        Me.pnlStat5.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlStat5.Name = "pnlStat5"
        Me.pnlStat5.Size = New System.Drawing.Size(73, 66)
        Me.pnlStat5.TabIndex = 10
        Me.pnlStat5.Visible = False
        '
        'lblVal5
        '
        Me.lblVal5.BackColor = System.Drawing.Color.CornflowerBlue
        Me.lblVal5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal5.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal5.ForeColor = System.Drawing.Color.White
        Me.lblVal5.Location = New System.Drawing.Point(-1, 38)
        Me.lblVal5.Name = "lblVal5"
        Me.lblVal5.Size = New System.Drawing.Size(72, 28)
        Me.lblVal5.TabIndex = 1
        Me.lblVal5.Text = "Label13"
        Me.lblVal5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStat5
        '
        Me.lblStat5.BackColor = System.Drawing.Color.MediumBlue
        Me.lblStat5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStat5.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblStat5.ForeColor = System.Drawing.Color.White
        Me.lblStat5.Location = New System.Drawing.Point(-2, 8)
        Me.lblStat5.Name = "lblStat5"
        Me.lblStat5.Size = New System.Drawing.Size(73, 16)
        Me.lblStat5.TabIndex = 0
        Me.lblStat5.Text = "Label5"
        Me.lblStat5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlStat4
        '
        Me.pnlStat4.Controls.Add(Me.lblVal4)
        Me.pnlStat4.Controls.Add(Me.lblSTat4)
        Me.pnlStat4.Location = New System.Drawing.Point(262, 7)
        Me.pnlStat4.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlStat4.Name = "pnlStat4"
        Me.pnlStat4.Size = New System.Drawing.Size(73, 66)
        Me.pnlStat4.TabIndex = 9
        Me.pnlStat4.Visible = False
        '
        'lblVal4
        '
        Me.lblVal4.BackColor = System.Drawing.Color.CornflowerBlue
        Me.lblVal4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal4.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal4.ForeColor = System.Drawing.Color.White
        Me.lblVal4.Location = New System.Drawing.Point(-1, 38)
        Me.lblVal4.Name = "lblVal4"
        Me.lblVal4.Size = New System.Drawing.Size(72, 28)
        Me.lblVal4.TabIndex = 1
        Me.lblVal4.Text = "Label12"
        Me.lblVal4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSTat4
        '
        Me.lblSTat4.BackColor = System.Drawing.Color.MediumBlue
        Me.lblSTat4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSTat4.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblSTat4.ForeColor = System.Drawing.Color.White
        Me.lblSTat4.Location = New System.Drawing.Point(-2, 8)
        Me.lblSTat4.Name = "lblSTat4"
        Me.lblSTat4.Size = New System.Drawing.Size(73, 16)
        Me.lblSTat4.TabIndex = 0
        Me.lblSTat4.Text = "Label4"
        Me.lblSTat4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlStat3
        '
        Me.pnlStat3.Controls.Add(Me.lblVal3)
        Me.pnlStat3.Controls.Add(Me.lblStat3)
        Me.pnlStat3.Location = New System.Drawing.Point(189, 7)
        Me.pnlStat3.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlStat3.Name = "pnlStat3"
        Me.pnlStat3.Size = New System.Drawing.Size(73, 66)
        Me.pnlStat3.TabIndex = 8
        Me.pnlStat3.Visible = False
        '
        'lblVal3
        '
        Me.lblVal3.BackColor = System.Drawing.Color.CornflowerBlue
        Me.lblVal3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal3.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal3.ForeColor = System.Drawing.Color.White
        Me.lblVal3.Location = New System.Drawing.Point(-1, 38)
        Me.lblVal3.Name = "lblVal3"
        Me.lblVal3.Size = New System.Drawing.Size(72, 28)
        Me.lblVal3.TabIndex = 1
        Me.lblVal3.Text = "Label11"
        Me.lblVal3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStat3
        '
        Me.lblStat3.BackColor = System.Drawing.Color.MediumBlue
        Me.lblStat3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStat3.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblStat3.ForeColor = System.Drawing.Color.White
        Me.lblStat3.Location = New System.Drawing.Point(-2, 8)
        Me.lblStat3.Name = "lblStat3"
        Me.lblStat3.Size = New System.Drawing.Size(73, 16)
        Me.lblStat3.TabIndex = 0
        Me.lblStat3.Text = "Label3"
        Me.lblStat3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlStat2
        '
        Me.pnlStat2.Controls.Add(Me.lblVal2)
        Me.pnlStat2.Controls.Add(Me.lblStat2)
        Me.pnlStat2.Location = New System.Drawing.Point(116, 7)
        Me.pnlStat2.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlStat2.Name = "pnlStat2"
        Me.pnlStat2.Size = New System.Drawing.Size(73, 66)
        Me.pnlStat2.TabIndex = 2
        Me.pnlStat2.Visible = False
        '
        'lblVal2
        '
        Me.lblVal2.BackColor = System.Drawing.Color.CornflowerBlue
        Me.lblVal2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVal2.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblVal2.ForeColor = System.Drawing.Color.White
        Me.lblVal2.Location = New System.Drawing.Point(-1, 38)
        Me.lblVal2.Name = "lblVal2"
        Me.lblVal2.Size = New System.Drawing.Size(72, 28)
        Me.lblVal2.TabIndex = 1
        Me.lblVal2.Text = "Label10"
        Me.lblVal2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStat2
        '
        Me.lblStat2.BackColor = System.Drawing.Color.MediumBlue
        Me.lblStat2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStat2.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblStat2.ForeColor = System.Drawing.Color.White
        Me.lblStat2.Location = New System.Drawing.Point(-2, 8)
        Me.lblStat2.Name = "lblStat2"
        Me.lblStat2.Size = New System.Drawing.Size(73, 16)
        Me.lblStat2.TabIndex = 0
        Me.lblStat2.Text = "Label2"
        Me.lblStat2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlStat1
        '
        Me.pnlStat1.Controls.Add(Me.lblVal1)
        Me.pnlStat1.Controls.Add(Me.lblStat1)
        Me.pnlStat1.Location = New System.Drawing.Point(43, 7)
        Me.pnlStat1.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlStat1.Name = "pnlStat1"
        Me.pnlStat1.Size = New System.Drawing.Size(73, 66)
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
        Me.lblStat1.Size = New System.Drawing.Size(73, 16)
        Me.lblStat1.TabIndex = 0
        Me.lblStat1.Text = "Label1"
        Me.lblStat1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmsActions
        '
        Me.cmsActions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuChoose, Me.mnuClose})
        Me.cmsActions.Name = "ContextMenuStrip1"
        Me.cmsActions.Size = New System.Drawing.Size(197, 48)
        '
        'mnuChoose
        '
        Me.mnuChoose.Name = "mnuChoose"
        Me.mnuChoose.Size = New System.Drawing.Size(196, 22)
        Me.mnuChoose.Text = "Choose &Agent Stat Items"
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(196, 22)
        Me.mnuClose.Text = "&Close Agent Stat Window"
        '
        'ToolTip1
        '
        '
        'ToolTip2
        '
        '
        'ToolTip3
        '
        '
        'ToolTip4
        '
        '
        'ToolTip5
        '
        '
        'ToolTip6
        '
        '
        'ToolTip7
        '
        '
        'ToolTip8
        '
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgentWindowToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(5, 22)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(151, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'AgentWindowToolStripMenuItem1
        '
        Me.AgentWindowToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgentWindowToolStripMenuItem2, Me.OptionsToolStripMenuItem1, Me.DialToolStripMenuItem1, Me.AnswerToolStripMenuItem1, Me.RedialToolStripMenuItem1, Me.DisconnectToolStripMenuItem1, Me.HoldToolStripMenuItem1, Me.TransferToolStripMenuItem1, Me.ConferenceToolStripMenuItem1, Me.RequestAssistanceToolStripMenuItem1, Me.RecordToolStripMenuItem1, Me.DNDToolStripMenuItem1, Me.AutoAnswerToolStripMenuItem1, Me.WrapupToolStripMenuItem1, Me.mnuCallerInfo, Me.ExitToolStripMenuItem})
        Me.AgentWindowToolStripMenuItem1.Name = "AgentWindowToolStripMenuItem1"
        Me.AgentWindowToolStripMenuItem1.Size = New System.Drawing.Size(51, 20)
        Me.AgentWindowToolStripMenuItem1.Text = "Menu1"
        '
        'AgentWindowToolStripMenuItem2
        '
        Me.AgentWindowToolStripMenuItem2.Name = "AgentWindowToolStripMenuItem2"
        Me.AgentWindowToolStripMenuItem2.Size = New System.Drawing.Size(168, 22)
        Me.AgentWindowToolStripMenuItem2.Text = "Agent Window"
        '
        'OptionsToolStripMenuItem1
        '
        Me.OptionsToolStripMenuItem1.Name = "OptionsToolStripMenuItem1"
        Me.OptionsToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.OptionsToolStripMenuItem1.Text = "Options"
        '
        'DialToolStripMenuItem1
        '
        Me.DialToolStripMenuItem1.Name = "DialToolStripMenuItem1"
        Me.DialToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.DialToolStripMenuItem1.Text = "Dial"
        '
        'AnswerToolStripMenuItem1
        '
        Me.AnswerToolStripMenuItem1.Name = "AnswerToolStripMenuItem1"
        Me.AnswerToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.AnswerToolStripMenuItem1.Text = "Answer"
        '
        'RedialToolStripMenuItem1
        '
        Me.RedialToolStripMenuItem1.Name = "RedialToolStripMenuItem1"
        Me.RedialToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.RedialToolStripMenuItem1.Text = "Redial"
        '
        'DisconnectToolStripMenuItem1
        '
        Me.DisconnectToolStripMenuItem1.Name = "DisconnectToolStripMenuItem1"
        Me.DisconnectToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.DisconnectToolStripMenuItem1.Text = "Disconnect"
        '
        'HoldToolStripMenuItem1
        '
        Me.HoldToolStripMenuItem1.Name = "HoldToolStripMenuItem1"
        Me.HoldToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.HoldToolStripMenuItem1.Text = "Hold"
        '
        'TransferToolStripMenuItem1
        '
        Me.TransferToolStripMenuItem1.Name = "TransferToolStripMenuItem1"
        Me.TransferToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.TransferToolStripMenuItem1.Text = "Transfer"
        '
        'ConferenceToolStripMenuItem1
        '
        Me.ConferenceToolStripMenuItem1.Name = "ConferenceToolStripMenuItem1"
        Me.ConferenceToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.ConferenceToolStripMenuItem1.Text = "Conference"
        '
        'RequestAssistanceToolStripMenuItem1
        '
        Me.RequestAssistanceToolStripMenuItem1.Name = "RequestAssistanceToolStripMenuItem1"
        Me.RequestAssistanceToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.RequestAssistanceToolStripMenuItem1.Text = "Request Assistance"
        '
        'RecordToolStripMenuItem1
        '
        Me.RecordToolStripMenuItem1.Name = "RecordToolStripMenuItem1"
        Me.RecordToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.RecordToolStripMenuItem1.Text = "Record"
        '
        'DNDToolStripMenuItem1
        '
        Me.DNDToolStripMenuItem1.Name = "DNDToolStripMenuItem1"
        Me.DNDToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.DNDToolStripMenuItem1.Text = "DND"
        '
        'AutoAnswerToolStripMenuItem1
        '
        Me.AutoAnswerToolStripMenuItem1.Name = "AutoAnswerToolStripMenuItem1"
        Me.AutoAnswerToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.AutoAnswerToolStripMenuItem1.Text = "Auto Answer"
        '
        'WrapupToolStripMenuItem1
        '
        Me.WrapupToolStripMenuItem1.Name = "WrapupToolStripMenuItem1"
        Me.WrapupToolStripMenuItem1.Size = New System.Drawing.Size(168, 22)
        Me.WrapupToolStripMenuItem1.Text = "Wrapup"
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
        Me.btnLeft.Location = New System.Drawing.Point(1, -3)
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
        'frmAgtWallboard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Magenta
        Me.BackgroundImage = My.Resources.Resources.Wallboard_Banner1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(680, 92)
        Me.ControlBox = False
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.pnlWallboard)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(686, 98)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(686, 88)
        Me.Name = "frmAgtWallboard"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TransparencyKey = System.Drawing.Color.Magenta
        Me.pnlWallboard.ResumeLayout(False)
        Me.pnlStat8.ResumeLayout(False)
        Me.pnlStat7.ResumeLayout(False)
        Me.pnlStat6.ResumeLayout(False)
        Me.pnlStat5.ResumeLayout(False)
        Me.pnlStat4.ResumeLayout(False)
        Me.pnlStat3.ResumeLayout(False)
        Me.pnlStat2.ResumeLayout(False)
        Me.pnlStat1.ResumeLayout(False)
        Me.cmsActions.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlWallboard As System.Windows.Forms.Panel
    Friend WithEvents btnLeft As ixneVex.ImageButton
    Friend WithEvents btnRight As ixneVex.ImageButton
    Friend WithEvents pnlStat1 As System.Windows.Forms.Panel
    Friend WithEvents lblStat1 As System.Windows.Forms.Label
    Friend WithEvents cmsActions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuChoose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblVal1 As System.Windows.Forms.Label
    Friend WithEvents pnlStat2 As System.Windows.Forms.Panel
    Friend WithEvents lblVal2 As System.Windows.Forms.Label
    Friend WithEvents lblStat2 As System.Windows.Forms.Label
    Friend WithEvents pnlStat5 As System.Windows.Forms.Panel
    Friend WithEvents lblVal5 As System.Windows.Forms.Label
    Friend WithEvents lblStat5 As System.Windows.Forms.Label
    Friend WithEvents pnlStat4 As System.Windows.Forms.Panel
    Friend WithEvents lblVal4 As System.Windows.Forms.Label
    Friend WithEvents lblSTat4 As System.Windows.Forms.Label
    Friend WithEvents pnlStat3 As System.Windows.Forms.Panel
    Friend WithEvents lblVal3 As System.Windows.Forms.Label
    Friend WithEvents lblStat3 As System.Windows.Forms.Label
    Friend WithEvents pnlStat6 As System.Windows.Forms.Panel
    Friend WithEvents lblVal6 As System.Windows.Forms.Label
    Friend WithEvents lblStat6 As System.Windows.Forms.Label
    Friend WithEvents pnlStat8 As System.Windows.Forms.Panel
    Friend WithEvents lblVal8 As System.Windows.Forms.Label
    Friend WithEvents lblStat8 As System.Windows.Forms.Label
    Friend WithEvents pnlStat7 As System.Windows.Forms.Panel
    Friend WithEvents lblVal7 As System.Windows.Forms.Label
    Friend WithEvents lblStat7 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip3 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip4 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip5 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip6 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip7 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip8 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents AgentWindowToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgentWindowToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DialToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnswerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedialToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisconnectToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HoldToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransferToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConferenceToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RequestAssistanceToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecordToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DNDToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoAnswerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WrapupToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCallerInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
