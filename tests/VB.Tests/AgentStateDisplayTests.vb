Imports Xunit
Imports ixneVex

''' <summary>
''' What frmACDAgent.DisplayAgtState shows for a logged-out, a ready, a break and an on-call agent.
''' The CTI control stand-in gives no state of its own, so the state the window shows is the one set
''' here, as the control would report it.
''' </summary>
Public Class AgentStateDisplayTests

    ''' <summary>
    ''' The string table: each id comes back as "[id]", so a test sees which text was chosen.
    ''' </summary>
    Public Class IdText
        Public Function LoadString(ByVal id As Integer) As String
            Return "[" & id & "]"
        End Function
    End Class

    Private Shared Function NewAgentWindow() As frmACDAgent
        modCommon.objRes = New IdText()
        modCommon.CallInfoList = New List(Of modCommon.CallDetails)
        Return New frmACDAgent()
    End Function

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
            frm.bLoggedIn = True
            modCommon.strAgentState = "W"

            frm.DisplayAgtState()

            Assert.Equal("Available", frm.lblStatusLogin.Text)
            Assert.Equal(Drawing.Color.LightGreen, frm.lblStatusLogin.BackColor)
            Assert.Equal("1-[1411]", frm.LblStatusCall1.Text)
            Assert.True(frm.AgentStateTimer.Enabled)
        End Using
    End Sub

    <Fact> Public Sub BreakShowsBreakWithCancelStatusUntilTheAgentIsAvailable()
        Using frm As frmACDAgent = NewAgentWindow()
            frm.bLoggedIn = True
            modCommon.strAgentState = "P"

            frm.DisplayAgtState()

            Assert.Equal("Break", frm.lblStatusLogin.Text)
            Assert.Equal("CnclStatus", frm.tbtStatus.Text)

            modCommon.strAgentState = "W"
            frm.DisplayAgtState()

            Assert.Equal("Available", frm.lblStatusLogin.Text)
            Assert.Equal("Status", frm.tbtStatus.Text)
        End Using
    End Sub

    <Fact> Public Sub AgentOnCallShowsBusyAndTheCallWithItsStateAndNumber()
        Using frm As frmACDAgent = NewAgentWindow()
            frm.bLoggedIn = True
            modCommon.strAgentState = "B"
            modCommon.CallInfoList.Add(NewCall("C1", "B", "5551234"))

            frm.DisplayAgtState()

            Assert.Equal("Busy", frm.lblStatusLogin.Text)
            ' Call state B is text 135.
            Assert.Equal("1-[135] - 5551234", frm.LblStatusCall1.Text)
            Assert.Equal("1-[135] - 5551234", frm.lblCall1.Text)
            Assert.Equal("2-[1411]", frm.LblStatusCall2.Text)
            Assert.Equal("C1", frm.GetCallID("0"))
        End Using
    End Sub

End Class
