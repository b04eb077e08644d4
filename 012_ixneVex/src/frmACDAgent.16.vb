Option Strict Off
Option Explicit On
Partial Friend Class frmACDAgent
    Inherits System.Windows.Forms.Form

#Region "Global Variables"

    '*************************************************
    'Purpose: To hold the multiple SCA calls if and 
    '         when required
    '*************************************************
    '*************************************
    'Purpose: to hold in call or consulted call
    '*************************************

    '*******************
    'Purpose: variables to hold the different forms 
    '*********************
    '*******************
    'Purpose: variables to hold the different forms 
    '*********************

    '*******************
    'Purpose: Variable to hold if call recording has been started for this call
    '*********************

#End Region

    Friend WithEvents str2 As System.Windows.Forms.StatusStrip

    '-----------------------------------------------------------
    'Security Update - fix
    'Purpose: To enable agent state functionality based on the information returned from the AspectCtrl product
    '         during initialization. Also, enable the appropriate actions based on the button array
    'Argument: strButtonEnable - contains the API response about the agent statust enable status of the 
    '          functional buttons
    Private Sub EnableAgtStateCallCntrlBtns(ByVal strButtonEnable As String)
        ' Each character is a flag, "1" enabled. Positions used: 0 or 1 login, 3 wrap-up, 4 break,
        ' 7 assistance, 8 recording. For example "010100010" enables login, wrap-up and assistance
        ' and disables break and recording. A string shorter than nine characters throws part way,
        ' leaving later controls unchanged.
        Dim bButtonState As String '1 - enabled and 0 - disabled
        Try
            bButtonState = Space(9)
            bButtonState = strButtonEnable
            ' Either of the first two flags enables login. Or evaluates both, so the string needs
            ' at least two characters.
            If bButtonState.Substring(0, 1) = "1" Or bButtonState.Substring(1, 1) = "1" Then
                tbtLogin.Enabled = True
            Else
                tbtLogin.Enabled = False
            End If
            mnuLogin.Enabled = tbtLogin.Enabled
            'RR-491 - Added the following components
            ToolStripMenuItem12.Enabled = mnuLogin.Enabled
            'RR-934 - Enable/disable the password button depending on status
            If tbtLogin.Text = "Logout" Then
                mnuPassword.Enabled = mnuLogin.Enabled
                ToolStripMenuItem15.Enabled = mnuLogin.Enabled
            End If

            mnuExit.Enabled = tbtLogin.Enabled
            'RR-491 - Added the following component
            ToolStripMenuItem3.Enabled = mnuExit.Enabled

            '*** Changes - begin -  R6.4.5.1
            If Not IsNothing(dlgScreenPop) AndAlso Not CType(dlgScreenPop, Form).IsDisposed Then
                If CType(dlgScreenPop, dlgScreenPop).Visible Then
                    mnuCallerInfo.Checked = True
                    CallerInformationPopupToolStripMenuItem.Checked = True
                Else
                    mnuCallerInfo.Checked = False
                    CallerInformationPopupToolStripMenuItem.Checked = False
                End If
                mnuCallerInfo.Enabled = True
                CallerInformationPopupToolStripMenuItem.Enabled = True
            Else
                mnuCallerInfo.Checked = False
                mnuCallerInfo.Enabled = False
                CallerInformationPopupToolStripMenuItem.Checked = False
                CallerInformationPopupToolStripMenuItem.Enabled = False
            End If
            '*** Changes - end -  R6.4.5.1

            tbtWrapup.Enabled = IIf(bButtonState.Substring(3, 1) = "1", True, False)
            mnuToggleWrapup.Enabled = tbtWrapup.Enabled
            'RR-491 - Added the following component
            ToolStripMenuItem14.Enabled = tbtWrapup.Enabled

            If tbtWrapup.Enabled Then
                If bExWrap Then
                    tbtWrapup.ToolTipText = objRes.LoadString(111)
                Else
                    tbtWrapup.ToolTipText = objRes.LoadString(1407)
                End If
            Else
                tbtWrapup.ToolTipText = ""
            End If

            ''*** R5.6.0 0003 START
            If Not IsNothing(childFrmAgtStats) Then
                CType(childFrmAgtStats, frmAgtWallboard).WrapupToolStripMenuItem1.Enabled = mnuToggleWrapup.Enabled
                CType(childFrmAgtStats, frmAgtWallboard).ExitToolStripMenuItem.Enabled = mnuExit.Enabled
            End If
            ''*** R5.6.0 0003 END

            If Not IsNothing(childFrmFavList) Then
                CType(childFrmFavList, frmFavoritesList).WrapupToolStripMenuItem.Enabled = mnuToggleWrapup.Enabled
                CType(childFrmFavList, frmFavoritesList).ExitToolStripMenuItem.Enabled = mnuExit.Enabled
            End If

            If Not IsNothing(childFrmMsgTicker) Then
                CType(childFrmMsgTicker, frmMessage).WrapupToolStripMenuItem.Enabled = mnuToggleWrapup.Enabled
                CType(childFrmMsgTicker, frmMessage).ExitToolStripMenuItem.Enabled = mnuExit.Enabled
            End If
            If Not IsNothing(childFrmSplitList) Then
                CType(childFrmSplitList, frmSplitList).WrapupToolStripMenuItem.Enabled = mnuToggleWrapup.Enabled
                CType(childFrmSplitList, frmSplitList).ExitToolStripMenuItem.Enabled = mnuExit.Enabled
            End If
            If Not IsNothing(childFrmWB) Then
                CType(childFrmWB, frmWallboard).WrapupToolStripMenuItem.Enabled = mnuToggleWrapup.Enabled
                CType(childFrmWB, frmWallboard).ExitToolStripMenuItem.Enabled = mnuExit.Enabled
            End If

            tbtStatus.Enabled = IIf(bButtonState.Substring(4, 1) = "1", True, False)
            mnuBreak.Enabled = tbtStatus.Enabled
            'RR-491 - Added the following component
            ToolStripMenuItem13.Enabled = tbtStatus.Enabled
            tbtStatusSpec.Enabled = tbtStatus.Enabled

            '*** Changes - begin - R6.7.3.0
            'Also check whether Assistance number exists
            If Trim(strSuperVisorNum) <> vbNullString Then
                tbtReq.Enabled = IIf(bButtonState.Substring(7, 1) = "1", True, False)
            End If
            '*** Changes - end - R6.7.3.0

            '*** R5.6.0 0003 START
            If Not IsNothing(childFrmAgtStats) Then
                CType(childFrmAgtStats, frmAgtWallboard).RequestAssistanceToolStripMenuItem1.Enabled = tbtReq.Enabled
            End If
            '*** R5.6.0 0003 END
            If Not IsNothing(childFrmMsgTicker) Then
                CType(childFrmMsgTicker, frmMessage).RequestAssistanceToolStripMenuItem.Enabled = tbtReq.Enabled
            End If
            If Not IsNothing(childFrmFavList) Then
                CType(childFrmFavList, frmFavoritesList).RequestAssistanceToolStripMenuItem.Enabled = tbtReq.Enabled
            End If
            If Not IsNothing(childFrmSplitList) Then
                CType(childFrmSplitList, frmSplitList).RequestAssistanceToolStripMenuItem.Enabled = tbtReq.Enabled
            End If
            If Not IsNothing(childFrmWB) Then
                CType(childFrmWB, frmWallboard).RequestAssistanceToolStripMenuItem.Enabled = tbtReq.Enabled
            End If

            'Enable the toolbar and menu item for capturing the call recording if it not already started
            If Not bCallRec And bUseCallRecorder Then
                If Not strIVR Is Nothing Then
                    If strIVR = "I" Then
                        tbtCallRec.Enabled = IIf(bButtonState.Substring(8, 1) = "1", True, False)
                    Else
                        tbtCallRec.Enabled = False
                    End If
                End If
            Else
                tbtCallRec.Enabled = False
            End If
            RecordToolStripMenuItem.Enabled = tbtCallRec.Enabled
            If Not IsNothing(childFrmAgtStats) Then
                CType(childFrmAgtStats, frmAgtWallboard).RecordToolStripMenuItem1.Enabled = tbtCallRec.Enabled
            End If

            If Not IsNothing(childFrmFavList) Then
                CType(childFrmFavList, frmFavoritesList).RecordToolStripMenuItem.Enabled = tbtCallRec.Enabled
            End If
            If Not IsNothing(childFrmMsgTicker) Then
                CType(childFrmMsgTicker, frmMessage).RecordToolStripMenuItem.Enabled = tbtCallRec.Enabled
            End If
            If Not IsNothing(childFrmSplitList) Then
                CType(childFrmSplitList, frmSplitList).RecordToolStripMenuItem.Enabled = tbtCallRec.Enabled
            End If
            If Not IsNothing(childFrmWB) Then
                CType(childFrmWB, frmWallboard).RecordToolStripMenuItem.Enabled = tbtCallRec.Enabled
            End If

        Catch exp As Exception
            ' Errors are logged only when nLogLevel is above zero.
            If nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "", "", 0, "EnableAgtStateCallCtrlBtns: " & exp.ToString)
            End If
        End Try
    End Sub

    '************************************************
    'Purpose: To show the Dial pad button configuration form
    '************************************************
    Friend Sub Dial()
        'Verify whether the Dial Pad form is already displayed. If yes quit the process
        If Not dlgDialPad Is Nothing AndAlso CType(dlgDialPad, Form).Visible Then Exit Sub
        '*** Changes - begin - R6.9.0.0
        dlgDialPad = New dlgDial
        ' As an owned form, the dial pad stays above this window and closes and minimizes with it.
        Me.AddOwnedForm(dlgDialPad)
        Try
            '*** Changes - begin R6.11.0.0
            If pntDialPos.X <> -100 AndAlso pntDialPos.Y <> -100 Then
                CType(dlgDialPad, dlgDial).StartPosition = FormStartPosition.Manual
                CType(dlgDialPad, dlgDial).Location = pntDialPos
            End If
            '*** Changes - end - R6.11.0.0
            dlgDialPad.Show()
        Catch ex As Exception
            ' While a pop is visible the message is SystemModal so it appears on top.
            If Not IsPopVisible() Then
                MsgBox(objRes.LoadString(1646) & vbCrLf & ex.Message, MsgBoxStyle.OkOnly)
            Else
                MsgBox(objRes.LoadString(1646) & vbCrLf & ex.Message, MsgBoxStyle.SystemModal)
            End If
        End Try
    End Sub

    Friend Sub Answer()
        Dim ret As Integer
        Dim tmpcallInfo As CallDetails
        Dim lError As Long
        Dim k As Integer, i As Integer
        Dim pntButton As Point '*** R5.7.0 0005

        Dim sizBtn As Size '*** Changes - begin - R6.9.0.0
        Try
            ''Disable the alerting timer
            AutoAnswerTimer.Enabled = False
            'Stop the ringing sound if any
            sndRinger.Stop()
            tbtAnswer.Enabled = False
            tbtAnswer.ToolTipText = ""
            tbtAnswer.AutoToolTip = False
            i = 0
            ' Call labels 1-4 are in str1 and 5-8 in str2. i ends as the first DarkRed label's
            ' number, or 0.
            For k = 1 To 8
                If k < 5 Then
                    If str1.Items.Item("lblCall" & k).ForeColor = System.Drawing.Color.DarkRed Then
                        i = k
                        Exit For
                    End If
                Else
                    If str2.Items.Item("lblCall" & k).ForeColor = System.Drawing.Color.DarkRed Then
                        i = k
                        Exit For
                    End If
                End If
            Next k
            'Get the latest call when there are 2 or more calls
            AxSCall1.CallIndex = 0
            ' The last CallInfoList entry is treated as the newest call. An empty list throws, and
            ' the exception is logged below.
            tmpcallInfo = CallInfoList(CallInfoList.Count - 1)
            ' Only a call in state "I" is answered.
            If tmpcallInfo.DeviceState = "I" Then
                AxSCall1.CallID = GetCallID(CStr(CallInfoList.Count - 1))

                If nLogLevel > 0 Then
                    Log(5, 1, "LOG", "", "", "", 0, "Answer:CallID: " & AxSCall1.CallID)
                End If
                ret = AxSCall1.CtiAnswer()
                ' Success is judged from ShowLastErrorMsg's result, zero meaning no error, not
                ' from ret.
                lError = ShowLastErrorMsg("Answer", "", False, False, True, True, False)
                If lError = 0 Then
                    tbtAnswer.Enabled = False
                    'App-42 changes start
                    CType(dlgScreenPop, dlgScreenPop).bAnswered = True 'Answer Button hover color set to Enabled  

                    sizBtn.Width = CType(dlgScreenPop, dlgScreenPop).btnAnswer.Size.Width
                    sizBtn.Height = CType(dlgScreenPop, dlgScreenPop).btnAnswer.Size.Height
                    ' The button grows 25 pixels and moves 25 left so its right edge stays put.
                    ' For example, width 80 at X 200 becomes width 105 at X 175, still ending at
                    ' 280.
                    sizBtn.Width = sizBtn.Width + 25
                    CType(dlgScreenPop, dlgScreenPop).btnAnswer.Size = sizBtn
                    CType(dlgScreenPop, dlgScreenPop).btnAnswer.Text = "&Disconnect"
                    pntButton = CType(dlgScreenPop, dlgScreenPop).btnAnswer.Location
                    pntButton.X = pntButton.X - 25
                    CType(dlgScreenPop, dlgScreenPop).btnAnswer.Location = pntButton
                    CType(dlgScreenPop, dlgScreenPop).btnAnswer.BackgroundImage = My.Resources.Answer_Btn_Enabled
                    CType(dlgScreenPop, dlgScreenPop).btnAnswer.DisabledBackground = My.Resources.Answer_Btn_Disabled
                    CType(dlgScreenPop, dlgScreenPop).btnAnswer.HoverBackground = My.Resources.Answer_Btn_Enabled_Hover
                    CType(dlgScreenPop, dlgScreenPop).btnAnswer.PressedBackground = My.Resources.Answer_Btn_Enabled_Pressed
                    'App-42 changes end
                End If

            End If

        Catch exp As Exception
            If nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "", "", 0, "Answer: " & exp.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Entry guard: bDisconnectPrsd blocks a second Disconnect while one is running. It is cleared
    ''' whenever this method exits, including the early exit after a successful reconnect.
    ''' </summary>
    Friend Sub Disconnect()
        If bDisconnectPrsd Then Exit Sub
        bDisconnectPrsd = True
        Try
        Dim ret As Integer
        'Verify whether to retrieve the conference after disconnecting the current call
        If bXfer Or bConf Or bEmergency Then
            nCurIndex = CallInfoList.Count
        End If
        'Reconnect to the last call or the latest call based on refer to the disconnect call number
        AxSCall1.CallIndex = 0
        ' nCurIndex 0 selects call "0", otherwise the call at nCurIndex - 1. For example,
        ' nCurIndex 2 selects "1".
        If nCurIndex = 0 Then
            AxSCall1.CallID = GetCallID("0")
        Else
            AxSCall1.CallID = GetCallID(CStr(nCurIndex - 1))
        End If

        'Retrieve the call that was on hold previously
        Dim tmpcallInfo As CallDetails = Nothing
        ' Picks the held call to retrieve: nCurIndex 2 takes CallInfoList(0) and nCurIndex 1 takes
        ' CallInfoList(1). Any other value, or fewer than two calls, leaves tmpcallInfo as
        ' Nothing, so the current call is released instead.
        If CallInfoList.Count > 1 Then
            If nCurIndex = 2 Then
                tmpcallInfo = CallInfoList(0)
            ElseIf nCurIndex = 1 Then
                tmpcallInfo = CallInfoList(1)
            End If
        End If

        ' A held call (state "L") is reconnected rather than the current call being disconnected.
        ' Only the Else branch issues CtiDisconnect.
        If Not tmpcallInfo Is Nothing AndAlso tmpcallInfo.DeviceState = "L" Then
            Dim bReconnectAHT As Boolean
            bReconnectAHT = False
            If nLogLevel > 0 Then
                Log(5, 1, "LOG", "", "Retreive ID: assistance", "", 0, "tmpcallInfo.CallID = " & tmpcallInfo.CallID)
            End If
            If bXfer Or bConf Or bEmergency Then
                bFlag = True
            End If
            AxSCall1.CallID = tmpcallInfo.CallID
            ret = AxSCall1.CtiReconnect()
            ' SaveCallInfo runs right after the CTI call and before its error is shown.
            SaveCallInfo()
            ShowLastErrorMsg("Reconnect", "frmACDAgent::Disconnect", False, True, False, True, False)
            ' After a successful reconnect in transfer, conference or emergency mode, the mode
            ' flags are cleared and the method returns early. Pop and recording cleanup is skipped
            ' and the entry guard is released here.
            If ret = 0 Then
                If bFlag Then
                    If bXfer Then
                        bXfer = False
                    End If
                    If bConf Then
                        bConf = False
                    End If
                    If bEmergency Then
                        bEmergency = False
                    End If
                    bDisconnectPrsd = False
                    Exit Sub
                End If
            End If
        Else
            'Reconnect is already complete. Disconnect the current call
            ret = AxSCall1.CtiDisconnect()
            SaveCallInfo()
            ShowLastErrorMsg("Release", "Disconnect", False, False, True, True, False)
        End If
        ' Pop, dialog and recording cleanup runs only when the last Cti call returned 0.
        If ret = 0 Then
            ' With no calls left, the transfer and conference dialogs are closed if still open.
            If CallInfoList.Count = 0 Then
                If Not dlgConference Is Nothing AndAlso Not CType(dlgConference, dlgConference).IsDisposed Then
                    CType(dlgConference, dlgConference).Close()
                End If
                If Not dlgTransfer Is Nothing AndAlso Not CType(dlgTransfer, dlgTransfer).IsDisposed Then
                    CType(dlgTransfer, dlgTransfer).Close()
                End If
            End If
            If bCOnsulted Then
                bCOnsulted = False
            End If
            ' Recording stays flagged only when the recorded call is the held call just
            ' reconnected. In every other case bCallRec is cleared so the record button can be
            ' enabled again.
            If Not tmpcallInfo Is Nothing Then
                If Trim(strRecCallID) <> Trim(tmpcallInfo.CallID) Then
                    '*** Changes - begin - R6.9.0.0
                    'enable the callrecord button since the current call is disconnected.
                    If bCallRec Then
                        bCallRec = False
                        strRecCallID = ""
                        DisplayAgtState()
                    End If
                    '*** Changes - end - R6.9.0.0
                End If
                '*** Changes - begin - R6.9.0.0
            Else
                If bCallRec Then
                    bCallRec = False
                    strRecCallID = ""
                    DisplayAgtState()
                End If
                '*** Changes - end - R6.9.0.0

            End If
            If bXfer Then
                bXfer = False
            End If
            If bConf Then
                bConf = False
            End If
            If bEmergency Then
                bEmergency = False
            End If
            If blnInCall Then
                'Security Update - begin
                'Purpose - to get the agent state back to Idle after disconnecting the conference call that generates additional calls
                If strAgentState = "S" Then
                    bIn = True
                End If
                'Security Update - end

                If dlgPopList.Count = 1 Then
                    If CType(dlgScreenPop, dlgScreenPop).IsDisposed Then
                        dlgScreenPop = dlgPopList(0)
                    End If

                    ' No calls remain. A pop needing a disposition code (bCCode) stays open with
                    ' Save enabled only once a code is chosen, and the disconnect time is taken
                    ' from the server. Without bCCode the pop is closed and removed from
                    ' dlgPopList.
                    If CallInfoList.Count = 0 Then
                        blnInCall = False
                        If Not dlgScreenPop Is Nothing Then
                            If Not CType(dlgScreenPop, dlgScreenPop).IsDisposed Then
                                If CType(dlgScreenPop, dlgScreenPop).bCCode Then
                                    If CType(dlgScreenPop, dlgScreenPop).strCode <> Nothing Then
                                        CType(dlgScreenPop, dlgScreenPop).btnSave.Enabled = True  '** Enable the Save button only when a disposition has been selected
                                    Else
                                        CType(dlgScreenPop, dlgScreenPop).btnSave.Enabled = False
                                    End If
                                    CType(dlgScreenPop, dlgScreenPop).dteDisconnect = AxSCall1.CtiGetServerTime()
                                    CType(dlgScreenPop, dlgScreenPop).btnCancel.Text = "&Close"
                                    CType(dlgScreenPop, dlgScreenPop).EnableCompCodeCancel()
                                    DisplayAgtState()
                                    If Not CType(dlgScreenPop, dlgScreenPop).Visible Then
                                        CType(dlgScreenPop, dlgScreenPop).Show()
                                        mnuCallerInfo.Checked = True
                                        CallerInformationPopupToolStripMenuItem.Checked = True
                                    End If
                                Else
                                    CType(dlgScreenPop, dlgScreenPop).Close()
                                    mnuCallerInfo.Checked = False
                                    mnuCallerInfo.Enabled = False
                                    CallerInformationPopupToolStripMenuItem.Checked = False
                                    CallerInformationPopupToolStripMenuItem.Enabled = False
                                    dlgPopList.RemoveAt(0)
                                End If
                            Else
                                dlgPopList.RemoveAt(0)
                            End If
                        End If
                    Else
                        ' Calls remain, so this pop is finished only if its CallID is no longer in
                        ' CallInfoList.
                        If Not dlgScreenPop Is Nothing Then
                            'CT REL 2 start
                            'if so check whether there exists the same call in the current list of active calls
                            'added bExists flag
                            Dim bExists As Boolean
                            Dim tmpCall As CallDetails
                            bExists = False
                            Dim k As Integer
                            For k = 0 To CallInfoList.Count - 1
                                tmpCall = Nothing
                                tmpCall = CallInfoList(k)
                                If tmpCall.CallID = CType(dlgScreenPop, dlgScreenPop).callinfo.CallID Then
                                    bExists = True
                                End If
                            Next k

                            If Not bExists Then
                                blnInCall = False
                                If Not CType(dlgScreenPop, dlgScreenPop).IsDisposed Then
                                    If CType(dlgScreenPop, dlgScreenPop).bCCode Then
                                        If CType(dlgScreenPop, dlgScreenPop).strCode <> Nothing Then
                                            CType(dlgScreenPop, dlgScreenPop).btnSave.Enabled = True  'Enable the Save button only when a disposition has been selected
                                        Else
                                            CType(dlgScreenPop, dlgScreenPop).btnSave.Enabled = False
                                        End If
                                        'Also enable the Close button on the dialog box
                                        CType(dlgScreenPop, dlgScreenPop).dteDisconnect = AxSCall1.CtiGetServerTime()
                                        CType(dlgScreenPop, dlgScreenPop).btnCancel.Text = "&Close"
                                        CType(dlgScreenPop, dlgScreenPop).EnableCompCodeCancel()
                                        If Not CType(dlgScreenPop, dlgScreenPop).Visible Then
                                            CType(dlgScreenPop, dlgScreenPop).Show()
                                            mnuCallerInfo.Checked = True
                                            CallerInformationPopupToolStripMenuItem.Checked = True
                                        End If
                                        'RR-446 - Display the Agent State as the current call may have disconnected
                                        DisplayAgtState()
                                    Else
                                        CType(dlgScreenPop, dlgScreenPop).Close()
                                        mnuCallerInfo.Checked = False
                                        mnuCallerInfo.Enabled = False
                                        CallerInformationPopupToolStripMenuItem.Checked = False
                                        CallerInformationPopupToolStripMenuItem.Enabled = False
                                        dlgPopList.RemoveAt(0)
                                    End If
                                Else
                                    dlgPopList.RemoveAt(0)
                                End If
                            End If
                        Else
                            blnInCall = False
                        End If
                    End If

                Else
                    ' Several pops are open. With no calls left, the current pop is the one
                    ' finished and nCnt points at the last list entry. Otherwise the first pop
                    ' whose call is still active decides which one ended: the other of the first
                    ' two, so a match for pop 0 picks pop 1 and any other pop picks pop 0. For
                    ' example, pops A and B with only B's call left gives dlgTmp = A.
                    Dim dlgTmp As dlgScreenPop = Nothing
                    Dim nCnt As Integer = 0
                    If CallInfoList.Count = 0 Then
                        dlgTmp = dlgScreenPop
                        nCnt = dlgPopList.Count - 1
                    Else
                        Dim i As Integer
                        Dim tmpdlg As dlgScreenPop
                        Dim tmpCall As CallDetails
                        Dim j As Integer
                        For i = 0 To dlgPopList.Count - 1
                            tmpdlg = dlgPopList(i)

                            'Now iterate through the list of current calls to figure out which call has been disconnected.
                            For j = 0 To CallInfoList.Count - 1
                                tmpCall = CallInfoList(j)
                                If tmpCall.CallID = tmpdlg.callinfo.CallID Then
                                    'normal disposition menu has to be displayed if the second call is not the
                                    'disconnected call
                                    If i = 0 Then
                                        dlgTmp = dlgPopList(1)
                                        nCnt = 1
                                    Else
                                        dlgTmp = dlgPopList(0)
                                        nCnt = 0
                                    End If
                                    Exit For
                                End If
                            Next j
                            If Not dlgTmp Is Nothing Then
                                Exit For
                            End If

                        Next i
                    End If
                    If Not dlgTmp Is Nothing Then
                        If CallInfoList.Count = 0 Then
                            blnInCall = False
                            If Not dlgTmp.IsDisposed Then
                                If dlgTmp.bCCode Then
                                    If dlgTmp.strCode <> Nothing Then
                                        dlgTmp.btnSave.Enabled = True  'Enable the Save button only when a disposition has been selected
                                    Else
                                        dlgTmp.btnSave.Enabled = False
                                    End If
                                    'Also enable the Close button on the dialog box
                                    dlgTmp.dteDisconnect = AxSCall1.CtiGetServerTime()
                                    dlgTmp.btnCancel.Text = "&Close"
                                    dlgTmp.EnableCompCodeCancel()
                                    If Not dlgTmp.Visible Then
                                        dlgTmp.Show()
                                    End If
                                    'RR-446 - Display the Agent State as the current call may have disconnected
                                    DisplayAgtState()
                                Else
                                    dlgTmp.Close()
                                    dlgPopList.RemoveAt(nCnt)
                                End If
                            ElseIf nCnt <> -1 AndAlso dlgPopList.Count <> 0 Then
                                dlgPopList.RemoveAt(nCnt)

                            End If
                        Else
                            'CT REL 2 start
                            'if so check whether there exists the same call in the current list of active calls
                            'added bExists flag
                            Dim bExists As Boolean
                            Dim tmpCall As CallDetails
                            bExists = False
                            Dim j As Integer
                            For j = 0 To CallInfoList.Count - 1
                                tmpCall = Nothing
                                tmpCall = CallInfoList(j)
                                If tmpCall.CallID = dlgTmp.callinfo.CallID Then
                                    bExists = True
                                End If
                            Next j

                            If Not bExists Then
                                If Not dlgTmp.IsDisposed Then
                                    If dlgTmp.bCCode Then
                                        If dlgTmp.strCode <> Nothing Then
                                            dlgTmp.btnSave.Enabled = True  'Enable the Save button only when a disposition has been selected
                                        Else
                                            dlgTmp.btnSave.Enabled = False
                                        End If
                                        'Also enable the Close button on the dialog box
                                        dlgTmp.dteDisconnect = AxSCall1.CtiGetServerTime()
                                        dlgTmp.btnCancel.Text = "&Close"
                                        dlgTmp.EnableCompCodeCancel()
                                        'RR-446 - Display the Agent State as the current call may have disconnected
                                        DisplayAgtState()
                                        If Not dlgTmp.Visible Then
                                            dlgTmp.Show()
                                        End If
                                    Else
                                        dlgTmp.Close()
                                        dlgPopList.RemoveAt(nCnt)
                                    End If
                                ElseIf nCnt <> -1 Then
                                    dlgPopList.RemoveAt(nCnt)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Finally
            bDisconnectPrsd = False
        End Try
        Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Acts only once per failure: bConsultfailed is cleared first. It uses the same held-call
    ''' selection as Disconnect but never releases a call. If there is no held call, nothing is
    ''' done.
    ''' </summary>
    Friend Sub ConsultFailed()
        Dim ret As Integer

        If bConsultfailed Then
            bConsultfailed = False
            'Verify whether to retrieve the conference after disconnecting the current call
            If bXfer Or bConf Or bEmergency Then
                nCurIndex = CallInfoList.Count
            End If
            'Reconnect to the last call or the latest call based on refer to the disconnect call number
            AxSCall1.CallIndex = 0
            If nCurIndex = 0 Then
                AxSCall1.CallID = GetCallID("0")
            Else
                AxSCall1.CallID = GetCallID(CStr(nCurIndex - 1))
            End If

            'Retrieve the call that was on hold previously
            Dim tmpcallInfo As CallDetails = Nothing
            If CallInfoList.Count > 1 Then
                If nCurIndex = 2 Then
                    tmpcallInfo = CallInfoList(0)
                ElseIf nCurIndex = 1 Then
                    tmpcallInfo = CallInfoList(1)
                End If
            End If

            If Not tmpcallInfo Is Nothing AndAlso tmpcallInfo.DeviceState = "L" Then
                Dim bReconnectAHT As Boolean
                bReconnectAHT = False
                If nLogLevel > 0 Then
                    Log(5, 1, "LOG", "", "Retreive ID: assistance", "", 0, "tmpcallInfo.CallID = " & tmpcallInfo.CallID)
                End If
                If bXfer Or bConf Or bEmergency Then
                    bFlag = True
                End If
                AxSCall1.CallID = tmpcallInfo.CallID
                ret = AxSCall1.CtiReconnect()
                ShowLastErrorMsg("Reconnect", "frmACDAgent::Disconnect", False, True, False, True, False)
                If ret = 0 Then
                    If bFlag Then
                        If bXfer Then
                            bXfer = False
                        End If
                        If bConf Then
                            bConf = False
                        End If
                        If bEmergency Then
                            bEmergency = False
                        End If
                        ' Releases the Disconnect entry guard as well, matching the early exit
                        ' there.
                        bDisconnectPrsd = False
                        Exit Sub
                    End If
                End If
            End If

        End If
    End Sub

End Class
