' Code-behind for the agent form that loads hotkey bindings from an XML file and caller-info
' display flags from the registry, and drives conference, consult and transfer requests through
' the AxSCall1 control. loadHotkeys reads (action, key text) rows into dtHotKeys, records each in
' hkyShortcuts and passes each non-empty key to AssignHotKey, which turns text like "Ctrl+Alt+X"
' into a Keys value on the matching menu item. The call methods share the flags bConf, bXfer,
' bConsultfailed and blnInCall with the rest of the form. ShowLastErrorMsg is called after each
' Cti request, and its zero result is treated as success. CompleteXfer then decides which caller
' pop-up in dlgPopList to keep open for wrap-up or to close.
Imports System
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Timers
Imports System.DateTime
Imports Microsoft.VisualBasic
Imports GoldMineDDEConnection
Imports System.Xml
Imports System.Convert

Partial Friend Class frmACDAgent
    Inherits System.Windows.Forms.Form

#Region "Methods Common To WorkGroup"
    ''' <summary>
    ''' Returns False only when the XML cannot be read; a missing file or an empty table shows a
    ''' message but still returns True, so callers cannot tell those cases from success by the
    ''' result alone.
    ''' </summary>
    Private Function loadHotkeys() As Boolean

        Dim drRowA As DataRow
        Dim rows As Integer = 0

        ' strxmlFilePath must be set before this runs; without the file, no shortcut is assigned
        ' and hkyShortcuts keeps its previous contents.
        If My.Computer.FileSystem.FileExists(strxmlFilePath) Then

            Try
                'load the data from xml to the datagrid
                dtHotKeys.ReadXml(strxmlFilePath)
            Catch ex As DataException
                ' Each catch branch shows the same resource text plus the exception message, and
                ' logs only when nLogLevel is above zero.
                MessageBox.Show(objRes.LoadString(1660) & vbCrLf & objRes.LoadString(1651) & ex.Message)
                If nLogLevel > 0 Then
                    Call Log(5, 1, "ERR", String.Empty, String.Empty, "frmACDAgent::loadHotkeys", 0, objRes.LoadString(1650) & objRes.LoadString(1651) & ex.Message)
                End If
                Return False
            Catch ex As XmlException
                MessageBox.Show(objRes.LoadString(1660) & vbCrLf & objRes.LoadString(1651) & ex.Message)
                If nLogLevel > 0 Then
                    Call Log(5, 1, "ERR", String.Empty, String.Empty, "frmACDAgent::loadHotkeys", 0, objRes.LoadString(1650) & objRes.LoadString(1651) & ex.Message)
                End If
                Return False
            Catch ex As Exception
                MessageBox.Show(objRes.LoadString(1660) & vbCrLf & objRes.LoadString(1651) & ex.Message)
                If nLogLevel > 0 Then
                    Call Log(5, 1, "ERR", String.Empty, String.Empty, "frmACDAgent::loadHotkeys", 0, objRes.LoadString(1650) & objRes.LoadString(1651) & ex.Message)
                End If
                Return False
            End Try

            'check if the datatable is empty
            If dtHotKeys.Rows.Count = 0 Then
                ' An empty table leaves hkyShortcuts unchanged and no menu shortcut is touched.
                MessageBox.Show(objRes.LoadString(1661))
                If nLogLevel > 0 Then
                    Call Log(5, 1, "ERR", String.Empty, String.Empty, "frmACDAgent::loadHotkeys", 0, objRes.LoadString(1651))
                End If
            Else

                ' The array is sized before the first AssignHotKey call, so AssignHotKey's loop
                ' over hkyShortcuts has at least one element to run on.
                ReDim hkyShortcuts((dtHotKeys.Rows.Count - 1))
                hkyShortcuts.Initialize()
                'instantiate the array with the data from the datatable
                For Each drRowA In dtHotKeys.Rows
                    ' Column 0 holds the action name and column 1 the key text; a row bound to
                    ' "Ctrl+Q" is stored with an empty key and never passed to AssignHotKey, so no
                    ' menu item receives Ctrl+Q from the file.
                    If drRowA.Item(1).ToString = "Ctrl+Q" Then
                        hkyShortcuts(rows) = New Global.ixneVex.HotkeyList(drRowA.Item(0).ToString, "")
                    Else
                        hkyShortcuts(rows) = New Global.ixneVex.HotkeyList(drRowA.Item(0).ToString, drRowA.Item(1).ToString)
                        If Not String.IsNullOrEmpty(drRowA.Item(1).ToString.Trim) Then
                            ' Rows whose key text is blank are recorded in the array but leave the
                            ' menu item's current shortcut as it is.
                            AssignHotKey(drRowA.Item(0).ToString, drRowA.Item(1).ToString)
                        End If
                    End If
                    ' rows is the array index and advances once per row, so array order matches
                    ' table order.
                    rows += 1
                Next
            End If


        Else
            MessageBox.Show(objRes.LoadString(1662))
        End If

        ' Reached after the missing-file message as well as after a successful load.
        Return True
    End Function
    ''' <summary>
    ''' Parses modifiers strictly in the order Ctrl+, Alt+, Shift+, adds the key code from
    ''' hkyAsciVaues, and sets the result as the ShortcutKeys of the menu item named by strAction;
    ''' an empty strHotKey clears that item's shortcut.
    ''' </summary>
    Public Sub AssignHotKey(ByVal strAction As String, ByVal strHotKey As String)
        Dim intModifier As Integer = 0, intIndex As Integer = 0, intHotKey As Integer = 0
        Dim strCharKey As String

        ' Blank key text skips parsing, so intModifier stays 0 and the menu step below sets
        ' Keys.None or 0.
        If strHotKey.Trim <> String.Empty Then
            ' Key text of any length is accepted; text without a Ctrl or Alt prefix is skipped
            ' below.
            If strHotKey.Length >= 5 AndAlso strHotKey.Substring(0, 5) = "Ctrl+" Then
                ' 131072, 262144 and 65536 are the Windows Forms Keys.Control, Keys.Alt and
                ' Keys.Shift bits, summed into one Keys value.
                intModifier = 131072
                intIndex = 5
                ' The strict ">" tests require at least one character after each prefix:
                ' "Ctrl+Alt+X" has length 10, so 10-5=5>4 matches Alt+ and gives 393216 with
                ' intIndex 9.
                If strHotKey.Length - intIndex > 4 Then
                    If strHotKey.Substring(5, 4) = "Alt+" Then
                        intModifier += 262144
                        intIndex = 9 'Third modifier
                        ' With "Ctrl+Alt+Shift+X" (length 16), 16-9=7>6, so Shift+ is also matched
                        ' and the modifier becomes 458752 with intIndex 15.
                        If strHotKey.Length - intIndex > 6 Then
                            If strHotKey.Substring(9, 6) = "Shift+" Then
                                intModifier += 65536
                                intIndex = 15
                            End If
                        End If
                    ElseIf strHotKey.Length - intIndex > 6 Then
                        ' For "Ctrl+Shift+X" the Alt+ test fails on "Shif", and this branch adds
                        ' Shift to give 196608 with the key text starting at 11.
                        If strHotKey.Substring(5, 6) = "Shift+" Then
                            intModifier += 65536
                            intIndex = 11
                        End If
                    End If
                End If
            ElseIf strHotKey.Length - intIndex > 4 Then
                ' intIndex is still 0 here, so "Alt+X" (5-0=5>4) is matched from the start of the
                ' string.
                If strHotKey.Substring(0, 4) = "Alt+" Then
                    intModifier += 262144
                    intIndex = 4 'Second Modifier
                    If strHotKey.Length - intIndex > 6 Then
                        If strHotKey.Substring(4, 6) = "Shift+" Then
                            intIndex = 10
                            intModifier += 65536
                        End If
                    End If
                End If
            End If

            ' Text without a recognised leading Ctrl+ or Alt+, such as "Shift+X" or
            ' "Shift+Ctrl+X", ends here without changing any menu item.
            If (intModifier = 0 Or intIndex = 0) Then
                Exit Sub
            Else
                intHotKey = 0
                ' Everything after the last matched prefix is the key name, e.g. "X" in
                ' "Alt+Shift+X", and its code from hkyAsciVaues is added to the modifier bits.
                strCharKey = strHotKey.Substring(intIndex, strHotKey.Length - intIndex)
                intHotKey = hkyAsciVaues(strCharKey)
                intModifier += intHotKey
            End If
        End If

        'assign to all shortcuts in the menu - also show it to the user
        For x As Integer = 0 To hkyShortcuts.Length - 1
            ' The loop body runs at most once because of the Exit For below, and not at all when
            ' hkyShortcuts has no elements, so x is never used.
            Dim mnuHotkey As New ToolStripMenuItem
            ' strAction must match one of these captions exactly; any other text leaves mnuHotkey
            ' as Nothing and nothing is assigned.
            Select Case strAction
                Case "Hide Agent Interface"
                    mnuHotkey = AgentWindowToolStripMenuItem
                Case "Open Options Window"
                    mnuHotkey = mnuOptions
                Case "Make Call"
                    mnuHotkey = mnuDial
                Case "Answer Call"
                    mnuHotkey = mnuAnswer
                Case "Disconnect Call"
                    mnuHotkey = mnuDisconnect
                Case "Toggle Hold"
                    mnuHotkey = mnuHold
                Case "Transfer Call"
                    mnuHotkey = mnuTransfer
                Case "Create Conference"
                    mnuHotkey = mnuConference
                Case "Redial"
                    mnuHotkey = mnuRedial
                Case "Request Assistance"
                    mnuHotkey = RequestAssistanceToolStripMenuItem
                Case "Record Call"
                    mnuHotkey = RecordToolStripMenuItem
                Case "Toggle Do Not Disturb"
                    mnuHotkey = mnuDND
                Case "Toggle Auto Answer"
                    mnuHotkey = mnuAutoAns
                Case "Toggle Wrapup"
                    mnuHotkey = mnuToggleWrapup
                Case "Show/Hide Caller Info Pop-up"
                    mnuHotkey = mnuCallerInfo
                Case Else
                    mnuHotkey = Nothing
            End Select

            ' The summed Integer converts implicitly to Keys, e.g. 393216 plus the key code for X
            ' becomes Ctrl+Alt+X.
            Dim TempKey As Keys = intModifier
            If mnuHotkey IsNot Nothing Then
                ' Only a truly empty string clears the shortcut; whitespace-only text falls
                ' through with TempKey still 0.
                If strHotKey = "" Then
                    mnuHotkey.ShortcutKeys = Keys.None
                Else
                    mnuHotkey.ShortcutKeys = TempKey
                End If

            End If
            Exit For
        Next
    End Sub
    ''' <summary>
    ''' Builds eleven CallerData entries, one per caller-info field, from values under the same
    ''' HKEY_CURRENT_USER key; the slot index fixes the field order and the second argument is the
    ''' field's label.
    ''' </summary>
    Private Function loadCallerData() As Boolean
        Dim bInc As Boolean
        Try
            ' set default display values
            Dim strDisplay As String
            ' The default "1" makes a field visible when its value is missing; a value other than
            ' "1", or Nothing when the key itself is absent, hides it.
            strDisplay = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Caller Group", "1")
            If strDisplay = "1" Then
                bInc = True
            Else
                bInc = False
            End If
            ' Registry value names and labels differ in places, e.g. "Display DDI Number" feeds
            ' "DID Number" and "Display Customer Grade" feeds "Customer Level".
            cdtCallerInfo(0) = New CallerData(bInc, "Incoming Split")
            strDisplay = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Original Group", "1")
            If strDisplay = "1" Then
                bInc = True
            Else
                bInc = False
            End If
            cdtCallerInfo(1) = New CallerData(bInc, "Transferring Split")
            strDisplay = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display DDI Number", "1")
            If strDisplay = "1" Then
                bInc = True
            Else
                bInc = False
            End If
            cdtCallerInfo(2) = New CallerData(bInc, "DID Number")
            strDisplay = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display DDI Name", "1")
            If strDisplay = "1" Then
                bInc = True
            Else
                bInc = False
            End If
            cdtCallerInfo(3) = New CallerData(bInc, "DID Name")
            strDisplay = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Caller ID", "1")
            If strDisplay = "1" Then
                bInc = True
            Else
                bInc = False
            End If
            cdtCallerInfo(4) = New CallerData(bInc, "Caller ID")
            strDisplay = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Call Type", "1")
            If strDisplay = "1" Then
                bInc = True
            Else
                bInc = False
            End If
            cdtCallerInfo(5) = New CallerData(bInc, "Call Type")
            strDisplay = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Customer Grade", "1")
            If strDisplay = "1" Then
                bInc = True
            Else
                bInc = False
            End If
            cdtCallerInfo(6) = New CallerData(bInc, "Customer Level")
            strDisplay = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Customer ID", "1")
            If strDisplay = "1" Then
                bInc = True
            Else
                bInc = False
            End If
            cdtCallerInfo(7) = New CallerData(bInc, "Customer ID")
            strDisplay = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Agent Request Time", "1")
            If strDisplay = "1" Then
                bInc = True
            Else
                bInc = False
            End If
            cdtCallerInfo(8) = New CallerData(bInc, "Arrived to Agent")
            strDisplay = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Agent Connection Time", "1")
            If strDisplay = "1" Then
                bInc = True
            Else
                bInc = False
            End If
            cdtCallerInfo(9) = New CallerData(bInc, "Answered by Agent")
            strDisplay = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Call Notes", "1")
            If strDisplay = "1" Then
                bInc = True
            Else
                bInc = False
            End If
            cdtCallerInfo(10) = New CallerData(bInc, "Notes")

        Catch ex As Exception
            ' On any failure the slots already filled stay filled, the later ones keep their old
            ' contents, and bCallerDataLoaded is not set.
            Return False
        End Try
        ' Set only after all eleven slots were written, so the flag marks a complete load.
        bCallerDataLoaded = True
        Return True
    End Function
    ''' <summary>
    ''' Fills eight fixed break labels into strBreaks, which needs at least eight elements; always
    ''' returns True.
    ''' </summary>
    Private Function loadBreakTypes() As Boolean
        strBreaks(0) = "Personal Break"
        strBreaks(1) = "Meal Break"
        strBreaks(2) = "Rest Break"
        strBreaks(3) = "Training"
        strBreaks(4) = "Meeting"
        strBreaks(5) = "User1"
        strBreaks(6) = "User2"
        strBreaks(7) = "User3"

        Return (True)

    End Function
    ''' <summary>
    ''' Conferences to strLastDialed straight away, without a separate consult step; errors are
    ''' reported through ShowLastErrorMsg and not returned.
    ''' </summary>
    Friend Sub BlindConference()
        ' transfer incoming call data
        AxSCall1.Remote = 0
        AxSCall1.Destination = strLastDialed
        AxSCall1.SVCName = ""
        ' Consult data is attached only when a customer ID or telephone number is known; otherwise
        ' ReservedData keeps whatever it last held.
        If strCustID <> "" Or strCustTelNum <> "" Then
            AxSCall1.ReservedData = MakeConsultIncomingData()
        End If
        AxSCall1.CtiConference()
        ShowLastErrorMsg(objRes.LoadString(107), "frmACDAgent::BlindConference", True, True, True, True, False)
    End Sub
    ''' <summary>
    ''' Returns True whatever the outcome; success is recorded in bCallConferenced, which is set
    ''' only when ShowLastErrorMsg returns 0.
    ''' </summary>
    Friend Function StartConference(ByVal callid As Integer) As Boolean
        AxSCall1.CtiConference()
        Dim result As Long = Me.ShowLastErrorMsg(objRes.LoadString(107), "frmACDAgent::StartConference", True, True, True, True, False)

        If result = 0 Then
            bCallConferenced = True
            ' On success an open, undisposed transfer dialog is closed.
            If Not dlgTransfer Is Nothing Then
                If Not dlgTransfer.IsDisposed AndAlso dlgTransfer.Visible Then
                    dlgTransfer.Close()
                End If
            End If
        End If
        ' bConf is cleared on both success and failure, so the consult state ends either way.
        bConf = False
        Return True

    End Function
    ''' <summary>
    ''' Completes a transfer; on success it decides which caller pop-up belongs to the transferred
    ''' call and either keeps it open for a completion code or closes it and drops it from
    ''' dlgPopList.
    ''' </summary>
    Friend Sub CompleteXfer()
        AxSCall1.CtiTransfer()
        Dim result As Long = Me.ShowLastErrorMsg(objRes.LoadString(104), "frmACDAGent::tbtTransfer", True, True, True, True, False)
        ' Nothing below runs unless the transfer reported success, but bXfer is still cleared at
        ' the end.
        If (result = 0) Then
            blnInCall = False
            ' With exactly one pop-up, that pop-up is the transferred call and sits at index 0.
            If (dlgPopList.Count = 1) Then
                blnInCall = False
                If Not dlgScreenPop Is Nothing Then
                    If Not dlgScreenPop.IsDisposed Then
                        ' When a completion code is required, the pop-up stays open: Save is
                        ' enabled only once a code is chosen, the disconnect time comes from the
                        ' server clock and Cancel becomes Close.
                        If dlgScreenPop.bCCode Then
                            If dlgScreenPop.strCode <> Nothing Then
                                dlgScreenPop.btnSave.Enabled = True
                            Else
                                dlgScreenPop.btnSave.Enabled = False
                            End If

                            dlgScreenPop.dteDisconnect = AxSCall1.CtiGetServerTime()
                            dlgScreenPop.btnCancel.Text = "&Close"
                            dlgScreenPop.EnableCompCodeCancel()
                            DisplayAgtState()
                            If dlgScreenPop.Visible = False Then
                                dlgScreenPop.Show()
                                mnuCallerInfo.Checked = True
                                CallerInformationPopupToolStripMenuItem.Checked = True
                            End If
                        Else
                            ' Without a completion code the pop-up is closed and the caller-info
                            ' menu items are unchecked and disabled, since no pop-up remains.
                            dlgScreenPop.Close()
                            mnuCallerInfo.Checked = False
                            CallerInformationPopupToolStripMenuItem.Checked = False
                            mnuCallerInfo.Enabled = False
                            CallerInformationPopupToolStripMenuItem.Enabled = False
                            dlgPopList.RemoveAt(0)
                        End If
                    Else
                        ' A disposed pop-up is only removed from the list.
                        dlgPopList.RemoveAt(0)
                    End If

                End If

            Else ' if calls are waiting
                ' first find the call on the screen. It is possible for
                ' the screen to be closed so need to trap for that.
                Dim tempdlg As dlgScreenPop
                Dim dlgMainCall As dlgScreenPop = Nothing
                Dim idx As Integer = 0
                ' With no calls left in CallInfoList the current dlgScreenPop is taken as the
                ' transferred call; an empty dlgPopList gives idx -1, which the later guards use
                ' to skip RemoveAt.
                If CallInfoList.Count = 0 Then
                    dlgMainCall = dlgScreenPop
                    idx = dlgPopList.Count - 1
                Else
                    ' Worked case with pop-ups [A, B]: if B's call is still in CallInfoList the
                    ' search stops at i=1 and picks A (idx 0); if A's call is, it stops at i=0 and
                    ' picks B (idx 1).
                    For i As Integer = 0 To dlgPopList.Count - 1
                        tempdlg = dlgPopList(i)
                        For j As Integer = 0 To CallInfoList.Count - 1
                            Dim tempcall As CallDetails = CallInfoList(j)
                            ' A pop-up whose call is still in CallInfoList belongs to a call that
                            ' stays up. When that pop-up is the first, pop-up 1 is taken as the
                            ' transferred call; otherwise pop-up 0 is.
                            If tempcall.CallID = tempdlg.callinfo.CallID Then
                                If i = 0 Then
                                    dlgMainCall = dlgPopList(1)
                                    idx = 1
                                Else
                                    dlgMainCall = dlgPopList(0)
                                    idx = 0
                                End If
                                Exit For
                            End If
                        Next
                        If Not dlgMainCall Is Nothing Then Exit For
                    Next
                End If

                ' If no pop-up matched any call in CallInfoList, dlgMainCall stays Nothing and no
                ' pop-up changes.
                If Not dlgMainCall Is Nothing Then
                    If CallInfoList.Count = 0 Then
                        blnInCall = False
                        If Not dlgMainCall.IsDisposed Then
                            If dlgMainCall.bCCode Then
                                If dlgMainCall.strCode <> Nothing Then
                                    dlgMainCall.btnSave.Enabled = True
                                Else
                                    dlgMainCall.btnSave.Enabled = False
                                End If

                                dlgMainCall.dteDisconnect = AxSCall1.CtiGetServerTime()
                                dlgMainCall.btnCancel.Text = "&Close"
                                dlgMainCall.EnableCompCodeCancel()
                                DisplayAgtState()
                                If dlgMainCall.Visible = False Then dlgMainCall.Show()
                            Else
                                dlgMainCall.Close()
                                ' The -1 guard covers the empty-list case described above.
                                If idx <> -1 Then
                                    dlgPopList.RemoveAt(idx)
                                End If
                            End If
                        Else
                            If idx <> -1 Then
                                dlgPopList.RemoveAt(idx)
                            End If
                        End If
                    Else
                        ' Despite its name, bNotMainCall is True when the chosen pop-up's call is
                        ' still active, and in that case the pop-up is left alone.
                        Dim bNotMainCall As Boolean = False
                        For i As Integer = 0 To CallInfoList.Count - 1
                            Dim tempCall As CallDetails = Nothing
                            tempCall = CallInfoList.Item(i)
                            If tempCall.CallID = dlgMainCall.callinfo.CallID Then
                                bNotMainCall = True
                            End If
                        Next
                        ' Same keep-for-code or close-and-remove handling as the single pop-up
                        ' case, applied to the chosen pop-up at idx.
                        If bNotMainCall = False Then
                            If Not dlgMainCall.IsDisposed Then
                                If dlgMainCall.bCCode Then
                                    If dlgMainCall.strCode <> Nothing Then
                                        dlgMainCall.btnSave.Enabled = True
                                    Else
                                        dlgMainCall.btnSave.Enabled = False
                                    End If

                                    dlgMainCall.dteDisconnect = AxSCall1.CtiGetServerTime()
                                    dlgMainCall.btnCancel.Text = "&Close"
                                    dlgMainCall.EnableCompCodeCancel()
                                    DisplayAgtState()
                                    If dlgMainCall.Visible = False Then dlgMainCall.Show()
                                Else
                                    dlgMainCall.Close()
                                    dlgPopList.RemoveAt(idx)
                                End If
                            Else
                                If idx <> -1 Then
                                    dlgPopList.RemoveAt(idx)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Runs on every path, including a failed transfer.
        bXfer = False
    End Sub
    ''' <summary>
    ''' Sets bConf, then sends a consult to strLastDialed with the same destination and consult-data
    ''' setup as BlindConference; returns True whatever happens, so callers rely on the flags.
    ''' </summary>
    Friend Function StartConsult(ByVal callid As Integer, Optional ByVal type As String = "Transfer") As Boolean
        ' transfer incoming call data
        bConf = True
        AxSCall1.Remote = 0
        AxSCall1.Destination = strLastDialed
        AxSCall1.SVCName = ""
        If strCustID <> "" Or strCustTelNum <> "" Then
            AxSCall1.ReservedData = MakeConsultIncomingData()
        End If
        ' The failure flag and ConsultFailTimer are armed before CtiConsultEx so they are already
        ' set when the request goes out; on success both stay set.
        bConsultfailed = True
        ConsultFailTimer.Start()
        AxSCall1.CtiConsultEx()
        ' A non-zero result means the consult failed: the flag and timer are reset and the first
        ' call in CallInfoList is retrieved so the agent gets it back.
        If Me.ShowLastErrorMsg(objRes.LoadString(152), "frmACDAgent::StartConsult", False, False, True, True, False) <> 0 Then
            bConsultfailed = False
            ConsultFailTimer.Stop()
            Dim tcall As CallDetails = CallInfoList(0)
            If tcall IsNot Nothing Then
                AxSCall1.CallID = tcall.CallID
                AxSCall1.CtiRetrieve()
                ShowLastErrorMsg("Retrieve", "", False, False, True, True, False)
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns True without touching the call or any form state.
    ''' </summary>
    Friend Function EndHold(ByVal callid As Integer) As Boolean


        Return True
    End Function

#End Region

    ''' <summary>
    ''' Sends a fixed text to the message ticker, only when that child form exists and is visible.
    ''' </summary>
    Private Sub NewMessageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewMessageToolStripMenuItem.Click
        'sample function for message ticker...
        If childFrmMsgTicker IsNot Nothing Then
            If childFrmMsgTicker.Visible Then
                childFrmMsgTicker.NewMessage("This is a new test message!")
            End If
        End If

    End Sub
End Class
