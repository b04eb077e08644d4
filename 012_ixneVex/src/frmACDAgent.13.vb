' Handles telephony events for the agent form: a disconnected call, a closed server connection, a
' failed outgoing call, and handing the current caller's number to external contact tools.
' Disconnect handling compares the calls still in CallInfoList with the open caller pop-ups in
' dlgPopList and dlgScreenPop. It then either keeps a pop-up open for wrap-up or closes it, and
' updates menus, flags and status labels. A closed connection logs out splits or the agent, runs
' AgentLogout, and offers to open a new login dialog.
Option Strict Off
Option Explicit On
Partial Friend Class frmACDAgent
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to the current time when a disconnect arrives during a conferenced call. Otherwise it is
    ''' reset to Nothing, which for a Date is its default value in year 1.
    ''' </summary>
    Friend dteConfEndTime As Date
    ''' <summary>
    ''' ID of the call being recorded. On disconnect it is compared, trimmed, with the first
    ''' remaining call's ID, and it is emptied when recording is turned off.
    ''' </summary>
    Friend strRecCallID As String

    Friend WithEvents AxGoldMineDDE1 As AxGOLDMINEDDELib.AxGoldMineDDE

    ''' <summary>
    ''' The list of calls is read as already holding only the calls still present. The method clears
    ''' consult, transfer, conference and recording state and decides which caller pop-up the ended
    ''' call belonged to. It then stops the ringer and greys the freed call-slot label.
    ''' </summary>
    Private Sub ProcessCallDisconnected()
        If bCOnsulted = True Then
            bCOnsulted = False
            DisplayAgtState()
        End If
        'close the transfer dialog if the call is disconnected
        'when the transfer dialog is displayed
        Dim objCIDetails As modCommon.CallDetails
        ' With no calls left, the conference and transfer dialogs are both closed, and recording
        ' is switched off whichever call it was on.
        If CallInfoList.Count = 0 Then
            If Not dlgConference Is Nothing Then
                If Not CType(dlgConference, dlgConference).IsDisposed Then
                    CType(dlgConference, dlgConference).Close()
                End If
            End If
            If Not dlgTransfer Is Nothing Then
                If Not CType(dlgTransfer, dlgTransfer).IsDisposed Then
                    CType(dlgTransfer, dlgTransfer).Close()
                End If
            End If

            If bCallRec = True Then
                bCallRec = False
                strRecCallID = ""
                DisplayAgtState()
            End If

        Else 'Check if the CallID is different
            ' While calls remain, recording continues only if the first remaining call is the one
            ' being recorded. For example, strRecCallID "A1 " still matches CallID "A1" because
            ' both sides are trimmed.
            objCIDetails = CallInfoList.Item(0)
            If Not objCIDetails Is Nothing Then
                If Trim(strRecCallID) <> Trim(objCIDetails.CallID) Then
                    If bCallRec = True Then
                        bCallRec = False
                        strRecCallID = ""
                        DisplayAgtState()
                    End If
                End If
            End If
        End If
        If bCallConferenced Then
            dteConfEndTime = Now()
        Else
            dteConfEndTime = Nothing
        End If

        If bXfer Then bXfer = False
        If bConf Then bConf = False
        ' Emergency is cleared here only when no call remains. With calls left, it is rechecked
        ' further down against the supervisor number.
        If bEmergency And CallInfoList.Count = 0 Then bEmergency = False
        Dim bFlag As Boolean
        Dim i As Integer
        Dim objNextCallInfo As modCommon.CallDetails
        Dim Dlg1 As dlgScreenPop
        Dim j As Integer, k As Integer
        Dim Dlg2 As dlgScreenPop
        Dim l As Integer
        Dim objNextCallInfo1 As modCommon.CallDetails
        Dim bCallrecord As Boolean
        Dim m As Integer
        Dim objNextCallInfo2 As modCommon.CallDetails

        ' Pop-up handling runs only while blnInCall is set. Otherwise control goes straight to the
        ' ringer and slot-label reset.
        If blnInCall Then
            If strAgentState = "S" Then 'if AA
                bIn = True
            End If
            If nLogLevel > 0 Then Log(5, 1, "LOG", "", "CallInfoCount", "", 0, CallInfoList.Count)
            If dlgPopList.Count = 1 Then
                ' Exactly one pop-up is tracked and no call remains.
                If CallInfoList.Count = 0 Then
                    If bCallConferenced Then
                        If strAgentState = "B" Then  'if other side put the active state & disconnects the call
                            ' Returning here skips the ringer stop and the slot-label reset below,
                            ' and leaves blnInCall set.
                            Exit Sub
                        End If
                    End If
                    blnInCall = False
                    ' If the current pop-up was already disposed, the single entry in the list is
                    ' used instead.
                    If CType(dlgScreenPop, dlgScreenPop).IsDisposed Then
                        dlgScreenPop = dlgPopList(0)
                    End If
                    If Not dlgScreenPop Is Nothing Then
                        If Not CType(dlgScreenPop, dlgScreenPop).IsDisposed Then
                            ' An answered pop-up with bCCode set stays open for wrap-up: the
                            ' disconnect time comes from the CTI server clock and Cancel becomes
                            ' Close. Save is enabled only when strCode has a value. In VB a string
                            ' equal to "" also compares equal to Nothing, so an empty strCode
                            ' keeps Save disabled.
                            If CType(dlgScreenPop, dlgScreenPop).bAnswered And CType(dlgScreenPop, dlgScreenPop).bCCode Then
                                CType(dlgScreenPop, dlgScreenPop).dteDisconnect = AxSCall1.CtiGetServerTime()
                                CType(dlgScreenPop, dlgScreenPop).btnCancel.Text = "&Close"
                                CType(dlgScreenPop, dlgScreenPop).EnableCompCodeCancel()
                                DisplayAgtState()
                                If CType(dlgScreenPop, dlgScreenPop).strCode <> Nothing Then
                                    CType(dlgScreenPop, dlgScreenPop).btnSave.Enabled = True
                                Else
                                    CType(dlgScreenPop, dlgScreenPop).btnSave.Enabled = False
                                End If
                                If Not CType(dlgScreenPop, dlgScreenPop).Visible Then
                                    CType(dlgScreenPop, dlgScreenPop).Show()
                                    Me.mnuCallerInfo.Checked = True
                                    Me.CallerInformationPopupToolStripMenuItem.Checked = True
                                End If
                            Else
                                ' Any other pop-up is closed, and the caller-information menu
                                ' items are unchecked and disabled because no pop-up is left to
                                ' show.
                                CType(dlgScreenPop, dlgScreenPop).Close()
                                Me.mnuCallerInfo.Checked = False
                                Me.mnuCallerInfo.Enabled = False
                                Me.CallerInformationPopupToolStripMenuItem.Checked = False
                                Me.CallerInformationPopupToolStripMenuItem.Enabled = False

                                Me.dlgPopList.Clear()
                            End If
                        Else
                            dlgPopList.Clear()
                        End If
                    End If
                ElseIf Not dlgScreenPop Is Nothing Then
                    ' Calls remain but only one pop-up exists. The pop-up is finished only when no
                    ' remaining call matches it, either by call ID or by trimmed destination
                    ' number against the customer's stored number.
                    bFlag = False
                    For i = 0 To CallInfoList.Count - 1
                        objNextCallInfo = Nothing
                        objNextCallInfo = CallInfoList.Item(i)
                        If objNextCallInfo.CallID = CType(dlgScreenPop, dlgScreenPop).callinfo.CallID Or Trim(objNextCallInfo.DestTel) = Trim(CType(dlgScreenPop, dlgScreenPop).callinfo.Customer.StoredNumber) Then
                            bFlag = True
                        End If
                    Next
                    If nLogLevel > 0 Then Log(5, 1, "LOG", "", "bFlag", "", 0, bFlag.ToString)
                    If Not bFlag Then
                        blnInCall = False
                        If CType(dlgScreenPop, dlgScreenPop).bAnswered And CType(dlgScreenPop, dlgScreenPop).bCCode Then
                            CType(dlgScreenPop, dlgScreenPop).dteDisconnect = AxSCall1.CtiGetServerTime()
                            CType(dlgScreenPop, dlgScreenPop).btnCancel.Text = "&Close"
                            CType(dlgScreenPop, dlgScreenPop).EnableCompCodeCancel()
                            DisplayAgtState()
                            If CType(dlgScreenPop, dlgScreenPop).strCode <> Nothing Then
                                CType(dlgScreenPop, dlgScreenPop).btnSave.Enabled = True
                            Else
                                CType(dlgScreenPop, dlgScreenPop).btnSave.Enabled = False
                            End If
                            If Not CType(dlgScreenPop, dlgScreenPop).Visible Then
                                CType(dlgScreenPop, dlgScreenPop).Show()
                                Me.mnuCallerInfo.Checked = True
                                Me.CallerInformationPopupToolStripMenuItem.Checked = True
                            End If
                        Else
                            CType(dlgScreenPop, dlgScreenPop).Close()
                            Me.mnuCallerInfo.Checked = False
                            Me.mnuCallerInfo.Enabled = False
                            Me.CallerInformationPopupToolStripMenuItem.Checked = False
                            Me.CallerInformationPopupToolStripMenuItem.Enabled = False

                            Me.dlgPopList.Clear()
                        End If
                    End If
                Else
                    blnInCall = False
                End If
            Else 'dlgPopList.count>1
                ' Reached when the pop-up list holds any count other than one, including zero.
                ' Dlg1 is the pop-up to finish and j is its index in dlgPopList.
                Dlg1 = Nothing
                j = 0
                If CallInfoList.Count = 0 Then
                    ' With no calls left, the current pop-up is finished and j is the last index.
                    ' For an empty list j is 0 - 1 = -1, which the removal checks below skip.
                    Dlg1 = CType(dlgScreenPop, dlgScreenPop)
                    j = dlgPopList.Count - 1
                Else
                    ' The chosen pop-up is the other one of the first two, opposite the pop-up
                    ' whose call still remains. A match for pop-up 0 picks pop-up 1, and a match
                    ' for any other pop-up picks pop-up 0, so only entries 0 and 1 are ever chosen.
                    ' For example, if the only remaining call matches pop-up 0, pop-up 1 is finished.
                    For k = 0 To dlgPopList.Count - 1
                        ' Index 1 is read only when at least two pop-ups exist. This holds because
                        ' this branch excludes a count of one and the loop runs only for a
                        ' non-empty list.
                        Dlg2 = dlgPopList(k)
                        For l = 0 To CallInfoList.Count - 1
                            objNextCallInfo1 = CallInfoList.Item(l)
                            If objNextCallInfo1.CallID = Dlg2.callinfo.CallID Then
                                If k = 0 Then
                                    Dlg1 = dlgPopList(1)
                                    j = 1
                                Else
                                    Dlg1 = dlgPopList(0)
                                    j = 0
                                End If
                                Exit For
                            End If
                        Next l

                        If Dlg1 IsNot Nothing Then
                            Exit For
                        End If
                    Next k
                End If
                ' If no pop-up was chosen, nothing more happens here and blnInCall stays set.
                If Dlg1 IsNot Nothing Then
                    If CallInfoList.Count = 0 Then
                        blnInCall = False
                        If Not Dlg1.IsDisposed Then
                            ' Same wrap-up rule as the single pop-up case, except the
                            ' caller-information menu items are not touched and a closed pop-up is
                            ' removed from the list instead of clearing it.
                            If Dlg1.bAnswered And Dlg1.bCCode Then
                                Dlg1.dteDisconnect = AxSCall1.CtiGetServerTime
                                Dlg1.btnCancel.Text = "&Close"
                                Dlg1.EnableCompCodeCancel()
                                DisplayAgtState()
                                If Dlg1.strCode <> Nothing Then
                                    Dlg1.btnSave.Enabled = True
                                Else
                                    Dlg1.btnSave.Enabled = False
                                End If
                                If Not Dlg1.Visible Then
                                    Dlg1.Show()
                                End If
                            Else
                                Dlg1.Close()
                                If j <> -1 Then dlgPopList.RemoveAt(j)
                            End If
                        Else
                            If j <> -1 Then dlgPopList.RemoveAt(j)
                        End If
                    Else
                        If Dlg1 IsNot Nothing Then
                            bCallrecord = False
                            ' The chosen pop-up is finished only if its call ID is absent from the
                            ' remaining calls. Unlike the single pop-up case, the stored number is
                            ' not compared.
                            For m = 0 To CallInfoList.Count - 1
                                objNextCallInfo2 = Nothing
                                objNextCallInfo2 = CallInfoList.Item(m)
                                If objNextCallInfo2.CallID = Dlg1.callinfo.CallID Then
                                    bCallrecord = True
                                End If
                            Next m
                            If bCallrecord = False Then
                                If Dlg1.bAnswered And Dlg1.bCCode Then
                                    Dlg1.dteDisconnect = AxSCall1.CtiGetServerTime
                                    Dlg1.btnCancel.Text = "&Close"
                                    Dlg1.EnableCompCodeCancel()
                                    DisplayAgtState()
                                    If Dlg1.strCode <> Nothing Then
                                        Dlg1.btnSave.Enabled = True
                                    Else
                                        Dlg1.btnSave.Enabled = False
                                    End If
                                    If Not Dlg1.Visible Then
                                        Dlg1.Show()
                                    End If
                                Else
                                    Dlg1.Close()
                                    dlgPopList.RemoveAt(j)
                                End If
                            End If
                        Else
                            blnInCall = False
                        End If
                    End If
                End If
            End If
        End If
        'stop the ringer
        Try
            ' Errors from stopping the ringer are ignored so the status updates below still run.
            If Not sndRinger Is Nothing Then
                sndRinger.Stop()
            End If
        Catch ex As Exception
        End Try
        Try
            Dim nCall As Integer
            Dim objTempCallInfo As modCommon.CallDetails
            ' An emergency stays flagged only while some remaining call's destination equals
            ' strSuperVisorNum.
            If bEmergency Then
                bCallrecord = False
                For nCall = 0 To CallInfoList.Count - 1
                    objTempCallInfo = CallInfoList.Item(nCall)
                    If objTempCallInfo.DestTel = strSuperVisorNum Then
                        bCallrecord = True
                        Exit For
                    End If
                Next
                If bCallrecord = False Then
                    bEmergency = False
                End If
            End If
            ' Labels are named by slot number, and the slot after the remaining calls is the one
            ' just freed. With one call left, "lblCall2" and "LblStatusCall2" are reset and
            ' greyed. If no item has that name, Items returns Nothing and the status shows
            ' "Disconnect Error".
            Dim tsVal As ToolStripItem = str1.Items("lblCall" + CStr(CallInfoList.Count + 1))
            ' For example, with two calls left, slot 3 reads "3-" followed by resource string
            ' 1411.
            tsVal.Text = CStr(CallInfoList.Count + 1) + "-" & objRes.LoadString(1411)
            str1.Items("lblCall" + CStr(CallInfoList.Count + 1)).ForeColor = Color.DarkGray
            Dim tsVal1 As ToolStripItem = strStatus.Items("LblStatusCall" + CStr(CallInfoList.Count + 1))
            tsVal1.Text = CStr(CallInfoList.Count + 1) + "-" & objRes.LoadString(1411)
            strStatus.Items("LblStatusCall" + CStr(CallInfoList.Count + 1)).ForeColor = Color.DarkGray
            str1.Items("lblCall" + CStr(CallInfoList.Count + 1)).Visible = True
            lblStatusCallState.Text = objRes.LoadString(145)
        Catch ex As Exception
            ' Any exception in this block, including a missing slot label, leaves this text in
            ' place of resource 145.
            lblStatusCallState.Text = "Disconnect Error"
        End Try
    End Sub

    ''' <summary>
    ''' Handles loss of the server connection. bInSockCLosed is True while this runs and is set back
    ''' to False before each exit shown below.
    ''' </summary>
    Private Function ProcessSocketClosed() As Boolean
        bInSockCLosed = True
        Try
            Dim iResult As MsgBoxResult, i As Integer
            Dim sSplit As String
            Dim lLoginInfo As Long
            ' A logged-in agent is logged out of each split marked "Logged In" when the split list
            ' form exists, or with a single CtiLogout when it does not.
            If bLoggedIn Then

                If Not childFrmSplitList Is Nothing Then
                    For i = 0 To CType(childFrmSplitList, frmSplitList).strSplits.Length - 1
                        If Not CType(childFrmSplitList, frmSplitList).strSplitKeys(i) = "" Then
                            sSplit = CType(childFrmSplitList, frmSplitList).strSplitKeys(i)
                            sSplit = CType(childFrmSplitList, frmSplitList).strLogin(i)
                            If CType(childFrmSplitList, frmSplitList).strLogin(i) = "Logged In" Then
                                ' The first 12 characters of the split key are passed to the
                                ' logout call. A key shorter than 12 throws, and the outer handler
                                ' logs it and returns without prompting. Each logout decrements
                                ' nLoginSplits, and the loop stops once the count reaches 0.
                                lLoginInfo = AxSCall1.CtiLogoutSplit(CType(childFrmSplitList, frmSplitList).strSplitKeys(i).Substring(0, 12))
                                CType(childFrmSplitList, frmSplitList).strLogin(i) = "Logged Out"
                                nLoginSplits = nLoginSplits - 1
                                If nLoginSplits = 0 Then
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                Else
                    Dim nLogoutResult As Integer
                    nLogoutResult = Me.AxSCall1.CtiLogout()
                    If Not nLogoutResult = 0 Then

                    End If
                End If
            End If
            ' AgentLogout runs whether or not the agent was logged in.
            AgentLogout()

            ' When a pop-up is visible, the prompt is made system-modal so it stays above other
            ' windows.
            If Not IsPopVisible() Then
                iResult = MsgBox(objRes.LoadString(1720), MsgBoxStyle.YesNo)
            Else
                iResult = MsgBox(objRes.LoadString(1720), MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal)
            End If

            If iResult = MsgBoxResult.Yes Then

                ' If a login dialog is already showing, the method returns here, so a second one
                ' is not opened.
                If Not dlgLog Is Nothing Then
                    If CType(dlgLog, Form).Visible Then
                        bInSockCLosed = False
                        Exit Function
                    End If
                End If

                ' The new dialog is owned by this form. If it reports bLoadFailed after showing,
                ' it is closed at once. Errors while showing are reported with resource 1620 and
                ' logged.
                dlgLog = New dlgLogin(False)
                Me.AddOwnedForm(dlgLog)
                Try
                    dlgLog.Show()
                    If CType(dlgLog, dlgLogin).bLoadFailed Then
                        dlgLog.Close()
                    End If
                Catch ex As Exception
                    MsgBox(objRes.LoadString(1620) & vbCrLf & ex.Message)
                    If nLogLevel > 0 Then Log(5, 1, "ERR", "", "Login", "frmACDAgent::tbtLogin_Click", 0, objRes.LoadString(1620) & ex.Message)
                End Try
            End If
        Catch ex As Exception
            If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, "ProcessSocketClosed: " + ex.ToString)
            bInSockCLosed = False
            Exit Function
        End Try
        bInSockCLosed = False
    End Function

    ''' <summary>
    ''' Reports a failed outgoing call in a message box, which is system-modal while a pop-up is
    ''' visible, and in the call-state label. It then refreshes the agent state display.
    ''' </summary>
    Private Sub ProcessMakeCallFailed()
        If Not IsPopVisible() Then
            MsgBox(objRes.LoadString(1640), MsgBoxStyle.Critical)
        Else
            MsgBox(objRes.LoadString(1640), MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
        End If
        lblStatusCallState.Text = objRes.LoadString(1640)
        DisplayAgtState()
    End Sub

    Private Sub ShowOutlook()

        Try
            ' The contact search runs only when the availability check returns a nonzero value.
            ' Any exception is ignored.
            If CheckOutlook() <> 0 Then
                SearchContact(strCustTelNum)

            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub ShowGM()
        ' Passes the current customer number to the DDE control's dialog.
        AxGoldMineDDE1.ShowGMDialog(strCustTelNum)
    End Sub
    Private Sub ShowACT()
        ' Writes the customer number as a string value under the current user's registry hive.
        ' SetValue creates the key if it does not exist.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "ACT Command", strCustTelNum)
    End Sub

End Class
