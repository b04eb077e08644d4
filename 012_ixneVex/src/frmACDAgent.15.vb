' Converts an eight-character string of "1"/"0" flags into the enabled state of the agent window's
' eight call-control toolbar buttons, then copies each result onto the matching menu items here
' and on any open child windows and dialogs. Each toolbar button is set first, may be overridden
' by call state (the calls in CallInfoList, nCurIndex, bConf, bXfer, bCallRec, strIVR and the
' supervisor number), and only then mirrored, so every mirror gets the final value. Tooltips come
' from objRes when a button ends up enabled and are cleared otherwise. Any exception is caught and
' logged, leaving whatever states were already applied.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data.SqlClient
Imports ixneVex.modCommon
Imports ixneVex.modUtil


Partial Friend Class frmACDAgent
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Menu items mirroring tbtTransfer and tbtConference; EnableCallCtrlBtns copies their Enabled
    ''' state from those buttons.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Menu items mirroring tbtReq and tbtCallRec, set from those buttons after their overrides are
    ''' applied.
    ''' </summary>
    Friend WithEvents RequestAssistanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Status-bar call labels; EnableCallCtrlBtns only changes their borders when there are zero or
    ''' one calls.
    ''' </summary>
    Friend WithEvents LblStatusCall1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents LblStatusCall2 As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' Flag positions 0 to 7 drive dial, answer, release, hold, transfer, conference, request
    ''' assistance and record. For example, "11010000" enables dial, answer and hold before
    ''' overrides. A string of any other length changes nothing.
    ''' </summary>
    Private Sub EnableCallCtrlBtns(ByVal strButtonEnable As String)
        Dim bFlag As Boolean
        Dim nHeldCount As Integer
        Dim objCall As CallDetails
        Dim i As Integer
        Try
            nHeldCount = 0
            bFlag = False
            ' Counts calls whose DeviceState is "L". The release, hold-tooltip and two-call rules
            ' below depend on this count.
            For i = 0 To CallInfoList.Count - 1
                objCall = Nothing
                objCall = CallInfoList(i)
                If objCall.DeviceState = "L" Then
                    nHeldCount = nHeldCount + 1
                End If
            Next
            ' This check comes after the count, so a wrong-length string still walks CallInfoList
            ' but leaves every control untouched.
            If strButtonEnable.Length <> 8 Then
                Exit Sub
            End If

            ' The dial flag also drives redial. Each child window is checked for Nothing because
            ' any of them may not be open.
            tbtDial.Enabled = IIf(strButtonEnable.Substring(0, 1) = "1", True, False)
            mnuDial.Enabled = tbtDial.Enabled
            ToolStripMenuItem17.Enabled = tbtDial.Enabled
            If childFrmAgtStats IsNot Nothing Then
                CType(childFrmAgtStats, frmAgtWallboard).DialToolStripMenuItem1.Enabled = tbtDial.Enabled
                CType(childFrmAgtStats, frmAgtWallboard).RedialToolStripMenuItem1.Enabled = tbtDial.Enabled
            End If
            If childFrmFavList IsNot Nothing Then
                CType(childFrmFavList, frmFavoritesList).DialToolStripMenuItem.Enabled = tbtDial.Enabled
                CType(childFrmFavList, frmFavoritesList).RedialToolStripMenuItem.Enabled = tbtDial.Enabled
            End If
            If childFrmMsgTicker IsNot Nothing Then
                CType(childFrmMsgTicker, frmMessage).DialToolStripMenuItem.Enabled = tbtDial.Enabled
                CType(childFrmMsgTicker, frmMessage).RedialToolStripMenuItem.Enabled = tbtDial.Enabled
            End If
            If childFrmSplitList IsNot Nothing Then
                CType(childFrmSplitList, frmSplitList).DialToolStripMenuItem.Enabled = tbtDial.Enabled
                CType(childFrmSplitList, frmSplitList).RedialToolStripMenuItem.Enabled = tbtDial.Enabled
            End If
            If childFrmWB IsNot Nothing Then
                CType(childFrmWB, frmWallboard).DialToolStripMenuItem.Enabled = tbtDial.Enabled
                CType(childFrmWB, frmWallboard).RedialToolStripMenuItem.Enabled = tbtDial.Enabled
            End If
            ' The dial pad is also checked for disposal, since the reference can outlive the
            ' closed dialog.
            If dlgDialPad IsNot Nothing AndAlso Not CType(dlgDialPad, dlgDial).IsDisposed Then
                CType(dlgDialPad, dlgDial).btnSave.Enabled = tbtDial.Enabled
            End If
            If tbtDial.Enabled Then
                tbtDial.ToolTipText = objRes.LoadString(1612)
            Else
                tbtDial.ToolTipText = ""
            End If
            mnuRedial.Enabled = mnuDial.Enabled
            ' The call log dialog recomputes its own dial button. It is only reached through an
            ' open, undisposed message ticker window.
            If childFrmMsgTicker IsNot Nothing AndAlso CType(childFrmMsgTicker, frmMessage).childDlgCallLog IsNot Nothing AndAlso Not CType(CType(childFrmMsgTicker, frmMessage).childDlgCallLog, System.Windows.Forms.Form).IsDisposed Then
                CType(CType(childFrmMsgTicker, frmMessage).childDlgCallLog, dlgCallLog).EnableDialBtn()
            End If
            ToolStripMenuItem20.Enabled = mnuDial.Enabled

            ' Answer is taken straight from flag 1 with no call-state override.
            tbtAnswer.Enabled = IIf(strButtonEnable.Substring(1, 1) = "1", True, False)
            mnuAnswer.Enabled = tbtAnswer.Enabled
            ToolStripMenuItem18.Enabled = tbtAnswer.Enabled
            If childFrmAgtStats IsNot Nothing Then
                CType(childFrmAgtStats, frmAgtWallboard).AnswerToolStripMenuItem1.Enabled = tbtAnswer.Enabled
            End If
            If childFrmFavList IsNot Nothing Then
                CType(childFrmFavList, frmFavoritesList).AnswerToolStripMenuItem.Enabled = tbtAnswer.Enabled
            End If
            If childFrmMsgTicker IsNot Nothing Then
                CType(childFrmMsgTicker, frmMessage).AnswerToolStripMenuItem.Enabled = tbtAnswer.Enabled
            End If
            If childFrmSplitList IsNot Nothing Then
                CType(childFrmSplitList, frmSplitList).AnswerToolStripMenuItem.Enabled = tbtAnswer.Enabled
            End If
            If childFrmWB IsNot Nothing Then
                CType(childFrmWB, frmWallboard).AnswerToolStripMenuItem.Enabled = tbtAnswer.Enabled
            End If
            If tbtAnswer.Enabled Then
                tbtAnswer.ToolTipText = objRes.LoadString(1613)
            Else
                tbtAnswer.ToolTipText = ""
            End If
            ' The screen-pop button is only managed while its caption is "&Answer". It follows
            ' tbtAnswer only if lblAnsweredAT still shows "-"; otherwise it stays disabled.
            If Me.dlgScreenPop IsNot Nothing AndAlso CType(Me.dlgScreenPop, dlgScreenPop).btnAnswer.Text = "&Answer" Then
                If Trim(CType(Me.dlgScreenPop, dlgScreenPop).lblAnsweredAT.Text) = "-" Then
                    CType(Me.dlgScreenPop, dlgScreenPop).btnAnswer.Enabled = tbtAnswer.Enabled
                Else
                    CType(Me.dlgScreenPop, dlgScreenPop).btnAnswer.Enabled = False
                End If
            End If

            ' Release starts from flag 2 and may then be forced off by the two-call rules below.
            tbtRelease.Enabled = IIf(strButtonEnable.Substring(2, 1) = "1", True, False)
            mnuDisconnect.Enabled = tbtRelease.Enabled
            ToolStripMenuItem19.Enabled = tbtRelease.Enabled
            ' With two calls both in state "L", release is disabled even when flag 2 is "1".
            If CallInfoList.Count = 2 AndAlso nHeldCount = 2 Then
                tbtRelease.Enabled = False
                mnuDisconnect.Enabled = tbtRelease.Enabled
                ToolStripMenuItem19.Enabled = tbtRelease.Enabled
            End If
            ' With two calls and exactly one in state "L", release is disabled when nCurIndex
            ' points at that call. nCurIndex is 1-based here. For example, nCurIndex = 2 with
            ' CallInfoList(1).DeviceState = "L" turns release off. nCurIndex = 2 with only
            ' CallInfoList(0) in "L" leaves it on.
            If CallInfoList.Count = 2 AndAlso nHeldCount = 1 Then
                If nCurIndex = 1 And CallInfoList(0).DeviceState = "L" Then
                    tbtRelease.Enabled = False
                    mnuDisconnect.Enabled = tbtRelease.Enabled
                    ToolStripMenuItem19.Enabled = tbtRelease.Enabled
                ElseIf nCurIndex = 2 And CallInfoList(1).DeviceState = "L" Then
                    tbtRelease.Enabled = False
                    mnuDisconnect.Enabled = tbtRelease.Enabled
                    ToolStripMenuItem19.Enabled = tbtRelease.Enabled
                End If
            End If
            ' Child menus are copied only after the overrides, so they match the final tbtRelease.
            If childFrmAgtStats IsNot Nothing Then
                CType(childFrmAgtStats, frmAgtWallboard).DisconnectToolStripMenuItem1.Enabled = tbtRelease.Enabled
            End If
            If childFrmFavList IsNot Nothing Then
                CType(childFrmFavList, frmFavoritesList).DisconnectToolStripMenuItem.Enabled = tbtRelease.Enabled
            End If
            If childFrmMsgTicker IsNot Nothing Then
                CType(childFrmMsgTicker, frmMessage).DisconnectToolStripMenuItem.Enabled = tbtRelease.Enabled
            End If
            If childFrmSplitList IsNot Nothing Then
                CType(childFrmSplitList, frmSplitList).DisconnectToolStripMenuItem.Enabled = tbtRelease.Enabled
            End If
            If childFrmWB IsNot Nothing Then
                CType(childFrmWB, frmWallboard).DisconnectToolStripMenuItem.Enabled = tbtRelease.Enabled
            End If
            If tbtRelease.Enabled Then
                tbtRelease.ToolTipText = objRes.LoadString(1614)
            Else
                tbtRelease.ToolTipText = ""
            End If
            ' While the screen-pop button reads "&Disconnect", it follows tbtRelease only for an
            ' answered call with an empty dteDisconnect. It is disabled in every other case.
            If Me.dlgScreenPop IsNot Nothing AndAlso CType(Me.dlgScreenPop, dlgScreenPop).btnAnswer.Text = "&Disconnect" Then
                If CType(Me.dlgScreenPop, dlgScreenPop).bAnswered AndAlso CType(Me.dlgScreenPop, dlgScreenPop).dteDisconnect = "" Then
                    CType(Me.dlgScreenPop, dlgScreenPop).btnAnswer.Enabled = tbtRelease.Enabled
                Else
                    CType(Me.dlgScreenPop, dlgScreenPop).btnAnswer.Enabled = False
                End If
            End If

            ' Hold has no override; only its tooltip varies with call state.
            tbtHold.Enabled = IIf(strButtonEnable.Substring(3, 1) = "1", True, False)
            mnuHold.Enabled = tbtHold.Enabled
            ToolStripMenuItem21.Enabled = tbtHold.Enabled
            If tbtHold.Enabled Then
                ' The tooltip is chosen by the first matching rule. strCallState "X" selects 1711.
                ' Otherwise an enabled release selects 1642. Otherwise several calls with exactly
                ' one in "L" select 1711, and any other case selects 1643. For example, two calls
                ' with release off and one in "L" give 1711.
                If strCallState = "X" Then
                    tbtHold.ToolTipText = objRes.LoadString(1711)
                ElseIf tbtRelease.Enabled Then
                    tbtHold.ToolTipText = objRes.LoadString(1642)
                ElseIf CallInfoList.Count > 1 Then
                    If nHeldCount = 1 Then
                        tbtHold.ToolTipText = objRes.LoadString(1711)
                    Else
                        tbtHold.ToolTipText = objRes.LoadString(1643)
                    End If
                Else
                    tbtHold.ToolTipText = objRes.LoadString(1643)
                End If
            Else
                tbtHold.ToolTipText = ""
            End If
            If childFrmAgtStats IsNot Nothing Then
                CType(childFrmAgtStats, frmAgtWallboard).HoldToolStripMenuItem1.Enabled = tbtHold.Enabled
            End If
            If childFrmFavList IsNot Nothing Then
                CType(childFrmFavList, frmFavoritesList).HoldToolStripMenuItem.Enabled = tbtHold.Enabled
            End If
            If childFrmMsgTicker IsNot Nothing Then
                CType(childFrmMsgTicker, frmMessage).HoldToolStripMenuItem.Enabled = tbtHold.Enabled
            End If
            If childFrmSplitList IsNot Nothing Then
                CType(childFrmSplitList, frmSplitList).HoldToolStripMenuItem.Enabled = tbtHold.Enabled
            End If
            If childFrmWB IsNot Nothing Then
                CType(childFrmWB, frmWallboard).HoldToolStripMenuItem.Enabled = tbtHold.Enabled
            End If

            ' Transfer is forced off while bConf is set, whatever flag 4 says.
            If Not bConf Then
                tbtTransfer.Enabled = IIf(strButtonEnable.Substring(4, 1) = "1", True, False)
            Else
                tbtTransfer.Enabled = False
            End If
            mnuTransfer.Enabled = tbtTransfer.Enabled
            ToolStripMenuItem22.Enabled = tbtTransfer.Enabled
            If tbtTransfer.Enabled Then
                tbtTransfer.ToolTipText = objRes.LoadString(1616)
            Else
                tbtTransfer.ToolTipText = ""
            End If
            If childFrmAgtStats IsNot Nothing Then
                CType(childFrmAgtStats, frmAgtWallboard).TransferToolStripMenuItem1.Enabled = tbtTransfer.Enabled
            End If
            If childFrmFavList IsNot Nothing Then
                CType(childFrmFavList, frmFavoritesList).TransferToolStripMenuItem.Enabled = tbtTransfer.Enabled
            End If
            If childFrmMsgTicker IsNot Nothing Then
                CType(childFrmMsgTicker, frmMessage).TransferToolStripMenuItem.Enabled = tbtTransfer.Enabled
            End If
            If childFrmSplitList IsNot Nothing Then
                CType(childFrmSplitList, frmSplitList).TransferToolStripMenuItem.Enabled = tbtTransfer.Enabled
            End If
            If childFrmWB IsNot Nothing Then
                CType(childFrmWB, frmWallboard).TransferToolStripMenuItem.Enabled = tbtTransfer.Enabled
            End If

            ' Conference is forced off while bXfer is set. Together with the transfer rule, the
            ' two can never be enabled while the other operation's flag is set.
            If Not bXfer Then
                tbtConference.Enabled = IIf(strButtonEnable.Substring(5, 1) = "1", True, False)
            Else
                tbtConference.Enabled = False
            End If
            mnuConference.Enabled = tbtConference.Enabled
            ToolStripMenuItem23.Enabled = tbtConference.Enabled
            If tbtConference.Enabled Then
                ' The tooltip depends on bConf: 1644 when bConf is not set, 1645 when it is.
                If Not bConf Then
                    tbtConference.ToolTipText = objRes.LoadString(1644)
                Else
                    tbtConference.ToolTipText = objRes.LoadString(1645)
                End If
            Else
                tbtConference.ToolTipText = ""
            End If
            If childFrmAgtStats IsNot Nothing Then
                CType(childFrmAgtStats, frmAgtWallboard).ConferenceToolStripMenuItem1.Enabled = tbtConference.Enabled
            End If
            If childFrmFavList IsNot Nothing Then
                CType(childFrmFavList, frmFavoritesList).ConferenceToolStripMenuItem.Enabled = tbtConference.Enabled
            End If
            If childFrmMsgTicker IsNot Nothing Then
                CType(childFrmMsgTicker, frmMessage).ConferenceToolStripMenuItem.Enabled = tbtConference.Enabled
            End If
            If childFrmSplitList IsNot Nothing Then
                CType(childFrmSplitList, frmSplitList).ConferenceToolStripMenuItem.Enabled = tbtConference.Enabled
            End If
            If childFrmWB IsNot Nothing Then
                CType(childFrmWB, frmWallboard).ConferenceToolStripMenuItem.Enabled = tbtConference.Enabled
            End If

            ' In Visual Basic, comparing a string with Nothing treats Nothing as "", so this reads
            ' flag 6 only when the trimmed supervisor number is non-empty. Otherwise tbtReq keeps
            ' whatever Enabled state it already had.
            If Trim(strSuperVisorNum) <> Nothing Then
                tbtReq.Enabled = IIf(strButtonEnable.Substring(6, 1) = "1", True, False)
            End If
            ' Two active calls always disable request assistance, overriding flag 6 and the
            ' previous state.
            If CallInfoList.Count = 2 Then
                tbtReq.Enabled = False
            End If
            If tbtReq.Enabled Then
                tbtReq.ToolTipText = objRes.LoadString(1408)
            Else
                tbtReq.ToolTipText = ""
            End If
            ' This form's menu item and the child menus are copied after both rules have run.
            RequestAssistanceToolStripMenuItem.Enabled = tbtReq.Enabled
            If childFrmAgtStats IsNot Nothing Then
                CType(childFrmAgtStats, frmAgtWallboard).RequestAssistanceToolStripMenuItem1.Enabled = tbtReq.Enabled
            End If
            If childFrmFavList IsNot Nothing Then
                CType(childFrmFavList, frmFavoritesList).RequestAssistanceToolStripMenuItem.Enabled = tbtReq.Enabled
            End If
            If childFrmMsgTicker IsNot Nothing Then
                CType(childFrmMsgTicker, frmMessage).RequestAssistanceToolStripMenuItem.Enabled = tbtReq.Enabled
            End If
            If childFrmSplitList IsNot Nothing Then
                CType(childFrmSplitList, frmSplitList).RequestAssistanceToolStripMenuItem.Enabled = tbtReq.Enabled
            End If
            If childFrmWB IsNot Nothing Then
                CType(childFrmWB, frmWallboard).RequestAssistanceToolStripMenuItem.Enabled = tbtReq.Enabled
            End If

            ' Record reads flag 7 only when bCallRec is off, bUseCallRecorder is on and strIVR is
            ' "I". Any other non-Nothing strIVR disables it. When strIVR is Nothing, tbtCallRec
            ' keeps its previous state. Both operands of And are evaluated here, with no
            ' short-circuit.
            If Not bCallRec And bUseCallRecorder Then
                If strIVR IsNot Nothing Then
                    If strIVR = "I" Then
                        tbtCallRec.Enabled = IIf(strButtonEnable.Substring(7, 1) = "1", True, False)
                    Else
                        tbtCallRec.Enabled = False
                    End If
                End If
            Else
                tbtCallRec.Enabled = False
            End If
            ' Child record menus follow the final tbtCallRec, including the case where it was left
            ' unchanged.
            If childFrmAgtStats IsNot Nothing Then
                CType(childFrmAgtStats, frmAgtWallboard).RecordToolStripMenuItem1.Enabled = tbtCallRec.Enabled
            End If
            If childFrmFavList IsNot Nothing Then
                CType(childFrmFavList, frmFavoritesList).RecordToolStripMenuItem.Enabled = tbtCallRec.Enabled
            End If
            If childFrmMsgTicker IsNot Nothing Then
                CType(childFrmMsgTicker, frmMessage).RecordToolStripMenuItem.Enabled = tbtCallRec.Enabled
            End If
            If childFrmSplitList IsNot Nothing Then
                CType(childFrmSplitList, frmSplitList).RecordToolStripMenuItem.Enabled = tbtCallRec.Enabled
            End If
            If childFrmWB IsNot Nothing Then
                CType(childFrmWB, frmWallboard).RecordToolStripMenuItem.Enabled = tbtCallRec.Enabled
            End If
            If tbtCallRec.Enabled Then
                tbtCallRec.ToolTipText = objRes.LoadString(1611)
            Else
                tbtCallRec.ToolTipText = ""
            End If
            RecordToolStripMenuItem.Enabled = tbtCallRec.Enabled

            ' Runs after every button state above has been settled.
            EnableFavPopupMenu()

            ' With zero or one call, only the first call label is framed. With two calls the
            ' borders are left as they were.
            If CallInfoList.Count = 0 Or CallInfoList.Count = 1 Then
                LblStatusCall1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
                LblStatusCall2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.None
            End If
        Catch ex As Exception
            ' Errors are logged only when nLogLevel is above zero. Otherwise they are swallowed
            ' silently, and the controls set before the failure keep their new state.
            If nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "", "", 0, "EnableCallCtrlBtns: " & ex.ToString())
            End If
        End Try
    End Sub

End Class
