' Toolbar and menu handlers for the agent form cover login and logout, breaks, wrap-up, the basic
' call buttons and transfer, mostly by calling the AxSCall1 control and the shared form helpers.
' The login, break and transfer handlers open owned modeless dialogs kept in Object fields, and
' they reuse a visible instance instead of opening a second one. Boolean "pressed" flags stop a
' button from running again while its work is in progress. A transfer takes two clicks: while
' bXfer is False the click opens the transfer dialog, and when bXfer is True it completes the
' transfer and tidies the caller-information pop-ups. Where a message box is shown, IsPopVisible
' picks between a normal box and a SystemModal one.
Option Strict Off
Option Explicit On

Partial Friend Class frmACDAgent
    Inherits System.Windows.Forms.Form

#Region " Declarations "

    ''' <summary>
    ''' Its value is copied into strAgentStructure(0) just before either login dialog is
    ''' constructed.
    ''' </summary>
    Friend strAgtDevChg As String

    ''' <summary>
    ''' These fields are typed Object, so with Option Strict Off calls such as Show and Close bind
    ''' late, and CType is used wherever a member of the concrete dialog type is needed. Each field
    ''' keeps the last instance even after it closes, so handlers test Visible rather than Nothing
    ''' to decide whether one is open.
    ''' </summary>
    Friend dlgLog As Object
    Friend dlgBreak As Object
    Friend dlgTransfer As Object
    Friend dlgConference As Object
    Friend dlgScreenPop As Object

#End Region

#Region " Controls "
    ''' <summary>
    ''' The status, break and end-wrap-up paths in this file switch this timer off.
    ''' </summary>
    Friend WithEvents AUtoEndWrapUpTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' ToggleWrapup shows this menu when extended wrap-up is not active.
    ''' </summary>
    Friend WithEvents cmsWrapUp As System.Windows.Forms.ContextMenuStrip
