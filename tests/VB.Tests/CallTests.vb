Imports Xunit
Imports ixneVex
Imports System.Windows.Forms

''' <summary>
''' Calls from the main window against the SCall stand-in: agent 1001 on extension 2001 logs in
''' from the toolbar and ends the break; a customer rings in on the switch's loopback port.
''' </summary>
Public Class CallTests

    <Fact> Public Sub IncomingCallIsShownAnsweredAndTransferred()
        Dim closer As New BoxAnswerer()
        Using frm As frmACDAgent = NewAgentWindow()
            LogInReady(frm)
            Assert.StartsWith("OK ", Switch("CALL 5551234 split=011000100001 cust=C42 data=Gold customer"))
            Assert.True(WaitFor(Function() frm.dlgPopList.Count = 1 AndAlso frm.dlgScreenPop.Visible))

            ' The window, the tray menu and the ticker offer the answer; the pop shows the caller
            ' and the completion code categories of the split.
            Assert.Equal("1-Incoming - 5551234", frm.lblCall1.Text)
            Assert.True(frm.tbtAnswer.Enabled)
            Assert.True(frm.ToolStripMenuItem18.Enabled)
            Assert.True(CType(frm.childFrmMsgTicker, frmMessage).AnswerToolStripMenuItem.Enabled)
            Dim pop As dlgScreenPop = frm.dlgScreenPop
            Assert.Equal("5551234", pop.lblCID.Text)
            Assert.Equal("C42", pop.lblCustID.Text)
            Assert.Equal("Sales", pop.lblSplit.Text)
            Assert.Equal(2, pop.trvCompList.Nodes.Count)

            frm.tbtAnswer.PerformClick()
            Assert.True(WaitFor(Function() CallsShown() = "B 5551234;"))
            Assert.Equal("1-Connected - 5551234", frm.lblCall1.Text)
            Assert.Equal("&Disconnect", pop.btnAnswer.Text)

            ' Transfer to 2002: the dialog starts a consult, the second press completes it.
            frm.tbtTransfer.PerformClick()
            Application.DoEvents()
            Dim dlg As dlgTransfer = frm.dlgTransfer
            Assert.True(dlg.Visible)
            dlg.txtNumber.Text = "2002"
            Click(dlg.btnSave)
            Assert.True(WaitFor(Function() CallsShown() = "L 5551234;B 2002;"))
            Assert.True(frm.bXfer)
            frm.tbtTransfer.PerformClick()
            Assert.True(WaitFor(Function() modCommon.CallInfoList.Count = 0 AndAlso modCommon.strAgentState = "S"))

            ' The pop stays for the completion code.
            Assert.True(pop.Visible)
            Assert.Equal("&Close", pop.btnCancel.Text)
            closer.Stop()
            Assert.Equal(0, closer.Shown)
        End Using
    End Sub

    <Fact> Public Sub CallToTheExtensionOpensItsPop()
        Using frm As frmACDAgent = NewAgentWindow()
            LogInReady(frm)
            Assert.StartsWith("OK ", Switch("CALL 5557777 cust=C43"))
            Assert.True(WaitFor(Function() frm.dlgPopList.Count = 1 AndAlso frm.dlgScreenPop.Visible))
            Assert.Equal("Non-ACD Inbound", CType(frm.dlgScreenPop, dlgScreenPop).lblCallType.Text)
            Assert.Equal(0, CType(frm.dlgScreenPop, dlgScreenPop).trvCompList.Nodes.Count)
        End Using
    End Sub

    <Fact> Public Sub DialledNumberIsDialledAndRedialled()
        Dim closer As New BoxAnswerer()
        Using frm As frmACDAgent = NewAgentWindow()
            LogInReady(frm)
            frm.tbtDial.PerformClick()
            Application.DoEvents()
            Dim dlg As dlgDial = frm.dlgDialPad
            ' The agents of the agent's splits, from CtiGetAgentsList, but not the agent himself.
            Dim lstAgents As New List(Of String)
            For Each node As TreeNode In dlg.trvACDList.Nodes("ndeAgent").Nodes
                lstAgents.Add(node.Text)
            Next
            Assert.Equal({"Brian Lee", "Chris Park"}, lstAgents.ToArray())

            ' An empty number is refused and the dialog stays.
            dlg.txtNumber.Text = ""
            Click(dlg.btnSave)
            Assert.True(WaitFor(Function() closer.Shown = 1))
            Assert.True(dlg.Visible)
            Assert.Equal(0, modCommon.CallInfoList.Count)

            dlg.txtNumber.Text = "021234567"
            Click(dlg.btnSave)
            Assert.True(WaitFor(Function() CallsShown() = "B 021234567;"))
            Assert.Equal("021234567", frm.strLastDialed)

            frm.tbtRelease.PerformClick()
            Assert.True(WaitFor(Function() modCommon.CallInfoList.Count = 0))
            frm.mnuRedial.PerformClick()
            Assert.True(WaitFor(Function() CallsShown() = "B 021234567;"))
            closer.Stop()
        End Using
    End Sub

    <Fact> Public Sub HoldPutsTheCallOnHoldAndTakesItBack()
        Using frm As frmACDAgent = NewAgentWindow()
            LogInReady(frm)
            frm.nCallType = 1
            frm.MakeCall("2002")
            Assert.True(WaitFor(Function() CallsShown() = "B 2002;"))

            frm.tbtHold.PerformClick()
            Assert.True(WaitFor(Function() CallsShown() = "L 2002;"))
            Assert.Equal("1-On Hold - 2002", frm.lblCall1.Text)

            frm.tbtHold.PerformClick()
            Assert.True(WaitFor(Function() CallsShown() = "B 2002;"))
            Assert.Equal("1-Connected - 2002", frm.lblCall1.Text)
        End Using
    End Sub

    <Fact> Public Sub CallIsRecordedOnlyByAnAgentWithTheIvrFlag()
        Dim closer As New BoxAnswerer()
        ' Agent 1001's info carries the IVR flag I: the connected call may be recorded, once.
        Using frm As frmACDAgent = NewAgentWindow()
            LogInReady(frm)
            frm.nCallType = 1
            frm.MakeCall("2002")
            Assert.True(WaitFor(Function() CallsShown() = "B 2002;"))
            Assert.True(frm.tbtCallRec.Enabled)
            frm.tbtCallRec.PerformClick()
            Assert.True(WaitFor(Function() closer.Shown = 1))
            Assert.Equal("Call recording started.", closer.Texts(0))
            Assert.False(frm.tbtCallRec.Enabled)
        End Using
        ' Agent 1002's carries none.
        Using frm As frmACDAgent = NewAgentWindow()
            LogIn(frm, "1002", "2002", "1234")
            Assert.True(WaitFor(Function() frm.bLoggedIn))
            frm.nCallType = 1
            frm.MakeCall("2003")
            Assert.True(WaitFor(Function() CallsShown() = "B 2003;"))
            Assert.False(frm.tbtCallRec.Enabled)
        End Using
        closer.Stop()
        Assert.Equal(1, closer.Shown)
    End Sub

    ''' <summary>Logged in ready; 5551111 answered, then 5552222 answered with 5551111 held.</summary>
    Private Shared Sub TwoCallsAnswered(ByVal frm As frmACDAgent)
        LogInReady(frm)
        Switch("CALL 5551111")
        Assert.True(WaitFor(Function() CallsShown() = "I 5551111;"))
        frm.tbtAnswer.PerformClick()
        Switch("CALL 5552222")
        Assert.True(WaitFor(Function() CallsShown() = "B 5551111;I 5552222;"))
        frm.tbtAnswer.PerformClick()
        Assert.True(WaitFor(Function() CallsShown() = "L 5551111;B 5552222;"))
    End Sub

    <Fact> Public Sub DisconnectAndHoldActOnTheCallShown()
        Using frm As frmACDAgent = NewAgentWindow()
            TwoCallsAnswered(frm)

            ' The call shown is the one released; the held caller comes back and is the one held.
            frm.tbtRelease.PerformClick()
            Assert.True(WaitFor(Function() CallsShown() = "B 5551111;"))
            frm.tbtHold.PerformClick()
            Assert.True(WaitFor(Function() CallsShown() = "L 5551111;"))
        End Using
    End Sub

    <Fact> Public Sub HeldCallerHangingUpFinishesOnlyThatCallsPop()
        Using frm As frmACDAgent = NewAgentWindow()
            TwoCallsAnswered(frm)
            Dim popHeld As dlgScreenPop = frm.dlgPopList(0)
            Dim popTalking As dlgScreenPop = frm.dlgPopList(1)

            ' The held caller hangs up: its pop is finished, and the pop of the call still talking stays.
            Switch("HANGUP 5551111")
            Assert.True(WaitFor(Function() CallsShown() = "B 5552222;"))
            Assert.True(WaitFor(Function() Not frm.dlgPopList.Contains(popHeld) OrElse popHeld.btnCancel.Text = "&Close"))
            Assert.Contains(popTalking, frm.dlgPopList)
            Assert.NotEqual("&Close", popTalking.btnCancel.Text)
        End Using
    End Sub

End Class
