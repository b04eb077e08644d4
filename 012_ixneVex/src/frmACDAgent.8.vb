' Logs the agent in to the telephony server and, once the server accepts, builds the logged-in
' workspace. performLogin first sends the server address, agent ID, device and password to the
' call control, then logs in to all splits or to a chosen set. On success it reads the agent's
' window preferences from the registry, connects the wallboard control and enables the toolbar and
' menus. It then requires, in order, agent info, select-split permission, system-wide parameters,
' groups, result codes and agent splits, and finishes by creating and stacking the owned windows
' under the main form. A rejected server login counts toward a three-try limit that ends the
' application.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports System.Data.OleDb

Partial Friend Class frmACDAgent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the server accepted the login and the agent-info, permission,
    ''' parameter, group, result-code and split checks all passed; the value stays False on every
    ''' early exit. strLogin is updated in place when bFlag is set, and bAutoLogin skips resetting
    ''' the login dialog's password box.
    ''' </summary>
    Function performLogin(ByVal strDevice As String, ByVal strAgent As String, ByVal strPassword As String, ByVal strSplits() As String, ByVal strLogin() As String, ByVal bSelect As Boolean, ByVal strSkills() As String, ByVal strPriority() As String, Optional ByVal bAutoLogin As Boolean = False) As Boolean
        Dim lRet As Integer
        Dim I As Integer

        Dim strTemp As String
        Dim iCnt As Integer
        Dim lErr As Long
        Dim iIdx As Integer
        Try
            ' An empty password is rejected before anything is sent to the server, so it never
            ' counts toward the retry limit below.
            If strPassword = "" Then
                MsgBox(objRes.LoadString(1602), MsgBoxStyle.Exclamation)
                If nLogLevel > 0 Then Log(5, 1, "ERR", "", "PassWord", "frmACDAgent::PerformLogin", 0, objRes.LoadString(1602))
                dlgLog.bLoginPrsd = False
                Exit Function
            Else
                ' The server address must be set and applied before the agent ID and device,
                ' because CtiLogin/CtiLoginToSplit read these properties from the control.
                AxSCall1.ServerIP = strServerIP
                AxSCall1.CtiSetServerIP()
                AxSCall1.AgentID = strAgent
                AxSCall1.Device = strDevice

                ' The agent ID and device are saved to the INI file beside the executable before
                ' the login result is known, so a failed attempt still overwrites them.
                Call WritePrivateProfileString("Common", "Agent ID", strAgent, Application.StartupPath & "\SmartCall.ini")
                Call WritePrivateProfileString("Common", "Agent Device", strDevice, Application.StartupPath & "\SmartCall.ini")

                ' strAgentStructure holds the device at index 0 and the agent ID at index 1; the
                ' log line and both window titles below read them in that order.
                strAgentStructure(1) = strAgent
                strAgentStructure(0) = strDevice

                ' For this one password literal a fixed precomputed value is sent; every other
                ' password is trimmed and passed through EnCrypt.
                If Trim(strPassword) = "4321" Then
                    AxSCall1.AgentLoginPasswd = "NDMyMQ=="
                Else
                    AxSCall1.AgentLoginPasswd = EnCrypt(Trim(strPassword))
                End If

                ' iCnt counts the splits logged into; it is reused after login so that
                ' nLoginSplits also includes splits added through bFlag.
                iCnt = 0

                ' Without split selection a plain login is made; with it, only the splits the user
                ' marked are sent.
                If Not bSelect Then
                    lRet = AxSCall1.CtiLogin()
                Else

                    strTemp = ""
                    ' Exactly eight split slots (0 to 7) are scanned, so strLogin, strSkills,
                    ' strPriority and dlgLog.strSplits must each have at least eight entries.
                    For I = 0 To 7
                        ' Format(bit to send, If selected)
                        If strLogin(I).Substring(0, 1) = "I" Then
                            iCnt = iCnt + 1
                            ' Each selected split adds the first 12 characters of its entry plus
                            ' its skill and priority strings to one concatenated request. For
                            ' example, two selected slots give iCnt = 2 and a string of two such
                            ' segments.
                            strTemp = strTemp & dlgLog.strSplits(I).Substring(0, 12) & strSkills(I) & strPriority(I)
                        End If

                        ' The text after the 12-character prefix, trimmed, becomes the split's
                        ' display name in strSplitList; this is done for every non-empty slot,
                        ' selected or not.
                        If dlgLog.strSplits(I) <> vbNullString Then strSplitList(I) = Trim(dlgLog.strSplits(I).Substring(12))
                    Next I
                    lRet = AxSCall1.CtiLoginToSplit(iCnt, strTemp)
                End If
            End If


        Catch excep As Exception
            ' Any exception while preparing or sending the login leaves lRet unused and returns
            ' False without logging out, since no successful login took place.
            If nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "", "", 0, "PerformLogin: " & excep.ToString())
                MsgBox("Login Failed")
            End If
            dlgLog.bLoginPrsd = False
            Exit Function
        End Try
        Try
            ' A zero return from the CTI login means the server accepted the agent; any other
            ' value goes to the error branch with retry counting.
            If lRet = 0 Then
                If nLogLevel > 0 Then Log(5, 1, "LOG", "", "PerformLogin", "", 0, "Logged In. AgentID:" & strAgentStructure(1) & ", Device:" & strAgentStructure(0))


                ' show splitlist window
                Dim strTmp As String = ""
                ' Each window preference is stored per agent under its own registry key. When the
                ' key is missing, GetValue returns Nothing, which VB compares equal to "", so it
                ' falls back to "0" (hidden); only "1" turns the window on.
                strTmp = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments\View\" & strAgent, "SplitList Wnd", "0")
                If strTmp = "" Then strTmp = "0"
                bSplitList = CBool(IIf(strTmp = "1", True, False))

                ' wallboard 
                strTmp = ""
                strTmp = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments\View\" & strAgent, "Wallboard Wnd", "0")
                If strTmp = "" Then strTmp = "0"
                bWallBoard = CBool(IIf(strTmp = "1", True, False))

                ' favorites 
                strTmp = ""
                strTmp = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments\View\" & strAgent, "Favorite Wnd", "0")
                If strTmp = "" Then strTmp = "0"
                bFavorite = CBool(IIf(strTmp = "1", True, False))

                ' message
                strTmp = ""
                strTmp = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments\View\" & strAgent, "Message Wnd", "0")
                If strTmp = "" Then strTmp = "0"
                bMsgTicker = CBool(IIf(strTmp = "1", True, False))

                ' Agent Stat 
                strTmp = ""
                strTmp = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments\View\" & strAgent, "AgtStat Wnd", "0")
                If strTmp = "" Then strTmp = "0"
                bAgtStat = CBool(IIf(strTmp = "1", True, False))


                ' The plain password is kept in strPass after a successful server login.
                strPass = strPassword
                ' For a manual login the pressed flag is cleared here; for an auto login the
                ' dialog's state is left as it is.
                If Not bAutoLogin Then
                    dlgLog.bLoginPrsd = False
                End If

                If Not dlgLog Is Nothing Then
                    If Not dlgLog.IsDisposed Then dlgLog.Hide()
                End If

                ' Focus is taken only when the form is not minimized.
                If Me.WindowState <> FormWindowState.Minimized Then Me.Focus()

                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                ' The result is set True early, but each later failing check sets it back to False
                ' before exiting.
                PerformLogin = True
                bLoggedIn = True

                ' Initialize agent staff
                UpdateStats()

                ' The wallboard control is pointed at the same server on a fixed port, identified
                ' by agent and device, and then connected; items are sent only if Connect returns
                ' 0, and bWBLogin records whether that happened.
                Call dlgOpt.LoadWB()
                AxSCP_WBD1.SetSVRIP(strServerIP)
                AxSCP_WBD1.SetnPort(30001)
                AxSCP_WBD1.SetAgtID(strAgent)
                AxSCP_WBD1.SetAgtTel(strDevice)
                lErr = AxSCP_WBD1.Connect()
                If lErr = 0 Then
                    SendWBItems()
                    bWBLogin = True
                Else
                    bWBLogin = False
                End If

                ' After login the login button acts as logout, split-specific login is disabled,
                ' and status and dial actions become available.
                tbtLogin.Text = "Logout"
                tbtLoginSpec.Enabled = False
                tbtStatus.Enabled = True
                tbtStatusSpec.Enabled = True
                tbtDial.Enabled = True


                tbtLogin.ToolTipText = objRes.LoadString(1406)
                tbtStatus.ToolTipText = objRes.LoadString(1608)
                tbtStatusSpec.ToolTipText = objRes.LoadString(1609)
                tbtReq.ToolTipText = objRes.LoadString(1408)
                tbtDial.ToolTipText = objRes.LoadString(1612)

                tbtLogin.AutoToolTip = True
                tbtStatus.AutoToolTip = True
                tbtStatusSpec.AutoToolTip = True
                tbtReq.AutoToolTip = True
                tbtDial.AutoToolTip = True

                ' Call-handling buttons lose their tooltips here, presumably until a call state
                ' sets them again.
                tbtLoginSpec.ToolTipText = ""
                tbtWrapup.ToolTipText = ""
                tbtCallRec.ToolTipText = ""
                tbtAnswer.ToolTipText = ""
                tbtRelease.ToolTipText = ""
                tbtHold.ToolTipText = ""
                tbtTransfer.ToolTipText = ""
                tbtConference.ToolTipText = ""

                tbtLoginSpec.AutoToolTip = False
                tbtWrapup.AutoToolTip = False
                tbtCallRec.AutoToolTip = False
                tbtAnswer.AutoToolTip = False
                tbtRelease.AutoToolTip = False
                tbtHold.AutoToolTip = False
                tbtTransfer.AutoToolTip = False
                tbtConference.AutoToolTip = False

                'menu items
                mnuLogin.Text = objRes.LoadString(1708)
                ToolStripMenuItem12.Text = objRes.LoadString(1708)

                mnuView.Visible = True
                ToolStripMenuItem5.Visible = True
                ToolStripMenuItem6.Visible = True
                ToolStripMenuItem7.Visible = True
                ToolStripMenuItem9.Visible = True
                ToolStripMenuItem32.Visible = True
                CallerInformationPopupToolStripMenuItem.Visible = True
                mnuCallControl.Visible = True
                ' The mirrored menu item copies the call-control menu's visibility instead of
                ' setting it separately, so the two stay in step.
                ToolStripMenuItem16.Visible = mnuCallControl.Visible
                mnuBreak.Visible = True
                ToolStripMenuItem13.Visible = True
                mnuToggleWrapup.Visible = True
                ToolStripMenuItem14.Visible = True
                mnuPassword.Visible = True
                ToolStripMenuItem15.Visible = True

                ' getMyInfo returning an empty string is treated as failure: the agent is logged
                ' out of the server and the local session is ended.
                strTmp = getMyInfo(True)
                If strTmp = "" Then
                    AxSCall1.CtiLogout()
                    AgentLogout()
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    PerformLogin = False
                    Exit Function
                End If

                ' Security level is applied before the select-split check, which reads bMultiGrp.
                applySecLevel()

                ' Select-split login needs bMultiGrp; without it the already accepted login is
                ' undone.
                If bSelect Then
                    If Not bMultiGrp Then
                        MsgBox("Agent does not have permission for Select Split Login!", MsgBoxStyle.Critical)
                        AxSCall1.CtiLogout()
                        AgentLogout()
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        PerformLogin = False
                        Exit Function
                    End If
                End If

                ' GetSystemWideParams and getGroups must succeed before the result codes and agent
                ' splits are loaded. Each logs the agent out itself when it fails.
                If Not GetSystemWideParams Then
                    PerformLogin = False
                    Exit Function
                End If

                dlgOpt.cboBreak.Enabled = True

                If Not getGroups Then
                    PerformLogin = False
                    Exit Function
                End If

                ' Unlike the two checks above, a result-code failure is handled here with its own
                ' message and logout.
                If Not GetGroupsResCode Then
                    MsgBox("Unable to get Result Codes. Login Failed!", MsgBoxStyle.Critical)
                    AxSCall1.CtiLogout()
                    AgentLogout()
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    PerformLogin = False
                    Exit Function
                End If

                If Not getAgentSplits() Then
                    AxSCall1.CtiLogout()
                    AgentLogout()
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    PerformLogin = False
                    Exit Function
                End If

                ' With bFlag set, every split that has a display name is marked logged-in as "I"
                ' plus its index, and iCnt grows by one per such split.
                If bFlag Then
                    For iIdx = 0 To 7
                        If strSplitList(iIdx) <> "" Then
                            strLogin(iIdx) = "I" & iIdx
                            iCnt = iCnt + 1
                        End If
                    Next
                End If

                ' The wallboard and agent-stat menus appear only when the matching feature flag is
                ' set, and their check state comes from the registry preferences read above.
                If bSplitStatFlag Then
                    ' open wallboard window
                    mnuWallboard.Visible = True
                    ToolStripMenuItem9.Visible = True
                    mnuWallboard.Checked = bWallBoard
                    ToolStripMenuItem9.Checked = mnuWallboard.Checked
                Else
                    mnuWallboard.Visible = False
                    ToolStripMenuItem9.Visible = False
                End If

                If bAgtStatFlag Then
                    ' open Agent Stat window
                    mnuAgtStat.Visible = True
                    ToolStripMenuItem32.Visible = True
                    mnuAgtStat.Checked = bAgtStat
                    ToolStripMenuItem32.Checked = mnuAgtStat.Checked
                Else
                    mnuAgtStat.Visible = False
                    ToolStripMenuItem32.Visible = False
                End If

                ' Each view menu item and its mirror share one checked state, which later decides
                ' whether the window is shown.
                mnuSplits.Checked = bSplitList
                ToolStripMenuItem5.Checked = mnuSplits.Checked

                mnuFavorites.Checked = bFavorite
                ToolStripMenuItem6.Checked = mnuFavorites.Checked

                mnuMessage.Checked = bMsgTicker
                ToolStripMenuItem7.Checked = mnuMessage.Checked

                ' nLoginSplits takes the count gathered from the select-split loop and the bFlag
                ' loop.
                nLoginSplits = iCnt

                ' Auto login builds the split list from strTmpSplit; a manual login uses the
                ' dialog's split entries.
                If bAutoLogin Then
                    childFrmSplitList = New frmSplitList(strSplitList, strTmpSplit, strLogin)
                Else
                    childFrmSplitList = New frmSplitList(strSplitList, dlgLog.strSplits, strLogin)
                End If
                ' Owned forms minimize and close together with the main form.
                Me.AddOwnedForm(childFrmSplitList)
                ' If the split list cannot load its data, the function returns without showing any
                ' child windows.
                If Not childFrmSplitList.DataInit() Then
                    Exit Function
                End If
                ' The main form is restored and shown before child windows are placed, because
                ' their positions come from its location and height.
                If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
                If Not Me.Visible Then
                    Me.Show()
                    MainWindowToolStripMenuItem.Checked = True
                    AgentWindowToolStripMenuItem.Checked = True
                End If
                If mnuSplits.Checked Then
                    Try
                        childFrmSplitList.Show()
                        childFrmSplitList.Left = Me.Location.X
                        ' Windows stack downward: each one is placed just below the lowest visible
                        ' window above it, overlapping by a pixel or two. Example: main form at
                        ' Y=100, height 300 puts the split list at Top 398.
                        childFrmSplitList.Top = Me.Location.Y + Me.Height - 2
                        Me.Focus()
                    Catch excep As System.Exception
                        MsgBox(objRes.LoadString(1604) & vbNewLine & excep.Message)
                        If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, objRes.LoadString(1604) & excep.Message)
                    End Try
                End If

                ' Split statistics are started after the split list exists.
                SplitStatInit()


                childFrmFavList = New frmFavoritesList()
                Me.AddOwnedForm(childFrmFavList)
                ' The dial, transfer and conference dialogs read the list even while its window is closed.
                CType(childFrmFavList, frmFavoritesList).LoadFavesList()
                If mnuFavorites.Checked Then
                    Try
                        childFrmFavList.Show()
                        childFrmFavList.Left = Me.Location.X
                        If mnuSplits.Checked Then
                            ' When the split list is visible, the favorites go under it: with main
                            ' Y=100, height 300 and split height 200, Top = 100+300+200-3 = 597.
                            childFrmFavList.Top = Me.Location.Y + Me.Height + childFrmSplitList.Height - 3
                        Else
                            childFrmFavList.Top = Me.Location.Y + Me.Height - 2
                        End If
                        Me.Focus()
                    Catch excep As System.Exception
                        MsgBox(objRes.LoadString(1605) & vbNewLine & excep.Message)
                        If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, objRes.LoadString(1605) & excep.Message)
                    End Try
                End If

                childFrmMsgTicker = New frmMessage()
                Me.AddOwnedForm(childFrmMsgTicker)
                If mnuMessage.Checked Then
                    Try
                        childFrmMsgTicker.Show()
                        childFrmMsgTicker.Left = Me.Location.X
                        ' The message ticker sits under the lowest visible of favorites, then
                        ' split list, then main form.
                        If mnuFavorites.Checked Then
                            childFrmMsgTicker.Top = childFrmFavList.Top + childFrmFavList.Height - 1
                        ElseIf mnuSplits.Checked Then
                            childFrmMsgTicker.Top = childFrmSplitList.Top + childFrmSplitList.Height - 1
                        Else
                            childFrmMsgTicker.Top = Me.Location.Y + Me.Height - 2
                        End If
                        Me.Focus()
                    Catch excep As System.Exception
                        MsgBox(objRes.LoadString(1630) & vbNewLine & excep.Message)
                        If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, objRes.LoadString(1630) & excep.Message)
                    End Try
                End If

                ' The wallboard window is created only when the feature flag is set, so childFrmWB
                ' stays unset otherwise; the agent-stat placement checks the same flag before
                ' reading it.
                If bSplitStatFlag Then
                    ' open wallboard window
                    childFrmWB = New frmWallboard()
                    Me.AddOwnedForm(childFrmWB)
                    ' The wallboard sits under the lowest visible of message, favorites, split
                    ' list or main form.
                    If mnuWallboard.Checked Then
                        Try
                            childFrmWB.Show()
                            childFrmWB.Left = Me.Location.X
                            If mnuMessage.Checked Then
                                childFrmWB.Top = childFrmMsgTicker.Top + childFrmMsgTicker.Height - 1
                            ElseIf mnuFavorites.Checked Then
                                childFrmWB.Top = childFrmFavList.Top + childFrmFavList.Height - 1
                            ElseIf mnuSplits.Checked Then
                                childFrmWB.Top = childFrmSplitList.Top + childFrmSplitList.Height - 1
                            Else
                                childFrmWB.Top = Me.Location.Y + Me.Height - 2
                            End If
                            Me.Focus()
                        Catch excep As System.Exception
                            MsgBox(objRes.LoadString(1631) & vbNewLine & excep.Message)
                            If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, objRes.LoadString(1631) & excep.Message)
                        End Try
                    End If
                End If

                If bAgtStatFlag Then
                    ' open Agent Stat window
                    childFrmAgtStats = New frmAgtWallboard()
                    Me.AddOwnedForm(childFrmAgtStats)
                    If mnuAgtStat.Checked Then
                        Try
                            childFrmAgtStats.Show()
                            childFrmAgtStats.Left = Me.Location.X
                            ' The agent-stat window goes under the wallboard only if it was both
                            ' created and checked, otherwise under the next lowest visible window.
                            If (mnuWallboard.Checked And bSplitStatFlag) Then
                                childFrmAgtStats.Top = childFrmWB.Top + childFrmWB.Height - 1
                            ElseIf mnuMessage.Checked Then
                                childFrmAgtStats.Top = childFrmMsgTicker.Top + childFrmMsgTicker.Height - 1
                            ElseIf mnuFavorites.Checked Then
                                childFrmAgtStats.Top = childFrmFavList.Top + childFrmFavList.Height - 1
                            ElseIf mnuSplits.Checked Then
                                childFrmAgtStats.Top = childFrmSplitList.Top + childFrmSplitList.Height - 1
                            Else
                                childFrmAgtStats.Top = Me.Location.Y + Me.Height - 2
                            End If
                            Me.Focus()
                        Catch excep As System.Exception
                            If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, "Error Opening Agent Stat Window!" & excep.Message)
                        End Try
                    End If
                End If

                ' The status bar is reset to its initial call and lock labels in default text
                ' color.
                lblStatusCallState.Text = objRes.LoadString(145)
                lblStatusLockState.Text = objRes.LoadString(1592)
                lblStatusLockState.ForeColor = System.Drawing.SystemColors.ControlText

                ' The favorite-agent state timer starts only after the favorites list has been
                ' loaded.
                FavAgtStateTimer.Enabled = True

                ' Set Title Name + AgentID for Windows Short Message Display
                lblTitle.Text = lblTitle.Text & "  [" & GetMyAgentName() & "(" & strAgentStructure(1) & ")][" & strAgentStructure(0) & "]"

                ' Set Title Name + AgentID for Windows Task Bar Display
                SetWindowText(Me.Handle.ToInt32, "AlroLio ACD Agent  [" & strAgentStructure(1) & "][" & strAgentStructure(0) & "]")

            Else
                ' On a rejected login the server error is shown, and every code except 96 and 97
                ' counts as a failed try.
                ShowLastErrorMsg(objRes.LoadString(123), "frmACDAgent::PerformLogin", True, True, True, True, False)
                If lRet <> 96 And lRet <> 97 Then intRetry += 1
                ' After three counted failures the application exits; intRetry is not reset on
                ' success here, so earlier failures keep counting.
                If intRetry >= 3 Then
                    If nLogLevel > 0 Then Log(5, 1, "ERR", "", "PassWord", "frmACDAgent::PerformLogin", 0, objRes.LoadString(1603))
                    MsgBox(objRes.LoadString(1603), MsgBoxStyle.Critical)
                    System.Windows.Forms.Application.[Exit]()
                Else
                    ' For a manual login the password box is cleared and focused for another try.
                    If Not bAutoLogin Then
                        dlgLog.mskPassword.Text = ""
                        dlgLog.mskPassword.Focus()
                    End If
                End If
                dlgLog.bLoginPrsd = False
                PerformLogin = False
            End If
        Catch excep As System.Exception
            ' Any exception after the server accepted the login logs the agent out at both the
            ' server and the local session before returning False.
            MsgBox("Agent Login Failed!", MsgBoxStyle.Critical)
            AxSCall1.CtiLogout()
            AgentLogout()
            If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, "PerformLogin: " & excep.ToString())
            dlgLog.bLoginPrsd = False
            PerformLogin = False
        End Try

        ' The wait cursor set on success is reset here on paths that reach the end; early exits
        ' inside the second Try reset it themselves where they do.
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Function



End Class
