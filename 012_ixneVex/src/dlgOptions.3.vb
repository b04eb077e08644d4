' Handles the options dialog's actions that change state held by the owning frmACDAgent form:
' moving a used statistic up or down, loading a hotkey row into the edit controls, and assigning a
' new hotkey. A move swaps two entries in the owner's sttStatistics and the same two positions in
' every split's Values array, which keeps each statistic paired with its values by index, then
' calls UpdateWBoard. Clicking a grid row fills lblAction, the modifier check boxes and cboKey,
' and btnAssign_Click reads those same controls. A row must therefore be clicked before assigning.
' An assignment updates the shortcut array and the hotkey table and saves the table to XML. The
' key is registered with the owner and its child forms only if that save succeeds.
Imports System.Windows.Forms
Imports System.Xml
Partial Public Class dlgOptions
    Inherits System.Windows.Forms.Form

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        'Validate only one item is selected and it is not the first item in the list
        If lstUsed.SelectedItems.Count = 1 And lstUsed.SelectedIndex <> 0 Then
            Dim intTopIndex As Integer = lstUsed.SelectedIndex

            'Get the values of the item to be moved up and the item that is currently the position above it
            Dim intRight As Integer = ((CType(Owner, frmACDAgent).sttStatistics.Length) + 1)
            Dim intLeft As Integer = ((CType(Owner, frmACDAgent).sttStatistics.Length) + 1)
            For x As Integer = 0 To (CType(Owner, frmACDAgent).sttStatistics.Length) - 1 Step 1
                ' For list [A, B, C] with B selected, intRight becomes B's position in
                ' sttStatistics and intLeft becomes A's. These positions need not match the list
                ' positions.
                If CType(Owner, frmACDAgent).sttStatistics(x).Label = lstUsed.SelectedItem Then
                    intRight = x
                ElseIf CType(Owner, frmACDAgent).sttStatistics(x).Label = lstUsed.Items(lstUsed.SelectedIndex - 1) Then
                    intLeft = x
                End If
            Next

            'Perform the swap for ALL data then refresh the split lists
            Dim sttTemp As AlroLioStat = CType(Owner, frmACDAgent).sttStatistics(intLeft)
            Dim strTemp As String
            ' The temporary copy taken just above lets the two entries trade places without losing
            ' one.
            CType(Owner, frmACDAgent).sttStatistics(intLeft) = CType(Owner, frmACDAgent).sttStatistics(intRight)
            CType(Owner, frmACDAgent).sttStatistics(intRight) = sttTemp

            ' Each non-Nothing split stores its values in sttStatistics order, so the same two
            ' positions are swapped to keep the values paired with their statistics.
            For i As Integer = 0 To CType(Owner, frmACDAgent).strSplitStats.Length - 1 Step 1
                'Split stats
                If Not CType(Owner, frmACDAgent).strSplitStats(i) Is Nothing Then
                    strTemp = CType(Owner, frmACDAgent).strSplitStats(i).Values(intLeft)
                    CType(Owner, frmACDAgent).strSplitStats(i).Values(intLeft) = CType(Owner, frmACDAgent).strSplitStats(i).Values(intRight)
                    CType(Owner, frmACDAgent).strSplitStats(i).Values(intRight) = strTemp
                End If
            Next

            'Update wallboard and set the selected index to the one above the old selected index
            UpdateWBoard()
            ' The selection follows the moved item to its new place, one row higher.
            lstUsed.SelectedIndex = intTopIndex - 1
        End If
    End Sub

    ''' <summary>
    ''' Mirrors btnUp_Click, except that intLeft is found from the item below the selection.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        'Validate only one item is selected and it is not the last item in the list
        If lstUsed.SelectedItems.Count = 1 And lstUsed.SelectedIndex <> lstUsed.Items.Count - 1 Then
            Dim intTopIndex As Integer = lstUsed.SelectedIndex

            'Get the values of the item to be moved down and the item that is currently the position below it
            Dim intLeft As Integer = ((CType(Owner, frmACDAgent).sttStatistics.Length) + 1)
            Dim intRight As Integer = ((CType(Owner, frmACDAgent).sttStatistics.Length) + 1)
            For x As Integer = 0 To (CType(Owner, frmACDAgent).sttStatistics.Length) - 1 Step 1
                If CType(Owner, frmACDAgent).sttStatistics(x).Label = lstUsed.SelectedItem Then
                    intRight = x
                ElseIf CType(Owner, frmACDAgent).sttStatistics(x).Label = lstUsed.Items(lstUsed.SelectedIndex + 1) Then
                    intLeft = x
                End If
            Next

            'Perform the swap for ALL data then refresh the split lists
            Dim sttTemp As AlroLioStat = CType(Owner, frmACDAgent).sttStatistics(intLeft)
            Dim strTemp As String
            CType(Owner, frmACDAgent).sttStatistics(intLeft) = CType(Owner, frmACDAgent).sttStatistics(intRight)
            CType(Owner, frmACDAgent).sttStatistics(intRight) = sttTemp

            For i As Integer = 0 To CType(Owner, frmACDAgent).strSplitStats.Length - 1 Step 1
                'Split stats
                If Not CType(Owner, frmACDAgent).strSplitStats(i) Is Nothing Then
                    strTemp = CType(Owner, frmACDAgent).strSplitStats(i).Values(intLeft)
                    CType(Owner, frmACDAgent).strSplitStats(i).Values(intLeft) = CType(Owner, frmACDAgent).strSplitStats(i).Values(intRight)
                    CType(Owner, frmACDAgent).strSplitStats(i).Values(intRight) = strTemp
                End If
            Next

            'Update wallboard and set the selected index to the one below the old selected index
            UpdateWBoard()
            ' The selection follows the moved item one row down.
            lstUsed.SelectedIndex = intTopIndex + 1
        End If
    End Sub

    Private Sub dgvHotkeys_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
            Handles dgvHotkeys.CellClick
        ' A RowIndex of -1 means the header row was clicked, so there is nothing to load.
        If e.RowIndex > -1 Then
            Dim intMod As Integer = 0
            Dim mCodes As Keys

            ' Column 0 holds the action name, which btnAssign_Click later uses to find the
            ' matching shortcut.
            lblAction.Text = CStr(dgvHotkeys.Rows(e.RowIndex).Cells(0).Value)
            Dim cnvKeys As System.Windows.Forms.KeysConverter = New System.Windows.Forms.KeysConverter()
            ' An action with no hotkey has an empty cell, which the converter does not take.
            If Trim(CStr(dgvHotkeys.Rows(e.RowIndex).Cells(1).Value)) <> "" Then
                ' The converter parses text such as "Ctrl+A" into one Keys value that combines the
                ' modifier flags with the key code.
                mCodes = cnvKeys.ConvertFromString(CStr(dgvHotkeys.Rows(e.RowIndex).Cells(1).Value))
            End If

            btnAssign.Enabled = True
            ' When the hotkey cell is empty, mCodes stays 0 (Keys.None), so Remove is enabled only
            ' for an action that already has a hotkey.
            If (CInt(mCodes) <> 0) Then
                btnRemove.Enabled = True
            Else
                btnRemove.Enabled = False
            End If
            If (mCodes And Keys.Control) <> 0 Then
                chkCtrl.Checked = True
                ' Each modifier found is added to intMod so that it can be stripped from the full
                ' code below.
                intMod += Keys.Control
            Else
                chkCtrl.Checked = False
            End If
            If (mCodes And Keys.Alt) <> 0 Then
                chkAlt.Checked = True
                intMod += Keys.Alt
            Else
                chkAlt.Checked = False
            End If
            If (mCodes And Keys.Shift) <> 0 Then
                chkShift.Checked = True
                intMod += Keys.Shift
            Else
                chkShift.Checked = False
            End If

            ' Subtracting the modifier flags leaves the bare key code. For example, Ctrl+A is
            ' Keys.Control (131072) plus Keys.A (65), so 131137 − 131072 = 65, and Chr turns that
            ' into "A".
            cboKey.Text = Chr(CInt(mCodes) - intMod)
        End If
    End Sub

    Private Sub btnAssign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnAssign.Click
        ' The hotkey text is built in the order Ctrl, Alt, Shift, then the key.
        Dim strHotKey As String = ""
        Dim intMods As Integer = 0
        If chkCtrl.Checked = True Then
            strHotKey &= "Ctrl+"
            intMods = Keys.Control
        End If
        If chkAlt.Checked = True Then
            strHotKey &= "Alt+"
            intMods += Keys.Alt
        End If
        ' The check runs before Shift is added, so the combination needs Ctrl or Alt plus a key.
        ' Shift with a key alone is rejected.
        If strHotKey.Trim() = String.Empty Or cboKey.Text.Trim() = String.Empty Then
            MessageBox.Show(objRes.LoadString(1682))
            Return
        End If
        If chkShift.Checked = True Then
            strHotKey &= "Shift+"
            intMods += Keys.Shift
        End If
        strHotKey &= cboKey.Text
        ' A combination that is already in use is refused before anything is changed.
        If IsHotKeyInUse(strHotKey) Then
            MessageBox.Show(strHotKey & " " & objRes.LoadString(1683))
            Exit Sub
        End If

        Dim intCounter As Integer
        Dim strEntry As String
        For intCounter = 0 To CType(Owner, frmACDAgent).hkyShortcuts.Length - 1 Step 1
            ' The same index selects both the hkyShortcuts entry and the dtHotKeys row, so the two
            ' collections must stay in the same order.
            If CType(Owner, frmACDAgent).hkyShortcuts(intCounter).Action = lblAction.Text Then
                ' The previous hotkey is kept so that both the array and the table can be restored
                ' if the save fails.
                strEntry = CType(Owner, frmACDAgent).hkyShortcuts(intCounter).Hotkey
                CType(Owner, frmACDAgent).hkyShortcuts(intCounter).Hotkey = strHotKey
                CType(Owner, frmACDAgent).dtHotKeys.Rows(intCounter).Item(1) = strHotKey
                CType(Owner, frmACDAgent).dtHotKeys.AcceptChanges()
                Try
                    ' The table is written with its schema. Each of the three handlers below
                    ' reports the error, logs it when nLogLevel is above 0, and restores the old
                    ' hotkey in both places.
                    CType(Owner, frmACDAgent).dtHotKeys.WriteXml(CType(Owner, _
                     frmACDAgent).strxmlFilePath, XmlWriteMode.WriteSchema)
                Catch oEx As DataException
                    MessageBox.Show(objRes.LoadString(1684) & vbCrLf & " " _
                    & objRes.LoadString(1669) & oEx.Message)
                    If CType(Owner, frmACDAgent).nLogLevel > 0 Then
                        Call Log(5, 1, "ERR", "", "", "dlgOptions::btnAssign", 0, objRes.LoadString(1684) & " " _
                        & objRes.LoadString(1669) & oEx.Message)
                    End If
                    CType(Owner, frmACDAgent).hkyShortcuts(intCounter).Hotkey = strEntry
                    CType(Owner, frmACDAgent).dtHotKeys.Rows(intCounter).Item(1) = strEntry
                    CType(Owner, frmACDAgent).dtHotKeys.AcceptChanges()
                Catch oEx As XmlException
                    MessageBox.Show(objRes.LoadString(1684) & vbCrLf & " " _
                    & objRes.LoadString(1669) & oEx.Message)
                    If CType(Owner, frmACDAgent).nLogLevel > 0 Then
                        Call Log(5, 1, "ERR", "", "", "dlgOptions::btnAssign", 0, objRes.LoadString(1684) & " " _
                        & objRes.LoadString(1669) & oEx.Message)
                    End If
                    CType(Owner, frmACDAgent).hkyShortcuts(intCounter).Hotkey = strEntry
                    CType(Owner, frmACDAgent).dtHotKeys.Rows(intCounter).Item(1) = strEntry
                    CType(Owner, frmACDAgent).dtHotKeys.AcceptChanges()
                Catch ex As Exception
                    MessageBox.Show(objRes.LoadString(1684) & vbCrLf & " " _
                    & objRes.LoadString(1669) & ex.Message)
                    If CType(Owner, frmACDAgent).nLogLevel > 0 Then
                        Call Log(5, 1, "ERR", "", "", "dlgOptions::btnAssign", 0, objRes.LoadString(1684) & " " _
                        & objRes.LoadString(1669) & ex.Message)
                    End If
                    CType(Owner, frmACDAgent).hkyShortcuts(intCounter).Hotkey = strEntry
                    CType(Owner, frmACDAgent).dtHotKeys.Rows(intCounter).Item(1) = strEntry
                    CType(Owner, frmACDAgent).dtHotKeys.AcceptChanges()
                End Try
                ' A restored hotkey means the save failed, so the loop ends without registering
                ' the new key anywhere.
                If CType(Owner, frmACDAgent).hkyShortcuts(intCounter).Hotkey <> strHotKey Then Exit For
                ' The owner always receives the new key. The child forms receive it only while
                ' logged in, and only those that exist and are loaded.
                CType(Owner, frmACDAgent).AssignHotKey(lblAction.Text, strHotKey)
                If CType(Owner, frmACDAgent).bLoggedIn = True Then
                    If Not CType(Owner, frmACDAgent).childFrmAgtStats Is Nothing Then
                        If CType(CType(Owner, frmACDAgent).childFrmAgtStats, frmAgtWallboard).blnLoad Then
                            CType(CType(Owner, frmACDAgent).childFrmAgtStats, _
                            frmAgtWallboard).AssignHotKey(lblAction.Text, strHotKey)
                        End If
                    End If
                    If Not CType(Owner, frmACDAgent).childFrmFavList Is Nothing Then
                        If Not CType(Owner, frmACDAgent).childFrmFavList Is Nothing Then
                            CType(CType(Owner, frmACDAgent).childFrmFavList, _
                            frmFavoritesList).AssignHotKey(lblAction.Text, strHotKey)
                        End If
                    End If
                    If Not CType(Owner, frmACDAgent).childFrmMsgTicker Is Nothing Then
                        If CType(CType(Owner, frmACDAgent).childFrmMsgTicker, frmMessage).blnLoad Then
                            CType(CType(Owner, frmACDAgent).childFrmMsgTicker, _
                            frmMessage).AssignHotKey(lblAction.Text, strHotKey)
                        End If
                    End If
                    If Not CType(Owner, frmACDAgent).childFrmSplitList Is Nothing Then
                        If CType(CType(Owner, frmACDAgent).childFrmSplitList, frmSplitList).blnLoad Then
                            CType(CType(Owner, frmACDAgent).childFrmSplitList, _
                            frmSplitList).AssignHotKey(lblAction.Text, strHotKey)
                        End If
                    End If
                    If Not CType(Owner, frmACDAgent).childFrmWB Is Nothing Then
                        If CType(CType(Owner, frmACDAgent).childFrmWB, frmWallboard).blnLoad Then
                            CType(CType(Owner, frmACDAgent).childFrmWB, _
                            frmWallboard).AssignHotKey(lblAction.Text, strHotKey)
                        End If
                    End If
                End If
                ' The action now has a hotkey, so Remove becomes usable. Exit For stops at the
                ' first matching action.
                btnRemove.Enabled = True
                Exit For
            End If
        Next intCounter
        ' The grid is repainted after the hotkey table has changed.
        dgvHotkeys.Refresh()
    End Sub

End Class
