' Part of the agent's main form: it tracks whether the agent is logged in, tears the session down
' on logout, logs in again automatically from the split list the CTI control returns, and parses
' the fixed-width MyInfo record into shared per-group arrays. AutoLogin queries splits through
' AxSCall1 and passes up to eight of them to performLogin. getMyInfo and getAgtGrpInfo read the
' same record layout: the first also captures login time, security info and flag characters, while
' the second skips those and copies center IDs into the split list form. AgentLogout empties the
' same arrays those parsers fill and saves window visibility to the registry under the current
' agent ID before that ID is reset.
#Region " Class Definition "

#Region "Class Imports"

Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices


#End Region

Partial Friend Class frmACDAgent
    Inherits System.Windows.Forms.Form

#Region "Class Variables"

    ''' <summary>
    ''' Set to False by AgentLogout along with the other session flags.
    ''' </summary>
    Friend bLoggedIn As Boolean                 'determines if agent is logged in

    ''' <summary>
    ''' Held as Object, so the IsDisposed check in AgentLogout is late-bound, and the object is cast
    ''' to dlgDial only to close it.
    ''' </summary>
    Friend dlgDialPad As Object

    ''' <summary>
    ''' When True, AgentLogout disconnects AxSCP_WBD1 before resetting the rest of the form.
    ''' </summary>
    Public bWBLogin As Boolean

    ''' <summary>
    ''' Supplied as the password argument when AutoLogin calls performLogin.
    ''' </summary>
    Private strPass As String

#End Region

#Region "Controls"

    Friend WithEvents ToolStripMenuItem28 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblStatusCallState As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents AxSCP_WBD1 As AxSCP_WBDLib.AxSCP_WBD
    Friend WithEvents AgentStateTimer As System.Windows.Forms.Timer
    Friend WithEvents lblStatusTime As System.Windows.Forms.ToolStripStatusLabel

#End Region

    ''' <summary>
    ''' Looks at each populated split-list entry, skipping "" and the "Z" placeholder that AutoLogin
    ''' gives unused slots. The split name is the key text after its first 12 characters, the same
    ''' 12-character group prefix that getAgtGrpInfo matches on. The first strSplitStats entry with
    ''' that name gets Use = True only when the login column reads exactly "Logged In", and False
    ''' otherwise. Keys must be at least 12 characters long.
    ''' </summary>
    Friend Sub SplitStatInit()
        Dim y As Integer
        Dim z As Integer
        Dim strSplit As String
        Dim strTempSplit As String

        For y = 0 To CType(childFrmSplitList, frmSplitList).strSplits.Length - 1
            If CType(childFrmSplitList, frmSplitList).strSplits(y) <> "" AndAlso CType(childFrmSplitList, frmSplitList).strSplits(y) <> "Z" Then
                strSplit = ""
                strSplit = Trim(CType(childFrmSplitList, frmSplitList).strSplitKeys(y).Substring(12))
                For z = 0 To strSplitStats.Length - 1
                    If Not strSplitStats(z) Is Nothing Then
                        strTempSplit = ""
                        strTempSplit = strSplitStats(z).SplitName
                        If strSplit = strTempSplit Then
                            If CType(childFrmSplitList, frmSplitList).strLogin(y) = "Logged In" Then
                                strSplitStats(z).Use = True
                            Else
                                strSplitStats(z).Use = False
                            End If
                            ' Stops at the first name match, so a later strSplitStats entry with
                            ' the same name keeps its old Use value.
                            Exit For
                        End If
                    End If
                Next
            End If
        Next
    End Sub

