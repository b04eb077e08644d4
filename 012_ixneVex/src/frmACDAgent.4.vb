' Handles menu and title-bar events for the agent toolbar form. It toggles the split-stat
' wallboard window and re-shows and stacks its companion windows, switches the lock-state menu
' group, and turns do-not-disturb and auto-answer on and off. It also lets the user drag the
' borderless form by its title area. Each toggle exists as a pair of menu items (an mnu item and a
' ToolStripMenuItem twin), and handlers copy the clicked item's Checked value to its twin so both
' menus agree. Form-level fields such as bWallBoard, bDND, bUserDND, bMax, blnDragging and
' pntX/pntY carry state between events. A drag only works if MouseDown has stored the cursor
' offset before MouseMove reads it.
#Region "Imports"

Imports System.Data.OleDb
Imports System.Threading
Imports System.Collections.Generic
Imports System.Net.Mail
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

#End Region

#Region "Main"

Partial Friend Class frmACDAgent
    Inherits System.Windows.Forms.Form

#Region "Menu Events"

#Region "View Menu"

    ''' <summary>
    ''' Shared by both wallboard menu items. Windows are stacked below the main form: the wallboard
    ''' goes under the message ticker, favorites list or split list (the first one checked, in that
    ''' order), or else under the form itself. The agent stats window is shifted by the wallboard
    ''' height minus 1 to make room or close the gap.
    ''' </summary>
    Private Sub mnuWallboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWallboard.Click, ToolStripMenuItem9.Click
        Dim sMeName As String
        Dim frmAgt As frmAgtWallboard

        ' The sender's Name tells which twin was clicked, so its Checked value is copied to the
        ' other before anything else reads mnuWallboard.Checked.
        sMeName = CType(sender, ToolStripMenuItem).Name
        If sMeName = "mnuWallboard" Then
            ToolStripMenuItem9.Checked = mnuWallboard.Checked
        ElseIf sMeName = "ToolStripMenuItem9" Then
            mnuWallboard.Checked = ToolStripMenuItem9.Checked
        End If
        ' bWallBoard mirrors the menu state and is reset below if showing is refused.
        bWallBoard = mnuWallboard.Checked
        ' When no wallboard window exists, only the menu state and bWallBoard change; no window is
        ' moved or shown.
        If childFrmWB IsNot Nothing Then
            If mnuWallboard.Checked = False Then
                CType(childFrmWB, Form).Hide()
                ' Moves agent stats up by the same wallboard height minus 1 that the show path
                ' adds below, so a hide/show pair leaves it where it started. Example: wallboard
                ' Height 120 moves it up 119 pixels.
                If mnuAgtStat.Checked = True And bAgtStatFlag Then
                    frmAgt = CType(childFrmAgtStats, frmAgtWallboard)
                    frmAgt.Top = frmAgt.Top - (CType(childFrmWB, frmWallboard).Height - 1)
                End If
            Else
                ' With zero wallboard items there is nothing to display. The code warns, unchecks
                ' both menu items, resets bWallBoard and leaves before any window is positioned.
                If nWBItems = 0 Then
                    ' IsPopVisible picks the message style: while a popup is visible the box is
                    ' made SystemModal so it is not hidden behind it. The same pattern repeats for
                    ' every message in this form.
                    If IsPopVisible() = False Then
                        'shell on top of popup
                        MsgBox("No Items Selected to be displayed in the Split Stat window!", MsgBoxStyle.Exclamation)
                    Else
                        MsgBox("No Items Selected to be displayed in the Split Stat window!", MsgBoxStyle.Exclamation Or MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal)
                    End If
                    mnuWallboard.Checked = False
                    ToolStripMenuItem9.Checked = False
                    bWallBoard = mnuWallboard.Checked
                    Exit Sub
                End If
                'make the toolbar window visible and then show others.
                If Me.Visible = False Then
                    Me.Visible = True
                    'show others if they are checked
                    If mnuFavorites.Checked = True Then
                        If childFrmFavList IsNot Nothing Then
                            ' Each companion Show is wrapped separately, so a failure is reported
                            ' and logged and the remaining windows are still shown.
                            Try
                                CType(childFrmFavList, frmFavoritesList).Show()
                            Catch ex As Exception
                                If IsPopVisible() = False Then
                                    'shell on top of popup
                                    MsgBox("Failed to show Favorite List window!", MsgBoxStyle.Exclamation)
                                Else
                                    MsgBox("Failed to show Favorite List window!", MsgBoxStyle.Exclamation Or MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal)
                                End If
                                Log(5, 1, "ERR", "", "", "", 0, "frmFavList.show: " & ex.ToString)
                            End Try
                        End If
                    End If
                    If mnuSplits.Checked = True Then
                        If childFrmSplitList IsNot Nothing Then
                            Try
                                CType(childFrmSplitList, frmSplitList).Show()
                            Catch ex As Exception
                                If IsPopVisible() = False Then
                                    'shell on top of popup
                                    MsgBox("Failed to show SplitList window!", MsgBoxStyle.Exclamation)
                                Else
                                    MsgBox("Failed to show SplitList window!", MsgBoxStyle.Exclamation Or MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal)
                                End If
                                Log(5, 1, "ERR", "", "", "", 0, "frmSplitList.show: " & ex.ToString)
                            End Try
                        End If
                    End If
                    If mnuMessage.Checked = True Then
                        If childFrmMsgTicker IsNot Nothing Then
                            Try
                                CType(childFrmMsgTicker, frmMessage).Show()
                            Catch ex As Exception
                                If IsPopVisible() = False Then
                                    'shell on top of popup
                                    MsgBox("Failed to show Message window!", MsgBoxStyle.Exclamation)
                                Else
                                    MsgBox("Failed to show Message window!", MsgBoxStyle.Exclamation Or MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal)
                                End If
                                Log(5, 1, "ERR", "", "", "", 0, "frmMessage.show: " & ex.ToString)
                            End Try
                        End If
                    End If
                    If mnuAgtStat.Checked = True And bAgtStatFlag Then
                        If childFrmAgtStats IsNot Nothing Then
                            ' The agent stats child is also checked for IsDisposed before use, not
                            ' only for Nothing.
                            If childFrmAgtStats.IsDisposed = False Then
                                Try
                                    CType(childFrmAgtStats, frmAgtWallboard).Show()
                                Catch ex As Exception
                                    If IsPopVisible() = False Then
                                        'shell on top of popup
                                        MsgBox("Failed to show Agent Stat window!", MsgBoxStyle.Exclamation)
                                    Else
                                        MsgBox("Failed to show Agent Stat window!", MsgBoxStyle.Exclamation Or MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal)
                                    End If
                                    Log(5, 1, "ERR", "", "", "", 0, "frmMessage.show: " & ex.ToString)
                                End Try
                            End If
                        End If
                    End If
                End If
                'set the location of the wallboard, and then display it.
                CType(childFrmWB, frmWallboard).Left = Me.Location.X
                ' Each stacked window overlaps the one above by one pixel (Top + Height - 1); the
                ' main form case uses - 2. Example: ticker Top 200, Height 50 gives wallboard Top
                ' 249.
                If mnuMessage.Checked = True Then
                    CType(childFrmWB, frmWallboard).Top = CType(childFrmMsgTicker, frmMessage).Top + CType(childFrmMsgTicker, frmMessage).Height - 1
                ElseIf mnuFavorites.Checked = True Then
                    CType(childFrmWB, frmWallboard).Top = CType(childFrmFavList, frmFavoritesList).Top + CType(childFrmFavList, frmFavoritesList).Height - 1
                ElseIf mnuSplits.Checked = True Then
                    CType(childFrmWB, frmWallboard).Top = CType(childFrmSplitList, frmSplitList).Top + CType(childFrmSplitList, frmSplitList).Height - 1
                Else
                    CType(childFrmWB, frmWallboard).Top = Me.Location.Y + Me.Height - 2
                End If
                ' A failed Show is reported and logged instead of propagating out of the click
                ' handler.
                Try
                    CType(childFrmWB, frmWallboard).Show()
                Catch ex As Exception
                    If IsPopVisible() = False Then
                        'shell on top of popup
                        MsgBox("Failed to show Split Stat window!", MsgBoxStyle.Exclamation)
                    Else
                        MsgBox("Failed to show Split Stat window!", MsgBoxStyle.Exclamation Or MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal)
                    End If
                    Log(5, 1, "ERR", "", "", "", 0, "frmWB.show: " & ex.ToString)
                End Try
            End If
            ' Runs only when the wallboard ended up checked, pushing agent stats down below the
            ' wallboard by Height - 1; this mirrors the upward shift on the hide path.
            If mnuWallboard.Checked = True And mnuAgtStat.Checked = True And bAgtStatFlag Then
                frmAgt = CType(childFrmAgtStats, frmAgtWallboard)
                frmAgt.Top = frmAgt.Top + (CType(childFrmWB, frmWallboard).Height - 1)
            End If
        End If
        ' Focus returns to the main form whichever branch ran, including when no wallboard window
        ' exists.
        Me.Focus()

    End Sub

