Option Strict Off
Option Explicit On
Imports AxSCALLLib
Imports AxSCP_WBDLib
Imports Microsoft.Win32
Partial Friend Class frmACDAgent
	Inherits System.Windows.Forms.Form
	
	
	Friend WithEvents str1 As System.Windows.Forms.StatusStrip
	Private Function ProcessIncomingCall() As Boolean
		
		Try

            If blnPlaySound Then

                If strRing <> "" Then

                    Try


                        ' If the configured ring file cannot be opened, the embedded ring resource
                        ' is used instead.
                        sndRinger = New System.Media.SoundPlayer(strRing)
                        sndRinger.Load()


                    Catch ex As Exception
                        sndRinger = New System.Media.SoundPlayer(My.Resources.Ring)
                    End Try

                Else
                    sndRinger = New System.Media.SoundPlayer(My.Resources.Ring)
                End If

                ' Loaded before PlayLooping: Mono's PlayLooping loads the sound itself while a LoadAsync
                ' still reads the same stream, and the clash ends the program.
                sndRinger.Load()

                ' Keeps ringing until Stop is called on sndRinger.
                sndRinger.PlayLooping()


            End If
            'Set Global 'inCall' flag to indicate state
            ' ****************************************************
            blnInCall = True
            ' ****************************************************

            '------------------------------------------
            ' AutoAnswer
            '------------------------------------------

            If mnuAutoAns.Enabled And modCommon.strUseAutoAnswer = "1" Then
                ' Auto-answer starts only when the menu item is enabled and the setting is "1".
                ' The timer does the answering.
                AutoAnswerTimer.Enabled = True
            End If

            tbtAnswer.Enabled = True

            '------------------------------------------------------------
            strANI = "" : strDDINum = "" : strDDiName = ""
            Dim strCnndDevice As String
            strCnndDevice = AxSCall1.IncomingExtInfo
            If nLogLevel > 0 Then modUtil.Log(5, 1, "LOG", "", "IncomingExtInfo", "", 0, strCnndDevice & " : Len " & strCnndDevice.Length)
            ' Only a 192-character value is parsed. The 96 characters from index 95 to 190 (the
            ' last character is left out) split into three 32-character fields: ANI, dialled
            ' number and dialled name. Any other length leaves all three empty.
            If Len(strCnndDevice) = 192 Then
                Dim strtmp As String = strCnndDevice.Substring(strCnndDevice.Length - 97, 96)
                strANI = strtmp.Substring(0, 32) : strDDINum = strtmp.Substring(32, 32) : strDDiName = strtmp.Substring(64, 32)
            End If

            'If bring to fore specified then do so
            If blnBringToFore Then

                ' The form is shown before its window state is restored.
                If Not Me.Visible Then Me.Show()

                If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal

            End If

        Catch ex As Exception

            If nLogLevel > 0 Then modUtil.Log(5, 1, "ERR", "", "", "", 0, "ProcessIncomingCall: " & ex.ToString)


        End Try
		
	End Function
	
	Private Function ProcessCallerInfo() As Boolean
		
		Try
			Dim nIter As Integer
			Dim strCallerInfo As String
			Dim strTempSplitNum As String
			Dim strTempOrgSplitNum As String
            Dim strTempCallGrp As String
			Dim strConsultCBKID As String
			Dim strCompCode As String
			Dim Grp As modCommon.Group
			Dim dBlendEnabled As AlroLioSplit
			Dim dOrgBlendEnabled As AlroLioSplit
			Dim aryConsultGrpIDNum() As String
			Dim bIsXferedCall As Boolean

            Dim bPriceConsultCall As Boolean
			Dim newCust As AlroLioCustomer


            Dim objCallDetl As CallData 'New Caller Detl instance

			Dim objSvc As AlroLioDID

			'Reset these vars
			strTempSplitNum = ""
			strTempOrgSplitNum = ""
			strTempCallGrp = ""
			dBlendEnabled = Nothing
			dOrgBlendEnabled = Nothing
			ReDim aryConsultGrpIDNum(0) 'For consult call
			newCust = Nothing
			objCallDetl = Nothing
            objSvc = Nothing

			'Get the Caller Info @ CTI server level
			strCallerInfo = AxSCall1.CtiWhoIsCaller
            If nLogLevel > 0 Then modUtil.Log(5, 1, "LOG", "", "CallerInfo", "", 0, strCallerInfo & ", length = " & strCallerInfo.Length)
            'Parse CallerInfo
            nIter = 1 'Index starts from 1 for CALLINGDEVICE

            'Are we reading from MMS sockets at a type 1 phone system or 2 system
            If nIncomingType = 2 Then

                ' Type 2 layout: the skips add up to 131, so the 270-character reserved block
                ' starts at 0-based index 130 and the customer fields are read from inside it
                ' instead of from the start of the record.
                nIter = 1 'Index starts from 1 for CALLINGDEVICE
                nIter = nIter + 24 'skip CalledNo
                nIter = nIter + 32
                nIter = nIter + 1 'skip CalledNoInd
                nIter = nIter + 8 'skip CallingNo
                nIter = nIter + 2 'skip Prefix
                nIter = nIter + 14 'skip ConnTime
                nIter = nIter + 14 'skip DiscTime
                nIter = nIter + 2 'skip LineGrpNum
                nIter = nIter + 2 'skip LineNum
                nIter = nIter + 1 'skip DialType
                nIter = nIter + 30 ' skip DestNum / SourceNum
                strRsvd1 = strCallerInfo.Substring(nIter - 1, 270)

                'the customer fields are read from the reserved block
                nIter = 1
                strCustID = strRsvd1.Substring(nIter - 1, 24) : nIter = nIter + 24
                strCustTelNum = strRsvd1.Substring(nIter - 1, 32) : nIter = nIter + 32
                strCustGrade = strRsvd1.Substring(nIter - 1, 1) : nIter = nIter + 1
                strServCode = strRsvd1.Substring(nIter - 1, 8)

            Else 'type 1 system
                nIter = 1 'Index starts from 1 for CALLINGDEVICE
                strCustID = strCallerInfo.Substring(nIter - 1, 24) : nIter = nIter + 24


                strCustTelNum = strCallerInfo.Substring(nIter - 1, 32) : nIter = nIter + 32
                strCustGrade = strCallerInfo.Substring(nIter - 1, 1) : nIter = nIter + 1
                strServCode = strCallerInfo.Substring(nIter - 1, 8)

            End If

            ' Both branches leave nIter at 58 (1+24+32+1), so this skip and every read below use
            ' the same fixed positions in strCallerInfo for either system type.
            nIter = nIter + 8 'skip ServiceCode

			' From here the offsets are call type 66, request time 68, connect time 82, service
			' type 101, reserved blocks 102/402/418/438, GID 488, DNIS 534 and original GID 566
			' (1-based). The record must be at least 578 characters, or Substring throws into the
			' outer Catch.
			strCallType = strCallerInfo.Substring(nIter - 1, 2) : nIter = nIter + 2

			strAgtReqTime = strCallerInfo.Substring(nIter - 1, 14) : nIter = nIter + 14
			strAgrConnTime = strCallerInfo.Substring(nIter - 1, 14) : nIter = nIter + 14
			nIter = nIter + 2 'skip PreDelayStatus
			nIter = nIter + 2 'skip DelayStatus
			strSvcType = strCallerInfo.Substring(nIter - 1, 1) : nIter = nIter + 1
			' Overwrites the type 2 reserved block read above; the customer fields were already
			' taken from it.
			strRsvd1 = strCallerInfo.Substring(nIter - 1, 300) : nIter = nIter + 300
			strRsvd2 = strCallerInfo.Substring(nIter - 1, 16) : nIter = nIter + 16
			strRsvd3 = strCallerInfo.Substring(nIter - 1, 20) : nIter = nIter + 20

			strRsvd4 = strCallerInfo.Substring(nIter - 1, 50)
            ' The DNIS name is the first 32 of the 50 characters in the fourth reserved block,
            ' taken before trimming.
            strDNISName = strRsvd4.Substring(0, 32)
			nIter = nIter + 50

			strGId = strCallerInfo.Substring(nIter - 1, 14) : nIter = nIter + 14
			nIter = nIter + 32 'skip endpointid
			strDNIS = strCallerInfo.Substring(nIter - 1, 32) : nIter = nIter + 32

            strOrgGID = strCallerInfo.Substring(nIter - 1, 14)

			'Trim read values
			strCustID = Trim(strCustID)
			strCustGrade = Trim(strCustGrade)
			strServCode = Trim(strServCode)
			strCallType = Trim(strCallType)
			strAgtReqTime = Trim(strAgtReqTime)
			strAgrConnTime = Trim(strAgrConnTime)
			strSvcType = Trim(strSvcType)
			strRsvd1 = Trim(strRsvd1)
			strRsvd2 = Trim(strRsvd2)
			strRsvd3 = Trim(strRsvd3)
			strRsvd4 = Trim(strRsvd4)
			strDNIS = Trim(strDNIS)
			strOrgGID = Trim(strOrgGID)
			strGId = Trim(strGId)
            strDNISName = Trim(strDNISName)
			strCustTelNum = Trim(strCustTelNum)

			If nLogLevel > 0 Then modUtil.Log(5, 1, "LOG", "", "CallType", "", 0, strCallType)
			If nLogLevel > 0 Then modUtil.Log(5, 1, "LOG", "", "strOrgGID", "", 0, strOrgGID & " : " & strOrgGID.Length.ToString)

			'Get the Splt no from lookup between ID and Name table
			If Trim(strGId) <> "" Then 'Must have SplitNum to process any further
                For nIter = 0 To grpList.Count - 1
					Grp = grpList.Item(nIter)
                    strTempSplitNum = Grp.strAreaCode & Grp.strPriGID & Grp.strSecGID

                    ' Matches on the last 12 characters of the GID against area code, primary and
                    ' secondary ID joined. A trimmed GID shorter than 12 characters makes
                    ' Substring throw. The loop does not exit, so the last matching group wins.
                    If strTempSplitNum = strGId.Substring(strGId.Length - 12, 12) Then
                        strTempCallGrp = Trim(Grp.strGrpName)
                    End If

                    Grp = Nothing
				Next nIter
			End If

			If nLogLevel > 0 Then modUtil.Log(5, 1, "LOG", "", "strGID", "", 0, strGId)

            'Get the Splt no from lookup between ID and Name table for consult call
			If Trim(strOrgGID) <> "" Then 'Must have SplitNum to process any further
                For nIter = 0 To grpList.Count - 1
					Grp = grpList.Item(nIter)
                    strTempSplitNum = Grp.strAreaCode & Grp.strPriGID & Grp.strSecGID

                    ' Same lookup for the original GID of a consulted call; the group name goes to
                    ' strTempOrgSplitNum.
                    If strTempSplitNum = strOrgGID.Substring(strOrgGID.Length - 12, 12) Then
                        strTempOrgSplitNum = Trim(Grp.strGrpName)
                    End If

                    Grp = Nothing
				Next nIter
			End If

			' Replace custID with empty string if null (*****)
            If strCustID = "" Or strCustID = "*****" Then strCustID = ""

            If strCustTelNum = "" Then
                ' A blank telephone number falls back to the ANI parsed from the extension info.
                If Trim(strANI) <> "" Then strCustTelNum = Trim(strANI)
            End If

            newCust = Nothing

            ' A single asterisk means no grade.
            If strCustGrade = "*" Then strCustGrade = ""
            newCust = New AlroLioCustomer(strCustID, strCustGrade, strCustTelNum)

            'From call type figure out what category of call

            If strCallType = "64" Or strCallType = "68" Or strCallType = "75" Or strCallType = "77" Then
                strCompCode = "ACD Inbound"
                bCompCode = True
            Else
                strCompCode = "Non-ACD Inbound"
                bCompCode = False
            End If

            'Flag so that lblInCall caption on the form won't be modified in this method
            bIsXferedCall = False

            Select Case strCallType
                Case "66", "68", "70", "75", "77"
                    bIsXferedCall = True
                Case Else
                    bIsXferedCall = False
            End Select

            'Set the consult call type for screen pop display
            Select Case strCompCode
                Case "ACD Inbound"
                    bConsultCallType = 1
                Case "Non-ACD Inbound"
                    bConsultCallType = 2
                Case Else
                    bConsultCallType = 0
            End Select

            ' An empty DNIS or "None" falls back to the dialled number from the extension info
            ' when one was supplied.
            If strDNIS = "" Or strDNIS = "None" Then
                'DDI num blnk? - Use 'dialed number' at the CMSW level (if specified)
                If Trim(strDDINum) <> "" Then
                    strDNIS = Trim(strDDINum)
                End If
            End If

            If strDNISName = "" Or strDNISName = "*****" Then
                'DDI name blnk? - Use 'dialed name' at the CMSW level (if specified)
                If Trim(strDDiName) <> "" And Trim(strDDiName) <> "*****" Then
                    strDNISName = Trim(strDDiName)
                Else
                    strDNISName = ""
                End If
            End If

            objSvc = New AlroLioDID(strDNIS, strDNISName)

            objCallDetl = Nothing
            'Add call to repository

            strConsultCBKID = GetCallID((CallInfoList.Count - 1))

            ' A Nothing call ID becomes an empty string before it is stored in CallData.
            If strConsultCBKID = Nothing Then strConsultCBKID = ""
            bPriceConsultCall = False

            ' A type 64 call counts as a consult when both GIDs are present and differ. Here the
            ' whole trimmed values are compared, not the last 12 characters.
            If strCallType = "64" AndAlso Trim(strOrgGID) <> "" And Trim(strGId) <> "" Then
                If Trim(strOrgGID) <> Trim(strGId) Then
                    bPriceConsultCall = True
                End If
            End If

            objCallDetl = New CallData(strConsultCBKID, strTempOrgSplitNum, strTempCallGrp, objSvc, newCust, strCompCode, bPriceConsultCall)

            'Init a new instance of the call detail window
            If Not (dlgScreenPop Is Nothing) Then dlgScreenPop = Nothing

            dlgScreenPop = New dlgScreenPop(objCallDetl)

            dlgScreenPop.bIsXfer = bIsXferedCall 'Prevent the call disposition button to display

            'HANDLE NO.1
            'show it above everything else open at the moment - so that the current operation is
            'not interrupted
            If blnScreenPopTop Then
                dlgScreenPop.TopMost = True
            Else
                If Me.WindowState = FormWindowState.Minimized Then
                    Me.WindowState = FormWindowState.Normal
                End If
                'Is the 'alwaysonTop' menu item 'checked'? - we want the screen pop to pop up over the 'maximized' softphone
                'which is 'checked' to 'alwyays on top'
                If mnuAlwaysOnTop.Checked Then
                    ' A softphone that is always on top would cover the pop, so it gives up
                    ' TopMost until the pop has been shown.
                    Me.TopMost = False
                Else
                    dlgScreenPop.TopMost = True
                End If


            End If

            'HANDLE NO.2 - look above 
            If strCIMSelected = "2" Then
                dlgScreenPop.TopMost = False
            End If


            ' Every pop stays owned by the softphone and in dlgPopList; clearing dlgScreenPop only
            ' drops this field's reference to the previous one.
            Me.AddOwnedForm(dlgScreenPop)
            dlgPopList.Add(dlgScreenPop)

            If blnScreenPop Then 'specified screen pop here
                Try

                    ' -100 means no saved position, and both coordinates must differ from it
                    ' before the saved location is used.
                    If pntScreenPopPos.X <> -100 And pntScreenPopPos.Y <> -100 Then 'specified coords here
                        dlgScreenPop.StartPosition = FormStartPosition.Manual
                        dlgScreenPop.Location = pntScreenPopPos
                    End If

                    'Step12 - Display
                    dlgScreenPop.Show()
                    If Not blnScreenPopTop Then 'dont pop top
                        'IF NO.1 - process 'always on top' for the softphone for a 'maximized' window
                        If mnuAlwaysOnTop.Checked Then Me.TopMost = True
                        'If NO.2  or 1 'pop top'
                        If dlgScreenPop.TopMost Then dlgScreenPop.TopMost = False
                    End If
                Catch ex As Exception
                    MsgBox(objRes.LoadString(1635) & vbCrLf & ex.Message)
                End Try

            ElseIf Not blnScreenPopTop AndAlso mnuAlwaysOnTop.Checked Then
                Me.TopMost = True
            End If
            'display the selected contact manager if required
            Select Case strCIMSelected
                Case "1"
                    ShowOutlook()
                Case "2"
                    ShowGM()
                Case "3"
                    ShowACT()
            End Select

            Call modUtil.Log(5, 1, "LOG", "", "ScreenPop_Load", "", 0, "22")

        Catch ex As Exception
            ' When a screen pop is visible, the error box is system-modal.
            If IsPopVisible() = False Then
                MsgBox("Error in processing Caller Information!", MsgBoxStyle.Exclamation)
            Else
                MsgBox("Error in processing Caller Information!", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.SystemModal)
            End If
            If nLogLevel > 0 Then modUtil.Log(5, 1, "ERR", "", "", "", 0, "ProcessCallerInfo: " & ex.ToString)
        End Try
		
	End Function
	
	Private Function ProcessLetterArrived() As Boolean
		
		
		Dim bytRet As Long
		
		Try
		' A return of 0 means a message was received and its fields can be read.
		bytRet = AxSCall1.CtiReceiveMessage()
		
		ShowLastErrorMsg("CtiReceiveMessage", "frmACDAgent::ProcessLetterArrived", False, False, True, True, False)
		'================================================
		'Msg sender[0], Msg Type[1], Msg[2]
		
		'test valid ptr
		If bytRet = 0 Then
			If Not childFrmMsgTicker Is Nothing Then
				
				'Is this for me (00000 - broadcast)
				If Trim(AxSCall1.DestinationMsg) = "00000" Then
					
					'check if window is already visible.
					If Not childFrmMsgTicker.Visible Then
						
						mnuMessage.Checked = True
						
						ToolStripMenuItem7.Checked = mnuMessage.Checked
						
						bMsgTicker = mnuMessage.Checked
						
						'child windows require their parent windows to be shown first
						'incase they are not alrdy shown
						' If this softphone is not visible then make it visible  - this happens when minimised to systray
						If Not Me.Visible Then
							Me.Visible = True
							
							If mnuFavorites.Checked Then
								If Not childFrmFavList Is Nothing Then
									Try
										childFrmFavList.Show()
									Catch ex As Exception
										If IsPopVisible() = False Then
											MsgBox("Failed to show Favotite List window!", MsgBoxStyle.Exclamation)
										Else
											MsgBox("Failed to show Favotite List window!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
										End If
										Call modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmFavList.show: " & ex.ToString)
									End Try
								End If
							End If
							
							If mnuSplits.Checked Then
								If Not childFrmSplitList Is Nothing Then
									Try
										childFrmSplitList.Show()
									Catch ex As Exception
										If IsPopVisible() = False Then
											MsgBox("Failed to show SplitList window!", MsgBoxStyle.Exclamation)
										Else
											MsgBox("Failed to show SplitList window!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
										End If
										Call modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmSplitList.show: " & ex.ToString)
									End Try
								End If
							End If
							
							If mnuWallboard.Checked And bSplitStatFlag Then
								If Not childFrmWB Is Nothing Then
									Try
										childFrmWB.Show()
									Catch ex As Exception
										If IsPopVisible() = False Then
											MsgBox("Failed to show Split Stat window!", MsgBoxStyle.Exclamation)
										Else
											MsgBox("Failed to show Split Stat window!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
										End If
										Call modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmWB.show: " & ex.ToString)
									End Try
								End If
							End If
						End If
						
						
                        ' The ticker stacks one pixel into the window above it: under the
                        ' favourites list, else under the split list, else two pixels into the
                        ' bottom of the softphone.
                        childFrmMsgTicker.Left = Location.X
						If mnuFavorites.Checked Then
							If Not childFrmFavList Is Nothing Then
								childFrmMsgTicker.Top = childFrmFavList.Top + childFrmFavList.Height - 1
							End If
						ElseIf mnuSplits.Checked Then 
							childFrmMsgTicker.Top = childFrmSplitList.Top + childFrmSplitList.Height - 1
						Else
							childFrmMsgTicker.Top = Location.Y + (Me.Height) - 2
						End If
						
						Try
							childFrmMsgTicker.Show()
						Catch ex As Exception
							If IsPopVisible() = False Then
								MsgBox("Failed to show Message window!", MsgBoxStyle.Exclamation)
							Else
								MsgBox("Failed to show Message window!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
							End If
							Call modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmMessage.show: " & ex.ToString)
						End Try
						
						
						' The wallboard and agent stats are pushed down only when the ticker first
						' appears, so later messages do not shift them again.
						If mnuWallboard.Checked And bSplitStatFlag Then
							childFrmWB.Top = childFrmWB.Top + (childFrmMsgTicker.Height - 1)
						End If
						If mnuAgtStat.Checked And bAgtStatFlag Then
							childFrmAgtStats.Top = childFrmAgtStats.Top + (childFrmMsgTicker.Height - 1)
						End If
						
					End If
					
					' Messages starting with ACC carry callback and abandoned counts. They refresh
					' the ticker's lists rather than being shown as text.
					If Not AxSCall1.Message.StartsWith("ACC", StringComparison.Ordinal) Then
						childFrmMsgTicker.NewMessage(AxSCall1.Message)
					Else
						
						If nLogLevel > 0 Then Call modUtil.Log(5, 1, "LOG", "", "CBK", "", 0, "CBK count arrived")
						
						If Not childFrmMsgTicker Is Nothing Then
							childFrmMsgTicker.UpdateCbkList()
							childFrmMsgTicker.UpdateAbdList()
						End If
					End If
					
				End If
			End If
		End If
		
		
		Catch ex As Exception
			If nLogLevel > 0 Then modUtil.Log(5, 1, "ERR", "", "", "", 0, "ProcessLetterArrived: " & ex.ToString)
		End Try
		
	End Function
	
	Friend Function ProcessMyInfoChanged() As Boolean
		
		Dim bytRet As Integer
		Dim strBlendStr As String
		
		strBlendStr = AxSCall1.CtiGetMyBlendInfo
		' In VB, comparing a string to Nothing is also True for an empty string, so no blend data
		' returns before the groups are refreshed.
		If strBlendStr = Nothing Then
			Return False
		End If
		bytRet = 0
		' update the split status instantly when a change happens
		getGroups()
		AxSCP_WBD1.MGroupCHG(1)
	End Function
	
	Private Sub ProcessAnotherUserLoggedIn()
		
		If Not IsPopVisible() Then
			MsgBox(objRes.LoadString(1637), MsgBoxStyle.Exclamation)
		Else
			MsgBox(objRes.LoadString(1637), MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.SystemModal)
		End If
		
		' The CTI session is logged out before the local agent logout.
		AxSCall1.CtiLogout() : AgentLogout()
		
	End Sub
	
	Private Sub ProcessOutboundCall()
		
		Dim objItem As System.Windows.Forms.ToolStripItem
		Dim strCallNum As String
		' Uses the newest call entry; an empty CallInfoList throws here.
		Dim givenInfo As CallDetails = CallInfoList.Item(CallInfoList.Count - 1)
		'Update the Ongoing Calls window
		
		strCallNum = CallInfoList.Count & "-" & objRes.LoadString(1638) & " - " & givenInfo.DestTel
		'Use the control number in the label name instead of the position to keep the label in place in the StatusStrip when items shift
		objItem = str1.Items("lblCall" & CallInfoList.Count) : objItem.Text = strCallNum
		str1.Items("lblCall" & CallInfoList.Count).ForeColor = System.Drawing.Color.Black
		
		str1.Items("lblCall" & CallInfoList.Count).Visible = True
	End Sub
	
End Class
