<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMessage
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
        Me.mlbMessage = New ixneVex.MarqueeLabel
        Me.lnkAbandon = New System.Windows.Forms.LinkLabel
        Me.lnkCallback = New System.Windows.Forms.LinkLabel
        Me.cmsActions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCallLog = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem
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
        Me.cmsActions.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mlbMessage
        '
        Me.mlbMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.mlbMessage.AnimateOnStart = True
        Me.mlbMessage.BackColor = System.Drawing.Color.Transparent
        Me.mlbMessage.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.mlbMessage.ForeColor = System.Drawing.Color.DarkBlue
        Me.mlbMessage.Location = New System.Drawing.Point(8, 6)
        Me.mlbMessage.Name = "mlbMessage"
        Me.mlbMessage.Revolutions = 100
        Me.mlbMessage.ScrollSpeed = 2
        Me.mlbMessage.Size = New System.Drawing.Size(664, 22)
        Me.mlbMessage.TabIndex = 0
        Me.mlbMessage.Text = ""
        '
        'lnkAbandon
        '
        Me.lnkAbandon.BackColor = System.Drawing.Color.Transparent
        Me.lnkAbandon.Location = New System.Drawing.Point(8, 32)
        Me.lnkAbandon.Name = "lnkAbandon"
        Me.lnkAbandon.Size = New System.Drawing.Size(200, 16)
        Me.lnkAbandon.TabIndex = 1
        Me.lnkAbandon.TabStop = True
        Me.lnkAbandon.Text = "Abandoned Calls: 0"
        '
        'lnkCallback
        '
        Me.lnkCallback.BackColor = System.Drawing.Color.Transparent
        Me.lnkCallback.Location = New System.Drawing.Point(220, 32)
        Me.lnkCallback.Name = "lnkCallback"
        Me.lnkCallback.Size = New System.Drawing.Size(200, 16)
        Me.lnkCallback.TabIndex = 2
        Me.lnkCallback.TabStop = True
        Me.lnkCallback.Text = "Callback Requests: 0"
        '
        'cmsActions
        '
        Me.cmsActions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCallLog, Me.ToolStripSeparator1, Me.mnuClose})
        Me.cmsActions.Name = "cmsActions"
        Me.cmsActions.Size = New System.Drawing.Size(190, 54)
        '
        'mnuCallLog
        '
        Me.mnuCallLog.Name = "mnuCallLog"
        Me.mnuCallLog.Size = New System.Drawing.Size(189, 22)
        Me.mnuCallLog.Text = "Call &Log..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(186, 6)
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(189, 22)
        Me.mnuClose.Text = "&Close"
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
        'frmMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Message_Banner
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(680, 54)
        Me.ContextMenuStrip = Me.cmsActions
        Me.ControlBox = False
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.lnkCallback)
        Me.Controls.Add(Me.lnkAbandon)
        Me.Controls.Add(Me.mlbMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMessage"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.cmsActions.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mlbMessage As ixneVex.MarqueeLabel
    Friend WithEvents lnkAbandon As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkCallback As System.Windows.Forms.LinkLabel
    Friend WithEvents cmsActions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCallLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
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
