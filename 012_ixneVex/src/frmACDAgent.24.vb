' Main agent form logic for closing the application, answering tray-menu window messages, showing
' or hiding the main window together with its child windows, and pushing statistics and server
' messages from the wallboard control into those child windows. Handlers share global state: the
' bLoggedIn flag, the Checked state of the view menu items, the stat flags and the child form
' references, which may be Nothing and are cast to their concrete form types before use. Logging
' out follows one order in every path: each logged-in split recorded in the split list form is
' logged out through the CTI control, or a single CtiLogout when there is no split list, and only
' then AgentLogout runs. The status bar handlers select one of two calls, toggle auto answer and
' do-not-disturb, and a timer shows how long the agent has been in the current state.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmACDAgent
    Inherits System.Windows.Forms.Form

    ' Create child forms...

    Friend WithEvents MainWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Runs the logout sequence only when an agent is logged in, then hides and disposes the tray
    ''' icon before Application.Exit. Return codes from the CTI calls are ignored here so a failed
    ''' logout never blocks closing the application.
    ''' </summary>
    Friend Sub AppExit()
        Dim nStatus As Long
        ' **********************
        ' *** Application is closing...
        ' **********************

        If bLoggedIn = True Then

            ' With a split list present, splits are logged out one by one using the parallel
            ' strSplits, strSplitKeys and strLogin arrays of that form; otherwise one agent-wide
            ' CtiLogout is issued.
            If Not childFrmSplitList Is Nothing Then

                Dim strTemp As String
                Dim strTempKey As String
                ' The loop bound comes from strSplits, so strSplitKeys and strLogin must be at
                ' least as long, or indexing throws and, with no Try here, the exit is aborted.
                For i = 0 To CType(childFrmSplitList, frmSplitList).strSplits.Length - 1
                    If CType(childFrmSplitList, frmSplitList).strSplitKeys(i) <> "" Then
                        strTempKey = CType(childFrmSplitList, frmSplitList).strSplitKeys(i)
                        strTemp = CType(childFrmSplitList, frmSplitList).strLogin(i)
                        If CType(childFrmSplitList, frmSplitList).strLogin(i) = "Logged In" Then
                            ' Only the first 12 characters of the split key are sent to the CTI
                            ' control, so every non-empty key must be at least 12 characters long
                            ' or Substring throws.
                            nStatus = AxSCall1.CtiLogoutSplit(CType(childFrmSplitList, frmSplitList).strSplitKeys(i).Substring(0, 12))
                            CType(childFrmSplitList, frmSplitList).strLogin(i) = "Logged Out"
                            ' nLoginSplits counts splits still logged in; for example with 3
                            ' logged in, the loop stops right after the third logout even if more
                            ' rows remain, so the counter must match the rows marked "Logged In".
                            nLoginSplits = nLoginSplits - 1
                            If nLoginSplits = 0 Then
                                Exit For
                            End If
                        End If
                    End If
                Next i

            Else
                ' The result is tested but not acted on, so exit continues whatever the CTI
                ' control returns.
                If AxSCall1.CtiLogout() <> 0 Then
                End If
            End If
            ' Called in both branches after the CTI logout, so the agent-level logout always
            ' follows the split or CTI logout.
            AgentLogout()
        End If
        ' Mono's tray icon, left shown, keeps the process from ending.
        nicTaskbar.Visible = False
        nicTaskbar.Dispose()
        ' The tray icon must already be hidden and disposed at this point for the process to end.
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Drives visibility from the menu item's Checked state after the click: checked shows the main
    ''' form and, when logged in, each child window whose view menu item is checked; unchecked hides
    ''' the main form and every child that is currently visible.
    ''' </summary>
    Private Sub MainWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainWindowToolStripMenuItem.Click

        ' *******************************
        ' Check menu to show main window
        ' *******************************
        Try
            ' The same show and hide sequence is kept in AgentWindow and in the WM_CHANGER_STATE
            ' branch of WndProc, so a new child window has to be added in all three places.
            If MainWindowToolStripMenuItem.Checked Then
                Me.Show()
                If bLoggedIn = True Then
                    ' The split wallboard is restored only when its menu item is checked and
                    ' bSplitStatFlag is set; the agent wallboard below follows the same rule with
                    ' bAgtStatFlag.
                    If mnuWallboard.Checked = True And bSplitStatFlag = True Then
                        ' *** Made be minimized, so restore
                        If childFrmWB IsNot Nothing Then CType(childFrmWB, frmWallboard).Show()
                    End If

                    If mnuSplits.Checked = True Then
                        If childFrmSplitList IsNot Nothing Then CType(childFrmSplitList, frmSplitList).Show()
                    End If

                    If mnuFavorites.Checked = True Then
                        If childFrmFavList IsNot Nothing Then CType(childFrmFavList, frmFavoritesList).Show()
                    End If

                    If mnuMessage.Checked = True Then
                        ' *** Made be minimized, so restore
                        If childFrmMsgTicker IsNot Nothing Then CType(childFrmMsgTicker, frmMessage).Show()
                    End If

                    If mnuAgtStat.Checked = True And bAgtStatFlag = True Then
                        ' *** Made be minimized, so restore
                        If childFrmAgtStats IsNot Nothing Then CType(childFrmAgtStats, frmAgtWallboard).Show()
                    End If

                End If
                ' *******************************
                ' Uncheck menu to hide main window
                ' *******************************
            Else
                ' Hiding does not depend on bLoggedIn, so children are hidden even after logout.
                Me.Hide()

                ' *** Favorite List
                If childFrmFavList IsNot Nothing Then
                    If CType(childFrmFavList, frmFavoritesList).Visible = True Then
                        CType(childFrmFavList, frmFavoritesList).Hide()
                    End If
                End If
                ' *** Split List
                If childFrmSplitList IsNot Nothing Then
                    If CType(childFrmSplitList, frmSplitList).Visible = True Then
                        CType(childFrmSplitList, frmSplitList).Hide()
                    End If
                End If
                ' *** Wall Board
                If childFrmWB IsNot Nothing Then
                    If CType(childFrmWB, frmWallboard).Visible = True Then
                        CType(childFrmWB, frmWallboard).Hide()
                    End If
                End If
                ' *** Message Ticker
                If childFrmMsgTicker IsNot Nothing Then
                    If CType(childFrmMsgTicker, frmMessage).Visible = True Then
                        CType(childFrmMsgTicker, frmMessage).Hide()
                    End If
                End If
                ' *** Agent Wall Board
                If childFrmAgtStats IsNot Nothing Then
                    ' A disposed agent wallboard is skipped, because reading Visible on a disposed
                    ' form could throw.
                    If childFrmAgtStats.IsDisposed = False Then
                        If CType(childFrmAgtStats, frmAgtWallboard).Visible = True Then
                            CType(childFrmAgtStats, frmAgtWallboard).Hide()
                        End If
                    End If

                End If
            End If
        Catch Excep As Exception
            ' Failures are written to the log only when nLogLevel is above zero, but the message
            ' box is always shown.
            If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, " MainWindowToolSTripMenu: " & Excep.ToString)
            ' When IsPopVisible returns True the box is raised system-modal with extra style
            ' flags; otherwise a plain exclamation box is used.
            If IsPopVisible() = False Then
                MsgBox("Error Hiding Agent Window!", MsgBoxStyle.Exclamation)
            Else
                MsgBox("Error Hiding Agent Window!", MsgBoxStyle.Exclamation Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.SystemModal)
            End If
        End Try

    End Sub

    Private Sub LblStatusCall1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub

    ''' <summary>
    ''' Copies every enabled statistic from the wallboard control into the shared arrays, then asks
    ''' the wallboard and agent wallboard forms to redraw from them. The control is read as a grid
    ''' where the first index is the split slot and the second the statistic item index.
    ''' </summary>
    Private Sub AxSCP_WBD1_DataReceive(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxSCP_WBD1.DataReceive
        Dim nCount As Integer
        Dim i As Integer
        Dim j As Integer
        Dim strRetrunValue As String
        Dim nItemIndex As Integer
        Dim strDemacrated As String
        ' Nothing is read until nSelItemIndex has been set, so data arriving before the statistic
        ' selection is ready is dropped.
        If nSelItemIndex Is Nothing Then Exit Sub

        Try
            strDemacrated = ""
            ' *** Read Data
            nCount = AxSCP_WBD1.DataCount
            If nLogLevel > 0 Then Log(5, 1, "LOG", "", "DataCount", "", 0, CStr(nCount))
            strDemacrated = ""
            ' sttStatistics has 29 split statistic slots (0 to 28), and only slots with Used set
            ' are read.
            For i = 0 To 28

                If sttStatistics(i).Used = True Then
                    nItemIndex = sttStatistics(i).nItemIndex
                    strDemacrated = strDemacrated & " Item = " & nItemIndex & "^" & "Values:"

                    ' Slot j of strSplitStats lines up with column j of the control, so empty or
                    ' unnamed split slots are skipped without shifting the other splits.
                    For j = 0 To strSplitStats.Length - 1
                        If strSplitStats(j) IsNot Nothing Then
                            If strSplitStats(j).SplitName <> vbNullString Then
                                ' Row is the split slot j, column is the item index configured for
                                ' statistic i.
                                strRetrunValue = AxSCP_WBD1.strReturnValue(j, nItemIndex)
                                strDemacrated = strDemacrated & strRetrunValue & ","

                                ' *** Set -1 to Zero
                                If Trim(strRetrunValue) = "-1" Then
                                    ' The control returns -1 for a missing value, which is
                                    ' replaced by a zero in the statistic's format; for example a
                                    ' TIME statistic returning " -1" is trimmed, matched and
                                    ' stored as "00:00:00", while COUNT, RATIO and any other type
                                    ' get "0".
                                    Select Case sttStatistics(i).Type
                                        Case Is = "COUNT"
                                            strRetrunValue = "0"
                                        Case Is = "TIME"
                                            strRetrunValue = "00:00:00"
                                        Case Is = "RATIO"
                                            strRetrunValue = "0"
                                        Case Else ' *** Show as a number
                                            strRetrunValue = "0"
                                    End Select
                                End If

                                ' Stored at position i, so strStats on each split keeps the same
                                ' slot numbering as sttStatistics.
                                strSplitStats(j).strStats(i) = strRetrunValue

                            End If
                        End If
                    Next
                End If
            Next i

            strDemacrated = CStr(0)
            ' sttAgtStats has 17 agent statistic slots (0 to 16), handled like the split
            ' statistics but with a single value each.
            For i = 0 To 16
                If sttAgtStats(i).Used = True Then
                    nItemIndex = sttAgtStats(i).nItemIndex
                    ' Agent statistics are always read from row 0 of the control.
                    strRetrunValue = AxSCP_WBD1.strReturnValue(0, nItemIndex)
                    ' *** Set -1 to Zero
                    If Trim(strRetrunValue) = "-1" Then
                        Select Case sttAgtStats(i).Type
                            Case Is = "COUNT"
                                strRetrunValue = "0"
                            Case Is = "TIME"
                                strRetrunValue = "00:00:00"
                            Case Is = "RATIO"
                                strRetrunValue = "0"
                            Case Else ' *** Show as a number
                                strRetrunValue = "0"
                        End Select
                    End If

                    ' Values are written before the redraw calls below, which read them from the
                    ' shared arrays.
                    sttAgtStats(i).Value = strRetrunValue
                End If

            Next i
            '   Send data to Wallboard
            If childFrmWB IsNot Nothing Then CType(childFrmWB, frmWallboard).ShowSplits(0, 0)

            '   Send data to Agent Wallboard
            If childFrmAgtStats IsNot Nothing Then CType(childFrmAgtStats, frmAgtWallboard).ShowItems()

        Catch ex As Exception
            ' Any failure skips the remaining slots and the redraw, and is logged only when
            ' nLogLevel is above zero.
            If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, " SCP_WBD_DataReceive: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the server message, makes sure the message ticker is visible and placed under the
    ''' other docked windows, then hands it a non-empty message. The layout work runs only when the
    ''' ticker was hidden, so each later message does not move the windows again.
    ''' </summary>
    Private Sub AxSCP_WBD1_ServerMessageEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxSCP_WBD1.ServerMessageEvent

        Dim _serverMessage As String

        Dim oExcepY As Exception

        Try
            ' *** Server Message has been received.
            ' *** Notes: Build 17 appears to have a memory leak with the ServerMessage event so this event may vanish when the new server com object is available.
            '   Consuming the 'ServerMessage' property causes the memory to be returned.
            _serverMessage = AxSCP_WBD1.ServerMessage()

            ' **********************
            ' ** Message Ticker *****
            ' **********************
            If Not childFrmMsgTicker Is Nothing Then
                ' Showing the ticker here also checks its menu item and keeps the tray item
                ' ToolStripMenuItem7 and the bMsgTicker flag in step with it.
                If CType(childFrmMsgTicker, Form).Visible = False Then
                    mnuMessage.Checked = True
                    ToolStripMenuItem7.Checked = mnuMessage.Checked
                    bMsgTicker = mnuMessage.Checked
                    ' If the main form was hidden, it is shown again together with the checked
                    ' child windows so the ticker is not left on screen by itself.
                    If Me.Visible = False Then
                        Me.Visible = True
                        ' *** Fav List
                        If mnuFavorites.Checked = True Then
                            If Not childFrmFavList Is Nothing Then
                                ' Each child is shown in its own Try so that one failing window
                                ' does not stop the others or the ticker from appearing.
                                Try
                                    CType(childFrmFavList, frmFavoritesList).Show()
                                Catch Excep As Exception
                                    If IsPopVisible() = False Then
                                        MsgBox("Failed to show Favotite List window!", MsgBoxStyle.Exclamation)
                                    Else
                                        MsgBox("Failed to show Favotite List window!", MsgBoxStyle.Exclamation Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.SystemModal)
                                    End If
                                    Log(5, 1, "ERR", "", "", "", 0, "frmFavList.show: " & Excep.ToString)
                                End Try
                            End If
                        End If
                        ' *** Split List
                        If mnuSplits.Checked = True Then
                            If Not childFrmSplitList Is Nothing Then
                                Try
                                    CType(childFrmSplitList, frmSplitList).Show()
                                Catch Excep As Exception
                                    If IsPopVisible() = False Then
                                        MsgBox("Failed to show SplitList window!", MsgBoxStyle.Exclamation)
                                    Else
                                        MsgBox("Failed to show SplitList window!", MsgBoxStyle.Exclamation Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.SystemModal)
                                    End If
                                    Log(5, 1, "ERR", "", "", "", 0, "frmSplitList.show: " & Excep.ToString)
                                End Try
                            End If
                        End If
                        ' The split wallboard is restored only when its menu item is checked and
                        ' bSplitStatFlag is set.
                        If mnuWallboard.Checked = True And bSplitStatFlag = True Then
                            ' *** Made be minimized, so restore
                            If childFrmWB IsNot Nothing Then
                                Try
                                    CType(childFrmWB, frmWallboard).Show()
                                Catch Excep As Exception
                                    If IsPopVisible() = False Then
                                        MsgBox("Failed to show Split Stat window!", MsgBoxStyle.Exclamation)
                                    Else
                                        MsgBox("Failed to show Split Stat window!", MsgBoxStyle.Exclamation Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.SystemModal)
                                    End If
                                    Log(5, 1, "ERR", "", "", "", 0, "frmWB.show: " & Excep.ToString)
                                End Try
                            End If
                        End If
                    End If
                    ' *** Set position of Tick windows, if open
                    CType(childFrmMsgTicker, frmMessage).Left = Me.Location.X
                    ' The ticker is stacked under the lowest docked window: the favorites list if
                    ' checked, else the split list, else the main form. For example a favorites
                    ' list with Top 300 and Height 200 puts the ticker at Top 499, overlapping by
                    ' one pixel.
                    If mnuFavorites.Checked = True Then
                        If Not childFrmMsgTicker Is Nothing Then CType(childFrmMsgTicker, frmMessage).Top = CType(childFrmFavList, frmFavoritesList).Top + CType(childFrmFavList, frmFavoritesList).Height - 1
                    Else
                        If mnuSplits.Checked = True Then
                            CType(childFrmMsgTicker, frmMessage).Top = CType(childFrmSplitList, frmSplitList).Top + CType(childFrmSplitList, frmSplitList).Height - 1
                        Else
                            ' Under the main form itself the overlap is two pixels instead of one.
                            CType(childFrmMsgTicker, frmMessage).Top = Me.Location.Y + Me.Height - 2
                        End If
                    End If
                    ' Position is set before Show, so the ticker appears in its final place.
                    Try
                        CType(childFrmMsgTicker, frmMessage).Show()
                    Catch Excep As Exception
                        If IsPopVisible() = False Then
                            MsgBox("Failed to show Message window!", MsgBoxStyle.Exclamation)
                        Else
                            MsgBox("Failed to show Message window!", MsgBoxStyle.Exclamation Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.SystemModal)
                        End If
                        Log(5, 1, "ERR", "", "", "", 0, "frmMessage.show: " & Excep.ToString)
                    End Try
                    ' *** Move Wall Board below Message window
                    If mnuWallboard.Checked = True And bSplitStatFlag = True Then
                        ' The wallboards are pushed down by the ticker height less one pixel to
                        ' make room for it; this runs only in the branch where the ticker has just
                        ' been shown, so the shift is not repeated.
                        CType(childFrmWB, frmWallboard).Top = CType(childFrmWB, frmWallboard).Top + (CType(childFrmMsgTicker, frmMessage).Height - 1)
                    End If
                    ' *** Move Agent Wall Board below Message window
                    If mnuAgtStat.Checked = True And bAgtStatFlag = True Then
                        CType(childFrmAgtStats, frmAgtWallboard).Top = CType(childFrmAgtStats, frmAgtWallboard).Top + (CType(childFrmMsgTicker, frmMessage).Height - 1)
                    End If
                End If
                ' Delivery happens whether or not the ticker was already visible; an empty message
                ' is still read from the control but not passed on.
                If _serverMessage <> vbNullString Then CType(childFrmMsgTicker, frmMessage).NewMessage(_serverMessage)
            End If

        Catch oExcepY
            If nLogLevel > 0 Then Log(5, 1, "ERR", "AxSCP_WBD1_ServerMessageEvent", "", "", 0, oExcepY.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to AgentWindow so the tray menu and other code share one toggle.
    ''' </summary>
    Private Sub AgentWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgentWindowToolStripMenuItem.Click
        AgentWindow()
    End Sub

    ''' <summary>
    ''' Toggles the main window from its current visibility rather than from a menu state, then sets
    ''' the main window menu item to match.
    ''' </summary>
    Friend Sub AgentWindow()
        ' Shown: when logged in, each child with its menu item checked is restored, the wallboards
        ' also needing their stat flag.
        If Me.Visible = False Then
            Me.Show()
            If bLoggedIn = True Then
                If mnuWallboard.Checked = True And bSplitStatFlag = True Then
                    ' *** Made be minimized, so restore
                    If childFrmWB IsNot Nothing Then CType(childFrmWB, frmWallboard).Show()
                End If

                If mnuSplits.Checked = True Then
                    If childFrmSplitList IsNot Nothing Then CType(childFrmSplitList, frmSplitList).Show()
                End If

                If mnuFavorites.Checked = True Then
                    If childFrmFavList IsNot Nothing Then CType(childFrmFavList, frmFavoritesList).Show()
                End If

                If mnuMessage.Checked = True Then
                    ' *** Made be minimized, so restore
                    If childFrmMsgTicker IsNot Nothing Then CType(childFrmMsgTicker, frmMessage).Show()
                End If

                If mnuAgtStat.Checked = True And bAgtStatFlag = True Then
                    ' *** Made be minimized, so restore
                    If childFrmAgtStats IsNot Nothing Then CType(childFrmAgtStats, frmAgtWallboard).Show()
                End If
            End If

            ' Keeps the main window menu item consistent with the form now being visible.
            MainWindowToolStripMenuItem.Checked = True
        Else
            ' Hidden: every child that is currently visible is hidden too, whether or not the
            ' agent is logged in.
            Me.Hide()
            ' *** Favorite List
            If childFrmFavList IsNot Nothing Then
                If CType(childFrmFavList, frmFavoritesList).Visible = True Then
                    CType(childFrmFavList, frmFavoritesList).Hide()
                End If
            End If
            ' *** Split List
            If childFrmSplitList IsNot Nothing Then
                If CType(childFrmSplitList, frmSplitList).Visible = True Then
                    CType(childFrmSplitList, frmSplitList).Hide()
                End If
            End If
            ' *** Wall Board
            If childFrmWB IsNot Nothing Then
                If CType(childFrmWB, frmWallboard).Visible = True Then
                    CType(childFrmWB, frmWallboard).Hide()
                End If
            End If

            ' *** Message Ticker
            If childFrmMsgTicker IsNot Nothing Then
                If CType(childFrmMsgTicker, frmMessage).Visible = True Then
                    CType(childFrmMsgTicker, frmMessage).Hide()
                End If
            End If

            ' *** Agent Wall Board
            If childFrmAgtStats IsNot Nothing Then
                If CType(childFrmAgtStats, frmAgtWallboard).Visible = True Then
                    CType(childFrmAgtStats, frmAgtWallboard).Hide()
                End If
            End If
            ' Keeps the main window menu item consistent with the form now being hidden.
            MainWindowToolStripMenuItem.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Deletes files in the Log folder under the application directory whose creation date is five
    ''' or more calendar days before today. DelAgentLog runs the same logic when called directly.
    ''' </summary>
    Private Sub AutoLogDelTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoLogDelTimer.Tick
        ' *** Delete Log older than 5 days
        Dim dtFileStamp As Date
        Dim strFileName As String
        Dim curDate As Date
        Dim fiAppFileInfo As System.IO.FileInfo
        Dim spnDate As TimeSpan
        Dim strDir As String

        ' *** Get Log Directory
        strDir = My.Application.Info.DirectoryPath & "\Log"

        ' Any exception, such as a missing Log folder or a locked file, is swallowed and ends the
        ' pass, so remaining files wait for a later run.
        Try
            ' *** Get current date
            curDate = Now()

            ' *** Run thru files
            For Each strFileName In System.IO.Directory.GetFiles(strDir)

                ' CreationTime is used, not last write time, so a log file still being written to
                ' is judged by when it was first created.
                fiAppFileInfo = My.Computer.FileSystem.GetFileInfo(strFileName)
                ' *** Get creation date and time
                dtFileStamp = fiAppFileInfo.CreationTime
                ' *** Get days span betwen to dates
                spnDate = curDate.Date - dtFileStamp.Date

                ' *** If older than 5 days, delete
                If spnDate.Days >= 5 Then
                    ' Only the date parts are compared, so time of day is ignored: a file created
                    ' late on day 1 is deleted from day 6 onward, because the span is 5 days.
                    My.Computer.FileSystem.DeleteFile(strFileName)
                End If
                dtFileStamp = Nothing
                spnDate = Nothing
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Same cleanup as AutoLogDelTimer_Tick, for calling outside the timer; the same five-day rule
    ''' and silent failure apply.
    ''' </summary>
    Private Sub DelAgentLog()
        ' *** Delete Log older than 5 days
        Dim dtFileStamp As Date
        Dim strFileName As String
        Dim curDate As Date
        Dim fiAppFileInfo As System.IO.FileInfo
        Dim spnDate As TimeSpan
        Dim strDir As String

        ' *** Get Log Directory
        strDir = My.Application.Info.DirectoryPath & "\Log"

        Try
            ' *** Get current date
            curDate = Now()

            ' *** Run thru files
            For Each strFileName In System.IO.Directory.GetFiles(strDir)

                fiAppFileInfo = My.Computer.FileSystem.GetFileInfo(strFileName)
                ' *** Get creation date and time
                dtFileStamp = fiAppFileInfo.CreationTime
                ' *** Get days span betwen to dates
                spnDate = curDate.Date - dtFileStamp.Date

                ' *** If older than 5 days, delete
                If spnDate.Days >= 5 Then
                    My.Computer.FileSystem.DeleteFile(strFileName)
                End If
                dtFileStamp = Nothing
                spnDate = Nothing
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Selects the first of two active calls: only when logged in and CallInfoList holds exactly
    ''' two entries, so a single call cannot be deselected this way.
    ''' </summary>
    Private Sub LblStatusCall1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblStatusCall1.Click

        ' ******************************************
        ' *** Check BorderSides property to see if active:
        '       ToolStripStatusLabelBorderSides.All: selected
        '       ToolStripStatusLabelBorderSides.None: not selected
        ' ******************************************
        If bLoggedIn = True Then
            If CallInfoList.Count = 2 Then
                LblStatusCall1.BorderSides = ToolStripStatusLabelBorderSides.All
                LblStatusCall2.BorderSides = ToolStripStatusLabelBorderSides.None
                ' nCurIndex is 1-based and set before GetStateByCallIndex, so the state lookup and
                ' later call actions refer to the same call.
                nCurIndex = 1
                GetStateByCallIndex(1)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Selects the second call under the same conditions, giving it full borders and setting
    ''' nCurIndex to 2 before loading its state.
    ''' </summary>
    Private Sub LblStatusCall2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblStatusCall2.Click

        ' ******************************************
        ' *** Check BorderSides property to see if active:
        '       ToolStripStatusLabelBorderSides.All: selected
        '       ToolStripStatusLabelBorderSides.None: not selected
        ' ******************************************
        If bLoggedIn = True Then
            If CallInfoList.Count = 2 Then
                LblStatusCall2.BorderSides = ToolStripStatusLabelBorderSides.All
                ' The first call's label keeps only its left and right borders, which is distinct
                ' from All, the value used to mark the selected call.
                LblStatusCall1.BorderSides = ToolStripStatusLabelBorderSides.Left Or ToolStripStatusLabelBorderSides.Right
                nCurIndex = 2
                GetStateByCallIndex(2)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Handles the tray menu's custom login, logout and state messages and the close message before
    ''' passing messages on to the base form.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' The custom message numbers must match those sent by the tray menu; WM_CLOSE is the
        ' standard Windows close message.
        Const WM_LOGIN = &H7E9
        Const WM_LOGOUT = &H7EA
        Const WM_CLOSE = &H10
        Const WM_CHANGER_STATE = &H7EB
        Dim nStatus As Long
        Dim strTemp As String
        Dim strTempKey As String

        ' Every case except WM_CLOSE falls through to MyBase.WndProc at the end.
        Select Case m.Msg

            Case WM_LOGIN   ' *** User Clicked on Username on Tray Menu
                ' Delegates to AutoLogin.
                AutoLogin()

            Case WM_LOGOUT  ' *** User Clicked on Logout from Tray Menu

                ' *** Logout of CTI
                If Not childFrmSplitList Is Nothing Then

                    ' Unlike AppExit, this logout path checks each split's result and shows the
                    ' CTI error text on failure.
                    For i = 0 To CType(childFrmSplitList, frmSplitList).strSplits.Length - 1
                        If CType(childFrmSplitList, frmSplitList).strSplitKeys(i) <> "" Then
                            strTempKey = CType(childFrmSplitList, frmSplitList).strSplitKeys(i)
                            strTemp = CType(childFrmSplitList, frmSplitList).strLogin(i)
                            If CType(childFrmSplitList, frmSplitList).strLogin(i) = "Logged In" Then
                                ' Only the first 12 characters of the key are sent, as in AppExit.
                                nStatus = AxSCall1.CtiLogoutSplit(CType(childFrmSplitList, frmSplitList).strSplitKeys(i).Substring(0, 12))
                                ShowLastErrorMsg("CtiLogoutSplit", "", False, False, True, True, False)
                                ' A failed split logout ends the handler at once: later splits
                                ' stay logged in, AgentLogout is not called, and the message never
                                ' reaches the base form.
                                If nStatus <> 0 Then
                                    MsgBox(AxSCall1.CtiErrorMessage, MsgBoxStyle.Critical)
                                    Exit Sub
                                Else
                                    CType(childFrmSplitList, frmSplitList).strLogin(i) = "Logged Out"
                                    nLoginSplits = nLoginSplits - 1
                                    If nLoginSplits = 0 Then
                                        Exit For
                                    End If

                                End If
                            End If
                        End If
                    Next i

                Else
                    ' Without a split list, a failed CtiLogout likewise shows the error and skips
                    ' AgentLogout.
                    If AxSCall1.CtiLogout() <> 0 Then
                        MsgBox(AxSCall1.CtiErrorMessage, MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                End If
                ' Reached only if every CTI logout above succeeded.
                AgentLogout()

            Case WM_CLOSE  ' *** Logout and exit application
                ' Mono's Application.Exit closes each form with WM_CLOSE; once exiting, the form closes.
                If bAppExit Then
                    ' Once bAppExit is set, the close is passed to the base form so the form
                    ' actually closes.
                    MyBase.WndProc(m)
                    Exit Sub
                End If
                ' Without bAppExit, a close request is acted on only while the Exit menu item is
                ' enabled; otherwise the handler returns without calling the base form, so the
                ' window stays open.
                If mnuExit.Enabled = True Then

                    If bLoggedIn = True Then
                        If Not childFrmSplitList Is Nothing Then
                            For i = 0 To CType(childFrmSplitList, frmSplitList).strSplits.Length - 1
                                If CType(childFrmSplitList, frmSplitList).strSplitKeys(i) <> "" Then
                                    strTempKey = CType(childFrmSplitList, frmSplitList).strSplitKeys(i)
                                    strTemp = CType(childFrmSplitList, frmSplitList).strLogin(i)
                                    If CType(childFrmSplitList, frmSplitList).strLogin(i) = "Logged In" Then
                                        nStatus = AxSCall1.CtiLogoutSplit(CType(childFrmSplitList, frmSplitList).strSplitKeys(i).Substring(0, 12))
                                        CType(childFrmSplitList, frmSplitList).strLogin(i) = "Logged Out"
                                        nLoginSplits = nLoginSplits - 1
                                        If nLoginSplits = 0 Then
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next i

                        Else
                            If AxSCall1.CtiLogout() <> 0 Then
                            End If
                        End If
                        AgentLogout()
                    End If

                    ' bAppExit is set before Application.Exit so the WM_CLOSE that exit sends to
                    ' this form takes the first branch above instead of running the logout again.
                    bAppExit = True
                    Application.Exit()


                End If
                ' Returning here keeps this WM_CLOSE from reaching the base form; when exiting,
                ' the follow-up WM_CLOSE closes the form.
                Exit Sub

            Case WM_CHANGER_STATE ' *** User changed menu item state
                ' ****************************
                ' *** User has clicked on a new state in the popup menu.
                ' ****************************
                If Me.WindowState = FormWindowState.Minimized Then      ' *** Restore from minimize
                    ' A minimized form is only restored; the children are not touched in that
                    ' case.
                    Me.WindowState = FormWindowState.Normal
                Else        ' *** Show main menu
                    ' If the form is hidden, it is shown with its checked children using the same
                    ' rules as AgentWindow; if already visible nothing changes.
                    If Me.Visible = False Then
                        MainWindowToolStripMenuItem.Checked = True
                        Me.Show()
                        If bLoggedIn = True Then
                            If mnuWallboard.Checked = True And bSplitStatFlag = True Then
                                ' *** Made be minimized, so restore
                                If childFrmWB IsNot Nothing Then CType(childFrmWB, frmWallboard).Show()
                            End If

                            If mnuSplits.Checked = True Then
                                If childFrmSplitList IsNot Nothing Then CType(childFrmSplitList, frmSplitList).Show()
                            End If

                            If mnuFavorites.Checked = True Then
                                If childFrmFavList IsNot Nothing Then CType(childFrmFavList, frmFavoritesList).Show()
                            End If

                            If mnuMessage.Checked = True Then
                                ' *** Made be minimized, so restore
                                If childFrmMsgTicker IsNot Nothing Then CType(childFrmMsgTicker, frmMessage).Show()
                            End If

                            If mnuAgtStat.Checked = True And bAgtStatFlag = True Then
                                ' *** Made be minimized, so restore
                                If childFrmAgtStats IsNot Nothing Then CType(childFrmAgtStats, frmAgtWallboard).Show()
                            End If
                        End If
                    End If
                End If
        End Select
        ' *** Must be at end of sub to show tray icon:
        MyBase.WndProc(m)

    End Sub

    ''' <summary>
    ''' Double-clicking the auto answer status label toggles mnuAutoAns, copies the state to the
    ''' tray item ToolStripMenuItem29 and applies it through AutoAnswerMenuClick; it does nothing
    ''' unless logged in and the menu item is enabled.
    ''' </summary>
    Private Sub lblStatusAutoAnswer_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblStatusAutoAnswer.DoubleClick

        If bLoggedIn = True Then
            ' *** Auto Answer
            If mnuAutoAns.Enabled = True Then
                ' The menu item is flipped first, so AutoAnswerMenuClick receives the new state.
                If mnuAutoAns.Checked = True Then
                    mnuAutoAns.Checked = False
                Else
                    mnuAutoAns.Checked = True
                End If
                ToolStripMenuItem29.Checked = mnuAutoAns.Checked
                AutoAnswerMenuClick(mnuAutoAns.Checked)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the DND label toggles do-not-disturb through the CTI control, greying the
    ''' label when off; if the control reports an error, the message is shown and the menu check and
    ''' label colour are put back.
    ''' </summary>
    Private Sub lblStatusDND_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblStatusDND.DoubleClick
        Dim nStatus As Long
        If bLoggedIn = True Then
            If mnuDND.Enabled = True Then
                If mnuDND.Checked = True Then
                    mnuDND.Checked = False
                Else
                    mnuDND.Checked = True
                End If
                ToolStripMenuItem28.Checked = mnuDND.Checked
                ' The menu item has already been flipped, so Checked here is the state being
                ' requested.
                If mnuDND.Checked = True Then
                    ' -1 is the numeric value of True in Visual Basic; the outcome is read from
                    ' LastReturnValue afterwards.
                    AxSCall1.CtiDND(-1)
                    nStatus = AxSCall1.LastReturnValue
                    lblStatusDND.ForeColor = SystemColors.ControlText
                    ShowLastErrorMsg("CtiDND", "", False, False, True, True, False)

                    ' Rolls the check back to off and greys the label, so the UI matches the CTI
                    ' state after a failure.
                    If nStatus <> 0 Then
                        MsgBox(AxSCall1.CtiErrorMessage)
                        mnuDND.Checked = False
                        lblStatusDND.ForeColor = SystemColors.GrayText
                    End If
                Else
                    ' On failure the check is set back on and the label coloured normally again.
                    AxSCall1.CtiDND(False)
                    ShowLastErrorMsg("CtiDND", "", False, False, True, True, False)
                    nStatus = AxSCall1.LastReturnValue
                    lblStatusDND.ForeColor = SystemColors.GrayText
                    If nStatus <> 0 Then
                        MsgBox(AxSCall1.CtiErrorMessage)
                        mnuDND.Checked = True
                        lblStatusDND.ForeColor = SystemColors.ControlText
                    End If
                End If
                ' The resource string is passed to ShowLastErrorMsg after either branch.
                ShowLastErrorMsg(objRes.LoadString(1593), "", False, True, False, True, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts each tick as one second in nStateTime and shows the elapsed time on lblStatusTime as
    ''' zero-padded HH:MM:SS, prefixed with whole days once a day has passed.
    ''' </summary>
    Private Sub AgentStateTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgentStateTimer.Tick
        Dim intHH As String
        Dim intMM As String
        Dim intSS As String

        ' nStateTime is shared state; resetting it elsewhere restarts the displayed time.
        nStateTime = nStateTime + 1
        Dim tsElapsed As New TimeSpan(0, 0, nStateTime)

        ' Each part is padded to two digits; for example nStateTime 3725 gives 1 hour, 2 minutes
        ' and 5 seconds, shown as 01:02:05.
        If tsElapsed.Hours < 10 Then
            intHH = "0" & tsElapsed.Hours.ToString
        Else
            intHH = tsElapsed.Hours.ToString
        End If
        If tsElapsed.Minutes < 10 Then
            intMM = "0" & tsElapsed.Minutes.ToString
        Else
            intMM = tsElapsed.Minutes.ToString
        End If
        If tsElapsed.Seconds < 10 Then
            intSS = "0" & tsElapsed.Seconds.ToString
        Else
            intSS = tsElapsed.Seconds.ToString
        End If

        ' Hours never exceed 23, because full days are split off into Days.
        If tsElapsed.Days = 0 Then
            lblStatusTime.Text = intHH & ":" & intMM & ":" & intSS
        Else
            ' For example nStateTime 90061 is 1 day plus 3661 seconds, shown as 1.01:01:01.
            lblStatusTime.Text = tsElapsed.Days & "." & intHH & ":" & intMM & ":" & intSS
        End If


    End Sub


End Class
