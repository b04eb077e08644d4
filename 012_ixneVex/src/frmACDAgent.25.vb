' Handles menu and tray-icon events on the main agent form that show, hide and stack the agent
' statistics window and its sibling child windows, toggle the caller information popup, and reset
' a consult-failure flag. The handlers share the paired menu items' Checked states, the flags
' bAgtStat, bSplitStatFlag and bAgtStatFlag, and the child form references. When the main form is
' hidden, the other enabled child windows are shown before the agent stats window is positioned
' and shown. Failures to show a window raise a message box, made system-modal while IsPopVisible
' returns True, and are logged as errors.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmACDAgent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Two menu items drive one setting. Whichever item raised the event copies its Checked value
    ''' to its twin, so both items always agree before bAgtStat is read from mnuAgtStat.
    ''' </summary>
    Private Sub mnuAgtStat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAgtStat.Click, ToolStripMenuItem32.Click
        If CType(sender, System.Windows.Forms.ToolStripMenuItem).Name = "mnuAgtStat" Then
            ToolStripMenuItem32.Checked = mnuAgtStat.Checked

        ElseIf CType(sender, System.Windows.Forms.ToolStripMenuItem).Name = "ToolStripMenuItem32" Then
            mnuAgtStat.Checked = ToolStripMenuItem32.Checked

        End If

        bAgtStat = mnuAgtStat.Checked

        ' When the agent stats form reference is Nothing, only the flag changes and no window is
        ' shown or hidden.
        If Not childFrmAgtStats Is Nothing Then ' agent stat enbled by user
            If Not mnuAgtStat.Checked Then
                CType(childFrmAgtStats, System.Windows.Forms.Form).Hide()
            Else
                ' With zero stat items selected, the window is never shown. Both menu items and
                ' bAgtStat are reverted to unchecked, and Exit Sub also skips the final Me.Focus
                ' call.
                If nAgtStatItems = 0 Then
                    ' IsPopVisible only decides whether SystemModal is added, so the warning stays
                    ' on top while the screen pop is showing.
                    If Not IsPopVisible() Then
                        MsgBox("No Items Selected to be displayed in the Agent Stat window!", MsgBoxStyle.Exclamation)
                    Else
                        MsgBox("No Items Selected to be displayed in the Agent Stat window!", _
                               MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                    End If
                    mnuAgtStat.Checked = False
                    ToolStripMenuItem32.Checked = False
                    bAgtStat = mnuAgtStat.Checked
                    Exit Sub
                End If

                ' If the main form is hidden, it is made visible first, and each enabled child
                ' window is re-shown with it. Each Show is wrapped so that one failing window does
                ' not stop the others.
                If Not Me.Visible Then
                    Me.Visible = True

                    If mnuFavorites.Checked = True AndAlso Not childFrmFavList Is Nothing Then
                        Try : CType(childFrmFavList, frmFavoritesList).Show()
                        Catch er As Exception
                            If Not IsPopVisible() Then
                                MsgBox("Failed to show Favorite List window!", MsgBoxStyle.Exclamation)
                            Else
                                MsgBox("Failed to show Favorite List window!", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                            End If
                            Log(eLogType.ERR, eLogTab.ERR, "ERR", "", "", "", 0, "frmFavList.show: " & er.ToString)
                        End Try
                    End If

                    ' Here the split list needs only its menu item; bSplitStatFlag gates just the wallboard below.
                    If mnuSplits.Checked AndAlso Not childFrmSplitList Is Nothing Then
                        Try : CType(childFrmSplitList, frmSplitList).Show()
                        Catch er As Exception
                            If Not IsPopVisible() Then
                                MsgBox("Failed to show SplitList window!", MsgBoxStyle.Exclamation)
                            Else
                                MsgBox("Failed to show SplitList window!", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                            End If
                            Log(eLogType.ERR, eLogTab.ERR, "ERR", "", "", "", 0, "frmSplitList.show: " & er.ToString)
                        End Try
                    End If

                    If mnuMessage.Checked = True AndAlso Not childFrmMsgTicker Is Nothing Then
                        Try : CType(childFrmMsgTicker, frmMessage).Show()
                        Catch er As Exception
                            If Not IsPopVisible() Then
                                MsgBox("Failed to show Message window!", MsgBoxStyle.Exclamation)
                            Else
                                MsgBox("Failed to show Message window!", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                            End If
                            Log(eLogType.ERR, eLogTab.ERR, "ERR", "", "", "", 0, "frmMessage.show: " & er.ToString)
                        End Try
                    End If

                    ' Unlike the other child windows, the wallboard needs both its menu item and
                    ' bSplitStatFlag to be set.
                    If mnuWallboard.Checked And bSplitStatFlag AndAlso Not childFrmWB Is Nothing Then
                        Try : CType(childFrmWB, frmWallboard).Show()
                        Catch er As Exception
                            If Not IsPopVisible() Then
                                MsgBox("Failed to show Split Stat window!", MsgBoxStyle.Exclamation)
                            Else
                                MsgBox("Failed to show Split Stat window!", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                            End If
                            Log(eLogType.ERR, eLogTab.ERR, "ERR", "", "", "", 0, "frmMessage.show: " & er.ToString)
                        End Try
                    End If
                End If

                ' The stats window is aligned to the main form's left edge. Its top overlaps by
                ' one pixel the first window found in the order wallboard, message, favorites,
                ' splits, which is not the order they were shown in. With none enabled it sits
                ' under the main form; for example, Y=100 and Height=300 give Top=398.
                CType(childFrmAgtStats, frmAgtWallboard).Left = Me.Location.X
                If mnuWallboard.Checked And bSplitStatFlag Then
                    CType(childFrmAgtStats, frmAgtWallboard).Top = CType(childFrmWB, frmWallboard).Bottom - 1
                ElseIf mnuMessage.Checked Then
                    CType(childFrmAgtStats, frmAgtWallboard).Top = CType(childFrmMsgTicker, frmMessage).Bottom - 1
                ElseIf mnuFavorites.Checked Then
                    CType(childFrmAgtStats, frmAgtWallboard).Top = (CType(childFrmFavList, frmFavoritesList).Bottom - 1)
                ElseIf mnuSplits.Checked Then
                    CType(childFrmAgtStats, frmAgtWallboard).Top = (CType(childFrmSplitList, frmSplitList).Bottom - 1)
                Else
                    CType(childFrmAgtStats, frmAgtWallboard).Top = Me.Location.Y + Me.Height - 2
                End If

                ' Showing happens after positioning, so the window first appears at its stacked
                ' location.
                Try : CType(childFrmAgtStats, frmAgtWallboard).Show()
                Catch er As Exception
                    If Not IsPopVisible() Then
                        MsgBox("Failed to show Agent Stat window!", MsgBoxStyle.Exclamation)
                    Else
                        MsgBox("Failed to show Agent Stat window!", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                    End If
                    Log(eLogType.ERR, eLogTab.ERR, "ERR", "", "", "", 0, "frmAgtSTat.show: " & er.ToString)
                End Try
            End If
        End If

        ' Focus returns to the main form after every path except the zero-items exit.
        Me.Focus()

    End Sub

    ''' <summary>
    ''' A tray double-click on a hidden form checks the main-window menu item, shows the form and,
    ''' only when logged in, re-shows each enabled child window. Here agent stats is gated by
    ''' bAgtStatFlag, not by nAgtStatItems. On a visible form it only restores from a minimized
    ''' state.
    ''' </summary>
    Private Sub nicTaskbar_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nicTaskbar.DoubleClick

        If Not Me.Visible = True Then
            MainWindowToolStripMenuItem.Checked = True

            Me.Show()

            If bLoggedIn = True Then
                If mnuWallboard.Checked And bSplitStatFlag Then
                    If Not childFrmWB Is Nothing Then CType(childFrmWB, frmWallboard).Show()
                End If
                If mnuSplits.Checked Then
                    If Not childFrmSplitList Is Nothing Then CType(childFrmSplitList, frmSplitList).Show()
                End If
                If mnuFavorites.Checked Then
                    If Not childFrmFavList Is Nothing Then CType(childFrmFavList, frmFavoritesList).Show()
                End If
                If mnuMessage.Checked Then
                    If Not childFrmMsgTicker Is Nothing Then CType(childFrmMsgTicker, frmMessage).Show()
                End If
                If mnuAgtStat.Checked And bAgtStatFlag Then
                    If Not childFrmAgtStats Is Nothing Then CType(childFrmAgtStats, frmAgtWallboard).Show()
                End If
            End If
        Else
            If WindowState = FormWindowState.Minimized Then
                WindowState = FormWindowState.Normal
            End If
        End If

    End Sub

    Private Sub mnuAgentControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAgentControl.Click

    End Sub


    ''' <summary>
    ''' Toggles the screen pop between hidden and shown and sets both menu items to match. If
    ''' dlgScreenPop is Nothing, neither branch runs and the checks stay unchanged.
    ''' </summary>
    Private Sub mnuCallerInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCallerInfo.Click, CallerInformationPopupToolStripMenuItem.Click
        If Not Me.dlgScreenPop Is Nothing AndAlso CType(Me.dlgScreenPop, ixneVex.dlgScreenPop).Visible = False Then
            CType(Me.dlgScreenPop, ixneVex.dlgScreenPop).Show()
            mnuCallerInfo.Checked = True
            CallerInformationPopupToolStripMenuItem.Checked = True
        ElseIf Not Me.dlgScreenPop Is Nothing AndAlso CType(Me.dlgScreenPop, ixneVex.dlgScreenPop).Visible = True Then
            CType(Me.dlgScreenPop, ixneVex.dlgScreenPop).Hide()
            mnuCallerInfo.Checked = False
            CallerInformationPopupToolStripMenuItem.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Acts as a one-shot timer. Each tick clears bConsultfailed and stops the timer, so the flag
    ''' resets once per start of the timer.
    ''' </summary>
    Private Sub ConsultFailTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultFailTimer.Tick

        If bConsultfailed Then bConsultfailed = False
        ConsultFailTimer.Stop()

    End Sub

End Class
