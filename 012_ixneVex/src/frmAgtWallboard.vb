''' <summary>
''' Shows a strip of up to eight agent statistics taken from the owning frmACDAgent, and keeps
''' itself docked under the owner or under whichever of the owner's stacked child windows is
''' showing. It also offers a right-click menu whose items forward to owner methods, and applies the
''' owner's hotkey table as shortcut keys on those items. Load applies colours, hotkeys, menu
''' enabled states and tooltip settings before ShowItems fills the panels. Nearly every member casts
''' Me.Owner to frmACDAgent, so the owner must be set before the form loads. Closing with the
''' window's close button is turned into an application exit unless bClosedByMain is set.
''' </summary>
Public Class frmAgtWallboard
    ''' <summary>
    ''' Number of statistic panels to show, copied from the owner in ShowItems; panels numbered
    ''' above it are hidden.
    ''' </summary>
    Dim nItems As Integer
    ''' <summary>
    ''' Late-bound reference to the last rename dialog created, kept so a second dialog is not
    ''' opened while one is still visible.
    ''' </summary>
    Dim dlgRename

    ''' <summary>
    ''' When True, WndProc lets WM_CLOSE reach the base class so the form really closes; otherwise
    ''' the close is redirected to the owner.
    ''' </summary>
    Friend bClosedByMain As Boolean = False
    ''' <summary>
    ''' Starts with 14 slots, but loadHotkeys re-dimensions it to one slot per row of the owner's
    ''' hotkey table.
    ''' </summary>
    Friend hkyShortcuts(13) As HotkeyList
    Friend blnLoad As Boolean = False
    ''' <summary>
    ''' Makes only the first Activated event run the one-time hide/resize/show sequence.
    ''' </summary>
    Private bActivated As Boolean = False


    ''' <summary>
    ''' Fills panels pnlStat1..8 in order from the owner's 17 statistic entries (indices 0-16),
    ''' skipping unused entries and any whose nItemIndex is 11. Panel numbers come from a separate
    ''' counter, so used entries at indices 0, 4 and 9 fill panels 1, 2 and 3. The hide loop uses
    ''' nItems while the fill loop counts qualifying entries, so the owner's nAgtStatItems is
    ''' expected to equal that count.
    ''' </summary>
    Friend Sub ShowItems()

        nItems = CType(Me.Owner, frmACDAgent).nAgtStatItems

        ' Both scroll buttons are always hidden and disabled here.
        Me.btnLeft.Visible = False
        Me.btnRight.Visible = False
        Me.btnLeft.Enabled = False
        Me.btnRight.Enabled = False

        Dim nSIcont As Integer
        Dim nSPcont As Integer
        Dim strName As String

        ' Next panel number to fill, independent of the source index nSIcont.
        nSPcont = 1
        ' Hides surplus panels and their labels. For example, nItems = 5 hides panels 6, 7 and 8;
        ' with nItems of 8 or more the loop does not run.
        For nSIcont = nItems + 1 To 8
            strName = "pnlStat" & nSIcont
            Me.pnlWallboard.Controls(strName).Visible = False
            Me.pnlWallboard.Controls(strName).Controls("lblStat" & nSIcont).Visible = False
            Me.pnlWallboard.Controls(strName).Controls("lblVal" & nSIcont).Visible = False
        Next

        For nSIcont = 0 To 16
            If CType(Me.Owner, frmACDAgent).sttAgtStats(nSIcont).Used Then
                If CType(Me.Owner, frmACDAgent).sttAgtStats(nSIcont).nItemIndex <> 11 Then
                    strName = "pnlStat" & nSPcont
                    Me.pnlWallboard.Controls(strName).Visible = True
                    Me.pnlWallboard.Controls(strName).Controls("lblStat" & nSPcont).Visible = True
                    ' The panel shows the entry's ShortName and current Value, while the full
                    ' Label goes to the tooltip below.
                    Me.pnlWallboard.Controls(strName).Controls("lblStat" & nSPcont).Text = CType(Me.Owner, frmACDAgent).sttAgtStats(nSIcont).ShortName
                    Me.pnlWallboard.Controls(strName).Controls("lblVal" & nSPcont).Visible = True
                    Me.pnlWallboard.Controls(strName).Controls("lblVal" & nSPcont).Text = CType(Me.Owner, frmACDAgent).sttAgtStats(nSIcont).Value

                    ' Each panel label has its own ToolTip component, so the tooltip is chosen by
                    ' panel number rather than looked up by name.
                    Select Case nSPcont
                        Case 1
                            ToolTip1.SetToolTip(Me.lblStat1, CType(Me.Owner, frmACDAgent).sttAgtStats(nSIcont).Label)
                        Case 2
                            ToolTip2.SetToolTip(Me.lblStat2, CType(Me.Owner, frmACDAgent).sttAgtStats(nSIcont).Label)
                        Case 3
                            ToolTip3.SetToolTip(Me.lblStat3, CType(Me.Owner, frmACDAgent).sttAgtStats(nSIcont).Label)
                        Case 4
                            ToolTip4.SetToolTip(Me.lblSTat4, CType(Me.Owner, frmACDAgent).sttAgtStats(nSIcont).Label)
                        Case 5
                            ToolTip5.SetToolTip(Me.lblStat5, CType(Me.Owner, frmACDAgent).sttAgtStats(nSIcont).Label)
                        Case 6
                            ToolTip6.SetToolTip(Me.lblStat6, CType(Me.Owner, frmACDAgent).sttAgtStats(nSIcont).Label)
                        Case 7
                            ToolTip7.SetToolTip(Me.lblStat7, CType(Me.Owner, frmACDAgent).sttAgtStats(nSIcont).Label)
                        Case 8
                            ToolTip8.SetToolTip(Me.lblStat8, CType(Me.Owner, frmACDAgent).sttAgtStats(nSIcont).Label)
                    End Select

                    nSPcont = nSPcont + 1
                End If
            End If
        Next

        ' Repaints at once so the new texts and visibility show without waiting for the next paint
        ' cycle.
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Rebuilds hkyShortcuts from the owner's dtHotKeys table, where column 0 is the action name
    ''' and column 1 is the key text, and applies each key through AssignHotKey. Returns True on
    ''' every path, including an empty table, where it only shows a message, optionally logs, and
    ''' leaves the array unchanged.
    ''' </summary>
    Private Function loadHotkeys() As Boolean

        Dim drHotKey As DataRow
        Dim intCnt As Integer = 0

        If CType(Me.Owner, frmACDAgent).dtHotKeys.Rows.Count = 0 Then
            MessageBox.Show(objRes.LoadString(1661))
            If CType(Me.Owner, frmACDAgent).nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "frmAgtWallboard::loadHotkeys", 0, objRes.LoadString(1651))
        Else
            ' Sized to the row count, so intCnt stays within bounds for every row.
            ReDim hkyShortcuts(CType(Me.Owner, frmACDAgent).dtHotKeys.Rows.Count - 1)
            hkyShortcuts.Initialize()

            For Each drHotKey In CType(Me.Owner, frmACDAgent).dtHotKeys.Rows
                ' A "Ctrl+Q" row is stored with an empty key and is never applied to a menu item.
                If drHotKey.Item(1).ToString = "Ctrl+Q" Then
                    hkyShortcuts(intCnt) = New HotkeyList(drHotKey.Item(0).ToString, "")
                Else
                    hkyShortcuts(intCnt) = New HotkeyList(drHotKey.Item(0).ToString, drHotKey.Item(1).ToString)
                    ' A blank key text is recorded but not applied, so that menu item keeps
                    ' whatever shortcut it already has.
                    If Not String.IsNullOrEmpty(drHotKey.Item(1).ToString.Trim) Then
                        AssignHotKey(drHotKey.Item(0).ToString, drHotKey.Item(1).ToString)
                    End If
                End If
                intCnt = intCnt + 1
            Next
        End If
        Return True

    End Function

    ''' <summary>
    ''' Parses text such as "Ctrl+Alt+Shift+F5" into a Keys value and sets it as the ShortcutKeys of
    ''' the context menu item for strAction. The modifier values are the Keys.Control, Keys.Alt and
    ''' Keys.Shift bits, and they are recognised only in the order Ctrl, Alt, Shift.
    ''' </summary>
    Public Sub AssignHotKey(ByVal strAction As String, ByVal strHotKey As String)

        If CType(Me.Owner, frmACDAgent).nLogLevel > 0 Then
            Log(5, 1, "LOG", "", "Action", "frmAgtWallboard", 0, strAction)
            Log(5, 1, "LOG", "", "HotKey", "frmAgtWallboard", 0, strHotKey)
        End If

        Dim nModHotKey As Integer = 0
        Dim nStart As Integer = 0
        ' Blank or whitespace-only text skips parsing, leaving nModHotKey at 0, which becomes
        ' Keys.None below.
        If strHotKey.Trim <> String.Empty Then
            ' Trace for "Ctrl+Alt+F5" (length 11): Ctrl+ gives &H20000 and nStart 5; 11-5=6 > 4
            ' and "Alt+" matches, giving &H60000 and nStart 9; 11-9=2 is not > 6, so no Shift
            ' check; the key text is "F5".
            If strHotKey.Length >= 5 AndAlso strHotKey.Substring(0, 5) = "Ctrl+" Then
                nModHotKey = &H20000 'ctrl
                nStart = 5
                ' Each length test needs more characters than the prefix being tested, so at least
                ' one character is left for the key. "Ctrl+Shift+X" (length 12) fails the Alt test
                ' but passes 12-5=7 > 6, so the key starts at 11.
                If strHotKey.Length - nStart > 4 Then
                    If strHotKey.Substring(5, 4) = "Alt+" Then
                        nModHotKey += &H40000 'alt
                        nStart = 9
                        If strHotKey.Length - nStart > 6 Then
                            If strHotKey.Substring(9, 6) = "Shift+" Then
                                nModHotKey += &H10000 'shift
                                nStart = 15
                            End If
                        End If
                    ElseIf strHotKey.Length - nStart > 6 Then
                        If strHotKey.Substring(5, 6) = "Shift+" Then
                            nModHotKey += &H10000 'shift
                            nStart = 11
                        End If
                    End If
                End If
            ElseIf strHotKey.Length - nStart > 4 Then
                If strHotKey.Substring(0, 4) = "Alt+" Then
                    nModHotKey += &H40000 'alt
                    nStart = 4
                    If strHotKey.Length - nStart > 6 Then
                        If strHotKey.Substring(4, 6) = "Shift+" Then
                            nStart = 10
                            nModHotKey += &H10000 'shift
                        End If
                    End If
                End If
            End If

            ' Text with no recognised modifier leaves the menu item unchanged.
            If nModHotKey = 0 Or nStart = 0 Then
                Exit Sub
            End If

            Dim key As New Integer
            Dim strKey As String
            key = 0

            ' Whatever follows the modifiers is looked up in the owner's hkyAsciVaues table, and
            ' the value found is added to the modifier bits; "Ctrl+Alt+F5" gives &H60000 plus the
            ' table value for "F5".
            strKey = strHotKey.Substring(nStart, strHotKey.Length - nStart)

            key = CType(CType(Me.Owner, frmACDAgent).hkyAsciVaues.Item(strKey), Integer)

            nModHotKey = nModHotKey + key
        End If


        Dim intCount As Integer
        ' Exit For at the end means the body runs at most once; the loop only gates on
        ' hkyShortcuts having at least one element.
        For intCount = 0 To hkyShortcuts.Length - 1
            Dim mnuItem As New ToolStripMenuItem
            ' Action names must match these strings exactly; any other name yields Nothing, and no
            ' menu item is changed.
            Select Case strAction
                Case "Hide Agent Interface"
                    mnuItem = Me.AgentWindowToolStripMenuItem2
                Case "Open Options Window"
                    mnuItem = Me.OptionsToolStripMenuItem1
                Case "Make Call"
                    mnuItem = Me.DialToolStripMenuItem1
                Case "Answer Call"
                    mnuItem = Me.AnswerToolStripMenuItem1
                Case "Disconnect Call"
                    mnuItem = Me.DisconnectToolStripMenuItem1
                Case "Toggle Hold"
                    mnuItem = Me.HoldToolStripMenuItem1
                Case "Transfer Call"
                    mnuItem = Me.TransferToolStripMenuItem1
                Case "Create Conference"
                    mnuItem = Me.ConferenceToolStripMenuItem1
                Case "Redial"
                    mnuItem = Me.RedialToolStripMenuItem1
                Case "Request Assistance"
                    mnuItem = Me.RequestAssistanceToolStripMenuItem1
                Case "Record Call"
                    mnuItem = Me.RecordToolStripMenuItem1
                Case "Toggle Do Not Disturb"
                    mnuItem = Me.DNDToolStripMenuItem1
                Case "Toggle Auto Answer"
                    mnuItem = Me.AutoAnswerToolStripMenuItem1
                Case "Toggle Wrapup"
                    mnuItem = Me.WrapupToolStripMenuItem1
                Case "Show/Hide Caller Info Pop-up"
                    mnuItem = Me.mnuCallerInfo
                Case Else
                    mnuItem = Nothing
            End Select
            Dim hkyKey As Keys = CType(nModHotKey, Keys)
            If Not mnuItem Is Nothing Then
                ' An empty key text clears the item's shortcut; otherwise the combined modifier
                ' and key value is applied.
                If strHotKey = "" Then
                    mnuItem.ShortcutKeys = Keys.None
                Else
                    mnuItem.ShortcutKeys = hkyKey
                End If
            End If
            Exit For
        Next
    End Sub

    ''' <summary>
    ''' Makes all eight statistic tooltips show at once and even when the form is not active.
    ''' </summary>
    Private Sub LoadToolTips()
        ToolTip1.ShowAlways = True
        ToolTip1.InitialDelay = 0
        ToolTip2.ShowAlways = True
        ToolTip2.InitialDelay = 0
        ToolTip3.ShowAlways = True
        ToolTip3.InitialDelay = 0
        ToolTip4.ShowAlways = True
        ToolTip4.InitialDelay = 0
        ToolTip5.ShowAlways = True
        ToolTip5.InitialDelay = 0
        ToolTip6.ShowAlways = True
        ToolTip6.InitialDelay = 0
        ToolTip7.ShowAlways = True
        ToolTip7.InitialDelay = 0
        ToolTip8.ShowAlways = True
        ToolTip8.InitialDelay = 0
    End Sub

    ''' <summary>
    ''' On the first activation, hiding the form, setting its height to 88 and then 98, and showing
    ''' it again forces a fresh layout, leaving a final height of 98. On later activations, if the
    ''' owner's pop-up is visible, the wallboard goes behind a topmost pop-up; otherwise the pop-up
    ''' is brought to the front, so the pop-up stays above this form.
    ''' </summary>
    Private Sub frmAgtWallboard_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If Not bActivated Then
            bActivated = True
            Me.Refresh()
            Me.Invalidate()
            Me.Visible = False
            Me.Height = 88
            Me.Height = 98
            Me.Visible = True
        Else
            If CType(Me.Owner, frmACDAgent).IsPopVisible() Then
                If CType(Me.Owner, frmACDAgent).IsPopTopMost() Then
                    Me.SendToBack()
                Else
                    CType(Me.Owner, frmACDAgent).PopToFront()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hotkeys are loaded before the panels are filled, and tooltip settings are applied before
    ''' ShowItems assigns the tooltip texts.
    ''' </summary>
    Private Sub frmAgtWallboard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        blnLoad = True

        Me.lblVal1.BackColor = Color.FromArgb(99, 176, 239)
        Me.lblVal2.BackColor = Color.FromArgb(99, 176, 239)
        Me.lblVal3.BackColor = Color.FromArgb(99, 176, 239)
        Me.lblVal4.BackColor = Color.FromArgb(99, 176, 239)
        Me.lblVal5.BackColor = Color.FromArgb(99, 176, 239)
        Me.lblVal6.BackColor = Color.FromArgb(99, 176, 239)
        Me.lblVal7.BackColor = Color.FromArgb(99, 176, 239)
        Me.lblVal8.BackColor = Color.FromArgb(99, 176, 239)

        loadHotkeys()

        ' These two context menu items mirror the enabled state of the matching owner menu items
        ' at load time only.
        DNDToolStripMenuItem1.Enabled = CType(Me.Owner, frmACDAgent).mnuDND.Enabled
        AutoAnswerToolStripMenuItem1.Enabled = CType(Me.Owner, frmACDAgent).mnuAutoAns.Enabled

        LoadToolTips()

        ShowItems()

    End Sub

    ''' <summary>
    ''' All eight statistic labels share this handler. Every label name, including "lblSTat4", has a
    ''' seven-character prefix, so Substring(7) gives the panel number passed to dlgAgtRename. This
    ''' is the panel position, not the sttAgtStats index. A dialog that is still visible blocks a
    ''' new one; a hidden one is replaced.
    ''' </summary>
    Private Sub lblStat1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblStat1.DoubleClick, lblStat2.DoubleClick, lblStat3.DoubleClick, lblSTat4.DoubleClick, lblStat5.DoubleClick, lblStat6.DoubleClick, lblStat7.DoubleClick, lblStat8.DoubleClick

        If Not Me.dlgRename Is Nothing Then
            If CType(Me.dlgRename, Form).Visible Then
                Exit Sub
            End If
        End If

        Me.dlgRename = New dlgAgtRename(CType(sender.Name.ToString.Substring(7), Integer))
        ' Makes the dialog an owned form of the wallboard before it is shown.
        AddOwnedForm(dlgRename)
        Try
            dlgRename.Show()
        Catch ex As Exception
            MessageBox.Show("Error Opening Rename Dialog!" & vbNewLine & ex.Message)
            If CType(Me.Owner, frmACDAgent).nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "frmAgtWallBoard::lblStat1_DoubleClick", 0, objRes.LoadString(1595) & " " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A right click on the form, any panel or any label opens cmsActions at the click point,
    ''' relative to the control that was clicked.
    ''' </summary>
    Private Sub frmAgtWallboard_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseClick, Me.MouseClick, pnlWallboard.MouseClick, pnlStat8.MouseClick, pnlStat7.MouseClick, pnlStat6.MouseClick, pnlStat5.MouseClick, pnlStat4.MouseClick, pnlStat3.MouseClick, pnlStat2.MouseClick, pnlStat1.MouseClick, lblVal8.MouseClick, lblVal7.MouseClick, lblVal6.MouseClick, lblVal5.MouseClick, lblVal4.MouseClick, lblVal3.MouseClick, lblVal2.MouseClick, lblVal1.MouseClick, lblStat8.MouseClick, lblStat7.MouseClick, lblStat6.MouseClick, lblStat5.MouseClick, lblSTat4.MouseClick, lblStat3.MouseClick, lblStat2.MouseClick, lblStat1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            cmsActions.Show(CType(sender, Control), e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Any move snaps the form back under the owner's left edge. Top is placed under the first
    ''' visible window in this priority: the wallboard (only with bSplitStatFlag), the message
    ''' ticker, favorites, splits, and otherwise the owner itself. Child windows overlap by one
    ''' pixel and the owner by two.
    ''' </summary>
    Private Sub frmAgtWallboard_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        Try
            Me.Left = CType(Me.Owner, frmACDAgent).Location.X
            If CType(Me.Owner, frmACDAgent).mnuWallboard.Checked And CType(Me.Owner, frmACDAgent).bSplitStatFlag Then
                Me.Top = CType(Me.Owner, frmACDAgent).childFrmWB.Top + CType(Me.Owner, frmACDAgent).childFrmWB.Height - 1
            ElseIf CType(Me.Owner, frmACDAgent).mnuMessage.Checked Then
                Me.Top = CType(Me.Owner, frmACDAgent).childFrmMsgTicker.Top + CType(Me.Owner, frmACDAgent).childFrmMsgTicker.Height - 1
            ElseIf CType(Me.Owner, frmACDAgent).mnuFavorites.Checked Then
                Me.Top = CType(Me.Owner, frmACDAgent).childFrmFavList.Top + CType(Me.Owner, frmACDAgent).childFrmFavList.Height - 1
            ElseIf CType(Me.Owner, frmACDAgent).mnuSplits.Checked Then
                Me.Top = CType(Me.Owner, frmACDAgent).childFrmSplitList.Top + CType(Me.Owner, frmACDAgent).childFrmSplitList.Height - 1
            Else
                Me.Top = CType(Me.Owner, frmACDAgent).Location.Y + CType(Me.Owner, frmACDAgent).Height - 2
            End If
        Catch ex As Exception
            MsgBox("Error Opening Agent Stat Window!" & vbNewLine & ex.Message)
            If CType(Me.Owner, frmACDAgent).nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, objRes.LoadString(1604) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' With zero items selected, shows a warning, unchecks both owner menu entries for this window,
    ''' hides the form and copies the unchecked state into the owner's bAgtStat.
    ''' </summary>
    Private Sub frmAgtWallboard_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        If CType(Me.Owner, frmACDAgent).nAgtStatItems = 0 Then
            MsgBox("No Items Selected to be displayed in the Agent Stat window!", MsgBoxStyle.Exclamation)
            CType(Me.Owner, frmACDAgent).ToolStripMenuItem32.Checked = False
            CType(Me.Owner, frmACDAgent).mnuAgtStat.Checked = False
            Me.Hide()
            CType(Me.Owner, frmACDAgent).bAgtStat = CType(Me.Owner, frmACDAgent).mnuAgtStat.Checked
        End If
    End Sub

    ''' <summary>
    ''' Opens the owner's options dialog on its statistics tab, unless the dialog is already
    ''' visible. The dialog is shown before the tab is selected.
    ''' </summary>
    Private Sub mnuChoose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChoose.Click
        If Not CType(Me.Owner, frmACDAgent).dlgOpt Is Nothing Then
            If CType(CType(Me.Owner, frmACDAgent).dlgOpt, Form).Visible Then
                Exit Sub
            End If
        End If
        Try
            CType(Me.Owner, frmACDAgent).dlgOpt.Show()
            CType(CType(Me.Owner, frmACDAgent).dlgOpt, dlgOptions).vstType.SelectedTab = CType(CType(Me.Owner, frmACDAgent).dlgOpt, dlgOptions).TabStats
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1595) & vbNewLine & ex.Message)
            If CType(Me.Owner, frmACDAgent).nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "frmWallBoard::mnuChange_Click", 0, objRes.LoadString(1595) & " " & ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Hides rather than closes, so the form and its state remain for reuse, and unchecks both
    ''' owner menu entries before handing focus back to the owner.
    ''' </summary>
    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Hide()
        CType(Me.Owner, frmACDAgent).mnuAgtStat.Checked = False
        CType(Me.Owner, frmACDAgent).ToolStripMenuItem32.Checked = CType(Me.Owner, frmACDAgent).mnuAgtStat.Checked
        CType(Me.Owner, frmACDAgent).Focus()
    End Sub

    ''' <summary>
    ''' WM_CLOSE (&amp;H10) is swallowed unless bClosedByMain is set. It calls the owner's AppExit
    ''' only while the owner's Exit menu item is enabled. If that path throws, Exit Sub is skipped
    ''' and the message falls through to the base WndProc, so the form closes normally.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        Const WM_CLOSE As Integer = &H10

        Select Case m.Msg
            Case WM_CLOSE
                If Not bClosedByMain Then
                    Try
                        If (CType(Me.Owner, frmACDAgent).mnuExit.Enabled = True) Then
                            CType(Me.Owner, frmACDAgent).AppExit()
                        End If
                        Exit Sub
                    Catch ex As Exception
                    End Try
                End If
        End Select

        MyBase.WndProc(m)

    End Sub

    ''' <summary>
    ''' These menu handlers only forward to the matching owner method, so all call behaviour lives
    ''' in frmACDAgent.
    ''' </summary>
    Private Sub AgentWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgentWindowToolStripMenuItem2.Click
        CType(Me.Owner, frmACDAgent).AgentWindow()
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem1.Click
        CType(Me.Owner, frmACDAgent).OptionsWindow()
    End Sub

    Private Sub DialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DialToolStripMenuItem1.Click
        CType(Me.Owner, frmACDAgent).Dial()
    End Sub

    Private Sub AnswerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnswerToolStripMenuItem1.Click
        CType(Me.Owner, frmACDAgent).Answer()
    End Sub

    Private Sub RedialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedialToolStripMenuItem1.Click
        CType(Me.Owner, frmACDAgent).Redial()
    End Sub

    Private Sub DisconnectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisconnectToolStripMenuItem1.Click
        CType(Me.Owner, frmACDAgent).Disconnect()
    End Sub

    Private Sub HoldToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HoldToolStripMenuItem1.Click
        CType(Me.Owner, frmACDAgent).Hold()
    End Sub

    Private Sub TransferToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransferToolStripMenuItem1.Click
        CType(Me.Owner, frmACDAgent).Transfer()
    End Sub

    Private Sub ConferenceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConferenceToolStripMenuItem1.Click
        CType(Me.Owner, frmACDAgent).Conference()
    End Sub

    Private Sub RequestAssistanceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RequestAssistanceToolStripMenuItem1.Click
        CType(Me.Owner, frmACDAgent).Req_Assistance()
    End Sub

    Private Sub RecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecordToolStripMenuItem1.Click
        CType(Me.Owner, frmACDAgent).CallRec()
    End Sub

    ''' <summary>
    ''' DND and Auto Answer pass the clicked menu item as sender, so the owner receives the item
    ''' that raised the click.
    ''' </summary>
    Private Sub DNDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DNDToolStripMenuItem1.Click
        CType(Me.Owner, frmACDAgent).subDND(sender)
    End Sub

    Private Sub AutoAnswerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoAnswerToolStripMenuItem1.Click
        CType(Me.Owner, frmACDAgent).AutoAns(sender)
    End Sub

    Private Sub WrapupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WrapupToolStripMenuItem1.Click
        CType(Me.Owner, frmACDAgent).ToggleWrapup()
    End Sub

    ''' <summary>
    ''' Toggles the owner's caller information pop-up and keeps this menu's check mark and the
    ''' owner's matching menu check mark in step. It does nothing while the owner has no pop-up
    ''' instance.
    ''' </summary>
    Private Sub mnuCallerInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCallerInfo.Click
        If Not CType(Me.Owner, frmACDAgent).dlgScreenPop Is Nothing Then
            If Not CType(CType(Me.Owner, frmACDAgent).dlgScreenPop, dlgScreenPop).Visible Then
                CType(CType(Me.Owner, frmACDAgent).dlgScreenPop, dlgScreenPop).Show()
                mnuCallerInfo.Checked = True
                CType(Me.Owner, frmACDAgent).CallerInformationPopupToolStripMenuItem.Checked = True
            ElseIf CType(CType(Me.Owner, frmACDAgent).dlgScreenPop, dlgScreenPop).Visible Then
                CType(CType(Me.Owner, frmACDAgent).dlgScreenPop, dlgScreenPop).Hide()
                mnuCallerInfo.Checked = False
                CType(Me.Owner, frmACDAgent).CallerInformationPopupToolStripMenuItem.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any exception from the owner's OnExit is swallowed, so this menu click never raises an
    ''' error.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Try
            CType(Me.Owner, frmACDAgent).OnExit()
        Catch ex As Exception

        End Try
    End Sub
End Class
