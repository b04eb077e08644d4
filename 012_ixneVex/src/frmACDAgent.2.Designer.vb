Partial Class frmACDAgent
	Inherits System.Windows.Forms.Form

    Friend WithEvents mnuMain As FocusMenuStrip
    Friend WithEvents btnSystem As System.Windows.Forms.PictureBox
    Friend WithEvents picTitleBar As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents strStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents strAgent As MyToolStrip
    Friend WithEvents strCall As MyToolStrip
    Friend WithEvents stcToolbars As System.Windows.Forms.ToolStripContainer
    Friend WithEvents lblGrille1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents lblGrille3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tbtDial As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtAnswer As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtRelease As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAgentControl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCallControl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepCallSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbtHold As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtTransfer As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtConference As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblGrille4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents sepAgtSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbtCallRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtReq As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblGrille2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tbtStatus As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtLogin As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtLoginSpec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtStatusSpec As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnMinimize As ImageButton
    Friend WithEvents btnMaximize As ImageButton
    Friend WithEvents btnClose As ImageButton
    Friend WithEvents lblStatusLogin As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLogin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFavorites As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWallboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMessage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSplits As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAlwaysOnTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToggleWrapup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAnswer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisconnect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRedial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHold As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTransfer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConference As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPassword As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStnLock As System.Windows.Forms.ToolStripMenuItem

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

    Friend WithEvents AgentWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EndWrapUpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem24 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem26 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem27 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem31 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem45 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem46 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsCall As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cbtAnswer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbtRelease As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbtHold As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbtPickup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbtTransfer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblCall1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblCall2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblCall3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblCall4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblCall5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblCall6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblCall7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblCall8 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents AutoLogDelTimer As System.Windows.Forms.Timer
    Friend WithEvents TopToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents BottomToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents LeftToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents RightToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents ContentPanel As System.Windows.Forms.ToolStripContentPanel
End Class
