''' <summary>
''' Shows up to eight ACD splits as a strip of buttons docked under the owning frmACDAgent, with a
''' detail panel for the selected split, and lets the agent log in to or out of a split and change
''' its priority through the owner's CTI control. State lives in eight-slot parallel arrays (names,
''' keys, status text, skill, priority, center IDs) that share one index with the buttons
''' btnSplit1–btnSplit8. Every change goes through SortSplits, which reorders all of them together
''' and redraws the buttons; ShowInfoPanel then fills the panel for the index SortSplits returns.
''' After a successful login, logout or priority change, the owner refetches its group, wallboard
''' and split data. The context menu and hotkeys forward to the owner's call actions, and a window
''' close is turned into an application exit unless the owner started it.
''' </summary>
Public Class frmSplitList
    ''' <summary>
    ''' Target top-left computed by UpdateLocation from the cursor position minus the grab offset.
    ''' </summary>
    Private pntLocation As Point = Nothing
    ''' <summary>
    ''' Horizontal offset of the cursor from the form's left edge, captured by StoreLocation so that
    ''' UpdateLocation keeps the same grab point under the cursor.
    ''' </summary>
    Private pntX As Integer
    Private pntY As Integer
    Private blnDragging As Boolean
    ''' <summary>
    ''' While False, WndProc turns a WM_CLOSE into the owner's AppExit instead of closing this form.
    ''' </summary>
    Friend bClosedByMain As Boolean = False
    ''' <summary>
    ''' Set by UpdateLocation: True when the form snapped under the owner, False when it was left
    ''' free.
    ''' </summary>
    Public blnDocked As Boolean = True
    ''' <summary>
    ''' Slot i belongs to button btnSplit(i+1); SortSplits permutes this array and strLogin,
    ''' intPriority, intSkill, strSplitKeys and strCID with the same order, so all six must stay
    ''' eight long and aligned.
    ''' </summary>
    Friend strSplits(7) As String
    ''' <summary>
    ''' Holds the caller's raw status ("I…" or "O…") after construction; DataInit replaces it with
    ''' resource text 1548 or 1549, or "Z" for an empty slot, and later code compares against those
    ''' texts.
    ''' </summary>
    Friend strLogin(7) As String
    ''' <summary>
    ''' 50 marks an empty slot and sorts last; 0 is placed after the positive priorities by
    ''' SortSplits; the priority menu accepts 1–8 without duplicates.
    ''' </summary>
    Private intPriority(7) As Integer
    Private intSkill(7) As Integer
    ''' <summary>
    ''' The first 12 characters are what is sent to CtiLoginToSplit, CtiLogoutSplit and
    ''' CtiGroupInfoChange; the text from index 12 on is matched to the split name in the
    ''' constructor.
    ''' </summary>
    Friend strSplitKeys(7) As String
    ''' <summary>
    ''' Mirrors whether the split shown in the panel is logged in; written by ShowInfoPanel and by
    ''' the login and logout handlers.
    ''' </summary>
    Friend bMultiGrp As Boolean = False
    ''' <summary>
    ''' Center ID per slot, copied from the shared strCenterID and placed before each entry of the
    ''' priority-change request.
    ''' </summary>
    Friend strCID(7) As String
    ''' <summary>
    ''' Count of non-Nothing split names seen by the constructor.
    ''' </summary>
    Friend nAllSplits As Integer = 0
    ''' <summary>
    ''' Guard that stays True from opening the status menu until the menu is dismissed or a
    ''' login/logout finishes; lnkStat_Click refuses to reopen the menu while it is set.
    ''' </summary>
    Private bLnkStat As Boolean = False
    ''' <summary>
    ''' Set when a status menu item was chosen, so cmsState_Closed leaves clearing bLnkStat to the
    ''' login/logout handler.
    ''' </summary>
    Private bMenuSel As Boolean = False
    ''' <summary>
    ''' Resized by loadHotkeys to one entry per row of the owner's hotkey table.
    ''' </summary>
    Friend hkyShortcuts(13) As HotkeyList
    Friend blnLoad As Boolean = False
    ''' <summary>
    ''' False until the first Activated event, which only refreshes the form.
    ''' </summary>
    Private bActivated As Boolean = False
    ''' <summary>
    ''' Builds the form from the caller's arrays, which it reorders in place, and matches each split
    ''' name to its key. DataInit later paints the buttons and fills skill and priority, so every
    ''' one of the eight strLogin entries needs a non-Nothing status for its StartsWith calls.
    ''' </summary>
    Public Sub New(ByVal strSplits() As String, ByVal strSplitKeys() As String, ByVal strLogin() As String)
        InitializeComponent()
        InitCompText()
        Dim strTmp(7) As String
        ' Array.Sort also sorts its key array, so an unsorted copy of the statuses is kept for the
        ' second sort below.
        System.Array.Copy(strLogin, strTmp, strLogin.Length)
        ' The caller's strLogin and strSplits are reordered in place; under the default string
        ' comparer Nothing comes first, then "I…" before "O…" before "Z".
        System.Array.Sort(strLogin, strSplits)
        ' strLogin is already sorted at this point, so sorting with it again would leave
        ' strSplitKeys unmoved; the copy still holds the caller's order and gives the keys the
        ' same reordering as the names.
        System.Array.Sort(strTmp, strSplitKeys)
        System.Array.Copy(strSplits, Me.strSplits, strSplits.Length)
        For X As Integer = 0 To Me.strSplits.Length - 1
            If Me.strSplits(X) IsNot Nothing Then
                nAllSplits = nAllSplits + 1
                For i As Integer = 0 To strSplitKeys.Length - 1
                    If strSplitKeys(i) IsNot Nothing Then
                        ' The key's text from index 12 on, trimmed, must equal the trimmed name; a
                        ' key shorter than 12 characters makes Substring throw, and a name with no
                        ' matching key leaves its slot's key Nothing.
                        If Trim(strSplitKeys(i).Substring(12)) = Trim(Me.strSplits(X)) Then
                            Me.strSplitKeys(X) = strSplitKeys(i)
                            Exit For
                        End If
                    End If
                Next
            End If
        Next
        System.Array.Copy(strLogin, Me.strLogin, strLogin.Length)
        ' strCID takes its center IDs from the shared strCenterID, one per slot.
        System.Array.Copy(strCenterID, strCID, strCID.Length)
    End Sub


    ''' <summary>
    ''' Asks the CTI control for the agent's splits, paints each slot's button by its status, and
    ''' fills intSkill and intPriority. It returns False after logging the agent out when the reply
    ''' or a conversion cannot be read, and True otherwise.
    ''' </summary>
    Public Function DataInit() As Boolean
        Dim strTmp3(7) As String
        Dim states As String = CType(Owner, frmACDAgent).AxSCall1.CtiGetAgentSplits(strAgentStructure(1), strAgentStructure(0))
        Dim temp As String
        Dim grpArray(8), priArray(8), skillArray(8) As String
        Dim count As Integer
        Try
            ' A reply of "0" means the skill and priority come from the control's GroupList text;
            ' any other reply falls back to the shared multi-split table below.
            If states = "0" Then
                temp = CType(Owner, frmACDAgent).AxSCall1.GroupList
                If CType(Owner, frmACDAgent).nLogLevel >= 1 Then modUtil.Log(5, 1, "LOG", "", "GroupList", "", 0, temp)
                ' GroupList is read as a 4-character count at index 8, then 44-character records
                ' from index 12, each a 42-character group key, a 1-character skill and a
                ' 1-character priority. For the second record (x = 1) the key is characters 56–97,
                ' the skill is character 98 and the priority is character 99.
                count = CType(temp.Substring(8, 4), Integer)
                ' The arrays hold nine records; a larger count or a string shorter than the count
                ' implies throws and is handled by the Catch below.
                For x As Integer = 0 To count - 1
                    grpArray(x) = temp.Substring(12 + (x * 44), 42)
                    skillArray(x) = temp.Substring(54 + (x * 44), 1)
                    priArray(x) = temp.Substring(55 + (x * 44), 1)
                Next
            End If
        Catch ex As Exception
            If CType(Owner, frmACDAgent).nLogLevel >= 1 Then modUtil.Log(5, 1, "ERR", "", "", "", 0, "CtiGetAgentSplits Returned: " + states)
            CType(Owner, frmACDAgent).ShowLastErrorMsg("CtiGetAgentSPlits", "", False, False, False, False, False)
            MsgBox("CtiGetAgentSplits returned Incorrect data. Logging out", MsgBoxStyle.Critical)
            CType(Owner, frmACDAgent).AxSCall1.CtiLogout()
            CType(Owner, frmACDAgent).Cursor = Cursors.Default
            CType(Owner, frmACDAgent).AgentLogout()
            Return False
        End Try
        For y As Integer = 0 To 7
            If strLogin(y).StartsWith("I") Then
                ' Names up to 14 characters are shown whole; a longer one shows its first 12
                ' characters plus "..", so a 20-character name becomes 14 characters on the
                ' button, with the full name kept as the tooltip.
                If strSplits(y).Length <= 14 Then
                    Controls("btnSplit" & y + 1).Text = strSplits(y)
                Else
                    Controls("btnSplit" & y + 1).Text = strSplits(y).Substring(0, 12) & ".."
                End If
                CType(Controls("btnSplit" & y + 1), RollButton).Fore = My.Resources.Agent
                CType(Controls("btnSplit" & y + 1), RollButton).Back = My.Resources.GreenBall
                Controls("btnSplit" & y + 1).Visible = True
                CType(Controls("btnSplit" & y + 1), RollButton).strTooltip = strSplits(y)
                ' From here on the slot's status is the displayed text, which ShowInfoPanel, the
                ' login and logout handlers and mnuPri_Click compare against.
                strLogin(y) = objRes.LoadString(1548)
            ElseIf strLogin(y).StartsWith("O") Then
                If strSplits(y).Length <= 14 Then
                    Controls("btnSplit" & y + 1).Text = strSplits(y)
                Else
                    Controls("btnSplit" & y + 1).Text = strSplits(y).Substring(0, 12) & ".."
                End If
                CType(Controls("btnSplit" & y + 1), RollButton).Fore = My.Resources.Login
                CType(Controls("btnSplit" & y + 1), RollButton).Back = My.Resources.YellowBall
                Controls("btnSplit" & y + 1).Visible = True
                CType(Controls("btnSplit" & y + 1), RollButton).strTooltip = strSplits(y)
                strLogin(y) = objRes.LoadString(1549)
            Else
                Controls("btnSplit" & y + 1).Text = ""
                Controls("btnSplit" & y + 1).Visible = False
                strLogin(y) = "Z"
                intPriority(y) = 50
                intSkill(y) = 50
                CType(Controls("btnSplit" & y + 1), RollButton).strTooltip = ""
            End If
            CType(Controls("btnSplit" & y + 1), RollButton).SetToolTips()
            Try
                If strLogin(y) <> "Z" Then
                    If states <> "0" Then
                        ' The first row of the shared table whose strAreaCode, strPriGId and
                        ' strSecGId joined equal the key's first 12 characters supplies skill and
                        ' priority.
                        For a As Integer = 0 To CType(strMultiSplitCnt, Integer) - 1
                            If strSplitKeys(y).Substring(0, 12) = strAreaCode(a) & strPriGId(a) & strSecGId(a) Then
                                intSkill(y) = CType(strAgentLvl(a), Integer)
                                intPriority(y) = CType(strRoutFlag(a), Integer)
                                Exit For
                            End If
                        Next
                    Else
                        ' Here the whole trimmed key is compared with each parsed 42-character
                        ' group key; the loop does not stop on a match, so the last matching
                        ' record wins.
                        For mlp As Integer = 0 To grpArray.Length - 1
                            If Trim(strSplitKeys(y)) = Trim(grpArray(mlp)) Then
                                intSkill(y) = CType(skillArray(mlp), Integer)
                                intPriority(y) = CType(priArray(mlp), Integer)
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                If CType(Owner, frmACDAgent).nLogLevel >= 1 Then modUtil.Log(5, 1, "ERR", "", "", "", 0, "CtiGetAgentSplits Returned: " + states)
                If CType(Owner, frmACDAgent).nLogLevel >= 1 Then modUtil.Log(5, 1, "ERR", "", "", "", 0, "Exception :" + states)
                CType(Owner, frmACDAgent).ShowLastErrorMsg("CtiGetAgentSPlits", "", False, False, False, False, False)
                MsgBox("Incorrect data type, conversion failed!Logging out", MsgBoxStyle.Critical)
                CType(Owner, frmACDAgent).AxSCall1.CtiLogout()
                CType(Owner, frmACDAgent).Cursor = Cursors.Default
                CType(Owner, frmACDAgent).AgentLogout()
                Return False
            End Try
        Next
        Return True
    End Function

    ''' <summary>
    ''' Reloads the slot arrays from fresh caller data, as the constructor does, and repaints the
    ''' buttons. Skill and priority always come from the shared multi-split table here; the raw
    ''' "I"/"O" parameter, not the rewritten Me.strLogin, decides which slots are looked up.
    ''' </summary>
    Private Sub SplitInfoChanged(ByVal strSplits() As String, ByVal strSplitKeys() As String, ByVal strLogin() As String)
        Dim strTmp(7) As String
        System.Array.Copy(strLogin, strTmp, strLogin.Length)
        System.Array.Sort(strLogin, strSplits)
        System.Array.Sort(strTmp, strSplitKeys)
        System.Array.Copy(strSplits, Me.strSplits, strSplits.Length)
        ' Unlike the constructor, keys are copied slot for slot without matching them to names, so
        ' the caller's keys must already line up with its names.
        System.Array.Copy(strSplitKeys, Me.strSplitKeys, strSplitKeys.Length)
        For y As Integer = 0 To 7
            If strLogin(y).StartsWith("I") Then
                If Me.strSplits(y).Length <= 14 Then
                    Controls("btnSplit" & y + 1).Text = Me.strSplits(y)
                Else
                    Controls("btnSplit" & y + 1).Text = Me.strSplits(y).Substring(0, 12) & ".."
                End If
                CType(Controls("btnSplit" & y + 1), RollButton).Fore = My.Resources.Agent
                CType(Controls("btnSplit" & y + 1), RollButton).Back = My.Resources.GreenBall
                Controls("btnSplit" & y + 1).Visible = True
                CType(Controls("btnSplit" & y + 1), RollButton).strTooltip = Me.strSplits(y)
                Me.strLogin(y) = objRes.LoadString(1548)
            ElseIf strLogin(y).StartsWith("O") Then
                If Me.strSplits(y).Length <= 14 Then
                    Controls("btnSplit" & y + 1).Text = Me.strSplits(y)
                Else
                    Controls("btnSplit" & y + 1).Text = Me.strSplits(y).Substring(0, 12) & ".."
                End If
                CType(Controls("btnSplit" & y + 1), RollButton).Fore = My.Resources.Login
                CType(Controls("btnSplit" & y + 1), RollButton).Back = My.Resources.YellowBall
                Controls("btnSplit" & y + 1).Visible = True
                CType(Controls("btnSplit" & y + 1), RollButton).strTooltip = Me.strSplits(y)
                Me.strLogin(y) = objRes.LoadString(1549)
            Else
                Controls("btnSplit" & y + 1).Text = ""
                Controls("btnSplit" & y + 1).Visible = False
                Me.strLogin(y) = "Z"
                intPriority(y) = 50
                intSkill(y) = 50
                CType(Controls("btnSplit" & y + 1), RollButton).strTooltip = ""
            End If
            CType(Controls("btnSplit" & y + 1), RollButton).SetToolTips()
            ' The parameter still holds the raw status after the sort, so its first letter can be
            ' tested here.
            If strLogin(y).StartsWith("I") Or strLogin(y).StartsWith("O") Then
                For a As Integer = 0 To CType(strMultiSplitCnt, Integer) - 1
                    If Me.strSplitKeys(y).Substring(0, 12) = strAreaCode(a) & strPriGId(a) & strSecGId(a) Then
                        intSkill(y) = CType(strAgentLvl(a), Integer)
                        intPriority(y) = CType(strRoutFlag(a), Integer)
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' On later activations, if the owner's pop-up is showing, this form either drops behind a
    ''' topmost pop-up or brings a non-topmost one forward, so the pop-up is not hidden under the
    ''' strip.
    ''' </summary>
    Private Sub frmSplitList_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If bActivated = False Then
            bActivated = True
            Me.Refresh()
        Else
            If CType(Owner, frmACDAgent).IsPopVisible() Then
                If CType(Owner, frmACDAgent).IsPopTopMost() Then
                    Me.SendToBack()
                Else
                    CType(Owner, frmACDAgent).PopToFront()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the enabled state of the DND and auto-answer items from the owner's menu, loads
    ''' hotkeys, and enables the status and priority links only when the owner's bMultiGrp is set.
    ''' </summary>
    Private Sub frmSplitList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        blnLoad = True
        DNDToolStripMenuItem.Enabled = CType(Owner, frmACDAgent).mnuDND.Enabled
        AutoAnswerToolStripMenuItem.Enabled = CType(Owner, frmACDAgent).mnuAutoAns.Enabled

        loadHotkeys()
        lnkPri.Enabled = CType(Owner, frmACDAgent).bMultiGrp
        lnkStat.Enabled = CType(Owner, frmACDAgent).bMultiGrp
        ' Called without an index, so no split is selected and the return value is 50.
        SortSplits()
    End Sub

    ''' <summary>
    ''' A right click opens the actions menu at the click point relative to the control that raised
    ''' the event.
    ''' </summary>
    Private Sub frmSplitList_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        Dim pnt As Point
        If e.Button = Windows.Forms.MouseButtons.Right Then
            pnt = e.Location
            cmsActions.Show(CType(sender, Control), pnt)
        End If
    End Sub
    ''' <summary>
    ''' Records where the cursor grabbed the form, as an offset from its top-left corner; False only
    ''' if reading the positions throws.
    ''' </summary>
    Private Function StoreLocation() As Boolean
        Dim blnSuccess As Boolean

        Try
            pntX = MousePosition.X - Me.Location.X
            pntY = MousePosition.Y - Me.Location.Y
            blnSuccess = True
        Catch
            blnSuccess = False
        End Try
        Return blnSuccess
    End Function
    ''' <summary>
    ''' Moves the form with the left mouse button, keeping the grab offset. Example: owner at Y =
    ''' 100 with height 200; a target top from 95 to 305 snaps to (owner X, 298) and sets blnDocked,
    ''' while 320 moves freely and clears it.
    ''' </summary>
    Private Function UpdateLocation(ByVal e As MouseEventArgs) As Boolean
        Dim blnSuccess As Boolean

        Try
            If e.Button = MouseButtons.Left Then
                pntLocation = MousePosition
                pntLocation.X = pntLocation.X - pntX
                pntLocation.Y = pntLocation.Y - pntY

                If pntLocation.Y < Owner.Location.Y - 5 Or pntLocation.Y > Owner.Location.Y + Owner.Height + 5 Then

                    blnDocked = False
                    Me.Location = pntLocation
                Else
                    blnDocked = True
                    pntLocation.X = Owner.Location.X
                    ' The 2-pixel overlap places the strip just under the owner's bottom edge,
                    ' matching frmSplitList_Move.
                    pntLocation.Y = Owner.Location.Y + Owner.Height - 2
                    Me.Location = pntLocation
                End If

            End If
            blnSuccess = True
        Catch
            blnSuccess = False
        End Try
        Return blnSuccess
    End Function

    ''' <summary>
    ''' Clicking the form itself re-arms the status link in case its menu was left without a choice.
    ''' </summary>
    Private Sub frmSplitList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If bLnkStat = True Then bLnkStat = False

    End Sub

    Private Sub frmSplitList_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

    End Sub

    Private Sub frmSplitList_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

    End Sub

    ''' <summary>
    ''' Selects the clicked split: shows its details and checks only that button among the eight.
    ''' </summary>
    Private Sub btnSplit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSplit1.Click, btnSplit2.Click, btnSplit3.Click, btnSplit4.Click, btnSplit5.Click, btnSplit6.Click, btnSplit7.Click, btnSplit8.Click
        Dim strSplit As String = ""
        Dim x As Integer
        Dim X2 As Integer = 0
        If bLnkStat = True Then bLnkStat = False
        ' The number after the 8-character "btnSplit" prefix is the slot plus one; "btnSplit3"
        ' gives 3, i.e. slot 2.
        x = CType(sender.Name.Substring(8), Integer)
        ShowInfoPanel(x - 1)
        For X2 = 0 To 7
            If X2 = x - 1 Then
                CType(Controls("btnSplit" & X2 + 1), RollButton).CheckState(True)
            Else
                CType(Controls("btnSplit" & X2 + 1), RollButton).CheckState(False)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Opens the login/logout menu under the status link. bMenuSel is reset so that cmsState_Closed
    ''' can tell a dismissal from a choice.
    ''' </summary>
    Private Sub lnkStat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkStat.Click
        bMenuSel = False
        If bLnkStat = True Then Exit Sub
        bLnkStat = True
        Try

            ' Only the opposite action is offered: Logout when the status text is the logged-in
            ' text 1548, Login when it is 1549.
            If lnkStat.Text = objRes.LoadString(1548) Then
                mnuLogin.Visible = False
                mnuLogout.Visible = True
            ElseIf lnkStat.Text = objRes.LoadString(1549) Then
                mnuLogin.Visible = True
                mnuLogout.Visible = False
            End If
            Dim pnt As Point
            ' The cast needs the click to carry mouse data; otherwise the Catch ends the handler
            ' without showing the menu.
            Dim args As MouseEventArgs = CType(e, System.Windows.Forms.MouseEventArgs)
            pnt = args.Location
            cmsState.Show(CType(lnkStat, Control), pnt)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Logs the agent in to the first selected slot that has a key, then refetches the owner's
    ''' group, result-code, wallboard and split data.
    ''' </summary>
    Private Sub mnuLogin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLogin.Click
        For z As Integer = 0 To strSplits.Length - 1
            If CType(Me.Controls("btnSplit" & z + 1), RollButton).CheckState(2) AndAlso (strSplitKeys(z) <> Nothing) Then
                Dim z2 As Long
                ' The request is the key's 12-character code followed by skill and priority as
                ' text; skill 3 and priority 2 give the code plus "32".
                Dim strTmp As String = strSplitKeys(z).Substring(0, 12) & intSkill(z).ToString & intPriority(z).ToString
                CType(Owner, frmACDAgent).AxSCall1.CtiLoginToSplit(1, strTmp)
                ' ShowLastErrorMsg returns 0 (the Long compared with Nothing) on success; any
                ' other value aborts before the data refresh.
                z2 = CType(Owner, frmACDAgent).ShowLastErrorMsg("LoginToSplit", "frmSplitList::mnuLogIn_Click", True, True, True, True, False)
                If z2 <> Nothing Then
                    If CType(Owner, frmACDAgent).nLogLevel > 0 Then modUtil.Log(5, 1, "ERR", "", "", "", 0, "SplitLogin :" & strTmp)
                    Exit Sub
                Else
                    ' On success the owner's count of logged-in splits grows, the button turns
                    ' green, and the slot is re-sorted; z then holds the split's new index for the
                    ' panel.
                    CType(Owner, frmACDAgent).nLoginSplits += 1
                    CType(Me.Controls("btnSplit" & z + 1), RollButton).Fore = My.Resources.Agent
                    CType(Me.Controls("btnSplit" & z + 1), RollButton).Back = My.Resources.GreenBall
                    strLogin(z) = objRes.LoadString(1548)
                    bMultiGrp = True
                    z = SortSplits(z)
                    ShowInfoPanel(z)
                    Exit For
                End If
            End If
        Next
        ' The group list and result codes are emptied before the owner reloads them, so no stale
        ' entries remain.
        grpList.Clear()
        Array.Clear(grpResCode, 0, grpResCode.Length)
        Array.Resize(grpResCode, 0)
        CType(Owner, frmACDAgent).getAgtGrpInfo()
        CType(Owner, frmACDAgent).getGroups()
        CType(Owner, frmACDAgent).GetGroupsResCode()
        CType(Owner, frmACDAgent).UpdateWBItems()
        ' The wallboard's splits are refreshed only when it exists and the owner's bSplitStatFlag
        ' is set.
        If CType(Owner, frmACDAgent).childFrmWB IsNot Nothing And CType(Owner, frmACDAgent).bSplitStatFlag = True Then CType(CType(Owner, frmACDAgent).childFrmWB, frmWallboard).UpdateSplits(1)
        CType(Owner, frmACDAgent).getAgentSplits()
        bLnkStat = False
    End Sub


    ''' <summary>
    ''' Logs the agent out of the first selected slot that has a key. When this was the last
    ''' logged-in split, the whole agent is logged out and the data refresh is skipped.
    ''' </summary>
    Private Sub mnuLogout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLogout.Click
        ' Marks that a status menu item was chosen, so closing the menu does not clear bLnkStat
        ' before this handler finishes.
        bMenuSel = True
        For z As Integer = 0 To 7
            If CType(Me.Controls("btnSplit" & z + 1), RollButton).CheckState(2) AndAlso (strSplitKeys(z) <> Nothing) Then
                Dim z2 As Long
                ' Only the key's first 12 characters are sent to identify the split.
                CType(Owner, frmACDAgent).AxSCall1.CtiLogoutSplit(strSplitKeys(z).Substring(0, 12))
                z2 = CType(Owner, frmACDAgent).ShowLastErrorMsg("LogoutSplit", "frmSplitList::mnuLogOut_Click", False, True, True, True, False)
                If z2 <> Nothing Then
                    If CType(Owner, frmACDAgent).nLogLevel > 0 Then modUtil.Log(5, 1, "ERR", "", "SplitLogout", "", 0, strSplitKeys(z) & " - Failed")
                    Exit Sub
                Else
                    If CType(Owner, frmACDAgent).nLogLevel > 0 Then modUtil.Log(5, 1, "LOG", "", "SplitLogout", "", 0, strSplitKeys(z) & " - Success")
                    CType(Owner, frmACDAgent).nLoginSplits -= 1
                    CType(Me.Controls("btnSplit" & z + 1), RollButton).Fore = My.Resources.Login
                    CType(Me.Controls("btnSplit" & z + 1), RollButton).Back = My.Resources.YellowBall
                    strLogin(z) = objRes.LoadString(1549)
                    z = SortSplits(z)
                    bMultiGrp = False
                    ShowInfoPanel(z)
                    ' nLoginSplits reaching 0 means no split is left, so the agent session is
                    ' ended instead of refreshing split data.
                    If CType(Owner, frmACDAgent).nLoginSplits = 0 Then
                        CType(Owner, frmACDAgent).AgentLogout()
                        Exit Sub
                    End If
                    Exit For
                End If
            End If
        Next
        grpList.Clear()
        Array.Clear(grpResCode, 0, grpResCode.Length)
        Array.Resize(grpResCode, 0)
        ' Unlike login, failures in the refresh calls are swallowed here.
        Try
            CType(Owner, frmACDAgent).getAgtGrpInfo()
            CType(Owner, frmACDAgent).getGroups()
            CType(Owner, frmACDAgent).GetGroupsResCode()
            CType(Owner, frmACDAgent).UpdateWBItems()
            If CType(Owner, frmACDAgent).childFrmWB IsNot Nothing And CType(Owner, frmACDAgent).bSplitStatFlag = True Then CType(CType(Owner, frmACDAgent).childFrmWB, frmWallboard).UpdateSplits(1)
            CType(Owner, frmACDAgent).getAgentSplits()
        Catch ex As Exception
        End Try
        bLnkStat = False
    End Sub

    ''' <summary>
    ''' Hides the strip, unchecks both owner menu items that show it, and moves any open docked
    ''' child windows up to fill the space.
    ''' </summary>
    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Hide()
        CType(Owner, frmACDAgent).mnuSplits.Checked = False
        CType(Owner, frmACDAgent).ToolStripMenuItem5.Checked = CType(Owner, frmACDAgent).mnuSplits.Checked
        If CType(Owner, frmACDAgent).mnuFavorites.Checked = True Then
            ' Each docked child window below moves up by the strip height less 1 px (77 px at the
            ' fixed height of 78), as the View menu moves it, to close the gap.
            CType(Owner, frmACDAgent).childFrmFavList.Top -= (Me.Height - 1)
        End If
        If CType(Owner, frmACDAgent).mnuMessage.Checked = True Then
            CType(Owner, frmACDAgent).childFrmMsgTicker.Top -= (Me.Height - 1)
        End If
        ' The wallboard and agent-statistics windows are moved only when their owner flags are set
        ' as well as their menu checks.
        If CType(Owner, frmACDAgent).mnuWallboard.Checked = True And CType(Owner, frmACDAgent).bSplitStatFlag = True Then
            CType(Owner, frmACDAgent).childFrmWB.Top -= (Me.Height - 1)
        End If
        If CType(Owner, frmACDAgent).mnuAgtStat.Checked = True And CType(Owner, frmACDAgent).bAgtStatFlag = True Then
            CType(Owner, frmACDAgent).childFrmAgtStats.Top -= (Me.Height - 1)
        End If
        ' Focus returns to the owner so the hidden strip does not keep the keyboard.
        CType(Owner, frmACDAgent).Focus()
    End Sub

    ''' <summary>
    ''' Opens the priority menu at the click point on the priority link; without mouse data the cast
    ''' fails and the Catch drops the click.
    ''' </summary>
    Private Sub lnkPri_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkPri.Click
        Try
            Dim pnt As Point
            Dim args As MouseEventArgs = CType(e, System.Windows.Forms.MouseEventArgs)
            pnt = args.Location
            cmsPriority.Show(CType(lnkPri, Control), pnt)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets the panel's split to the chosen priority and sends the new priorities of every
    ''' logged-in split to the CTI control in one request, restoring the old value if the control
    ''' rejects it.
    ''' </summary>
    Private Sub mnuPri_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPri1.Click, mnuPri2.Click, mnuPri3.Click, _
    mnuPri4.Click, mnuPri5.Click, mnuPri6.Click, mnuPri7.Click, mnuPri8.Click, mnuPri10.Click
        Dim z2 As Long
        Try
            Dim cnt As Integer = 0
            Dim priority As Integer = 0
            Dim priKeys As String = ""
            Dim bDup As Boolean = False
            Dim nSel As Integer = -1
            Dim oldPri As Integer = 0
            For x As Integer = 0 To strSplits.Length - 1
                ' The panel's split is found by its displayed name, so names must be unique for
                ' the right slot to change.
                If strSplits(x) = lblName.Text Then
                    ' The number after the 6-character "mnuPri" prefix is the priority; "mnuPri3"
                    ' gives 3 and "mnuPri10" gives 10, which is stored as 0.
                    priority = CType(CType(sender, ToolStripMenuItem).Name.Substring(6), Integer)
                    If priority = 10 Then priority = 0
                    ' Priorities 1–8 must be unique across slots; empty slots hold 50 and never
                    ' collide, and 0 is not checked, so several splits may share it.
                    If priority > 0 Then
                        For y As Integer = 0 To strSplits.Length - 1
                            If y <> x Then
                                If intPriority(y) = priority Then
                                    bDup = True
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    If bDup = True Then
                        MsgBox("Duplicate priority!", MsgBoxStyle.Exclamation)
                        Exit Sub
                    Else
                        ' Choosing the current priority sends nothing.
                        If intPriority(x) = priority Then
                            Exit Sub
                        Else
                            oldPri = intPriority(x)
                            intPriority(x) = priority
                            ' SortSplits moves the split to its new place; nSel keeps that index
                            ' so a rejected change can be undone.
                            x = SortSplits(x)
                            nSel = x
                            ShowInfoPanel(x)
                            Exit For
                        End If
                    End If
                End If
            Next
            ' Empty slots (key Nothing or "Z") and logged-out splits are left out of the request.
            For y As Integer = 0 To 7
                If strSplitKeys(y) = Nothing Then Continue For
                If strSplitKeys(y) = "Z" Then Continue For
                If strLogin(y) = objRes.LoadString(1548) Then
                    cnt += 1
                    ' Each entry is center ID, 12-character key code, skill and priority, all as
                    ' text.
                    priKeys &= strCID(y) & strSplitKeys(y).Substring(0, 12) & CType(intSkill(y), String) & CType(intPriority(y), String)
                End If
            Next
            ' The count of entries goes in front; with two logged-in splits the request starts
            ' with "2", and with none the "#" format prints nothing.
            priKeys = Format(cnt, "#") & priKeys
            If CType(Owner, frmACDAgent).nLogLevel > 0 Then modUtil.Log(5, 1, "LOG", "", "Priority Change", "", 0, "Input: " & priKeys)
            ' A zero result means the control accepted the change, and the owner's state,
            ' wallboard groups and split data are reloaded.
            z2 = CType(Owner, frmACDAgent).AxSCall1.CtiGroupInfoChange(priKeys)
            If z2 = Nothing Then
                CType(Owner, frmACDAgent).getMyInfo(False)
                CType(Owner, frmACDAgent).DisplayAgtState()
                CType(Owner, frmACDAgent).AxSCP_WBD1.MGroupCHG("1")
                grpList.Clear()
                CType(Owner, frmACDAgent).getAgtGrpInfo()
                CType(Owner, frmACDAgent).getGroups()

                If CType(Owner, frmACDAgent).childFrmWB IsNot Nothing And CType(Owner, frmACDAgent).bSplitStatFlag = True Then CType(CType(Owner, frmACDAgent).childFrmWB, frmWallboard).UpdateSplits(1)
                CType(Owner, frmACDAgent).getAgentSplits()
            Else
                ' On rejection the old priority is put back and the slots are re-sorted so the
                ' buttons match the server again.
                If nSel >= 0 Then
                    intPriority(nSel) = oldPri
                    nSel = SortSplits(nSel)
                    ShowInfoPanel(nSel)
                End If
                MsgBox("Error while changing the Split Priority!", MsgBoxStyle.Exclamation)
            End If


        Catch ex As Exception
            MsgBox("Error while changing the Split Priority!", MsgBoxStyle.Exclamation)
            If CType(Owner, frmACDAgent).nLogLevel > 0 Then modUtil.Log(5, 1, "ERR", "", "", "", 0, "Priority: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the detail panel from slot intSplit and decides which links can be used. The index
    ''' must be 0–7, and bMultiGrp is set to whether that split is logged in.
    ''' </summary>
    Private Function ShowInfoPanel(ByVal intSplit As Integer) As Boolean
        lblName.Text = strSplits(intSplit)
        lnkStat.Text = strLogin(intSplit)
        lblSkill.Text = intSkill(intSplit)
        ' A stored priority of 10 is shown as "0".
        lnkPri.Text = IIf(intPriority(intSplit) = 10, "0", intPriority(intSplit))
        ' Both links open only when the shared strAgentState is "P" and the owner allows multiple
        ' groups; priority is then editable only for a logged-in split.
        If strAgentState = "P" AndAlso CType(Owner, frmACDAgent).bMultiGrp = True Then
            lnkStat.Enabled = True
            If strLogin(intSplit) = objRes.LoadString(1548) Then
                bMultiGrp = True
                lnkPri.Enabled = True
            Else
                bMultiGrp = False
                lnkPri.Enabled = False
            End If
        Else
            lnkStat.Enabled = False
            If CType(Owner, frmACDAgent).bMultiGrp = True Then
                If strLogin(intSplit) = objRes.LoadString(1548) Then
                    bMultiGrp = True
                Else
                    bMultiGrp = False
                End If
            Else
                lnkStat.Enabled = False
            End If
        End If
        pnlInfo.Visible = True
    End Function
    ''' <summary>
    ''' Builds hkyShortcuts from the owner's hotkey table (column 0 action, column 1 key text) and
    ''' applies each non-blank key to the matching context-menu item. An empty table only shows and
    ''' logs a message.
    ''' </summary>
    Private Function loadHotkeys() As Boolean
        Dim drHotkey As DataRow
        Dim iLoop As Integer = 0
        If CType(Owner, frmACDAgent).dtHotKeys.Rows.Count = 0 Then
            MessageBox.Show(objRes.LoadString(1661))
            If CType(Owner, frmACDAgent).nLogLevel > 0 Then modUtil.Log(5, 1, "ERR", "", "", "frmAgtWallboard::loadHotkeys", 0, objRes.LoadString(1651))
        Else
            ReDim hkyShortcuts(CType(Owner, frmACDAgent).dtHotKeys.Rows.Count - 1)
            hkyShortcuts.Initialize()
            For Each drHotkey In CType(Owner, frmACDAgent).dtHotKeys.Rows

                ' The "Ctrl+Q" combination is stored with no key text and is not assigned to any
                ' menu item here.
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
        End If
        Return True
    End Function
    ''' <summary>
    ''' Parses text such as "Ctrl+Alt+Shift+X" into a Keys value and sets it as the shortcut of the
    ''' menu item named by strAction; empty text clears the shortcut. The modifiers must appear in
    ''' the order Ctrl, Alt, Shift, and text without Ctrl or Alt assigns nothing.
    ''' </summary>
    Public Sub AssignHotKey(ByVal strAction As String, ByVal strHotKey As String)
        If CType(Owner, frmACDAgent).nLogLevel > 0 Then modUtil.Log(5, 1, "LOG", "", "Action", "frmSplit", 0, strAction)
        If CType(Owner, frmACDAgent).nLogLevel > 0 Then modUtil.Log(5, 1, "LOG", "", "HotKey", "frmSplit", 0, strHotKey)
        Dim intHotKey As Integer = 0
        Dim pos1 As Integer = 0
        If strHotKey.Trim <> String.Empty Then
            ' The numbers are the Keys.Control, Keys.Alt and Keys.Shift flags. For "Ctrl+Shift+A"
            ' (length 12), 7 characters follow "Ctrl+", "Shif" is not "Alt+", and characters 5–10
            ' are "Shift+", so the flags sum to 196608 and pos1 becomes 11, leaving "A".
            If strHotKey.Length >= 5 AndAlso strHotKey.Substring(0, 5) = "Ctrl+" Then
                intHotKey = 131072
                pos1 = 5
                ' The length tests require at least one character after each modifier, so "Ctrl+A"
                ' skips them and keeps pos1 at 5.
                If strHotKey.Length - pos1 > 4 Then
                    If strHotKey.Substring(5, 4) = "Alt+" Then
                        intHotKey += 262144
                        pos1 = 5 + 4
                        If strHotKey.Length - pos1 > 6 Then
                            If strHotKey.Substring(9, 6) = "Shift+" Then
                                intHotKey += 65536
                                pos1 = 9 + 6
                            End If
                        End If
                    Else
                        If strHotKey.Length - pos1 > 6 Then
                            If strHotKey.Substring(5, 6) = "Shift+" Then
                                intHotKey += 65536
                                pos1 = 5 + 6
                            End If
                        End If
                    End If
                End If
            ElseIf strHotKey.Length - pos1 > 4 Then
                If strHotKey.Substring(0, 4) = "Alt+" Then
                    intHotKey += 262144
                    pos1 = 4
                    If strHotKey.Length - pos1 > 6 Then
                        If strHotKey.Substring(4, 6) = "Shift+" Then
                            pos1 = 4 + 6
                            intHotKey += 65536
                        End If
                    End If
                End If
            End If
            ' Exits without changing any menu item when no Ctrl or Alt prefix was found.
            If intHotKey = 0 Or pos1 = 0 Then Exit Sub
            Dim intHotKey2 As Integer = 0

            Dim strHotKey2 As String = strHotKey.Substring(pos1, strHotKey.Length - pos1)
            ' The remaining key text is looked up in the owner's hkyAsciVaues table and its value
            ' is added to the modifier flags.
            intHotKey2 = CType(CType(Owner, frmACDAgent).hkyAsciVaues(CType(strHotKey2, Object)), Integer)
            intHotKey += intHotKey2
        End If

        ' Exit For makes the body run at most once, and not at all when hkyShortcuts is empty.
        For y As Integer = 0 To hkyShortcuts.Length - 1
            Dim itmTmp As New ToolStripMenuItem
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

            Dim hot As Keys = CType(intHotKey, Keys)
            If Not itmTmp Is Nothing Then
                ' Only text that is exactly empty clears the shortcut; otherwise the parsed
                ' combination is set.
                If strHotKey = "" Then

                    itmTmp.ShortcutKeys = Keys.None

                Else
                    itmTmp.ShortcutKeys = hot
                End If
            End If
            Exit For
        Next
    End Sub
    ''' <summary>
    ''' Reorders all six slot arrays so positive priorities come first in ascending order, then
    ''' priority-0 splits by name, then empty slots, and redraws and checks the buttons. It returns
    ''' the new index of the split that was at intSplit, or 50 when intSplit is out of range or the
    ''' name is not found.
    ''' </summary>
    Private Function SortSplits(Optional ByVal intSplit As Integer = 50) As Integer
        Dim intPri As Integer = 50
        Dim strSplit As String = ""
        ' Array.Sort also sorts its key array, so each parallel array needs its own copy of the
        ' priorities to get the same reordering.
        Dim intTmp1(strSplits.Length - 1) As Integer
        Dim intTmp2(strSplits.Length - 1) As Integer
        Dim intTmp3(strSplits.Length - 1) As Integer
        Dim intTmp4(strSplits.Length - 1) As Integer
        Dim intTmp5(strSplits.Length - 1) As Integer
        Dim intTmp6(strSplits.Length - 1) As Integer
        Dim intTmp7(strSplits.Length - 1) As Integer
        Array.Copy(intPriority, intTmp1, intPriority.Length)
        ' The name is captured before sorting so the split can be found again by name afterwards.
        If intSplit < strSplits.Length Then strSplit = strSplits(intSplit)
        Array.Copy(intTmp1, intTmp2, intTmp1.Length)
        Array.Copy(intTmp1, intTmp3, intTmp1.Length)
        Array.Copy(intTmp1, intTmp4, intTmp1.Length)
        Array.Copy(intTmp1, intTmp5, intTmp1.Length)
        Array.Copy(intTmp1, intTmp6, intTmp1.Length)
        Array.Copy(intTmp1, intTmp7, intTmp1.Length)

        Array.Sort(intTmp2, intSkill)
        Array.Sort(intTmp3, intPriority)
        Array.Sort(intTmp4, strSplits)
        Array.Sort(intTmp5, strLogin)
        Array.Sort(intTmp6, strSplitKeys)
        Array.Sort(intTmp7, strCID)
        Dim intTmp1A As New List(Of Integer)
        Dim strSplitsTmp As New List(Of String)
        Dim strKeysTmp As New List(Of String)
        Dim strLoginTmp As New List(Of String)
        Dim intSkillTmp As New List(Of Integer)
        Dim strCenterTmp As New List(Of String)
        ' Priority-0 entries are pulled out and their slots blanked with the empty marks (50,
        ' Nothing, "Z"), so the next sort sends them to the end.
        For x As Integer = 0 To strSplits.Length - 1
            If intPriority(x) = 0 Then
                intTmp1A.Add(intPriority(x))
                intPriority(x) = 50
                intSkillTmp.Add(intSkill(x))
                intSkill(x) = 50
                strKeysTmp.Add(strSplitKeys(x))
                strSplitKeys(x) = Nothing
                strSplitsTmp.Add(strSplits(x))
                strSplits(x) = Nothing
                strLoginTmp.Add(strLogin(x))
                strLogin(x) = "Z"
                strCenterTmp.Add(strCID(x))
                strCID(x) = ""
            End If
        Next

        Dim strSplits2(), strKeys2(), strLogin2(), strCID2() As String
        Dim intPri2(), intSkill2() As Integer
        strSplits2 = strSplitsTmp.ToArray
        strKeys2 = strKeysTmp.ToArray
        strLogin2 = strLoginTmp.ToArray
        intPri2 = intTmp1A.ToArray
        intSkill2 = intSkillTmp.ToArray
        strCID2 = strCenterTmp.ToArray

        ' The extracted entries are sorted by name, again with one copy of the names per array.
        Dim length As Integer = intPri2.Length
        Dim strTmp2(length - 1) As String
        Dim strTmp3(length - 1) As String
        Dim strTmp4(length - 1) As String
        Dim strTmp5(length - 1) As String
        Dim strTmp6(length - 1) As String
        Dim strTmp14(length - 1) As String
        Array.Copy(strSplits2, strTmp2, strSplits2.Length)
        Array.Copy(strSplits2, strTmp3, strSplits2.Length)
        Array.Copy(strSplits2, strTmp4, strSplits2.Length)
        Array.Copy(strSplits2, strTmp5, strSplits2.Length)
        Array.Copy(strSplits2, strTmp6, strSplits2.Length)
        Array.Copy(strSplits2, strTmp14, strSplits2.Length)
        Array.Sort(strTmp2, strSplits2)
        Array.Sort(strTmp3, strKeys2)
        Array.Sort(strTmp4, strLogin2)
        Array.Sort(strTmp5, intPri2)
        Array.Sort(strTmp6, intSkill2)
        Array.Sort(strTmp14, strCID2)
        Array.Clear(intTmp1, 0, intTmp1.Length)
        Array.Clear(intTmp2, 0, intTmp2.Length)
        Array.Clear(intTmp3, 0, intTmp3.Length)
        Array.Clear(intTmp4, 0, intTmp4.Length)
        Array.Clear(intTmp5, 0, intTmp5.Length)
        Array.Clear(intTmp6, 0, intTmp6.Length)
        Array.Clear(intTmp7, 0, intTmp7.Length)
        ' A second priority sort on the blanked arrays leaves the positive priorities at the front
        ' and all empty slots after them.
        Array.Copy(intPriority, intTmp1, intPriority.Length)
        Array.Copy(intTmp1, intTmp2, intTmp1.Length)
        Array.Copy(intTmp1, intTmp3, intTmp1.Length)
        Array.Copy(intTmp1, intTmp4, intTmp1.Length)
        Array.Copy(intTmp1, intTmp5, intTmp1.Length)
        Array.Copy(intTmp1, intTmp6, intTmp1.Length)
        Array.Copy(intTmp1, intTmp7, intTmp1.Length)

        Array.Sort(intTmp2, intSkill)
        Array.Sort(intTmp3, intPriority)
        Array.Sort(intTmp4, strSplits)
        Array.Sort(intTmp5, strLogin)
        Array.Sort(intTmp6, strSplitKeys)
        Array.Sort(intTmp7, strCID)
        Dim nSp As Integer = -1

        ' nSp is the first empty slot, where the priority-0 entries are written back. Example:
        ' A=2, B=0, C=1, D=0 and four empty slots end as C, A, B, D; with no priority-0 entries
        ' nothing is written.
        For y As Integer = 0 To strSplits.Length - 1
            If strSplits(y) = "Z" Or strSplits(y) Is Nothing Then
                nSp = y
                Exit For
            End If
        Next
        For y As Integer = 0 To intPri2.Length - 1
            intPriority(nSp + y) = intPri2(y)
            strSplits(nSp + y) = strSplits2(y)
            strSplitKeys(nSp + y) = strKeys2(y)
            intSkill(nSp + y) = intSkill2(y)
            strLogin(nSp + y) = strLogin2(y)
            strCID(nSp + y) = strCID2(y)
        Next
        intTmp1A.Clear()
        strKeysTmp.Clear()
        strSplitsTmp.Clear()
        strLoginTmp.Clear()
        intSkillTmp.Clear()
        strCenterTmp.Clear()
        Array.Clear(intPri2, 0, intPri2.Length)
        Array.Clear(intSkill2, 0, intSkill2.Length)
        Array.Clear(strSplits2, 0, strSplits2.Length)
        Array.Clear(strKeys2, 0, strKeys2.Length)
        Array.Clear(strLogin2, 0, strLogin2.Length)
        Array.Clear(strCID2, 0, strCID2.Length)
        For y As Integer = 0 To strSplits.Length - 1
            If strSplits(y) = strSplit Then
                intPri = y
            End If
            ' Buttons are painted from the displayed status texts, so resource strings 1548 and
            ' 1549 must end in "In" and "Out" for a slot to stay visible.
            If strLogin(y).EndsWith("In") Then
                If strSplits(y).Length <= 14 Then
                    Controls("btnSplit" & y + 1).Text = strSplits(y)
                Else
                    Controls("btnSplit" & y + 1).Text = strSplits(y).Substring(0, 12) & ".."
                End If
                CType(Controls("btnSplit" & y + 1), RollButton).Fore = My.Resources.Agent
                CType(Controls("btnSplit" & y + 1), RollButton).Back = My.Resources.GreenBall
                Controls("btnSplit" & y + 1).Visible = True
                CType(Controls("btnSplit" & y + 1), RollButton).strTooltip = strSplits(y)
            ElseIf strLogin(y).EndsWith("Out") Then
                If strSplits(y).Length <= 14 Then
                    Controls("btnSplit" & y + 1).Text = strSplits(y)
                Else
                    Controls("btnSplit" & y + 1).Text = strSplits(y).Substring(0, 12) & ".."
                End If
                CType(Controls("btnSplit" & y + 1), RollButton).Fore = My.Resources.Login
                CType(Controls("btnSplit" & y + 1), RollButton).Back = My.Resources.YellowBall
                Controls("btnSplit" & y + 1).Visible = True
                CType(Controls("btnSplit" & y + 1), RollButton).strTooltip = strSplits(y)
            Else
                Controls("btnSplit" & y + 1).Text = ""
                Controls("btnSplit" & y + 1).Visible = False
                CType(Controls("btnSplit" & y + 1), RollButton).strTooltip = ""
            End If
            CType(Controls("btnSplit" & y + 1), RollButton).SetToolTips()
            ' Only the button whose name matches the captured split is checked.
            If strSplits(y) = strSplit Then
                CType(Controls("btnSplit" & y + 1), RollButton).CheckState(True)
            Else
                CType(Controls("btnSplit" & y + 1), RollButton).CheckState(False)
            End If
        Next
        If intSplit < strSplits.Length Then
            Return intPri
        Else
            Return 50
        End If
    End Function

    ''' <summary>
    ''' Every move, including one set elsewhere, puts the strip back at the owner's left edge, 2
    ''' pixels above the owner's bottom.
    ''' </summary>
    Private Sub frmSplitList_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        Try
            Me.Left = Owner.Location.X
            Me.Top = Owner.Location.Y + Owner.Height - 2
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads the localized menu and label texts and enables the status and priority links only when
    ''' strAgentState is "P"; any failure leaves the designer texts.
    ''' </summary>
    Private Sub InitCompText()

        Try
            mnuLogin.Text = objRes.LoadString(1533)
            mnuLogout.Text = objRes.LoadString(1534)
            mnuCancel.Text = objRes.LoadString(1463)
            mnuPri1.Text = objRes.LoadString(1535)
            mnuPri2.Text = objRes.LoadString(1536)
            mnuPri3.Text = objRes.LoadString(1537)
            mnuPri4.Text = objRes.LoadString(1538)
            mnuPri5.Text = objRes.LoadString(1539)
            mnuPri6.Text = objRes.LoadString(1540)
            mnuPri7.Text = objRes.LoadString(1541)
            mnuPri8.Text = objRes.LoadString(1542)
            mnuPri10.Text = objRes.LoadString(1543)
            ' The "&" makes the first letter of the cancel text its access key.
            mnuCancelPri.Text = "&" & objRes.LoadString(1463)
            mnuClose.Text = objRes.LoadString(1544)
            lblStat.Text = objRes.LoadString(1545)
            lblNam.Text = objRes.LoadString(1473)
            lblSkil.Text = objRes.LoadString(1546) & ":"
            Label1.Text = objRes.LoadString(1547) & ":"
            lnkStat.Text = objRes.LoadString(1548)
            If strAgentState = "P" Then
                lnkPri.Enabled = True
                lnkStat.Enabled = True
            Else
                lnkPri.Enabled = False
                lnkStat.Enabled = False
            End If

        Catch ex As Exception

        End Try
    End Sub
    Private Sub frmSplitList_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

    End Sub

    ''' <summary>
    ''' Cancelling the status menu re-arms the status link.
    ''' </summary>
    Private Sub mnuCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCancel.Click
        bLnkStat = False
    End Sub

    ''' <summary>
    ''' Records that the status menu was used, so its Closed handler does not clear bLnkStat.
    ''' </summary>
    Private Sub cmsState_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsState.Click
        bMenuSel = True
    End Sub

    ''' <summary>
    ''' Closing the status menu without a choice re-arms the link; after a choice, the login or
    ''' logout handler clears bLnkStat itself.
    ''' </summary>
    Private Sub cmsState_Closed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles cmsState.Closed
        If bMenuSel = False Then bLnkStat = False
    End Sub

    ''' <summary>
    ''' Handles WM_CLOSE (&amp;H10): unless the owner is closing this form, the message is not
    ''' passed on, so the strip stays open and the owner's AppExit runs instead, but only while its
    ''' Exit item is enabled. With bClosedByMain set, or if the call throws, the form closes
    ''' normally.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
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


    ''' <summary>
    ''' The context-menu items below forward to the matching action on the owning frmACDAgent, so
    ''' their behavior matches the owner's own menu.
    ''' </summary>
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

    ''' <summary>
    ''' The DND and auto-answer items pass themselves as sender so the owner can update this item's
    ''' state.
    ''' </summary>
    Private Sub DNDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DNDToolStripMenuItem.Click
        CType(Owner, frmACDAgent).subDND(sender)
    End Sub

    Private Sub AutoAnswerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoAnswerToolStripMenuItem.Click
        CType(Owner, frmACDAgent).AutoAns(sender)
    End Sub

    Private Sub WrapupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WrapupToolStripMenuItem.Click
        CType(Owner, frmACDAgent).ToggleWrapup()
    End Sub

    ''' <summary>
    ''' Shows or hides the owner's caller-info pop-up and keeps this item's check and the owner's
    ''' matching item in step; nothing happens when there is no pop-up.
    ''' </summary>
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

    ''' <summary>
    ''' Asks the owner to exit; any exception is swallowed.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Try
            CType(Owner, frmACDAgent).OnExit()
        Catch ex As Exception

        End Try
    End Sub
End Class
