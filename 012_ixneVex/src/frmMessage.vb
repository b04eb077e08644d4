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
    ''' A dialog reads the server's lists once, when it loads: each opening makes a new one.
    ''' </summary>
    Private Sub ShowCallLog()
        Try
            If childDlgCallLog IsNot Nothing AndAlso CType(childDlgCallLog, Form).Visible Then
                CType(childDlgCallLog, Form).Activate()
                Exit Sub
            End If
            If childDlgCallLog IsNot Nothing Then CType(childDlgCallLog, Form).Dispose()
            childDlgCallLog = New dlgCallLog
            Me.AddOwnedForm(childDlgCallLog)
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
    ''' The CTI server keeps this agent's abandoned calls and callback requests. The ticker shows
    ''' their counts; the call log reads the entries (LoadAbandonList, LoadCallbackList) and closes
    ''' each by its time (CtiAbandonedDone, CtiCallbackDone).
    ''' </summary>
    Private nAbdCount As Integer = 0
    Private nCbkCount As Integer = 0

    ''' <summary>
    ''' Development menu: a sample abandoned call, reported to the switch on its command port; the
    ''' server's count event then reaches the ticker.
    ''' </summary>
    Friend Sub NewABD(ByVal strCustID As String, ByVal strCallerID As String)
        SwitchCommand("ABANDON " & Replace(strCallerID, " ", "") & " cust=" & strCustID)
    End Sub

    ''' <summary>
    ''' Development menu: a sample callback request, as NewABD; the call log then opens on the
    ''' callback tab.
    ''' </summary>
    Friend Sub NewCBK(ByVal strCustID As String, ByVal strCallback As String, ByVal strInfo As String)
        blnNewCBK = True
        SwitchCommand("CALLBACK " & Replace(strCallback, " ", "") & " cust=" & strCustID)
    End Sub

    ''' <summary>
    ''' Sends one line to the switch's loopback command port, [Switch] Command Port of the file the
    ''' CTI control was given. The reply is not awaited: the control answers it on this thread.
    ''' </summary>
    Private Sub SwitchCommand(ByVal strLine As String)
        Dim bytLine() As Byte = System.Text.Encoding.ASCII.GetBytes(strLine & vbLf)
        Try
            Dim nPort As Integer = CInt(Val(INIRead(CType(Owner, frmACDAgent).AxSCall1.ConfigFile, "Switch", "Command Port", "0")))
            Using tcpSwitch As New System.Net.Sockets.TcpClient("127.0.0.1", nPort)
                tcpSwitch.GetStream().Write(bytLine, 0, bytLine.Length)
            End Using
        Catch ex As Exception
            If CType(Owner, frmACDAgent).nLogLevel > 0 Then modUtil.Log(5, 1, "ERR", "", "", "frmMessage::SwitchCommand", 0, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The call log closed an abandoned call (its slot is already empty): show the new count.
    ''' </summary>
    Friend Sub CompleteABD()
        UpdateAbdList()
    End Sub

    ''' <summary>
    ''' The call log closed a callback request (its slot is already empty).
    ''' </summary>
    Friend Sub CompleteCBK()
        UpdateCbkList()
    End Sub

    ''' <summary>
    ''' The abandoned calls changed: show the server's count.
    ''' </summary>
    Public Sub UpdateAbdList()
        nAbdCount = CType(Owner, frmACDAgent).AxSCall1.CtiAbandonedCount()
        ShowCounts()
    End Sub

    ''' <summary>
    ''' The callback requests changed: show the server's count; more than before make the call log
    ''' open on the callback tab.
    ''' </summary>
    Public Sub UpdateCbkList()
        Dim nOld As Integer = nCbkCount
        nCbkCount = CType(Owner, frmACDAgent).AxSCall1.CtiCallbackCount()
        If nCbkCount > nOld Then blnNewCBK = True
        ShowCounts()
    End Sub

    Private Sub ShowCounts()
        Dim strAbd As String = "Abandoned Calls"
        Dim strCbk As String = "Callback Requests"
        Try
            strAbd = objRes.LoadString(1469)
            strCbk = objRes.LoadString(1470)
        Catch ex As Exception
        End Try
        lnkAbandon.Text = strAbd & ": " & nAbdCount
        lnkCallback.Text = strCbk & ": " & nCbkCount
        lnkAbandon.LinkColor = IIf(nAbdCount > 0, Color.DarkRed, Color.Gray)
        lnkCallback.LinkColor = IIf(nCbkCount > 0, Color.DarkRed, Color.Gray)
    End Sub

    ''' <summary>
    ''' Reads this agent's abandoned calls from the server into abdCalls, newest first, and
    ''' returns how many there are, or -1 when they cannot be read.
    ''' </summary>
    Public Function LoadAbandonList() As Integer
        Dim lstItems As List(Of String) = ReadList(False, MAX_ABANDONED_LIST_COUNT, LEN_ABANDONED_ITEM)
        Dim objAbd As AbandonedCallList
        If lstItems Is Nothing Then Return -1
        ReDim abdCalls(lstItems.Count - 1)
        For i As Integer = 0 To lstItems.Count - 1
            objAbd = New AbandonedCallList
            objAbd.blnCombo = False
            objAbd.dteDate = ParseStamp(lstItems(i))
            objAbd.strCustID = Trim(lstItems(i).Substring(17, 24))
            objAbd.strCID = Trim(lstItems(i).Substring(41, 32))
            abdCalls(i) = objAbd
        Next
        nAbdCount = abdCalls.Length
        ShowCounts()
        Return abdCalls.Length
    End Function

    ''' <summary>
    ''' Reads up to nCount of this agent's callback requests from the server into cbkCalls,
    ''' newest first, and returns how many there are, or -1 when they cannot be read.
    ''' </summary>
    Public Function LoadCallbackList(Optional ByVal nCount As Integer = MAX_CALLBACK_LIST_COUNT) As Integer
        Dim lstItems As List(Of String) = ReadList(True, nCount, LEN_CALLBACK_ITEM)
        Dim objCbk As CallbackRequestList
        If lstItems Is Nothing Then Return -1
        ReDim cbkCalls(lstItems.Count - 1)
        For i As Integer = 0 To lstItems.Count - 1
            objCbk = New CallbackRequestList
            objCbk.blnCombo = False
            objCbk.dteDate = ParseStamp(lstItems(i))
            objCbk.strCustID = Trim(lstItems(i).Substring(17, 24))
            objCbk.strCBK = Trim(lstItems(i).Substring(41, 32))
            objCbk.strInfo = ""
            cbkCalls(i) = objCbk
        Next
        nCbkCount = cbkCalls.Length
        ShowCounts()
        Return cbkCalls.Length
    End Function

    ''' <summary>
    ''' The server's list in Message: a 2-digit count, then per entry nLen characters, its time
    ''' (yyyyMMddHHmmssfff) first. Nothing when it cannot be read.
    ''' </summary>
    Private Function ReadList(ByVal bCallback As Boolean, ByVal nCount As Integer, ByVal nLen As Integer) As List(Of String)
        Dim lstItems As New List(Of String)
        Dim strList As String
        Dim nRet As Integer
        Try
            If bCallback Then
                nRet = CType(Owner, frmACDAgent).AxSCall1.CtiCallbackList(nCount)
            Else
                nRet = CType(Owner, frmACDAgent).AxSCall1.CtiAbandonedList(nCount)
            End If
            If nRet <> 0 Then Return Nothing
            strList = CType(Owner, frmACDAgent).AxSCall1.Message
            For i As Integer = 0 To CInt(strList.Substring(0, 2)) - 1
                lstItems.Add(strList.Substring(2 + i * nLen, nLen))
            Next
            Return lstItems
        Catch ex As Exception
            If CType(Owner, frmACDAgent).nLogLevel > 0 Then modUtil.Log(5, 1, "ERR", "", "", "frmMessage::ReadList", 0, ex.ToString)
            Return Nothing
        End Try
    End Function

    Private Function ParseStamp(ByVal strItem As String) As Date
        Return Date.ParseExact(strItem.Substring(0, 17), "yyyyMMddHHmmssfff", Globalization.CultureInfo.InvariantCulture)
    End Function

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
