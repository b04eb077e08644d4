Imports Xunit
Imports ixneVex
Imports System.Windows.Forms

''' <summary>
''' What the VB tests share to drive the agent desktop: a bounded pump, the main window with its CTI
''' control (the SCall stand-in) on a switch port of its own, the toolbar login, a line to that port.
''' </summary>
Friend Module DesktopHarness

    ''' <summary>The switch's command port: a free one, so a desktop running beside the tests keeps its own.</summary>
    Private CommandPort As Integer

    ''' <summary>Pumps until the condition holds, 5 seconds at most.</summary>
    Friend Function WaitFor(ByVal cond As Func(Of Boolean)) As Boolean
        Dim dteEnd As Date = Now.AddSeconds(5)
        Do
            Application.DoEvents()
            If cond() Then Return True
            Threading.Thread.Sleep(10)
        Loop While Now < dteEnd
        Return False
    End Function

    ''' <summary>One line to the switch's loopback port, answered once the desktop has run it.</summary>
    Friend Function Switch(ByVal strLine As String) As String
        Using client As New Net.Sockets.TcpClient("127.0.0.1", CommandPort)
            Dim stream As Net.Sockets.NetworkStream = client.GetStream()
            Dim bytes() As Byte = Text.Encoding.ASCII.GetBytes(strLine & vbLf)
            stream.Write(bytes, 0, bytes.Length)
            Assert.True(WaitFor(Function() stream.DataAvailable))
            Return New IO.StreamReader(stream).ReadLine()
        End Using
    End Function

    ''' <summary>
    ''' The main window shown, with no calls or splits of an earlier one, its control pointed at a free
    ''' switch port (the stand-in keeps one port per process and moves it to the control that read it last).
    ''' </summary>
    Friend Function NewAgentWindow() As frmACDAgent
        modCommon.objRes = New IdText()
        ' A window disposed without a logout leaves its splits in the shared list.
        Array.Clear(modCommon.strSplitList, 0, modCommon.strSplitList.Length)
        modCommon.CallInfoList = New List(Of modCommon.CallDetails)
        Dim frm As New frmACDAgent()
        frm.Show()
        Application.DoEvents()
        Dim lsn As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        lsn.Start()
        CommandPort = CType(lsn.LocalEndpoint, Net.IPEndPoint).Port
        lsn.Stop()
        Dim strIni As String = IO.Path.Combine(IO.Path.GetTempPath(), "VB.Tests.ini")
        IO.File.WriteAllText(strIni, "[Switch]" & vbLf & "Command Port=" & CommandPort & vbLf)
        frm.AxSCall1.ConfigFile = strIni
        frm.AxSCall1.ReloadConfig()
        Return frm
    End Function

    ''' <summary>Toolbar Login, then the dialog's Login with these values.</summary>
    Friend Function LogIn(ByVal frm As frmACDAgent, ByVal strID As String, ByVal strDevice As String, ByVal strPassword As String) As dlgLogin
        modCommon.strServerIP = "127.0.0.1"
        If frm.dlgLog Is Nothing OrElse Not CType(frm.dlgLog, Form).Visible Then frm.tbtLogin.PerformClick()
        Application.DoEvents()
        Dim dlg As dlgLogin = CType(frm.dlgLog, dlgLogin)
        dlg.txtAgentID.Text = strID
        dlg.txtDevice.Text = strDevice
        dlg.mskPassword.Text = strPassword
        Click(dlg.btnLogin)
        Return dlg
    End Function

    ''' <summary>Login from the toolbar: agent 1001, extension 2001, password 4321; then ready.</summary>
    Friend Sub LogInReady(ByVal frm As frmACDAgent)
        LogIn(frm, "1001", "2001", "4321")
        Assert.True(WaitFor(Function() frm.bLoggedIn))
        If modCommon.strAgentState = "P" Then frm.tbtStatus.PerformClick()
        Assert.True(WaitFor(Function() modCommon.strAgentState = "W"))
    End Sub

    ''' <summary>The calls the window holds, each as "state number;".</summary>
    Friend Function CallsShown() As String
        Dim str As String = ""
        For Each c As modCommon.CallDetails In modCommon.CallInfoList
            str &= c.DeviceState & " " & c.DestTel & ";"
        Next
        Return str
    End Function

    ''' <summary>A dialog's button pressed, then what it posted pumped.</summary>
    Friend Sub Click(ByVal btn As Control)
        CType(btn, IButtonControl).PerformClick()
        Application.DoEvents()
    End Sub

End Module

''' <summary>
''' The string table: each id comes back as "[id]", so a test sees which text was chosen.
''' </summary>
Public Class IdText
    Public Function LoadString(ByVal id As Integer) As String
        Return "[" & id & "]"
    End Function
End Class

''' <summary>Answers each message box as it opens (OK unless told otherwise) and keeps its text.</summary>
Friend Class BoxAnswerer
    Inherits Timer
    Friend ReadOnly Texts As New List(Of String)
    Friend Answer As DialogResult = DialogResult.OK
    Private ReadOnly frmKnown As New List(Of Form)

    Public Sub New()
        For Each frm As Form In Application.OpenForms
            frmKnown.Add(frm)
        Next
        Interval = 100
        Start()
    End Sub

    ''' <summary>How many have opened.</summary>
    Friend ReadOnly Property Shown As Integer
        Get
            Return Texts.Count
        End Get
    End Property

    Protected Overrides Sub OnTick(ByVal e As EventArgs)
        For Each frm As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            If Not frmKnown.Contains(frm) AndAlso frm.Modal AndAlso frm.DialogResult = DialogResult.None Then
                ' Mono's message box keeps its text in msgbox_text.
                Dim fld As Reflection.FieldInfo = frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Texts.Add(If(fld Is Nothing, frm.Text, CStr(fld.GetValue(frm))))
                frm.DialogResult = Answer
            End If
        Next
    End Sub
End Class
