Option Strict Off
Option Explicit On
''' <summary>
''' The message ticker docked under the main window. It scrolls the messages the server sends,
''' counts the abandoned calls and callback requests waiting for the agent and opens dlgCallLog
''' over its lists abdCalls and cbkCalls. Its hidden menu carries the same call control as the
''' main window, so the hotkeys work while it has the focus. Owner must be a frmACDAgent.
''' </summary>
Public Class frmMessage
    Private pntLocation As Point = Nothing
    Private pntX As Integer
    Private pntY As Integer
    Private blnDragging As Boolean
    Friend bClosedByMain As Boolean = False
    Public blnDocked As Boolean = True
    Friend blnLoad As Boolean = False
    ''' <summary>
    ''' True when dlgCallLog should open on the callback tab rather than the abandoned-call tab.
    ''' </summary>
    Friend blnNewCBK As Boolean = False
    Friend childDlgCallLog As Object

    ''' <summary>
    ''' Newest first. dlgCallLog binds its grids to these arrays, completes entries in place and
    ''' resizes them, so they are never Nothing.
    ''' </summary>
    Friend abdCalls(-1) As AbandonedCallList
    Friend cbkCalls(-1) As CallbackRequestList
    ''' <summary>
    ''' The messages received, newest first; the ticker scrolls the newest.
    ''' </summary>
    Friend lstMessages As New List(Of MessageList)
    Friend hkyShortcuts(-1) As HotkeyList

    Private Const MAX_MESSAGES As Integer = 20

