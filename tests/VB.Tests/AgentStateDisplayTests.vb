Imports Xunit
Imports ixneVex
Imports System.Windows.Forms

''' <summary>
''' What frmACDAgent.DisplayAgtState shows in the status bar for an agent on a call and after a
''' logout that ends it, driven through the window's own handlers against the SCall stand-in:
''' agent 1001 on extension 2001 logs in from the toolbar, ends the break and calls 2002.
''' </summary>
Public Class AgentStateDisplayTests

    <Fact> Public Sub OnACallTheStatusBarShowsBusyAndTheCall_ALogoutClearsThemAndStopsTheStateClock()
        Using boxes As New BoxAnswerer(), frm As frmACDAgent = NewAgentWindow()
            LogInReady(frm)
            frm.nCallType = 1
            frm.MakeCall("2002")
            Assert.True(WaitFor(Function() frm.lblStatusLogin.Text = "Busy"))
            Assert.Equal("1-Connected - 2002", frm.LblStatusCall1.Text)
            Assert.Equal("2-" & modCommon.objRes.LoadString(1411), frm.LblStatusCall2.Text)
            Assert.True(frm.AgentStateTimer.Enabled)

            boxes.Answer = DialogResult.Yes
            frm.tbtLogin.PerformClick()
            Assert.True(WaitFor(Function() frm.lblStatusLogin.Text = "Logged Out"))
            Assert.Equal(0, modCommon.CallInfoList.Count)
            Assert.Equal("1-" & modCommon.objRes.LoadString(1411), frm.LblStatusCall1.Text)
            Assert.False(frm.AgentStateTimer.Enabled)
        End Using
    End Sub

End Class
