' A statistics wallboard window owned by a frmACDAgent form, to which it casts its Owner
' throughout. On load it copies the enabled state of the owner's DND and auto-answer menu items,
' then UpdateSplits builds the list of non-empty split names and of used statistic indices and
' shows the first split and page. The arrow buttons move the shared intCurrentSplit and
' intCurrentPage counters and redraw through ShowSplits. When dragged, StoreLocation records the
' cursor's offset and UpdateLocation then either floats the form or snaps it under the owner's
' stack of child windows. Closing only hides the form and updates the owner's menus and window
' layout.
Partial Public Class frmWallboard
    Inherits System.Windows.Forms.Form

    'Multi-monitor, dockable
    'Variables
    Friend bClosedByMain As Boolean = False 'When it's true, we've been told to close by the main form
    ''' <summary>
    ''' True while the form is snapped under the owner's child windows; UpdateLocation sets it to
    ''' false when the form is dragged clear.
    ''' </summary>
    Public blnDocked As Boolean = True
    Private pntLocation As New Point
    ''' <summary>
    ''' Starts with 9 slots, but UpdateSplits resizes it to hold only the non-empty group names.
    ''' </summary>
    Private strSplits(8) As String
    ''' <summary>
    ''' After UpdateSplits, holds in ascending order the indices of the owner's sttStatistics
    ''' entries whose Used is set.
    ''' </summary>
    Private intDisplayed(27) As Integer
    Public strTmpArr(8) As String
    Public strLogin(8) As String
    Public strLog(8) As String
    Friend blnLoad As Boolean = False
    Friend hkyShortcuts(13) As HotkeyList
    ''' <summary>
    ''' Tells the first activation apart from later ones.
    ''' </summary>
    Private bActivate As Boolean = False

    Public Sub New()
        InitializeComponent()
        InitCompText()
    End Sub

    Private Sub frmWallboard_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The first activation forces a repaint. Later activations keep a visible pop window in
        ' front: this form steps back if the pop is topmost, or else the pop is brought forward.
        If Not bActivate Then
            bActivate = True
            'MUST REFRESH ON LOAD or swap combination
            Me.Refresh()
            Me.Invalidate()
        Else 'See if we are top 1
            ' There is no Try here, so the Owner must already be a frmACDAgent when the form is
            ' activated.
            If CType(Me.Owner, frmACDAgent).IsPopVisible Then
                If CType(Me.Owner, frmACDAgent).IsPopTopMost Then
                    Me.SendToBack()
                Else
                    CType(Me.Owner, frmACDAgent).PopToFront()
                End If
            End If
        End If
    End Sub

    Private Sub frmWallboard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        blnLoad = True
        DNDToolStripMenuItem.Enabled = CType(Me.Owner, frmACDAgent).mnuDND.Enabled
        AutoAnswerToolStripMenuItem.Enabled = CType(Me.Owner, frmACDAgent).mnuAutoAns.Enabled
        loadHotkeys()
        LoadToolTips()
        ' Runs last so the hotkeys and tooltips are set up before the splits are drawn. Its False
        ' result on failure is ignored.
        UpdateSplits()
    End Sub

