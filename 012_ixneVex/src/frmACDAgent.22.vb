Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.Win32
Imports System.Timers
Imports System.Threading
Imports ixneVex.CommonFuncs
Imports System.Data.OleDb
Imports ixneVex.modCommon
Partial Friend Class frmACDAgent
    Inherits System.Windows.Forms.Form
    'Agent's states

    'Ring any incoming calls according to
    'the application setting of ring file
    'Added for CR019

    'Default child text boxes
    'Added for CR016 CR004 CR005

    'Added for CR069

    'Added for CR069
    ''' <summary>
    ''' The blocks run top to bottom in a fixed order (split list, favorites, message ticker,
    ''' wallboard, agent stats), because each later block reads the Top that an earlier block has
    ''' just set. Reordering them would place windows using stale positions.
    ''' </summary>
    Private Sub frmACDAgent_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        'Display the attached child form(s) if any.
        'Added for CR003 CR031
        If bLoggedIn Then
            '< This is to take care of the issue where
            '  in the user clicks on the menu item again
            '  to uncheck a previously checked checkbox
            '  and the child window has already been
            '  displayed while the menu item is opened,
            '  the child window appears under the main
            '  window > 
            '<CR031 Change Begin>
            If mnuSplits.Checked AndAlso childFrmSplitList IsNot Nothing _
            AndAlso childFrmSplitList.IsDisposed = False Then
                Try
                    CType(childFrmSplitList, frmSplitList).Left = Me.Location.X
                    ' Each docked window sits below the window above it, overlapping by 2 px under
                    ' the main window and 1 px under another child. With the main window at Y=100
                    ' and Height=300, the split list goes to Top=398; if that list is 150 high,
                    ' the next window goes to 398+150-1=547.
                    CType(childFrmSplitList, frmSplitList).Top = Me.Location.Y + Me.Height - 2
                    Me.Focus()
                Catch excSplist As Exception
                    MsgBox(objRes.LoadString(1604) & CrLf & excSplist.Message)
                    If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, CStr(objRes.LoadString(1604) & excSplist.Message))
                End Try
            End If
            If mnuFavorites.Checked AndAlso childFrmFavList IsNot Nothing _
            AndAlso childFrmFavList.IsDisposed = False Then
                Try
                    CType(childFrmFavList, frmFavoritesList).Left = Me.Location.X
                    ' The split list's position is read whenever its menu item is checked. If that
                    ' window does not exist, the failure is reported by the Catch below.
                    If mnuSplits.Checked Then
                        '< If the splitlist box is open, then
                        '  set the location of the fav list > 
                        '<Change Begin CR005>
                        CType(childFrmFavList, frmFavoritesList).Top = CType(childFrmSplitList, frmSplitList).Top + CType(childFrmSplitList, frmSplitList).Height - 1
                        '</Change End CR005>
                    Else
                        '<If the splitlist box is closed get the position>
                        '<Change Begin CR005>
                        CType(childFrmFavList, frmFavoritesList).Top = Me.Location.Y + Me.Height - 2
                        '</Change End CR005>
                    End If
                    Me.Focus()
                Catch excFavlist As Exception
                    MsgBox(objRes.LoadString(1605) & CrLf & excFavlist.Message)
                    If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, CStr(objRes.LoadString(1605) & excFavlist.Message))
                End Try
            End If
            If mnuMessage.Checked AndAlso childFrmMsgTicker IsNot Nothing _
            AndAlso childFrmMsgTicker.IsDisposed = False Then
                Try
                    CType(childFrmMsgTicker, frmMessage).Left = Me.Location.X
                    If mnuFavorites.Checked Then
                        '<If fav list is displayed then get the position
                        '  of the msg ticker from the fav list >
                        '<Change Begin CR005>
                        CType(childFrmMsgTicker, frmMessage).Top = CType(childFrmFavList, frmFavoritesList).Top + CType(childFrmFavList, frmFavoritesList).Height - 1
                        '</Change End CR005>
                    ElseIf mnuSplits.Checked Then
                        '<If splitlist is displayed then get the
                        '  position of the msg ticker from it>
                        '<Change Begin CR005>
                        CType(childFrmMsgTicker, frmMessage).Top = CType(childFrmSplitList, frmSplitList).Top + CType(childFrmSplitList, frmSplitList).Height - 1
                        '</Change End CR005>
                    Else
                        '<if all else fails get the location from the master window>
                        '<Change Begin CR005>
                        CType(childFrmMsgTicker, frmMessage).Top = Me.Location.Y + Me.Height - 2
                        '</Change End CR005>
                    End If
                Catch excMsgTicker As Exception
                    MsgBox(objRes.LoadString(1604) & CrLf & excMsgTicker.Message)
                    If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, CStr(objRes.LoadString(1604) & excMsgTicker.Message))
                End Try
            End If
            ' The wallboard is placed only when split statistics are enabled. The agent stats
            ' block below tests the same condition before stacking under the wallboard.
            If mnuWallboard.Checked And bSplitStatFlag AndAlso childFrmWB IsNot Nothing AndAlso childFrmWB.IsDisposed = False Then
                '< The wallboard positions should be set according to the
                'position of a corresponding item (message ticker and
                'fav list are appropriately taken into account) > 
                '<CR031 Change Begin>
                Try
                    CType(childFrmWB, frmWallboard).Left = Me.Location.X
                    If mnuMessage.Checked Then
                        '<Change Begin CR005>
                        CType(childFrmWB, frmWallboard).Top = CType(childFrmMsgTicker, frmMessage).Top + CType(childFrmMsgTicker, frmMessage).Height - 1
                        '</Change End CR005>
                    ElseIf mnuFavorites.Checked Then
                        '<Change Begin CR005>
                        CType(childFrmWB, frmWallboard).Top = CType(childFrmFavList, frmFavoritesList).Top + CType(childFrmFavList, frmFavoritesList).Height - 1
                        '</Change End CR005>
                    ElseIf mnuSplits.Checked Then
                        CType(childFrmWB, frmWallboard).Top = CType(childFrmSplitList, frmSplitList).Top + CType(childFrmSplitList, frmSplitList).Height - 1
                    Else
                        CType(childFrmWB, frmWallboard).Top = Me.Location.Y + Me.Height - 2
                    End If
                Catch excWB As Exception
                    MsgBox(objRes.LoadString(1604) & CrLf & excWB.Message)
                    If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, CStr(objRes.LoadString(1604) & excWB.Message))
                    '</CR031 Change End>
                End Try
            End If

            ' Agent stats need both the menu check and bAgtStatFlag before they are placed.
            If mnuAgtStat.Checked And bAgtStatFlag AndAlso childFrmAgtStats IsNot Nothing AndAlso childFrmAgtStats.IsDisposed = False Then
                Try
                    CType(childFrmAgtStats, Form).Left = Me.Location.X
                    If mnuWallboard.Checked And bSplitStatFlag Then
                        '<The agent stats should be set according to the
                        ' position of the corresponding items (wallboard,
                        ' message ticker and fav list taken into account) >
                        '<Change Begin CR005>
                        CType(childFrmAgtStats, frmAgtWallboard).Top = CType(childFrmWB, frmWallboard).Top + CType(childFrmWB, frmWallboard).Height - 1
                        '</Change End CR005>

                    ElseIf mnuMessage.Checked Then
                        '<Change Begin CR005>
                        CType(childFrmAgtStats, frmAgtWallboard).Top = CType(childFrmMsgTicker, frmMessage).Top + CType(childFrmMsgTicker, frmMessage).Height - 1
                        '</Change End CR005>
                    ElseIf mnuFavorites.Checked Then
                        '<Change Begin CR005>
                        CType(childFrmAgtStats, frmAgtWallboard).Top = CType(childFrmFavList, frmFavoritesList).Top + CType(childFrmFavList, frmFavoritesList).Height - 1
                        '</Change End CR005>
                    ElseIf mnuSplits.Checked Then
                        '<Change Begin CR005>
                        CType(childFrmAgtStats, frmAgtWallboard).Top = CType(childFrmSplitList, frmSplitList).Top + CType(childFrmSplitList, frmSplitList).Height - 1
                        '</Change End CR005>
                    Else
                        '<Change Begin CR005>
                        CType(childFrmAgtStats, frmAgtWallboard).Top = Me.Location.Y + Me.Height - 2
                        '</Change End CR005>
                    End If
                Catch excAgtStats As Exception
                    MsgBox(objRes.LoadString(1604) & CrLf & excAgtStats.Message)
                    If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, CStr(objRes.LoadString(1604) & excAgtStats.Message))
                End Try
            End If

            'END OF < This is to take care of the issue where
            '          in the user clicks on the menu item again
            '          to uncheck a previously checked checkbox
            '          and the child window has already been
            '          displayed while the menu item is opened,
            '          the child window appears under the main
            '          window > 
            '</CR031 Change End>
        End If
    End Sub
    Private Sub tbtReq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbtReq.Click
        Req_Assistance()
    End Sub

    Private Sub mnuDial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDial.Click, ToolStripMenuItem17.Click
        Dial()
    End Sub
    Private Sub mnuAnswer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAnswer.Click, ToolStripMenuItem18.Click, cbtAnswer.Click
        Answer()
    End Sub
    Private Sub mnuDisconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisconnect.Click, ToolStripMenuItem19.Click, cbtRelease.Click
        Disconnect()
    End Sub
    Private Sub mnuHold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHold.Click, ToolStripMenuItem21.Click, cbtHold.Click, cbtPickup.Click
        Hold()
    End Sub
    Private Sub mnuRedial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRedial.Click, ToolStripMenuItem20.Click
        Redial()
    End Sub
    Friend Sub Redial()
        ' Comparing a string with Nothing treats Nothing and an empty string alike, so an empty
        ' last number also opens the dial dialog.
        If strLastDialed <> Nothing Then
            ' The call type of the earlier call is restored so that the redialed call is classed
            ' as that call was.
            nCallType = nPrevCallType
            MakeCall(strLastDialed)
        Else
            Dial() 'if nothing was dialed before, then open the dial dialog box
        End If
    End Sub

    Private Sub AutoAnswerTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoAnswerTimer.Tick
        'Added for CR019
        Dim RetVal As Long, szCallID As String
        ' The timer turns itself off first, so each ring is answered at most once, even if the
        ' answer below fails.
        AutoAnswerTimer.Enabled = False
        sndRinger.Stop()
        tbtAnswer.Enabled = False
        tbtAnswer.ToolTipText = ""
        tbtAnswer.AutoToolTip = False

        AxSCall1.CallIndex = 0
        ' The newest call is the last entry in CallInfoList, and its index is passed as a string.
        szCallID = GetCallID(CStr(CallInfoList.Count - 1))
        If szCallID <> Nothing Then
            ' Auto-answer acts only when at most one call is listed, so it never picks up a second
            ' call while another is in progress.
            If CallInfoList.Count <= 1 Then
                AxSCall1.CallID = szCallID
                RetVal = AxSCall1.CtiAnswer()
                ' RetVal is replaced by the result of ShowLastErrorMsg, so the screen pop switches
                ' to Disconnect only when that call returns 0, whatever CtiAnswer returned.
                RetVal = ShowLastErrorMsg("Answer", "frmACDAgent::AutoAnswerTimer_Tick", False, False, True, True, False)
                If RetVal = 0 AndAlso Me.dlgScreenPop IsNot Nothing AndAlso CType(Me.dlgScreenPop, dlgScreenPop).IsDisposed = False Then
                    CType(Me.dlgScreenPop, dlgScreenPop).bAnswered = True
                    'CR035 - Providing image effect
                    Dim myNewSize As System.Drawing.Size
                    myNewSize.Width = CType(Me.dlgScreenPop, dlgScreenPop).btnAnswer.Size.Width
                    myNewSize.Height = CType(Me.dlgScreenPop, dlgScreenPop).btnAnswer.Size.Height
                    ' The button grows 25 px and moves 25 px left so that its right edge stays
                    ' put. A button at X=200 with Width=80 becomes X=175 with Width=105, and its
                    ' right edge stays at 280.
                    myNewSize.Width += 25
                    CType(Me.dlgScreenPop, dlgScreenPop).btnAnswer.Size = myNewSize
                    CType(Me.dlgScreenPop, dlgScreenPop).btnAnswer.Text = "&Disconnect"
                    Dim myBtnLoc As System.Drawing.Point = CType(Me.dlgScreenPop, dlgScreenPop).btnAnswer.Location
                    myBtnLoc.X = myBtnLoc.X - 25
                    CType(Me.dlgScreenPop, dlgScreenPop).btnAnswer.Location = myBtnLoc
                    CType(Me.dlgScreenPop, dlgScreenPop).btnAnswer.BackgroundImage = My.Resources.Answer_Btn_Enabled
                    CType(Me.dlgScreenPop, dlgScreenPop).btnAnswer.DisabledBackground = My.Resources.Answer_Btn_Disabled
                    CType(Me.dlgScreenPop, dlgScreenPop).btnAnswer.HoverBackground = My.Resources.Answer_Btn_Enabled_Hover
                    CType(Me.dlgScreenPop, dlgScreenPop).btnAnswer.PressedBackground = My.Resources.Answer_Btn_Enabled_Pressed
                    '<Change Begin CR069>
                End If
            End If
        End If
    End Sub
    Private Sub tbtCallRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbtCallRec.Click
        ' The flag ignores a second press while Record is still running. It is cleared again only
        ' when Record returns normally.
        If Not bCallrecPrsd Then
            bCallrecPrsd = True
            Record()
            bCallrecPrsd = False
        End If
    End Sub
    Friend Sub CallRec()
        If Not bCallrecPrsd Then
            bCallrecPrsd = True
            Record()
            bCallrecPrsd = False
        End If
    End Sub

    Private Sub RequestAssistanceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RequestAssistanceToolStripMenuItem.Click
        Req_Assistance()
    End Sub

    Private Sub RecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecordToolStripMenuItem.Click
        Record()
    End Sub

    Private Sub AUtoEndWrapUpTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AUtoEndWrapUpTimer.Tick
        Dim RetVal As Long
        If Me.dlgScreenPop IsNot Nothing Then
            'changes for CR069
            If CType(Me.dlgScreenPop, Form).Visible Then
                AUtoEndWrapUpTimer.Enabled = True
                GoTo AutoEndWrapUpTimer_Tick_Exit
            ElseIf dlgPopList.Count <> 0 Then
                ' Only the last pop-up in the list is checked. Earlier entries that are still open
                ' do not hold back the end of wrap-up.
                If dlgPopList.Item(dlgPopList.Count - 1).Visible Then
                    AUtoEndWrapUpTimer.Enabled = True
                    GoTo AutoEndWrapUpTimer_Tick_Exit
                End If
            End If
        Else
            If dlgPopList.Count <> 0 Then
                If dlgPopList.Item(dlgPopList.Count - 1).Visible Then
                    AUtoEndWrapUpTimer.Enabled = True
                    GoTo AutoEndWrapUpTimer_Tick_Exit
                End If
            End If
        End If 'end <Change Begin CR069>

        ' The wrap-up menu is closed before wrap-up ends so that no choice from it applies to a
        ' wrap-up that is already over.
        If cmsWrapUp.Visible Then
            cmsWrapUp.Hide()
        End If

        'Disable auto end wrap-up timer
        RetVal = AxSCall1.CtiEndReady()
        ' The timer stops only when CtiEndReady succeeds. On failure it keeps running, so the next
        ' tick tries again.
        If RetVal = 0 Then
            DisplayAgtState()
            AUtoEndWrapUpTimer.Enabled = False
            If bIn Then bIn = False
        End If

        ' The error message is shown whether or not ending wrap-up succeeded.
        ShowLastErrorMsg("End Wrapup", "", False, False, False, True, False)
AutoEndWrapUpTimer_Tick_Exit:
    End Sub

    '< Change for ITR 7469 >
    Private Sub frmACDAgent_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Win32API.ModifyStyle(CInt(Me.Handle), -16, &HC00000, 0, 0)
    End Sub

    '< Change for CR035 Commented for ITR 7469>
    Private Sub btnSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSystem.Click
        'ITR 8427 - Showing the system menu (Alt+Space)
        Dim RetVal As Integer
        ' PostMessage queues the keystroke instead of handling it at once, so the system menu
        ' opens after this click handler has returned.
        RetVal = Win32API.PostMessage(CInt(Me.Handle), &H106, &H20, &H20390001)
    End Sub

    '<Change Begin CR050>
    'Changes for CR053
    Private Sub DisconnectFailTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisconnectFailTimer.Tick
        Dim RetVal As Long
        ' This timer fires once per failed disconnect and then forces wrap-up to end.
        DisconnectFailTimer.Enabled = False
        'reset the callinfo list value for the timed out call
        AxSCall1.CtiResetCallInfoList(0) 'only reset the oldest call
        'delete the call state indicators for all calls
        CallInfoList.Clear()
        'Disable auto end wrap-up timer
        'Changes for CR053
        RetVal = AxSCall1.CtiEndReady()
        If RetVal = 0 Then
            If bIn Then bIn = False
            DisplayAgtState()
            AUtoEndWrapUpTimer.Enabled = False
        End If
        'Changes for CR053
        ShowLastErrorMsg("End Wrapup", "DisconnectFailTimer_Tick", False, False, False, True, False)
    End Sub
    '< Change Begin CR043 >
    Private Sub FavAgtStateTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FavAgtStateTimer.Tick
        ' Only a null check guards this call; the favorites form is not checked for disposal
        ' first.
        If childFrmFavList IsNot Nothing Then
            CType(childFrmFavList, frmFavoritesList).RefreshFavAgtState()
        End If
    End Sub
    '< Change End CR043 >
    '<Change Begin CR050> '<Change Begin ITR 7460/ITR 7836 >
    Private Sub ExtendWrapUpToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExtendWrapUpToolStripMenuItem.Click
        If nLogLevel > 0 Then Log(5, 1, "LOG", "", "Extend Wrap-up", "", 0, "Wrap-up Extended")
        tbtWrapup.Text = "CnclWrapup"
        ' Stopping the auto-end timer keeps wrap-up open until the agent ends it from the menu.
        AUtoEndWrapUpTimer.Enabled = False
        If nLogLevel > 0 Then Log(5, 1, "LOG", "", "Extend Wrap-up", "", 0, "Wrap-up Timer disabled")
        ' bExWrap stays True until EndWrapUp succeeds.
        bExWrap = True
        tbtWrapup.ToolTipText = objRes.LoadString(111)
        '<Change End  ITR 7460/ITR 7836 >
    End Sub
    Private Sub EndWrapUpToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EndWrapUpToolStripMenuItem.Click
        Dim RetVal As Long
        'Disable auto end wrap-up timer
        RetVal = AxSCall1.CtiEndReady()
        ' Extended wrap-up and the button text are reset only when CtiEndReady succeeds. On
        ' failure the agent stays in extended wrap-up.
        If RetVal = 0 Then
            bExWrap = False
            AUtoEndWrapUpTimer.Enabled = False
            tbtWrapup.Text = objRes.LoadString(1623)
            If bIn Then bIn = False
        End If
        'ITR-7801: ON nov 4 2012
        'End Wrap-up should be blank
        ShowLastErrorMsg("End Wrapup", "", False, False, False, True, False)
    End Sub
    '<Change End CR050>
End Class