#Region " Agent Log Out Function "

    '/*****************************************************************************
    '*
    '*  %name: AgentLogout
    '*
    '*  %description: This function logs an agent out of the system.
    '*
    '*****************************************************************************/
    Public Function AgentLogout() As Boolean
        ' The empty Catch means an exception in any step silently skips every step after it.
        ' The result is True only when every step completes.
        Try
            Dim y As Integer

            ' Both checks are needed: the field may be Nothing, or it may still hold a form that
            ' has already been disposed.
            If Not dlgDialPad Is Nothing Then
                If dlgDialPad.IsDisposed = False Then
                    CType(dlgDialPad, dlgDial).Close()
                End If
            End If
            If bWBLogin Then
                AxSCP_WBD1.Disconnect()
            End If


            ' The title bar is reset twice, once through the label and once through the window
            ' handle, using the same resource string.
            lblTitle.Text = objRes.LoadString(101)
            SetWindowText(CInt(Me.Handle), objRes.LoadString(101))

            bLoggedIn = False

            bLog1 = False
            bExWrap = False
            loadToolTips()
            strLastDialed = "" 'clear last dialed 

            tbtLogin.Text = objRes.LoadString(1490)
            tbtStatus.Text = "Status"
            tbtLoginSpec.Enabled = True
            tbtWrapup.Enabled = False
            tbtStatus.Enabled = False
            tbtStatusSpec.Enabled = False
            tbtCallRec.Enabled = False
            tbtReq.Enabled = False
            tbtDial.Enabled = False
            tbtAnswer.Enabled = False
            tbtRelease.Enabled = False
            tbtHold.Enabled = False
            tbtTransfer.Enabled = False
            tbtConference.Enabled = False


            mnuLogin.Text = objRes.LoadString(1562) ' "&Login"
            ToolStripMenuItem12.Text = objRes.LoadString(1562) ' "&Login"

            mnuView.Visible = False

            ToolStripMenuItem5.Visible = False
            ToolStripMenuItem6.Visible = False

            ToolStripMenuItem7.Visible = False
            ToolStripMenuItem9.Visible = False
            ToolStripMenuItem32.Visible = False
            CallerInformationPopupToolStripMenuItem.Visible = False

            mnuCallControl.Visible = False


            ToolStripMenuItem16.Visible = False
            mnuBreak.Enabled = False
            ToolStripMenuItem13.Enabled = False
            mnuBreak.Visible = False
            ToolStripMenuItem13.Visible = False

            mnuToggleWrapup.Visible = False
            ToolStripMenuItem14.Visible = False

            mnuPassword.Visible = False
            ToolStripMenuItem15.Visible = False

            'call this function just in case user clicks on exit that saving is done 1 more time to be sure 
            If Not childFrmFavList Is Nothing Then
                ' Favorites are saved here while the favorites form still exists, because it is
                ' closed further down.
                CType(childFrmFavList, frmFavoritesList).SaveFavesList()
            End If


            saveStats()
            CType(dlgOpt, dlgOptions).LoadWB()

            'disable timers
            FavAgtStateTimer.Enabled = False



            'close split/fave/msg list dialogues
            If Not childFrmSplitList Is Nothing Then
                ' Each child form gets bClosedByMain before Close, so the flag is already True
                ' when that form's closing code runs.
                CType(childFrmSplitList, frmSplitList).bClosedByMain = True
                CType(childFrmSplitList, Form).Close()
            End If

            If Not childFrmFavList Is Nothing Then
                CType(childFrmFavList, frmFavoritesList).bClosedByMain = True
                CType(childFrmFavList, Form).Close()
            End If

            If Not childFrmMsgTicker Is Nothing Then
                CType(childFrmMsgTicker, frmMessage).bClosedByMain = True
                CType(childFrmMsgTicker, Form).Close()
            End If

            If Not childFrmWB Is Nothing Then
                CType(childFrmWB, frmWallboard).bClosedByMain = True
                CType(childFrmWB, Form).Close()
            End If

            If Not childFrmAgtStats Is Nothing Then
                CType(childFrmAgtStats, frmAgtWallboard).bClosedByMain = True
                CType(childFrmAgtStats, Form).Close()
            End If
            intRetry = 0
            lblStatusLogin.BackColor = Color.Transparent
            lblStatusTime.BackColor = Color.Transparent

            'Reset agt login status message
            lblStatusLogin.Text = objRes.LoadString(138)

            'disable Agt state timer
            AgentStateTimer.Enabled = False
            lblStatusTime.Text = "00:00:00"
            lblStatusTime.ForeColor = Color.Gray
            lblStatusCallState.Text = ""

            'set status bar back to default values
            Me.lblStatusLockState.ForeColor = SystemColors.GrayText
            Me.lblStatusDND.ForeColor = SystemColors.GrayText
            mnuDND.Checked = False
            ToolStripMenuItem28.Checked = mnuDND.Checked
            Me.lblStatusAutoAnswer.ForeColor = SystemColors.GrayText
            Me.lblStatusVIP.ForeColor = SystemColors.GrayText

            'save which windows are shown
            Dim strState As String

            ' IIf returns Object, so "1" or "0" is converted back to a String on assignment.
            strState = IIf(bAgtStat = True, "1", "0")

            ' The registry path is built from strAgentStructure(1), so all five writes must come
            ' before that element is replaced by the reset below.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments\View\" & strAgentStructure(1), "AgtStat Wnd", strState)

            strState = ""
            strState = IIf(bFavorite = True, "1", "0")

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments\View\" & strAgentStructure(1), "Favorite Wnd", strState)

            strState = ""
            strState = IIf(bMsgTicker = True, "1", "0")

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments\View\" & strAgentStructure(1), "Message Wnd", strState)


            strState = ""
            strState = IIf(bSplitList = True, "1", "0")

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments\View\" & strAgentStructure(1), "SplitList Wnd", strState)


            strState = ""
            strState = IIf(bWallBoard = True, "1", "0")

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments\View\" & strAgentStructure(1), "Wallboard Wnd", strState)

            'reset structure
            strAgentStructure(1) = strAgtIDchg
            strAgentStructure(0) = strAgtDevChg

            'reset  grp info
            strAgtReqTime = Nothing
            ' Array.Clear sets each element to Nothing but keeps the array length, so getMyInfo
            ' and getAgtGrpInfo can fill the same slots again at the next login.
            Array.Clear(strAreaCode, 0, strAreaCode.Length)
            Array.Clear(strGrpID, 0, strGrpID.Length)
            Array.Clear(strPriGId, 0, strPriGId.Length)
            Array.Clear(strSecGId, 0, strSecGId.Length)
            'reset list of splits
            Array.Clear(strSplitList, 0, strSplitList.Length)
            Array.Clear(strTmpGrpNames, 0, strTmpGrpNames.Length)
            Array.Clear(strAgentLvl, 0, strAgentLvl.Length)
            Array.Clear(strRoutFlag, 0, strRoutFlag.Length)
            Array.Clear(strCompCode, 0, strCompCode.Length)
            Array.Clear(strCenterID, 0, strCenterID.Length)

            'reset login lists
            Array.Clear(CType(dlgLog, dlgLogin).strSplits, 0, CType(dlgLog, dlgLogin).strSplits.Length)


            If Not grpAgtList Is Nothing Then
                grpAgtList.Clear()
            End If


            ' Unlike the arrays above, grpResCode is also shrunk to zero length, so it has no
            ' slots until it is rebuilt.
            Array.Clear(grpResCode, 0, grpResCode.Length)
            Array.Resize(grpResCode, 0)

            'close popup windows
            For y = 0 To dlgPopList.Count - 1
                dlgPopList(y).Close()
            Next
            dlgPopList.Clear()

            bFlag = False

            ' A text box is changed only while it is editable. With strChkLoginServerIP = "1" it
            ' stays editable; any other value makes it read-only. A box that is already read-only
            ' stays that way.
            If CType(dlgOpt, dlgOptions).txtServer.ReadOnly = False Then
                CType(dlgOpt, dlgOptions).txtServer.ReadOnly = IIf(strChkLoginServerIP = "1", False, True)
            End If

            If CType(dlgOpt, dlgOptions).txtAgtID.ReadOnly = False Then
                CType(dlgOpt, dlgOptions).txtAgtID.ReadOnly = IIf(strChkLoginServerIP = "1", False, True)
            End If

            If CType(dlgOpt, dlgOptions).txtDevice.ReadOnly = False Then
                CType(dlgOpt, dlgOptions).txtDevice.ReadOnly = IIf(strChkLoginServerIP = "1", False, True)
            End If
            CType(dlgOpt, dlgOptions).txtDelay.ReadOnly = True
            CType(dlgOpt, dlgOptions).cboBreak.Enabled = False


            'used to repaint wallboard if user logs back on without wb being active
            bSplitStatFlag = True
            bAgtStatFlag = True

            Me.Invalidate()
            AgentLogout = True
        Catch ex As Exception

        End Try

    End Function

