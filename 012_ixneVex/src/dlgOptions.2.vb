' Edits agent settings on behalf of the owning frmACDAgent form, which every handler reaches by
' casting Me.Owner, so the dialog must be shown with that form as owner. Change handlers set flags
' such as bSIPChanged and bDelayChg, and btnOK_Click reads them to decide which values to check
' and save to the owner, the SmartCall.ini file beside the executable, and the registry.
' btnClose_Click drops pending edits by reloading the controls from the owner's fields and the
' saved path, delay and server values, then hides the form so the same instance can be shown
' again. The statistics buttons set Used flags on the owner's sttStatistics array and rebuild the
' split-stat lists from it.
Option Strict Off
Option Explicit On
Imports System.IO

Partial Public Class dlgOptions
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Checks and saves the settings one group at a time. A failed check shows a message and exits
	''' early, so groups saved before it stay saved and the dialog stays visible, because the hide
	''' at the end is skipped. An exception goes to the outer Catch, and the dialog is then hidden.
	''' </summary>
	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		Dim nRet As Integer
        Dim dirinfo As IO.DirectoryInfo
		Dim strDev As String
        Dim ln As Long
        Dim errorMst As Exception
		Try


            ' DialogResult is set before any check, so it stays OK even when a later check exits
            ' early.
            Me.DialogResult = Windows.Forms.DialogResult.OK
			
			Dim strLogLevel As String 'This is to set the log level.
			
			' Any level text other than "0" to "5", such as an empty box, falls back to "0". This
			' also keeps the CInt conversion further down from failing.
			strLogLevel = "0"
			
            Select Case cboLevel.Text
                Case "5"
                    strLogLevel = "5"
                Case "4"
                    strLogLevel = "4"
                Case "3"
                    strLogLevel = "3"
                Case "2"
                    strLogLevel = "2"
                Case "1"
                    strLogLevel = "1"
                Case "0"
                    strLogLevel = "0"
            End Select
			
			' The CTI control gets the new level here, before the log path is checked. The INI
			' entry and the owner's nLogLevel are only updated after the path passes.
			CType(Me.Owner, frmACDAgent).AxSCall1.CtiSetLoglevel(strLogLevel)
			
			' A path that exists is written to [Common] Directory and to strPath. A path that
			' doesn't exist is created first. If creating it throws, the text box goes back to
			' strPath and nothing after this is saved.
			If Trim(txtPath.Text) <> vbNullString Then
                If Directory.Exists(Trim(txtPath.Text)) Then

                    nRet = WritePrivateProfileString("Common", "Directory", Trim(txtPath.Text), Application.StartupPath & "\" & "SmartCall.ini")
                    strPath = Trim(txtPath.Text)
                Else
                    Try
                        dirinfo = Directory.CreateDirectory(Trim(txtPath.Text))
                    Catch errorMst
                        MsgBox("The log directory path is not valid!", MsgBoxStyle.Exclamation)
                        txtPath.Text = strPath
                        Exit Sub
                    End Try
                    nRet = WritePrivateProfileString("Common", "Directory", Trim(txtPath.Text), Application.StartupPath & "\" & "SmartCall.ini")
                    strPath = Trim(txtPath.Text)
                End If
            Else
                ' When the owner's pop is visible, the message box is made system-modal and
                ' critical so it shows above other windows. The same choice repeats for each
                ' message below.
                If Not CType(Me.Owner, frmACDAgent).IsPopVisible Then
                    MsgBox("Log directory cannot be blank!", MsgBoxStyle.Exclamation)
                Else
                    MsgBox("Log directory cannot be blank!", MsgBoxStyle.Exclamation Or MsgBoxStyle.SystemModal Or MsgBoxStyle.Critical)
                End If
                txtPath.Text = strPath
                Exit Sub
            End If


            nRet = WritePrivateProfileString("Check Field", "Log", strLogLevel, Application.StartupPath & "\" & "SmartCall.ini")
            CType(Me.Owner, frmACDAgent).nLogLevel = CInt(strLogLevel)


			' The server address is checked only after txtServer has changed. ServerIPCheck
			' returning "" means rejected; any other result is stored in strServerIP.
			If bSIPChanged Then
                If Trim(txtServer.Text) <> vbNullString Then
                    strDev = txtServer.Text
                    strDev = ServerIPCheck(strDev)
                    If strDev = "" Then
                        If Not CType(Me.Owner, frmACDAgent).IsPopVisible Then
                            MsgBox(objRes.LoadString(1714), MsgBoxStyle.Exclamation)
                        Else
                            MsgBox(objRes.LoadString(1714), MsgBoxStyle.Exclamation Or MsgBoxStyle.SystemModal Or MsgBoxStyle.Critical)
                        End If
                        Exit Sub
                    Else
                        strServerIP = strDev
                    End If
                Else
                    If Not CType(Me.Owner, frmACDAgent).IsPopVisible Then
                        MsgBox(objRes.LoadString(1715), MsgBoxStyle.Exclamation)
                    Else
                        MsgBox(objRes.LoadString(1715), MsgBoxStyle.Exclamation Or MsgBoxStyle.SystemModal Or MsgBoxStyle.Critical)
                    End If
                    Exit Sub
                End If
            End If

            ' The auto-answer delay is applied only while logged in, with an editable box that was
            ' changed. The interval is seconds times 1000 with a floor of 1, because a timer
            ' interval must be positive: "10" gives 10000 ms and "0" gives 1 ms. The value is also
            ' stored under a registry key ending in the agent ID, strAgentStructure(1).
            If CType(Me.Owner, frmACDAgent).bLoggedIn AndAlso Not txtDelay.ReadOnly Then
                If bDelayChg = True Then
                    strAutoAnswerTime = Trim(txtDelay.Text)
                    CType(Me.Owner, frmACDAgent).AutoAnswerTimer.Interval = Math.Max(1L, CLng(strAutoAnswerTime) * 1000)
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments\View\" & strAgentStructure(1), "Auto Answer Time", strAutoAnswerTime)
                End If
            End If
			
			' The language is copied to the owner as selected, with no check.
			CType(Me.Owner, frmACDAgent).strLanguage = cboLanguage.SelectedItem

            ' When break codes exist, one must be selected. Its first character becomes the
            ' owner's default break, so an item "2 Meeting" gives 2. Only a single leading digit
            ' is read.
            If cboBreak.Items.Count <> 0 Then
                If cboBreak.SelectedIndex = -1 Then
                    If Not CType(Me.Owner, frmACDAgent).IsPopVisible Then
                        MsgBox(objRes.LoadString(1704), MsgBoxStyle.Exclamation)
                    Else
                        MsgBox(objRes.LoadString(1704), MsgBoxStyle.Exclamation Or MsgBoxStyle.SystemModal Or MsgBoxStyle.Critical)
                    End If
                    Exit Sub
                End If
                Dim debug_string As String
                debug_string = cboBreak.SelectedItem.ToString
                If debug_string <> Nothing Then
                    CType(Me.Owner, frmACDAgent).intDefaultBreak = CInt(debug_string.Substring(0, 1))
                End If
            End If

			CType(Me.Owner, frmACDAgent).blnScreenPop = chkPop.Checked
			CType(Me.Owner, frmACDAgent).blnPlaySound = chkSound.Checked
			CType(Me.Owner, frmACDAgent).blnBringToFore = chkOpen.Checked
			CType(Me.Owner, frmACDAgent).blnScreenPopTop = chkTopMost.Checked
			CType(Me.Owner, frmACDAgent).strRing = Trim(TextBoxWav.Text)
			

			' CIM settings are saved only when the owner has bCIM set.
			If CType(Me.Owner, frmACDAgent).bCIM Then
				SaveCIMReg()
			End If
			
			' Index 0 sends option "P" and index 1 sends "W", each followed by
			' CtiUpdateAgentInfo(2). ln starts at 0, so any other index sends nothing. A nonzero
			' result from ShowLastErrorMsg puts the combo back to nOrgNAD.
			If bNADChange Then
				Select Case Me.cboNAD.SelectedIndex()
					Case 0
						CType(Me.Owner, frmACDAgent).AxSCall1.NoAnsDisconnectOption = "P"
						CType(Me.Owner, frmACDAgent).AxSCall1.CtiUpdateAgentInfo(2)
						ln = CType(Me.Owner, frmACDAgent).ShowLastErrorMsg("No Answer Disconnect - Break", "", False, True, False, True, False)
					Case 1
                        CType(Me.Owner, frmACDAgent).AxSCall1.NoAnsDisconnectOption = "W"
                        CType(Me.Owner, frmACDAgent).AxSCall1.CtiUpdateAgentInfo(2)
                        ln = CType(Me.Owner, frmACDAgent).ShowLastErrorMsg("No Answer Disconnect - Available", "", False, True, False, True, False)
				End Select
				If ln <> 0 Then
					Me.cboNAD.SelectedIndex = nOrgNAD
				End If
			End If
			
			
			' The device and agent ID are checked only while their boxes are editable. The owner's
			' pending fields always take the new values, but strAgentStructure is overwritten only
			' when the agent is not logged in.
			If Not txtDevice.ReadOnly Then
                If Trim(txtDevice.Text) <> vbNullString Then
                    CType(Me.Owner, frmACDAgent).strAgtDevChg = Trim(txtDevice.Text)
                    If Not CType(Me.Owner, frmACDAgent).bLoggedIn Then
                        strAgentStructure(0) = Trim(Me.txtDevice.Text)
                    End If
                Else
                    MsgBox(objRes.LoadString(1716), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
            End If

            If Not txtAgtID.ReadOnly Then
                If Trim(Me.txtAgtID.Text) <> vbNullString Then
                    CType(Me.Owner, frmACDAgent).strAgtIDchg = Trim(Me.txtAgtID.Text)
                    If Not CType(Me.Owner, frmACDAgent).bLoggedIn Then
                        strAgentStructure(1) = Trim(Me.txtAgtID.Text)
                    End If
                Else
                    If Not CType(Me.Owner, frmACDAgent).IsPopVisible Then
                        MsgBox(objRes.LoadString(1717), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                    Else
                        MsgBox(objRes.LoadString(1717), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly Or MsgBoxStyle.SystemModal Or MsgBoxStyle.Critical)
                    End If
                    Exit Sub
                End If
            End If
			
			
			' The delay flag is cleared only when every step succeeds. An early exit leaves it
			' set, so the next OK retries the delay.
			bDelayChg = False
			
		Catch excep As Exception
            If Not CType(Me.Owner, frmACDAgent).IsPopVisible Then
                MsgBox("Error  While Saving Settings!", MsgBoxStyle.Critical)
            Else
                MsgBox("Error  While Saving Settings!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
            End If
            If CType(Me.Owner, frmACDAgent).nLogLevel > 0 Then
                Call Log(5, 1, "ERR", "", "", "", 0, "Options_Save: " & excep.ToString)
            End If
        End Try

        ' This runs after success or a caught exception, but not after the early Exit Sub returns.
        Me.Visible = False

    End Sub

    ''' <summary>
    ''' Draws a raised border: light lines on the top and left edges, dark lines on the right and
    ''' bottom. The dark lines are drawn at Width-1 and Height-1 so they fall inside the panel.
    ''' </summary>
    Private Sub pnlPlatform_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPlatform.Paint
        e.Graphics.DrawLine(Pens.AntiqueWhite, 0, 0, pnlPlatform.Width, 0)
        e.Graphics.DrawLine(Pens.AntiqueWhite, 0, 0, 0, pnlPlatform.Height)
        e.Graphics.DrawLine(Pens.DarkGray, pnlPlatform.Width - 1, 0, pnlPlatform.Width - 1, pnlPlatform.Height)
        e.Graphics.DrawLine(Pens.DarkGray, 0, pnlPlatform.Height - 1, pnlPlatform.Width, pnlPlatform.Height - 1)
    End Sub
	
    ''' <summary>
    ''' Throws away unsaved edits by reloading each control from the owner's fields or the module
    ''' values last saved by btnOK_Click.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If bSIPChanged Then
            Me.txtServer.Text = strServerIP
        End If
        Me.txtAgtID.Text = CType(Me.Owner, frmACDAgent).strAgtIDchg
        Me.txtDevice.Text = CType(Me.Owner, frmACDAgent).strAgtDevChg
        Me.cboLanguage.SelectedItem = CType(Me.Owner, frmACDAgent).strLanguage
        Me.cboLevel.SelectedItem = CType(Me.Owner, frmACDAgent).nLogLevel.ToString
        Me.txtDelay.Text = strAutoAnswerTime
        Dim i As Integer = 0
        Dim strItem As String
        ' Selects the break item whose first character matches the owner's default break. If more
        ' than one matches, the last one in the list stays selected. Empty items are skipped so
        ' Substring never runs on them.
        For i = 0 To cboBreak.Items.Count - 1
            If ((Not cboBreak.Items(i) Is Nothing) AndAlso cboBreak.Items(i) <> Nothing) Then
                strItem = cboBreak.Items(i)
                If strItem.Substring(0, 1) = CType(Me.Owner, frmACDAgent).intDefaultBreak.ToString Then
                    cboBreak.SelectedItem = strItem
                End If
            End If
        Next i
        Me.chkPop.Checked = CType(Me.Owner, frmACDAgent).blnScreenPop
        Me.chkSound.Checked = CType(Me.Owner, frmACDAgent).blnPlaySound
        Me.chkOpen.Checked = CType(Me.Owner, frmACDAgent).blnBringToFore
        Me.chkTopMost.Checked = CType(Me.Owner, frmACDAgent).blnScreenPopTop
        TextBoxWav.Text = CType(Me.Owner, frmACDAgent).strRing
		' The NAD combo is restored only if it was changed.
		If bNADChange Then
			Me.cboNAD.SelectedIndex = nOrgNAD
		End If
        Me.txtPath.Text = strPath
        bDelayChg = False
        Me.Hide()
    End Sub

    Private Sub cboLanguage_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLanguage.SelectionChangeCommitted

    End Sub

    ''' <summary>
    ''' Any text change counts, including changes made by code, such as the reset in btnClose_Click.
    ''' </summary>
    Private Sub txtServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtServer.TextChanged
        bSIPChanged = True
    End Sub

	Private Sub cboBreak_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBreak.SelectionChangeCommitted

    End Sub
	
    ''' <summary>
    ''' Accepts whole numbers from 0 to 30. Anything else shows a message and resets the text to 10;
    ''' that reset fires this handler again, which accepts 10. For example, "" and "45" both end as
    ''' 10. bFirst stops the first change, the initial load, from marking the delay as changed;
    ''' after that the flag is cleared.
    ''' </summary>
    Private Sub txtDelay_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDelay.TextChanged
        If IsNumeric(CType(sender, System.Windows.Forms.TextBox).Text) AndAlso CInt(CType(sender, System.Windows.Forms.TextBox).Text) >= 0 AndAlso CInt(CType(sender, System.Windows.Forms.TextBox).Text) <= 30 Then
            If Not bFirst Then
                bDelayChg = True
            End If
        Else
            If Not IsNumeric(CType(sender, System.Windows.Forms.TextBox).Text) Then
                If Not CType(Me.Owner, frmACDAgent).IsPopVisible Then
                    MsgBox(objRes.LoadString(1679), MsgBoxStyle.Critical)
                Else
                    MsgBox(objRes.LoadString(1679), MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
                End If
            Else
                If CInt(CType(sender, System.Windows.Forms.TextBox).Text) < 0 Then
                    If Not CType(Me.Owner, frmACDAgent).IsPopVisible Then
                        MsgBox(objRes.LoadString(1680), MsgBoxStyle.Critical)
                    Else
                        MsgBox(objRes.LoadString(1680), MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
                    End If
                ElseIf CInt(CType(sender, System.Windows.Forms.TextBox).Text) > 30 Then
                    If Not CType(Me.Owner, frmACDAgent).IsPopVisible Then
                        MsgBox(objRes.LoadString(1681), MsgBoxStyle.Critical)
                    Else
                        MsgBox(objRes.LoadString(1681), MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
                    End If
                End If
            End If
            CType(sender, System.Windows.Forms.TextBox).Text = 10
            If Not bFirst Then
                bDelayChg = True
            End If
        End If
        If bFirst = True Then
            bFirst = False
        End If
    End Sub

	Private Sub chkSound_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSound.CheckedChanged

    End Sub

	Private Sub chkOpen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOpen.CheckedChanged

    End Sub

    Private Sub chkPop_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPop.CheckedChanged

    End Sub


    ''' <summary>
    ''' At most 7 statistics may be in use. Both the current count and the count after adding the
    ''' selection are checked: 5 used plus 3 selected makes 8 and is refused. For each selected
    ''' label, the first matching statistic is marked used.
    ''' </summary>
    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
        Dim i As Integer
        Dim nLoop As Integer
        If lstUsed.Items.Count < 7 Then
            If (lstUsed.Items.Count + Me.lstAvailable.SelectedItems.Count) <= 7 Then
                For i = 0 To Me.lstAvailable.SelectedItems.Count - 1
                    For nLoop = 0 To UBound(CType(Me.Owner, frmACDAgent).sttStatistics)
                        If CType(Me.Owner, frmACDAgent).sttStatistics(nLoop).Label = Me.lstAvailable.SelectedItems(i) Then
                            CType(Me.Owner, frmACDAgent).sttStatistics(nLoop).Used = True
                            Exit For
                        End If
                    Next nLoop
                Next i
                ' SelectedItems shrinks with each removal, so index 0 is removed each time. The
                ' loop count is fixed when the loop starts.
                For i = 0 To lstAvailable.SelectedItems.Count - 1
                    Me.lstAvailable.Items.Remove(Me.lstAvailable.SelectedItems(0))
                Next i

                ' lstUsed is rebuilt from the array, so it follows array order, not the order
                ' items were picked.
                lstUsed.Items.Clear()

                For nLoop = 0 To UBound(CType(Me.Owner, frmACDAgent).sttStatistics)
                    If CType(Me.Owner, frmACDAgent).sttStatistics(nLoop).Used = True Then
                        Me.lstUsed.Items.Add(CType(Me.Owner, frmACDAgent).sttStatistics(nLoop).Label)
                    End If
                Next

                ' The owner's wallboard count is updated. An open, undisposed wallboard child is
                ' asked to redraw before the owner refreshes its items.
                CType(Me.Owner, frmACDAgent).nWBItems = Me.lstUsed.Items.Count

                If Not CType(Me.Owner, frmACDAgent).childFrmWB Is Nothing Then
                    If Not CType(CType(Me.Owner, frmACDAgent).childFrmWB, frmWallboard).IsDisposed Then
                        CType(CType(Me.Owner, frmACDAgent).childFrmWB, frmWallboard).UpdateSplits(0)
                    End If
                End If
                CType(Me.Owner, frmACDAgent).UpdateWBItems()
            Else
                If Not CType(Me.Owner, frmACDAgent).IsPopVisible Then
                    MsgBox("Maximum No. of Split Stat items in the Split Stat view is 7!", MsgBoxStyle.Exclamation)
                Else
                    MsgBox("Maximum No. of Split Stat items in the Split Stat view is 7!", MsgBoxStyle.Exclamation Or MsgBoxStyle.SystemModal Or MsgBoxStyle.Critical)
                End If
            End If
        Else
            If Not CType(Me.Owner, frmACDAgent).IsPopVisible Then
                MsgBox("Maximum No. of Split Stat items in the Split Stat view is 7!", MsgBoxStyle.Exclamation)
            Else
                MsgBox("Maximum No. of Split Stat items in the Split Stat view is 7!", MsgBoxStyle.Exclamation Or MsgBoxStyle.SystemModal Or MsgBoxStyle.Critical)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears Used on every statistic whose label matches a selected item. It doesn't stop at the
    ''' first match, as btnRight_Click does. UpdateWBoard then runs.
    ''' </summary>
    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        Dim i, nLoop As Integer
        For i = 0 To lstUsed.SelectedItems.Count - 1
            For nLoop = 0 To UBound(CType(Me.Owner, frmACDAgent).sttStatistics)
                If CType(Me.Owner, frmACDAgent).sttStatistics(nLoop).Label = lstUsed.SelectedItems(i) Then
                    CType(Me.Owner, frmACDAgent).sttStatistics(nLoop).Used = False
                End If
            Next nLoop
        Next i
        UpdateWBoard()
    End Sub

    ''' <summary>
    ''' Marks every statistic as used without the seven-item check that btnRight_Click applies.
    ''' </summary>
    Private Sub btnAllRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllRight.Click
        Dim nLoop As Integer

        For nLoop = 0 To UBound(CType(Me.Owner, frmACDAgent).sttStatistics)
            CType(Me.Owner, frmACDAgent).sttStatistics(nLoop).Used = True
        Next
        UpdateWBoard()
    End Sub


    ''' <summary>
    ''' Marks every statistic as unused, then UpdateWBoard runs.
    ''' </summary>
    Private Sub btnAllLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllLeft.Click
        Dim nLoop As Integer

        For nLoop = 0 To UBound(CType(Me.Owner, frmACDAgent).sttStatistics)
            CType(Me.Owner, frmACDAgent).sttStatistics(nLoop).Used = False
        Next
        UpdateWBoard()
    End Sub


End Class
