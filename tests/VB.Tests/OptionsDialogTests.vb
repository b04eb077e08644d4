Imports Xunit
Imports ixneVex
Imports System.Windows.Forms

''' <summary>
''' File > Options, Hotkeys tab: a key given to an action reaches the agent's hotkey list, its menu
''' and Data\HotKeyList.xml; a key another action already has is refused and nothing changes. General
''' tab: the default break is one of the breaks agents may take, and an answer delay of 0 holds at the
''' next login. The contact manager and the caller fields chosen on the CIM and Screen Pop tabs reach
''' the next screen pop. Closing the window saves the breaks over an earlier list that has a gap.
''' </summary>
Public Class OptionsDialogTests

    Private Shared Function HotkeyInFile(ByVal strFile As String, ByVal strAction As String) As String
        Dim dt As New DataTable
        dt.ReadXml(strFile)
        For Each row As DataRow In dt.Rows
            If row.Item(0).ToString = strAction Then Return row.Item(1).ToString
        Next
        Return Nothing
    End Function

    Private Shared Function HotkeyInList(ByVal frm As frmACDAgent, ByVal strAction As String) As String
        For Each hky As HotkeyList In frm.hkyShortcuts
            If hky IsNot Nothing AndAlso hky.Action = strAction Then Return hky.Hotkey
        Next
        Return Nothing
    End Function

    Private Shared Sub Assign(ByVal dlg As dlgOptions, ByVal strAction As String, ByVal strKey As String)
        dlg.lblAction.Text = strAction
        dlg.chkCtrl.Checked = True
        dlg.chkAlt.Checked = False
        dlg.chkShift.Checked = False
        dlg.cboKey.Text = strKey
        Click(dlg.btnAssign)
    End Sub

    <Fact> Public Sub AssignedHotkeyIsSavedAndOneInUseIsRefused()
        modCommon.objRes = New IdText()
        Dim frm As New frmACDAgent()
        Dim strFile As String = frm.strxmlFilePath.Replace("\", IO.Path.DirectorySeparatorChar)
        Dim strSaved As String = IO.File.ReadAllText(strFile)
        Try
            frm.Show()
            Application.DoEvents()
            Dim dlg As dlgOptions = frm.dlgOpt
            dlg.Show()
            Application.DoEvents()
            dlg.vstType.SelectedTab = dlg.tabHotkey
            Application.DoEvents()
            Assert.Equal(frm.dtHotKeys.Rows.Count, dlg.dgvHotkeys.Rows.Count)

            Assign(dlg, "Make Call", "D")

            Assert.Equal("Ctrl+D", HotkeyInList(frm, "Make Call"))
            Assert.Equal("Ctrl+D", HotkeyInFile(strFile, "Make Call"))
            Assert.Equal(Keys.Control Or Keys.D, frm.mnuDial.ShortcutKeys)

            Dim closer As New BoxAnswerer()
            Assign(dlg, "Answer Call", "D")
            WaitFor(Function() closer.Shown > 0)
            closer.Stop()

            Assert.Equal(1, closer.Shown)
            Assert.Equal("", HotkeyInList(frm, "Answer Call"))
            Assert.Equal("", HotkeyInFile(strFile, "Answer Call"))
            Assert.Equal("Ctrl+D", HotkeyInFile(strFile, "Make Call"))
        Finally
            IO.File.WriteAllText(strFile, strSaved)
            frm.Dispose()
        End Try
    End Sub

    <Fact> Public Sub ContactManagerAndCallerFieldsChosenReachTheNextPop()
        Dim strSaved As Object = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "CIM Value", "0")
        Dim nSaved As Integer = modCommon.strCIMSelected
        Dim strDelaySaved As String = modCommon.strAutoAnswerTime
        ' OK writes the log folder to SmartCall.ini beside the program, here the test runner.
        Dim strIni As String = IO.Path.Combine(Application.StartupPath, "SmartCall.ini")
        Dim strIniSaved As String = If(IO.File.Exists(strIni), IO.File.ReadAllText(strIni), Nothing)
        Dim closer As New BoxAnswerer()
        Using frm As frmACDAgent = NewAgentWindow()
            Try
                LogInReady(frm)
                Dim strGM As String = Nothing
                AddHandler frm.AxGoldMineDDE1.OnGmDDEEvent, Sub(s, e) strGM = e.strEvent
                modCommon.strCIMSelected = 3
                frm.mnuOptions.PerformClick()
                Application.DoEvents()
                Dim dlg As dlgOptions = frm.dlgOpt
                Assert.Equal("ACT", dlg.cboSelectCIM.Text)
                Assert.Equal("1 - Personal Break|2 - Meal Break|3 - Training", String.Join("|", dlg.cboBreak.Items.Cast(Of String)()))
                Assert.Equal("Customer ID", dlg.dgvInfo.Rows(7).Cells("Field").Value)

                ' GoldMine, and Customer ID unticked on the Screen Pop tab.
                dlg.cboSelectCIM.SelectedIndex = 2
                dlg.vstType.SelectedTab = dlg.tabScreen
                Application.DoEvents()
                dlg.dgvInfo.CurrentCell = dlg.dgvInfo.Rows(7).Cells("Display")
                Assert.True(dlg.dgvInfo.BeginEdit(False))
                dlg.dgvInfo.CurrentCell.Value = False
                dlg.txtPath.Text = IO.Path.GetTempPath()
                ' An answer delay of 0 seconds, which the field takes, is applied and kept for the agent.
                dlg.txtDelay.Text = "0"
                Click(dlg.btnOK)
                Assert.Equal("", String.Join("|", closer.Texts))
                Assert.Equal("2", Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "CIM Value", ""))
                closer.Answer = DialogResult.Yes
                frm.tbtLogin.PerformClick()
                Assert.True(WaitFor(Function() Not frm.bLoggedIn))
                LogInReady(frm)
                Assert.Equal("0", modCommon.strAutoAnswerTime)

                Switch("CALL 5553333 cust=C44")
                Assert.True(WaitFor(Function() frm.dlgPopList.Count = 1 AndAlso frm.dlgScreenPop.Visible))
                Dim pop As dlgScreenPop = frm.dlgScreenPop
                Assert.False(pop.lblCustID.Visible)
                Assert.Equal("5553333", strGM)
            Finally
                closer.Stop()
                If strIniSaved Is Nothing Then IO.File.Delete(strIni) Else IO.File.WriteAllText(strIni, strIniSaved)
                modCommon.strCIMSelected = nSaved
                modCommon.strAutoAnswerTime = strDelaySaved
                Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\ACD\Agent\Environments\View\1001", True)?.DeleteValue("Auto Answer Time", False)
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Environments", "CIM Value", strSaved)
            End Try
        End Using
    End Sub

    <Fact> Public Sub ClosingTheWindowSavesTheBreaksOverAListWithAGap()
        For Each n As Integer In {1, 3, 9}
            Microsoft.Win32.Registry.SetValue(modCommon.REG_KEY_BREAKS, "Break" & n, "old " & n)
        Next
        ' Closing the window ends the program: Application.Exit closes every open form, so none is left from an
        ' earlier case.
        For Each frmLeft As Form In Application.OpenForms.Cast(Of Form).ToList()
            frmLeft.Dispose()
        Next
        Dim closer As New BoxAnswerer()
        Try
            Dim frm As frmACDAgent = NewAgentWindow()
            LogInReady(frm)
            frm.Close()
            frm.Dispose()
            Assert.Equal(0, closer.Shown)
            Assert.Equal("2^Meal Break^Y", Microsoft.Win32.Registry.GetValue(modCommon.REG_KEY_BREAKS, "Break2", Nothing))
            Assert.Null(Microsoft.Win32.Registry.GetValue(modCommon.REG_KEY_BREAKS, "Break9", Nothing))
        Finally
            closer.Stop()
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\ACD\Agent\Breaks List", False)
        End Try
    End Sub

End Class