#End Region

#Region " Auto Login Function "

    ''' <summary>
    ''' Returns True only when performLogin succeeds. The result is False when the split query
    ''' returns anything other than "0", and an exception also leaves the default False.
    ''' </summary>
    Private Function AutoLogin() As Boolean


        Try
            Dim z As Integer
            Dim y As Integer
            Dim strTemp As String
            Dim strSplitRes As String
            Dim strResults() As String
            Dim strReason() As String
            ' The server address must be applied with CtiSetServerIP before the split query is
            ' made.
            AxSCall1.ServerIP = strServerIP
            AxSCall1.CtiSetServerIP()

            strSplitRes = AxSCall1.CtiGetAgentSplits(strAgentStructure(1), strAgentStructure(0))
            ShowLastErrorMsg("GetAgentSplits", "dlgLogin::getAgentSplits", True, True, True, True, False)

            If strSplitRes <> "0" Then
                AutoLogin = False
                Exit Function

            End If

            ' In GroupList, characters 8-11 hold the group count, which is converted implicitly to
            ' Integer ("0003" gives 3). Entries start at index 12 and are 44 characters apart, and
            ' 42 characters of each are kept; for y = 2 that is Substring(100, 42).
            strTemp = AxSCall1.GroupList
            z = strTemp.Substring(8, 4)

            For y = 0 To z - 1
                strTmpSplit(y) = strTemp.Substring(12 + (y * 44), 42)
            Next

            ' There are always eight slots. Each slot whose strTmpSplit entry is not Nothing gets
            ' the trimmed text after the first 12 characters as its name and "I" plus its index as
            ' its key, so slot 3 gets "I3". All other slots keep key "Z" and a Nothing name.
            Dim strSplits(7) As String
            Dim strSplitKeys() As String = {"Z", "Z", "Z", "Z", "Z", "Z", "Z", "Z"}

            For y = 0 To 7

                If Not strTmpSplit(y) Is Nothing Then

                    strSplits(y) = Trim(strTmpSplit(y).Substring(12))

                    strSplitKeys(y) = "I" & y

                End If

            Next


            ' Each output array gets two elements for performLogin to fill.
            ReDim strResults(1), strReason(1)
            If performLogin(strAgentStructure(0), strAgentStructure(1), strPass, strSplits, strSplitKeys, False, strResults, strReason, True) Then
                AutoLogin = True

            End If
        Catch ex As Exception

        End Try

    End Function

