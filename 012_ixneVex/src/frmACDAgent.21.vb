' Routes status messages raised by the AxSCall1 control into the agent form, and lets two menu
' items push a fixed abandoned-call entry or callback entry into the message ticker window. Each
' message first updates the status label, may save call information, refreshes the agent state
' display and is logged; then a Select on the message text runs the matching branch. A branch
' either calls a Process routine, changes shared flags such as bCOnsulted, bConfReconnect,
' bCallConferenced, bXfer, bConf and bEmergency, or directly reworks the screen-pop dialog and the
' per-call status strip labels. Those flags, CallInfoList, PrevCallArr and dlgScreenPop are shared
' with the rest of the partial class, so later messages depend on what earlier ones left behind.
Partial Friend Class frmACDAgent
    Inherits System.Windows.Forms.Form

    'TAPI variables


#Region "SCall"

    ''' <summary>
    ''' Acts only when the ticker child form exists and is visible; otherwise the click has no
    ''' effect.
    ''' </summary>
    Private Sub NewAbandonedCallToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles NewAbandonedCallToolStripMenuItem.Click

        If Not childFrmMsgTicker Is Nothing Then

            If CType(childFrmMsgTicker, Form).Visible Then

                ' The arguments are fixed literals, so every click sends NewABD the same values.
                CType(childFrmMsgTicker, frmMessage).NewABD("18152207", "(800) 555-0100")

            End If

        End If


    End Sub

    ''' <summary>
    ''' Uses the same guard as the abandoned-call item, then passes fixed literals, including a
    ''' third string argument, to NewCBK.
    ''' </summary>
    Private Sub NewCallbackRequestToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles NewCallbackRequestToolStripMenuItem.Click
        If Not childFrmMsgTicker Is Nothing Then

            If CType(childFrmMsgTicker, Form).Visible Then

                CType(childFrmMsgTicker, frmMessage).NewCBK("18152208", "(800) 555-0101", "ACCTID:1132450")

            End If

        End If

    End Sub

    Private Sub NewCallToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles NewCallToolStripMenuItem.Click
    End Sub

    Private Sub AxSCall1_MessageArrive(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxSCall1.MessageArrive
        'All TAPI Arrived events are handled here.
        Dim strMsg As String = AxSCall1.ArrivedMessage
        ' Both values are read once: strMsg chooses the Select branch, while strText is the
        ' readable description that is shown, logged and tested against specific error texts.
        Dim strText As String = AxSCall1.ArrivedMessageDesc


        ' InStr returns 0 when "ACC" does not occur, so any description containing it leaves the
        ' status label unchanged.
        If InStr(strText, "ACC") = 0 Then
            lblStatus.Text = strText
        End If

        ' These three messages also reach ProcessCallDisconnected in the Select below, so
        ' SaveCallInfo always runs before that call.
        If strMsg = "Call Disconnected" Or strMsg = "Call Transfer" Or strMsg = "Disconnected Hold" Then
            SaveCallInfo()
        End If


        ' Runs for every message, before any branch; some branches call it again after they change
        ' flags.
        DisplayAgtState()

        If nLogLevel > 0 Then
            ' Favorite list events are the only messages left out of the log.
            If strMsg <> "Agent Favorite List Event Arrived" Then Log(5, 1, "LOG", "", "", "frmACDAgent::AxSCall1_MessageArrive", 0, "Message arrived from Server: " & strText)
        End If

        Select Case strMsg

            Case "Incoming Call"

                ' nIncomingType is set to 1 here, 2 for a consult call and 3 for a recall; only
                ' the first two go on to ProcessIncomingCall.
                modCommon.nIncomingType = 1
                bCOnsulted = False
                ProcessIncomingCall()

            Case "Caller Info Arrived"

                ProcessCallerInfo()


            Case "Letter Arrived"

                ProcessLetterArrived()

            Case "Call Disconnected"

                ProcessCallDisconnected()

            Case "Socket Closed"

                If Not bInSockCLosed Then
                    ProcessSocketClosed()
                End If

            Case "Call Connected"
                bCallConferenced = False
                ' A Date compared with Nothing is compared with its default value, so an end time
                ' that was never set means no reconnect. If a conference ended at 10:00:00 and
                ' this connect arrives at 10:00:02, the 2-second gap is under 3 and bConfReconnect
                ' becomes True; at 10:00:05 it becomes False.
                If dteConfEndTime <> Nothing Then
                    Dim secDeff As TimeSpan

                    secDeff = Now.Subtract(dteConfEndTime)

                    If secDeff.TotalSeconds < 3 Then
                        bConfReconnect = True
                    Else
                        bConfReconnect = False
                    End If


                Else
                    bConfReconnect = False
                End If

                If nLogLevel > 0 Then
                    Log(5, 1, "LOG", "", "CALL CONNECTED", "", 0, "COnference Reconnect:" & bConfReconnect.ToString)
                End If

                If bConfReconnect Then
                    If Not dlgScreenPop Is Nothing Then
                        If dlgScreenPop.IsDisposed = False Then


                            If nLogLevel > 0 Then
                                Log(5, 1, "LOG", "", "Conference Reconnect", "", 0, "Dest Tel: " & CallInfoList(0).DestTel & ", dlgScreenPop.StoredNumber: " & CType(dlgScreenPop, dlgScreenPop).callinfo.Customer.StoredNumber)
                            End If

                            Dim bFound As Boolean

                            bFound = False
                            ' A previous call counts as a match either when its DestTel is "*****"
                            ' or when it equals the current destination after trimming.
                            For nx As Integer = 0 To PrevCallArr.Length - 1
                                If Trim(PrevCallArr(nx).DestTel) = "*****" Or Trim(PrevCallArr(nx).DestTel) = Trim(CallInfoList(0).DestTel) Then
                                    bFound = True
                                    Exit For
                                End If
                            Next

                            ' The pop is reworked only when the current destination differs from
                            ' the first four characters of the stored CallID and no previous call
                            ' matched; Substring(0, 4) requires a CallID of at least four
                            ' characters.
                            If Trim(CallInfoList(0).DestTel) <> Trim(CType(dlgScreenPop, dlgScreenPop).callinfo.CallID.Substring(0, 4)) And Not bFound Then
                                ' An answered pop that has bCCode set stays open and switches to
                                ' completion mode; any other pop is closed, its menu items are
                                ' unchecked and disabled, and dlgPopList is emptied.
                                If CType(dlgScreenPop, dlgScreenPop).bAnswered AndAlso CType(dlgScreenPop, dlgScreenPop).bCCode Then

                                    CType(dlgScreenPop, dlgScreenPop).dteDisconnect = AxSCall1.CtiGetServerTime

                                    CType(dlgScreenPop, dlgScreenPop).btnCancel.Text = "&Close"
                                    CType(dlgScreenPop, dlgScreenPop).EnableCompCodeCancel()
                                    DisplayAgtState()
                                    ' A String compared with Nothing also equals an empty string,
                                    ' so Save is enabled only when strCode holds a non-empty code.
                                    If CType(dlgScreenPop, dlgScreenPop).strCode <> Nothing Then
                                        CType(dlgScreenPop, dlgScreenPop).btnSave.Enabled = True
                                    Else
                                        CType(dlgScreenPop, dlgScreenPop).btnSave.Enabled = False
                                    End If

                                    If CType(dlgScreenPop, dlgScreenPop).Visible = False Then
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

                                    dlgPopList.Clear()

                                End If
                            End If
                        End If
                    End If
                End If

                ' When blnInCall is False the connect is treated as a busy result for the last
                ' dialed number rather than an answered call.
                If blnInCall = True Then

                    ' Stops the auto-answer timer so it cannot fire once the call is already
                    ' connected.
                    If AutoAnswerTimer.Enabled Then
                        AutoAnswerTimer.Enabled = False
                    End If

                    ' Any failure to stop the ringer is ignored so the rest of the connect
                    ' handling still runs.
                    Try
                        sndRinger.Stop()
                    Catch ex As Exception

                    End Try

                    If Not dlgScreenPop Is Nothing Then CType(dlgScreenPop, dlgScreenPop).bAnswered = True
                    ' Labels are found by name using the current call count, so with two entries
                    ' in CallInfoList the items used are "lblCall2" and "LblStatusCall2"; an item
                    ' with that name must exist.
                    str1.Items("lblCall" & CallInfoList.Count).ForeColor = Color.Black
                    strStatus.Items("LblStatusCall" & CallInfoList.Count).ForeColor = Color.Black
                    str1.Items("lblCall" & CallInfoList.Count).Visible = True

                    If Not dlgScreenPop Is Nothing Then
                        If Not CType(dlgScreenPop, Form) Is Nothing Then
                            CType(dlgScreenPop, dlgScreenPop).callinfo.Answered = Now
                            CType(dlgScreenPop, dlgScreenPop).AnswerTimeArrived()

                            ' The text check makes this run once per pop, so repeated connect
                            ' messages do not widen the button again.
                            If CType(dlgScreenPop, dlgScreenPop).btnAnswer.Text <> "&Disconnect" Then
                                Dim newSize As Size

                                newSize.Width = CType(dlgScreenPop, dlgScreenPop).btnAnswer.Size.Width
                                newSize.Height = CType(dlgScreenPop, dlgScreenPop).btnAnswer.Size.Height

                                ' The width grows by 25 and X later moves left by 25, keeping the
                                ' right edge fixed: a button at X 300 with width 80 ends at X 275
                                ' with width 105, right edge 380 both times.
                                newSize.Width = newSize.Width + 25

                                CType(dlgScreenPop, dlgScreenPop).btnAnswer.Size = newSize

                                CType(dlgScreenPop, dlgScreenPop).btnAnswer.Text = "&Disconnect"
                                Dim locpoint As Point = CType(dlgScreenPop, dlgScreenPop).btnAnswer.Location

                                locpoint.X = locpoint.X - 25
                                CType(dlgScreenPop, dlgScreenPop).btnAnswer.Location = locpoint

                                CType(dlgScreenPop, dlgScreenPop).btnAnswer.BackgroundImage = My.Resources.Answer_Btn_Enabled
                                CType(dlgScreenPop, dlgScreenPop).btnAnswer.DisabledBackground = My.Resources.Answer_Btn_Disabled
                                CType(dlgScreenPop, dlgScreenPop).btnAnswer.HoverBackground = My.Resources.Answer_Btn_Enabled_Hover
                                CType(dlgScreenPop, dlgScreenPop).btnAnswer.PressedBackground = My.Resources.Answer_Btn_Enabled_Pressed

                                DisplayAgtState()
                            End If
                        End If
                    End If
                Else
                    str1.Items("lblCall" & CallInfoList.Count).Text = CallInfoList.Count & "-Busy - " & strLastDialed
                    str1.Items("lblCall" & CallInfoList.Count).ForeColor = Color.Black
                    strStatus.Items("LblStatusCall" & CallInfoList.Count).ForeColor = Color.Black
                    str1.Items("lblCall" & CallInfoList.Count).Visible = True
                End If

            Case "My Info Changed"
                ProcessMyInfoChanged()

            Case "Outgoing Call"
                ' A pending conference or transfer consult type is cleared before
                ' ProcessOutboundCall runs.
                If bConsultCallType = ConsultType.Conference Or bConsultCallType = ConsultType.Transfer Then

                    bConsultCallType = ConsultType.None

                End If

                ProcessOutboundCall()

            Case "Another User Logined"
                ProcessAnotherUserLoggedIn()

            Case "Consult IncomingCall"
                modCommon.nIncomingType = 2
                bCOnsulted = True
                ProcessIncomingCall()

            Case "DND On Event Arrived"

                ' DND events are reflected only while mnuDND is enabled; the checks skip updates
                ' when the menu already matches, and ToolStripMenuItem28 and the DND label follow
                ' mnuDND.
                If mnuDND.Enabled = True Then
                    If mnuDND.Checked = False Then
                        mnuDND.Checked = True
                        ToolStripMenuItem28.Checked = mnuDND.Checked
                        lblStatusDND.ForeColor = SystemColors.ControlText
                    End If
                End If

            Case "DND Off Event Arrived"
                If mnuDND.Enabled = True Then
                    If mnuDND.Checked = True Then
                        mnuDND.Checked = False
                        ToolStripMenuItem28.Checked = mnuDND.Checked
                        lblStatusDND.ForeColor = SystemColors.GrayText
                    End If
                End If

            Case "Error MakeCall Arrived"
                ProcessMakeCallFailed()

            Case "Recall IncomingCall"
                ' A recall only records its incoming type; ProcessIncomingCall is not called for
                ' it.
                modCommon.nIncomingType = 3

            Case "Disconnect Error Arrived"
                ' Enabling DisconnectFailTimer is the only response to a disconnect error here.
                DisconnectFailTimer.Enabled = True


            Case "Agent Favorite List Event Arrived"
                If Not childFrmFavList Is Nothing Then
                    CType(childFrmFavList, frmFavoritesList).FavListUpdate()
                End If

            ' Select Case does not fall through in Visual Basic, so empty cases such as this one
            ' take no action.
            Case "Outbound Preview Event Arrived"
            Case "Call List End"
                'nothing to do

            Case "Set Break Event Arrived"

                ' The status button text changes and bBreak is set; the reset-break case below
                ' changes neither.
                tbtStatus.Text = "CnclStatus"
                bBreak = True
            Case "Reset Break Event Arrived"
            Case "Callback Counts Arrived"

                If Not childFrmMsgTicker Is Nothing Then
                    CType(childFrmMsgTicker, frmMessage).UpdateCbkList()
                End If

            Case "Abandoned Counts Arrived"
                If Not childFrmMsgTicker Is Nothing Then
                    CType(childFrmMsgTicker, frmMessage).UpdateAbdList()
                End If

            Case "Screen Update"
            Case "Password Arrived"

            Case "Campaign Start"


            Case "Campaign End"


            Case "Error Arrived"

                ' Every error except these two texts opens a new splash form owned by this form,
                ' showing the error description.
                If strText <> "Break is failed. (End Break)" And strText <> "Login failed." Then
                    Dim frmSplash1 As New frmSplash
                    AddOwnedForm(frmSplash1)

                    frmSplash1.Label1.Text = strText

                    ' The splash is made TopMost only while the pop is visible, so the message is
                    ' not hidden behind it.
                    If IsPopVisible() = False Then
                        frmSplash1.TopMost = False
                    Else
                        frmSplash1.TopMost = True
                    End If

                    Try
                        frmSplash1.Show()
                    Catch ex As Exception

                    End Try

                    ' A busy destination after a failed consult stops ConsultFailTimer.
                    If strText = "Destination is busy" Then
                        If bConsultfailed = True Then
                            ConsultFailTimer.Stop()
                        End If
                    End If

                End If

            Case "Logged Out"
            Case "Time Out"
            Case "Port Arrived"
            Case "Outbound Screen Pop"
            Case "Requested CallList Arrived"
            Case "Reserved Caller Info Arrived"
            Case "No More Preview Data"
            Case "Progress Event Arrived"
            Case "Recall List Arrived"
            Case "Emailback Counts Arrived"
            Case "Disconnected Hold"
                ' The net effect is that bXfer, bConf and bEmergency all end up False before the
                ' disconnect is processed.
                If bXfer = True Or bConf = True Or bEmergency = True Then
                    If bXfer = True Then
                        bXfer = False
                    End If

                    If bConf = True Then
                        bConf = False
                    End If

                    If bEmergency = True Then
                        bEmergency = False
                    End If
                End If
                ProcessCallDisconnected()
                DisplayAgtState()


            Case "Call Conference"
            Case "Call DisconnectedConference"
            Case "Call Consulted"

            Case "Call Conferenced"
                ' bCallConferenced stays True until the next "Call Connected" message clears it.
                bCallConferenced = True

            Case "Call Transfer"


                ' A transfer is handled locally as a disconnect, after SaveCallInfo has already
                ' run at the top of the handler.
                ProcessCallDisconnected()

            Case "Call Transferred"


                ' Once the transfer completes, the consult flag is cleared and the state display
                ' is refreshed only if a consult was active.
                If bCOnsulted Then
                    bCOnsulted = False
                    DisplayAgtState()
                End If

            Case "Call Held"
            Case "Call Retrieved"
            Case "Call OffHook"

        End Select

    End Sub

#End Region
End Class
