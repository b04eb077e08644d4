Option Strict Off
Option Explicit On

Partial Public Class dlgOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the auto-answer delay the login settled on (strAutoAnswerTime, in seconds). Setting
    ''' the text is not an edit by the agent, so bDelayChg is cleared afterwards.
    ''' </summary>
    Friend Sub UpdateAutoAnswerTime()
        txtDelay.Text = strAutoAnswerTime
        bDelayChg = False
    End Sub

    ''' <summary>
    ''' Fills the default-break list from the owner's strBreaks ("code^label^flag") as
    ''' "code - label", the form dlgBreak lists them in and btnOK_Click reads the code back from,
    ''' and selects the owner's default break.
    ''' </summary>
    Friend Sub UpdateBreaks()
        Dim i As Integer
        Dim words() As String

        cboBreak.Items.Clear()
        For i = 0 To CType(Owner, frmACDAgent).strBreaks.Length - 1
            If Not (CType(Owner, frmACDAgent).strBreaks(i) = Nothing) Then
                words = Split(CType(Owner, frmACDAgent).strBreaks(i), "^")
                If words.Length >= 3 AndAlso words(2) = "Y" Then
                    cboBreak.Items.Add(words(0) & " - " & words(1))
                    If words(0).Substring(0, 1) = CType(Owner, frmACDAgent).intDefaultBreak.ToString Then
                        cboBreak.SelectedIndex = cboBreak.Items.Count - 1
                    End If
                End If
            End If
        Next
        If cboBreak.Items.Count <> 0 AndAlso cboBreak.SelectedIndex = -1 Then
            cboBreak.SelectedIndex = cboBreak.Items.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the split-stat lists from the owner's sttStatistics in array order, keeps nWBItems
    ''' equal to the used count and refreshes the wallboard and the items sent to it.
    ''' </summary>
    Friend Sub UpdateWBoard()
        Dim nLoop As Integer

        lstUsed.Items.Clear()
        lstAvailable.Items.Clear()
        For nLoop = 0 To UBound(CType(Owner, frmACDAgent).sttStatistics)
            If CType(Owner, frmACDAgent).sttStatistics(nLoop).Used = True Then
                lstUsed.Items.Add(CType(Owner, frmACDAgent).sttStatistics(nLoop).Label)
            Else
                lstAvailable.Items.Add(CType(Owner, frmACDAgent).sttStatistics(nLoop).Label)
            End If
        Next

        CType(Owner, frmACDAgent).nWBItems = lstUsed.Items.Count
        If Not CType(Owner, frmACDAgent).childFrmWB Is Nothing Then
            If Not CType(CType(Owner, frmACDAgent).childFrmWB, frmWallboard).IsDisposed Then
                CType(CType(Owner, frmACDAgent).childFrmWB, frmWallboard).UpdateSplits(0)
            End If
        End If
        CType(Owner, frmACDAgent).UpdateWBItems()
    End Sub

    ''' <summary>
    ''' Rebuilds the agent-stat lists from the owner's sttAgtStats (the entry with nItemIndex 11 is
    ''' never listed), keeps nAgtStatItems equal to the used count and refreshes the agent stat
    ''' window and the items sent to the wallboard server.
    ''' </summary>
    Friend Sub UpdateAgtStat()
        Dim m As Integer

        lstUsed1.Items.Clear()
        lstAvailable1.Items.Clear()
        For m = 0 To CType(Owner, frmACDAgent).sttAgtStats.Length - 1
            If CType(Owner, frmACDAgent).sttAgtStats(m).nItemIndex <> 11 Then
                If CType(Owner, frmACDAgent).sttAgtStats(m).Used = True Then
                    lstUsed1.Items.Add(CType(Owner, frmACDAgent).sttAgtStats(m).Label)
                Else
                    lstAvailable1.Items.Add(CType(Owner, frmACDAgent).sttAgtStats(m).Label)
                End If
            End If
        Next m

        CType(Owner, frmACDAgent).nAgtStatItems = lstUsed1.Items.Count()
        If Not CType(Owner, frmACDAgent).childFrmAgtStats Is Nothing Then
            If Not CType(CType(Owner, frmACDAgent).childFrmAgtStats, frmAgtWallboard).IsDisposed Then
                CType(CType(Owner, frmACDAgent).childFrmAgtStats, frmAgtWallboard).ShowItems()
            End If
        End If
        CType(Owner, frmACDAgent).UpdateWBItems()
    End Sub

    ''' <summary>
    ''' Saves the contact manager chosen on the customer information tab ("CIM Value", read back
    ''' at start-up into strCIMSelected: 1 Outlook, 2 GoldMine, 3 ACT) and, for GoldMine, its
    ''' login, ini file and program.
    ''' </summary>
    Private Sub SaveCIMReg()
        Dim strKey As String = "HKEY_CURRENT_USER\Software\ACD\Agent\Environments"
        Try
            If cboSelectCIM.SelectedIndex <> -1 Then
                strCIMSelected = cboSelectCIM.SelectedIndex
                My.Computer.Registry.SetValue(strKey, "CIM Value", CStr(cboSelectCIM.SelectedIndex))
            End If
            If cboSelectCIM.SelectedIndex = 2 Then
                My.Computer.Registry.SetValue(strKey, "GM User", Trim(TextBoxID.Text))
                My.Computer.Registry.SetValue(strKey, "GM Password", EnCrypt(TextBoxPwd.Text))
                My.Computer.Registry.SetValue(strKey, "GM Ini", Trim(TextBoxIni.Text))
                My.Computer.Registry.SetValue(strKey, "GM Exe", Trim(TextBoxExe.Text))
            End If
        Catch ex As Exception
            MsgBox("Failed to Save settings!", MsgBoxStyle.Exclamation)
            If CType(Owner, frmACDAgent).nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "dlgOptions::SaveCIMReg", 0, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' True when strHotKey already belongs to another action in the owner's hotkey list, or is
    ''' Ctrl+Q, which is kept for Exit. Keys compare without regard to case.
    ''' </summary>
    Friend Function IsHotKeyInUse(ByVal strHotKey As String) As Boolean
        Dim i As Integer
        If String.Compare(strHotKey, "Ctrl+Q", True) = 0 Then Return True
        For i = 0 To CType(Owner, frmACDAgent).hkyShortcuts.Length - 1
            If Not CType(Owner, frmACDAgent).hkyShortcuts(i) Is Nothing Then
                If CType(Owner, frmACDAgent).hkyShortcuts(i).Action <> lblAction.Text AndAlso _
                   String.Compare(CType(Owner, frmACDAgent).hkyShortcuts(i).Hotkey, strHotKey, True) = 0 Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

End Class