#Region " Form Events "

    Private Sub frmMessage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        blnLoad = True
        DNDToolStripMenuItem.Enabled = CType(Owner, frmACDAgent).mnuDND.Enabled
        AutoAnswerToolStripMenuItem.Enabled = CType(Owner, frmACDAgent).mnuAutoAns.Enabled
        InitCompText()
        loadHotkeys()
        UpdateAbdList()
        UpdateCbkList()
    End Sub

    Private Sub frmMessage_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        Try
            ' Docked under the favourites, else under the split list, else under the main window,
            ' with the edges overlapping as the main window stacks them.
            Me.Left = Owner.Location.X
            If CType(Owner, frmACDAgent).mnuFavorites.Checked AndAlso CType(Owner, frmACDAgent).childFrmFavList IsNot Nothing Then
                Me.Top = CType(Owner, frmACDAgent).childFrmFavList.Top + CType(Owner, frmACDAgent).childFrmFavList.Height - 1
            ElseIf CType(Owner, frmACDAgent).mnuSplits.Checked AndAlso CType(Owner, frmACDAgent).childFrmSplitList IsNot Nothing Then
                Me.Top = CType(Owner, frmACDAgent).childFrmSplitList.Top + CType(Owner, frmACDAgent).childFrmSplitList.Height - 1
            Else
                Me.Top = Owner.Location.Y + Owner.Height - 2
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lnkAbandon_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAbandon.LinkClicked
        blnNewCBK = False
        ShowCallLog()
    End Sub

    Private Sub lnkCallback_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCallback.LinkClicked
        blnNewCBK = True
        ShowCallLog()
    End Sub

    Private Sub mnuCallLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCallLog.Click
        ShowCallLog()
    End Sub

    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        ' Closing the ticker is the main window's View > Message toggle.
        CType(Owner, frmACDAgent).mnuMessage.PerformClick()
    End Sub

    Private Sub mlbMessage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mlbMessage.Click
        ' A click shows the next older message.
        Dim i As Integer
        If lstMessages.Count < 2 Then Exit Sub
        For i = 0 To lstMessages.Count - 1
            If lstMessages(i).Combo Then
                lstMessages(i).Combo = False
                ShowMessage((i + 1) Mod lstMessages.Count)
                Exit Sub
            End If
        Next
        ShowMessage(0)
    End Sub

    ''' <summary>
    ''' The dialog is kept once made: Close in it only hides it, so its loaded lists survive.
    ''' </summary>
    Private Sub ShowCallLog()
        Try
            If childDlgCallLog Is Nothing OrElse CType(childDlgCallLog, Form).IsDisposed Then
                childDlgCallLog = New dlgCallLog
                Me.AddOwnedForm(childDlgCallLog)
            End If
            If CType(childDlgCallLog, Form).Visible Then
                CType(childDlgCallLog, Form).Activate()
                Exit Sub
            End If
            If CType(Owner, frmACDAgent).pntCallLogPos.X <> -100 And CType(Owner, frmACDAgent).pntCallLogPos.Y <> -100 Then
                CType(childDlgCallLog, Form).StartPosition = FormStartPosition.Manual
                CType(childDlgCallLog, Form).Location = CType(Owner, frmACDAgent).pntCallLogPos
            End If
            CType(childDlgCallLog, Form).Show()
        Catch ex As Exception
            MsgBox("Unable to open the Call Log!" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
            If CType(Owner, frmACDAgent).nLogLevel > 0 Then modUtil.Log(5, 1, "ERR", "", "", "frmMessage::ShowCallLog", 0, ex.ToString)
        End Try
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            ' WM_CLOSE not sent by the main form asks the main form to exit, when exit is allowed.
            Case &H10
                If Not bClosedByMain Then
                    Try
                        If CType(Owner, frmACDAgent).mnuExit.Enabled Then CType(Owner, frmACDAgent).AppExit()
                        Exit Sub
                    Catch ex As Exception
                    End Try
                End If
            Case Else

        End Select
        MyBase.WndProc(m)
    End Sub

    Private Sub InitCompText()
        Try
            mnuClose.Text = "&" & objRes.LoadString(1532) '&Close
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " Messages "

    ''' <summary>
    ''' Puts a message from the server at the head of the list and scrolls it.
    ''' </summary>
    Public Sub NewMessage(ByVal strMessage As String)
        If strMessage Is Nothing OrElse Trim(strMessage) = "" Then Exit Sub
        lstMessages.Insert(0, New MessageList(False, Now.ToString, Trim(strMessage)))
        If lstMessages.Count > MAX_MESSAGES Then lstMessages.RemoveAt(lstMessages.Count - 1)
        ShowMessage(0)
        If CType(Owner, frmACDAgent).nLogLevel > 0 Then modUtil.Log(5, 1, "LOG", "", "Message", "frmMessage::NewMessage", 0, strMessage)
    End Sub

    Private Sub ShowMessage(ByVal nIndex As Integer)
        Dim i As Integer
        For i = 0 To lstMessages.Count - 1
            lstMessages(i).Combo = (i = nIndex)
        Next
        mlbMessage.Text = lstMessages(nIndex).DateRec.ToString("HH:mm") & "  " & lstMessages(nIndex).Text
        mlbMessage.StopScroll()
        mlbMessage.StartScroll()
    End Sub

#End Region

