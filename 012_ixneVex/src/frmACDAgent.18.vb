' Builds a fixed-width call-recording record from agent, customer and call fields, hands it to the
' CTI control's emergency-recording call, and reports the outcome. Record relies on
' ShowLastErrorMsg, which reads the control's last return value and error text, shows or logs it,
' and refreshes the agent state display. IsPopVisible, IsPopTopMost and PopToFront inspect
' dlgPopList and the options dialog to choose message box modality and which popup to raise.
' loadToolTips configures toolbar tooltips and ends the application if that fails.
Option Strict Off
Option Explicit On
Partial Friend Class frmACDAgent
	Inherits System.Windows.Forms.Form
	
	'Log levels:
	'0 - No write to the log file
	'1 - Critical Only (writes program actions that are resulted with FAIL error returns and all critical errors)
	'2 - Informational (writes all log levels except when the log closes or opens)
	'3 - Verbose (writes all available log levels in log file)
	'Child forms are needed to be unloaded when Agent logs out

    Private Sub Record()
        Dim lRetVal As Long
        Dim nPrimaryTextSize As Integer
        Dim strSecurityCleared As String
        Dim strAgencyInternal As String
        Dim strLast4Last As String
        Dim strCID As String
        Dim strSignData As String, strAgentName As String
        Dim strCustID As String, sCustName As String
        Dim strSpaces As String

        nPrimaryTextSize = 0
        ' The first two entries of strAgentStructure are required fields: if either is blank after
        ' trimming, Record shows a message, logs it and exits without recording or refreshing the
        ' agent state.
        strSecurityCleared = strAgentStructure(0)
        strAgencyInternal = strAgentStructure(1)
        strLast4Last = strCustTelNum
        ' Passes the index of the last entry in CallInfoList, converted to text, so the record
        ' uses the most recently added call.
        strCID = GetCallID(CallInfoList.Count - 1 & "")
        strSignData = strCenterID(0) & strAreaCode(0) & strPriGId(0) & strSecGId(0)
        strAgentName = GetMyAgentName()
        strCustID = modCommon.strCustID

        If Trim(strSecurityCleared) = vbNullString Then
            If Not IsPopVisible() Then
                ' When a popup is visible the box is made SystemModal so it is not hidden behind
                ' that popup; otherwise a plain exclamation box is enough.
                MsgBox(objRes.LoadString(1648), MsgBoxStyle.Exclamation)
            Else
                MsgBox(objRes.LoadString(1648), MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.SystemModal)
            End If
            If nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "", "frmACDAgent::Record", 0, objRes.LoadString(1648))
            End If
            Exit Sub
        End If

        ' Each field is trimmed and then right-padded with spaces to a minimum width (8, 8, 32,
        ' 10, 14, 30, 24). Longer values are not cut, so they push every later field to the right.
        ' For example, a trimmed value "AB12" in the first field becomes "AB12" followed by four
        ' spaces.
        sCustName = vbNullString
        sCustName = sCustName & Trim(strSecurityCleared)
        nPrimaryTextSize = Len(Trim(strSecurityCleared))
        If nPrimaryTextSize < 8 Then
            strSpaces = Space(8 - nPrimaryTextSize)
            sCustName = sCustName & strSpaces
        End If

        ' The second required field is checked only after the first has been appended, but an exit
        ' here still discards the partly built record.
        If Trim(strAgencyInternal) = vbNullString Then
            If Not IsPopVisible() Then
                MsgBox(objRes.LoadString(1649), MsgBoxStyle.Exclamation)
            Else
                MsgBox(objRes.LoadString(1649), MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.SystemModal)
            End If
            If nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "", "frmACDAgent::Record", 0, objRes.LoadString(1649))
            End If
            Exit Sub
        Else
            strSpaces = ""
            sCustName = sCustName & Trim(strAgencyInternal)
            nPrimaryTextSize = Len(Trim(strAgencyInternal))
            If nPrimaryTextSize < 8 Then
                strSpaces = Space(8 - nPrimaryTextSize)
                sCustName = sCustName & strSpaces
            End If
        End If

        strSpaces = ""
        sCustName = sCustName & Trim(strLast4Last)
        nPrimaryTextSize = Len(Trim(strLast4Last))
        ' The customer telephone number occupies 32 characters.
        If nPrimaryTextSize < 32 Then
            strSpaces = Space(32 - nPrimaryTextSize)
            sCustName = sCustName & strSpaces
        End If

        strSpaces = ""
        sCustName = sCustName & Trim(strCID)
        nPrimaryTextSize = Len(Trim(strCID))
        ' The call ID occupies 10 characters.
        If nPrimaryTextSize < 10 Then
            strSpaces = Space(10 - nPrimaryTextSize)
            sCustName = sCustName & strSpaces
        End If

        strSpaces = ""
        ' The sign data is the first elements of the center, area code and two group ID arrays
        ' joined with no separator, padded to 14 characters.
        sCustName = sCustName & Trim(strSignData)
        nPrimaryTextSize = Len(Trim(strSignData))
        If nPrimaryTextSize < 14 Then
            strSpaces = Space(14 - nPrimaryTextSize)
            sCustName = sCustName & strSpaces
        End If

        strSpaces = ""
        sCustName = sCustName & Trim(strAgentName)
        nPrimaryTextSize = Len(Trim(strAgentName))
        ' The agent name occupies 30 characters.
        If nPrimaryTextSize < 30 Then
            strSpaces = Space(30 - nPrimaryTextSize)
            sCustName = sCustName & strSpaces
        End If

        strSpaces = ""
        sCustName = sCustName & Trim(strCustID)
        nPrimaryTextSize = Len(Trim(strCustID))
        ' The customer ID occupies 24 characters, the last field, so the record is at least 126
        ' characters long.
        If nPrimaryTextSize < 24 Then
            strSpaces = Space(24 - nPrimaryTextSize)
            sCustName = sCustName & strSpaces
        End If

        If nLogLevel > 0 Then
            ' The full record is logged before it is sent, so it appears in the log even if
            ' recording fails.
            Log(5, 1, "LOG", "", "CallRec", "", 0, sCustName)
        End If
        AxSCall1.CtiEmergencyRecording(sCustName)
        ' A return of 0 means the control accepted the request; any other value has already been
        ' shown and logged by ShowLastErrorMsg.
        lRetVal = ShowLastErrorMsg("Call Recording", "frmACDAgent::Record")
        If lRetVal = 0 Then
            ' Agent is now recording the call
            bCallRec = True

            ' Remembers which call is being recorded, taken from the same call ID written into the
            ' record.
            strRecCallID = strCID
            If Not IsPopVisible() Then
                MsgBox(objRes.LoadString(1656), MsgBoxStyle.Information)
            Else
                MsgBox(objRes.LoadString(1656), MsgBoxStyle.Information + MsgBoxStyle.SystemModal)
            End If
        End If
        ' Runs after both success and failure, but not after the early exits on blank required
        ' fields.
        DisplayAgtState()
    End Sub

    ''' <summary>
    ''' Returns the CTI control's LastReturnValue, with 0 meaning success. On failure the message is
    ''' "&lt;sAction&gt; Error" unless the detailed control text is requested. It appears in a
    ''' splash form or message box when bShowMsgBox is set, or otherwise in the status label.
    ''' Logging follows nLogLevel.
    ''' </summary>
    Public Function ShowLastErrorMsg(ByVal sAction As String, Optional ByVal strKey As String = "", Optional ByVal bIgnoreShowMsgBoxConfigOption As Boolean = False, Optional ByVal bShowMsgBox As Boolean = True, Optional ByVal bShowDeatailErrMsgStatus As Boolean = False, Optional ByVal bDisplayCallButtonAgentState As Boolean = True, Optional ByVal bSplashMsgBox As Boolean = False) As Long

        Dim lRetVal As Long
        Dim tmpErrorMsg As String
        Dim strMessage As String
        lRetVal = AxSCall1.LastReturnValue()
        If lRetVal <> 0 Then
            ' Show the error msg
            tmpErrorMsg = AxSCall1.CtiErrorMessage()
            ' An error whose text is exactly "Unknown Error." is neither shown nor logged,
            ' although the nonzero value is still returned to the caller.
            If (Trim(tmpErrorMsg) <> "Unknown Error.") Then
                If bSplashMsgBox = False Then
                    ' For example, sAction "Call Recording" without detail gives the message "Call
                    ' Recording Error".
                    strMessage = IIf(bShowDeatailErrMsgStatus = True, AxSCall1.CtiErrorMessage(), sAction & " Error")
                    If bShowMsgBox Then
                        If Not IsPopVisible() Then
                            MsgBox(strMessage, MsgBoxStyle.Critical)
                        Else
                            MsgBox(strMessage, MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
                        End If
                    Else
                        lblStatusCallState.Text = strMessage
                    End If

                    If nLogLevel > 0 Then
                        ' For dialing failures the last dialed number is added to the logged error
                        ' text.
                        If sAction = "Make Call" Then
                            Log(5, 1, "ERR", "1", sAction, strKey, 0, AxSCall1.CtiErrorMessage() & strLastDialed)
                        Else
                            Log(5, 1, "ERR", "1", sAction, strKey, 0, AxSCall1.CtiErrorMessage())
                        End If
                    End If
                Else
                    strMessage = IIf(bShowDeatailErrMsgStatus = True, AxSCall1.CtiErrorMessage(), sAction & " Error")
                    If bShowMsgBox Then
                        ' A new splash form is created on every call and shown modelessly, so
                        ' execution continues without waiting for the user.
                        Dim objSplashScreen As New frmSplash
                        objSplashScreen.Label1.Text = strMessage
                        objSplashScreen.Show()
                    Else
                        lblStatusCallState.Text = strMessage
                    End If

                    If nLogLevel > 0 Then
                        If sAction = "Make Call" Then
                            Log(5, 1, "ERR", "1", sAction, strKey, 0, AxSCall1.CtiErrorMessage() & strLastDialed)
                        Else
                            Log(5, 1, "ERR", "1", sAction, strKey, 0, AxSCall1.CtiErrorMessage())
                        End If
                    End If
                End If
            End If
        Else
            ' Success is logged only at level 2 or higher, while errors are logged at level 1 and
            ' above.
            If nLogLevel > 0 Then
                If nLogLevel > 1 Then
                    Log(5, 1, "LOG", "", sAction, strKey, 0, sAction & ":Returned Success")
                End If
            End If
        End If

        ' Callers can pass False to skip the refresh when they redraw the agent state themselves.
        If bDisplayCallButtonAgentState Then
            DisplayAgtState()
        End If

        ShowLastErrorMsg = lRetVal

    End Function

    ''' <summary>
    ''' Reports whether any popup is showing. It checks, in order and stopping at the first hit, the
    ''' dlgPopList entries, the options dialog, and the call log dialog owned by the message ticker
    ''' form.
    ''' </summary>
    Friend Function IsPopVisible() As Boolean
        Dim ctr As Integer

        IsPopVisible = False
        For ctr = 0 To dlgPopList.Count - 1
            If dlgPopList.Item(ctr).Visible = True Then
                IsPopVisible = True
                Exit For
            End If
        Next ctr

        If Not IsPopVisible Then
            If Not dlgOpt Is Nothing Then
                If CType(dlgOpt, dlgOptions).Visible = True Then
                    IsPopVisible = True
                End If
            End If
        End If

        'in case of call log
        If Not IsPopVisible Then
            ' The ticker form and its call log dialog are each checked for Nothing and disposal
            ' before Visible is read.
            If Not childFrmMsgTicker Is Nothing Then
                If Not CType(childFrmMsgTicker, frmMessage).IsDisposed Then
                    If Not CType(childFrmMsgTicker, frmMessage).childDlgCallLog Is Nothing Then
                        If Not CType(CType(childFrmMsgTicker, frmMessage).childDlgCallLog, dlgCallLog).IsDisposed Then
                            If CType(CType(childFrmMsgTicker, frmMessage).childDlgCallLog, dlgCallLog).Visible Then
                                IsPopVisible = True
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Requires a popup to be both visible and focused. Unlike IsPopVisible, it does not consider
    ''' the call log dialog.
    ''' </summary>
    Friend Function IsPopTopMost() As Boolean

        Dim ctr As Integer

        IsPopTopMost = False
        For ctr = 0 To dlgPopList.Count - 1
            If dlgPopList.Item(ctr).Visible = True Then
                If dlgPopList.Item(ctr).Focused Then
                    IsPopTopMost = True
                    Exit For
                End If
            End If
        Next ctr

        If Not IsPopTopMost Then
            If Not dlgOpt Is Nothing Then
                If CType(dlgOpt, dlgOptions).Visible = True Then
                    If CType(dlgOpt, dlgOptions).Focused Then
                        IsPopTopMost = True
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Raises only the first visible popup in list order, and the options dialog only when no
    ''' listed popup is visible. It returns whether anything was brought to the front.
    ''' </summary>
    Friend Function PopToFront() As Boolean

        Dim ctr As Integer

        PopToFront = False
        For ctr = 0 To dlgPopList.Count - 1
            If dlgPopList.Item(ctr).Visible = True Then
                PopToFront = True
                dlgPopList.Item(ctr).BringToFront()
                Exit For
            End If
        Next ctr

        If Not PopToFront Then
            If Not dlgOpt Is Nothing Then
                If CType(dlgOpt, dlgOptions).Visible = True Then
                    PopToFront = True
                    CType(dlgOpt, dlgOptions).BringToFront()
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Only the two login buttons get resource-loaded tooltips with AutoToolTip on; the other
    ''' toolbar buttons have AutoToolTip turned off.
    ''' </summary>
    Private Function loadToolTips() As Boolean
        Try
            tbtLogin.ToolTipText = objRes.LoadString(1606)
            tbtLoginSpec.ToolTipText = objRes.LoadString(1607)
            tbtLogin.AutoToolTip = True
            tbtLoginSpec.AutoToolTip = True

            tbtStatus.AutoToolTip = False
            tbtStatusSpec.AutoToolTip = False
            tbtWrapup.AutoToolTip = False
            tbtCallRec.AutoToolTip = False
            tbtReq.AutoToolTip = False
            tbtDial.AutoToolTip = False
            tbtAnswer.AutoToolTip = False
            tbtRelease.AutoToolTip = False
            tbtHold.AutoToolTip = False
            tbtTransfer.AutoToolTip = False
            tbtConference.AutoToolTip = False
        Catch e As Exception
            ' Any exception while setting tooltips is treated as a fatal startup failure, and the
            ' application exits after the message.
            MsgBox("Unable to load ToolTips. Application could not startup. Reinstalling the application may resolve the problem.", MsgBoxStyle.Critical)
            Application.Exit()
        End Try
    End Function


End Class