#End Region

    ''' <summary>
    ''' Opens the login dialog with True as its argument, where the plain login path passes False.
    ''' If the previous instance is still visible the click does nothing, so only one is open at a
    ''' time.
    ''' </summary>
    Private Sub tbtLoginSpec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbtLoginSpec.Click
        If Not dlgLog Is Nothing Then
            If CType(dlgLog, Form).Visible = True Then
                Exit Sub
            End If
        End If
        ' Slots 0 and 1 are filled from the pending device and ID values before the dialog is
        ' constructed, in the same order as the plain login path.
        strAgentStructure(0) = strAgtDevChg
        strAgentStructure(1) = strAgtIDchg
        dlgLog = New dlgLogin(True)

        'set the owner of dlgLog to frmACDAgent
        AddOwnedForm(dlgLog)

        Try
            dlgLog.Show()
            ' The dialog is shown first and then checked. If its bLoadFailed flag is set, it is
            ' closed again straight away.
            If CType(dlgLog, dlgLogin).bLoadFailed = True Then
                dlgLog.Close()
            End If
        Catch ex As Exception
            ' An exception from Show or Close is reported to the user, and it is logged only when
            ' nLogLevel is above zero.
            MsgBox(objRes.LoadString(1601) & vbCrLf & ex.Message)

            'error logging
            If nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "Login Select", "frmACDAgent::tbtLoginSpec_Click", 0, objRes.LoadString(1601) & ex.Message)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' The button's current text chooses the branch. The exact text "Login" opens the login dialog,
    ''' and any other text runs the logout path.
    ''' </summary>
    Private Sub tbtLogin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbtLogin.Click, mnuLogin.Click, ToolStripMenuItem12.Click

        Dim Response As MsgBoxResult
        Dim i As Integer
        Dim retCode As Long
        Dim sSplitID As String

        ' This is a literal text comparison, so code that sets tbtLogin.Text to anything other
        ' than "Login" sends the next click down the logout branch.
        If tbtLogin.Text = "Login" Then
            'If child window is visible, exit sub
            If Not dlgLog Is Nothing Then
                If CType(dlgLog, Form).Visible = True Then
                    Exit Sub
                End If
            End If
            strAgentStructure(0) = strAgtDevChg
            strAgentStructure(1) = strAgtIDchg
            dlgLog = New dlgLogin(False)
            'set the owner of dlgLog to frmACDAgent
            AddOwnedForm(dlgLog)
            Try
                dlgLog.Show()
                If CType(dlgLog, dlgLogin).bLoadFailed = True Then
                    dlgLog.Close()
                End If
            Catch ex As Exception
                MsgBox(objRes.LoadString(1620) & vbCrLf & ex.Message)
                'error logging
                If nLogLevel > 0 Then
                    Log(5, 1, "ERR", "", "Login", "frmACDAgent::tbtLogin_Click", 0, objRes.LoadString(1620) & ex.Message)
                End If
            End Try

        Else
            ' Set before the prompt is shown, so clicks that arrive while the Yes/No box is open
            ' are ignored. It is cleared after a completed or failed logout and a declined prompt.
            If bBtnLogoutPrsd Then Exit Sub
            bBtnLogoutPrsd = True
            'if login spec button, prompt whether the command should be applied
            'to all splits or only selected splits
            If Not IsPopVisible() Then
                ' When a caller pop-up is visible, SystemModal is added so that the question box
                ' is shown topmost.
                Response = MsgBox(objRes.LoadString(1600), MsgBoxStyle.YesNo)
            Else
                Response = MsgBox(objRes.LoadString(1600), MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal)
            End If
            If Response = MsgBoxResult.Yes Then
                ' Splits are logged out one by one only when a split list exists and fewer splits
                ' are logged in than it holds. Example: nAllSplits = 5 and nLoginSplits = 2, so
                ' the loop logs out the two "Logged In" entries and leaves once the count reaches
                ' 0. With all 5 logged in, 5 < 5 is False and CtiLogout is used instead.
                If Not childFrmSplitList Is Nothing AndAlso nLoginSplits < CType(childFrmSplitList, frmSplitList).nAllSplits Then
                    For i = 0 To CType(childFrmSplitList, frmSplitList).strSplits.Length - 1
                        If CType(childFrmSplitList, frmSplitList).strSplitKeys(i) <> "" Then
                            sSplitID = CType(childFrmSplitList, frmSplitList).strSplitKeys(i)
                            sSplitID = CType(childFrmSplitList, frmSplitList).strLogin(i)
                            If CType(childFrmSplitList, frmSplitList).strLogin(i) = "Logged In" Then
                                ' Only the first 12 characters of the key are sent, so every
                                ' non-empty key must be at least 12 characters long or Substring
                                ' throws.
                                retCode = AxSCall1.CtiLogoutSplit(CType(childFrmSplitList, frmSplitList).strSplitKeys(i).Substring(0, 12))

                                ' The error display runs before retCode is tested, so it also runs
                                ' on success.
                                ShowLastErrorMsg("CtiLogoutSplit", "", False, False, True, True, False)
                                ' The first split that fails ends the whole logout. Splits already
                                ' logged out stay marked "Logged Out" with the count reduced, and
                                ' AgentLogout is not reached.
                                If retCode <> 0 Then
                                    If nLogLevel > 0 Then
                                        Log(5, 1, "ERR", "", "SplitLogout", "", 0, "SplitID: " & CType(childFrmSplitList, frmSplitList).strSplitKeys(i) & ", " & CType(childFrmSplitList, frmSplitList).strLogin(i))
                                    End If
                                    If Not IsPopVisible() Then
                                        MsgBox(AxSCall1.CtiErrorMessage(), MsgBoxStyle.Critical)
                                    Else
                                        MsgBox(AxSCall1.CtiErrorMessage(), MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
                                    End If
                                    'exit - don't display logout button
                                    bBtnLogoutPrsd = False
                                    Exit Sub
                                Else
                                    'set login status to logged out
                                    CType(childFrmSplitList, frmSplitList).strLogin(i) = "Logged Out"
                                    ' Only the local status and count change here. Reaching zero
                                    ' ends the scan early and falls through to AgentLogout.
                                    nLoginSplits = nLoginSplits - 1
                                    If nLoginSplits = 0 Then Exit For

                                End If
                            End If
                        End If
                    Next i
                Else
                    ' If the full logout fails, the count is reset to 0 and the handler exits
                    ' without calling AgentLogout.
                    If AxSCall1.CtiLogout() <> 0 Then
                        If Not IsPopVisible() Then
                            MsgBox(AxSCall1.CtiErrorMessage(), MsgBoxStyle.Critical)
                        Else
                            MsgBox(AxSCall1.CtiErrorMessage(), MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
                        End If
                        nLoginSplits = 0
                        bBtnLogoutPrsd = False
                        Exit Sub
                    End If
                End If
                ' Runs after a successful per-split loop or a successful full logout. The flag is
                ' cleared afterwards so that a later logout can proceed.
                AgentLogout()
                bBtnLogoutPrsd = False

            Else
                ' Answering No to the prompt releases the guard without changing anything else.
                bBtnLogoutPrsd = False
            End If
        End If

    End Sub

    'on status button click
    Private Sub tbtStatusSpec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbtStatusSpec.Click, mnuBreak.Click, ToolStripMenuItem13.Click

        'disable the automatically end wrap up period
        AUtoEndWrapUpTimer.Enabled = False

        'if form is active, return
        If Not dlgBreak Is Nothing Then
            ' The timer has already been switched off at this point, so even a click that finds
            ' the break dialog open stops auto-ending wrap-up.
            If CType(dlgBreak, Form).Visible = True Then
                Exit Sub
            End If
        End If

        ' A fresh dialog is created each time the previous one is not visible. New needs a type,
        ' so dlgBreak here names the dialog class, not the field.
        dlgBreak = New dlgBreak

        'set the owner of dlgBreak to frmACDAgent
        AddOwnedForm(dlgBreak)

        Try
            dlgBreak.Show()
        Catch ex As Exception
            If Not IsPopVisible() Then
                MsgBox(objRes.LoadString(1621) & vbCrLf & ex.Message)
            Else
                MsgBox(objRes.LoadString(1621) & vbCrLf & ex.Message, MsgBoxStyle.SystemModal)
            End If

            'error logging
            If nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "", "", 0, objRes.LoadString(1621) & ex.Message)
            End If

        End Try

    End Sub

    'on status selection
    Private Sub tbtStatus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbtStatus.Click

        Dim retCode As Long
        Dim i As Integer

        'disable the automatically end wrap up period
        AUtoEndWrapUpTimer.Enabled = False

        ' bBreak chooses the direction. When it is False, a break is requested with
        ' intDefaultBreak. When it is True, the break is cancelled with CtiBreak(0).
        If bBreak = False Then
            ' The scan skips Nothing and empty entries, which Substring(0, 1) could not handle.
            ' Every non-empty entry must start with a digit, because CInt of a non-numeric
            ' character throws.
            For i = 0 To strBreaks.Length - 1
                If Not strBreaks(i) Is Nothing Then
                    If strBreaks(i) <> Nothing Then
                        If intDefaultBreak = CInt(strBreaks(i).Substring(0, 1)) Then
                            Exit For
                        End If
                    End If
                End If
            Next i
            'set break type
            AxSCall1.CtiBreak(intDefaultBreak)

            'retrieve any errors
            retCode = ShowLastErrorMsg(objRes.LoadString(115), "frmACDAgent::tbtStatus", False, True, False, True, False)
            ' Success is judged by ShowLastErrorMsg's return value, not by CtiBreak. Only on
            ' success is the state flipped, and the button text becomes "CnclStatus", so the next
            ' click cancels.
            If retCode = 0 Then
                bBreak = True
                strSelBreak = intDefaultBreak
                tbtStatus.Text = "CnclStatus"
            End If
        Else
            'status button enabled while break is being cancelled
            tbtStatusSpec.Enabled = True
            ' Break type 0 is the value this handler sends to cancel the current break.
            AxSCall1.CtiBreak(0)

            'retrieve any errors
            retCode = ShowLastErrorMsg(objRes.LoadString(115), "frmACDAgent::tbtStatus", False, True, True, True, False)

            ' If cancelling fails, bBreak stays True, so the next click tries to cancel again.
            If retCode = 0 Then
                bBreak = False

                mnuBreak.Text = objRes.LoadString(1563)
                tbtStatus.Text = "Status"
            End If

        End If

    End Sub

    ''' <summary>
    ''' The menu item, the toolbar button and the strip item all share ToggleWrapup, which is Friend
    ''' so other code can also call it.
    ''' </summary>
    Private Sub tbtWrapup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuToggleWrapup.Click, tbtWrapup.Click, ToolStripMenuItem14.Click
        ToggleWrapup()
    End Sub

    ''' <summary>
    ''' Outside extended wrap-up this only opens the wrap-up drop-down. Inside it, it ends wrap-up
    ''' through CtiEndReady.
    ''' </summary>
    Friend Sub ToggleWrapup()
        Dim XY As Drawing.Point
        Dim retCode As Long
        'toggle enable and disable wrap-up
        If bExWrap = False Then
            'show dropdown
            XY.X = (tbtWrapup.Width * 4) + (tbtWrapup.Width)
            ' The X offset is five button widths and the Y offset is half the height. Example:
            ' Width 40 and Height 25 give X = 200, and Y = CInt(12.5) = 12 because CInt rounds
            ' halves to even.
            XY.Y = (CInt(tbtWrapup.Height / 2))
            Me.cmsWrapUp.Show(Me.strAgent, XY)
        Else
            ' On a zero return the extended wrap-up flag, the timer, the button caption and bIn
            ' are all reset. The error display below runs in either case.
            retCode = AxSCall1.CtiEndReady()
            If retCode = 0 Then
                bExWrap = False

                'disable the automatically end wrap up period
                AUtoEndWrapUpTimer.Enabled = False

                tbtWrapup.Text = objRes.LoadString(1623)
                If bIn Then bIn = False
            End If
            'retrieve any errors
            ShowLastErrorMsg(objRes.LoadString(1624), "Togglewrapup", False, False, False, True, False)
        End If

    End Sub

    Private Sub tbtDial_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbtDial.Click

        ' Delegates entirely to Dial, with no guard flag.
        Call Dial()

    End Sub

    Private Sub tbtAnswer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbtAnswer.Click
        ' The press is logged before the guard is checked, so clicks that are ignored are still
        ' recorded.
        If nLogLevel > 0 Then
            Log(5, 1, "LOG", "", "bAnswerPressed", "", 0, "Answer button pressed")
        End If
        If bAnswerPrsd Then Exit Sub

        ' The flag stays set only while Answer runs, so a click handled during that time is
        ' dropped.
        bAnswerPrsd = True
        Call Answer()
        bAnswerPrsd = False

    End Sub

    Private Sub tbtRelease_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbtRelease.Click
        ' Delegates entirely to Disconnect, with no guard flag.
        Call Disconnect()
    End Sub

    Private Sub tbtHold_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbtHold.Click
        If bHoldPrsd Then Exit Sub

        ' This handler never clears the flag, so later hold clicks are ignored until it is reset.
        bHoldPrsd = True
        Call Hold()
    End Sub


    ''' <summary>
    ''' Four controls share this handler. When bXfer is False it opens the transfer dialog. When
    ''' bXfer is True it completes the transfer and cleans up the pop-ups.
    ''' </summary>
    Private Sub tbtTransfer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbtTransfer.Click, mnuTransfer.Click, ToolStripMenuItem22.Click, cbtTransfer.Click


        Dim sgtx As Long
        Dim i As Integer
        Dim j As Integer
        Dim frm As dlgScreenPop = Nothing
        ' Assigning Nothing to an Integer stores 0, so indx starts at 0, not -1.
        Dim indx As Integer = Nothing
        Dim cInfo As modCommon.CallDetails

        ' Guards against a second transfer click while one is in progress. The flag is cleared on
        ' the early exit, after the Try block, and in the Catch, which shows and logs any
        ' exception.
        If bXferPrsd Then Exit Sub

        bXferPrsd = True

        Try
            If Not bXfer Then

                'Start xfer dialog
                If Not dlgTransfer Is Nothing Then
                    ' An already visible transfer dialog ends the click, and the guard flag is
                    ' released before exiting.
                    If CType(dlgTransfer, Form).Visible = True Then
                        bXferPrsd = False
                        Exit Sub
                    End If
                End If

                dlgTransfer = New dlgTransfer

                'set the owner of dlgTransfer to frmACDAgent
                AddOwnedForm(dlgTransfer)

                'if inaccurate x or y co-ordinates then start in default position
                Try
                    'display a transfer from last screen coordinate
                    If pntXferPos.X <> -100 AndAlso pntXferPos.Y <> -100 Then
                        CType(dlgTransfer, dlgTransfer).StartPosition = FormStartPosition.Manual
                        CType(dlgTransfer, dlgTransfer).Location = pntXferPos
                    End If

                    dlgTransfer.Show()
                Catch ex As Exception
                    If Not IsPopVisible() Then
                        MsgBox(objRes.LoadString(1625) & vbCrLf & ex.Message)
                    Else
                        MsgBox(objRes.LoadString(1625) & vbCrLf & ex.Message, MsgBoxStyle.SystemModal)
                    End If

                    'error logging
                    If nLogLevel > 0 Then
                        Log(5, 1, "ERR", "", "", "", 0, objRes.LoadString(1625) & ex.Message)
                    End If

                End Try

            Else
                'perform the transfer
                AxSCall1.CtiTransfer()

                'retrieve any errors
                sgtx = ShowLastErrorMsg(objRes.LoadString(104), "frmACDAGent::tbtTransfer", True, True, True, True, False)

                ' sgtx is the value from ShowLastErrorMsg. Only a zero value runs the clean-up
                ' below, but bXfer is reset afterwards either way, so the next click opens the
                ' dialog again.
                If sgtx = 0 Then
                    'close conference dialog if open
                    If Not dlgConference Is Nothing Then
                        ' The dialog is checked for disposal before Visible is read, because the
                        ' field can still refer to a form that has already been closed.
                        If Not CType(dlgConference, dlgConference).IsDisposed Then
                            If CType(dlgConference, dlgConference).Visible = True Then
                                CType(dlgConference, dlgConference).Close()
                            End If
                        End If
                    End If

                    blnInCall = False

                    'if only one call in the list
                    If (dlgPopList.Count = 1) Then
                        blnInCall = False
                        If Not dlgScreenPop Is Nothing Then
                            If Not CType(dlgScreenPop, dlgScreenPop).IsDisposed Then
                                'display comp code only if call figures
                                If CType(dlgScreenPop, dlgScreenPop).bCCode Then
                                    If CType(dlgScreenPop, dlgScreenPop).strCode <> "" Then
                                        CType(dlgScreenPop, dlgScreenPop).btnSave.Enabled = True
                                    Else
                                        CType(dlgScreenPop, dlgScreenPop).btnSave.Enabled = False
                                    End If
                                    ' The disconnect time is taken from the server clock, not the
                                    ' local machine.
                                    CType(dlgScreenPop, dlgScreenPop).dteDisconnect = AxSCall1.CtiGetServerTime()
                                    CType(dlgScreenPop, dlgScreenPop).btnCancel.Text = "&Close"
                                    CType(dlgScreenPop, dlgScreenPop).EnableCompCodeCancel()
                                    'display agent state info
                                    DisplayAgtState()
                                    If CType(dlgScreenPop, dlgScreenPop).Visible = False Then
                                        CType(dlgScreenPop, dlgScreenPop).Show()
                                        Me.mnuCallerInfo.Checked = True
                                        Me.CallerInformationPopupToolStripMenuItem.Checked = True
                                    End If
                                Else
                                    CType(dlgScreenPop, dlgScreenPop).Close()
                                    'indicate that there is no dialog, so menu caller information reverts to unchecked
                                    Me.mnuCallerInfo.Checked = False
                                    mnuCallerInfo.Enabled = False
                                    CallerInformationPopupToolStripMenuItem.Checked = False
                                    CallerInformationPopupToolStripMenuItem.Enabled = False
                                    ' Removing entry 0 from a one-item list leaves dlgPopList
                                    ' empty.
                                    dlgPopList.RemoveAt(0)
                                End If
                            Else
                                ' A pop-up that is already disposed is only dropped from the list.
                                dlgPopList.RemoveAt(0)
                            End If
                        End If

                    Else
                        ''if there are multiple calls in the list
                        frm = Nothing
                        ' This sets indx back to 0 for the multi-call case.
                        indx = Nothing

                        ' With no tracked calls left, the target is the dlgScreenPop field and its
                        ' index is the last position in dlgPopList.
                        If modCommon.CallInfoList.Count = 0 Then
                            'remove second call on the list
                            frm = CType(dlgScreenPop, dlgScreenPop)
                            indx = dlgPopList.Count - 1
                        Else
                            'remove current call in focus
                            For i = 0 To dlgPopList.Count - 1 'active call window
                                'current call
                                Dim cFrm As dlgScreenPop = dlgPopList(i)
                                ' Finds the first pop-up whose call is still in CallInfoList. If
                                ' that pop-up is the first (i = 0), pop-up 1 is treated as the
                                ' transferred call; otherwise pop-up 0 is. dlgPopList(1) needs at
                                ' least two pop-ups in the list.
                                For j = 0 To modCommon.CallInfoList.Count - 1 'calls in callinfolist
                                    ' A match on CallID means the pop-up at i still has a live
                                    ' call.
                                    cInfo = modCommon.CallInfoList(j)
                                    If cInfo.CallID = cFrm.callinfo.CallID Then
                                        If i = 0 Then
                                            ' Index 1 exists only when dlgPopList holds at least
                                            ' two pop-ups.
                                            frm = dlgPopList(1)
                                            indx = 1
                                        Else
                                            frm = dlgPopList(0)
                                            indx = 0
                                        End If
                                        Exit For
                                    End If
                                Next
                                ' The outer loop stops at the first pop-up that produced a target.
                                If Not frm Is Nothing Then
                                    Exit For
                                End If
                            Next
                        End If

                        ' If no pop-up matched a tracked call, frm is still Nothing and nothing is
                        ' closed.
                        If Not frm Is Nothing Then
                            If modCommon.CallInfoList.Count = 0 Then 'no calls in the callinfolist so close the
                                'last form
                                blnInCall = False
                                If Not frm.IsDisposed Then
                                    If frm.bCCode Then
                                        If frm.strCode <> "" Then
                                            frm.btnSave.Enabled = True
                                        Else
                                            frm.btnSave.Enabled = False
                                        End If
                                        frm.dteDisconnect = AxSCall1.CtiGetServerTime()
                                        frm.btnCancel.Text = "&Close"
                                        frm.EnableCompCodeCancel()
                                        'display agent state info
                                        DisplayAgtState()
                                        'disp call info window
                                        If Not frm.Visible Then
                                            frm.Show()
                                        End If
                                    Else
                                        frm.Close()
                                        ' indx is 0 or a list index at this point, so the removal
                                        ' runs.
                                        If indx <> -1 Then
                                            dlgPopList.RemoveAt(indx)
                                        End If
                                    End If
                                Else
                                    If indx <> -1 Then
                                        ' The count check stops RemoveAt from running on an empty
                                        ' list.
                                        If dlgPopList.Count <> 0 Then
                                            dlgPopList.RemoveAt(indx)
                                        End If
                                    End If
                                End If
                            Else
                                'if there are still calls in the callinfolist then
                                'check that the form to be closed is indeed the current call
                                Dim bFound As Boolean = False
                                'search through callinfolist
                                For i = 0 To modCommon.CallInfoList.Count - 1
                                    'assign a temp calldetails with info stored in
                                    'callinfo list
                                    Dim cInfo1 As modCommon.CallDetails = Nothing
                                    cInfo1 = modCommon.CallInfoList(i)
                                    'check if the form is in the callinfolist, if yes then that form has a call thats
                                    'still active, don't close just disable

                                    'if the screenpop is still active then don't close. Just disable
                                    If cInfo1.CallID = frm.callinfo.CallID Then
                                        ' The target's call is still tracked, so it is left alone
                                        ' below.
                                        bFound = True
                                    End If
                                Next
                                ' Only a target whose call is no longer tracked is completed or
                                ' closed. The steps mirror the single pop-up case.
                                If bFound = False Then 'screen pop found in collect is the current/lastactive screen pop
                                    If Not frm.IsDisposed Then
                                        If frm.bCCode Then
                                            'display comp code only if call figures
                                            If frm.strCode <> "" Then
                                                frm.btnSave.Enabled = True
                                            Else
                                                frm.btnSave.Enabled = False
                                            End If
                                            frm.dteDisconnect = AxSCall1.CtiGetServerTime()
                                            frm.btnCancel.Text = "&Close"
                                            frm.EnableCompCodeCancel()
                                            'display agent state info
                                            DisplayAgtState()
                                            'disp call info window
                                            If Not frm.Visible Then
                                                frm.Show()
                                            End If
                                        Else
                                            frm.Close()
                                            ' The closed pop-up is removed at the index chosen
                                            ' during the search.
                                            dlgPopList.RemoveAt(indx)
                                        End If
                                    ElseIf indx <> -1 Then
                                        dlgPopList.RemoveAt(indx)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                bXfer = False
            End If
        Catch ex As Exception
            ' After an exception the two-step state returns to "open dialog", and the error is
            ' shown and logged.
            bXfer = False
            If Not IsPopVisible() Then
                MsgBox(objRes.LoadString(104) & vbCrLf & ex.Message)
            Else
                MsgBox(objRes.LoadString(104) & vbCrLf & ex.Message, MsgBoxStyle.SystemModal)
            End If

            'error logging
            If nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "Transfer", "frmACDAgent::tbtTransfer_Click", 0, objRes.LoadString(104) & ex.Message)
            End If
            ' The guard is cleared here and again after the Try, so every path that reaches the
            ' end releases it.
            bXferPrsd = False
        End Try
        bXferPrsd = False
    End Sub

End Class
