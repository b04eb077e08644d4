Partial Public Class frmFavoritesList
    Inherits System.Windows.Forms.Form

    ' Error Trapping: Complete
    '------------------------------------------------------------------------------
    ' Declarations
    '------------------------------------------------------------------------------

    '------------------------------------------------------------------------------
    ' Functions to manages the Registry information for the Favorite Lists
    '------------------------------------------------------------------------------
    '-- Save the Favorite List by Agent ID
    Public Function SaveFavesList() As Boolean
        ' Error Trapping: Complete

        Dim faveKey As Microsoft.Win32.RegistryKey = Nothing
        Dim faveSubKey As Microsoft.Win32.RegistryKey = Nothing
        Dim keyx, i As Integer
        Dim sfpValue As String  ' Sub field part of the value
        '------------------------------------------------------------------------------
        ' Get the new list of Favorite Items into the registry
        '------------------------------------------------------------------------------
        Try
            ' Delete the existing Favorite List tree for this Agent
            faveKey = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.CurrentUser, Microsoft.Win32.RegistryView.Default)
            ' Opened writable so its values can be deleted. Nothing here only means no list was
            ' saved yet for this agent, and the save still goes on. This path must match the one
            ' written below.
            faveSubKey = faveKey.OpenSubKey("Software\ACD\Agent\Favorite List\" & strAgentStructure(1), True)

            If Not (faveSubKey Is Nothing) Then
                ' Every existing AGENT value is deleted by name, so gaps in the numbering are
                ' handled.
                For Each valueName As String In faveSubKey.GetValueNames()
                    If valueName.StartsWith("AGENT") Then faveSubKey.DeleteValue(valueName, False)
                Next
                faveSubKey.Close()
            End If

            faveKey.Close()
            '-- Set the registry
            For keyx = 0 To 12
                ' "Z" marks an empty slot, which is not written. Any other type must be at least
                ' five characters long for Substring(0, 5). Types starting with "Agent" must be at
                ' least eight long for Substring(6, 2).
                If strTypes(keyx) <> "Z" Then
                    ' Test the first five chars of this Key name
                    If strTypes(keyx).Substring(0, 5) <> "Agent" Then
                        ' Set the Key Value to the Object
                        If strTypes(keyx) = "Split" Then
                            ' The stored form is prefix, name, "^", destination. For example,
                            ' Split "Sales" with destination "4100" gives "KEYGR-Sales^4100".
                            ' Other non-agent types use KEYCS. Agent types use KEYID with the
                            ' destination, or KEYNM with the name only.
                            sfpValue = ("KEYGR-" & strFaves(keyx) & "^" & strDests(keyx))
                        Else
                            sfpValue = ("KEYCS-" & strFaves(keyx) & "^" & strDests(keyx))
                        End If
                    Else
                        ' Test the ID part of this Key name
                        If strTypes(keyx).Substring(6, 2) = "ID" Then
                            ' Set the Key Value to the Object ID
                            sfpValue = ("KEYID-" & strFaves(keyx) & "^" & strDests(keyx))

                        Else
                            ' Set the Key Value to the Object Name
                            sfpValue = ("KEYNM-" & strFaves(keyx))
                        End If
                    End If
                    ' Value names are one-based, so slot 0 is stored as AGENT1. Skipped slots
                    ' leave gaps: filled slots 0 and 2 give AGENT1 and AGENT3. Registry.SetValue
                    ' creates the subkey when it does not exist, so the first save for an agent
                    ' works even when nothing was opened above.
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Favorite List\" & strAgentStructure(1), "AGENT" & CStr(keyx + 1), sfpValue)
                End If
            Next keyx
            Return True
        Catch eSave As System.Exception
            ' Any failure is shown and reported as False, and values already deleted above stay deleted.
            MsgBox(eSave.ToString, MsgBoxStyle.Critical)
            Return False
        Finally
            If faveSubKey IsNot Nothing Then faveSubKey.Close()
            If faveKey IsNot Nothing Then faveKey.Close()
        End Try

    End Function


    Private Sub frmFavoritesList_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Move
        ' Error Trapping: Complete
        '------------------------------------------------------------------------------
        '   Reposition the Favorite Call Popup Menu so that it stays consistent with
        '   the List Panels being hidden or shown.
        '------------------------------------------------------------------------------
        Try

            With Me
                ' The panel stays aligned with the owner's left edge. It sits just below the split
                ' list when mnuSplits is checked, otherwise just below the owner. The -1 and -2
                ' overlap that edge by one or two pixels.
                .Left = Me.Owner.Location.X
                If CType(Me.Owner, frmACDAgent).mnuSplits.Checked = True Then
                    .Top = (CType(Me.Owner, frmACDAgent).childFrmSplitList.Top + CType(Me.Owner, frmACDAgent).childFrmSplitList.Height) - 1
                Else
                    .Top = (CType(Me.Owner, frmACDAgent).Location.Y + CType(Me.Owner, frmACDAgent).Height) - 2
                End If

            End With
            ' Focus goes back to the owner after each move unless the owner is minimized. Any
            ' failure, such as an owner that is not a frmACDAgent, is ignored.
            If CType(Me.Owner, frmACDAgent).WindowState <> FormWindowState.Minimized Then
                CType(Me.Owner, frmACDAgent).Focus()
            End If

        Catch eMove As System.Exception

        End Try

    End Sub

    Friend Function FaveCount() As Integer
        ' Error Trapping: Complete
        '------------------------------------------------------------------------------
        ' Returns the number of Favorite Items
        '------------------------------------------------------------------------------
        Return nFavCnt
    End Function
    Private Sub mnuCall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCall.Click
        ' Error Trapping: Complete
        '------------------------------------------------------------------------------
        ' Front of Hierarchy to initiate the Call Method
        '------------------------------------------------------------------------------
        Dim i As Integer

        ' Reset before dialling so that a True left over from an earlier call cannot make a failed
        ' MakeCall update strLastDialed.
        bFavCallSuccess = False
        Try
            '-- Determine which was selected and process accordingly
            For i = 0 To strFaves.Length - 1
                ' "ZZZZ" marks an empty slot in strFaves. Slot i is shown on button btnFave(i+1).
                If strFaves(i) <> "ZZZZ" Then
                    '-- Finds the last topmost clicked
                    If (CType(Me.Controls("btnFave" & CStr(i + 1)), RollButton1).CheckState(2)) Then
                        ' Only the first slot whose button reports CheckState(2) is acted on,
                        ' because Exit For ends the loop after it.
                        If strTypes(i) <> "Split" Then

                            If strTypes(i).StartsWith("Agent") Then
                                Dim sCallAgentPhoneArray(2) As String
                                ' Agent destinations are "$"-separated, and element 1 is the
                                ' number dialled. This assignment replaces the array declared
                                ' above, so its size does not matter. Without a "$", index 1 is
                                ' out of range and the catch reports the failure.
                                sCallAgentPhoneArray = Split(CStr(strDests(i)), "$")
                                '-- CALL Agent
                                CType(Me.Owner, frmACDAgent).nCallType = 1
                                CType(Me.Owner, frmACDAgent).MakeCall(Trim(sCallAgentPhoneArray(1)))
                                If bFavCallSuccess = True Then
                                    CType(Me.Owner, frmACDAgent).strLastDialed = Trim(sCallAgentPhoneArray(1))
                                End If

                            Else
                                '-- CALL External
                                CType(Me.Owner, frmACDAgent).nCallType = 1
                                CType(Me.Owner, frmACDAgent).MakeCall(Trim(strDests(i)))
                                If bFavCallSuccess = True Then
                                    CType(Me.Owner, frmACDAgent).strLastDialed = Trim(strDests(i))
                                End If

                            End If

                        Else
                            '-- CALL Split/Skill
                            CType(Me.Owner, frmACDAgent).nCallType = 2
                            ' Split calls use call type 2 and, unlike the other types, never
                            ' update strLastDialed.
                            CType(Me.Owner, frmACDAgent).MakeCall(Trim(strDests(i)))
                        End If
                        Exit For
                    End If
                End If
            Next i
        Catch ePlaceCall As System.Exception
            bFavCallSuccess = False
            MsgBox("Calling Favorite Item Failed!", MsgBoxStyle.Critical)
        End Try


    End Sub
    Private Sub mnuXfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuXfer.Click
        ' Error Trapping: Complete
        '------------------------------------------------------------------------------
        ' Front of Hierarchy to initiate the Transfer Method
        '------------------------------------------------------------------------------
        Dim i As Integer

        ' If bXfer is False, a transfer to the selected slot is started. If it is True, one is
        ' already in progress and this same menu item completes it.
        Try
            '-- If we've already selected transfer then complete it
            If CType(Me.Owner, frmACDAgent).bXfer = False Then
                '-- Determined which was selected and process accordingly
                For i = 0 To strFaves.Length - 1
                    If strFaves(i) <> "ZZZZ" Then
                        '-- Finds the last topmost clicked
                        If (CType(Me.Controls("btnFave" & CStr(i + 1)), RollButton1).CheckState(2)) Then
                            ' Split transfers pass the group ID and name with type 1. Agent and
                            ' external transfers set strLastDialed first and then use type 2 with
                            ' InitXfer.
                            If strTypes(i) = "Split" Then
                                '-- XFER Split/Skill
                                CType(Me.Owner, frmACDAgent).nxferType = 1
                                CType(Me.Owner, frmACDAgent).strXferGrpID = strDests(i)
                                CType(Me.Owner, frmACDAgent).strXferGrpName = strFaves(i)
                                CType(Me.Owner, frmACDAgent).performXfer()
                            Else
                                If strTypes(i).StartsWith("Agent") Then
                                    '-- XFER Agent
                                    Dim sCallAgentPhoneArray(2) As String
                                    ' A destination without "$" yields one element, so index 1
                                    ' throws and the catch shows the transfer failure message.
                                    sCallAgentPhoneArray = Split(CStr(strDests(i)), "$")
                                    If sCallAgentPhoneArray(1) IsNot Nothing Then
                                        CType(Me.Owner, frmACDAgent).strLastDialed = Trim(sCallAgentPhoneArray(1))
                                    End If

                                Else

                                    '-- XFER External
                                    CType(Me.Owner, frmACDAgent).strLastDialed = Trim(strDests(i))

                                End If

                                CType(Me.Owner, frmACDAgent).nxferType = 2
                                CType(Me.Owner, frmACDAgent).InitXfer()
                            End If
                            Exit For
                        End If
                    End If
                Next i
                '-- Transfer is enabled so complete the transfer
            Else
                CType(Me.Owner, frmACDAgent).CompleteXfer()
            End If
        Catch ePlaceTransfer As System.Exception
            MsgBox("Transfer to Favorite Item Failed!", MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub frmFavoritesList_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Error Trapping: Complete
        '------------------------------------------------------------------------------
        '   Set the Popup Menu
        '------------------------------------------------------------------------------
        Try
            ' Failures are ignored, so the panel still shows even if the owner cannot set up the
            ' popup menu.
            CType(Me.Owner, frmACDAgent).EnableFavPopupMenu()
        Catch eEnablePopup As System.Exception

        End Try

    End Sub
    Private Sub mnuConf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConf.Click
        ' Error Trapping: Complete
        '------------------------------------------------------------------------------
        ' Front of Hierarchy to initiate the Conferencing the Favorite
        '------------------------------------------------------------------------------
        Dim i As Integer

        ' If bConf is False, a consult toward the selected slot is started. If it is True, this
        ' completes the conference.
        Try
            '-- If we have not choose to conference then Do a conference
            If CType(Me.Owner, frmACDAgent).bConf = False Then
                '-- Determine which was selected and process accordingly
                For i = 0 To strFaves.Length - 1
                    If strFaves(i) <> "ZZZZ" Then
                        '-- Finds the last topmost clicked
                        If (CType(Me.Controls("btnFave" & CStr(i + 1)), RollButton1).CheckState(2)) Then
                            ' A Split slot does nothing here but still ends the loop, so no later
                            ' slot is tried.
                            If strTypes(i) = "Split" Then
                                '-- There are no Conference candidate as an Split/Skill Group.
                            Else
                                If strTypes(i).StartsWith("Agent") Then
                                    Dim sCallAgentPhoneArray(2) As String
                                    sCallAgentPhoneArray = Split(CStr(strDests(i)), "$")  ' This test is borrowed from Xfer 
                                    If sCallAgentPhoneArray(1) IsNot Nothing Then
                                        CType(Me.Owner, frmACDAgent).strLastDialed = Trim(sCallAgentPhoneArray(1))
                                    End If
                                Else
                                    CType(Me.Owner, frmACDAgent).strLastDialed = Trim(strDests(i))
                                End If
                                CType(Me.Owner, frmACDAgent).nxferType = 2
                                CType(Me.Owner, frmACDAgent).StartConsult(0, "Conference")
                            End If
                            Exit For
                        End If
                    End If
                Next i
                '-- If we have the Conference option chosen then do the Conference
            Else
                CType(Me.Owner, frmACDAgent).StartConference(0)
            End If
        Catch eConferenceCall As System.Exception
            MsgBox("Conference with Favorite Item Failed!", MsgBoxStyle.Critical)
        End Try


    End Sub

    Private Sub InitCompoText()
        ' Error Trapping: Complete
        '------------------------------------------------------------------------------
        ' Set the Composite Popup Menu Items 
        '------------------------------------------------------------------------------
        Try
            ' If any load throws, the catch skips the remaining assignments and those items keep
            ' their previous text.
            cmsActions.Text = objRes.LoadString(1518)
            mnuCall.Text = objRes.LoadString(1519)
            mnuXfer.Text = objRes.LoadString(1520)
            mnuConf.Text = objRes.LoadString(1521)
            mnuAdd.Text = objRes.LoadString(1522)
            mnuAddAgent.Text = objRes.LoadString(1523)
            mnuAddSplit.Text = objRes.LoadString(1524)
            mnuAddExternal.Text = objRes.LoadString(1525)
            mnuEdit.Text = objRes.LoadString(1526)
            mnuRemove.Text = objRes.LoadString(1527)
            mnuAuto.Text = objRes.LoadString(1528)
            mnuByName.Text = objRes.LoadString(1529)
            mnuByUsage.Text = objRes.LoadString(1530)
            mnuByType.Text = objRes.LoadString(1531)
            ' The leading "&" makes the first character of the loaded text the keyboard access
            ' key.
            mnuCancel.Text = "&" & objRes.LoadString(1463) '&Cancel
            mnuClose1.Text = "&" & objRes.LoadString(1532) '&Close
            mnuClose.Text = "&" & objRes.LoadString(1532) '&Close
        Catch eSetText As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' WM_CLOSE is intercepted so that closing this panel on its own goes through the main form's
    ''' exit. When bClosedByMain is True the message passes straight to the base class.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Error Trapping: Complete
        Const WM_CLOSE As Integer = &H10
        Select Case m.Msg
            Case WM_CLOSE
                '-- Only clean up if the Main Form didn't start the Process(s)
                If bClosedByMain = False Then
                    Try
                        If CType(Me.Owner, frmACDAgent).mnuExit.Enabled = True Then
                            CType(Me.Owner, frmACDAgent).AppExit()
                        End If
                        ' Returning here without calling the base WndProc swallows WM_CLOSE, so
                        ' the panel stays open unless AppExit closes it. If the owner check
                        ' throws, the catch falls through to the base call and the close goes
                        ' ahead normally.
                        Exit Sub
                    Catch eCheckExit As System.Exception

                    End Try

                End If
        End Select

        MyBase.WndProc(m)
    End Sub
#Region "Main Form Functions"
    '  Frees up the need to re-position the cursor each time from the CallControl Window
    Private Sub AgentWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgentWindowToolStripMenuItem.Click
        ' These handlers forward to the owner and cast it to frmACDAgent without a catch. Only the
        ' exit handler below catches a failure.
        CType(Me.Owner, frmACDAgent).AgentWindow()
    End Sub
    Private Sub OptionsWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsWindowToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).OptionsWindow()
    End Sub
    Private Sub DialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DialToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).Dial()
    End Sub
    '-- We only need one Code Unit for the calls (from CSTATION function)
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
    Private Sub DNDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DNDToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).subDND(sender)
    End Sub
    Private Sub AutoAnswerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoAnswerToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).AutoAns(sender)
    End Sub
    Private Sub WrapupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WrapupToolStripMenuItem.Click
        CType(Me.Owner, frmACDAgent).ToggleWrapup()
    End Sub

    Private Sub mnuCallerInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCallerInfo.Click
        ' Toggles the caller information popup and keeps this menu's check mark in step with the
        ' owner's. Nothing happens while dlgScreenPop is Nothing.
        If CType(Me.Owner, frmACDAgent).dlgScreenPop IsNot Nothing AndAlso CType(Me.Owner, frmACDAgent).dlgScreenPop.Visible = False Then
            CType(Me.Owner, frmACDAgent).dlgScreenPop.Show()
            mnuCallerInfo.Checked = True
            CType(Me.Owner, frmACDAgent).CallerInformationPopupToolStripMenuItem.Checked = True
        ElseIf CType(Me.Owner, frmACDAgent).dlgScreenPop IsNot Nothing AndAlso CType(Me.Owner, frmACDAgent).dlgScreenPop.Visible = True Then
            CType(Me.Owner, frmACDAgent).dlgScreenPop.Hide()
            mnuCallerInfo.Checked = False
            CType(Me.Owner, frmACDAgent).CallerInformationPopupToolStripMenuItem.Checked = False
        End If
    End Sub
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Try
            CType(Me.Owner, frmACDAgent).OnExit()
        Catch eClickExit As System.Exception

        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Each handler clears the current flag on the other twelve buttons, and button 1 starts at 2
    ''' to skip itself. All thirteen buttons must be direct children of the form, because this
    ''' lookup by name searches only the form's own collection.
    ''' </summary>
    Private Sub btnFave1_MyMouseEnter() Handles btnFave1.MyMouseEnter
        ' Determine which Button is Current and Reset all others
        Dim li As Integer
        For li = 2 To 13
            CType(Me.Controls("btnFave" & CStr(li)), RollButton1).SetCurrent(False)
        Next li
    End Sub
    Private Sub btnFave2_MyMouseEnter() Handles btnFave2.MyMouseEnter
        ' Determine which Button is Current and Reset all others
        Dim li As Integer
        For li = 1 To 13
            If li <> 2 Then CType(Me.Controls("btnFave" & CStr(li)), RollButton1).SetCurrent(False)
        Next li
    End Sub
    Private Sub btnFave3_MyMouseEnter() Handles btnFave3.MyMouseEnter
        ' Determine which Button is Current and Reset all others
        Dim li As Integer
        For li = 1 To 13
            If li <> 3 Then CType(Me.Controls("btnFave" & CStr(li)), RollButton1).SetCurrent(False)
        Next li
    End Sub
    Private Sub btnFave4_MyMouseEnter() Handles btnFave4.MyMouseEnter
        ' Determine which Button is Current and Reset all others
        Dim li As Integer
        For li = 1 To 13
            If li <> 4 Then CType(Me.Controls("btnFave" & CStr(li)), RollButton1).SetCurrent(False)
        Next li
    End Sub
    Private Sub btnFave5_MyMouseEnter() Handles btnFave5.MyMouseEnter
        ' Determine which Button is Current and Reset all others
        Dim li As Integer
        For li = 1 To 13
            If li <> 5 Then CType(Me.Controls("btnFave" & CStr(li)), RollButton1).SetCurrent(False)
        Next li
    End Sub
    Private Sub btnFave6_MyMouseEnter() Handles btnFave6.MyMouseEnter
        ' Determine which Button is Current and Reset all others
        Dim li As Integer
        For li = 1 To 13
            If li <> 6 Then CType(Me.Controls("btnFave" & CStr(li)), RollButton1).SetCurrent(False)
        Next li
    End Sub
    Private Sub btnFave7_MyMouseEnter() Handles btnFave7.MyMouseEnter
        ' Determine which Button is Current and Reset all others
        Dim li As Integer
        For li = 1 To 13
            If li <> 7 Then CType(Me.Controls("btnFave" & CStr(li)), RollButton1).SetCurrent(False)
        Next li
    End Sub
    Private Sub btnFave8_MyMouseEnter() Handles btnFave8.MyMouseEnter
        ' Determine which Button is Current and Reset all others
        Dim li As Integer
        For li = 1 To 13
            If li <> 8 Then CType(Me.Controls("btnFave" & CStr(li)), RollButton1).SetCurrent(False)
        Next li
    End Sub
    Private Sub btnFave9_MyMouseEnter() Handles btnFave9.MyMouseEnter
        ' Determine which Button is Current and Reset all others
        Dim li As Integer
        For li = 1 To 13
            If li <> 9 Then CType(Me.Controls("btnFave" & CStr(li)), RollButton1).SetCurrent(False)
        Next li
    End Sub
    Private Sub btnFave10_MyMouseEnter() Handles btnFave10.MyMouseEnter
        ' Determine which Button is Current and Reset all others
        Dim li As Integer
        For li = 1 To 13
            If li <> 10 Then CType(Me.Controls("btnFave" & CStr(li)), RollButton1).SetCurrent(False)
        Next li
    End Sub
    Private Sub btnFave11_MyMouseEnter() Handles btnFave11.MyMouseEnter
        ' Determine which Button is Current and Reset all others
        Dim li As Integer
        For li = 1 To 13
            If li <> 11 Then CType(Me.Controls("btnFave" & CStr(li)), RollButton1).SetCurrent(False)
        Next li
    End Sub
    Private Sub btnFave12_MyMouseEnter() Handles btnFave12.MyMouseEnter
        ' Determine which Button is Current and Reset all others
        Dim li As Integer
        For li = 1 To 13
            If li <> 12 Then CType(Me.Controls("btnFave" & CStr(li)), RollButton1).SetCurrent(False)
        Next li
    End Sub
    Private Sub btnFave13_MyMouseEnter() Handles btnFave13.MyMouseEnter
        ' Determine which Button is Current and Reset all others
        Dim li As Integer
        For li = 1 To 13
            If li <> 13 Then CType(Me.Controls("btnFave" & CStr(li)), RollButton1).SetCurrent(False)
        Next li
    End Sub
    ''' <summary>
    ''' nSelected is a one-based button number, unlike the zero-based slot index, and -1 means no
    ''' button is selected.
    ''' </summary>
    Private Sub cmsType_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles cmsType.Closing
        ' Disable the current one
        If nSelected <> -1 Then CType(Me.Controls("btnFave" & CStr(nSelected)), RollButton1).SetCurrent(False)
    End Sub
    Private Sub cmsOptions_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles cmsOptions.Closing
        ' Disable the current one
        If nSelected <> -1 Then CType(Me.Controls("btnFave" & CStr(nSelected)), RollButton1).SetCurrent(False)
    End Sub

End Class
