Imports Xunit
Imports ixneVex
Imports System.Windows.Forms

''' <summary>
''' Calls from the main window against the SCall stand-in: agent 1001 on extension 2001 logs in
''' from the toolbar and ends the break; a customer rings in on the switch's loopback port.
''' </summary>
Public Class CallTests

    ''' <summary>The switch's command port: a free one, so a desktop running beside the tests keeps its own.</summary>
    Private Shared CommandPort As Integer

    ''' <summary>Closes each message box as it opens and counts them.</summary>
    Private Class BoxCloser
        Inherits Timer
        Friend Shown As Integer
        Private ReadOnly frmKnown As New List(Of Form)

        Public Sub New()
            For Each frm As Form In Application.OpenForms
                frmKnown.Add(frm)
            Next
            Interval = 100
            Start()
        End Sub

        Protected Overrides Sub OnTick(ByVal e As EventArgs)
            For Each frm As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
                If Not frmKnown.Contains(frm) AndAlso frm.Modal Then
                    Shown += 1
                    frm.Close()
                End If
            Next
        End Sub
    End Class

    Private Shared Sub Pump(ByVal nMs As Integer)
        Dim dteEnd As Date = Now.AddMilliseconds(nMs)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < dteEnd
    End Sub

    ''' <summary>Pumps until the condition holds, 5 seconds at most.</summary>
    Friend Shared Function WaitFor(ByVal cond As Func(Of Boolean)) As Boolean
        Dim dteEnd As Date = Now.AddSeconds(5)
        Do
            Application.DoEvents()
            If cond() Then Return True
            Threading.Thread.Sleep(10)
        Loop While Now < dteEnd
        Return False
    End Function

    ''' <summary>One line to the switch's loopback port, answered once the desktop has run it.</summary>
    Friend Shared Function Switch(ByVal strLine As String) As String
        Using client As New Net.Sockets.TcpClient("127.0.0.1", CommandPort)
            Dim stream As Net.Sockets.NetworkStream = client.GetStream()
            Dim bytes() As Byte = Text.Encoding.ASCII.GetBytes(strLine & vbLf)
            stream.Write(bytes, 0, bytes.Length)
            Assert.True(WaitFor(Function() stream.DataAvailable))
            Return New IO.StreamReader(stream).ReadLine()
        End Using
    End Function

    Friend Shared Function NewAgentWindow() As frmACDAgent
        modCommon.objRes = New AgentStateDisplayTests.IdText()
        Dim frm As New frmACDAgent()
        frm.Show()
        Application.DoEvents()
        Dim lsn As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        lsn.Start()
        CommandPort = CType(lsn.LocalEndpoint, Net.IPEndPoint).Port
        lsn.Stop()
        Dim strIni As String = IO.Path.Combine(IO.Path.GetTempPath(), "CallTests.ini")
        IO.File.WriteAllText(strIni, "[Switch]" & vbLf & "Command Port=" & CommandPort & vbLf)
        frm.AxSCall1.ConfigFile = strIni
        frm.AxSCall1.ReloadConfig()
        Return frm
    End Function

    ''' <summary>Login from the toolbar: agent 1001, extension 2001, password 4321; then ready.</summary>
    Friend Shared Sub LogInReady(ByVal frm As frmACDAgent)
        modCommon.strServerIP = "127.0.0.1"
        frm.tbtLogin.PerformClick()
        Application.DoEvents()
        Dim dlg As dlgLogin = CType(frm.dlgLog, dlgLogin)
        dlg.txtAgentID.Text = "1001"
        dlg.txtDevice.Text = "2001"
        dlg.mskPassword.Text = "4321"
        CType(dlg.btnLogin, IButtonControl).PerformClick()
        Assert.True(WaitFor(Function() frm.bLoggedIn))
        If modCommon.strAgentState = "P" Then frm.tbtStatus.PerformClick()
        Assert.True(WaitFor(Function() modCommon.strAgentState = "W"))
    End Sub

    Friend Shared Function CallsShown() As String
        Dim str As String = ""
        For Each c As modCommon.CallDetails In modCommon.CallInfoList
            str &= c.DeviceState & " " & c.DestTel & ";"
        Next
        Return str
    End Function

    Private Shared Sub Click(ByVal btn As Control)
        CType(btn, IButtonControl).PerformClick()
        Application.DoEvents()
    End Sub

    <Fact> Public Sub IncomingCallIsShownAnsweredAndTransferred()
        Dim closer As New BoxCloser()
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

    <Fact> Public Sub DialledNumberIsTranslatedAndRedialled()
        Dim closer As New BoxCloser()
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

            ' 02 is the area code of the dialing location: the number is dialled without it.
            dlg.txtNumber.Text = "021234567"
            Click(dlg.btnSave)
            Assert.True(WaitFor(Function() CallsShown() = "B 1234567;"))
            Assert.Equal("021234567", frm.strLastDialed)

            frm.tbtRelease.PerformClick()
            Assert.True(WaitFor(Function() modCommon.CallInfoList.Count = 0))
            frm.mnuRedial.PerformClick()
            Assert.True(WaitFor(Function() CallsShown() = "B 1234567;"))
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

End Class
