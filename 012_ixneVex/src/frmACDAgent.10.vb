' Sets up the agent form after login and keeps it in step with the CTI and wallboard controls.
' GetSystemWideParams reads three fixed-width parameter strings from AxSCall1 and parses them into
' the supervisor number, the call recorder flag, the auto-answer and wrap-up timers, the break
' list (which also sets a starting break) and the agent list. applySecLevel turns the security
' string in strSecLevelInfo into menu states, flags and options-dialog settings.
' GetSystemWideParams reads mnuAutoAns.Enabled and txtDelay.ReadOnly, which applySecLevel sets, so
' their values at call time decide its branches. SendWBItems and UpdateWBItems build the shared
' nSelItemIndex array from the used statistics and push it to AxSCP_WBD1, and DND toggles
' do-not-disturb with rollback on failure.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports Microsoft.Win32
Imports Microsoft.VisualBasic

Imports System.Text.RegularExpressions
Imports System.Threading
Imports TAPI3Lib
Imports ixneVex.modCommon

Partial Friend Class frmACDAgent
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripMenuItem29 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtendWrapUpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem


    ''' <summary>
    ''' Gets buffers 0, 1 and 2 from CtiGetSystemWideParameter and reads fields at fixed offsets.
    ''' Any exception, including a Substring on a buffer that is too short, goes to the Catch block.
    ''' That block shows a message, logs out through CtiLogout and AgentLogout, and returns False.
    ''' Otherwise the function returns True.
    ''' </summary>
    Public Function GetSystemWideParams() As Boolean

        Dim n As Integer
        Dim nBreaks As Integer
        Dim nSize As Integer
        Dim bFound As Boolean
        Dim bCheckAutoAnswerTime As Boolean
        Dim bAutoAnswer As Boolean
        Dim strSplitStatBuf As String
        Dim strBreakBuf As String
        Dim strLogin As String
        Dim strBuf As String
        Dim strTempBuf As String
        Dim strLastBreak As String = ""
        Dim strVal As String
        Dim nLastBreak As Integer

        Dim AutoAnswerTimeValue As String
        Dim registrykey As RegistryKey
        Dim subKey As RegistryKey
        Dim valueNames As String()
        Dim bValueExists As Boolean
        Dim y As Integer
        Dim bDefaultBreak As Integer
        Dim lRetVal As Long
        Dim objAgent As Agent

        Try
            bCheckAutoAnswerTime = False
            bAutoAnswer = False
            strSplitStatBuf = AxSCall1.CtiGetSystemWideParameter(0)
            If nLogLevel > 0 Then
                Log(5, 1, "LOG", "", "SystemWideParam", "", 0, "SupervisorNum: " & strSplitStatBuf)
            End If

            ' Takes the 32 characters at offsets 14 to 45 and keeps only the digits, so " 12-34 "
            ' becomes "1234". Buffer 0 must be at least 47 characters long, because offset 46 is
            ' also read.
            strVal = strSplitStatBuf.Substring(14, 32)
            strSuperVisorNum = ""
            For n = 0 To strVal.Length - 1
                If IsNumeric(strVal.Substring(n, 1)) Then
                    strSuperVisorNum = strSuperVisorNum & strVal.Substring(n, 1)
                End If
            Next
            bUseCallRecorder = IIf(strSplitStatBuf.Substring(46, 1) = "Y", True, False)
            ' Every branch below overwrites bAutoAnswer, so the value taken from the menu here is
            ' only a starting point.
            If mnuAutoAns.Enabled Then
                mnuAutoAns.Checked = IIf(strUseAutoAnswer = "1", True, False)
                ToolStripMenuItem29.Checked = mnuAutoAns.Checked
            End If
            bAutoAnswer = mnuAutoAns.Checked

            ' When the delay box is editable, a per-user registry value under the agent's
            ' environment key, strAgentStructure(1), sets the time. The on/off flag still comes
            ' from the buffer.
            If Not CType(dlgOpt, dlgOptions).txtDelay.ReadOnly Then
                AutoAnswerTimeValue = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments\View\" & strAgentStructure(1), "Auto Answer Time", "")
                If AutoAnswerTimeValue = "" Then
                    ' The field at offsets 4 to 8 holds four digits of milliseconds followed by a
                    ' Y or N flag. For example, "3000Y" turns auto-answer on, sets
                    ' strAutoAnswerTime to "3" and sets Interval to 3000. "1500Y" gives "1.5" and
                    ' Interval 1500. A trimmed field shorter than four characters throws in
                    ' Substring.
                    strVal = Trim(strSplitStatBuf.Substring(4, 5))
                    If strVal <> Nothing Then
                        If UCase(strVal.Substring(strVal.Length - 1, 1)) = "Y" Then
                            bAutoAnswer = True
                        Else
                            bAutoAnswer = False
                        End If
                        strAutoAnswerTime = (CInt(strVal.Substring(0, 4)) / 1000)
                        If nLogLevel > 0 Then
                            Log(5, 1, "LOG", "", "AutoAnswerTime", "", 0, strAutoAnswerTime)
                        End If
                        AutoAnswerTimer.Interval = CInt(strVal.Substring(0, 4))
                    Else
                        ' An empty field turns auto-answer off and defaults to 10 seconds (10000
                        ' ms).
                        bAutoAnswer = False
                        strAutoAnswerTime = "10"
                        AutoAnswerTimer.Interval = CInt(strAutoAnswerTime) * 1000
                    End If
                Else
                    strVal = Trim(strSplitStatBuf.Substring(4, 5))
                    If strVal <> Nothing AndAlso UCase(strVal.Substring(strVal.Length - 1, 1)) = "Y" Then
                        bAutoAnswer = True
                    Else
                        bAutoAnswer = False
                    End If
                    ' The registry value is in seconds. Math.Max keeps the interval at least 1 ms,
                    ' because a Forms Timer rejects an Interval below 1, so "0" gives 1. A
                    ' non-numeric value throws in CLng.
                    strAutoAnswerTime = AutoAnswerTimeValue
                    If nLogLevel > 0 Then
                        Log(5, 1, "LOG", "", "AutoAnswerTime", "", 0, strAutoAnswerTime)
                    End If
                    AutoAnswerTimer.Interval = Math.Max(1L, CLng(strAutoAnswerTime) * 1000)
                End If
            Else
                ' When the delay box is read-only, the buffer alone sets the time. Any stored
                ' per-user override is then deleted so it cannot take effect on a later login.
                strVal = Trim(strSplitStatBuf.Substring(4, 5))
                If strVal <> Nothing Then
                    If UCase(strVal.Substring(strVal.Length - 1, 1)) = "Y" Then
                        bAutoAnswer = True
                    Else
                        bAutoAnswer = False
                    End If
                    strAutoAnswerTime = (CInt(strVal.Substring(0, 4)) / 1000)
                    If nLogLevel > 0 Then
                        Log(5, 1, "LOG", "", "AutoAnswerTime", "", 0, strAutoAnswerTime)
                    End If
                    AutoAnswerTimer.Interval = CInt(strVal.Substring(0, 4))
                Else
                    bAutoAnswer = False
                    strAutoAnswerTime = "10"
                    AutoAnswerTimer.Interval = CInt(strAutoAnswerTime) * 1000
                End If

                registrykey = RegistryKey.OpenBaseKey(RegistryHive.CurrentUser, RegistryView.Default)
                ' The key is opened writable (True) because DeleteValue is called on it.
                subKey = registrykey.OpenSubKey("Software\ACD\Agent\Environments\View\" & strAgentStructure(1), True)
                If subKey IsNot Nothing Then
                    valueNames = subKey.GetValueNames()
                    bValueExists = False
                    ' The value names are scanned first because DeleteValue with only a name
                    ' throws when the value does not exist.
                    For y = 0 To valueNames.Length - 1
                        If valueNames(y) = "Auto Answer Time" Then
                            bValueExists = True
                            Exit For
                        End If
                    Next
                    If bValueExists Then
                        subKey.DeleteValue("Auto Answer Time")
                    End If
                    subKey.Close()
                End If
                registrykey.Close()
            End If
            ' Runs after strAutoAnswerTime is settled on every path, so the dialog shows the final
            ' value.
            CType(dlgOpt, dlgOptions).UpdateAutoAnswerTime()

            ' The field at offsets 10 to 12 sets the auto wrap-up seconds. " 30" gives 30 and "0"
            ' or non-numeric text gives 5. "N" leaves strAutoWrapupTime at its earlier value, and
            ' the interval below uses that value.
            strVal = Trim(strSplitStatBuf.Substring(10, 3))
            If strVal <> Nothing Then
                If UCase(strVal) = "N" Then
                    bCheckAutoAnswerTime = True
                ElseIf IsNumeric(strVal) AndAlso CLng(strVal) >= 1 Then
                    strAutoWrapupTime = CInt(strVal)
                    bCheckAutoAnswerTime = False
                Else
                    strAutoWrapupTime = "5"
                    bCheckAutoAnswerTime = False
                End If
            Else
                strAutoWrapupTime = "5"
                bCheckAutoAnswerTime = False
            End If
            AUtoEndWrapUpTimer.Interval = CInt(strAutoWrapupTime) * 1000

            ' The break buffer starts with a 4-character count, followed by 54-character records.
            ' In each record, a 3-character code sits at 4+54n, the default flag at 7+54n and a
            ' 50-character name at 8+54n. For example, record n=1 has its code at 58 and its name
            ' at 62.
            strBreakBuf = AxSCall1.CtiGetSystemWideParameter(1)
            bDefaultBreak = -1
            strTempBuf = ""
            If strBreakBuf <> Nothing Then
                nSize = 16
                ' Clearing the old entries means a shorter list this time leaves no stale breaks
                ' behind. Break labels are written into sttStatistics from index 16 upward.
                Array.Clear(strBreaks, 0, strBreaks.Length)


                If IsNumeric(strBreakBuf.Substring(0, 4)) Then
                    nBreaks = CInt(strBreakBuf.Substring(0, 4))
                    For n = 0 To nBreaks - 1
                        strLastBreak = ""
                        nLastBreak = CInt(Trim(strBreakBuf.Substring(4 + (54 * n), 3)))
                        strBreaks(n) = nLastBreak
                        ' Each entry ends up as "code^name^flag", such as "3^Lunch^N".
                        strBreaks(n) = strBreaks(n) & "^" & Trim(strBreakBuf.Substring(8 + (54 * n), 50))
                        sttStatistics(nSize).Label = Trim(strBreakBuf.Substring(8 + (54 * n), 50)) & " (Break" & n + 1 & ")"
                        nSize = nSize + 1
                        strLastBreak = strBreakBuf.Substring(7 + (54 * n), 1)
                        strBreaks(n) = strBreaks(n) & "^" & strLastBreak

                        ' When several records are flagged Y, the last one wins.
                        If strLastBreak = "Y" Then
                            bDefaultBreak = nLastBreak
                        End If

                        ' strTempBuf records that the saved intDefaultBreak is still flagged as a
                        ' default, so it can be kept instead of being replaced.
                        If intDefaultBreak = nLastBreak AndAlso strLastBreak = "Y" Then
                            strTempBuf = "Y"
                        End If
                    Next
                End If
                If dlgOpt IsNot Nothing Then
                    CType(dlgOpt, dlgOptions).LoadWB()
                    CType(dlgOpt, dlgOptions).UpdateBreaks()
                End If
                ' Chooses the starting break in order: the saved default if it is still flagged,
                ' then the last flagged break, then code 1. intDefaultBreak is updated to match. A
                ' return value of 0 counts as success. This whole block runs only when the break
                ' buffer is not empty.
                If strTempBuf = "Y" Then
                    lRetVal = AxSCall1.CtiBreak(intDefaultBreak)
                ElseIf bDefaultBreak <> -1 Then
                    lRetVal = AxSCall1.CtiBreak(bDefaultBreak)
                    intDefaultBreak = bDefaultBreak
                Else
                    lRetVal = AxSCall1.CtiBreak(1)
                    intDefaultBreak = 1
                End If
                ShowLastErrorMsg("CtiBreak", "", False, False, True, True, False)
                If lRetVal = 0 Then
                    tbtStatus.Text = "CnclStatus"
                    bBreak = True
                End If
            End If

            bLog1 = True
            ' The agent buffer starts with a 4-character count, followed by 38-character records.
            ' The 8-character ID is read at 5+38n and the 30-character name at 13+38n through
            ' MidH.
            strLogin = AxSCall1.CtiGetSystemWideParameter(2)
            If nLogLevel > 0 Then
                Log(5, 1, "LOG", "", "Agent List", "", 0, strLogin)
            End If
            ' agentList is replaced on every call, so an empty buffer leaves an empty list.
            agentList = New List(Of Agent)
            If strLogin <> Nothing AndAlso Trim(strLogin.Substring(0, 4)) <> Nothing Then
                nBreaks = CInt(strLogin.Substring(0, 4))
                nSize = 38
                For n = 0 To nBreaks - 1
                    objAgent = New Agent
                    objAgent.ID = MidH(strLogin, 5 + (nSize * n), 8)
                    objAgent.Name = MidH(strLogin, 13 + (nSize * n), 30)
                    agentList.Add(objAgent)
                Next
            End If

            ' Applies the on/off flag from the buffer only when auto-answer is allowed and the
            ' saved preference is "1". A buffer flag of N therefore switches it off and stores
            ' "0".
            If mnuAutoAns.Enabled Then
                If strUseAutoAnswer = "1" Then
                    AutoAnswerMenuClick(bAutoAnswer)
                End If
            End If
        Catch ex As Exception
            MsgBox(objRes.LoadString(1633), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
            AxSCall1.CtiLogout()
            AgentLogout()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Keeps the menu check, the stored preference string and the label colour in step.
    ''' ToolStripMenuItem29 and AutoAnswerTimer are left unchanged.
    ''' </summary>
    Private Sub AutoAnswerMenuClick(ByVal bCheck As Boolean)
        mnuAutoAns.Checked = bCheck
        strUseAutoAnswer = IIf(bCheck, "1", "0")
        If bCheck Then
            lblStatusAutoAnswer.ForeColor = SystemColors.ControlText
        Else
            lblStatusAutoAnswer.ForeColor = SystemColors.GrayText
        End If
    End Sub

    ''' <summary>
    ''' Reads strSecLevelInfo one character at a time with the 1-based Mid, where "E" means enabled.
    ''' The positions are: 1 auto-answer, 2 editable delay, 3 unread, 4 auto wrap-up, 5 extend
    ''' wrap-up, 6 NAD, 7 DND, 8 multi-group, 9 server, 10 agent ID, 11 device, 12 completion code,
    ''' 13 cancel, 14 split stats and 15 agent stats. Mid returns "" past the end, so a short string
    ''' leaves the remaining features disabled or read-only.
    ''' </summary>
    Public Function applySecLevel() As Boolean
        Dim nCtr As Integer

        Try
            nCtr = 1
            mnuAutoAns.Enabled = IIf(Mid(strSecLevelInfo, nCtr, 1) = "E", True, False) 'Auto Answer
            nCtr = nCtr + 1
            CType(dlgOpt, dlgOptions).txtDelay.ReadOnly = IIf(Mid(strSecLevelInfo, nCtr, 1) = "E", False, True)
            nCtr = nCtr + 1
            ' Position 3 is skipped without being read.
            nCtr = nCtr + 1
            bAutoWrapUp = IIf(Mid(strSecLevelInfo, nCtr, 1) = "E", True, False)
            nCtr = nCtr + 1
            ' Extend wrap-up can be shown only when auto wrap-up is also enabled.
            If bAutoWrapUp Then
                ExtendWrapUpToolStripMenuItem.Visible = IIf(Mid(strSecLevelInfo, nCtr, 1) = "E", True, False)
            Else
                ExtendWrapUpToolStripMenuItem.Visible = False
            End If
            nCtr = nCtr + 1
            CType(dlgOpt, dlgOptions).bNADEnable = IIf(Mid(strSecLevelInfo, nCtr, 1) = "E", True, False) 'NAD Option
            nCtr = nCtr + 1
            mnuDND.Enabled = IIf(Mid(strSecLevelInfo, nCtr, 1) = "E", True, False) 'Do Not Disturb
            nCtr = nCtr + 1
            bMultiGrp = IIf(Mid(strSecLevelInfo, nCtr, 1) = "E", True, False) 'Multi Group Sign-up
            nCtr = nCtr + 1
            CType(dlgOpt, dlgOptions).txtServer.ReadOnly = IIf(Mid(strSecLevelInfo, nCtr, 1) = "E", False, True)
            nCtr = nCtr + 1
            bAgtIDReadOnly = IIf(Mid(strSecLevelInfo, nCtr, 1) = "E", False, True) 'Agent ID/ Agent Device
            CType(dlgOpt, dlgOptions).txtAgtID.ReadOnly = bAgtIDReadOnly
            nCtr = nCtr + 1
            bAgtDevReadOnly = IIf(Mid(strSecLevelInfo, nCtr, 1) = "E", False, True) 'Agent ID/ Agent Device
            CType(dlgOpt, dlgOptions).txtDevice.ReadOnly = bAgtDevReadOnly
            nCtr = nCtr + 1
            bAssignCompCode = IIf(Mid(strSecLevelInfo, nCtr, 1) = "E", True, False) 'Get Completion Code
            nCtr = nCtr + 1
            bEnbCompCancel = IIf(Mid(strSecLevelInfo, nCtr, 1) = "E", True, False) 'Cancel Completion Code
            nCtr = nCtr + 1
            Dim strSecStatFlag As String
            ' A space leaves the current flag unchanged, while any other non-"E" character,
            ' including the "" returned past the end, clears it.
            strSecStatFlag = Mid(strSecLevelInfo, nCtr, 1)
            If strSecStatFlag <> " " Then
                bSplitStatFlag = IIf(strSecStatFlag = "E", True, False)
            End If
            nCtr = nCtr + 1
            strSecStatFlag = Mid(strSecLevelInfo, nCtr, 1)
            If strSecStatFlag <> " " Then
                bAgtStatFlag = IIf(strSecStatFlag = "E", True, False)
            End If

            ' When completion codes are not assigned, cancelling is always allowed.
            If Not bAssignCompCode Then
                bEnbCompCancel = True
            End If
            ' A NAD option of "W" selects index 1 and "P" selects index 0. Any other value leaves
            ' the combo as it is.
            If strNADOpt = "W" Then
                CType(dlgOpt, dlgOptions).cboNAD.SelectedIndex = 1
            ElseIf strNADOpt = "P" Then
                CType(dlgOpt, dlgOptions).cboNAD.SelectedIndex = 0
            End If
        Catch ex As Exception
            MsgBox("Unable to Get Agent Permissions. Login Failed!", MsgBoxStyle.Critical)
            If nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "", "", 0, "ApplySecLevel: " & ex.ToString)
            End If
            AxSCall1.CtiLogout()
            AgentLogout()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Counts the used split stats plus the used agent stats in slots 0 to 16, excluding item index
    ''' 11, which sets an upper bound for nSelItemIndex. sttAgtStats must have at least 17 slots.
    ''' Returns False on any exception.
    ''' </summary>
    Private Function SendWBItems() As Boolean
        Dim nSize As Integer
        Dim n As Integer
        Dim nCtr As Integer
        Try
            For n = 0 To sttStatistics.Length - 1
                If sttStatistics(n).Used Then
                    nSize = nSize + 1
                End If
            Next
            For n = 0 To 16
                If sttAgtStats(n).Used Then
                    If sttAgtStats(n).nItemIndex <> 11 Then
                        nSize = nSize + 1
                    End If
                End If
            Next
            ' ReDim makes nSize+1 slots. Agent stats that repeat a split stat are not added twice,
            ' so nSize and the array are then cut to the number of items actually added.
            ReDim nSelItemIndex(nSize)
            If nSize <> 0 Then
                nCtr = 0
                For n = 0 To sttStatistics.Length - 1
                    If sttStatistics(n).Used Then
                        nSelItemIndex(nCtr) = sttStatistics(n).nItemIndex
                        nCtr = nCtr + 1
                    End If
                Next
                Dim nIndex As Integer

                Dim cur As Integer = 0
                For n = 0 To 16
                    If sttAgtStats(n).Used Then
                        If sttAgtStats(n).nItemIndex <> 11 Then
                            cur = Array.IndexOf(Of Integer)(nSelItemIndex, sttAgtStats(n).nItemIndex)
                            If cur = -1 Then
                                nSelItemIndex(nCtr) = sttAgtStats(n).nItemIndex
                                nCtr = nCtr + 1
                            End If
                        End If
                    End If
                Next
                nSize = nCtr
                ReDim Preserve nSelItemIndex(nSize)
            End If
            If nSize <> 0 Then
                ' Elements 1 to nSize go to positions 0 to nSize-1, so the order that
                ' Selectionsort leaves in the array decides what is sent. For example, with nCtr=3
                ' the array has four slots, and slots 1, 2 and 3 go to positions 0, 1 and 2.
                AxSCP_WBD1.DataCount = nSize
                Selectionsort()

                If nSize > 0 Then
                    For n = 1 To nSelItemIndex.Length - 1
                        AxSCP_WBD1.SaveDataProcess(n - 1, nSelItemIndex(n))
                    Next
                End If
            Else
                ' When nothing is selected, the wallboard still receives one item: the index of
                ' the first statistic.
                AxSCP_WBD1.DataCount = 1
                AxSCP_WBD1.SaveDataProcess(0, sttStatistics(0).nItemIndex)

            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the same list as SendWBItems, but sends it only while bWBLogin is set. An empty
    ''' selection sends DataCount 0 and no items. It then hides any stat window whose item count
    ''' (nWBItems or nAgtStatItems) is zero. An exception is logged and exits before those window
    ''' checks.
    ''' </summary>
    Friend Sub UpdateWBItems()

        Dim bUsed(12) As Boolean
        Dim nSize As Integer
        Dim n As Integer
        Dim nCtr As Integer
        Dim strLog As String
        Dim cur As Integer

        Try
            For n = 0 To sttStatistics.Length - 1
                If sttStatistics(n).Used Then
                    nSize = nSize + 1
                End If
            Next
            For n = 0 To 16
                If sttAgtStats(n).nItemIndex <> 11 Then
                    If sttAgtStats(n).Used Then
                        nSize = nSize + 1
                    End If
                End If
            Next
            ' With no used items this still creates one slot, and nothing is filled.
            ReDim nSelItemIndex(nSize)
            strLog = ""

            If nSize <> 0 Then
                nCtr = 0
                For n = 0 To sttStatistics.Length - 1
                    If sttStatistics(n).Used Then
                        nSelItemIndex(nCtr) = sttStatistics(n).nItemIndex
                        nCtr = nCtr + 1
                    End If
                Next
                For n = 0 To 16
                    If sttAgtStats(n).Used Then
                        If sttAgtStats(n).nItemIndex <> 11 Then
                            cur = Array.IndexOf(Of Integer)(nSelItemIndex, sttAgtStats(n).nItemIndex)
                            If cur = -1 Then
                                nSelItemIndex(nCtr) = sttAgtStats(n).nItemIndex
                                nCtr = nCtr + 1
                            End If
                        End If
                    End If
                Next
                nSize = nCtr
                ReDim Preserve nSelItemIndex(nSize)
            End If
            strLog = ""
            If bWBLogin Then
                AxSCP_WBD1.DataCount = nSize
                Selectionsort()
                If nSize > 0 Then
                    For n = 1 To nSelItemIndex.Length - 1
                        AxSCP_WBD1.SaveDataProcess(n - 1, nSelItemIndex(n))
                        strLog = strLog & nSelItemIndex(n) & ", "
                    Next
                End If
            End If
            If nLogLevel > 0 Then
                Log(5, 1, "LOG", "", "Selected Items: ", "", 0, nSize & " : " & strLog)
            End If
        Catch ex As Exception
            If nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "", "", 0, "UpdateWBItems: " & ex.ToString)
            End If
            Exit Sub
        End Try

        If childFrmWB IsNot Nothing Then
            If CType(childFrmWB, frmWallboard).Visible Then
                If nWBItems = 0 Then
                    ' When IsPopVisible returns True, the box is made system-modal.
                    If Not IsPopVisible() Then
                        MsgBox("No Items Selected to be displayed in the Split Stat window!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                    Else
                        MsgBox("No Items Selected to be displayed in the Split Stat window!", MsgBoxStyle.SystemModal + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                    End If
                    mnuWallboard.Checked = False
                    ToolStripMenuItem9.Checked = False
                    bWallBoard = mnuWallboard.Checked
                    CType(childFrmWB, frmWallboard).Hide()
                    ' If the agent stats window is showing and allowed, it is moved up by the
                    ' height of the split window being hidden.
                    If mnuAgtStat.Checked And bAgtStatFlag Then
                        CType(childFrmAgtStats, frmAgtWallboard).Top = CType(childFrmAgtStats, frmAgtWallboard).Top - CType(childFrmWB, frmWallboard).Height
                    End If
                End If
            End If
        End If
        If childFrmAgtStats IsNot Nothing Then
            If CType(childFrmAgtStats, frmAgtWallboard).Visible And nAgtStatItems = 0 Then
                If Not IsPopVisible() Then
                    MsgBox("No Items Selected to be displayed in the Agent Stat window!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                Else
                    MsgBox("No Items Selected to be displayed in the Agent Stat window!", MsgBoxStyle.SystemModal + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                End If

                mnuAgtStat.Checked = False
                ToolStripMenuItem32.Checked = False
                bAgtStat = mnuAgtStat.Checked
                CType(childFrmAgtStats, frmAgtWallboard).Hide()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Flips the menu check first, then calls CtiDND with -1 to turn on or 0 to turn off, and reads
    ''' the result from LastReturnValue. A non-zero result rolls back bDND, the menu check and the
    ''' label colour. For example, if bDND is False and the call returns 5, bDND goes back to False
    ''' and the menu is unchecked. When the menu is disabled, only bDND and the CTI call change.
    ''' </summary>
    Private Sub DND()
        If mnuDND.Enabled = True Then
            If bDND Then
                mnuDND.Checked = False

            Else
                mnuDND.Checked = True

            End If
            ToolStripMenuItem28.Checked = mnuDND.Checked
        End If
        Dim lRetVal As Long
        If bDND = False Then
            AxSCall1.CtiDND(-1)
            lRetVal = AxSCall1.LastReturnValue
            If mnuDND.Enabled = True Then
                lblStatusDND.ForeColor = SystemColors.ControlText
            End If
            bDND = True
            If lRetVal <> 0 Then
                If mnuDND.Enabled = True Then
                    mnuDND.Checked = False
                    ToolStripMenuItem28.Checked = mnuDND.Checked
                    lblStatusDND.ForeColor = SystemColors.GrayText
                End If
                bDND = False
            End If
        Else
            AxSCall1.CtiDND(0)
            lRetVal = AxSCall1.LastReturnValue
            If mnuDND.Enabled = True Then
                lblStatusDND.ForeColor = SystemColors.GrayText
            End If
            bDND = False
            If lRetVal <> 0 Then
                If mnuDND.Enabled = True Then
                    mnuDND.Checked = True
                    ToolStripMenuItem28.Checked = mnuDND.Checked
                    lblStatusDND.ForeColor = SystemColors.ControlText
                End If
                bDND = True
            End If
        End If
    End Sub

End Class
