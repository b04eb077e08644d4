' Builds and lays out a wallboard strip that shows per-split statistic values in a grid of up to
' eight split rows by seven statistic columns, and keeps that strip docked beneath its owner
' window. ShowSplits is the main path: it sizes the form to the split count, fills and hides split
' labels, pages through the owner's displayed-statistic indexes seven at a time, copies each
' split's values into the grid, and then pulls the agent statistics child form up under this one.
' Every method casts Owner to frmACDAgent and reads its statistics, split data, menus and child
' forms, so the form must be shown with such an owner. The Move handler re-docks the form, and
' InitCompText, LoadToolTips and loadHotkeys set up menu text, tooltip behaviour and the shortcut
' list from the owner's hotkey table.
Option Explicit On

Partial Public Class frmWallboard
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Subs"

    ''' <summary>
    ''' Returns True after a full redraw and False if any step throws; failures show no message. The
    ''' optional Integer parameters default to Nothing, which is 0, so calling with no arguments
    ''' shows page 0.
    ''' </summary>
    Friend Function ShowSplits(Optional ByVal intSplit As Integer = Nothing, Optional ByVal intPage As Integer = Nothing) As Boolean

        Dim intIndex As Integer
        Dim intStatIndex As Integer
        Dim intSplitCheck As Integer
        Dim intLabelIndex As Integer
        Dim blnDisplaySplit As Boolean
        Dim intSubIndex As Integer

        Try

            ' The stored page picks which slice of intDisplayed the seven columns show further
            ' down.
            intCurrentSplit = intSplit
            intCurrentPage = intPage

            ' Each extra split adds 29 pixels to the form and the panel, and the panel stays 22
            ' pixels shorter than the form. For example, 3 splits give 98 + 2 * 29 = 156 for the
            ' form and 134 for the panel. With zero or more than eight splits the size and banner
            ' are left as they were.
            If strSplits.Length = 1 Then
                Me.Height = 98
                Me.BackgroundImage = My.Resources.Wallboard_Banner1
                pnlWallboard.Height = 76
            ElseIf strSplits.Length = 2 Then
                Me.Height = 127
                Me.BackgroundImage = My.Resources.Wallboard_Banner2
                pnlWallboard.Height = 105
            ElseIf strSplits.Length = 3 Then
                Me.Height = 156
                Me.BackgroundImage = My.Resources.Wallboard_Banner3
                pnlWallboard.Height = 134
            ElseIf strSplits.Length = 4 Then
                Me.Height = 185
                Me.BackgroundImage = My.Resources.Wallboard_Banner4
                pnlWallboard.Height = 163
            ElseIf strSplits.Length = 5 Then
                Me.Height = 214
                Me.BackgroundImage = My.Resources.Wallboard_Banner5
                pnlWallboard.Height = 192
            ElseIf strSplits.Length = 6 Then
                Me.Height = 243
                Me.BackgroundImage = My.Resources.Wallboard_Banner6
                pnlWallboard.Height = 221
            ElseIf strSplits.Length = 7 Then
                Me.Height = 272
                Me.BackgroundImage = My.Resources.Wallboard_Banner7
                pnlWallboard.Height = 250
            ElseIf strSplits.Length = 8 Then
                Me.Height = 301
                Me.BackgroundImage = My.Resources.Wallboard_Banner8
                pnlWallboard.Height = 279
            End If

            ' Split labels are named lblSplit1 to lblSplit8, one per entry of strSplits. Names of
            ' up to 14 characters are shown whole. A 15-character name is cut to its first 12
            ' characters plus "..", and the tooltip set below still carries the full name.
            For intSplitCheck = 0 To strSplits.Length - 1
                pnlWallboard.Controls("lblSplit" & intSplitCheck + 1).Visible = True
                If strSplits(intSplitCheck).Length <= 14 Then
                    pnlWallboard.Controls("lblSplit" & intSplitCheck + 1).Text = strSplits(intSplitCheck)
                Else
                    pnlWallboard.Controls("lblSplit" & intSplitCheck + 1).Text = strSplits(intSplitCheck).Substring(0, 12) & ".."
                End If
                ' Each split label has its own ToolTip component, so the component is chosen by
                ' position rather than by a name lookup.
                Select Case intSplitCheck
                    Case 0
                        ToolTipSplit1.SetToolTip(lblSplit1, strSplits(intSplitCheck))
                    Case 1
                        ToolTipSplit2.SetToolTip(lblSplit2, strSplits(intSplitCheck))
                    Case 2
                        ToolTipSplit3.SetToolTip(lblSplit3, strSplits(intSplitCheck))
                    Case 3
                        ToolTipSplit4.SetToolTip(lblSplit4, strSplits(intSplitCheck))
                    Case 4
                        ToolTipSplit5.SetToolTip(lblSplit5, strSplits(intSplitCheck))
                    Case 5
                        ToolTipSplit6.SetToolTip(lblSplit6, strSplits(intSplitCheck))
                    Case 6
                        ToolTipSplit7.SetToolTip(lblSplit7, strSplits(intSplitCheck))
                    Case 7
                        ToolTipSplit8.SetToolTip(lblSplit8, strSplits(intSplitCheck))
                End Select
            Next

            ' Split rows past the last configured split, up to row 8, are hidden along with their
            ' value labels. Value labels are named lblVal plus the column number plus the row
            ' index. Row 0 labels sit inside the pnlStat panels, and later rows sit directly on
            ' pnlWallboard, which is why the lookup changes when the row index is 0.
            For intSplitCheck = strSplits.Length To 7
                pnlWallboard.Controls("lblSplit" & intSplitCheck + 1).Visible = False
                For intLabelIndex = 1 To 7
                    If intSplitCheck = 0 Then
                        pnlWallboard.Controls("pnlStat" & intLabelIndex).Controls("lblVal" & intLabelIndex & intSplitCheck).Visible = False
                    Else
                        pnlWallboard.Controls("lblVal" & intLabelIndex & intSplitCheck).Visible = False
                    End If
                Next
            Next

            ' The grid is filled only when there is at least one split and at least one statistic
            ' to display. Otherwise the Else branch below hides every column and disables paging.
            If strSplits.Length > 0 AndAlso intDisplayed.Length > 0 Then

                'First, tell us whether we should enable our Next/Prev buttons
                If (intDisplayed.Length / 7) > 1 Then
                    If intCurrentPage = 0 Then
                        btnRight.Enabled = True
                        btnLeft.Enabled = False
                    ElseIf intDisplayed.Length Mod 7 = 0 AndAlso intCurrentPage = CInt(intDisplayed.Length / 7) - 1 Then
                        btnRight.Enabled = False
                        btnLeft.Enabled = True
                    ElseIf intCurrentPage = intDisplayed.Length \ 7 Then
                        btnRight.Enabled = False
                        btnLeft.Enabled = True
                    Else
                        btnRight.Enabled = True
                        btnLeft.Enabled = True
                    End If
                Else
                    btnRight.Enabled = False
                    btnLeft.Enabled = False
                End If

                ' Column n on page p shows intDisplayed(n + p * 7); for example, column index 2 on
                ' page 1 reads intDisplayed(9). Columns past the end are hidden. Hiding the
                ' pnlStat panel also hides its row 0 label, and the loop hides the label for each
                ' later row.
                For intStatIndex = 0 To 6
                    If intStatIndex + (intCurrentPage * 7) > intDisplayed.Length - 1 Then
                        pnlWallboard.Controls("pnlStat" & (intStatIndex + 1)).Visible = False
                        For intLabelIndex = 1 To 7
                            pnlWallboard.Controls("lblVal" & intStatIndex + 1 & intLabelIndex).Visible = False
                        Next
                        Continue For
                    End If
                    pnlWallboard.Controls("pnlStat" & (intStatIndex + 1)).Visible = True
                    ' The column header shows the statistic's ShortName, and the tooltip set below
                    ' shows its full Label.
                    pnlWallboard.Controls("pnlStat" & intStatIndex + 1).Controls("lblStat" & (intStatIndex + 1)).Text = CType(Owner, frmACDAgent).sttStatistics(intDisplayed(intStatIndex + (intCurrentPage * 7))).ShortName
                    Select Case intStatIndex
                        Case 0
                            ToolTip1.SetToolTip(lblStat1, CType(Owner, frmACDAgent).sttStatistics(intDisplayed(intStatIndex + (intCurrentPage * 7))).Label)
                        Case 1
                            ToolTip2.SetToolTip(lblStat2, CType(Owner, frmACDAgent).sttStatistics(intDisplayed(intStatIndex + (intCurrentPage * 7))).Label)
                        Case 2
                            ToolTip3.SetToolTip(lblStat3, CType(Owner, frmACDAgent).sttStatistics(intDisplayed(intStatIndex + (intCurrentPage * 7))).Label)
                        Case 3
                            ToolTip4.SetToolTip(lblStat4, CType(Owner, frmACDAgent).sttStatistics(intDisplayed(intStatIndex + (intCurrentPage * 7))).Label)
                        Case 4
                            ToolTip5.SetToolTip(lblStat5, CType(Owner, frmACDAgent).sttStatistics(intDisplayed(intStatIndex + (intCurrentPage * 7))).Label)
                        Case 5
                            ToolTip6.SetToolTip(lblStat6, CType(Owner, frmACDAgent).sttStatistics(intDisplayed(intStatIndex + (intCurrentPage * 7))).Label)
                        Case 6
                            ToolTip7.SetToolTip(lblStat7, CType(Owner, frmACDAgent).sttStatistics(intDisplayed(intStatIndex + (intCurrentPage * 7))).Label)
                    End Select

                    ' Each non-empty split-stat entry on the owner is matched to a displayed split
                    ' by trimmed name. After Exit For, intIndex holds the matched row. Entries for
                    ' splits that are not displayed leave the grid untouched, so those labels keep
                    ' whatever text they had before.
                    For intSubIndex = 0 To CType(Owner, frmACDAgent).strSplitStats.Length - 1
                        If CType(Owner, frmACDAgent).strSplitStats(intSubIndex) Is Nothing Then Continue For
                        intIndex = 0
                        blnDisplaySplit = False
                        For intIndex = 0 To strSplits.Length - 1
                            If Trim(CType(Owner, frmACDAgent).strSplitStats(intSubIndex).SplitName) = Trim(strSplits(intIndex)) Then
                                blnDisplaySplit = True
                                Exit For
                            End If
                        Next

                        If blnDisplaySplit = True Then
                            ' The statistic's Type chooses the formatting: RATIO values get a
                            ' trailing "%", while COUNT and TIME values are shown as stored. Any
                            ' other type leaves the label unchanged.
                            Select Case CType(Owner, frmACDAgent).sttStatistics(intDisplayed(intStatIndex + (intCurrentPage * 7))).Type
                                Case "COUNT"
                                    ' The label name joins column and row, so column 3 on row 2 is
                                    ' lblVal32. Row 0 is looked up inside the column's pnlStat
                                    ' panel.
                                    If intIndex = 0 Then
                                        'assign text to label
                                        pnlWallboard.Controls("pnlStat" & intStatIndex + 1).Controls("lblVal" & intStatIndex + 1 & intIndex).Visible = True
                                        pnlWallboard.Controls("pnlStat" & intStatIndex + 1).Controls("lblVal" & intStatIndex + 1 & intIndex).Text = CType(Owner, frmACDAgent).strSplitStats(intSubIndex).Values(intDisplayed(intStatIndex + (intCurrentPage * 7)))
                                    Else
                                        'assign text to label
                                        pnlWallboard.Controls("lblVal" & intStatIndex + 1 & intIndex).Visible = True
                                        pnlWallboard.Controls("lblVal" & intStatIndex + 1 & intIndex).Text = CType(Owner, frmACDAgent).strSplitStats(intSubIndex).Values(intDisplayed(intStatIndex + (intCurrentPage * 7)))
                                    End If
                                Case "RATIO"
                                    ' Same row-0 and later-row lookup as COUNT, with "%" appended
                                    ' to the stored value.
                                    If intIndex = 0 Then
                                        'assign text to label
                                        pnlWallboard.Controls("pnlStat" & intStatIndex + 1).Controls("lblVal" & intStatIndex + 1 & intIndex).Visible = True
                                        pnlWallboard.Controls("pnlStat" & intStatIndex + 1).Controls("lblVal" & intStatIndex + 1 & intIndex).Text = CType(Owner, frmACDAgent).strSplitStats(intSubIndex).Values(intDisplayed(intStatIndex + (intCurrentPage * 7))) & "%"
                                    Else
                                        'assign text to label
                                        pnlWallboard.Controls("lblVal" & intStatIndex + 1 & intIndex).Visible = True
                                        pnlWallboard.Controls("lblVal" & intStatIndex + 1 & intIndex).Text = CType(Owner, frmACDAgent).strSplitStats(intSubIndex).Values(intDisplayed(intStatIndex + (intCurrentPage * 7))) & "%"
                                    End If
                                Case "TIME"
                                    ' Same as COUNT; the stored value is shown without
                                    ' reformatting.
                                    If intIndex = 0 Then
                                        'assign text to label
                                        pnlWallboard.Controls("pnlStat" & intStatIndex + 1).Controls("lblVal" & intStatIndex + 1 & intIndex).Visible = True
                                        pnlWallboard.Controls("pnlStat" & intStatIndex + 1).Controls("lblVal" & intStatIndex + 1 & intIndex).Text = CType(Owner, frmACDAgent).strSplitStats(intSubIndex).Values(intDisplayed(intStatIndex + (intCurrentPage * 7)))
                                    Else
                                        'assign text to label
                                        pnlWallboard.Controls("lblVal" & intStatIndex + 1 & intIndex).Visible = True
                                        pnlWallboard.Controls("lblVal" & intStatIndex + 1 & intIndex).Text = CType(Owner, frmACDAgent).strSplitStats(intSubIndex).Values(intDisplayed(intStatIndex + (intCurrentPage * 7)))
                                    End If
                            End Select
                        End If
                    Next intSubIndex
                Next intStatIndex

            Else
                btnRight.Enabled = False
                btnLeft.Enabled = False
                For intStatIndex = 0 To 6
                    pnlWallboard.Controls("pnlStat" & (intStatIndex + 1)).Visible = False
                    For intLabelIndex = 1 To 7
                        pnlWallboard.Controls("lblVal" & intStatIndex + 1 & intLabelIndex).Visible = False
                    Next
                Next
            End If

            ' The redraw picks up the banner image chosen for the new split count.
            Me.Invalidate()

            ' The agent statistics form is moved only while its menu item is checked, its flag is
            ' set and the child form exists and is not disposed. Its top is set one pixel above
            ' this form's bottom edge so the two windows overlap by a pixel.
            If CType(Owner, frmACDAgent).mnuAgtStat.Checked = True _
            And CType(Owner, frmACDAgent).bAgtStatFlag = True _
            AndAlso Not CType(Owner, frmACDAgent).childFrmAgtStats Is Nothing _
            AndAlso Not CType(CType(Owner, frmACDAgent).childFrmAgtStats, frmAgtWallboard).IsDisposed Then
                CType(CType(Owner, frmACDAgent).childFrmAgtStats, frmAgtWallboard).Top = Me.Top + Me.Height - 1
            End If

            ShowSplits = True

        Catch ex As Exception
            ' Any exception, such as a Controls lookup that finds no control, ends the refresh at
            ' that point and leaves the grid partly updated.
            ShowSplits = False
        End Try

    End Function

    ''' <summary>
    ''' The form's left edge is always snapped back to the owner's X position. Its top goes under
    ''' the first checked panel in this order: message ticker, favorites, then splits. If none is
    ''' checked, it goes under the owner itself, overlapping its bottom edge by 2 pixels.
    ''' </summary>
    Private Sub frmWallboard_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        Try
            Me.Left = CType(Owner, frmACDAgent).Location.X
            If CType(Owner, frmACDAgent).mnuMessage.Checked = True Then
                Me.Top = (CType(Owner, frmACDAgent).childFrmMsgTicker.Top _
                                    + CType(Owner, frmACDAgent).childFrmMsgTicker.Height _
                                    - 1)
            ElseIf CType(Owner, frmACDAgent).mnuFavorites.Checked = True Then
                Me.Top = (CType(Owner, frmACDAgent).childFrmFavList.Top _
                                    + CType(Owner, frmACDAgent).childFrmFavList.Height _
                                    - 1)
            ElseIf CType(Owner, frmACDAgent).mnuSplits.Checked = True Then
                Me.Top = (CType(Owner, frmACDAgent).childFrmSplitList.Top _
                                    + CType(Owner, frmACDAgent).childFrmSplitList.Height _
                                    - 1)
            Else
                Me.Top = (CType(Owner, frmACDAgent).Location.Y + CType(Owner, frmACDAgent).Height - 2)
            End If
        Catch ex As Exception
            ' On error, resource string 1604 and the exception text are shown to the user. The
            ' same text is logged only when the owner's log level is above zero.
            MsgBox(objRes.LoadString(1604) & vbCrLf & ex.Message)
            If CType(Owner, frmACDAgent).nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, objRes.LoadString(1604) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Menu captions come from resource strings 1550 and 1551. A failed load is ignored, so the
    ''' menus keep their existing text.
    ''' </summary>
    Private Sub InitCompText()
        Try
            Me.mnuChange.Text = objRes.LoadString(1550)
            Me.mnuClose.Text = objRes.LoadString(1551)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only the seven statistic tooltips are configured here. ShowAlways lets them appear while the
    ''' form is inactive, and InitialDelay 0 makes them appear at once.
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
    End Sub

    ''' <summary>
    ''' Column 0 of each hotkey row is the identifier and column 1 is the shortcut text. With an
    ''' empty table, the user sees resource string 1661 and the log records string 1651. The
    ''' function returns True in every case, so callers cannot detect the empty table.
    ''' </summary>
    Private Function loadHotkeys() As Boolean

        Dim row As DataRow
        Dim PositionCount As Integer = 0

        If CType(Owner, frmACDAgent).dtHotKeys.Rows.Count = 0 Then
            MessageBox.Show(objRes.LoadString(1661))
            If CType(Owner, frmACDAgent).nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "frmAgtWallboard::loadHotkeys", 0, objRes.LoadString(1651))
        Else
            ' The array is sized to the row count, and PositionCount fills it in row order, so
            ' each array index matches its table row.
            ReDim hkyShortcuts(CType(Owner, frmACDAgent).dtHotKeys.Rows.Count - 1)
            hkyShortcuts.Initialize()
            For Each row In CType(Owner, frmACDAgent).dtHotKeys.Rows
                'If this is the Ctrl+Q hotkey, we don't want it on the forms.
                If row.Item(1).ToString = "Ctrl+Q" Then
                    ' Ctrl+Q still takes its slot, which keeps the positions aligned with the
                    ' table rows, but it is stored with an empty shortcut and is never passed to
                    ' AssignHotKey.
                    hkyShortcuts(PositionCount) = New HotkeyList(row.Item(0).ToString, "")
                Else
                    'Set hkyShortcuts desciptions to whatever the hotkey is, whatever it may be
                    hkyShortcuts(PositionCount) = New HotkeyList(row.Item(0).ToString, row.Item(1).ToString)
                    ' Shortcuts that are blank or whitespace-only are stored in the list but not
                    ' assigned.
                    If Not String.IsNullOrEmpty(row.Item(1).ToString.Trim) Then
                        'Automatically assigns the hotkey
                        AssignHotKey(row.Item(0).ToString, row.Item(1).ToString)
                    End If
                End If
                PositionCount += 1
            Next
        End If

        Return True

    End Function

#End Region

End Class