#Region "Event Handlers"
    Private Sub frmWallboard_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick, pnlWallboard.MouseClick, lblStat1.MouseClick, lblVal40.MouseClick, lblVal50.MouseClick, lblStat5.MouseClick, lblVal30.MouseClick, lblStat3.MouseClick, lblVal60.MouseClick, lblStat6.MouseClick, lblVal70.MouseClick, lblStat7.MouseClick, lblVal20.MouseClick, lblStat2.MouseClick, lblVal21.MouseClick, lblVal41.MouseClick, lblVal31.MouseClick, lblVal61.MouseClick, lblVal51.MouseClick, lblVal71.MouseClick, lblVal62.MouseClick, lblVal52.MouseClick, lblVal42.MouseClick, lblVal32.MouseClick, lblVal22.MouseClick, lblVal72.MouseClick, lblVal73.MouseClick, lblVal63.MouseClick, lblVal53.MouseClick, lblVal43.MouseClick, lblVal33.MouseClick, lblVal23.MouseClick, lblVal44.MouseClick, lblVal34.MouseClick, lblVal24.MouseClick, lblVal74.MouseClick, lblVal64.MouseClick, lblVal55.MouseClick, lblVal54.MouseClick, lblVal45.MouseClick, lblVal35.MouseClick, lblVal25.MouseClick, lblVal75.MouseClick, lblVal65.MouseClick, lblVal66.MouseClick, lblVal56.MouseClick, lblVal46.MouseClick, lblVal36.MouseClick, lblVal26.MouseClick, lblVal77.MouseClick, lblVal76.MouseClick, lblVal67.MouseClick, lblVal57.MouseClick, lblVal47.MouseClick, lblVal37.MouseClick, lblVal27.MouseClick, lblStat4.MouseClick
        ' This handler is shared by the panel and every stat and value label. The location is
        ' relative to the clicked control, which is why that control is passed to Show.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim locpoint = e.Location
            cmsActions.Show(sender, locpoint)
        End If
    End Sub

    ''' <summary>
    ''' Saves the cursor's offset from the form's top-left corner in pntX and pntY, so it must run
    ''' before UpdateLocation, which subtracts it. For example, a cursor at (500,300) and a form at
    ''' (450,280) give an offset of (50,20).
    ''' </summary>
    Private Function StoreLocation() As Boolean
        Try
            pntX = Windows.Forms.Control.MousePosition.X - Me.Location.X
            pntY = Windows.Forms.Control.MousePosition.Y - Me.Location.Y
            Return True
        Catch
            Return False
        End Try
    End Function
    Private Function UpdateLocation(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                pntLocation = Windows.Forms.Control.MousePosition
                pntLocation.X = pntLocation.X - pntX
                pntLocation.Y = pntLocation.Y - pntY
                ' The form floats when its new top is more than 5 pixels above the owner's top or
                ' more than 5 below the owner's bottom; otherwise it snaps. With an owner at Y=100
                ' and height 200, any top from 95 to 305 snaps.
                If (pntLocation.Y < (Me.Owner.Location.Y - 5)) Or (pntLocation.Y > (Me.Owner.Location.Y + Me.Owner.Height + 5)) Then
                    blnDocked = False
                    Me.Location = pntLocation
                Else
                    blnDocked = True
                    pntLocation.X = Me.Owner.Location.X
                    ' When docked, the form sits under the owner, split list, favorites list and
                    ' message ticker, overlapping by 5 pixels. With heights 200, 150, 100 and 30
                    ' and the owner at Y=100, the top is 575.
                    pntLocation.Y = Me.Owner.Location.Y + Me.Owner.Height + CType(CType(Me.Owner, frmACDAgent).childFrmSplitList, frmSplitList).Height + CType(CType(Me.Owner, frmACDAgent).childFrmFavList, frmFavoritesList).Height + CType(CType(Me.Owner, frmACDAgent).childFrmMsgTicker, frmMessage).Height - 5
                    Me.Location = pntLocation
                End If
            End If
            ' Returns True even for buttons other than left, when nothing moved.
            Return True
        Catch
            Return False
        End Try
    End Function
    Private Sub frmWallboard_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
    End Sub
    Private Sub frmWallboard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
    End Sub

    Private Sub frmWallboard_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
    End Sub
    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClose.Click, mnuClose1.Click
        ' Hiding rather than closing keeps the form and its state for reuse.
        Me.Hide()
        CType(Me.Owner, frmACDAgent).mnuWallboard.Checked = False
        ' Keeps the owner's second wallboard menu item in step with mnuWallboard.
        CType(Me.Owner, frmACDAgent).ToolStripMenuItem9.Checked = CType(Me.Owner, frmACDAgent).mnuWallboard.Checked

        If CType(Me.Owner, frmACDAgent).mnuAgtStat.Checked And CType(Me.Owner, frmACDAgent).bAgtStatFlag Then 'Move it up a bit 
            With CType(CType(Me.Owner, frmACDAgent).childFrmAgtStats, frmAgtWallboard)
                ' The agent statistics window moves up by this form's height less 1, as the View
                ' menu moves it, to close the gap that the hidden wallboard leaves.
                .Top -= (Me.Height - 1)
            End With
        End If

        ' Gives focus back to the owner unless the owner is minimized.
        If (CType(Me.Owner, frmACDAgent).WindowState <> FormWindowState.Minimized) Then CType(Me.Owner, frmACDAgent).Focus()

    End Sub
    Private Sub mnuChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuChange.Click
        ' Does nothing if the options dialog is already visible; otherwise it shows the dialog on
        ' its wallboard tab.
        If CType(Me.Owner, frmACDAgent).dlgOpt IsNot Nothing AndAlso CType(CType(Me.Owner, frmACDAgent).dlgOpt, Form).Visible Then
        Else
            Try
                CType(Me.Owner, frmACDAgent).dlgOpt.Show()
                CType(CType(Me.Owner, frmACDAgent).dlgOpt, dlgOptions).vstType.SelectedTab = CType(CType(Me.Owner, frmACDAgent).dlgOpt, dlgOptions).tabWallboard
            Catch ex As Exception
                MessageBox.Show(objRes.LoadString(1595) & vbCrLf & ex.Message)
                ' Logs only when the owner's nLogLevel is above zero.
                If CType(Me.Owner, frmACDAgent).nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "frmWallBoard::mnuChange_Click", 0, objRes.LoadString(1595) & " " & ex.Message)
            End Try
        End If
    End Sub

    Private Sub btnUp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The counter changes here with no range check before ShowSplits is called.
        intCurrentSplit -= 1
        ShowSplits(intCurrentSplit, intCurrentPage)
    End Sub

    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        intCurrentSplit += 1
        ShowSplits(intCurrentSplit, intCurrentPage)
    End Sub

    Private Sub btnLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLeft.DoubleClick, btnLeft.Click
        ' Handles both Click and DoubleClick on the button.
        intCurrentPage -= 1
        ShowSplits(intCurrentSplit, intCurrentPage)
    End Sub

    Private Sub btnRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRight.DoubleClick, btnRight.Click
        intCurrentPage += 1
        ShowSplits(intCurrentSplit, intCurrentPage)
    End Sub

    Private Sub lblStat_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblStat1.DoubleClick, lblStat5.DoubleClick, lblStat3.DoubleClick, lblStat6.DoubleClick, lblStat7.DoubleClick, lblStat2.DoubleClick, lblStat4.DoubleClick
        ' Allows only one visible rename dialog at a time.
        If dlgName IsNot Nothing AndAlso CType(dlgName, Form).Visible Then
        Else
            ' The stat number is taken from the sender's name after its seventh character, so
            ' lblStat3 gives 3. The dialog is owned by this form.
            dlgName = New dlgRename(CInt(sender.Name.ToString.Substring(7)))
            Me.AddOwnedForm(dlgName)
            Try
                dlgName.Show()
            Catch ex As Exception
                MessageBox.Show(objRes.LoadString(1595) & vbCrLf & ex.Message)
                If CType(Me.Owner, frmACDAgent).nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "frmWallBoard::lblStat1_DoubleClick", 0, objRes.LoadString(1595) & " " & ex.Message)
            End Try
        End If
    End Sub

#End Region

    Friend Overloads Function UpdateSplits(Optional ByVal nMode As Integer = 0) As Boolean
        'Basically, we set stuff bare. We have grouping info. Go through each split, get its index, and show it
        Try
            ' Copies the group names into strSplits, resized to the same length.
            ReDim Preserve strSplits(strTmpGrpNames.Length - 1)
            System.Array.Copy(strTmpGrpNames, strSplits, strTmpGrpNames.Length)
            Dim intCount As Integer = 0
            Dim I As Integer
            ' Counts the empty names. The next ReDim then keeps the first Length minus count
            ' entries; for example {"A","B","",""} keeps {"A","B"}.
            For I = 0 To strSplits.Length - 1
                If strSplits(I) = "" Then intCount += 1
            Next I
            If nMode = 1 Then 'Went from 8 to 9; so we need to compress.

            End If
            ReDim Preserve strSplits(strSplits.Length - intCount - 1)

            ' Sized to the full statistics count, then filled from the front with used indices. A
            ' Used pattern of T,F,T gives {0,2}. If none are used, ReDim with -1 leaves an empty
            ' array.
            ReDim Preserve intDisplayed(CType(Me.Owner, frmACDAgent).sttStatistics.Length - 1)
            intCount = 0
            Dim J As Integer
            For J = 0 To CType(Me.Owner, frmACDAgent).sttStatistics.Length - 1
                If CType(Me.Owner, frmACDAgent).sttStatistics(J).Used Then
                    intDisplayed(intCount) = J 'We can use it.
                    intCount += 1
                End If
            Next J
            ReDim Preserve intDisplayed(intCount - 1)

            ' Shows the first split at page 0, or hides the panel when no split names remain.
            If strSplits.Length > 0 Then
                ShowSplits(0, 0)
            Else
                pnlWallboard.Visible = False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function


End Class
