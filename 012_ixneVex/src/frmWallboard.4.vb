' Wires the split stat wallboard form's context menu, hotkeys and close handling to the owning
' frmACDAgent form, which does nearly all the real work. AssignHotKey turns a text such as
' "Ctrl+Alt+F5" into a Keys value and sets it as the shortcut of the menu item named by an action
' string, so the key press fires the same Click handler as a mouse click. Each Click handler casts
' Owner to frmACDAgent and calls the matching method there, so the owner must be of that type
' before any menu or window event runs. On first show the form hides itself when the owner has no
' items to display.
Imports System.Runtime.InteropServices

Partial Public Class frmWallboard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Modifiers are recognised only in the order Ctrl, Alt, Shift, each with a trailing plus sign
    ''' and exact capitalisation. For example, "Alt+Ctrl+X" stops after "Alt+" and passes "Ctrl+X"
    ''' to the key table as the key name.
    ''' </summary>
    Sub AssignHotKey(ByVal strAction As String, ByVal strHotKey As String)
        If CType(Me.Owner, frmACDAgent).nLogLevel > 0 Then
            Log(LogType.SettingsRelated, LogLvl.Level1, "LOG", "", "Action", "frmAgtWallboard", 0, strAction)
            Log(LogType.SettingsRelated, LogLvl.Level1, "LOG", "", "HotKey", "frmAgtWallboard", 0, strHotKey)
        End If

        ' fsflwhmod collects the modifier flags plus the key value. keyChar is the index where the
        ' key name starts.
        Dim fsflwhmod As Integer = 0
        Dim keyChar As Integer = 0
        Dim nKeyVal As Integer
        Dim sKeyName As String

        ' A non-empty hotkey shorter than five characters matches no modifier, so it is
        ' ignored.
        If strHotKey.Trim <> String.Empty Then

            ' 131072, 262144 and 65536 equal the Windows Forms Keys.Control, Keys.Alt and
            ' Keys.Shift flags, so adding them builds a valid Keys combination.
            If strHotKey.Length >= 5 AndAlso strHotKey.Substring(0, 5) = "Ctrl+" Then
                fsflwhmod = 131072
                keyChar = 5

                ' Each length test requires at least one character after the modifier being
                ' tested. Trace "Ctrl+Alt+F5" (length 11): after "Ctrl+", 6 > 4 and "Alt+"
                ' matches, giving keyChar 9. Then 2 is not > 6, so the key name is "F5".
                If strHotKey.Length - keyChar > 4 Then
                    If strHotKey.Substring(5, 4) = "Alt+" Then
                        fsflwhmod += 262144
                        keyChar = 9

                        If strHotKey.Length - keyChar > 6 Then
                            If strHotKey.Substring(9, 6) = "Shift+" Then
                                fsflwhmod += 65536
                                keyChar = 15
                            End If
                        End If

                    ElseIf strHotKey.Length - keyChar > 6 Then
                        If strHotKey.Substring(5, 6) = "Shift+" Then
                            fsflwhmod += 65536
                            keyChar = 11
                        End If
                    End If
                End If

            ElseIf strHotKey.Length - keyChar > 4 Then
                If strHotKey.Substring(0, 4) = "Alt+" Then
                    fsflwhmod += 262144
                    keyChar = 4

                    If strHotKey.Length - keyChar > 6 Then
                        If strHotKey.Substring(4, 6) = "Shift+" Then
                            keyChar = 10
                            fsflwhmod += 65536
                        End If
                    End If
                End If
            End If


            ' With no recognised modifier, the GoTo skips the menu update, so the item keeps
            ' whatever shortcut it already had.
            If fsflwhmod = 0 Or keyChar = 0 Then
                GoTo cont
            Else
                nKeyVal = 0
                ' The rest of the text after the modifiers is the key name. The owner's
                ' hkyAsciVaues table converts it to a key value, which is added to the modifier
                ' flags.
                sKeyName = strHotKey.Substring(keyChar, strHotKey.Length - keyChar)
                nKeyVal = CType(CType(Me.Owner, frmACDAgent).hkyAsciVaues(sKeyName), Integer)
                fsflwhmod += nKeyVal
            End If

        End If


        Dim nCount As Integer
        Dim MenuHtKy As ToolStripMenuItem

        ' Exit For ends the loop after its first pass, so the action is applied once. If
        ' hkyShortcuts is empty, no menu item is changed.
        For nCount = 0 To hkyShortcuts.Length - 1
            MenuHtKy = New ToolStripMenuItem
            ' Action strings must match exactly. An unknown action leaves MenuHtKy as Nothing, and
            ' nothing is assigned.
            Select Case strAction
                Case "Hide Agent Interface" : MenuHtKy = AgentWindowToolStripMenuItem
                Case "Open Options Window" : MenuHtKy = OptionsWindowToolStripMenuItem
                Case "Make Call" : MenuHtKy = DialToolStripMenuItem
                Case "Answer Call" : MenuHtKy = AnswerToolStripMenuItem
                Case "Disconnect Call" : MenuHtKy = DisconnectToolStripMenuItem
                Case "Toggle Hold" : MenuHtKy = HoldToolStripMenuItem
                Case "Transfer Call" : MenuHtKy = TransferToolStripMenuItem
                Case "Create Conference" : MenuHtKy = ConferenceToolStripMenuItem
                Case "Redial" : MenuHtKy = RedialToolStripMenuItem
                Case "Request Assistance" : MenuHtKy = RequestAssistanceToolStripMenuItem
                Case "Record Call" : MenuHtKy = RecordToolStripMenuItem
                Case "Toggle Do Not Disturb" : MenuHtKy = DNDToolStripMenuItem
                Case "Toggle Auto Answer" : MenuHtKy = AutoAnswerToolStripMenuItem
                Case "Toggle Wrapup" : MenuHtKy = WrapupToolStripMenuItem
                Case "Show/Hide Caller Info Pop-up" : MenuHtKy = mnuCallerInfo
                Case Else : MenuHtKy = Nothing
            End Select
            ' For a blank or whitespace-only hotkey, fsflwhmod is still 0, so nKey is Keys.None.
            Dim nKey As Keys = fsflwhmod
            If Not MenuHtKy Is Nothing Then
                ' An empty hotkey text removes the item's shortcut.
                If strHotKey = "" Then
                    MenuHtKy.ShortcutKeys = Nothing
                Else
                    MenuHtKy.ShortcutKeys = nKey
                End If
            End If
            Exit For
        Next
cont:
    End Sub

    Private Sub frmWallboard_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' When the owner reports no wallboard items, the warning is shown and both of the owner's
        ' wallboard menu checks are cleared before the form hides itself.
        If CType(Me.Owner, frmACDAgent).nWBItems = 0 Then
            MsgBox("No Items Selected to be displayed in the Split Stat window!", MsgBoxStyle.Exclamation)
            CType(Me.Owner, frmACDAgent).ToolStripMenuItem9.Checked = False
            CType(Me.Owner, frmACDAgent).mnuWallboard.Checked = False
            Me.Hide()
            ' When the agent stats window is showing, it is moved up by this window's height less
            ' one pixel to close the gap this window leaves.
            If CType(Me.Owner, frmACDAgent).mnuAgtStat.Checked And CType(Me.Owner, frmACDAgent).bAgtStatFlag Then
                If Not CType(Me.Owner, frmACDAgent).childFrmAgtStats Is Nothing Then
                    If CType(Me.Owner, frmACDAgent).childFrmAgtStats.IsDisposed = False Then
                        CType(CType(Me.Owner, frmACDAgent).childFrmAgtStats, frmAgtWallboard).Top -= (Me.Height - 1)
                    End If
                End If
            End If
            ' mnuWallboard was just unchecked, so this sets the owner's bWallBoard flag to False.
            CType(Me.Owner, frmACDAgent).bWallBoard = CType(Me.Owner, frmACDAgent).mnuWallboard.Checked
        End If
    End Sub

    ''' <summary>
    ''' A message equal to the local WM_SYSCOMMAND constant, received while bClosedByMain is False,
    ''' is not passed to the base handler. Instead it triggers the owner's AppExit, and only when
    ''' the owner's Exit menu is enabled.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_SYSCOMMAND As Integer = &H10
        Select Case m.Msg
            Case WM_SYSCOMMAND
                If Not bClosedByMain Then
                    Try
                        If CType(Me.Owner, frmACDAgent).mnuExit.Enabled Then
                            CType(Me.Owner, frmACDAgent).AppExit()
                        End If
                        ' Exit Sub runs whether or not AppExit was called, so the message is
                        ' consumed either way.
                        Exit Sub
                    Catch excpt As Exception
                        ' If the owner cast or AppExit throws, the message falls through to the
                        ' base handler and gets default processing.
                        Exit Select
                    End Try
                End If
                Exit Select
            Case Else
                Exit Select
        End Select
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' The menu Click handlers below forward straight to the owner. Shortcuts set by AssignHotKey
    ''' reach the owner through these same handlers.
    ''' </summary>
    Private Sub AgentWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgentWindowToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).AgentWindow()
    End Sub

    Private Sub OptionsWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsWindowToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).OptionsWindow()
    End Sub

    Private Sub DialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DialToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).Dial()
    End Sub

    Private Sub AnswerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnswerToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).Answer()
    End Sub

    Private Sub DisconnectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisconnectToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).Disconnect()
    End Sub

    Private Sub RedialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedialToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).Redial()
    End Sub

    Private Sub HoldToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HoldToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).Hold()
    End Sub

    Private Sub TransferToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransferToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).Transfer()
    End Sub

    Private Sub ConferenceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConferenceToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).Conference()
    End Sub

    Private Sub RequestAssistanceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RequestAssistanceToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).Req_Assistance()
    End Sub

    Private Sub RecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecordToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).CallRec()
    End Sub

    ''' <summary>
    ''' The clicked item is passed on, which gives the owner's handler access to the item that
    ''' raised the event.
    ''' </summary>
    Private Sub DNDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DNDToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).subDND(sender)
    End Sub

    Private Sub AutoAnswerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoAnswerToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).AutoAns(sender)
    End Sub

    Private Sub WrapupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WrapupToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).ToggleWrapup()
    End Sub


    ''' <summary>
    ''' Toggles the owner's caller-info pop-up. The wallboard's check mark and the owner's matching
    ''' menu check are kept in step with its visibility. Nothing happens when the owner has no
    ''' pop-up instance.
    ''' </summary>
    Private Sub CallerInfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCallerInfo.Click
        If Not CType(Me.Owner, frmACDAgent).dlgScreenPop Is Nothing Then
            If CType(CType(Me.Owner, frmACDAgent).dlgScreenPop, dlgScreenPop).Visible = False Then
                CType(CType(Me.Owner, frmACDAgent).dlgScreenPop, dlgScreenPop).Show()
                mnuCallerInfo.Checked = True
                CType(Me.Owner, frmACDAgent).CallerInformationPopupToolStripMenuItem.Checked = True
            ElseIf CType(CType(Me.Owner, frmACDAgent).dlgScreenPop, dlgScreenPop).Visible = True Then
                CType(CType(Me.Owner, frmACDAgent).dlgScreenPop, dlgScreenPop).Hide()
                mnuCallerInfo.Checked = False
                CType(Me.Owner, frmACDAgent).CallerInformationPopupToolStripMenuItem.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any exception from the owner's OnExit is caught and discarded, so an Exit click never raises
    ''' an error from this form.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Try
            CType(Me.Owner, frmACDAgent).OnExit()
        Catch excpt As Exception
        End Try
    End Sub
End Class
