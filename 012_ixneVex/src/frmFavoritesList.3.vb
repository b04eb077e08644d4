Option Strict Off
Option Explicit On

Partial Public Class frmFavoritesList
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------
    ' The Favorite List: thirteen slots shown on btnFave1 to btnFave13. An empty slot holds
    ' "ZZZZ" in strFaves and "Z" in strTypes and strStates. Types are "Agent-ID", "Agent-NM",
    ' "Split" and "External"; an agent's destination is "ID$number".
    '------------------------------------------------------------------------------
    Private Const MAX_FAVES As Integer = 13

    ''' <summary>
    ''' Runs once the owner is set: the state refresh, the menu mirroring and the hotkeys all cast
    ''' Me.Owner to frmACDAgent, so the window must be shown with a frmACDAgent as owner.
    ''' </summary>
    Private Sub frmFavoritesList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' No button is selected. mnuEdit and mnuRemove stop on any value below 1, because buttons
        ' are numbered from 1.
        nSelected = -1
        ' The main window's login reads the list as it makes this window.
        If strFaves Is Nothing Then LoadFavesList()
        ' ShowFaves indexes all thirteen slots, so the arrays must be filled by this point, either
        ' by the owner's earlier LoadFavesList or by the line above.
        ShowFaves()
        loadHotkeys()
        blnLoad = True
        ' The hidden menu copies whether the owner allows Do Not Disturb and Auto Answer, so a
        ' hotkey routed through it cannot do more than the main window allows.
        DNDToolStripMenuItem.Enabled = CType(Me.Owner, frmACDAgent).mnuDND.Enabled
        AutoAnswerToolStripMenuItem.Enabled = CType(Me.Owner, frmACDAgent).mnuAutoAns.Enabled
        ' The first colouring of agent buttons by state. It returns at once when the list holds no
        ' agent.
        RefreshFavAgtState()
    End Sub

    '------------------------------------------------------------------------------
    ' Reads the Favorite List of this Agent back from the registry, as SaveFavesList wrote it:
    ' value AGENTn holds slot n-1 as KEYGR-name^dest (Split), KEYCS-name^dest (External),
    ' KEYID-name^dest (Agent by ID) or KEYNM-name (Agent by name).
    '------------------------------------------------------------------------------
    Friend Function LoadFavesList() As Boolean
        Dim faveKey As Microsoft.Win32.RegistryKey
        Dim strName As String
        Dim strValue As String
        Dim strParts() As String
        Dim nSlot As Integer

        ' All five arrays are rebuilt at full size and every slot is emptied before reading. A
        ' slot with no registry value therefore stays empty, and a reload drops items that were
        ' deleted elsewhere.
        ReDim strFaves(MAX_FAVES - 1)
        ReDim strTypes(MAX_FAVES - 1)
        ReDim strDests(MAX_FAVES - 1)
        ReDim intUses(MAX_FAVES - 1)
        ReDim strStates(MAX_FAVES - 1)
        For nSlot = 0 To MAX_FAVES - 1
            ClearSlot(nSlot)
        Next
        nFavCnt = 0

        Try
            ' The subkey is named by strAgentStructure(1), so each agent reads its own list.
            faveKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\ACD\Agent\Favorite List\" & strAgentStructure(1))
            ' A missing key is not an error. The list is simply empty and the result is True.
            If faveKey Is Nothing Then Return True
            For Each strName In faveKey.GetValueNames()
                ' Only names of the form AGENT followed by digits count. For example, "AGENT4"
                ' goes to slot 3, and "AGENTX" is skipped.
                If strName.StartsWith("AGENT") AndAlso IsNumeric(strName.Substring(5)) Then
                    nSlot = CInt(strName.Substring(5)) - 1
                    strValue = CStr(faveKey.GetValue(strName, ""))
                    ' The number must fall in 1..13, and the value needs more than the 5-letter
                    ' tag and its separator. Shorter values leave the slot empty.
                    If nSlot >= 0 And nSlot < MAX_FAVES And strValue.Length > 6 Then
                        ' Substring(6) drops the tag and the dash. The limit of 2 keeps any later
                        ' "^" inside the destination. For example, "KEYID-Bob^A100$2001" gives the
                        ' label "Bob" and the destination "A100$2001".
                        strParts = Split(strValue.Substring(6), "^", 2)
                        strFaves(nSlot) = strParts(0)
                        ' A value with no "^", as KEYNM values are written, gets an empty
                        ' destination.
                        strDests(nSlot) = IIf(strParts.Length > 1, strParts(strParts.Length - 1), "")
                        ' The first five characters choose the type. An unknown tag is read as an
                        ' agent by name.
                        Select Case strValue.Substring(0, 5)
                            Case "KEYGR"
                                strTypes(nSlot) = "Split"
                            Case "KEYCS"
                                strTypes(nSlot) = "External"
                            Case "KEYID"
                                strTypes(nSlot) = "Agent-ID"
                            Case Else
                                strTypes(nSlot) = "Agent-NM"
                        End Select
                        ' Counts each accepted value, not each distinct slot.
                        nFavCnt = nFavCnt + 1
                    End If
                End If
            Next
            ' Reached only when nothing threw. After an exception the key is not closed here, and
            ' the slots read so far are kept.
            faveKey.Close()
            Return True
        Catch eLoad As System.Exception
            ' A failed read returns False with whatever slots were filled before the error.
            If CType(Me.Owner, frmACDAgent).nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "frmFavoritesList::LoadFavesList", 0, eLoad.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The "ZZZZ" and "Z" markers are what ShowFaves, AddFave and the refresh test for. A "Z" type
    ''' never starts with "Agent", so an empty slot is never sent to the state lookup.
    ''' </summary>
    Private Sub ClearSlot(ByVal nSlot As Integer)
        strFaves(nSlot) = "ZZZZ"
        strTypes(nSlot) = "Z"
        strDests(nSlot) = ""
        intUses(nSlot) = 0
        strStates(nSlot) = "Z"
    End Sub

    '------------------------------------------------------------------------------
    ' Shows each filled slot on its button; empty slots are hidden.
    '------------------------------------------------------------------------------
    Private Sub ShowFaves()
        Dim i As Integer
        Dim btn As RollButton1
        For i = 0 To MAX_FAVES - 1
            ' Buttons are found by name, so btnFave1 to btnFave13 must exist. Slot i is shown on
            ' button i+1.
            btn = CType(Me.Controls("btnFave" & CStr(i + 1)), RollButton1)
            If strFaves(i) <> "ZZZZ" Then
                ' Labels of up to 10 characters are shown whole. Longer ones become 8 characters
                ' plus "..", so "Accounting Team" shows as "Accounti..". The tooltip keeps the
                ' full label.
                If strFaves(i).Length <= 10 Then
                    btn.Text = strFaves(i)
                Else
                    btn.Text = strFaves(i).Substring(0, 8) & ".."
                End If
                If strTypes(i) = "Split" Then
                    btn.Fore = My.Resources.Split
                Else
                    btn.Fore = My.Resources.Agent
                End If
                ' Splits and externals always get the green ball. Only agents are coloured by
                ' state.
                btn.Back = StateBall(strTypes(i), strStates(i))
                btn.strTooltip = strFaves(i) & " (" & strTypes(i) & ")"
                btn.Visible = True
            Else
                btn.Text = ""
                btn.strTooltip = ""
                btn.Visible = False
            End If
            btn.SetToolTips()
        Next
    End Sub

    ''' <summary>
    ''' The letters come from the state column of the server's agent list. "Z" (state unknown or not
    ''' found) and any unlisted letter fall through to grey.
    ''' </summary>
    Private Function StateBall(ByVal strType As String, ByVal strState As String) As Image
        If Not strType.StartsWith("Agent") Then Return My.Resources.GreenBall
        Select Case strState
            Case "W"
                Return My.Resources.GreenBall
            Case "B", "C", "E"
                Return My.Resources.RedBall
            Case "P", "D"
                Return My.Resources.YellowBall
            Case "S", "L"
                Return My.Resources.BlueBall
            Case Else
                Return My.Resources.GreyBall
        End Select
    End Function

    '------------------------------------------------------------------------------
    ' Adds a Favorite Item in the first empty slot and saves the list. An agent added from
    ' dlgAddFave comes as type "Agent" with "ID$number" and is kept as "Agent-ID".
    '------------------------------------------------------------------------------
    Friend Function AddFave(ByVal strLabel As String, ByVal strDest As String, ByVal strType As String) As Boolean
        ' Returns True only when the item was stored, saved and shown. Duplicates, a full list and
        ' exceptions return False after a message box.
        Dim i As Integer
        Try
            For i = 0 To MAX_FAVES - 1
                ' Names are compared trimmed and without regard to case, so " sales " is rejected
                ' when "Sales" exists.
                If strFaves(i) <> "ZZZZ" AndAlso String.Compare(strFaves(i), Trim(strLabel), True) = 0 Then
                    MsgBox("A Favorite Item named " & Trim(strLabel) & " already exists!", MsgBoxStyle.Exclamation)
                    Return False
                End If
            Next
            For i = 0 To MAX_FAVES - 1
                ' Removal moves items up, so the first empty slot is the one right after the last
                ' item.
                If strFaves(i) = "ZZZZ" Then
                    strFaves(i) = Trim(strLabel)
                    strDests(i) = Trim(strDest)
                    ' Only the bare "Agent" from the dialog is renamed. Any other type string is
                    ' stored as given.
                    If strType = "Agent" Then
                        strTypes(i) = "Agent-ID"
                    Else
                        strTypes(i) = strType
                    End If
                    intUses(i) = 0
                    strStates(i) = "Z"
                    nFavCnt = nFavCnt + 1
                    ' The slot is saved before it is drawn, so the registry and the buttons agree.
                    ' The refresh then gives a new agent its state colour.
                    SaveFavesList()
                    ShowFaves()
                    RefreshFavAgtState()
                    Return True
                End If
            Next
            MsgBox("The Favorite List is full (" & MAX_FAVES & " items)!", MsgBoxStyle.Exclamation)
            Return False
        Catch eAdd As System.Exception
            MsgBox("Adding the Favorite Item Failed!", MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    '------------------------------------------------------------------------------
    ' Changes the label and destination of slot intIndex and saves the list.
    '------------------------------------------------------------------------------
    Friend Function EditFave(ByVal strLabel As String, ByVal strDest As String, ByVal intIndex As Integer) As Boolean
        ' Only the label and the destination change. The type, the use count and the state of the
        ' slot are kept.
        Try
            ' intIndex is 0-based, which is why mnuEdit passes nSelected - 1. An empty slot is not
            ' edited.
            If intIndex < 0 Or intIndex >= MAX_FAVES Then Return False
            If strFaves(intIndex) = "ZZZZ" Then Return False
            strFaves(intIndex) = Trim(strLabel)
            strDests(intIndex) = Trim(strDest)
            SaveFavesList()
            ShowFaves()
            RefreshFavAgtState()
            Return True
        Catch eEdit As System.Exception
            MsgBox("Editing the Favorite Item Failed!", MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    '------------------------------------------------------------------------------
    ' The server reports a change of the Favorite List: read it again and show it.
    '------------------------------------------------------------------------------
    Friend Sub FavListUpdate()
        ' The reload resets every state to "Z". The refresh after ShowFaves puts the agent colours
        ' back.
        LoadFavesList()
        ShowFaves()
        RefreshFavAgtState()
    End Sub

    '------------------------------------------------------------------------------
    ' Asks the server for the agents' states and colours each agent favourite by its state.
    ' AgentsList: a 14-character header, a 4-digit count, then 49-character records of two
    ' 8-character keys, name (30) and state (1). An agent is found by its ID or its number.
    '------------------------------------------------------------------------------
    Friend Sub RefreshFavAgtState()
        Dim strList As String
        Dim nCount As Integer
        Dim i As Integer
        Dim j As Integer
        Dim strID As String
        Dim strDev As String
        Dim strParts() As String
        Dim bAgents As Boolean = False

        ' The refresh can be called before any list was read, and then does nothing.
        If strFaves Is Nothing Then Exit Sub
        For i = 0 To MAX_FAVES - 1
            If strTypes(i).StartsWith("Agent") Then bAgents = True
        Next
        ' Without agent items no request is sent to the server.
        If Not bAgents Then Exit Sub

        Try
            ' One request per split ("00" and its code in OptionData); the records of all are joined.
            strList = ""
            For Each oGrp As Group In grpList
                ' A split whose group IDs are "*****" is not asked for.
                If oGrp IsNot Nothing AndAlso oGrp.strPriGID <> "*****" And oGrp.strSecGID <> "*****" Then
                    CType(Me.Owner, frmACDAgent).AxSCall1.OptionData = "00" & oGrp.strAreaCode & oGrp.strPriGID & oGrp.strSecGID
                    ' Only a zero result counts. Substring(18) drops the 14-character header and
                    ' the 4-digit count, so records from several splits can be joined end to end.
                    If CType(Me.Owner, frmACDAgent).AxSCall1.CtiGetAgentsList(10) = 0 AndAlso CType(Me.Owner, frmACDAgent).AxSCall1.AgentsList.Length > 18 Then
                        strList = strList & CType(Me.Owner, frmACDAgent).AxSCall1.AgentsList.Substring(18)
                    End If
                End If
            Next
            ' The count is taken from the length, not from the header. For two splits with two
            ' records each, 196 \ 49 = 4. A trailing partial record is ignored.
            nCount = strList.Length \ 49
            For i = 0 To MAX_FAVES - 1
                If strTypes(i).StartsWith("Agent") Then
                    ' Reset first, so an agent missing from every list shows grey.
                    strStates(i) = "Z"
                    ' The part before "$" is compared with the first key, the part after it with
                    ' the second key, and the label also with the first key. "A100$2001" matches a
                    ' record keyed "A100" or "2001".
                    strParts = Split(strDests(i), "$")
                    For j = 0 To nCount - 1
                        strID = Trim(strList.Substring(49 * j, 8))
                        strDev = Trim(strList.Substring(8 + 49 * j, 8))
                        If strID = Trim(strParts(0)) Or (strParts.Length > 1 AndAlso strDev = Trim(strParts(1))) Or strID = strFaves(i) Then
                            ' The state is at offset 46 within a record: two keys of 8 characters,
                            ' then the 30-character name. The first matching record wins.
                            strStates(i) = strList.Substring(8 + 8 + 30 + 49 * j, 1)
                            Exit For
                        End If
                    Next
                    ' Only agent buttons are restyled. Their tooltip shows the state description
                    ' in place of the type.
                    CType(Me.Controls("btnFave" & CStr(i + 1)), RollButton1).Back = StateBall(strTypes(i), strStates(i))
                    CType(Me.Controls("btnFave" & CStr(i + 1)), RollButton1).strTooltip = strFaves(i) & " - " & GetAgtStateDescription(strStates(i))
                    CType(Me.Controls("btnFave" & CStr(i + 1)), RollButton1).SetToolTips()
                End If
            Next
        Catch eState As System.Exception
            ' Errors are logged only at level 2 or above. States already set in this pass stay on
            ' the buttons.
            If CType(Me.Owner, frmACDAgent).nLogLevel > 1 Then Log(5, 1, "ERR", "", "", "frmFavoritesList::RefreshFavAgtState", 0, eState.Message)
        End Try
    End Sub

    '------------------------------------------------------------------------------
    ' Selecting a Favorite Item: the clicked button becomes the checked one and the
    ' actions menu opens on it.
    '------------------------------------------------------------------------------
    Private Sub btnFave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFave1.Click, btnFave2.Click, btnFave3.Click, btnFave4.Click, btnFave5.Click, btnFave6.Click, btnFave7.Click, btnFave8.Click, btnFave9.Click, btnFave10.Click, btnFave11.Click, btnFave12.Click, btnFave13.Click
        Dim li As Integer
        ' All buttons are unchecked before the clicked one is checked, so only one is selected.
        For li = 1 To MAX_FAVES
            CType(Me.Controls("btnFave" & CStr(li)), RollButton1).CheckState(0)
        Next
        CType(sender, RollButton1).CheckState(-1)
        ' "btnFave" has seven characters, so "btnFave12" gives 12. nSelected is 1-based.
        nSelected = CInt(CType(sender, RollButton1).Name.Substring(7))
        mnuEdit.Enabled = True
        mnuRemove.Enabled = True
        ' Call, transfer and conference are turned off first. The owner's EnableFavPopupMenu runs
        ' afterwards, so its settings are the ones that stay.
        mnuCall.Enabled = False
        mnuXfer.Enabled = False
        mnuConf.Enabled = False
        CType(Me.Owner, frmACDAgent).EnableFavPopupMenu()
        cmsOptions.Show(Control.MousePosition)
    End Sub

    Private Sub frmFavoritesList_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' A right click on the free area adds an item.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' With no selection, the add menu is not tied to any button.
            nSelected = -1
            cmsType.Show(Control.MousePosition)
        End If
    End Sub

    Private Sub mnuAddType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddAgent.Click, cmnAddAgent.Click, mnuAddSplit.Click, cmnAddSplit.Click, mnuAddExternal.Click, cmnAddExternal.Click
        If sender Is mnuAddAgent Or sender Is cmnAddAgent Then
            ' Add mode passes 50 where Edit mode passes a 0-based slot index.
            ShowAddFave("Agent", "Add", 50)
        ElseIf sender Is mnuAddSplit Or sender Is cmnAddSplit Then
            ShowAddFave("Split", "Add", 50)
        Else
            ShowAddFave("External", "Add", 50)
        End If
    End Sub

    Private Sub mnuEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        ' nSelected is 1-based and the dialog takes the 0-based slot.
        If nSelected < 1 Then Exit Sub
        ShowAddFave(strTypes(nSelected - 1), "Edit", nSelected - 1)
    End Sub

    Private Sub mnuRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRemove.Click
        If nSelected < 1 Then Exit Sub
        If MsgBox("Remove " & strFaves(nSelected - 1) & " from the Favorite List?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        ' The slots after it move up, so SaveFavesList finds AGENT1 to AGENTn with no gap.
        For i As Integer = nSelected To MAX_FAVES - 1
            strFaves(i - 1) = strFaves(i)
            strTypes(i - 1) = strTypes(i)
            strDests(i - 1) = strDests(i)
            intUses(i - 1) = intUses(i)
            strStates(i - 1) = strStates(i)
        Next
        ClearSlot(MAX_FAVES - 1)
        nFavCnt = nFavCnt - 1
        ' The button at the same place now shows the next item, so its check mark is removed.
        CType(Me.Controls("btnFave" & CStr(nSelected)), RollButton1).CheckState(0)
        nSelected = -1
        ' States move with their slots, so no server refresh is needed here.
        SaveFavesList()
        ShowFaves()
    End Sub

    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClose.Click, mnuClose1.Click
        ' Closing the favourites is the main window's View > Favorites toggle.
        CType(Me.Owner, frmACDAgent).mnuFavorites.PerformClick()
    End Sub

    Private Sub ShowAddFave(ByVal strType As String, ByVal strMode As String, ByVal intExisting As Integer)
        ' Only one add or edit dialog at a time. A request made while one is visible is ignored,
        ' even if its mode differs.
        If kidAdd IsNot Nothing AndAlso Not CType(kidAdd, Form).IsDisposed AndAlso CType(kidAdd, Form).Visible Then Exit Sub
        kidAdd = New dlgAddFave(strType, strMode, intExisting)
        ' As an owned form, the dialog stays above this window and closes with it.
        Me.AddOwnedForm(kidAdd)
        ' The owner's saved position is used only when neither coordinate is -100. Otherwise the
        ' dialog's own start position applies.
        If CType(Me.Owner, frmACDAgent).pntAddFavePos.X <> -100 And CType(Me.Owner, frmACDAgent).pntAddFavePos.Y <> -100 Then
            CType(kidAdd, Form).StartPosition = FormStartPosition.Manual
            CType(kidAdd, Form).Location = CType(Me.Owner, frmACDAgent).pntAddFavePos
        End If
        CType(kidAdd, Form).Show()
    End Sub

    '------------------------------------------------------------------------------
    ' Hotkeys: the hidden menu carries the main window's call control.
    '------------------------------------------------------------------------------
    Private Function loadHotkeys() As Boolean
        Dim drHotkey As DataRow
        Dim iLoop As Integer = 0
        ' An empty table returns False and leaves hkyShortcuts as it was.
        If CType(Me.Owner, frmACDAgent).dtHotKeys.Rows.Count = 0 Then Return False
        ' One entry per row. Column 0 is the action name and column 1 is the key text.
        ReDim hkyShortcuts(CType(Me.Owner, frmACDAgent).dtHotKeys.Rows.Count - 1)
        For Each drHotkey In CType(Me.Owner, frmACDAgent).dtHotKeys.Rows
            ' Ctrl+Q stays on the designer's Exit item.
            If drHotkey(1).ToString = "Ctrl+Q" Then
                hkyShortcuts(iLoop) = New HotkeyList(drHotkey(0).ToString, "")
            Else
                hkyShortcuts(iLoop) = New HotkeyList(drHotkey(0).ToString, drHotkey(1).ToString)
                If Not String.IsNullOrEmpty(drHotkey(1).ToString.Trim) Then
                    ' Rows with a blank key are recorded but set nothing on the menu.
                    AssignHotKey(drHotkey(0).ToString, drHotkey(1).ToString)
                End If
            End If
            iLoop = iLoop + 1
        Next
        Return True
    End Function

    '------------------------------------------------------------------------------
    ' Puts strHotKey (Ctrl+ and/or Alt+, optional Shift+, then a key name from the owner's
    ' hkyAsciVaues) on the menu item of strAction; an empty strHotKey removes it.
    '------------------------------------------------------------------------------
    Public Sub AssignHotKey(ByVal strAction As String, ByVal strHotKey As String)
        Dim intHotKey As Integer = 0
        Dim pos1 As Integer = 0
        Dim itmTmp As ToolStripMenuItem

        ' For example, "Ctrl+Shift+F5" sets Control, moves past "Ctrl+" (5) and "Shift+" (6), and
        ' looks up "F5" in the owner's key table.
        If strHotKey.Trim <> String.Empty Then
            If strHotKey.StartsWith("Ctrl+") Then
                intHotKey = Keys.Control
                pos1 = 5
            End If
            If strHotKey.Substring(pos1).StartsWith("Alt+") Then
                intHotKey += Keys.Alt
                pos1 += 4
            End If
            ' A key with neither Ctrl nor Alt returns here, so "Shift+F5" leaves the item as it
            ' was. An empty string skips this block and clears the key below.
            If intHotKey = 0 Then Exit Sub
            If strHotKey.Substring(pos1).StartsWith("Shift+") Then
                intHotKey += Keys.Shift
                pos1 += 6
            End If
            intHotKey += CType(CType(Me.Owner, frmACDAgent).hkyAsciVaues(CType(strHotKey.Substring(pos1), Object)), Integer)
        End If

        ' Action names must match these strings exactly. Any other name changes nothing.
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

End Class