#End Region ' View Menu

#Region "Lock Unlock Submenu"

    ''' <summary>
    ''' The lock submenu acts as a hand-kept radio group: each handler sets every item's Checked
    ''' explicitly. Unlock also re-enables the dial menu item and toolbar button and restores the
    ''' button tooltip.
    ''' </summary>
    Private Sub mnuUnlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnlock.Click, ToolStripMenuItem25.Click
        lblStatusLockState.Text = objRes.LoadString(1592)
        mnuDial.Enabled = True
        tbtDial.Enabled = True
        tbtDial.ToolTipText = objRes.LoadString(1612)
        tbtDial.AutoToolTip = True
        mnuUnlock.Checked = True
        mnuLock.Checked = False
        mnuOutLock.Checked = False
        mnuStnLock.Checked = False
    End Sub

    ''' <summary>
    ''' Checks both mnuOutLock and mnuStnLock and leaves dial enablement and tooltip as they were.
    ''' </summary>
    Private Sub mnuOutLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOutLock.Click, ToolStripMenuItem26.Click
        lblStatusLockState.Text = objRes.LoadString(1598)
        mnuUnlock.Checked = False
        mnuLock.Checked = False
        mnuOutLock.Checked = True
        mnuStnLock.Checked = True
    End Sub

    ''' <summary>
    ''' Full lock disables dialing from both the menu and the toolbar and clears the tooltip so a
    ''' disabled button shows no hint.
    ''' </summary>
    Private Sub mnuLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLock.Click, ToolStripMenuItem27.Click
        lblStatusLockState.Text = objRes.LoadString(1599)
        mnuDial.Enabled = False
        tbtDial.Enabled = False
        tbtDial.ToolTipText = ""
        tbtDial.AutoToolTip = False
        mnuUnlock.Checked = False
        mnuLock.Checked = True
        mnuOutLock.Checked = False
        mnuStnLock.Checked = True
    End Sub

