' Saves the agent's options to the current user's registry and sets up call tracking and timers
' for the ACD agent form. setRegSettings writes each option under one Environments key, mostly as
' "1" or "0" text, and rebuilds the Breaks List key from strBreaks. InitCTI creates an empty call
' list, fills the previous-call slots and sets the timer intervals before showing the agent state.
' GetStateByCallIndex finds a call by its 1-based position in CallInfoList and passes its device
' state on so the call buttons can be enabled to match.
Option Strict Off
Option Explicit On
Partial Friend Class frmACDAgent
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' InitCTI sets the interval from strAutoAnswerTime.
	''' </summary>
	Friend WithEvents AutoAnswerTimer As System.Windows.Forms.Timer
	''' <summary>
	''' InitCTI sets this to a fixed 500 ms.
	''' </summary>
	Friend WithEvents DisconnectFailTimer As System.Windows.Forms.Timer
	''' <summary>
	''' InitCTI sets this to a fixed 5000 ms.
	''' </summary>
	Friend WithEvents FavAgtStateTimer As System.Windows.Forms.Timer
	
	''' <summary>
	''' Each value goes under HKCU\Software\ACD\Agent\Environments, and SetValue creates the key if
	''' it is missing.
	''' </summary>
	Private Sub setRegSettings() 'set all local settings to registry when app exits
		
        ' Any exception ends the save at that point and shows one message box, so values written
        ' before the failure stay in the registry.
        Try
            'add save for available languages
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "ServerIP", strServerIP)
            Dim nIndex As Integer

            ' Only the exact text "English" is stored as 0. Any other language, including an empty
            ' string, is stored as 1.
            If strLanguage = "English" Then
                nIndex = 0
            Else
                nIndex = 1
            End If

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Language", CStr(nIndex))

            'end add

            'save display screenpop
            If blnScreenPop = True Then
                nIndex = 1
            Else
                nIndex = 0
            End If
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "View Screen Popup", CStr(nIndex))
            If blnPlaySound = True Then
                nIndex = 1
            Else
                nIndex = 0
            End If
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Sound", CStr(nIndex))
            If blnBringToFore = True Then
                nIndex = 1
            Else
                nIndex = 0
            End If
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "BringToFore", CStr(nIndex))
            If blnScreenPopTop = True Then
                nIndex = 1
            Else
                nIndex = 0
            End If
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "TopMost", CStr(nIndex))
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "AutoAnswer Time", strAutoAnswerTime)
            ' Auto-answer is read from the menu check mark, so it saves what the user sees rather
            ' than a separate flag.
            If mnuAutoAns.Checked = True Then
                nIndex = 1
            Else
                nIndex = 0
            End If
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "AutoAnswer", CStr(nIndex))
            ' Element 0 of strAgentStructure is saved as the login device and element 1 as the
            ' login ID.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "LoginDevice", strAgentStructure(0))
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "LoginID", strAgentStructure(1))

            ' The eleven caller-info display flags are written only after caller data has loaded.
            ' Otherwise their stored values are left as they were. Entries 0 to 10 each map to one
            ' fixed value name.
            If bCallerDataLoaded = True Then
                If cdtCallerInfo(0).Display = True Then
                    nIndex = 1
                Else
                    nIndex = 0
                End If
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Caller Group", CStr(nIndex))
                If cdtCallerInfo(1).Display = True Then
                    nIndex = 1
                Else
                    nIndex = 0
                End If
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Original Group", CStr(nIndex))
                If cdtCallerInfo(2).Display = True Then
                    nIndex = 1
                Else
                    nIndex = 0
                End If
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display DDI Number", CStr(nIndex))
                If cdtCallerInfo(3).Display = True Then
                    nIndex = 1
                Else
                    nIndex = 0
                End If
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display DDI Name", CStr(nIndex))
                If cdtCallerInfo(4).Display = True Then
                    nIndex = 1
                Else
                    nIndex = 0
                End If
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Caller ID", CStr(nIndex))
                If cdtCallerInfo(5).Display = True Then
                    nIndex = 1
                Else
                    nIndex = 0
                End If
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Call Type", CStr(nIndex))
                If cdtCallerInfo(6).Display = True Then
                    nIndex = 1
                Else
                    nIndex = 0
                End If
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Customer Grade", CStr(nIndex))
                If cdtCallerInfo(7).Display = True Then
                    nIndex = 1
                Else
                    nIndex = 0
                End If
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Customer ID", CStr(nIndex))
                If cdtCallerInfo(8).Display = True Then
                    nIndex = 1
                Else
                    nIndex = 0
                End If
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Agent Request Time", CStr(nIndex))
                If cdtCallerInfo(9).Display = True Then
                    nIndex = 1
                Else
                    nIndex = 0
                End If
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Agent Connection Time", CStr(nIndex))
                If cdtCallerInfo(10).Display = True Then
                    nIndex = 1
                Else
                    nIndex = 0
                End If
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Display Call Notes", CStr(nIndex))
            End If

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "Default Break", CStr(intDefaultBreak))
            Dim strRingName As String = ""

            ' Spaces around the ring sound name are trimmed before it is stored.
            strRingName = Trim(strRing)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "RingWav", strRingName)

            Dim strCIM As String = ""

            strCIM = CStr(IIf(bCIM, "1", "0"))
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "UseCIM", strCIM)

            Dim bKey As Microsoft.Win32.RegistryKey
            Dim newKey As Microsoft.Win32.RegistryKey
            Dim i As Integer

            'remove all Breaks 2-dec-2012
            bKey = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.CurrentUser, Microsoft.Win32.RegistryView.Default)
            ' Deletes every value the key holds by its own name, so breaks dropped from strBreaks do
            ' not remain after the save below, even where an empty entry left a gap in the names.
            newKey = bKey.OpenSubKey("Software\ACD\Agent\Breaks List", True)
            If Not newKey Is Nothing Then
                For Each strValueName As String In newKey.GetValueNames()
                    newKey.DeleteValue(strValueName)
                Next
                newKey.Close()
            End If
            bKey.Close()

            'save the breaks
            For i = 0 To strBreaks.Length - 1
                ' Empty entries are skipped, but the names still use the array position. For
                ' example, {"Lunch", "", "Meeting"} is saved as Break1 and Break3.
                If strBreaks(i) <> vbNullString Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Breaks List", "Break" & CStr(i + 1), strBreaks(i))
                End If

            Next
        Catch exp As Exception
            ' The message gives no detail about which setting failed to save.
            MsgBox("Failed to Save settings!", MsgBoxStyle.Exclamation)
        End Try
	End Sub
	
	''' <summary>
	''' nInd counts from 1. A value of 0 or less fails the Count check only when the list is empty.
	''' Otherwise Item(nInd - 1) throws, and the empty Catch swallows the error, so nothing changes.
	''' </summary>
	Private Sub GetStateByCallIndex(ByVal nInd As Integer)
		Try
			Dim objCall As CallDetails
			Dim strCall As String
			Dim strDestTel As String
			Dim mCallDevState As String
			Dim strCmbState As String
			
			If CallInfoList.Count >= nInd Then
				
				objCall = CallInfoList.Item(nInd - 1)
				
				' Only the first character of this state string is passed on. If the string is
				' empty, Substring throws and the Catch below silently ends the method.
				strCmbState = AxSCall1.CtiAgentCallState(4)
				
				If Not (objCall Is Nothing) Then
					mCallDevState = objCall.DeviceState
					strCall = objCall.CallID
					strDestTel = objCall.DestTel
					
					' The button states depend on that first character, on the selected call's
					' device state and on the total number of calls.
					CallButtonEnableString(strCmbState.Substring(0, 1), mCallDevState, CallInfoList.Count)
				End If
			End If
		Catch exp As Exception
		End Try
	End Sub
	
	''' <summary>
	''' CallInfoList must be created here before any call lookup, such as GetStateByCallIndex, reads
	''' it.
	''' </summary>
	Private Sub InitCTI()
		
		Dim i As Integer
		
		CallInfoList = New List(Of CallDetails)
		
		' Every slot of PrevCallArr gets a new empty CallDetails, so later code can read any slot
		' without first checking for Nothing.
		For i = 0 To PrevCallArr.Length - 1
			PrevCallArr(i) = New CallDetails
		Next
		
		mnuDND.Checked = False
		' strAutoAnswerTime holds seconds; for example, "5" gives 5000 ms, and "0", which the
		' Options dialog accepts, gives 1 ms. A non-numeric value makes the conversion throw, and
		' there is no Catch here.
		AutoAnswerTimer.Interval = Math.Max(1L, CLng(strAutoAnswerTime) * 1000)
		' The disconnect-fail and favourite-agent-state timers get fixed intervals of half a
		' second and five seconds. Only their intervals are set here; starting them happens
		' elsewhere.
		DisconnectFailTimer.Interval = 500
		' The default break code is reset to "1" each time this method runs.
		strDefBreak = "1"
		FavAgtStateTimer.Interval = 5000
		' The agent state is shown last, after the timers and call storage are ready.
		DisplayAgtState()
	End Sub
	
	
End Class
