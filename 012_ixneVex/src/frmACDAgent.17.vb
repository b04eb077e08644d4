' Carries out an agent's call-control actions on the agent form by driving the AxSCall1 telephony
' control: hold and retrieve, consult calls to a supervisor or to the last dialed number, and
' transfers to a route-point group or to the last dialed number. Each action follows the same
' order: set properties on AxSCall1 (CallID, Destination, SVCName, GroupIDString, ReservedData),
' call one Cti method, then judge success from its return value or from ShowLastErrorMsg. The
' actions read the shared CallInfoList and dlgPopList, and set or clear form-wide flags such as
' bHoldPrsd, bXfer, bConf, bConsultfailed, bEmergency, bCallRec and blnInCall. Smaller helpers
' turn a call-state letter into label text and colour, build the fixed-width customer data sent
' with consults and transfers, and look up agent names.
Imports System.Runtime.InteropServices
Imports System.text
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Class frmACDAgent
    Inherits System.Windows.Forms.Form

#Region "Declaration"


    '--------------------------------
    ' Added for EMERGENCY call
    '--------------------------------
    '--------------------------------
    ' Added for CallRecord call
    '--------------------------------

    Friend nxferType As Integer '=1 agent transfer route Point,'=2 Transfer from the box
    ''' <summary>
    ''' When this is empty, the route-point branch of performXfer sends no transfer at all.
    ''' </summary>
    Friend strXferGrpID As String 'group id to be used while transferring to route point


#End Region


#Region "Agent Control Operations"
    ''' <summary>
    ''' Toggles the current call between active and held: an active ("B") call is put on hold, and a
    ''' held ("L") call is brought back by reconnect or retrieve. Every exit path, including
    ''' exceptions, resets bHoldPrsd to False.
    ''' </summary>
    Friend Sub Hold()
        'Performs agent operations

        Dim lRetVal As Long
        Dim strCurCallID As String

        ' Commands always target call slot 0 of the control; the call is chosen by CallID instead.
        AxSCall1.CallIndex = 0  'Always

        If nCurIndex = 0 Then 'If NI gives any incoming data ,it will reflecting in array0
            strCurCallID = GetCallID("0")
        Else
            ' A nonzero nCurIndex is treated as one-based, so nCurIndex 2 reads the call ID at
            ' position 1.
            strCurCallID = GetCallID(nCurIndex - 1)
        End If
        ' With an empty ID, AxSCall1.CallID is left as it was, so no entry in CallInfoList will
        ' match and the method only resets the flag.
        If strCurCallID <> "" Then
            If nLogLevel > 0 Then
                Log(5, 1, "LOG", "", "HOLD", "", 0, "CallID: " + strCurCallID)
            End If
            AxSCall1.CallID = strCurCallID 'Setting current callID to be held
        End If

        Dim nCountL As Integer = 0
        Dim bFounddev As Boolean = False
        Dim objcurrent As CallDetails = Nothing
        Dim nHeldCalllist As Integer = 0
        ' A single pass counts every held call and records the first entry whose ID matches the
        ' current call; a later duplicate ID does not replace it.
        For a As Integer = 0 To CallInfoList.Count - 1
            Dim objc As CallDetails = CallInfoList(a)
            If objc.DeviceState = "L" Then
                nCountL = nCountL + 1
            End If
            'Activating Retrieve doesn't use inCallL, made bFounddev prevent incoming call from flipping call2 as the call2 id
            If Not bFounddev Then
                If objc.CallID = strCurCallID Then
                    objcurrent = objc
                    nHeldCalllist = a
                    bFounddev = True
                End If
            End If
        Next
        Try
            If Not objcurrent Is Nothing Then
                ' For an active call a failed CtiHold shows the control's error text and leaves at
                ' once, skipping the status message.
                If objcurrent.DeviceState = "B" Then

                    lRetVal = AxSCall1.CtiHold()
                    If lRetVal <> 0 Then
                        ' When the screen pop is visible the error box is system modal, so it
                        ' stays on top of the pop.
                        If IsPopVisible() = False Then
                            MsgBox("Hold Error:" & AxSCall1.CtiErrorMessage)
                        Else
                            MsgBox("Hold Error:" & AxSCall1.CtiErrorMessage, MsgBoxStyle.SystemModal)
                        End If
                        bHoldPrsd = False 'initializing the flag After CtiHold

                        Exit Sub
                    Else
                        ShowLastErrorMsg(objRes.LoadString(128), "frmACDAgent::Hold", False, True, False, True, False) ' Message("Call on hold")

                        'agent succesfully placed the call on hold
                    End If
                ElseIf objcurrent.DeviceState = "L" Then

                    Dim bRetrieve As Boolean
                    'There is a problem when there is only one call and it is on hold an you dial from the hopper
                    'It should retrieve instead of doing a reconnect. 3.00.00
                    If Not (objcurrent Is Nothing OrElse CallInfoList.Count <= 1) Then
                        bRetrieve = True
                    Else
                        bRetrieve = False
                    End If

                    ' Worked example: one active and one held call, with the held one selected,
                    ' gives nCountL = 1 and two entries, so CtiReconnect runs. Two held calls give
                    ' nCountL = 2, so CtiRetrieve runs instead.
                    If bRetrieve And (nCountL = 1) Then
                        lRetVal = AxSCall1.CtiReconnect()

                        'this call after reconnect call becomes active call

                        ShowLastErrorMsg("Reconnect", "frmACDAgent::Hold", False, True, True, True, False)    'Activated Call - heldcall - helid call is turned to active state

                        ' Success is judged on CtiReconnect's own return value; the result of
                        ' ShowLastErrorMsg above is not used.
                        If lRetVal <> 0 Then
                            bHoldPrsd = False 'initializing the flag
                            Exit Sub
                        Else


                            ' A successful reconnect ends any consult that was pending for a
                            ' transfer (bXfer, set by InitXfer) or for a conference.
                            If bXfer = True Then '21-sep-01 for xfer 
                                bXfer = False
                            End If


                            If bConf = True Then
                                bConf = False
                            End If

                        End If 'outer if 
                    Else
                        ' Used when there is a single call, or more than one held call, or when
                        ' bRetrieve is False for any other reason.
                        lRetVal = AxSCall1.CtiRetrieve()
                        ShowLastErrorMsg(objRes.LoadString(129), "frmACDAgent::Hold", False, True, True, True, False) ' Message("Retrieve Call")

                        'deactivate a call and retrieve a held call

                        If lRetVal <> 0 Then
                            bHoldPrsd = False   'initializing the flag
                            Exit Sub
                        End If

                    End If
                End If
            End If
            bHoldPrsd = False   'initializing the flag
        Catch e As Exception

            bHoldPrsd = False
            Exit Sub
        End Try

    End Sub

    'Request supervisor assistance
    'Input SuperVisor Num
    'Output:  None
    Friend Sub Req_Assistance()


        ' With no calls the supervisor is dialed directly; with calls present, a consult call is
        ' placed to the supervisor and the current call is brought back if the consult fails.
        Dim obj_CallDetails As CallDetails
        If CallInfoList.Count = 0 Then 'dial supervisor from helpdesk
            ' Comparing a string with Nothing treats Nothing as "", so this is a plain non-empty
            ' test after trimming.
            If Trim(strSuperVisorNum) <> Nothing Then
                nCallType = 1
                If nLogLevel > 0 Then
                    Log(5, 2, "LOG", "", "", "", 0, strSuperVisorNum)
                End If
                MakeCall(strSuperVisorNum)
            Else
                If IsPopVisible() = False Then
                    MsgBox(objRes.LoadString(1710), MsgBoxStyle.Exclamation)

                Else
                    MsgBox(objRes.LoadString(1710), MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.SystemModal)
                End If
            End If
        Else
            ' AxSCall1 is prepared in the same way as in InitXfer, except that the destination is
            ' the supervisor number.
            AxSCall1.Remote = 0
            AxSCall1.Destination = strSuperVisorNum
            AxSCall1.SVCName = ""

            ' Customer data is attached when either the customer ID or the phone number is
            ' present.
            If strCustID <> "" Or strCustTelNum <> "" Then
                AxSCall1.ReservedData = MakeConsultIncomingData()
            End If
            ' The failure flag and ConsultFailTimer are armed before the request is sent, and the
            ' failure branch below disarms both.
            bConsultfailed = True
            ConsultFailTimer.Start()
            AxSCall1.CtiConsultEx()
            ' A zero result marks the consult as an emergency request through bEmergency.
            If ShowLastErrorMsg(objRes.LoadString(152), "frmACDAgent::Req_Assistance", True, False, True, True, False) = 0 Then    'Consult call
                bEmergency = True
            Else

                bConsultfailed = False
                ConsultFailTimer.Stop()

                ' On failure the first listed call is retrieved by setting its CallID and calling
                ' CtiRetrieve.
                obj_CallDetails = CallInfoList(0)
                If obj_CallDetails Is Nothing = False Then
                    AxSCall1.CallID = obj_CallDetails.CallID
                    AxSCall1.CtiRetrieve()
                    ShowLastErrorMsg("Retrieve", "", False, False, True, True, False)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Completes a transfer chosen by nxferType. On success it clears the call-recording and
    ''' in-call state that belonged to the transferred call and closes or finalises its screen pop.
    ''' </summary>
    Friend Sub performXfer()

        Dim lRetval As Long   'return value from Function executions
        If nxferType = 1 Then                    '1 = agent tranfer route point,

            If strXferGrpID <> "" Then
                ' Single-step mode transfers straight to the group given by GroupIDString, without
                ' a consult leg.
                AxSCall1.TrsMode = 1                  ' TRSM_SINGLE_STEP
                AxSCall1.Destination = "22222"        'as SCT_TRANSFER does not check destination this can be anything
                AxSCall1.GroupIDString = strXferGrpID
                AxSCall1.SVCName = ""

                ' Unlike the other consult and transfer paths, this one attaches customer data
                ' only when both the ID and the phone number are non-empty.
                If strCustID <> "" And strCustTelNum <> "" Then
                    AxSCall1.ReservedData = MakeConsultIncomingData()
                End If

                AxSCall1.CtiTransferEx()

                lRetval = ShowLastErrorMsg(objRes.LoadString(104), True, True, True, False, True, False)
                If lRetval = 0 Then ' transfer is successful

                    ' Recording stays on only while the first remaining call is still the recorded
                    ' one; if no calls are left, or the first call has another ID, recording state
                    ' is cleared.
                    If bCallRec Then
                        If CallInfoList.Count = 0 Then
                            bCallRec = False
                            strRecCallID = ""
                            DisplayAgtState()
                        Else
                            Dim objgetfasttk As CallDetails = CallInfoList(0)
                            If objgetfasttk Is Nothing = False Then
                                If Trim(strRecCallID) <> Trim(objgetfasttk.CallID) Then
                                    bCallRec = False
                                    strRecCallID = ""
                                    DisplayAgtState()
                                End If
                            End If

                        End If


                    End If


                    If blnInCall Then 'cleare all info gathered
                        ' With exactly one screen pop, that pop (dlgScreenPop, index 0) belongs to
                        ' the transferred call.
                        If dlgPopList.Count = 1 Then
                            blnInCall = False
                            If dlgScreenPop Is Nothing = False Then
                                If CType(dlgScreenPop, dlgScreenPop).IsDisposed = False Then
                                    ' When a completion code is required the pop stays open: Save
                                    ' is enabled only if a code is already entered, the server
                                    ' disconnect time is recorded, and Cancel becomes Close.
                                    ' Without the requirement the pop is closed, its menu entries
                                    ' are disabled, and it is removed from the list.
                                    If CType(dlgScreenPop, dlgScreenPop).bCCode = True Then
                                        If CType(dlgScreenPop, dlgScreenPop).strCode <> Nothing Then
                                            CType(dlgScreenPop, dlgScreenPop).btnSave.Enabled = True
                                        Else
                                            CType(dlgScreenPop, dlgScreenPop).btnSave.Enabled = False
                                        End If
                                        CType(dlgScreenPop, dlgScreenPop).dteDisconnect = AxSCall1.CtiGetServerTime()
                                        CType(dlgScreenPop, dlgScreenPop).btnCancel.Text = "&Close"
                                        CType(dlgScreenPop, dlgScreenPop).EnableCompCodeCancel()
                                        DisplayAgtState()
                                        If CType(dlgScreenPop, dlgScreenPop).Visible = False Then
                                            CType(dlgScreenPop, dlgScreenPop).Show()
                                            mnuCallerInfo.Checked = True
                                            CallerInformationPopupToolStripMenuItem.Checked = True
                                        End If
                                    Else
                                        CType(dlgScreenPop, dlgScreenPop).Close()
                                        mnuCallerInfo.Checked = False
                                        mnuCallerInfo.Enabled = False
                                        CallerInformationPopupToolStripMenuItem.Checked = False
                                        CallerInformationPopupToolStripMenuItem.Enabled = False
                                        dlgPopList.RemoveAt(0)
                                    End If
                                Else
                                    ' A pop that is already disposed is only removed from the
                                    ' list.
                                    dlgPopList.RemoveAt(0)
                                End If
                            End If
                        Else 'This condition occurs when the second call is dialed during first call
                            'and the info displayed is of second call(more than 1 screen pop)
                            'now transfer completes, make sure this screen stays/ if you dial 3rd call make sure this screen stays open
                            'When no calls you view help desk, when you dial a call you view first else 2nd or 3rd can be viewed.
                            'Find the screen pop showing the transfer call and close from displayed popup List
                            Dim objscrppopupsn1 As dlgScreenPop = Nothing
                            Dim nscrindex As Integer = 0
                            'when the subsequent pop was opened this data is retained 
                            If CallInfoList.Count = 0 Then

                                objscrppopupsn1 = dlgScreenPop
                                nscrindex = dlgPopList.Count - 1
                            Else
                                'gets the callid of the screenpop alive
                                For n As Integer = 0 To dlgPopList.Count - 1
                                    Dim pop As dlgScreenPop = dlgPopList(n)
                                    For j As Integer = 0 To CallInfoList.Count - 1
                                        Dim objc As CallDetails = CallInfoList(j)
                                        If objc.CallID = pop.callinfo.CallID Then
                                            'found the other call alive
                                            If n = 0 Then
                                                objscrppopupsn1 = CType(dlgPopList(1), dlgScreenPop)
                                                nscrindex = 1
                                            Else
                                                objscrppopupsn1 = CType(dlgPopList(0), dlgScreenPop)
                                                nscrindex = 0
                                            End If
                                            Exit For
                                        End If
                                    Next
                                    If Not objscrppopupsn1 Is Nothing Then
                                        Exit For
                                    End If

                                Next
                            End If

                            'Clear the mapped screen pops to calls
                            If objscrppopupsn1 Is Nothing = False Then
                                ' With no calls left the pop is finalised or closed without
                                ' checking its call ID.
                                If CallInfoList.Count = 0 Then 'if no call infolist sends screenpop.
                                    blnInCall = False

                                    If objscrppopupsn1.IsDisposed = False Then
                                        If objscrppopupsn1.bCCode = True Then
                                            If objscrppopupsn1.strCode <> Nothing Then
                                                objscrppopupsn1.btnSave.Enabled = True
                                            Else
                                                objscrppopupsn1.btnSave.Enabled = False
                                            End If
                                            objscrppopupsn1.dteDisconnect = AxSCall1.CtiGetServerTime()
                                            objscrppopupsn1.btnCancel.Text = "&Close"
                                            objscrppopupsn1.EnableCompCodeCancel()
                                            DisplayAgtState()
                                            If objscrppopupsn1.Visible = False Then
                                                objscrppopupsn1.Show()
                                            End If
                                        Else
                                            objscrppopupsn1.Close()
                                            dlgPopList.RemoveAt(nscrindex)
                                        End If
                                    Else
                                        If Not nscrindex = -1 Then
                                            dlgPopList.RemoveAt(nscrindex)
                                        End If
                                    End If
                                Else ''if callinfo exists,
                                    '= if the screen pop call is not found as calllist exists
                                    Dim bCallinfolstexist As Boolean = False
                                    ' The pop is finalised only when its call is no longer in
                                    ' CallInfoList, so a pop for a call that is still live stays
                                    ' untouched.
                                    For a As Integer = 0 To CallInfoList.Count - 1
                                        Dim objc As CallDetails = Nothing
                                        objc = CallInfoList(a)
                                        If objc.CallID = objscrppopupsn1.callinfo.CallID Then
                                            bCallinfolstexist = True
                                        End If
                                    Next


                                    ' The completion-code handling below mirrors the branch used
                                    ' when no calls remain.
                                    If bCallinfolstexist = False Then
                                        If objscrppopupsn1.IsDisposed = False Then
                                            If objscrppopupsn1.bCCode = True Then
                                                If objscrppopupsn1.strCode <> Nothing Then
                                                    objscrppopupsn1.btnSave.Enabled = True
                                                Else
                                                    objscrppopupsn1.btnSave.Enabled = False
                                                End If
                                                objscrppopupsn1.dteDisconnect = AxSCall1.CtiGetServerTime()
                                                objscrppopupsn1.btnCancel.Text = "&Close"
                                                objscrppopupsn1.EnableCompCodeCancel()
                                                DisplayAgtState()
                                                If objscrppopupsn1.Visible = False Then
                                                    objscrppopupsn1.Show()
                                                End If
                                            Else
                                                'added close otherwise screen pops not closed
                                                objscrppopupsn1.Close()
                                                dlgPopList.RemoveAt(nscrindex)
                                            End If
                                        Else
                                            'Release 2.61a
                                            If Not nscrindex = -1 Then
                                                dlgPopList.RemoveAt(nscrindex)
                                            End If
                                        End If
                                    End If

                                End If
                            End If
                        End If 'if count=1 screen pop

                    End If
                End If
            End If

        ElseIf nxferType = 2 Then           'bXbox 2

            ' Transfers the consulted party at strLastDialed through CtiTransferEx; TrsMode is not
            ' set in this branch.
            AxSCall1.Remote = 0
            AxSCall1.Destination = strLastDialed
            AxSCall1.SVCName = ""

            If strCustID <> "" Or strCustTelNum <> "" Then
                AxSCall1.ReservedData = MakeConsultIncomingData()
            End If

            AxSCall1.CtiTransferEx()
            lRetval = ShowLastErrorMsg(objRes.LoadString(104), "", False, True, True, True, False)
            ' On success only blnInCall is cleared; screen pops and recording state are left as
            ' they are.
            If lRetval = 0 Then 'transfer is sucessful
                If blnInCall = True Then
                    blnInCall = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps a one-letter call state to its display text and, for most states, colours the matching
    ''' status labels. It also stores the letter in the shared strCallState as a side effect.
    ''' </summary>
    Private Function CallStateDescription(ByVal strState As String, ByVal nInd As Integer) As String
        Dim strReturn As String = ""
        Try
            strCallState = strState
            ' States "W", "F", "H" and "P" set text only; "Z" also clears lblStatusCallState.
            Select Case strState
                'Added Consult call
                Case "W"
                    strReturn = objRes.LoadString(145) 'OK
                Case "I"
                    strReturn = objRes.LoadString(146)
                    If nInd < 4 Then
                        ' "&" binds more loosely than "+", so nInd 2 gives "lblCall3". Slots 0 to
                        ' 3 colour both the str1 and strStatus labels; slots 4 and up colour only
                        ' str2.
                        str1.Items("lblCall" & nInd + 1).ForeColor = Color.DarkRed
                        strStatus.Items("LblStatusCall" & nInd + 1).ForeColor = Color.DarkRed 'Color.DarkRed
                    Else
                        str2.Items("lblCall" & nInd + 1).ForeColor = Color.DarkRed 'Color.DarkRed
                    End If
                Case "B"
                    strReturn = objRes.LoadString(135)    '"Completed" 'OK
                    If nInd < 4 Then
                        str1.Items("lblCall" & nInd + 1).ForeColor = Color.Black
                        strStatus.Items("LblStatusCall" & nInd + 1).ForeColor = Color.Black
                    Else
                        str2.Items("lblCall" & nInd + 1).ForeColor = Color.Black
                    End If
                Case "L"                 'bHElpDesk on Hold
                    strReturn = objRes.LoadString(148)
                    If nInd < 4 Then
                        str1.Items("lblCall" & nInd + 1).ForeColor = Color.DarkGoldenrod
                        strStatus.Items("LblStatusCall" & nInd + 1).ForeColor = Color.DarkGoldenrod 'Color.DarkRed
                    Else
                        str2.Items("lblCall" & nInd + 1).ForeColor = Color.DarkGoldenrod 'Color.DarkRed
                    End If
                Case "C"
                    strReturn = objRes.LoadString(107) 'OK
                    If nInd < 4 Then
                        str1.Items("lblCall" & nInd + 1).ForeColor = Color.DarkGreen
                        strStatus.Items("LblStatusCall" & nInd + 1).ForeColor = Color.DarkGreen 'Color.DarkRed
                    Else
                        str2.Items("lblCall" & nInd + 1).ForeColor = Color.DarkGreen 'Color.DarkRed
                    End If
                Case "E"
                    strReturn = objRes.LoadString(150) 'Retry
                    If nInd < 4 Then
                        str1.Items("lblCall" & nInd + 1).ForeColor = Color.DarkGoldenrod
                        strStatus.Items("LblStatusCall" & nInd + 1).ForeColor = Color.DarkGoldenrod 'Color.DarkRed
                    Else
                        str2.Items("lblCall" & nInd + 1).ForeColor = Color.DarkGoldenrod 'Color.DarkRed
                    End If
                Case "F"
                    strReturn = "Failed"
                Case "X" 'Consult Call
                    strReturn = objRes.LoadString(152)
                    If nInd < 4 Then
                        str1.Items("lblCall" & nInd + 1).ForeColor = Color.DarkBlue
                        strStatus.Items("LblStatusCall" & nInd + 1).ForeColor = Color.DarkBlue
                    Else
                        str2.Items("lblCall" & nInd + 1).ForeColor = Color.DarkBlue
                    End If
                Case "G" 'Consult Incoming
                    strReturn = objRes.LoadString(1638)
                    If nInd < 4 Then
                        str1.Items("lblCall" & nInd + 1).ForeColor = Color.DarkRed  'Color.DarkBlue
                        strStatus.Items("LblStatusCall" & nInd + 1).ForeColor = Color.DarkRed 'Color.DarkBlue
                    Else
                        str2.Items("lblCall" & nInd + 1).ForeColor = Color.DarkRed 'Color.DarkBlue
                    End If
                    'Close
                Case "Z"
                    strReturn = objRes.LoadString(124)
                    Me.lblStatusCallState.Text = ""
                Case "H"
                    strReturn = objRes.LoadString(155) '"Call held - Dial second call" 
                Case "P"
                    strReturn = objRes.LoadString(156) ' "Call failed or finished - Resume or Disconnect"
                Case Else
                    strReturn = objRes.LoadString(157) ' "Unknown"
            End Select
        Catch e As Exception

            ' Looking up a missing label key yields Nothing and throws when coloured. The text was
            ' assigned before the colouring, so it is still returned after the error is logged.
            If nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "", "", 0, " CallStateDescription: " & e.ToString())
            End If
        End Try

        Return strReturn
    End Function

    ''' <summary>
    ''' Starts the consult leg of a transfer to strLastDialed and sets bXfer on success. On failure
    ''' it disarms the consult timer and retrieves the first listed call, following the same pattern
    ''' as Req_Assistance.
    ''' </summary>
    Friend Sub InitXfer()
        Dim objconsCallDetails As CallDetails
        AxSCall1.Remote = 0
        AxSCall1.Destination = strLastDialed
        AxSCall1.SVCName = ""
        If strCustID <> "" Or strCustTelNum <> "" Then
            AxSCall1.ReservedData = MakeConsultIncomingData()
        End If
        bConsultfailed = True
        ConsultFailTimer.Start()
        AxSCall1.CtiConsultEx()

        ' A zero result from ShowLastErrorMsg is taken as a successful consult.
        If ShowLastErrorMsg(objRes.LoadString(152), "frmACDAgent::InitXfer", True, False, True, True, False) = 0 Then    'Consult call
            bXfer = True
        Else
            bConsultfailed = False
            ConsultFailTimer.Stop()

            objconsCallDetails = CallInfoList(0)

            If objconsCallDetails Is Nothing = False Then
                AxSCall1.CallID = objconsCallDetails.CallID
                AxSCall1.CtiRetrieve()
                ShowLastErrorMsg("Retrieve", "", False, False, True, True, False)

            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds fixed-width customer data: the ID padded to 24 characters, the phone number to 32,
    ''' the grade unpadded, and the service code to 8. Longer values are not cut, so they push the
    ''' later fields along.
    ''' </summary>
    Private Function MakeConsultIncomingData() As String
        Dim strtemp As String
        ' Nothing values are replaced with "" in the shared fields themselves, so later reads see
        ' empty strings.
        If strCustID Is Nothing Then
            strCustID = ""
        End If
        If strCustTelNum Is Nothing Then
            strCustTelNum = ""
        End If
        If strCustGrade Is Nothing Then
            strCustGrade = ""
        End If
        If strServCode Is Nothing Then
            strServCode = ""
        End If


        Dim nLenRequired As Integer
        Dim sTemp As String
        Dim sReturn As String = strCustID
        ' Example: ID "A12" gets 21 spaces, a 10-digit phone number gets 22, grade "G" is added as
        ' is, and code "S1" gets 6, for 65 characters in all.
        nLenRequired = 24 - strCustID.Length
        If nLenRequired > 0 Then
            sTemp = Space(nLenRequired)
            sReturn = sReturn + sTemp
        End If
        sReturn = sReturn + strCustTelNum
        nLenRequired = 32 - strCustTelNum.Length
        If nLenRequired > 0 Then
            sTemp = Space(nLenRequired)
            sReturn = sReturn + sTemp
        End If
        If strCustGrade <> "" Then
            sReturn = sReturn + strCustGrade
        Else
            sReturn = sReturn + ""
        End If
        sReturn = sReturn + strServCode
        nLenRequired = 8 - strServCode.Length
        If nLenRequired > 0 Then
            sTemp = Space(nLenRequired)
            sReturn = sReturn + sTemp
        End If
        strtemp = sReturn

        Return strtemp
    End Function
    ''' <summary>
    ''' Finds the display name of the logged-in agent, whose ID is element 1 of strAgentStructure.
    ''' </summary>
    Private Function GetMyAgentName() As String
        Dim strName As String = Nothing
        Try
            ' The loop does not stop at a match, so when IDs repeat the last match wins. No match
            ' returns Nothing.
            For a As Integer = 0 To agentList.Count - 1
                Dim _agent As Agent = CType(agentList(a), Agent)
                If Trim(_agent.ID) = Trim(strAgentStructure(1)) Then
                    strName = Trim(_agent.Name)
                End If
            Next
        Catch
            ' Any failure, such as an entry that is not an Agent, returns Nothing instead of a
            ' partial result.
            strName = Nothing
        End Try
        Return strName
    End Function
    'Made a name change only so that the agentname can be retrieved for an agent id. For conferencing objective
    Friend Function GetAgentName(ByVal strID As String) As String
        Dim strName As String = Nothing
        Try
            ' Matches on trimmed IDs as GetMyAgentName does, with the last match winning and
            ' Nothing returned when there is no match or an error occurs.
            For a As Integer = 0 To agentList.Count - 1
                Dim _agent As Agent = CType(agentList(a), Agent)
                If Trim(_agent.ID) = Trim(strID) Then
                    strName = Trim(_agent.Name)
                End If
            Next
        Catch
            strName = Nothing
        End Try
        Return strName
    End Function

#End Region

End Class
