' Lets the user manage the split-statistic and agent-statistic lists, plus several settings
' controls, in the options dialog. Its state lives on the owning frmACDAgent form as arrays of
' entries that each carry a Label and a used flag. The move, double-click and up/down handlers
' change those flags or swap entries in the owner's arrays. They then rebuild the used and
' available list boxes and write the used count back to the owner. Open wallboard child forms are
' then refreshed, and UpdateWBItems is called on the owner. When the dialog is shown, it sets
' control states from the login state and adds or removes tab pages to match the owner's flags;
' every handler casts Owner to frmACDAgent, so the dialog must be owned by one.
Option Strict Off
Option Explicit On

Partial Public Class dlgOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds both pairs of list boxes from the owner's current arrays, replacing whatever they
    ''' showed. Split statistics come from every entry of sttStatistics. Agent statistics come only
    ''' from positions 0 to 16, so sttAgtStats needs at least 17 entries.
    ''' </summary>
    Friend Sub LoadWB()
        Dim i As Integer

        lstUsed.Items.Clear()
        lstAvailable.Items.Clear()

        ' Items are added in array order, so the order of sttStatistics decides the order the user
        ' sees in each list.
        For i = 0 To CType(Owner, frmACDAgent).sttStatistics.Length - 1
            If CType(Owner, frmACDAgent).sttStatistics(i).Used = True Then
                lstUsed.Items.Add(CType(Owner, frmACDAgent).sttStatistics(i).Label)
            Else
                lstAvailable.Items.Add(CType(Owner, frmACDAgent).sttStatistics(i).Label)
            End If
        Next
        ' nWBItems ends up equal to the number of entries just placed in lstUsed, and it is set
        ' before the wallboard is told to update.
        CType(Owner, frmACDAgent).nWBItems = lstUsed.Items.Count()
        'update screen after making the changes
        If Not CType(Owner, frmACDAgent).childFrmWB Is Nothing Then
            ' A closed child form can still be referenced but is disposed, so the wallboard is
            ' only called while it is both assigned and still open.
            If Not CType(CType(Owner, frmACDAgent).childFrmWB, frmWallboard).IsDisposed Then
                CType(CType(Owner, frmACDAgent).childFrmWB, frmWallboard).UpdateSplits(0)
            End If
        End If

        lstUsed1.Items.Clear()
        lstAvailable1.Items.Clear()

        For i = 0 To 16
            ' Entries whose nItemIndex is 11 are left out of both agent lists. The move handlers
            ' below skip them the same way, so they never appear in or count toward either list.
            If CType(Owner, frmACDAgent).sttAgtStats(i).nItemIndex <> 11 Then

                If CType(Owner, frmACDAgent).sttAgtStats(i).Used = True Then
                    lstUsed1.Items.Add(CType(Owner, frmACDAgent).sttAgtStats(i).Label)
                Else
                    lstAvailable1.Items.Add(CType(Owner, frmACDAgent).sttAgtStats(i).Label)
                End If

            End If
        Next
        ' Same count rule as above, for the agent list: nAgtStatItems equals the number of items
        ' now in lstUsed1.
        CType(Owner, frmACDAgent).nAgtStatItems = lstUsed1.Items.Count()

        If Not CType(Owner, frmACDAgent).childFrmAgtStats Is Nothing Then
            If Not CType(CType(Owner, frmACDAgent).childFrmAgtStats, frmAgtWallboard).IsDisposed Then
                CType(CType(Owner, frmACDAgent).childFrmAgtStats, frmAgtWallboard).ShowItems()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Choosing the entry at index 2 shows the ID, password, ini and exe fields together with their
    ''' browse buttons. Any other choice, including no selection (-1), hides them all. Text already
    ''' typed into those fields is kept while they are hidden.
    ''' </summary>
    Private Sub cboSelectCIM_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSelectCIM.SelectedIndexChanged
        'change screen accordingly
        If cboSelectCIM.SelectedIndex = 2 Then
            LblGMSet.Visible = True
            LblID.Visible = True
            TextBoxID.Visible = True
            LblPW.Visible = True
            TextBoxPwd.Visible = True
            LblIni.Visible = True
            TextBoxIni.Visible = True
            LblExe.Visible = True
            TextBoxExe.Visible = True
            BtnBrowseExe.Visible = True
            BtnBrowseIni.Visible = True
        Else
            LblGMSet.Visible = False
            LblID.Visible = False
            TextBoxID.Visible = False
            LblPW.Visible = False
            TextBoxPwd.Visible = False
            LblIni.Visible = False
            TextBoxIni.Visible = False
            LblExe.Visible = False
            TextBoxExe.Visible = False
            BtnBrowseExe.Visible = False
            BtnBrowseIni.Visible = False
        End If
    End Sub

    Private Sub BtnBrowseIni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowseIni.Click
        ' The filter limits the dialog to .ini files, the title comes from string resource 1702,
        ' and browsing starts in the application's folder.
        OpenFileDialog1.Filter = "Ini File (*.ini)|*.ini"
        OpenFileDialog1.Title = objRes.LoadString(1702)
        ' OpenFileDialog1 is shared with the exe and wav browse buttons, so FileName is cleared to
        ' avoid showing the path picked by an earlier browse.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' Only a non-empty path replaces TextBoxIni; cancelling the dialog leaves the box as
            ' it was.
            If Not OpenFileDialog1.FileName() = "" Then
                TextBoxIni.Text = OpenFileDialog1.FileName()
            End If
        End If
    End Sub

    Private Sub BtnBrowseExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowseExe.Click
        ' Follows the same steps as the ini browser, but for .exe files and with title text from
        ' resource 1703; the result goes to TextBoxExe.
        OpenFileDialog1.Filter = "Execute File (*.exe)|*.exe"
        OpenFileDialog1.Title = objRes.LoadString(1703)
        OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
        OpenFileDialog1.FileName = ""

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            If Not OpenFileDialog1.FileName() = "" Then
                TextBoxExe.Text = OpenFileDialog1.FileName()
            End If
        End If
    End Sub

    Private Sub cboNAD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNAD.SelectedIndexChanged
        ' Only changes made while the combo is enabled set bNADChange. The visible-changed handler
        ' sets Enabled first and clears bNADChange afterwards, so a dialog opened with the combo
        ' disabled starts with bNADChange False.
        If cboNAD.Enabled Then
            bNADChange = True
        End If
    End Sub


    Private Sub dlgOptions_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Dim i As Integer

        ' All setup runs only when the dialog is being shown; the same event fires on hiding, and
        ' then nothing happens.
        If Me.Visible = True Then
            ' While logged out, the move and reorder buttons for both statistic pages are
            ' disabled. The double-click handlers check bLoggedIn on their own.
            If CType(Owner, frmACDAgent).bLoggedIn = True Then
                btnAllLeft.Enabled = True
                btnAllLeft1.Enabled = True
                btnRight.Enabled = True
                btnRight1.Enabled = True
                btnLeft.Enabled = True
                btnLeft1.Enabled = True
                btnUp.Enabled = True
                btnUp1.Enabled = True
                btnDown.Enabled = True
                btnDown1.Enabled = True

            Else
                btnAllLeft.Enabled = False
                btnAllLeft1.Enabled = False
                btnRight.Enabled = False
                btnRight1.Enabled = False
                btnLeft.Enabled = False
                btnLeft1.Enabled = False
                btnUp.Enabled = False
                btnUp1.Enabled = False
                btnDown.Enabled = False
                btnDown1.Enabled = False

            End If

            ' nOrgNAD captures the selection the dialog opened with, before the user can change
            ' it.
            nOrgNAD = cboNAD.SelectedIndex
            If CType(Owner, frmACDAgent).bLoggedIn Then
                ' When logged in, bNADEnable decides whether the combo can be used; when logged
                ' out it is always disabled.
                cboNAD.Enabled = bNADEnable
            Else
                cboNAD.Enabled = False
            End If

            If cboBreak.Items.Count <> 0 Then
                ' If the combo has items but none is selected, the last item is preselected; an
                ' empty combo is skipped.
                If cboBreak.SelectedIndex = -1 Then
                    cboBreak.SelectedIndex = cboBreak.Items.Count - 1
                End If
            End If

            ' Both change flags are reset each time the dialog is shown, so they only reflect
            ' edits made during the current visit.
            bNADChange = False
            bSIPChanged = False
            'only add Status tab if applicable
            If CType(Owner, frmACDAgent).bSplitStatFlag = False Then
                ' The split-status page is assumed to sit at index 2 when present. The removed
                ' page is stored back into tabSplitStat, so the same page object can be
                ' re-inserted at index 2 later.
                If vstType.TabPages.Contains(tabSplitStat) Then
                    tabSplitStat = vstType.TabPages(2)
                    vstType.TabPages.RemoveAt(2)
                End If
            Else
                If Not vstType.TabPages.Contains(tabSplitStat) Then
                    vstType.TabPages.Insert(2, tabSplitStat)
                End If
            End If

            'insert agent status if necessary
            If CType(Owner, frmACDAgent).bAgtStatFlag = False Then
                ' The agent-status page follows the split-status page. Its index is 3 when split
                ' status is shown and 2 otherwise, and a removed page is kept in tabAgtStat for
                ' re-insertion.
                If vstType.TabPages.Contains(tabAgtStat) Then
                    If CType(Owner, frmACDAgent).bSplitStatFlag = False Then
                        tabAgtStat = vstType.TabPages(2)
                        vstType.TabPages.RemoveAt(2)
                    Else
                        tabAgtStat = vstType.TabPages(3)
                        vstType.TabPages.RemoveAt(3)
                    End If
                End If
            Else 'we use agent status
                If Not vstType.TabPages.Contains(tabAgtStat) Then
                    ' The insert index uses the same rule as removal, so the agent page lands
                    ' directly after the split page when both are present.
                    If CType(Owner, frmACDAgent).bSplitStatFlag = False Then 'no split stat
                        vstType.TabPages.Insert(2, tabAgtStat)
                    Else 'have split and agent stat
                        vstType.TabPages.Insert(3, tabAgtStat)
                    End If
                End If
            End If
            ' The customer-information page is wanted when strUsePhoneBk is set and is not "N",
            ' and only if a tabCIM page object exists to insert.
            If Not strUsePhoneBk Is Nothing AndAlso strUsePhoneBk <> "N" AndAlso Not tabCIM Is Nothing Then 'look up customer information
                If Not vstType.TabPages.Contains(tabCIM) Then
                    'one of status exist
                    If CType(Owner, frmACDAgent).bSplitStatFlag Then
                        'both exist
                        If CType(Owner, frmACDAgent).bAgtStatFlag Then
                            ' The insert index counts the pages before it: 6 with both status
                            ' pages, 5 with exactly one, 4 with neither. For example, with both
                            ' flags set, split is at 2 and agent at 3, so the customer page goes
                            ' at 6. bCIM on the owner is set True on every branch that adds the
                            ' page.
                            vstType.TabPages.Insert(6, tabCIM)
                            CType(Owner, frmACDAgent).bCIM = True
                        Else
                            vstType.TabPages.Insert(5, tabCIM)
                            CType(Owner, frmACDAgent).bCIM = True
                        End If
                    Else 'no split stat
                        'agent stat exist
                        If CType(Owner, frmACDAgent).bAgtStatFlag Then
                            vstType.TabPages.Insert(5, tabCIM)
                            CType(Owner, frmACDAgent).bCIM = True
                        Else
                            vstType.TabPages.Insert(4, tabCIM)
                            CType(Owner, frmACDAgent).bCIM = True
                        End If
                    End If
                End If
            Else  'do not look up customer information
                ' Removal assumes the customer-information page is the last tab. The last page is
                ' taken back into tabCIM and removed, and bCIM is cleared.
                If Not tabCIM Is Nothing Then
                    ' If the page is not currently shown there is nothing to remove, and the
                    ' handler returns before touching bCIM.
                    If Not vstType.TabPages.Contains(tabCIM) Then Exit Sub
                    tabCIM = vstType.TabPages(vstType.TabPages.Count - 1)
                    vstType.TabPages.RemoveAt(vstType.TabPages.Count - 1)
                    CType(Owner, frmACDAgent).bCIM = False
                End If
            End If
        End If
    End Sub

    Private Sub txtDevice_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDevice.TextChanged
        ' Any non-blank text that IsNumeric rejects, such as "12a", triggers the warning. Blank or
        ' all-space text is accepted, so the box can be emptied while typing.
        If Not IsNumeric(CType(sender, TextBox).Text) And Trim(CType(sender, TextBox).Text) <> "" Then
            ' When IsPopVisible is true, the message box is shown system-modal so it appears on
            ' top of other windows.
            If Not CType(Owner, frmACDAgent).IsPopVisible Then
                MsgBox("You must enter a valid extension number!", MsgBoxStyle.Exclamation)
            Else
                MsgBox("You must enter a valid extension number!", MsgBoxStyle.SystemModal _
                    Or MsgBoxStyle.Critical Or MsgBoxStyle.Question)
            End If
            ' Resetting the text to the owner's strAgtDevChg raises TextChanged again. That second
            ' pass shows no message as long as strAgtDevChg is numeric or blank.
            CType(sender, TextBox).Text = CType(Owner, frmACDAgent).strAgtDevChg
        End If
    End Sub

    Private Sub btnRight1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight1.Click
        Dim i, j, k, m As Integer
        ' The limit is checked before anything moves. For example, 6 used plus 2 selected is 8 and
        ' allowed, while 6 plus 3 is 9 and rejected with no change.
        If lstAvailable1.SelectedItems.Count + lstUsed1.Items.Count() <= 8 Then
            'mark selected items as used
            For i = 0 To lstAvailable1.SelectedItems.Count - 1
                ' Only the first entry in positions 0 to 16 with a matching label is marked, so
                ' for each selected item exactly one entry becomes used.
                For j = 0 To 16
                    If CType(Owner, frmACDAgent).sttAgtStats(j).nItemIndex = 11 Then
                        Continue For
                    End If

                    If CType(Owner, frmACDAgent).sttAgtStats(j).Label = lstAvailable1.SelectedItems(i) Then
                        CType(Owner, frmACDAgent).sttAgtStats(j).Used = True
                        Exit For
                    End If
                Next j
            Next i
            'remove it from the available list
            For k = 0 To lstAvailable1.SelectedItems.Count - 1
                ' Removing an item also drops it from SelectedItems, so index 0 always refers to
                ' the next selected item. The loop bound is fixed when the loop starts, so it runs
                ' once for each originally selected item.
                lstAvailable1.Items.Remove(lstAvailable1.SelectedItems(0))
            Next k

            ' lstUsed1 is rebuilt from the whole array rather than appended to, so its order
            ' always follows sttAgtStats. Here each entry is tested by its blnUsed value.
            lstUsed1.Items.Clear()
            For m = 0 To CType(Owner, frmACDAgent).sttAgtStats.Length - 1
                If CType(Owner, frmACDAgent).sttAgtStats(m).nItemIndex <> 11 Then
                    If CType(Owner, frmACDAgent).sttAgtStats(m).blnUsed = True Then
                        lstUsed1.Items.Add(CType(Owner, frmACDAgent).sttAgtStats(m).Label)
                    End If
                End If
            Next m

            ' Once the list is final, the owner's count, the agent wallboard and UpdateWBItems are
            ' updated, in that order.
            CType(Owner, frmACDAgent).nAgtStatItems = lstUsed1.Items.Count()
            If Not CType(Owner, frmACDAgent).childFrmAgtStats Is Nothing Then
                If Not CType(CType(Owner, frmACDAgent).childFrmAgtStats, frmAgtWallboard).IsDisposed Then
                    CType(CType(Owner, frmACDAgent).childFrmAgtStats, frmAgtWallboard).ShowItems()
                End If
            End If

            CType(Owner, frmACDAgent).UpdateWBItems()
        Else
            ' The warning uses the same two message-box styles as the extension check, depending
            ' on IsPopVisible.
            If Not CType(Owner, frmACDAgent).IsPopVisible Then
                MsgBox("Maximum No. of Agent Stat items " _
                        + "in the Agent Stat view is 8!", MsgBoxStyle.Exclamation)
            Else
                MsgBox("Maximum No. of Agent Stat items " _
                        + "in the Agent Stat view is 8!", MsgBoxStyle.SystemModal _
                    Or MsgBoxStyle.Critical Or MsgBoxStyle.Question)
            End If
        End If

    End Sub

    Private Sub btnAllRight1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllRight1.Click
        Dim i As Integer

        ' Every entry in positions 0 to 16 is marked used, except those whose nItemIndex is 11.
        ' UpdateAgtStat is called only after all flags are set.
        For i = 0 To 16
            If CType(Owner, frmACDAgent).sttAgtStats(i).nItemIndex = 11 Then
                Continue For
            End If
            CType(Owner, frmACDAgent).sttAgtStats(i).Used = True
        Next

        UpdateAgtStat()

    End Sub

    Private Sub btnAllLeft1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllLeft1.Click
        Dim i As Integer

        ' Clears the used flag on the same set of entries the all-right button marks, then calls
        ' UpdateAgtStat.
        For i = 0 To 16
            If CType(Owner, frmACDAgent).sttAgtStats(i).nItemIndex = 11 Then
                Continue For
            End If
            CType(Owner, frmACDAgent).sttAgtStats(i).Used = False

        Next
        UpdateAgtStat()
    End Sub

    Private Sub btnLeft1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft1.Click
        Dim i, j As Integer

        For i = 0 To lstUsed1.SelectedItems.Count - 1
            For j = 0 To 16
                If CType(Owner, frmACDAgent).sttAgtStats(j).nItemIndex = 11 Then
                    Continue For
                End If

                ' There is no Exit For here, so every entry whose label matches a selected item is
                ' cleared, not just the first.
                If CType(Owner, frmACDAgent).sttAgtStats(j).Label = lstUsed1.SelectedItems(i) Then
                    CType(Owner, frmACDAgent).sttAgtStats(j).Used = False
                End If
            Next j
        Next i
        UpdateAgtStat()

    End Sub

    Private Sub btnUp1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp1.Click
        Dim selectedIndex As Integer
        Dim i As Integer
        Dim curItem, index1, index2 As Integer
        Dim temp As AlroLioAgentStat

        ' Both indexes start at Length + 1, past the last valid position, until the search below
        ' finds the two labels.
        index1 = CType(Owner, frmACDAgent).sttAgtStats.Length + 1
        index2 = CType(Owner, frmACDAgent).sttAgtStats.Length + 1
        'through object swapping, the index will not be correct
        'therefore, should be recalculated each time!
        If (lstUsed1.SelectedItems.Count = 1) Then
            ' Only a single selection is moved, and the top item cannot move higher.
            If lstUsed1.SelectedIndex = 0 Then Exit Sub
            selectedIndex = lstUsed1.SelectedIndex
            ' The search covers the whole array, including entries whose nItemIndex is 11. Because
            ' of ElseIf, the entry matching the selected label is never also taken as the item
            ' above.
            For i = 0 To CType(Owner, frmACDAgent).sttAgtStats.Length - 1
                If CType(Owner, frmACDAgent).sttAgtStats(i).Label = lstUsed1.SelectedItem Then
                    index1 = i
                ElseIf CType(Owner, frmACDAgent).sttAgtStats(i).Label = lstUsed1.Items(lstUsed1.SelectedIndex - 1) Then
                    index2 = i
                End If
            Next i
            ' Swapping the two array entries is what moves the item, because the used list follows
            ' array order. For example, with list A, B, C and B selected at 1, A at array position
            ' 4 and B at 9: after the swap B is at 4 and A at 9, the list becomes B, A, C, and the
            ' selection moves to 0.
            temp = CType(Owner, frmACDAgent).sttAgtStats(index2)
            CType(Owner, frmACDAgent).sttAgtStats(index2) = CType(Owner, frmACDAgent).sttAgtStats(index1)
            CType(Owner, frmACDAgent).sttAgtStats(index1) = temp
            UpdateAgtStat()
            ' The selection is set after UpdateAgtStat runs, one place above where it was.
            lstUsed1.SelectedIndex = selectedIndex - 1
        End If
    End Sub

    Private Sub btnDown1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown1.Click
        Dim selectedIndex As Integer
        Dim i As Integer
        Dim curItem, index1, index2 As Integer
        Dim temp As AlroLioAgentStat
        index1 = CType(Owner, frmACDAgent).sttAgtStats.Length + 1
        index2 = CType(Owner, frmACDAgent).sttAgtStats.Length + 1
        If (lstUsed1.SelectedItems.Count = 1) Then
            ' Mirrors btnUp1_Click: only a single selection is handled, and the bottom item cannot
            ' move lower.
            If lstUsed1.SelectedIndex = lstUsed1.Items.Count - 1 Then Exit Sub
            selectedIndex = lstUsed1.SelectedIndex
            ' index2 here is the item below the selection, found with the same ElseIf search over
            ' the whole array.
            For i = 0 To CType(Owner, frmACDAgent).sttAgtStats.Length - 1
                If CType(Owner, frmACDAgent).sttAgtStats(i).Label = lstUsed1.SelectedItem Then
                    index1 = i
                ElseIf CType(Owner, frmACDAgent).sttAgtStats(i).Label = lstUsed1.Items(lstUsed1.SelectedIndex + 1) Then
                    index2 = i
                End If
            Next i
            ' Swapping array positions moves the selected label one place down in the rebuilt
            ' list. For example, B, A, C with B at 0 becomes A, B, C.
            temp = CType(Owner, frmACDAgent).sttAgtStats(index2)
            CType(Owner, frmACDAgent).sttAgtStats(index2) = CType(Owner, frmACDAgent).sttAgtStats(index1)
            CType(Owner, frmACDAgent).sttAgtStats(index1) = temp
            UpdateAgtStat()

            ' Re-selects the moved item at its new position, one place below where it was.
            lstUsed1.SelectedIndex = selectedIndex + 1
        End If

    End Sub

    Private Sub lstAvailable1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAvailable1.DoubleClick
        Dim i, j, k, m As Integer
        ' Runs the same steps as btnRight1_Click, but only while logged in and only when at least
        ' one item is selected.
        If CType(Owner, frmACDAgent).bLoggedIn = True Then
            If lstAvailable1.SelectedItems.Count > 0 Then
                ' Uses the same limit of 8 as the move button: the current used count plus the
                ' selection must not exceed 8.
                If lstAvailable1.SelectedItems.Count + lstUsed1.Items.Count() <= 8 Then
                    'mark selected items as used
                    For i = 0 To lstAvailable1.SelectedItems.Count - 1
                        For j = 0 To 16
                            If CType(Owner, frmACDAgent).sttAgtStats(j).nItemIndex = 11 Then
                                Continue For
                            End If

                            If CType(Owner, frmACDAgent).sttAgtStats(j).Label = lstAvailable1.SelectedItems(i) Then
                                CType(Owner, frmACDAgent).sttAgtStats(j).Used = True
                                Exit For
                            End If
                        Next j
                    Next i
                    'remove it from the available list
                    For k = 0 To lstAvailable1.SelectedItems.Count - 1
                        ' Always removes index 0, because each removal shifts the remaining
                        ' selected items down.
                        lstAvailable1.Items.Remove(lstAvailable1.SelectedItems(0))

                    Next k

                    ' Rebuilding from the array keeps lstUsed1 in sttAgtStats order and leaves out
                    ' entries whose nItemIndex is 11.
                    lstUsed1.Items.Clear()
                    For m = 0 To CType(Owner, frmACDAgent).sttAgtStats.Length - 1
                        If CType(Owner, frmACDAgent).sttAgtStats(m).nItemIndex <> 11 Then
                            If CType(Owner, frmACDAgent).sttAgtStats(m).blnUsed = True Then
                                lstUsed1.Items.Add(CType(Owner, frmACDAgent).sttAgtStats(m).Label)
                            End If
                        End If

                    Next m

                    ' Refreshes the owner's count and the open agent wallboard, then calls
                    ' UpdateWBItems, matching btnRight1_Click.
                    CType(Owner, frmACDAgent).nAgtStatItems = lstUsed1.Items.Count()
                    If Not CType(Owner, frmACDAgent).childFrmAgtStats Is Nothing Then
                        If Not CType(CType(Owner, frmACDAgent).childFrmAgtStats, frmAgtWallboard).IsDisposed Then
                            CType(CType(Owner, frmACDAgent).childFrmAgtStats, frmAgtWallboard).ShowItems()
                        End If
                    End If


                    CType(Owner, frmACDAgent).UpdateWBItems()
                Else
                    ' Shows the same over-limit warning as the move button.
                    If Not CType(Owner, frmACDAgent).IsPopVisible Then
                        MsgBox("Maximum No. of Agent Stat items " _
                                + "in the Agent Stat view is 8!", MsgBoxStyle.Exclamation)
                    Else
                        MsgBox("Maximum No. of Agent Stat items " _
                                + "in the Agent Stat view is 8!", MsgBoxStyle.SystemModal _
                            Or MsgBoxStyle.Critical Or MsgBoxStyle.Question)
                    End If
                End If

            End If
        End If

    End Sub

    Private Sub lstAvailable_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAvailable.DoubleClick
        Dim i, j, k, m As Integer
        If CType(Owner, frmACDAgent).bLoggedIn = True Then
            If CType(Owner, frmACDAgent).bLoggedIn = True Then
                If lstAvailable.SelectedItems.Count > 0 Then
                    ' Split statistics are capped at 7 used. The first check rejects a list that
                    ' is already full; the second rejects a selection that would overflow it, such
                    ' as 5 used plus 3 selected making 8. Both paths show the same warning.
                    If lstUsed.Items.Count < 7 Then
                        If lstUsed.Items.Count + lstAvailable.SelectedItems.Count <= 7 Then
                            'mark selected items as used
                            For i = 0 To lstAvailable.SelectedItems.Count - 1
                                ' The whole sttStatistics array is searched, and only the first
                                ' entry with a matching label is marked used.
                                For j = 0 To CType(Owner, frmACDAgent).sttStatistics.Length - 1
                                    If CType(Owner, frmACDAgent).sttStatistics(j).Label = lstAvailable.SelectedItems(i) Then
                                        CType(Owner, frmACDAgent).sttStatistics(j).Used = True
                                        Exit For
                                    End If

                                Next j
                            Next i
                            'remove it from the available list
                            For k = 0 To lstAvailable.SelectedItems.Count - 1
                                ' Always removes index 0, because each removal shifts the
                                ' remaining selected items down.
                                lstAvailable.Items.Remove(lstAvailable.SelectedItems(0))
                            Next k

                            ' lstUsed is rebuilt from the Used flags in array order, so newly used
                            ' items appear in their array position rather than at the end.
                            lstUsed.Items.Clear()
                            For m = 0 To CType(Owner, frmACDAgent).sttStatistics.Length - 1
                                If CType(Owner, frmACDAgent).sttStatistics(m).Used = True Then
                                    lstUsed.Items.Add(CType(Owner, frmACDAgent).sttStatistics(m).Label)
                                End If
                            Next m

                            ' nWBItems matches the rebuilt list. UpdateSplits(0) is called on the
                            ' wallboard only while it is open, then UpdateWBItems on the owner.
                            CType(Owner, frmACDAgent).nWBItems = lstUsed.Items.Count()
                            If Not CType(Owner, frmACDAgent).childFrmWB Is Nothing Then
                                If Not CType(CType(Owner, frmACDAgent).childFrmWB, frmWallboard).IsDisposed Then
                                    CType(CType(Owner, frmACDAgent).childFrmWB, frmWallboard).UpdateSplits(0)
                                End If
                            End If


                            CType(Owner, frmACDAgent).UpdateWBItems()
                        Else
                            If Not CType(Owner, frmACDAgent).IsPopVisible Then
                                MsgBox("Maximum No. of Split Stat items " _
                                        + "in the Split Stat view is 7!", MsgBoxStyle.Exclamation)
                            Else
                                MsgBox("Maximum No. of Split Stat items " _
                                        + "in the Split Stat view is 7!", MsgBoxStyle.SystemModal _
                                    Or MsgBoxStyle.Critical Or MsgBoxStyle.Question)
                            End If
                        End If
                    Else
                        If Not CType(Owner, frmACDAgent).IsPopVisible Then
                            MsgBox("Maximum No. of Split Stat items " _
                                    + "in the Split Stat view is 7!", MsgBoxStyle.Exclamation)
                        Else
                            MsgBox("Maximum No. of Split Stat items " _
                                    + "in the Split Stat view is 7!", MsgBoxStyle.SystemModal _
                                Or MsgBoxStyle.Critical Or MsgBoxStyle.Question)
                        End If
                    End If

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking clears the Used flag of every split statistic whose label matches a selected
    ''' item, then calls UpdateWBoard. Nothing happens when logged out or when nothing is selected.
    ''' </summary>
    Private Sub lstUsed_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstUsed.DoubleClick
        Dim i, j As Integer
        If CType(Owner, frmACDAgent).bLoggedIn = True Then
            If lstUsed.SelectedItems.Count > 0 Then
                For i = 0 To lstUsed.SelectedItems.Count - 1
                    For j = 0 To CType(Owner, frmACDAgent).sttStatistics.Length - 1
                        If CType(Owner, frmACDAgent).sttStatistics(j).Label = lstUsed.SelectedItems(i) Then
                            CType(Owner, frmACDAgent).sttStatistics(j).Used = False
                        End If
                    Next j
                Next i

                'update screen after making the changes
                UpdateWBoard()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same steps for agent statistics: entries with nItemIndex 11 are skipped, every
    ''' label match is cleared, and UpdateAgtStat then runs. Nothing happens when logged out or with
    ''' no selection.
    ''' </summary>
    Private Sub lstUsed1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstUsed1.DoubleClick
        Dim i, j As Integer
        If CType(Owner, frmACDAgent).bLoggedIn = True Then
            If lstUsed1.SelectedItems.Count > 0 Then
                For i = 0 To lstUsed1.SelectedItems.Count - 1
                    For j = 0 To 16
                        If CType(Owner, frmACDAgent).sttAgtStats(j).nItemIndex = 11 Then
                            Continue For
                        End If

                        If CType(Owner, frmACDAgent).sttAgtStats(j).Label = lstUsed1.SelectedItems(i) Then
                            CType(Owner, frmACDAgent).sttAgtStats(j).Used = False
                        End If
                    Next j
                Next i

                'update screen after making the changes
                UpdateAgtStat()
            End If
        End If


    End Sub

    Private Sub btnBrowseWav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseWav.Click
        ' Browses for .wav files, reusing title resource 1703 from the exe browser; a non-empty
        ' chosen path goes into TextBoxWav.
        OpenFileDialog1.Filter = "Wav File (*.wav)|*.wav"
        OpenFileDialog1.Title = objRes.LoadString(1703)
        OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
        OpenFileDialog1.FileName = ""

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            If Not OpenFileDialog1.FileName() = "" Then
                TextBoxWav.Text = OpenFileDialog1.FileName()
            End If
        End If
    End Sub

End Class
