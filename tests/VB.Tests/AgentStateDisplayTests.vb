Imports Xunit
Imports ixneVex

''' <summary>
''' What frmACDAgent.DisplayAgtState shows for a logged-out, a ready, a break and an on-call agent.
''' The agent's state comes from the CTI control (the SCall stand-in), driven here as the switch
''' would be: agent 1001 on extension 2001 logs in, ends ready, takes a break, makes a call.
''' </summary>
Public Class AgentStateDisplayTests

    Private Shared Function NewAgentWindow() As frmACDAgent
        modCommon.objRes = New IdText()
        modCommon.CallInfoList = New List(Of modCommon.CallDetails)
        Return New frmACDAgent()
    End Function

    Private Shared Sub LogIn(ByVal frm As frmACDAgent)
        frm.AxSCall1.ServerIP = "127.0.0.1"
        frm.AxSCall1.CtiSetServerIP()
        frm.AxSCall1.AgentID = "1001"
        frm.AxSCall1.Device = "2001"
        frm.AxSCall1.AgentLoginPasswd = EnCrypt("4321")
        Assert.Equal(0, frm.AxSCall1.CtiLogin())
        frm.bLoggedIn = True
    End Sub

    Private Shared Function NewCall(ByVal strID As String, ByVal strState As String, ByVal strTel As String) As modCommon.CallDetails
        Dim objCall As New modCommon.CallDetails
        objCall.Index = "0"
        objCall.Order = "1"
        objCall.CallID = strID
        objCall.DeviceState = strState
        objCall.DestTel = strTel
        Return objCall
    End Function

    <Fact> Public Sub LoggedOutAgentShowsLoggedOutWithNoCallAndNoStateClock()
        Using frm As frmACDAgent = NewAgentWindow()
            frm.bLoggedIn = False
            modCommon.strAgentState = "W"
            modCommon.CallInfoList.Add(NewCall("C1", "B", "5551234"))

            frm.DisplayAgtState()

            Assert.Equal("Z", modCommon.strAgentState)
            Assert.Equal("Logged Out", frm.lblStatusLogin.Text)
            Assert.Equal(0, modCommon.CallInfoList.Count)
            Assert.Equal("1-[1411]", frm.LblStatusCall1.Text)
            Assert.False(frm.AgentStateTimer.Enabled)
        End Using
    End Sub

    <Fact> Public Sub ReadyAgentShowsAvailableAndStartsTheStateClock()
        Using frm As frmACDAgent = NewAgentWindow()
            LogIn(frm)
            Assert.Equal(0, frm.AxSCall1.CtiEndReady())

            frm.DisplayAgtState()

            Assert.Equal("W", modCommon.strAgentState)
            Assert.Equal("Available", frm.lblStatusLogin.Text)
            Assert.Equal(Drawing.Color.LightGreen, frm.lblStatusLogin.BackColor)
            Assert.Equal("1-[1411]", frm.LblStatusCall1.Text)
            Assert.True(frm.AgentStateTimer.Enabled)
        End Using
    End Sub

    <Fact> Public Sub BreakShowsBreakWithCancelStatusUntilTheAgentIsAvailable()
        Using frm As frmACDAgent = NewAgentWindow()
            LogIn(frm)
            Assert.Equal(0, frm.AxSCall1.CtiBreak(2))

            frm.DisplayAgtState()

            Assert.Equal("Break", frm.lblStatusLogin.Text)
            Assert.Equal("CnclStatus", frm.tbtStatus.Text)

            Assert.Equal(0, frm.AxSCall1.CtiBreak(0))
            frm.DisplayAgtState()

            Assert.Equal("Available", frm.lblStatusLogin.Text)
            Assert.Equal("Status", frm.tbtStatus.Text)
        End Using
    End Sub

    <Fact> Public Sub AgentOnCallShowsBusyAndTheCallWithItsStateAndNumber()
        Using frm As frmACDAgent = NewAgentWindow()
            LogIn(frm)
            Assert.Equal(0, frm.AxSCall1.CtiEndReady())
            frm.AxSCall1.Destination = "5551234"
            frm.AxSCall1.Device = "5551234"
            Assert.Equal(0, frm.AxSCall1.CtiMakeCall())

            frm.DisplayAgtState()

            Assert.Equal("Busy", frm.lblStatusLogin.Text)
            Assert.Equal(1, modCommon.CallInfoList.Count)
            ' The call is dialled (state E, text 150) to 5551234.
            Assert.Equal("1-[150] - 5551234", frm.LblStatusCall1.Text)
            Assert.Equal("1-[150] - 5551234", frm.lblCall1.Text)
            Assert.Equal("2-[1411]", frm.LblStatusCall2.Text)
            Assert.Equal(modCommon.CallInfoList(0).CallID, frm.GetCallID("0"))
        End Using
    End Sub

End Class
