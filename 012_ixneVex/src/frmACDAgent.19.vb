' Defines the wallboard (queue) statistics and the per-agent statistics this form can show, saves
' the user's chosen items to the current user's registry, restores those choices, and builds a
' table that maps hotkey names to key codes. loadStats fills the shared arrays sttStatistics (29
' entries) and sttAgtStats (17 entries) and must run before UpdateStats and saveStats, which read
' those entries' Label and Used members. UpdateStats sets Used from the registry lists; saveStats
' writes the selected labels back and clears Used. The registry lists are kept per agent, under a
' subkey named by strAgentStructure(1). A failure while loading or restoring logs the agent out if
' logged in, and otherwise ends the application.
Option Strict Off
Option Explicit On

Imports AxSCALLLib
Imports AxSCP_WBDLib
Imports Microsoft.Win32
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports System.Resources
Imports TAPI3Lib

Partial Friend Class frmACDAgent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the statistic definitions from parallel arrays, where index n of every array
    ''' describes one statistic, and returns True only when no failure path left the function early.
    ''' </summary>
    Private Function loadStats() As Boolean
        'loading Stats Labels


        Me.AxSCall1.ServerIP = strServerIP
        ' The address is assigned to the control's property first; the call that follows takes no
        ' argument, so it depends on that value already being set.
        Me.AxSCall1.CtiSetServerIP()

        ' Each array holds 29 elements (0 to 28), matching the 29 wallboard statistics created
        ' below.
        Dim lblStats(28) As String
        Dim strTypes(28) As String
        Dim strNames(28) As String
        Dim nItems(28) As Integer
        Dim blnUseds(28) As Boolean
        Dim nCount As Integer
        Dim nAgtCount As Integer

        ' Every wallboard statistic starts unselected; UpdateStats later marks the ones listed in
        ' the registry.
        blnUseds(0) = False
        blnUseds(1) = False
        blnUseds(2) = False
        blnUseds(3) = False
        blnUseds(4) = False
        blnUseds(5) = False
        blnUseds(6) = False
        blnUseds(7) = False
        blnUseds(8) = False
        blnUseds(9) = False
        blnUseds(10) = False
        blnUseds(11) = False
        blnUseds(12) = False
        blnUseds(13) = False
        blnUseds(14) = False
        blnUseds(15) = False
        blnUseds(16) = False
        blnUseds(17) = False
        blnUseds(18) = False
        blnUseds(19) = False
        blnUseds(20) = False
        blnUseds(21) = False
        blnUseds(22) = False
        blnUseds(23) = False
        blnUseds(24) = False
        blnUseds(25) = False
        blnUseds(26) = False
        blnUseds(27) = False
        blnUseds(28) = False

        lblStats(0) = "ACD In Total"
        lblStats(1) = "Agent Request"
        lblStats(2) = "Tx2Phone"
        lblStats(3) = "Callback"
        lblStats(4) = "Answered"
        lblStats(5) = "Abandoned"
        lblStats(6) = "Answered Trsf"
        lblStats(7) = "Abandoned Trsf"
        lblStats(8) = "Overflow In"
        lblStats(9) = "Overflow Out"
        lblStats(10) = "Registered Agent"
        lblStats(11) = "Logged In Agent"
        lblStats(12) = "Idle Agent"
        lblStats(13) = "Busy Agent"
        lblStats(14) = "Wrap-up Agent"
        lblStats(15) = "Break Agent"

        Try
            Dim strValue As String
            Dim strBrkLabel As String
            Dim nIndex As Integer = -1
            Dim nn As Integer
            ' Break slots 16 to 23 take their text from the values Break1 to Break8. For example,
            ' Break2 set to "Lunch" gives "Lunch (Break2)" at index 17, and a missing or empty
            ' value gives plain "Break2".
            For nn = 0 To 7
                strValue = "Break" & (nn + 1).ToString
                ' GetValue returns an Object; Option Strict Off lets it be assigned to a String
                ' without a cast.
                strBrkLabel = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Wallboard List", strValue, "")
                If strBrkLabel <> "" Then
                    lblStats(16 + nn) = strBrkLabel & " (Break" & (nn + 1).ToString & ")"
                Else
                    lblStats(16 + nn) = "Break" & (nn + 1).ToString
                End If
            Next
        Catch ex As Exception
            ' When logged in, a failure logs out of the CTI server and the agent session and
            ' returns the default False; otherwise the user is told and the application is asked
            ' to exit.
            If bLoggedIn Then
                MsgBox(objRes.LoadString(1658), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                If nLogLevel > 0 Then
                    Log(5, 1, "ERR", "", "", "frmACDAgent::loadStats", 0, objRes.LoadString(1658))
                End If
                Me.AxSCall1.CtiLogout()
                AgentLogout()
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Exit Function
            Else
                MsgBox(objRes.LoadString(1659), MsgBoxStyle.Critical)
                If nLogLevel > 0 Then
                    Log(5, 1, "ERR", "", "", "frmACDAgent::loadStats", 0, objRes.LoadString(1658))
                End If
                Application.Exit()
            End If
        End Try

        lblStats(24) = "Wait Call"
        lblStats(25) = "Longest Wait Time"
        lblStats(26) = "Avg Wait Time"
        lblStats(27) = "Answer Ratio"
        lblStats(28) = "Service Level"
        strTypes(0) = "ACD IN"
        strTypes(1) = "AGT REQ"
        strTypes(2) = "TX2PHONE"
        strTypes(3) = "CBK"
        strTypes(4) = "ANS"
        strTypes(5) = "ABD"
        strTypes(6) = "ANS TRSF"
        strTypes(7) = "ABD TRSF"
        strTypes(8) = "OVF IN"
        strTypes(9) = "OVF OUT"
        strTypes(10) = "REG AGT"
        strTypes(11) = "LOGD AGT"
        strTypes(12) = "IDL AGT"
        strTypes(13) = "BUSY AGT"
        strTypes(14) = "WRAP AGT"
        strTypes(15) = "BRK AGT"
        strTypes(16) = "BRK1"
        strTypes(17) = "BRK2"
        strTypes(18) = "BRK3"
        strTypes(19) = "BRK4"
        strTypes(20) = "BRK5"
        strTypes(21) = "BRK6"
        strTypes(22) = "BRK7"
        strTypes(23) = "BRK8"
        strTypes(24) = "WAIT"
        strTypes(25) = "LNG WAIT"
        strTypes(26) = "AVG WAIT"
        strTypes(27) = "ANS RATIO"
        strTypes(28) = "SVC LVL"
        strNames(0) = "COUNT"
        strNames(1) = "COUNT"
        strNames(2) = "COUNT"
        strNames(3) = "COUNT"
        strNames(4) = "COUNT"
        strNames(5) = "COUNT"
        strNames(6) = "COUNT"
        strNames(7) = "COUNT"
        strNames(8) = "COUNT"
        strNames(9) = "COUNT"
        strNames(10) = "COUNT"
        strNames(11) = "COUNT"
        strNames(12) = "COUNT"
        strNames(13) = "COUNT"
        strNames(14) = "COUNT"
        strNames(15) = "COUNT"
        strNames(16) = "COUNT"
        strNames(17) = "COUNT"
        strNames(18) = "COUNT"
        strNames(19) = "COUNT"
        strNames(20) = "COUNT"
        strNames(21) = "COUNT"
        strNames(22) = "COUNT"
        strNames(23) = "COUNT"
        strNames(24) = "COUNT"
        strNames(25) = "TIME"
        strNames(26) = "TIME"
        strNames(27) = "RATIO"
        strNames(28) = "RATIO"
        ' Numeric item identifiers passed to each statistic's constructor; within the wallboard
        ' set no two entries share a number.
        nItems(0) = 41
        nItems(1) = 78
        nItems(2) = 79
        nItems(3) = 46
        nItems(4) = 43
        nItems(5) = 45
        nItems(6) = 76
        nItems(7) = 77
        nItems(8) = 200
        nItems(9) = 80
        nItems(10) = 47
        nItems(11) = 48
        nItems(12) = 49
        nItems(13) = 50
        nItems(14) = 51
        nItems(15) = 52
        nItems(16) = 66
        nItems(17) = 67
        nItems(18) = 68
        nItems(19) = 69
        nItems(20) = 70
        nItems(21) = 71
        nItems(22) = 72
        nItems(23) = 73
        nItems(24) = 42
        nItems(25) = 56
        nItems(26) = 54
        nItems(27) = 44
        nItems(28) = 58

        Try
            For nCount = 0 To 28
                ' sttStatistics is indexed up to 28, so it must already have room for 29 entries;
                ' any exception here takes the same logout or exit path as above.
                sttStatistics(nCount) = New AlroLioStat(blnUseds(nCount), lblStats(nCount), strTypes(nCount), strNames(nCount), nItems(nCount))
            Next
        Catch ex As Exception
            If bLoggedIn Then
                MsgBox(objRes.LoadString(1658), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                If nLogLevel > 0 Then
                    Log(5, 1, "ERR", "", "", "frmACDAgent::loadStats", 0, objRes.LoadString(1658))
                End If
                Me.AxSCall1.CtiLogout()
                AgentLogout()
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Exit Function
            Else
                MsgBox(objRes.LoadString(1659), MsgBoxStyle.Critical)
                If nLogLevel > 0 Then
                    Log(5, 1, "ERR", "", "", "frmACDAgent::loadStats", 0, objRes.LoadString(1658))
                End If
                Application.Exit()
            End If
        End Try
        ' Shrinks the arrays to 17 elements (0 to 16) so they can be reused for the agent
        ' statistics. nItems is not shrunk; its entries 17 to 28 keep wallboard values that the
        ' agent loop never reads.
        ReDim Preserve blnUseds(16)
        ReDim Preserve lblStats(16)
        ReDim Preserve strTypes(16)
        ReDim Preserve strNames(16)

        lblStats(0) = "ACD In Answered"
        lblStats(1) = "ACD In Unanswered"
        lblStats(2) = "Transfer-In"
        lblStats(3) = "Transfer-Out"
        lblStats(4) = "ACD In Talk Time"
        lblStats(5) = "ACD In Avg Talk Time"
        lblStats(6) = "Non-ACD In Calls"
        lblStats(7) = "Non-ACD In Talk Time"
        lblStats(8) = "Non-ACD Out Calls"
        lblStats(9) = "Non-ACD Out Talk Time"
        lblStats(10) = "Current Status Elapsed Time"
        lblStats(11) = "Talk Time"
        lblStats(12) = "Idle Time"
        lblStats(13) = "Wrap-up Time"
        lblStats(14) = "Break Time"
        lblStats(15) = "Average Talk Time"
        lblStats(16) = "Average Wrap-up Time"

        strTypes(0) = "ANS"
        strTypes(1) = "UNANS"
        strTypes(2) = "TRSF IN"
        strTypes(3) = "TRSF OUT"
        strTypes(4) = "ACD IN"
        strTypes(5) = "ACD IN AVG"
        strTypes(6) = "NACD IN"
        ' Entries 6 and 7, and 8 and 9, share a type string; their strNames entry, COUNT or TIME,
        ' tells them apart.
        strTypes(7) = "NACD IN"
        strTypes(8) = "NACD OUT"
        strTypes(9) = "NACD OUT"
        strTypes(10) = "CUR STAT"
        strTypes(11) = "TALK"
        strTypes(12) = "IDLE"
        strTypes(13) = "WRAP-UP"
        strTypes(14) = "BREAK"
        strTypes(15) = "AVG TALK"
        strTypes(16) = "AVG WRAP"

        strNames(0) = "COUNT"
        strNames(1) = "COUNT"
        strNames(2) = "COUNT"
        strNames(3) = "COUNT"
        strNames(4) = "TIME"
        strNames(5) = "TIME"
        strNames(6) = "COUNT"
        strNames(7) = "TIME"
        strNames(8) = "COUNT"
        strNames(9) = "TIME"
        strNames(10) = "TIME"
        strNames(11) = "TIME"
        strNames(12) = "TIME"
        strNames(13) = "TIME"
        strNames(14) = "TIME"
        strNames(15) = "TIME"
        strNames(16) = "TIME"

        nItems(0) = 3
        nItems(1) = 24
        nItems(2) = 7
        nItems(3) = 8
        nItems(4) = 13
        nItems(5) = 26
        nItems(6) = 5
        nItems(7) = 14
        nItems(8) = 6
        nItems(9) = 15
        nItems(10) = 11
        nItems(11) = 25
        nItems(12) = 12
        nItems(13) = 16
        nItems(14) = 17
        nItems(15) = 18
        nItems(16) = 19

        Try
            For nAgtCount = 0 To 16
                ' Agent statistics also start unselected before UpdateStats reads the saved list.
                blnUseds(nAgtCount) = False
                sttAgtStats(nAgtCount) = New AlroLioAgentStat(blnUseds(nAgtCount), lblStats(nAgtCount), strTypes(nAgtCount), strNames(nAgtCount), nItems(nAgtCount))
                ' The case values match the strNames kinds. A TIME statistic starts at "00:00:00";
                ' COUNT, RATIO and any other kind start at "0".
                Select Case sttAgtStats(nAgtCount).Type
                    Case "COUNT"
                        sttAgtStats(nAgtCount).Value = "0"
                    Case "TIME"
                        sttAgtStats(nAgtCount).Value = "00:00:00"
                    Case "RATIO"
                        sttAgtStats(nAgtCount).Value = "0"
                    Case Else
                        sttAgtStats(nAgtCount).Value = "0"
                End Select
            Next nAgtCount
        Catch ex As Exception
            If bLoggedIn Then
                MsgBox("Unable to load Agent Stats Items list.Logging out", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
                If nLogLevel > 0 Then
                    Log(5, 1, "ERR", "", "", "frmACDAgent::loadStats", 0, "Unable to load Agent Stats Items list.Logging out")
                End If
                Me.AxSCall1.CtiLogout()
                AgentLogout()
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Exit Function
            Else
                MsgBox("Unable to load Agent Stat Items list. AlroLio ACD Agent will now terminate. If the problem persists please contact your system administrator.", MsgBoxStyle.Critical)
                If nLogLevel > 0 Then
                    Log(5, 1, "ERR", "", "", "frmACDAgent::loadStats", 0, objRes.LoadString(1658))
                End If
                Application.Exit()
            End If
        End Try

        ' Reached only when no handler left early, so the caller sees True only after both sets
        ' were built.
        loadStats = True
    End Function
    ''' <summary>
    ''' Rewrites the current user's saved selections: it clears the old Remark values, writes the
    ''' selected labels again under consecutive numbers, and stores the custom break names. Any
    ''' exception is shown to the user as full exception text.
    ''' </summary>
    Private Sub saveStats()
        Dim nTotal As Integer
        Dim regRoot, regKey As Microsoft.Win32.RegistryKey
        Dim nStat As Integer
        Try
            ' Opens the local CurrentUser hive.
            regRoot = RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.CurrentUser, Microsoft.Win32.RegistryView.Default)

            ' Opened writable; when the agent's key does not exist yet the clearing step is
            ' skipped and SetValue below creates the key.
            regKey = regRoot.OpenSubKey("Software\ACD\Agent\Wallboard List\" & strAgentStructure(1), True)
            If Not regKey Is Nothing Then
                ' ValueCount is read once when the loop starts, so Remark1 to RemarkN are deleted,
                ' with N being the number of values present. Passing False to DeleteValue means a
                ' missing name is skipped without an exception.
                For nStat = 1 To regKey.ValueCount
                    regKey.DeleteValue("Remark" & nStat, False)
                Next
                regKey.Close()
            End If
            ' Registry key names ignore case, so this opens the same "Agt Stat" key written below.
            regKey = regRoot.OpenSubKey("Software\ACD\AGent\Agt Stat\" & strAgentStructure(1), True)
            If Not regKey Is Nothing Then
                For nStat = 1 To regKey.ValueCount
                    regKey.DeleteValue("Remark" & nStat, False)
                Next
                regKey.Close()
            End If

            ' The base key can be closed here because My.Computer.Registry.SetValue opens, and if
            ' needed creates, its own keys.
            regRoot.Close()

            ' Selected items are renumbered with no gaps, in array order. For example, if only
            ' entries 4 and 27 are selected, Remark1 becomes "Answered" and Remark2 becomes
            ' "Answer Ratio".
            nTotal = 1
            For nStat = 0 To sttStatistics.Length - 1
                If Not sttStatistics(nStat) Is Nothing Then
                    If sttStatistics(nStat).blnUsed Then
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Wallboard List\" & strAgentStructure(1), "Remark" & nTotal, sttStatistics(nStat).Label)
                        nTotal = nTotal + 1
                        sttStatistics(nStat).Used = False
                    End If
                End If
            Next

            ' Stores only the custom part of each break label so loadStats can rebuild it: "Lunch
            ' (Break2)" is split at "(", trimmed to "Lunch" and saved as Break2. A default label
            ' such as "Break3" has no "(" and is written back whole.
            For nStat = 0 To 7
                If Not sttStatistics(nStat + 16) Is Nothing Then
                    Dim strBrkLabel(2) As String
                    strBrkLabel = sttStatistics(nStat + 16).Label.Split("(")
                    If Not strBrkLabel(0) Is Nothing Then
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Wallboard List", "Break" & (nStat + 1).ToString, strBrkLabel(0).TrimEnd())
                    Else
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Wallboard List", "Break" & (nStat + 1).ToString, sttStatistics(nStat + 16).Label)
                    End If

                End If
            Next

            nTotal = 1
            ' The Or-free And evaluates every operand. The entry whose nItemIndex is 11 is never
            ' saved; in loadStats item number 11 is given to "Current Status Elapsed Time".
            For nStat = 0 To 16
                If Not (sttAgtStats(nStat) Is Nothing) And sttAgtStats(nStat).Used And sttAgtStats(nStat).nItemIndex <> 11 Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Agt Stat\" & strAgentStructure(1), "Remark" & nTotal, sttAgtStats(nStat).Label)
                    nTotal = nTotal + 1
                    sttAgtStats(nStat).Used = False
                End If

            Next nStat

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Restores the Used flags from the registry by reading the saved Remark labels and matching
    ''' them against the labels built by loadStats.
    ''' </summary>
    Private Sub UpdateStats()

        Dim arStat() As String
        Dim strRemark As String
        Dim strLabel As String
        Dim nStat As Integer
        Dim nDataIdx As Integer
        Dim nWBIdx As Integer
        Dim nStatCount As Integer

        Dim nAgtStat As Integer
        Dim nAgtDataIdx As Integer
        Dim nAgtWBIdx As Integer

        Try

            ' Starts from an empty array, so if no saved labels exist, the matching loop runs zero
            ' times.
            ReDim arStat(-1)

            nStatCount = -1
            ' Every number from Remark1 to Remark29 is tried, so a gap in the numbering does not
            ' stop the scan; found labels are packed into arStat in order.
            For nStat = 0 To 28
                strRemark = "Remark" & (nStat + 1).ToString

                ' If the agent's key is missing, GetValue returns Nothing; VB compares Nothing as
                ' equal to "", so nothing is added.
                strLabel = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Wallboard List\" & strAgentStructure(1), strRemark, ""))

                If strLabel <> "" Then
                    nStatCount = nStatCount + 1
                    ReDim Preserve arStat(nStatCount)
                    arStat(nStatCount) = strLabel
                End If
            Next
            For nDataIdx = 0 To arStat.Length - 1
                For nWBIdx = 0 To sttStatistics.Length - 1
                    ' Matching uses exact label text and stops at the first hit. A break entry
                    ' matches only if its Break name in the registry is unchanged since saving,
                    ' because its label is rebuilt from that name.
                    If arStat(nDataIdx) = sttStatistics(nWBIdx).Label Then
                        sttStatistics(nWBIdx).Used = True
                        Exit For
                    End If
                Next
            Next

            ' Resets the array to empty before reusing it for the agent list.
            ReDim Preserve arStat(-1)

            strRemark = ""
            strLabel = ""
            nStatCount = -1
            For nAgtStat = 0 To 16
                strRemark = "Remark" & (nAgtStat + 1).ToString
                strLabel = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Agt Stat\" & strAgentStructure(1), strRemark, ""))
                If strLabel <> "" Then
                    nStatCount = nStatCount + 1
                    ReDim Preserve arStat(nStatCount)
                    arStat(nStatCount) = strLabel
                End If
            Next
            For nAgtDataIdx = 0 To arStat.Length - 1
                ' There is no Exit For here, so every agent statistic with the same label is
                ' marked.
                For nAgtWBIdx = 0 To sttAgtStats.Length - 1
                    If arStat(nAgtDataIdx) = sttAgtStats(nAgtWBIdx).Label Then
                        sttAgtStats(nAgtWBIdx).Used = True
                    End If
                Next
            Next
        Catch ex As Exception
            ' Errors here are logged under the "frmACDAgent::loadStats" tag and follow the same
            ' logout or exit rules as loadStats.
            If bLoggedIn Then
                MsgBox(objRes.LoadString(1658), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                If nLogLevel > 0 Then
                    Log(5, 1, "ERR", "", "", "frmACDAgent::loadStats", 0, objRes.LoadString(1658))
                End If
                Me.AxSCall1.CtiLogout()
                AgentLogout()
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Exit Sub
            Else
                MsgBox(objRes.LoadString(1659), MsgBoxStyle.Critical)
                If nLogLevel > 0 Then
                    Log(5, 1, "ERR", "", "", "frmACDAgent::loadStats", 0, objRes.LoadString(1658))
                End If
                Application.Exit()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Fills hkyAsciVaues with key names mapped to Windows virtual-key codes, stored as strings. It
    ''' returns False if any Add throws; entries added before the failure remain.
    ''' </summary>
    Private Function loadAsciValues() As Boolean
        Try


            ' Letters and digits use the Windows virtual-key codes, which equal their character
            ' codes; for example, "A" maps to 65 and "0" to 48.
            hkyAsciVaues.Add("A", "65")
            hkyAsciVaues.Add("B", "66")
            hkyAsciVaues.Add("C", "67")
            hkyAsciVaues.Add("D", "68")
            hkyAsciVaues.Add("E", "69")
            hkyAsciVaues.Add("F", "70")
            hkyAsciVaues.Add("G", "71")
            hkyAsciVaues.Add("H", "72")
            hkyAsciVaues.Add("I", "73")
            hkyAsciVaues.Add("J", "74")
            hkyAsciVaues.Add("K", "75")
            hkyAsciVaues.Add("L", "76")
            hkyAsciVaues.Add("M", "77")
            hkyAsciVaues.Add("N", "78")
            hkyAsciVaues.Add("O", "79")
            hkyAsciVaues.Add("P", "80")
            hkyAsciVaues.Add("Q", "81")
            hkyAsciVaues.Add("R", "82")
            hkyAsciVaues.Add("S", "83")
            hkyAsciVaues.Add("T", "84")
            hkyAsciVaues.Add("U", "85")
            hkyAsciVaues.Add("V", "86")
            hkyAsciVaues.Add("W", "87")
            hkyAsciVaues.Add("X", "88")
            hkyAsciVaues.Add("Y", "89")
            hkyAsciVaues.Add("Z", "90")
            hkyAsciVaues.Add("0", "48")
            hkyAsciVaues.Add("1", "49")
            hkyAsciVaues.Add("2", "50")
            hkyAsciVaues.Add("3", "51")
            hkyAsciVaues.Add("4", "52")
            hkyAsciVaues.Add("5", "53")
            hkyAsciVaues.Add("6", "54")
            hkyAsciVaues.Add("7", "55")
            hkyAsciVaues.Add("8", "56")
            hkyAsciVaues.Add("9", "57")

            ' Numeric keypad digits have their own codes, 96 to 105, separate from the top-row
            ' digits 48 to 57.
            hkyAsciVaues.Add("NumPad0", "96")
            hkyAsciVaues.Add("NumPad1", "97")
            hkyAsciVaues.Add("NumPad2", "98")
            hkyAsciVaues.Add("NumPad3", "99")
            hkyAsciVaues.Add("NumPad4", "100")
            hkyAsciVaues.Add("NumPad5", "101")
            hkyAsciVaues.Add("NumPad6", "102")
            hkyAsciVaues.Add("NumPad7", "103")
            hkyAsciVaues.Add("NumPad8", "104")
            hkyAsciVaues.Add("NumPad9", "105")

            ' F1 to F12 are the consecutive codes 112 to 123.
            hkyAsciVaues.Add("F1", "112")
            hkyAsciVaues.Add("F2", "113")
            hkyAsciVaues.Add("F3", "114")
            hkyAsciVaues.Add("F4", "115")
            hkyAsciVaues.Add("F5", "116")
            hkyAsciVaues.Add("F6", "117")
            hkyAsciVaues.Add("F7", "118")
            hkyAsciVaues.Add("F8", "119")
            hkyAsciVaues.Add("F9", "120")
            hkyAsciVaues.Add("F10", "121")
            hkyAsciVaues.Add("F11", "122")
            hkyAsciVaues.Add("F12", "123")

            ' The arrow keys use codes 37 to 40 in the order Left, Up, Right, Down.
            hkyAsciVaues.Add("Up", "38")
            hkyAsciVaues.Add("Down", "40")
            hkyAsciVaues.Add("Left", "37")
            hkyAsciVaues.Add("Right", "39")
            hkyAsciVaues.Add("Space", "32")
            hkyAsciVaues.Add("Enter", "13")
            hkyAsciVaues.Add("Tab", "9")

            ' "Plus" and "Minus" map to the main-keyboard OEM keys 187 and 189, not to the keypad
            ' operator keys.
            hkyAsciVaues.Add("Plus", "187")
            hkyAsciVaues.Add("Minus", "189")
            hkyAsciVaues.Add("Insert", "45")
            hkyAsciVaues.Add("Delete", "46")
            hkyAsciVaues.Add("Home", "36")
            hkyAsciVaues.Add("End", "35")
            hkyAsciVaues.Add("Page Up", "33")
            hkyAsciVaues.Add("Page Down", "34")


        Catch ex As Exception

            ' Any failure while adding, for example a key name already present if the collection
            ' rejects duplicates, ends the load and reports False.
            Return False

        End Try
        Return True
    End Function
End Class