#Region " Abandoned Calls and Callback Requests "

    ''' <summary>
    ''' The abandoned calls and callback requests are kept per agent under these keys, one value
    ''' per entry ("yyyyMMddHHmmssfff^customer ID^number", callbacks with "^information" added), so
    ''' they stay until the agent closes them in the call log.
    ''' </summary>
    Private Const REG_KEY_ABANDONED As String = "Software\ACD\Agent\Abandoned List\"
    Private Const REG_KEY_CALLBACK As String = "Software\ACD\Agent\Callback List\"
    Private Const STAMP_FORMAT As String = "yyyyMMddHHmmssfff"

    ''' <summary>
    ''' Adds an abandoned call reported now, keeps it and counts it.
    ''' </summary>
    Friend Sub NewABD(ByVal strCustID As String, ByVal strCallerID As String)
        Dim objAbd As New AbandonedCallList
        objAbd.blnCombo = False
        objAbd.dteDate = Now
        objAbd.strCustID = strCustID
        objAbd.strCID = strCallerID
        ReDim Preserve abdCalls(abdCalls.Length)
        abdCalls(abdCalls.Length - 1) = objAbd
        Array.Sort(abdCalls)
        SaveAbdList()
        ShowCounts()
        NewMessage("Abandoned call: " & strCallerID)
    End Sub

    ''' <summary>
    ''' Adds a callback request received now, keeps it and counts it; the call log then opens on
    ''' the callback tab.
    ''' </summary>
    Friend Sub NewCBK(ByVal strCustID As String, ByVal strCallback As String, ByVal strInfo As String)
        Dim objCbk As New CallbackRequestList
        objCbk.blnCombo = False
        objCbk.dteDate = Now
        objCbk.strCustID = strCustID
        objCbk.strCBK = strCallback
        objCbk.strInfo = strInfo
        ReDim Preserve cbkCalls(cbkCalls.Length)
        cbkCalls(cbkCalls.Length - 1) = objCbk
        Array.Sort(cbkCalls)
        blnNewCBK = True
        SaveCbkList()
        ShowCounts()
        NewMessage("Callback request: " & strCallback)
    End Sub

    ''' <summary>
    ''' The call log closed an abandoned call: it has already emptied its slot, so what is kept
    ''' is written again without it.
    ''' </summary>
    Friend Sub CompleteABD()
        SaveAbdList()
        ShowCounts()
    End Sub

    ''' <summary>
    ''' The call log closed a callback request (its slot is already empty).
    ''' </summary>
    Friend Sub CompleteCBK()
        SaveCbkList()
        ShowCounts()
    End Sub

    ''' <summary>
    ''' The abandoned calls changed: read them again and show the count.
    ''' </summary>
    Public Sub UpdateAbdList()
        LoadAbandonList()
    End Sub

    ''' <summary>
    ''' The callback requests changed: read them again; more than before make the call log open on
    ''' the callback tab.
    ''' </summary>
    Public Sub UpdateCbkList()
        Dim nOld As Integer = CountOf(cbkCalls)
        If LoadCallbackList() > nOld Then blnNewCBK = True
    End Sub

    Private Function CountOf(ByVal arr As Array) As Integer
        Dim n As Integer = 0
        For Each obj As Object In arr
            If obj IsNot Nothing Then n = n + 1
        Next
        Return n
    End Function

    Private Sub ShowCounts()
        Dim strAbd As String = "Abandoned Calls"
        Dim strCbk As String = "Callback Requests"
        Dim nAbd As Integer = CountOf(abdCalls)
        Dim nCbk As Integer = CountOf(cbkCalls)
        Try
            strAbd = objRes.LoadString(1469)
            strCbk = objRes.LoadString(1470)
        Catch ex As Exception
        End Try
        lnkAbandon.Text = strAbd & ": " & nAbd
        lnkCallback.Text = strCbk & ": " & nCbk
        lnkAbandon.LinkColor = IIf(nAbd > 0, Color.DarkRed, Color.Gray)
        lnkCallback.LinkColor = IIf(nCbk > 0, Color.DarkRed, Color.Gray)
    End Sub

    ''' <summary>
    ''' Reads this agent's abandoned calls into abdCalls, newest first, and returns how many there
    ''' are, or -1 when they cannot be read.
    ''' </summary>
    Friend Function LoadAbandonList() As Integer
        Dim lstAbd As New List(Of AbandonedCallList)
        Dim objAbd As AbandonedCallList
        Dim strParts() As String
        Try
            For Each strParts In ReadEntries(REG_KEY_ABANDONED, MAX_ABANDONED_LIST_COUNT)
                objAbd = New AbandonedCallList
                objAbd.blnCombo = False
                objAbd.dteDate = Date.ParseExact(strParts(0), STAMP_FORMAT, Globalization.CultureInfo.InvariantCulture)
                objAbd.strCustID = strParts(1)
                objAbd.strCID = strParts(2)
                lstAbd.Add(objAbd)
            Next
        Catch ex As Exception
            If CType(Owner, frmACDAgent).nLogLevel > 0 Then modUtil.Log(5, 1, "ERR", "", "", "frmMessage::LoadAbandonList", 0, ex.ToString)
            Return -1
        End Try
        abdCalls = lstAbd.ToArray()
        Array.Sort(abdCalls)
        ShowCounts()
        Return abdCalls.Length
    End Function

    ''' <summary>
    ''' Reads up to nCount of this agent's callback requests into cbkCalls, newest first, and
    ''' returns how many there are, or -1 when they cannot be read.
    ''' </summary>
    Friend Function LoadCallbackList(Optional ByVal nCount As Integer = MAX_CALLBACK_LIST_COUNT) As Integer
        Dim lstCbk As New List(Of CallbackRequestList)
        Dim objCbk As CallbackRequestList
        Dim strParts() As String
        Try
            For Each strParts In ReadEntries(REG_KEY_CALLBACK, nCount)
                objCbk = New CallbackRequestList
                objCbk.blnCombo = False
                objCbk.dteDate = Date.ParseExact(strParts(0), STAMP_FORMAT, Globalization.CultureInfo.InvariantCulture)
                objCbk.strCustID = strParts(1)
                objCbk.strCBK = strParts(2)
                objCbk.strInfo = IIf(strParts.Length > 3, strParts(3), "")
                lstCbk.Add(objCbk)
            Next
        Catch ex As Exception
            If CType(Owner, frmACDAgent).nLogLevel > 0 Then modUtil.Log(5, 1, "ERR", "", "", "frmMessage::LoadCallbackList", 0, ex.ToString)
            Return -1
        End Try
        cbkCalls = lstCbk.ToArray()
        Array.Sort(cbkCalls)
        ShowCounts()
        Return cbkCalls.Length
    End Function

    ''' <summary>
    ''' The newest nCount entries under strKey for this agent, each split on "^".
    ''' </summary>
    Private Function ReadEntries(ByVal strKey As String, ByVal nCount As Integer) As List(Of String())
        Dim lstEntries As New List(Of String())
        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strKey & strAgentStructure(1))
        If regKey Is Nothing Then Return lstEntries
        Try
            For Each strName As String In regKey.GetValueNames()
                lstEntries.Add(Split(CStr(regKey.GetValue(strName, "")), "^"))
            Next
        Finally
            regKey.Close()
        End Try
        ' Stamps sort as text in time order; the newest come first.
        lstEntries.Sort(Function(a As String(), b As String()) String.CompareOrdinal(b(0), a(0)))
        If lstEntries.Count > nCount Then lstEntries.RemoveRange(nCount, lstEntries.Count - nCount)
        Return lstEntries
    End Function

    Private Sub SaveAbdList()
        Dim lstValues As New List(Of String)
        For Each objAbd As AbandonedCallList In abdCalls
            If objAbd IsNot Nothing Then
                lstValues.Add(objAbd.dteDate.ToString(STAMP_FORMAT) & "^" & objAbd.strCustID & "^" & objAbd.strCID)
            End If
        Next
        WriteEntries(REG_KEY_ABANDONED, "ABD", lstValues)
    End Sub

    Private Sub SaveCbkList()
        Dim lstValues As New List(Of String)
        For Each objCbk As CallbackRequestList In cbkCalls
            If objCbk IsNot Nothing Then
                lstValues.Add(objCbk.dteDate.ToString(STAMP_FORMAT) & "^" & objCbk.strCustID & "^" & objCbk.strCBK & "^" & objCbk.strInfo)
            End If
        Next
        WriteEntries(REG_KEY_CALLBACK, "CBK", lstValues)
    End Sub

    ''' <summary>
    ''' Replaces this agent's entries under strKey with lstValues (value names strPrefix1 ...).
    ''' </summary>
    Private Sub WriteEntries(ByVal strKey As String, ByVal strPrefix As String, ByVal lstValues As List(Of String))
        Dim i As Integer
        Try
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(strKey & strAgentStructure(1), False)
            For i = 0 To lstValues.Count - 1
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & strKey & strAgentStructure(1), strPrefix & CStr(i + 1), lstValues(i))
            Next
        Catch ex As Exception
            If CType(Owner, frmACDAgent).nLogLevel > 0 Then modUtil.Log(5, 1, "ERR", "", "", "frmMessage::WriteEntries", 0, ex.ToString)
        End Try
    End Sub

