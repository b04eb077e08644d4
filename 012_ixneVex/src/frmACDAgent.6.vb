' Part of the main agent form that handles call transfer and conference, clicks on the per-call
' status labels, and loading settings from the registry and SmartCall.ini. Transfer and conference
' each run in two steps: while bXfer or bConf is false, the call opens a single helper dialog;
' once the flag is true, the next call completes the action through the AxSCall1 control. The
' bXferPrsd and bConfPrsd flags block re-entry while a step runs and are cleared on every exit
' path. After a completed transfer, the method matches dlgPopList popups against the calls still
' in CallInfoList and either finalises or closes the popup of the call that left.
' getRegistrySettings fills many shared fields with a fixed default for each missing value.
Imports System.ComponentModel
Imports System.IO
Imports System.Resources
Imports Microsoft.Win32
Imports SCALLLib
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Security
Imports System.Data.SqlClient

Partial Friend Class frmACDAgent
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Called once to open the transfer dialog and again, after bXfer has been set, to complete the
    ''' transfer and tidy up the caller popups.
    ''' </summary>
    Friend Sub Transfer()
        ' Re-entrancy guard: a second call while one is still running returns at once; every exit
        ' path below clears the flag again.
        If bXferPrsd = True Then
            Exit Sub
        Else
            bXferPrsd = True
        End If

        Try
            If Not bXfer Then
                'Only show one instance of the transfer dialog.
                If Me.dlgTransfer IsNot Nothing AndAlso CType(Me.dlgTransfer, System.Windows.Forms.Form).Visible Then
                    ' The flag must be cleared here, because this exit skips the reset at the end
                    ' of the method.
                    bXferPrsd = False
                    Exit Sub
                End If
                Me.dlgTransfer = New dlgTransfer
                ' Making the dialog an owned form keeps it above the agent form and minimises it
                ' along with that form.
                AddOwnedForm(dlgTransfer)
                Try
                    Me.dlgTransfer.Show()
                Catch exShow As Exception
                    ' When IsPopVisible reports a popup on screen, the error box is shown
                    ' system-modal so it is not hidden behind other windows.
                    If IsPopVisible() = False Then
                        MsgBox(objRes.LoadString(1625) & vbCrLf & _
                               exShow.Message)
                    Else
                        MsgBox(objRes.LoadString(1625) & vbCrLf & _
                               exShow.Message, MsgBoxStyle.SystemModal)
                    End If
                    'Logger
                    If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, _
                                    objRes.LoadString(1625) & exShow.Message)
                End Try
            Else
                AxSCall1.CtiTransfer()
                ' Only a zero result runs the popup cleanup below; any other result leaves the
                ' popups as they are, but bXfer is still cleared afterwards.
                Dim lRC As Long = ShowLastErrorMsg(objRes.LoadString(104), "frmACDAGent::tbtTransfer", True, True, True, True, False)
                If lRC = 0 Then
                    'close conference form if still open.
                    If Me.dlgConference IsNot Nothing AndAlso _
                        Not CType(Me.dlgConference, dlgConference).IsDisposed AndAlso _
                        CType(Me.dlgConference, dlgConference).Visible Then CType(Me.dlgConference, dlgConference).Close()
                    blnInCall = False
                    ' With exactly one popup, that popup belongs to the transferred call, so it is
                    ' finalised or closed here without any call-id matching.
                    If dlgPopList.Count = 1 Then
                        blnInCall = False
                        If Me.dlgScreenPop IsNot Nothing Then
                            If Not CType(Me.dlgScreenPop, dlgScreenPop).IsDisposed Then
                                If CType(Me.dlgScreenPop, dlgScreenPop).bCCode Then
                                    ' VB treats a string compared with Nothing as the empty
                                    ' string, so an empty completion code also disables Save.
                                    If CType(Me.dlgScreenPop, dlgScreenPop).strCode <> Nothing Then
                                        CType(Me.dlgScreenPop, dlgScreenPop).btnSave.Enabled = True
                                    Else
                                        CType(Me.dlgScreenPop, dlgScreenPop).btnSave.Enabled = False
                                    End If
                                    ' The disconnect time comes from the telephony server clock
                                    ' rather than the local clock.
                                    CType(Me.dlgScreenPop, dlgScreenPop).dteDisconnect = AxSCall1.CtiGetServerTime
                                    CType(Me.dlgScreenPop, dlgScreenPop).btnCancel.Text = "&Close"
                                    CType(Me.dlgScreenPop, dlgScreenPop).EnableCompCodeCancel()
                                    DisplayAgtState()
                                    ' A popup hidden earlier is shown again so the agent can enter
                                    ' the completion code, and its menu items are re-enabled.
                                    If CType(Me.dlgScreenPop, dlgScreenPop).Visible = False Then
                                        CType(Me.dlgScreenPop, dlgScreenPop).Show()
                                        mnuCallerInfo.Checked = True
                                        CallerInformationPopupToolStripMenuItem.Enabled = True
                                    End If
                                Else
                                    ' Without a completion code there is nothing left to enter, so
                                    ' the popup is closed and its list entry at index 0 is
                                    ' removed.
                                    CType(Me.dlgScreenPop, dlgScreenPop).Close()
                                    mnuCallerInfo.Checked = False
                                    mnuCallerInfo.Enabled = False
                                    CallerInformationPopupToolStripMenuItem.Checked = False
                                    CallerInformationPopupToolStripMenuItem.Enabled = False
                                    dlgPopList.RemoveAt(0)
                                End If
                            Else
                                dlgPopList.RemoveAt(0)
                            End If
                        End If
                    Else
                        ' With several popups, the one to finalise is either the form's current
                        ' dlgScreenPop or the partner of a popup whose call is still active.
                        Dim dlgscreen As dlgScreenPop = Nothing
                        Dim dlgscreenindex As Integer = 0
                        ' With no calls left, the current popup is used with index Count - 1; an
                        ' empty dlgPopList gives -1, which the RemoveAt checks below skip.
                        If CallInfoList.Count = 0 Then
                            dlgscreen = CType(Me.dlgScreenPop, dlgScreenPop)
                            dlgscreenindex = dlgPopList.Count - 1
                        Else
                            ' Finds the first popup whose call id is still in CallInfoList; the
                            ' loops stop at the first match.
                            For i = 0 To dlgPopList.Count - 1
                                Dim dlg As dlgScreenPop = dlgPopList.Item(i)
                                For j = 0 To CallInfoList.Count - 1
                                    Dim callinfo As CallDetails = CallInfoList.Item(j)
                                    If callinfo.callid = dlg.callinfo.callid Then
                                        If i = 0 Then
                                            ' The popup is the other of the first two: a match
                                            ' for the first popup takes the popup at index 1,
                                            ' any later match takes index 0.
                                            ' Both reads assume dlgPopList holds at least two
                                            ' popups.
                                            dlgscreen = dlgPopList.Item(1)
                                            dlgscreenindex = 1
                                        Else
                                            dlgscreen = dlgPopList.Item(0)
                                            dlgscreenindex = 0
                                        End If
                                        Exit For
                                    End If
                                Next
                                If Not dlgscreen Is Nothing Then
                                    Exit For
                                End If
                            Next
                        End If

                        If Not dlgscreen Is Nothing Then
                            If CallInfoList.Count = 0 Then
                                blnInCall = False
                                If Not dlgscreen.IsDisposed Then
                                    If dlgscreen.bCCode Then
                                        If dlgscreen.strCode <> Nothing Then
                                            dlgscreen.btnSave.Enabled = True
                                        Else
                                            dlgscreen.btnSave.Enabled = False
                                        End If
                                        dlgscreen.dteDisconnect = AxSCall1.CtiGetServerTime
                                        dlgscreen.btnCancel.Text = "&Close"
                                        dlgscreen.EnableCompCodeCancel()
                                        DisplayAgtState()
                                        If dlgscreen.Visible = False Then dlgscreen.Show()
                                    Else
                                        'Modify PRB0057258 Enable user select no compCode
                                        dlgscreen.Close()
                                        ' Skips the removal when the index is -1, i.e. when
                                        ' dlgPopList was empty, because RemoveAt(-1) would throw.
                                        If Not dlgscreenindex = -1 Then
                                            dlgPopList.RemoveAt(dlgscreenindex)
                                        End If
                                    End If
                                Else
                                    If Not dlgscreenindex = -1 Then
                                        dlgPopList.RemoveAt(dlgscreenindex)
                                    End If
                                End If
                            Else

                                ' The chosen popup is finalised only if its call id is no longer
                                ' in CallInfoList; a popup whose call is still active is left
                                ' untouched.
                                Dim blnFound As Boolean = False
                                For i = 0 To CallInfoList.Count - 1
                                    Dim CallConn As CallDetails = Nothing
                                    CallConn = CallInfoList.Item(i)
                                    If CallConn.callid = dlgscreen.callinfo.callid Then
                                        blnFound = True
                                    End If
                                Next

                                If Not blnFound Then
                                    If Not dlgscreen.IsDisposed Then
                                        If dlgscreen.bCCode Then
                                            If dlgscreen.strCode <> Nothing Then
                                                dlgscreen.btnSave.Enabled = True
                                            Else
                                                dlgscreen.btnSave.Enabled = False
                                            End If
                                            dlgscreen.dteDisconnect = AxSCall1.CtiGetServerTime
                                            dlgscreen.btnCancel.Text = "&Close"
                                            dlgscreen.EnableCompCodeCancel()
                                            DisplayAgtState()
                                            If dlgscreen.Visible = False Then dlgscreen.Show()
                                        Else
                                            'Modify PRB0057258 Enable user select no compCode
                                            dlgscreen.Close()
                                            ' On this path the index is always 0 or 1, set by the
                                            ' search above, so no -1 check is made.
                                            dlgPopList.RemoveAt(dlgscreenindex)
                                        End If
                                    Else
                                        If Not dlgscreenindex = -1 Then
                                            dlgPopList.RemoveAt(dlgscreenindex)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' Cleared whatever lRC returned, so the next call opens the dialog again rather
                ' than retrying the completion.
                bXfer = False
            End If
        Catch ex As Exception
            ' Any error resets both flags so that a later call can start over; the message is
            ' written to the log only when logging is enabled.
            bXfer = False
            'Logger
            If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, ex.Message)
            bXferPrsd = False
        End Try
        ' Normal exit: clears the guard so the next button press is accepted.
        bXferPrsd = False
    End Sub

    ''' <summary>
    ''' Handles the toolbar button and both menu entries; it follows the same two-step flow as
    ''' Conference, but also restores a remembered dialog position.
    ''' </summary>
    Private Sub tbtConference_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbtConference.Click, mnuConference.Click, ToolStripMenuItem23.Click
        ' Re-entrancy guard matching the one in Transfer.
        If bConfPrsd = True Then Exit Sub Else bConfPrsd = True

        If Not bConf Then
            'CHECK IF CONFERENCE FORM ALREADY VISIBLE
            'only one instance of conference form can be opened
            If Me.dlgConference IsNot Nothing Then
                If CType(Me.dlgConference, System.Windows.Forms.Form).Visible Then
                    bConfPrsd = False
                    Exit Sub
                End If
            End If
            Me.dlgConference = New dlgConference
            AddOwnedForm(dlgConference)
            Try
                ' A value of -100 in either coordinate means no position is remembered, so the
                ' dialog keeps its default placement; otherwise it is placed manually at
                ' pntConfPos.
                If pntConfPos.X <> -100 AndAlso pntConfPos.Y <> -100 Then
                    'we are in the middle of a conference and already know the pop-up position
                    DirectCast(Me.dlgConference, dlgConference).StartPosition = FormStartPosition.Manual
                    DirectCast(Me.dlgConference, dlgConference).Location = pntConfPos
                End If
                Me.dlgConference.Show()
            Catch exShow As Exception
                If IsPopVisible() = False Then
                    MsgBox(objRes.LoadString(1626) & vbCrLf & _
                           exShow.Message)
                Else
                    MsgBox(objRes.LoadString(1626) & vbCrLf & _
                           exShow.Message, MsgBoxStyle.SystemModal)
                End If
                'Logger
                If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, _
                                                         objRes.LoadString(1626) & exShow.Message)
            End Try
        Else
            ' Once bConf is set, the button completes the conference instead of opening the
            ' dialog.
            StartConference(0)
        End If
        bConfPrsd = False
    End Sub

    ''' <summary>
    ''' Same flow as tbtConference_Click, minus the position restore, for callers that are not click
    ''' handlers.
    ''' </summary>
    Friend Sub Conference()

        If bConfPrsd = True Then Exit Sub Else bConfPrsd = True

        If Not bConf Then
            'CHECK IF CONFERENCE FORM ALREADY VISIBLE
            'only one instance of conference form can be opened
            If Me.dlgConference IsNot Nothing Then
                If CType(Me.dlgConference, System.Windows.Forms.Form).Visible Then
                    bConfPrsd = False
                    Exit Sub
                End If
            End If
            Me.dlgConference = New dlgConference
            AddOwnedForm(dlgConference)
            Try
                Me.dlgConference.Show()
            Catch exShow As Exception
                If IsPopVisible() = False Then
                    MsgBox(objRes.LoadString(1626) & vbCrLf & _
                           exShow.Message)
                Else
                    MsgBox(objRes.LoadString(1626) & vbCrLf & _
                           exShow.Message, MsgBoxStyle.SystemModal)
                End If
                'Logger
                If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, _
                                                         objRes.LoadString(1626) & exShow.Message)
            End Try
        Else
            StartConference(0)
        End If
        bConfPrsd = False
    End Sub

    ''' <summary>
    ''' Selects the clicked call slot, but only when the label is not showing "No Call".
    ''' </summary>
    Private Sub lblCall_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblCall1.MouseUp, lblCall2.MouseUp, lblCall3.MouseUp, lblCall4.MouseUp, lblCall5.MouseUp, lblCall6.MouseUp, lblCall7.MouseUp, lblCall8.MouseUp
        Dim mp As Point = Control.MousePosition 'MousePosition method returns the mouse position not relative to form.

        ' InStr returns 0 when the text is not found, so only labels that show a real call are
        ' handled.
        If InStr(CType(sender, ToolStripStatusLabel).Text, "No Call") = 0 Then
            ' The slot number is taken from the control name: "lblCall3" has eight characters, so
            ' Substring(7) gives "3" and i becomes 3.
            Dim i As Integer = CStr(CType(sender, System.Windows.Forms.ToolStripStatusLabel).Name.Substring(7))
            GetStateByCallIndex(i)
            nCurIndex = i
        End If
    End Sub

    ''' <summary>
    ''' Loads the agent's settings into shared fields; returns True when every read succeeds and
    ''' False if any read throws.
    ''' </summary>
    Private Function getRegistrySettings() As Boolean
        Try
            Dim reg As New RegistryPermission(RegistryPermissionAccess.Read, "HKEY_CUREENT_USER\Software\ACD\Agent\Environments")
            reg.SetPathList(RegistryPermissionAccess.Read, "HKEY_CUREENT_USER\Software\ACD\Agent\Environments")
            ' Registry.GetValue returns Nothing when the key itself is missing (the default
            ' applies only when the value is missing), hence the extra Nothing checks.
            strServerIP = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "ServerIP", "127.0.0.1")
            If strServerIP Is Nothing Then strServerIP = "127.0.0.1"
            strAgentStructure(0) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "LoginDevice", "1001")
            If strAgentStructure(0) Is Nothing Then strAgentStructure(0) = "1001"
            strAgentStructure(1) = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "LoginID", "A0000")
            If strAgentStructure(1) Is Nothing Then strAgentStructure(1) = "A0000"
            ' The login ID and device are also copied into the change fields, so both start with
            ' the stored values.
            strAgtIDchg = strAgentStructure(1)
            strAgtDevChg = strAgentStructure(0)
            ' Agent Mode is read from HKEY_LOCAL_MACHINE rather than the per-user key; it later
            ' decides whether the login fields can be edited.
            strChkLoginServerIP = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\ACD\Agent\Environments", "Agent Mode", "0")
            If strChkLoginServerIP Is Nothing Then strChkLoginServerIP = "0"
            strUseAutoAnswer = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "AutoAnswer", "")
            ' Or evaluates both sides, which is harmless here because a Nothing string compares
            ' equal to "", so a missing or empty value becomes "1".
            If strUseAutoAnswer Is Nothing Or strUseAutoAnswer = "" Then
                strUseAutoAnswer = "1"
            End If
            strAutoAnswerTime = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "AutoAnswer Time", "")
            If strAutoAnswerTime Is Nothing Or strAutoAnswerTime = "" Then
                strAutoAnswerTime = "10"
            End If
            strUseAutoWrapup = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "AutoEndWrapUp", "1")
            If strUseAutoWrapup Is Nothing Then strUseAutoWrapup = "1"
            strAutoWrapupTime = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "AutoEndWrapUp Time", "")
            If strAutoWrapupTime Is Nothing Or strAutoWrapupTime = "" Then
                strAutoWrapupTime = "5"
            End If
            strExWrapUp = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Extend Wrapup Time", "0")
            If strExWrapUp Is Nothing Then strExWrapUp = "0"
            strCIMSelected = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "CIM Value", "0")
            Dim strLang As String
            strLang = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Language", "0")
            If strLang Is Nothing Then strLang = "0"
            ' Only "0" and "1" set the language; any other value leaves strLanguage unchanged.
            If strLang = "0" Then strLanguage = "English" Else If strLang = "1" Then strLanguage = "German"
            strLang = Nothing
            strLang = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Sound", "1")
            If strLang Is Nothing Then strLang = "1"
            If strLang = "1" Then
                blnPlaySound = True
            Else
                blnPlaySound = False
            End If
            strLang = Nothing
            strLang = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "View Screen Popup", "1")
            If strLang Is Nothing Then strLang = "1"
            If strLang = "1" Then
                blnScreenPop = True
            Else
                blnScreenPop = False
            End If
            strLang = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "BringToFore", "1")
            ' There is no Nothing check here; a Nothing string compares unequal to "1", so a
            ' missing key gives False.
            If strLang = "1" Then
                blnBringToFore = True
            Else
                blnBringToFore = False
            End If
            strLang = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "TopMost", "0")
            If strLang = "1" Then
                blnScreenPopTop = True
            Else
                blnScreenPopTop = False
            End If

            strLang = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Default Break", "0")
            ' Only numeric text is applied: "3" sets intDefaultBreak to 3, while "abc" keeps the
            ' previous value.
            If IsNumeric(strLang) Then
                intDefaultBreak = strLang
            End If

            strLang = ""
            strLang = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "UseCIM", "0")
            bCIM = IIf(strLang = "1", True, False)

            strLang = ""
            strLang = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "RingWav", "")
            ' A blank or whitespace-only value keeps the existing ring sound.
            If Trim(strLang) <> "" Then
                strRing = strLang
            End If

            'Logger
            Dim fullPath As String = System.Windows.Forms.Application.StartupPath
            ' The log level is read only when a log Directory is set in SmartCall.ini next to the
            ' executable.
            Dim strtmp = INIRead(fullPath & "\SmartCall.ini", "Common", "Directory", "")
            Dim strLogLevel = ""
            If Not strtmp = "" Then
                strFolder = Trim(strtmp)
                strLogLevel = INIRead(fullPath & "\SmartCall.ini", "Check Field", "Log", "")
                If Not strLogLevel = "" Then
                    If Trim(strLogLevel) = "5" Then
                        nLogLevel = 5
                    ElseIf Trim(strLogLevel) = "1" Then
                        nLogLevel = 1
                    Else
                        nLogLevel = 0
                    End If
                    nLogLevel = strLogLevel
                End If
            End If


            ' Only Agent Mode "1" makes the agent ID and device editable; every other value,
            ' including the default "0", makes them read-only.
            bAgtIDReadOnly = IIf(strChkLoginServerIP = "1", False, True)
            bAgtDevReadOnly = IIf(strChkLoginServerIP = "1", False, True)

            ' Break names 1 to 8 go into strBreaks(0) to strBreaks(7); an empty or missing entry
            ' leaves that slot unchanged.
            For i = 1 To 8
                strLang = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Breaks List", "Break " & i, "")
                If strLang <> "" Then
                    strBreaks(i - 1) = strLang
                End If
            Next

            getRegistrySettings = True
        Catch exp As Exception
            ' Fields assigned before the exception keep their new values; only the return value
            ' reports the failure.
            getRegistrySettings = False
        End Try
    End Function

End Class
