' Maps telephony agent and call state codes to enable masks for the form's buttons, and formats
' timestamps for display. CallButtonEnableString picks an eight-character string of 0s and 1s and
' passes it to EnableCallCtrlBtns. It chooses from the state code, the second call's state, the
' call count and the shared bXfer, bConf and bCOnsulted flags. AgentStateBtnEnableString does the
' same with a nine-character string for EnableAgtStateCallCntrlBtns. EnableFavPopupMenu copies the
' enabled state of the dial, transfer and conference toolbar buttons onto the favorites list's
' popup menu, so it only reflects them if called after those buttons are set. ConvertTimeFormat
' turns a yyyymmddhhmmss string into a 12-hour date and time.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Partial Friend Class frmACDAgent
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Friend field; inside CallButtonEnableString the parameter of the same name hides it, so that
    ''' method reads its argument, not this field.
    ''' </summary>
    Friend strCallState As String

    ''' <summary>
    ''' The second argument is consulted only in the branches for nCallCount of 2 or more, except
    ''' under W, where it is tested first whatever the count.
    ''' </summary>
    Private Sub CallButtonEnableString(ByVal strState As String, ByVal strCallState As String, ByVal nCallCount As Integer)

        Dim strTemp As String = Space(8)

        ' Tracing happens only when nLogLevel is above zero.
        If nLogLevel > 0 Then
            LOG(5, 1, "LOG", "", "CallButtonEnableString", "", 0, "strState: " & strState & " ,strCallState:" & strCallState & " ,CallCount:" & nCallCount)
        End If

        Select Case strState

            Case "Z"
                strTemp = "00000000"

            Case "W" 'Waiting, signed into an ACD but in a Not Ready state.
                If strCallState = "" Then
                    strTemp = "10000010"
                ElseIf strCallState = "L" Then
                    ' Under W with the second state L, a single call gives 10010001 and two or
                    ' more give 00110001.
                    If nCallCount < 2 Then
                        strTemp = "10010001"
                    Else
                        strTemp = "00110001"
                    End If
                ElseIf strCallState = "B" Then
                    If nCallCount < 2 Then
                        strTemp = "10111111"
                    Else
                        ' With two or more calls the shared flags pick the variant: bXfer wins
                        ' over bConf, and with neither set 00100011 is used. The same three masks
                        ' recur under B, X and H.
                        If bXfer Then
                            strTemp = "00101011"
                        ElseIf bConf Then
                            strTemp = "00100111"
                        Else
                            strTemp = "00100011"
                        End If

                    End If
                End If

            Case "I"
                If nCallCount < 2 Then  'call remains on hold
                    strTemp = "01000000"
                Else
                    If strCallState = "I" Then
                        strTemp = "01000000"
                    ElseIf strCallState = "L" Then
                        strTemp = "00110000"
                    ElseIf strCallState = "H" Then
                        strTemp = "00100000"
                    End If
                End If

            Case "B"
                If nCallCount < 2 Then
                    ' With a single call, a set bCOnsulted gives 00100001 instead of the 10111111
                    ' used for one call under W and X.
                    If bCOnsulted = True Then
                        strTemp = "00100001"
                    Else
                        strTemp = "10111111"
                    End If
                Else
                    If strCallState = "I" Then
                        strTemp = "01000000"
                    ElseIf strCallState = "B" Then
                        If bXfer Then
                            strTemp = "00101011"
                        ElseIf bConf Then
                            strTemp = "00100111"
                        Else
                            strTemp = "00100011"
                        End If
                    ElseIf strCallState = "L" Then
                        strTemp = "00110011"
                    End If
                End If

            Case "L"
                ' One call gives 00010001; with more calls the second state chooses, and H and F
                ' share the same mask.
                If nCallCount < 2 Then
                    strTemp = "00010001"
                Else    'second call is active.  second
                    'call is on hold and we are in a conference call
                    If strCallState = "L" Then
                        strTemp = "00110001"
                    ElseIf strCallState = "E" Then
                        strTemp = "00100001"
                    ElseIf strCallState = "I" Then   'other party on hold
                        strTemp = "01000000"
                    ElseIf strCallState = "H" Then   'other party on hold
                        strTemp = "00100000"
                    ElseIf strCallState = "F" Then   'other party on hold
                        strTemp = "00100000"
                    End If
                End If

            ' C and F ignore both the call count and the second state.
            Case "C"
                strTemp = "00100001"

            Case "E"
                ' E with one call and E with a second E call produce the same mask.
                If nCallCount < 2 Then
                    strTemp = "00100000"
                Else
                    If strCallState = "E" Then
                        strTemp = "00100000"
                    ElseIf strCallState = "L" Then
                        strTemp = "00110001"
                    ElseIf strCallState = "I" Then
                        strTemp = "01000000"
                    End If
                End If

            Case "F"
                'to cover the situation where the screen pops up at the moment of an outbound
                'call that has failed to connect for some reason.
                strTemp = "10000011"

            Case "X"
                ' X with one call shares the single-call mask of W and B.
                If nCallCount < 2 Then
                    strTemp = "10111111"
                Else
                    If strCallState = "E" Then
                        strTemp = "00101111"
                    ElseIf strCallState = "L" Then
                        strTemp = "00110011"
                    ElseIf strCallState = "B" Then
                        If bXfer Then
                            strTemp = "00101011"
                        ElseIf bConf Then
                            strTemp = "00100111"
                        Else
                            strTemp = "00100011"
                        End If
                    End If
                End If


            Case "G"    'conference is being estalished; other party is on the line
                If nCallCount < 2 Then
                    strTemp = "00100000"
                Else
                    ' Every matched branch of G yields 00100000, so only an unmatched second state
                    ' changes the result, by leaving the default.
                    If strCallState = "L" Then
                        strTemp = "00100000"
                    ElseIf strCallState = "G" Then
                        strTemp = "00100000"
                    ElseIf strCallState = "H" Then
                        strTemp = "00100000"
                    End If
                End If

            Case "H"    'other party has something on hold and is in consultation
                ' H differs from G only when there are two or more calls and the second state is B
                ' or L.
                If nCallCount < 2 Then
                    strTemp = "00100000"
                Else
                    If strCallState = "B" Then
                        If bXfer Then
                            strTemp = "00101011"
                        ElseIf bConf Then
                            strTemp = "00100111"
                        Else
                            strTemp = "00100011"
                        End If
                    ElseIf strCallState = "L" Then
                        strTemp = "00110011"
                    ElseIf strCallState = "H" Then
                        strTemp = "00100000"
                    End If
                End If

            ' P gives the same all-zero mask as Z.
            Case "P"
                strTemp = "00000000"

            ' Any unlisted state code, including an empty one, sets every position to 1.
            Case Else
                strTemp = "11111111"

        End Select

        ' The mask is passed on even when it is still the eight-space default.
        EnableCallCtrlBtns(strTemp)


    End Sub

    '  Function to convert the time format of yyyymmddhhmmss to e.g. 1997/04/30 08:59:59 am
    Function ConvertTimeFormat(ByVal sTime As String) As String

        ' Expects at least 14 characters: year in 1-4, month 5-6, day 7-8, hour 9-10, minute
        ' 11-12. Seconds come from the last two characters of the whole string, so any trailing
        ' padding would be taken as seconds.
        Dim strDate, strTmeAmPm As String
        Dim sNewTime As String = "" 'Formatted time
        Dim sConvTemp As String = Space(20)

        ' The Space(20) start value is overwritten here; the Mid assignment below then edits only
        ' this local string.
        sConvTemp = sTime

        ' Blank input or all zeros skips formatting and returns an empty string.
        If Trim(sConvTemp) <> vbNullString And Trim(sConvTemp) <> "00000000000000" Then 'The Time must be a number

            'Get Am or Pm:
            If Val(Mid(sConvTemp, 9, 2)) < 12 Then
                strTmeAmPm = "am"
            Else
                strTmeAmPm = "pm"

                'Substract 12 from the hour if it is greater than 12:
                Dim strNewHours As String
                ' This is computed for any hour of 12 or more but only written back above 12, so
                ' noon stays 12 pm and hour 00 stays 00 am. Example: 19970430205959 has hour 20,
                ' so it becomes pm with 08, giving 1997/04/30 08:59:59 pm.
                strNewHours = Format(Val(Mid(sConvTemp, 9, 2)) - 12, "0#")
                If Val(Mid(sConvTemp, 9, 2)) > 12 Then Mid(sConvTemp, 9, 2) = strNewHours
            End If

            ' Format with 0# keeps the rewritten hour at two digits, so the positions used here
            ' stay aligned.
            strDate = Mid(sConvTemp, 1, 4) & "/" & Mid(sConvTemp, 5, 2) & "/" & Mid(sConvTemp, 7, 2) & " " & Mid(sConvTemp, 9, 2) & ":" & Mid(sConvTemp, 11, 2) & ":" & sConvTemp.Substring(sConvTemp.Length - 2, 2)

            sNewTime = strDate & " " & strTmeAmPm

        End If


        Return sNewTime

    End Function

    ''' <summary>
    ''' Maps an agent state code to a nine-character mask of 0s and 1s. L, W and P share one mask, C
    ''' and E share another, and unknown codes give all ones.
    ''' </summary>
    Private Sub AgentStateBtnEnableString(ByVal strAgentState As String)

        Dim strTemp As String

        Select Case strAgentState

            Case "L" 'Login State
                strTemp = "011011110"

            Case "W"    'Waiting state.
                strTemp = "011011110"

            Case "B"
                strTemp = "000001111"

            Case "S"
                strTemp = "011111111"
            Case "P"
                strTemp = "011011110"

            Case "Z" 'Pending Login
                strTemp = "100000000"

            Case "C" 'Log off Pending
                strTemp = "001011110"

            Case "E" 'Logging off
                strTemp = "001011110"

            Case Else
                strTemp = "111111111"

        End Select

        If strTemp <> vbNullString Then EnableAgtStateCallCntrlBtns(strTemp)


    End Sub

    ' This function when called will populate the favorite popup menu with information for
    ' this agents states (Call, Xfer, Conf ) for the favorite entry.
	Friend Sub EnableFavPopupMenu()
		
        ' Does anything only while the favorites child form exists, is visible and has a
        ' selection, where nSelected of -1 means none. Otherwise the menus are left as they were.
        If Not childFrmFavList Is Nothing Then

            If CType(childFrmFavList, frmFavoritesList).Visible Then

                If CType(childFrmFavList, frmFavoritesList).nSelected <> -1 Then

                    ' Buttons are named btnFave plus the selection number, while strTypes and
                    ' strStates are indexed with nSelected - 1, so selections count from 1.
                    If CType(CType(childFrmFavList, frmFavoritesList).Controls("btnFave" & CStr(CType(childFrmFavList, frmFavoritesList).nSelected)), RollButton1).CheckState(-1) Then

                        ' InStr returns the match position, and a nonzero value counts as True
                        ' under Option Strict Off.
                        If InStr(CType(childFrmFavList, frmFavoritesList).strTypes(CType(childFrmFavList, frmFavoritesList).nSelected - 1), "Agent") Then

                            'If we are in the split state - not Can't Call , Can't Xfer, Can't Conf
                            If CType(childFrmFavList, frmFavoritesList).strStates(CType(childFrmFavList, frmFavoritesList).nSelected - 1) <> "Z" Then

                                ' Agent favorites in any state but Z mirror the dial, transfer and
                                ' conference toolbar buttons; Z leaves the menus unchanged.
                                CType(childFrmFavList, frmFavoritesList).mnuCall.Enabled = Me.tbtDial.Enabled
                                CType(childFrmFavList, frmFavoritesList).mnuXfer.Enabled = Me.tbtTransfer.Enabled

                                CType(childFrmFavList, frmFavoritesList).mnuConf.Enabled = Me.tbtConference.Enabled

                            End If
                        Else

                            'allow configuration of Split calls.

                            If (InStr(CType(childFrmFavList, frmFavoritesList).strTypes(CType(childFrmFavList, frmFavoritesList).nSelected - 1), "Split") <> 0) Or (InStr(CType(childFrmFavList, frmFavoritesList).strTypes(CType(childFrmFavList, frmFavoritesList).nSelected - 1), "External") <> 0) Then

                                ' Split and External favorites mirror the toolbar buttons without
                                ' a state check; other types are untouched.
                                CType(childFrmFavList, frmFavoritesList).mnuCall.Enabled = Me.tbtDial.Enabled
                                CType(childFrmFavList, frmFavoritesList).mnuXfer.Enabled = Me.tbtTransfer.Enabled
                                CType(childFrmFavList, frmFavoritesList).mnuConf.Enabled = Me.tbtConference.Enabled

                            End If

                        End If

                    End If

                End If

            End If

        End If

    End Sub

End Class
