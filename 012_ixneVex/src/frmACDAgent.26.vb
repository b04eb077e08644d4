Option Strict Off
Option Explicit On

' The VB tests drive the main window's Friend members.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("VB.Tests")>

Partial Friend Class frmACDAgent
    Inherits System.Windows.Forms.Form

#Region " Declarations "

    Friend strXferGrpName As String 'group name shown while transferring to route point

    ' Form drag: the cursor's offset from the form's top-left corner while a title-bar drag runs.
    Private pntX As Integer
    Private pntY As Integer
    Private blnDragging As Boolean
    ''' <summary>
    ''' The location at load time; "Maximize" in the system menu moves the form back here.
    ''' </summary>
    Private startPos As Point

    ''' <summary>
    ''' The agent state last shown, so the time in state restarts only when the state changes.
    ''' </summary>
    Private strShownAgtState As String = Nothing

    ''' <summary>
    ''' The number of calls last shown, so a call that comes in is selected.
    ''' </summary>
    Private nShownCalls As Integer

    ''' <summary>
    ''' Set by WndProc's WM_CLOSE once the logout is done and the program exits.
    ''' </summary>
    Private bAppExit As Boolean = False

#End Region

#Region " DisplayAgtState "

    ''' <summary>
    ''' Shows the agent's state and calls in the window and sets the agent-state and call-control
    ''' buttons from them. While logged in, the state and the calls are first read from the CTI
    ''' control with CtiAgentCallState(0):
    '''   character 0        agent state (LEN_AGENT_STATE; the codes of GetAgtStateDescription:
    '''                      W available, P break, S wrap-up, D DND, B busy, L logged in, Z logged out)
    '''   characters 1 to 2  number of calls, for example "02"
    '''   then one record of MAX_CALL_SIZE characters per call: call id (LEN_CALL_ID), call state
    '''   (LEN_CALL_STATE; the codes of CallStateDescription) and number (LEN_CALL_TEL_NUMBER).
    ''' A reply that cannot be read leaves strAgentState and CallInfoList as they were. Logged out,
    ''' the state is "Z" and no call is listed.
    ''' </summary>
    Friend Sub DisplayAgtState()
        Dim i As Integer
        Dim objCall As CallDetails
        Dim strText As String

        Try
            If CallInfoList Is Nothing Then CallInfoList = New List(Of CallDetails)

            If Not bLoggedIn Then
                strAgentState = "Z"
                CallInfoList.Clear()
            Else
                ReadAgentCallState()
            End If

            ' agent state: status bar text and colour, time in state
            lblStatusLogin.Text = GetAgtStateDescription(strAgentState)
            lblStatusLogin.BackColor = AgtStateColor(strAgentState)
            lblStatusTime.BackColor = lblStatusLogin.BackColor

            If strAgentState <> strShownAgtState Then
                strShownAgtState = strAgentState
                nStateTime = 0
                lblStatusTime.Text = "00:00:00"
                If bLoggedIn Then
                    lblStatusTime.ForeColor = SystemColors.ControlText
                Else
                    lblStatusTime.ForeColor = Color.Gray
                End If
                AgentStateTimer.Enabled = bLoggedIn
                ' Wrap-up after a call ends by itself after strAutoWrapupTime seconds, unless extended.
                AUtoEndWrapUpTimer.Enabled = bLoggedIn AndAlso strAgentState = "S" AndAlso Not bExWrap
            End If

            ' A break keeps the status button in cancel mode; leaving it for available or wrap-up
            ' puts the button back.
            If bLoggedIn Then
                If strAgentState = "P" Then
                    bBreak = True
                    tbtStatus.Text = "CnclStatus"
                ElseIf bBreak AndAlso (strAgentState = "W" Or strAgentState = "S") Then
                    bBreak = False
                    tbtStatus.Text = "Status"
                End If
            End If

            ' calls: one label per call, 1 to 4 on str1 and 5 to 8 on str2
            For i = 0 To 7
                If i < CallInfoList.Count Then
                    objCall = CallInfoList(i)
                    strText = CStr(i + 1) & "-" & CallStateDescription(objCall.DeviceState, i)
                    If Trim(objCall.DestTel) <> "" Then strText = strText & " - " & Trim(objCall.DestTel)
                    CallLabel(i).Text = strText
                    CallLabel(i).Visible = True
                    If i < 2 Then
                        CType(strStatus.Items("LblStatusCall" & CStr(i + 1)), ToolStripStatusLabel).Text = strText
                    End If
                Else
                    CallLabel(i).Text = CStr(i + 1) & "-No Call"
                    CallLabel(i).Visible = False
                    If i < 2 Then
                        CType(strStatus.Items("LblStatusCall" & CStr(i + 1)), ToolStripStatusLabel).Text = CStr(i + 1) & "-" & objRes.LoadString(1411) '"No call"
                        strStatus.Items("LblStatusCall" & CStr(i + 1)).ForeColor = SystemColors.GrayText
                    End If
                End If
            Next

            ' buttons
            AgentStateBtnEnableString(strAgentState)
            If CallInfoList.Count = 0 Then
                CallButtonEnableString(IIf(bLoggedIn, "W", "Z"), "", 0)
            Else
                ' The selected call (nCurIndex, one-based) while it is there; a new call, or none
                ' selected, selects the newest, which Hold and Disconnect then act on.
                If nCurIndex < 1 Or nCurIndex > CallInfoList.Count Or CallInfoList.Count > nShownCalls Then nCurIndex = CallInfoList.Count
                GetStateByCallIndex(nCurIndex)
            End If
            nShownCalls = CallInfoList.Count

            If childFrmFavList IsNot Nothing Then EnableFavPopupMenu()

        Catch ex As Exception
            If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "frmACDAgent::DisplayAgtState", 0, "DisplayAgtState: " & ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Reads the agent state and the call list from CtiAgentCallState(0) (layout above). Returns
    ''' False, changing nothing, when the control cannot answer or the reply is malformed.
    ''' </summary>
    Private Function ReadAgentCallState() As Boolean
        Dim strReply As String
        Dim nCalls As Integer
        Dim i As Integer
        Dim nPos As Integer
        Dim objCall As CallDetails
        Dim lstCalls As New List(Of CallDetails)

        Try
            strReply = AxSCall1.CtiAgentCallState(0)
        Catch ex As Exception
            Return False
        End Try

        If strReply Is Nothing OrElse strReply.Length < 3 Then Return False
        If Not IsNumeric(strReply.Substring(1, 2)) Then Return False
        nCalls = CInt(strReply.Substring(1, 2))
        If strReply.Length < 3 + nCalls * MAX_CALL_SIZE Then Return False

        For i = 0 To nCalls - 1
            nPos = 3 + i * MAX_CALL_SIZE
            objCall = New CallDetails
            objCall.Index = CStr(i)
            objCall.Order = CStr(i + 1)
            objCall.CallID = Trim(strReply.Substring(nPos, LEN_CALL_ID))
            objCall.DeviceState = strReply.Substring(nPos + LEN_CALL_ID, LEN_CALL_STATE)
            objCall.DestTel = Trim(strReply.Substring(nPos + LEN_CALL_ID + LEN_CALL_STATE, LEN_CALL_TEL_NUMBER))
            lstCalls.Add(objCall)
        Next

        strAgentState = strReply.Substring(0, LEN_AGENT_STATE)
        CallInfoList.Clear()
        CallInfoList.AddRange(lstCalls)
        Return True
    End Function

    ''' <summary>
    ''' Call labels 1 to 4 sit on str1 and 5 to 8 on str2; nInd is zero-based.
    ''' </summary>
    Private Function CallLabel(ByVal nInd As Integer) As ToolStripItem
        If nInd < 4 Then
            Return str1.Items("lblCall" & CStr(nInd + 1))
        Else
            Return str2.Items("lblCall" & CStr(nInd + 1))
        End If
    End Function

    Private Function AgtStateColor(ByVal strState As String) As Color
        Select Case strState
            Case "W"
                Return Color.LightGreen
            Case "P"
                Return Color.Khaki
            Case "S"
                Return Color.LightSkyBlue
            Case "D"
                Return Color.Orange
            Case "B", "C", "E"
                Return Color.LightCoral
            Case Else
                Return Color.Transparent
        End Select
    End Function

#End Region

#Region " Call Info "

    ''' <summary>
    ''' Returns the call id of CallInfoList entry strIndex (zero-based, as text, for example "0"),
    ''' or Nothing when there is no such entry, as for "-1" with an empty list.
    ''' </summary>
    Friend Function GetCallID(ByVal strIndex As String) As String
        Dim nIndex As Integer
        If CallInfoList Is Nothing Then Return Nothing
        If Not IsNumeric(strIndex) Then Return Nothing
        nIndex = CInt(strIndex)
        If nIndex < 0 Or nIndex >= CallInfoList.Count Then Return Nothing
        Return CallInfoList(nIndex).CallID
    End Function

    ''' <summary>
    ''' Keeps the calls as they are now in PrevCallArr before a disconnect, transfer or held
    ''' disconnect changes them: the newest call goes to slot 0 and older ones move down; the
    ''' oldest falls off the end.
    ''' </summary>
    Friend Sub SaveCallInfo()
        Dim i As Integer
        Dim j As Integer
        Dim objPrev As CallDetails
        Try
            If CallInfoList Is Nothing Then Exit Sub
            For i = 0 To CallInfoList.Count - 1
                For j = PrevCallArr.Length - 1 To 1 Step -1
                    PrevCallArr(j) = PrevCallArr(j - 1)
                Next
                objPrev = New CallDetails
                objPrev.Index = CallInfoList(i).Index
                objPrev.Order = CallInfoList(i).Order
                objPrev.DeviceState = CallInfoList(i).DeviceState
                objPrev.CallID = CallInfoList(i).CallID
                objPrev.DestTel = CallInfoList(i).DestTel
                PrevCallArr(0) = objPrev
            Next
            For i = 0 To PrevCallArr.Length - 1
                If PrevCallArr(i) Is Nothing Then PrevCallArr(i) = New CallDetails
            Next
        Catch ex As Exception
            If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "frmACDAgent::SaveCallInfo", 0, ex.ToString())
        End Try
    End Sub

#End Region

#Region " Contact Manager "

    ''' <summary>
    ''' Returns the number of Outlook processes running for this user; 0 means Outlook is not
    ''' there to search.
    ''' </summary>
    Private Function CheckOutlook() As Integer
        Try
            Return System.Diagnostics.Process.GetProcessesByName("OUTLOOK").Length
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Brings the running Outlook to its contacts with the caller's number on the clipboard, ready
    ''' to paste into the contact search.
    ''' </summary>
    Private Sub SearchContact(ByVal strTelNum As String)
        Dim procs() As System.Diagnostics.Process
        If Trim(strTelNum) = "" Then Exit Sub
        procs = System.Diagnostics.Process.GetProcessesByName("OUTLOOK")
        If procs.Length = 0 Then Exit Sub
        If nLogLevel > 0 Then Log(5, 1, "LOG", "", "SearchContact", "", 0, "Outlook contact search: " & strTelNum)
        Clipboard.SetText(Trim(strTelNum))
        System.Diagnostics.Process.Start(procs(0).MainModule.FileName, "/select outlook:contacts")
    End Sub

#End Region

End Class