#End Region

#Region " Hotkeys "

    Private Function loadHotkeys() As Boolean
        Dim drHotkey As DataRow
        Dim iLoop As Integer = 0
        If CType(Owner, frmACDAgent).dtHotKeys.Rows.Count = 0 Then Return False
        ReDim hkyShortcuts(CType(Owner, frmACDAgent).dtHotKeys.Rows.Count - 1)
        For Each drHotkey In CType(Owner, frmACDAgent).dtHotKeys.Rows
            ' Ctrl+Q stays on the designer's Exit item.
            If drHotkey(1).ToString = "Ctrl+Q" Then
                hkyShortcuts(iLoop) = New HotkeyList(drHotkey(0).ToString, "")
            Else
                hkyShortcuts(iLoop) = New HotkeyList(drHotkey(0).ToString, drHotkey(1).ToString)
                If Not String.IsNullOrEmpty(drHotkey(1).ToString.Trim) Then
                    AssignHotKey(drHotkey(0).ToString, drHotkey(1).ToString)
                End If
            End If
            iLoop = iLoop + 1
        Next
        Return True
    End Function

    ''' <summary>
    ''' Puts strHotKey ("Ctrl+", "Ctrl+Alt+", "Ctrl+Shift+", "Ctrl+Alt+Shift+", "Alt+" or
    ''' "Alt+Shift+" and a key name from the owner's hkyAsciVaues) on the menu item of strAction;
    ''' an empty strHotKey removes it. A key without Ctrl or Alt is not assigned.
    ''' </summary>
    Public Sub AssignHotKey(ByVal strAction As String, ByVal strHotKey As String)
        Dim intHotKey As Integer = 0
        Dim pos1 As Integer = 0
        Dim itmTmp As ToolStripMenuItem

        If strHotKey.Trim <> String.Empty Then
            If strHotKey.StartsWith("Ctrl+") Then
                intHotKey = Keys.Control
                pos1 = 5
            End If
            If strHotKey.Substring(pos1).StartsWith("Alt+") Then
                intHotKey += Keys.Alt
                pos1 += 4
            End If
            If intHotKey = 0 Then Exit Sub
            If strHotKey.Substring(pos1).StartsWith("Shift+") Then
                intHotKey += Keys.Shift
                pos1 += 6
            End If
            intHotKey += CType(CType(Owner, frmACDAgent).hkyAsciVaues(CType(strHotKey.Substring(pos1), Object)), Integer)
        End If

        Select Case strAction
            Case "Hide Agent Interface"
                itmTmp = AgentWindowToolStripMenuItem
            Case "Open Options Window"
                itmTmp = OptionsWindowToolStripMenuItem
            Case "Make Call"
                itmTmp = DialToolStripMenuItem
            Case "Answer Call"
                itmTmp = AnswerToolStripMenuItem
            Case "Disconnect Call"
                itmTmp = DisconnectToolStripMenuItem
            Case "Toggle Hold"
                itmTmp = HoldToolStripMenuItem
            Case "Transfer Call"
                itmTmp = TransferToolStripMenuItem
            Case "Create Conference"
                itmTmp = ConferenceToolStripMenuItem
            Case "Redial"
                itmTmp = RedialToolStripMenuItem
            Case "Request Assistance"
                itmTmp = RequestAssistanceToolStripMenuItem
            Case "Record Call"
                itmTmp = RecordToolStripMenuItem
            Case "Toggle Do Not Disturb"
                itmTmp = DNDToolStripMenuItem
            Case "Toggle Auto Answer"
                itmTmp = AutoAnswerToolStripMenuItem
            Case "Toggle Wrapup"
                itmTmp = WrapupToolStripMenuItem
            Case "Show/Hide Caller Info Pop-up"
                itmTmp = mnuCallerInfo
            Case Else
                itmTmp = Nothing
        End Select

        If Not itmTmp Is Nothing Then
            If strHotKey.Trim = "" Then
                itmTmp.ShortcutKeys = Keys.None
            Else
                itmTmp.ShortcutKeys = CType(intHotKey, Keys)
            End If
        End If
    End Sub

#End Region

#Region " Main Form Functions "

    Private Sub AgentWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgentWindowToolStripMenuItem.Click
        CType(Owner, frmACDAgent).AgentWindow()
    End Sub

    Private Sub OptionsWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsWindowToolStripMenuItem.Click
        CType(Owner, frmACDAgent).OptionsWindow()
    End Sub

    Private Sub DialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DialToolStripMenuItem.Click
        CType(Owner, frmACDAgent).Dial()
    End Sub

    Private Sub AnswerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnswerToolStripMenuItem.Click
        CType(Owner, frmACDAgent).Answer()
    End Sub

    Private Sub DisconnectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisconnectToolStripMenuItem.Click
        CType(Owner, frmACDAgent).Disconnect()
    End Sub

    Private Sub RedialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedialToolStripMenuItem.Click
        CType(Owner, frmACDAgent).Redial()
    End Sub

    Private Sub HoldToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HoldToolStripMenuItem.Click
        CType(Owner, frmACDAgent).Hold()
    End Sub

    Private Sub TransferToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransferToolStripMenuItem.Click
        CType(Owner, frmACDAgent).Transfer()
    End Sub

    Private Sub ConferenceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConferenceToolStripMenuItem.Click
        CType(Owner, frmACDAgent).Conference()
    End Sub

    Private Sub RequestAssistanceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RequestAssistanceToolStripMenuItem.Click
        CType(Owner, frmACDAgent).Req_Assistance()
    End Sub

    Private Sub RecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecordToolStripMenuItem.Click
        CType(Owner, frmACDAgent).CallRec()
    End Sub

    Private Sub DNDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DNDToolStripMenuItem.Click
        CType(Owner, frmACDAgent).subDND(sender)
    End Sub

    Private Sub AutoAnswerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoAnswerToolStripMenuItem.Click
        CType(Owner, frmACDAgent).AutoAns(sender)
    End Sub

    Private Sub WrapupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WrapupToolStripMenuItem.Click
        CType(Owner, frmACDAgent).ToggleWrapup()
    End Sub

    Private Sub mnuCallerInfo_Click(sender As System.Object, e As System.EventArgs) Handles mnuCallerInfo.Click
        If Not CType(Owner, frmACDAgent).dlgScreenPop Is Nothing AndAlso CType(CType(Owner, frmACDAgent).dlgScreenPop, dlgScreenPop).Visible = False Then
            CType(CType(Owner, frmACDAgent).dlgScreenPop, dlgScreenPop).Show()
            mnuCallerInfo.Checked = True
            CType(Owner, frmACDAgent).CallerInformationPopupToolStripMenuItem.Checked = True
        ElseIf Not CType(Owner, frmACDAgent).dlgScreenPop Is Nothing AndAlso CType(CType(Owner, frmACDAgent).dlgScreenPop, dlgScreenPop).Visible = True Then
            CType(CType(Owner, frmACDAgent).dlgScreenPop, dlgScreenPop).Hide()
            mnuCallerInfo.Checked = False
            CType(Owner, frmACDAgent).CallerInformationPopupToolStripMenuItem.Checked = False
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Try
            CType(Owner, frmACDAgent).OnExit()
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