#End Region

#Region " FormatDate Function "
    ''' <summary>
    ''' An 8-character date such as "01-02-03" becomes "010203" (characters 0-1, 3-4 and 6-7);
    ''' input shorter than 8 characters gives "".
    ''' </summary>
    Private Function FormatDate(ByVal strdate As String) As String

        Dim strTemp As String = ""
        If strdate.Length >= 8 Then
            strTemp = strTemp & strdate.Substring(0, 2)
            strTemp = strTemp & strdate.Substring(3, 2)
            strTemp = strTemp & strdate.Substring(6, 2)

        End If
        Return (strTemp)

    End Function

#End Region

#Region " getMyInfo Function "

    ''' <summary>
    ''' Refreshes only the per-group arrays from MyInfo and does not touch login time or flag
    ''' fields. The arrays are cleared first, so slots beyond the new count are Nothing.
    ''' </summary>
    Public Sub getAgtGrpInfo()

        Try

            Dim strTmp As String
            Dim intInd As Integer
            Dim intTemp As Integer
            Dim strGrp As String
            Dim y As Integer


            Array.Clear(strTmpGrpNames, 0, strTmpGrpNames.Length)
            Array.Clear(strAreaCode, 0, strAreaCode.Length)
            Array.Clear(strCenterID, 0, strCenterID.Length)
            Array.Clear(strPriGId, 0, strPriGId.Length)
            Array.Clear(strSecGId, 0, strSecGId.Length)
            Array.Clear(strAgentLvl, 0, strAgentLvl.Length)
            Array.Clear(strRoutFlag, 0, strRoutFlag.Length)
            Array.Clear(strCompCode, 0, strCompCode.Length)

            modCommon.strMultiSplitCnt = "0"
            intInd = 0
            strTmp = AxSCall1.CtiGetMyInfo()
            ShowLastErrorMsg("GetMyInfo", "frmACDAgent::GetMyInfo", False, True, False, True, False)

            Try
                ' Logging runs only above level 1. Its own Try keeps a logging failure from
                ' reaching the outer Catch, which would log the agent out.
                If nLogLevel > 1 Then Log(5, 1, "LOG", "", "", "", 0, strTmp)
            Catch ex As Exception

            End Try


            'GETS CTI MY_INFO AND STORES IN STRTMP.
            intInd = intInd + 12
            intInd = intInd + 32
            intInd = intInd + 1
            intInd = intInd + 12
            intInd = intInd + 14   'server login time 
            intInd = intInd + 1
            intInd = intInd + 32    'getting Security Level Info 

            intInd = intInd + 1
            intInd = intInd + 1

            intInd = intInd + 1
            intInd = intInd + 1


            strMultiSplitCnt = strTmp.Substring(intInd, 1)
            intInd = intInd + 1

            ' A blank count means no groups. The count is a single character, so at most 9 groups
            ' are read, and any non-digit other than a space makes CInt fail and jumps to the
            ' Catch.
            If strMultiSplitCnt = " " Then strMultiSplitCnt = "0"

            'tricky!!!! use below to control how many checks the function does vs. the other 
            For intTemp = 0 To CInt(strMultiSplitCnt) - 1

                ' Each group record is 17 characters: center 2, area 2, primary 5, secondary 5,
                ' then level, routing flag and comp code of 1 each. With a count of "2", records
                ' start at 109 and 126.
                strCenterID(intTemp) = strTmp.Substring(intInd, 2)
                intInd = intInd + 2
                strAreaCode(intTemp) = strTmp.Substring(intInd, 2)
                intInd = intInd + 2
                'end area code 
                strPriGId(intTemp) = strTmp.Substring(intInd, 5)
                intInd = intInd + 5
                strSecGId(intTemp) = strTmp.Substring(intInd, 5)


                intInd = intInd + 5
                strAgentLvl(intTemp) = strTmp.Substring(intInd, 1)

                intInd = intInd + 1
                strRoutFlag(intTemp) = strTmp.Substring(intInd, 1)

                intInd = intInd + 1
                strCompCode(intTemp) = strTmp.Substring(intInd, 1)

                intInd = intInd + 1

                'funky but works to update splitlist form so that Comp Codes are updated
                If Not childFrmSplitList Is Nothing Then
                    'this sub is used at login, thus its too early to use .Invoke 
                    For y = 0 To CType(childFrmSplitList, frmSplitList).strSplitKeys.Length - 1

                        ' Area code plus primary plus secondary ID makes 12 characters, matched
                        ' against the first 12 characters of each split key. Only the first
                        ' matching split gets the center ID.
                        strGrp = strAreaCode(intTemp) + strPriGId(intTemp) + strSecGId(intTemp)

                        If (strGrp = CType(childFrmSplitList, frmSplitList).strSplitKeys(y).Substring(0, 12)) Then
                            CType(childFrmSplitList, frmSplitList).strCID(y) = strCenterID(intTemp)
                            Exit For
                        End If

                    Next


                End If
            Next

        Catch ex As Exception
            ' Any parse or call failure, such as a record too short for the offsets, shows the
            ' error, logs out at the CTI server, runs the local AgentLogout and clears the login
            ' time.
            MsgBox(objRes.LoadString(1632), MsgBoxStyle.Critical)
            AxSCall1.CtiLogout()
            AgentLogout()

            strServerLoginTime = ""
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try


    End Sub


    ''' <summary>
    ''' Returns strServerLoginTime, which is "" after a failure. Unlike getAgtGrpInfo it does not
    ''' clear the group arrays first, so slots beyond the new count keep values from before.
    ''' </summary>
    Public Function getMyInfo(Optional ByVal bInit As Boolean = False) As String
        Try
            Dim strTmp As String
            Dim intInd As Integer
            Dim intTemp As Integer


            modCommon.strMultiSplitCnt = "0"
            intInd = 0


            strTmp = AxSCall1.CtiGetMyInfo()
            ShowLastErrorMsg("GetMyInfo", "frmACDAgent::GetMyInfo", False, True, False, True, False)

            Try
                If nLogLevel > 1 Then Log(5, 1, "LOG", "", "MyInfo", "", 0, strTmp)
            Catch ex As Exception

            End Try


            'GETS CTI MY_INFO AND STORES IN STRTMP.

            intInd = intInd + 12
            intInd = intInd + 32
            intInd = intInd + 1
            intInd = intInd + 12

            ' With the 57-character header skipped, the login time occupies characters 57-70. One
            ' separator character follows it, so the security info is read from 72 to 103.
            strServerLoginTime = strTmp.Substring(intInd, 14)  'server login time 
            intInd = intInd + 14
            intInd = intInd + 1

            strSecLevelInfo = strTmp.Substring(intInd, 32)  'Security Level Info 
            If nLogLevel > 1 Then Log(5, 1, "LOG", "", "Security Level Info: ", "", 0, strSecLevelInfo)


            intInd = intInd + 32
            'read NADOptIn info 
            strNADOpt = strTmp.Substring(intInd, 1)
            intInd = intInd + 1
            strUsePhoneBk = strTmp.Substring(intInd, 1)
            intInd = intInd + 1


            strVIP = strTmp.Substring(intInd, 1)
            intInd = intInd + 1

            'handles ivr caller info 
            strIVR = strTmp.Substring(intInd, 1)
            intInd = intInd + 1


            strMultiSplitCnt = strTmp.Substring(intInd, 1)
            intInd = intInd + 1


            If strMultiSplitCnt = " " Then strMultiSplitCnt = "0"

            'tricky!!!! use below to control how many checks the function does vs. the other 
            For intTemp = 0 To CInt(strMultiSplitCnt) - 1

                strCenterID(intTemp) = strTmp.Substring(intInd, 2)
                intInd = intInd + 2
                strAreaCode(intTemp) = strTmp.Substring(intInd, 2)
                intInd = intInd + 2
                'end area code 
                strPriGId(intTemp) = strTmp.Substring(intInd, 5)
                intInd = intInd + 5
                strSecGId(intTemp) = strTmp.Substring(intInd, 5)


                intInd = intInd + 5
                strAgentLvl(intTemp) = strTmp.Substring(intInd, 1)

                intInd = intInd + 1
                strRoutFlag(intTemp) = strTmp.Substring(intInd, 1)

                intInd = intInd + 1
                strCompCode(intTemp) = strTmp.Substring(intInd, 1)

                intInd = intInd + 1

            Next

            ' Only "S" highlights the VIP label. Other values leave its color as it was, and
            ' AgentLogout sets it back to GrayText.
            If Not strVIP Is Nothing Then
                If strVIP = "S" Then
                    lblStatusVIP.ForeColor = SystemColors.ControlText
                End If
            End If
        Catch ex As Exception
            ' On failure the same CTI logout and local AgentLogout run as in getAgtGrpInfo, and
            ' the login time is cleared so the function returns "".
            MsgBox(objRes.LoadString(1632), MsgBoxStyle.Critical)
            AxSCall1.CtiLogout()
            AgentLogout()

            strServerLoginTime = ""
            Me.Cursor = Cursors.Default
        End Try


        Return (strServerLoginTime)

    End Function

#End Region


End Class

#End Region