#End Region ' lock unlock submenu

#Region "DND Menu"

    ''' <summary>
    ''' Turns do-not-disturb on with CtiDND(-1) or off with CtiDND(0) on the AxSCall1 control. The
    ''' flags and status label are set optimistically, then rolled back when LastReturnValue is
    ''' nonzero. Example: enabling with a return of 5 shows CtiErrorMessage and leaves mnuDND
    ''' unchecked, bDND and bUserDND False, and the label grey.
    ''' </summary>
    Private Sub mnuDND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDND.Click, ToolStripMenuItem28.Click
        Dim sMeName As String
        Dim lReturn As Long

        ' Syncs the twin items before mnuDND.Checked decides which direction to switch.
        sMeName = CType(sender, ToolStripMenuItem).Name
        If sMeName = "mnuDND" Then
            ToolStripMenuItem28.Checked = mnuDND.Checked
        ElseIf sMeName = "ToolStripMenuItem28" Then
            mnuDND.Checked = ToolStripMenuItem28.Checked
        End If
        If mnuDND.Checked = True Then
            AxSCall1.CtiDND(-1)
            ' A nonzero LastReturnValue is treated as failure of the CtiDND call.
            lReturn = AxSCall1.LastReturnValue
            ' ControlText marks DND active on the status bar and GrayText marks it inactive,
            ' matching bDND.
            lblStatusDND.ForeColor = SystemColors.ControlText
            bDND = True
            bUserDND = True
            ShowLastErrorMsg("CtiDND", "", False, False, True, True, False)
            If lReturn <> 0 Then
                If IsPopVisible() = False Then
                    'shell on top of popup
                    MsgBox(AxSCall1.CtiErrorMessage)
                Else
                    MsgBox(AxSCall1.CtiErrorMessage, MsgBoxStyle.SystemModal)
                End If
                mnuDND.Checked = False
                bDND = False
                bUserDND = False
                lblStatusDND.ForeColor = SystemColors.GrayText
            End If
        Else
            ' Switching off follows the same optimistic set and rollback, here restoring the on
            ' state if the call fails.
            AxSCall1.CtiDND(0)
            ShowLastErrorMsg("CtiDND", "", False, False, True, True, False)
            lReturn = AxSCall1.LastReturnValue
            bDND = False
            bUserDND = False
            lblStatusDND.ForeColor = SystemColors.GrayText
            If lReturn <> 0 Then
                If IsPopVisible() = False Then
                    'shell on top of popup
                    MsgBox(AxSCall1.CtiErrorMessage)
                Else
                    MsgBox(AxSCall1.CtiErrorMessage, MsgBoxStyle.SystemModal)
                End If
                mnuDND.Checked = True
                bDND = True
                bUserDND = True
                lblStatusDND.ForeColor = SystemColors.ControlText
            End If
        End If
        ' This message call runs after either direction and after any rollback.
        ShowLastErrorMsg(objRes.LoadString(1593), "", False, True, False, True, False)

    End Sub

    'HotKey runs a different function if attempting to turn DND on
    Friend Sub subDND(ByVal sender As Object)
        ' Called by the hotkey path instead of a menu click, so it flips mnuDND itself and copies
        ' the result to the twin. Each rollback below also resets the twin so both menus show the
        ' outcome.
        Dim lReturn As Long

        If mnuDND.Checked = True Then
            mnuDND.Checked = False
        Else
            mnuDND.Checked = True
        End If
        ToolStripMenuItem28.Checked = mnuDND.Checked
        If mnuDND.Checked = True Then
            AxSCall1.CtiDND(-1)
            lReturn = AxSCall1.LastReturnValue
            lblStatusDND.ForeColor = SystemColors.ControlText
            bDND = True
            bUserDND = True
            ShowLastErrorMsg("CtiDND", "", False, False, True, True, False)
            If lReturn <> 0 Then
                If IsPopVisible() = False Then
                    'shell on top of popup
                    MsgBox(AxSCall1.CtiErrorMessage)
                Else
                    MsgBox(AxSCall1.CtiErrorMessage, MsgBoxStyle.SystemModal)
                End If
                mnuDND.Checked = False
                ToolStripMenuItem28.Checked = mnuDND.Checked
                bDND = False
                bUserDND = False
                lblStatusDND.ForeColor = SystemColors.GrayText
            End If
        Else
            AxSCall1.CtiDND(0)
            ShowLastErrorMsg("CtiDND", "", False, False, True, True, False)
            lReturn = AxSCall1.LastReturnValue
            bDND = False
            bUserDND = False
            lblStatusDND.ForeColor = SystemColors.GrayText
            If lReturn <> 0 Then
                If IsPopVisible() = False Then
                    'shell on top of popup
                    MsgBox(AxSCall1.CtiErrorMessage)
                Else
                    MsgBox(AxSCall1.CtiErrorMessage, MsgBoxStyle.SystemModal)
                End If
                mnuDND.Checked = True
                ToolStripMenuItem28.Checked = mnuDND.Checked
                bDND = True
                bUserDND = True
                lblStatusDND.ForeColor = SystemColors.ControlText
            End If
        End If
        ShowLastErrorMsg(objRes.LoadString(1593), "", False, True, False, True, False)

    End Sub

