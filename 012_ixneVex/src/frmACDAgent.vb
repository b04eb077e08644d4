' Declares the form's controls as Friend WithEvents fields of a partial Form class: menu items, a
' toolbar button, a taskbar notify icon, status-bar labels and two context menus. Because each
' field is WithEvents, any method of the class can handle its events through a Handles clause.
' Reassigning a field moves those handlers to the new object. Option Strict Off allows late
' binding and implicit narrowing conversions throughout the file.
Option Strict Off
Option Explicit On

Partial Class frmACDAgent
	Inherits System.Windows.Forms.Form
	
	
    ''' <summary>
    ''' Friend scope lets any code in the same assembly reach these controls directly. Until a field
    ''' is assigned it holds Nothing, and Handles clauses tied to it are not attached to anything.
    ''' </summary>
    Friend WithEvents mnuUnlock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOutLock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDND As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoAns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbtWrapup As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' A NotifyIcon appears in the taskbar notification area only once its Icon is set and Visible
    ''' is True.
    ''' </summary>
    Friend WithEvents nicTaskbar As System.Windows.Forms.NotifyIcon
    Friend WithEvents DevelopmentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewMessageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewAbandonedCallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewCallbackRequestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblStatusDND As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblStatusAutoAnswer As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblStatusLockState As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuBreak As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ContextMenuStrip appears only when its Show method is called or when it is set as a
    ''' control's ContextMenuStrip property.
    ''' </summary>
    Friend WithEvents cmsHeld As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' The eight numbered held-call items are separate fields rather than an array, so code that
    ''' updates all of them must name each one.
    ''' </summary>
    Friend WithEvents mnuHeldCall1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHeldCall2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHeldCall3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHeldCall4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHeldCall5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHeldCall6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHeldCall7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHeldCall8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHoldCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewCallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsAgent As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ToolStripMenuItem8 is declared above, next to mnuHoldCancel, which is why this numbered run
    ''' skips from 7 to 9.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A separator raises no Click of its own; WithEvents on it still allows handlers for its other
    ''' events.
    ''' </summary>
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripMenuItem
End Class
