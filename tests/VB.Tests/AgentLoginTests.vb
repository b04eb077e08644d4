Imports Xunit
Imports ixneVex
Imports System.Windows.Forms

''' <summary>
''' The agent desktop's main window as it opens, and its login, break, wrap-up, password and logout
''' jobs through its own handlers against the SCall stand-in (agents 1001/4321 on 2001, 1003/5678
''' on 2003 in stubs/controls/SCall.ini).
''' </summary>
Public Class AgentLoginTests

    ''' <summary>
    ''' A new window starts logged out, with the status button disabled and the call-control menu
    ''' hidden until a login, while the tray icon already carries the agent context menu.
    ''' </summary>
    <Fact> Public Sub WindowOpensLoggedOutWithItsTrayMenu()
        Using frm As frmACDAgent = NewAgentWindow()
            Assert.Equal("Logged Out", frm.lblStatusLogin.Text)
            Assert.Equal("Login", frm.tbtLogin.Text)
            Assert.False(frm.tbtStatus.Enabled)
            Assert.False(frm.mnuCallControl.Visible)
            Assert.True(frm.nicTaskbar.Visible)
            Assert.Same(frm.cmsAgent, frm.nicTaskbar.ContextMenuStrip)
            Assert.True(frm.cmsAgent.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Three attempts go to one agent and extension. The window itself refuses the empty password
    ''' with resource string 1602. The CTI control refuses the wrong one and its error text is
    ''' shown. The right one logs in.
    ''' </summary>
    <Fact> Public Sub LoginRefusesAnEmptyOrWrongPasswordThenLogsInOnTheDefaultBreak()
        Using boxes As New BoxAnswerer(), frm As frmACDAgent = NewAgentWindow()
            ' The later asserts read this same dialog object, so they check the state each attempt
            ' leaves it in.
            Dim dlg As dlgLogin = LogIn(frm, "1001", "2001", "")
            ' WaitFor polls a condition; here it waits until exactly one message box has been
            ' answered.
            Assert.True(WaitFor(Function() boxes.Texts.Count = 1))
            Assert.Equal(modCommon.objRes.LoadString(1602), boxes.Texts(0))
            Assert.False(frm.bLoggedIn)

            LogIn(frm, "1001", "2001", "1111")
            Assert.True(WaitFor(Function() boxes.Texts.Count = 2))
            ' The box text must equal the control's own last error, so the refusal is reported as
            ' the CTI layer words it.
            Assert.Equal(frm.AxSCall1.CtiErrorMessage(), boxes.Texts(1))
            Assert.False(frm.bLoggedIn)
            ' A refused login blanks the masked password field and clears the pressed flag, so the
            ' next attempt starts from an empty entry.
            Assert.Equal("", dlg.mskPassword.Text)
            Assert.False(dlg.bLoginPrsd)
            Assert.Equal("Logged Out", frm.lblStatusLogin.Text)

            LogIn(frm, "1001", "2001", "4321")
            ' A good login lands in Break, not Available, and the status button then reads
            ' CnclStatus so it can leave the break.
            Assert.True(WaitFor(Function() frm.lblStatusLogin.Text = "Break"))
            ' Still two boxes, because the successful login raised no message.
            Assert.Equal(2, boxes.Texts.Count)
            Assert.False(dlg.Visible)
            Assert.Equal("Logout", frm.tbtLogin.Text)
            Assert.Equal("CnclStatus", frm.tbtStatus.Text)
            ' The title ends with the agent's name and ID in brackets, followed by the extension
            ' in brackets.
            Assert.EndsWith("[Alice Kim(1001)][2001]", frm.lblTitle.Text)
            ' The login writes the agent ID to SmartCall.ini beside the executable, under section
            ' Common.
            Assert.Equal("1001", modCommon.INIRead(Application.StartupPath & "\SmartCall.ini", "Common", "Agent ID", ""))
            Assert.Equal(2, frm.nLoginSplits)
        End Using
    End Sub

    <Fact> Public Sub BreakWithAReasonFromTheBreakDialogAndBackWithTheStatusButton()
        Using boxes As New BoxAnswerer(), frm As frmACDAgent = NewAgentWindow()
            LogInReady(frm)
            Assert.Equal("Available", frm.lblStatusLogin.Text)
            Assert.Equal("Status", frm.tbtStatus.Text)

            frm.tbtStatusSpec.PerformClick()
            Application.DoEvents()
            Dim dlg As dlgBreak = CType(frm.dlgBreak, dlgBreak)
            ' Only the reasons the switch flags in use are offered (4 Meeting is not).
            Assert.Equal({"1 - Personal Break", "2 - Meal Break", "3 - Training"}, dlg.cboType.Items.Cast(Of String)().ToArray())
            ' Index 1 is "2 - Meal Break", which is why strSelBreak reads "2" below.
            dlg.cboType.SelectedIndex = 1
            Click(dlg.btnSelect)
            Assert.True(WaitFor(Function() frm.lblStatusLogin.Text = "Break"))
            Assert.Equal("CnclStatus", frm.tbtStatus.Text)
            Assert.Equal("2", modCommon.strSelBreak)
            ' The control's own state changes as well as the label: its first agent state string
            ' now starts with P.
            Assert.StartsWith("P", frm.AxSCall1.CtiAgentCallState(0))

            ' On break the button reads CnclStatus, and pressing it returns the agent to
            ' Available.
            frm.tbtStatus.PerformClick()
            Assert.True(WaitFor(Function() frm.lblStatusLogin.Text = "Available"))
            Assert.Equal("Status", frm.tbtStatus.Text)
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    ''' <summary>
    ''' True once exactly one call is tracked and its device state is B, the point the tests wait
    ''' for after dialling.
    ''' </summary>
    Private Shared Function Connected() As Boolean
        Return modCommon.CallInfoList.Count = 1 AndAlso modCommon.CallInfoList(0).DeviceState = "B"
    End Function

    <Fact> Public Sub WrapUpAfterACallEndsByItselfUnlessExtended()
        Using boxes As New BoxAnswerer(), frm As frmACDAgent = NewAgentWindow()
            LogInReady(frm)
            Assert.Equal("Available", frm.lblStatusLogin.Text)
            ' At 300 ms the auto-end timer finishes wrap-up well inside WaitFor's wait, so the
            ' test can see wrap-up end by itself.
            frm.AUtoEndWrapUpTimer.Interval = 300
            frm.nCallType = 1

            frm.MakeCall("2002")
            Assert.True(WaitFor(AddressOf Connected))
            ' A return of 0 is taken as success. The hang-up comes from the control's side and
            ' drives the window into Wrap-Up.
            Assert.Equal(0, frm.AxSCall1.CtiDisconnect())
            Assert.True(WaitFor(Function() frm.lblStatusLogin.Text = "Wrap-Up"))
            Assert.True(frm.AUtoEndWrapUpTimer.Enabled)
            Assert.True(WaitFor(Function() frm.lblStatusLogin.Text = "Available"))
            ' After ending wrap-up the timer is stopped, so it cannot fire again during the next
            ' call.
            Assert.False(frm.AUtoEndWrapUpTimer.Enabled)

            ' Extended from the wrap-up button's menu, it lasts until the button ends it.
            frm.MakeCall("2002")
            Assert.True(WaitFor(AddressOf Connected))
            Assert.Equal(0, frm.AxSCall1.CtiDisconnect())
            Assert.True(WaitFor(Function() frm.lblStatusLogin.Text = "Wrap-Up"))
            frm.ExtendWrapUpToolStripMenuItem.PerformClick()
            Assert.Equal("CnclWrapup", frm.tbtWrapup.Text)
            ' Assert.False here means the label stayed Wrap-Up for the whole wait, which shows the
            ' timer no longer ends an extended wrap-up.
            Assert.False(WaitFor(Function() frm.lblStatusLogin.Text <> "Wrap-Up"))
            frm.tbtWrapup.PerformClick()
            Assert.True(WaitFor(Function() frm.lblStatusLogin.Text = "Available"))
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    <Fact> Public Sub PasswordChangeRefusesAMismatchAndTheNewPasswordLogsIn()
        Using boxes As New BoxAnswerer(), frm As frmACDAgent = NewAgentWindow()
            LogIn(frm, "1003", "2003", "5678")
            Assert.True(WaitFor(Function() frm.bLoggedIn))
            frm.mnuPassword.PerformClick()
            Application.DoEvents()
            ' The password dialog is found by type among the application's open forms.
            Dim dlg As dlgPassword = CType(Application.OpenForms.Cast(Of Form).First(Function(f) TypeOf f Is dlgPassword), dlgPassword)
            dlg.mskOld.Text = "5678"
            dlg.mskNew.Text = "8765"
            ' The confirmation differs from the new password by one digit, so saving is refused
            ' with string 1687.
            dlg.mskConfirm.Text = "8766"
            ' The cast to IButtonControl gives access to PerformClick, which runs the save as a
            ' press would.
            CType(dlg.btnSave, IButtonControl).PerformClick()
            Assert.Equal({modCommon.objRes.LoadString(1687)}, boxes.Texts.ToArray())

            dlg.mskConfirm.Text = "8765"
            CType(dlg.btnSave, IButtonControl).PerformClick()
            ' With matching fields the save goes through, and 1688 is the second box.
            Assert.Equal(modCommon.objRes.LoadString(1688), boxes.Texts(1))

            ' Logged out, the login dialog is refused the old password and takes the new one.
            boxes.Answer = DialogResult.Yes
            frm.tbtLogin.PerformClick()
            Assert.True(WaitFor(Function() Not frm.bLoggedIn))
            LogIn(frm, "1003", "2003", "5678")
            ' Four boxes by now: 1687, 1688, the logout question, and at index 3 the control's
            ' refusal of the old password.
            Assert.True(WaitFor(Function() boxes.Texts.Count = 4))
            Assert.Equal(frm.AxSCall1.CtiErrorMessage(), boxes.Texts(3))
            Assert.False(frm.bLoggedIn)
            LogIn(frm, "1003", "2003", "8765")
            Assert.True(WaitFor(Function() frm.bLoggedIn))
        End Using
    End Sub

    <Fact> Public Sub LogoutFromTheToolbarAsksThenLogsOutOfTheSwitch()
        Using boxes As New BoxAnswerer(), frm As frmACDAgent = NewAgentWindow()
            LogIn(frm, "1001", "2001", "4321")
            Assert.True(WaitFor(Function() frm.lblStatusLogin.Text = "Break"))

            ' No keeps the agent logged in.
            boxes.Answer = DialogResult.No
            frm.tbtLogin.PerformClick()
            ' Exactly one box, the logout question 1600. Answering No leaves the login state and
            ' the button unchanged.
            Assert.Equal({modCommon.objRes.LoadString(1600)}, boxes.Texts.ToArray())
            Assert.True(frm.bLoggedIn)
            Assert.Equal("Logout", frm.tbtLogin.Text)

            boxes.Answer = DialogResult.Yes
            frm.tbtLogin.PerformClick()
            Assert.True(WaitFor(Function() frm.lblStatusLogin.Text = "Logged Out"))
            Assert.False(frm.bLoggedIn)
            Assert.Equal("Login", frm.tbtLogin.Text)
            ' After logout the control reports the agent's state starting with Z.
            Assert.StartsWith("Z", frm.AxSCall1.CtiAgentCallState(0))
        End Using
    End Sub

End Class