#End Region ' DND hotkey

#Region "AutoAnswer Menu"

    ''' <summary>
    ''' Syncs the twin auto-answer items, then passes the resulting state to AutoAnswerMenuClick,
    ''' which does the actual switching.
    ''' </summary>
    Private Sub mnuAutoAns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoAns.Click, ToolStripMenuItem29.Click
        Dim sMeName As String

        sMeName = CType(sender, ToolStripMenuItem).Name
        If sMeName = "mnuAutoAns" Then
            ToolStripMenuItem29.Checked = mnuAutoAns.Checked
        ElseIf sMeName = "ToolStripMenuItem29" Then
            mnuAutoAns.Checked = ToolStripMenuItem29.Checked
        End If
        AutoAnswerMenuClick(mnuAutoAns.Checked)
    End Sub

    ''' <summary>
    ''' Non-click entry point: flips the checked state itself, syncs the twin, then uses the same
    ''' AutoAnswerMenuClick path as the menu.
    ''' </summary>
    Friend Sub AutoAns(ByVal sender As Object)
        If mnuAutoAns.Checked = True Then
            mnuAutoAns.Checked = False
        Else
            mnuAutoAns.Checked = True
        End If
        ToolStripMenuItem29.Checked = mnuAutoAns.Checked
        AutoAnswerMenuClick(mnuAutoAns.Checked)
    End Sub

#End Region ' autoanswer menu


#Region "Held Calls Menu"
    ''' <summary>
    ''' Any of the eight held-call items hides itself when clicked. sender is typed Object, so
    ''' Visible is resolved by late binding at run time.
    ''' </summary>
    Private Sub mnuHeldCall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHeldCall1.Click, mnuHeldCall2.Click, mnuHeldCall3.Click, mnuHeldCall4.Click, mnuHeldCall5.Click, mnuHeldCall6.Click, mnuHeldCall7.Click, mnuHeldCall8.Click
        sender.Visible = False
    End Sub
#End Region


#End Region ' menu events

#Region "Move Form Event for Title Bar"

    ''' <summary>
    ''' Close only hides: the main form and each visible child are hidden and nothing is disposed,
    ''' so they can be shown again later. Children that are Nothing, and a disposed agent stats
    ''' form, are skipped.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()


        If childFrmFavList IsNot Nothing Then
            If CType(childFrmFavList, frmFavoritesList).Visible Then
                CType(childFrmFavList, frmFavoritesList).Hide()
            End If
        End If
        If childFrmSplitList IsNot Nothing Then
            If CType(childFrmSplitList, frmSplitList).Visible Then
                CType(childFrmSplitList, frmSplitList).Hide()
            End If
        End If
        If childFrmWB IsNot Nothing Then
            If CType(childFrmWB, frmWallboard).Visible Then
                CType(childFrmWB, frmWallboard).Hide()
            End If
        End If
        If childFrmMsgTicker IsNot Nothing Then
            If CType(childFrmMsgTicker, frmMessage).Visible Then
                CType(childFrmMsgTicker, frmMessage).Hide()
            End If
        End If
        If childFrmAgtStats IsNot Nothing Then
            If childFrmAgtStats.IsDisposed = False Then
                If CType(childFrmAgtStats, frmAgtWallboard).Visible Then
                    CType(childFrmAgtStats, frmAgtWallboard).Hide()
                End If
            End If
        End If
        ' Unchecked so the menu reflects that the main window is now hidden.
        MainWindowToolStripMenuItem.Checked = False
    End Sub

    Private Sub btnMinimize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinimize.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' bMax toggles between two states. Entering it moves the form to startPos and swaps in the
    ''' restore images; leaving it only swaps back to the maximize images and does not move the
    ''' form.
    ''' </summary>
    Private Sub btnMaximize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaximize.Click

        If bMax = False Then
            Me.Location = startPos
            btnMaximize.BackgroundImage = My.Resources.Restore_Enabled
            btnMaximize.HoverBackground = My.Resources.Restore_Enabled_Hover
            btnMaximize.PressedBackground = My.Resources.Restore_Enabled_Pressed
            btnMaximize.DisabledBackground = My.Resources.Restore_Disabled
            bMax = True
        Else
            btnMaximize.BackgroundImage = My.Resources.Maximize_Enabled
            btnMaximize.HoverBackground = My.Resources.Maximize_Enabled_Hover
            btnMaximize.PressedBackground = My.Resources.Maximize_Enabled_Pressed
            btnMaximize.DisabledBackground = My.Resources.Maximize_Disabled
            bMax = False
        End If
    End Sub


    ''' <summary>
    ''' Records the cursor's offset from the form's top-left in screen coordinates. Example: cursor
    ''' (500,300) and form at (420,280) give pntX 80, pntY 20. Any exception is reported only
    ''' through the False return.
    ''' </summary>
    Private Function StoreLocation() As Boolean
        Const PROCNAME As String = "frmACDAgent:StoreLocation"
        'store location in a dirty manner
        Try
            pntX = MousePosition.X - Me.Location.X
            pntY = MousePosition.Y - Me.Location.Y

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Places the form so the grabbed point stays under the cursor by subtracting the stored offset
    ''' from the current screen position. Continuing the example, cursor (600,350) moves the form to
    ''' (520,330). It uses MousePosition rather than e.Location, so the result does not depend on
    ''' which control raised the event. Only the left button moves the form.
    ''' </summary>
    Private Function UpdateLocation(ByVal e As MouseEventArgs) As Boolean
        Const PROCNAME As String = "frmACDAgent:UpdateLocation"
        'move window if form is moved...
        Try
            If e.Button = MouseButtons.Left Then
                pntLocation = MousePosition
                pntLocation.X = (pntLocation.X - pntX)
                pntLocation.Y = (pntLocation.Y - pntY)
                Me.Location = pntLocation
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Title bar, title label and system button each use the same three handlers: MouseDown stores
    ''' the offset and starts dragging, MouseMove moves the form while blnDragging is set, and
    ''' MouseUp stops it.
    ''' </summary>
    Private Sub picTitleBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseDown

        Const PROCNAME As String = "frmACDAgent:picTitleBar_MouseDown"

        Try

            Call StoreLocation()
            ' Set after the offset is stored, so MouseMove never applies an offset from an earlier
            ' drag.
            blnDragging = True

        Catch ex As Exception

            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Clearing the flag ends the drag; later moves without a new MouseDown do nothing.
    ''' </summary>
    Private Sub picTitleBar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseUp
        blnDragging = False
    End Sub

    Private Sub picTitleBar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseMove

        Const PROCNAME As String = "frmACDAgent:picTitleBar_MouseMove"

        Try
            ' Moves only while a drag that started on this control, or another title control, is
            ' active.
            If blnDragging Then Call UpdateLocation(e)
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the title label start a drag, so clicking on the text moves the form like the bare
    ''' title bar.
    ''' </summary>
    Private Sub lblTitle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown
        Const PROCNAME As String = "frmACDAgent:picTitleBar_MouseDown"

        Try
            Call StoreLocation()
            blnDragging = True
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub lblTitle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseUp
        ' Ends a drag begun on the label.
        blnDragging = False
    End Sub

    Private Sub lblTitle_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseMove
        Const PROCNAME As String = "frmACDAgent:picTitleBar_MouseMove"

        Try
            If blnDragging Then Call UpdateLocation(e)
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The system button also starts a drag, so the whole title strip can be used to move the form.
    ''' </summary>
    Private Sub btnSystem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseDown
        Const PROCNAME As String = "frmACDAgent:picTitleBar_MouseDown"

        Try
            Call StoreLocation()
            blnDragging = True
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub btnSystem_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseUp
        ' Ends a drag begun on the system button.
        blnDragging = False
    End Sub

    Private Sub btnSystem_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseMove
        Const PROCNAME As String = "frmACDAgent:picTitleBar_MouseMove"

        Try
            ' Same move logic as the title bar, driven by the shared blnDragging flag and offset.
            If blnDragging Then Call UpdateLocation(e)
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub


#End Region ' move form

End Class

#End Region
