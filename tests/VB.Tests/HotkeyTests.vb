Imports Xunit
Imports ixneVex
Imports System.Windows.Forms

''' <summary>
''' Hotkeys given in File > Options > Hotkeys (AssignHotKey of the main window and of the message
''' ticker) answer and hang up a call through each window's own key processing.
''' </summary>
Public Class HotkeyTests

    ''' <summary>A key pressed while the window has the focus: its WM_KEYDOWN as the form takes it.</summary>
    Private Shared Function PressKey(ByVal frm As Form, ByVal keyData As Keys) As Boolean
        Dim args() As Object = {Message.Create(frm.Handle, &H100, New IntPtr(keyData And Keys.KeyCode), IntPtr.Zero), keyData}
        PressKey = CBool(GetType(Form).GetMethod("ProcessCmdKey", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, args))
        Application.DoEvents()
    End Function

    <Fact> Public Sub AssignedHotkeysAnswerFromTheMainWindowAndHangUpFromTheTicker()
        Using frm As frmACDAgent = NewAgentWindow()
            LogInReady(frm)
            If Not frm.mnuMessage.Checked Then frm.mnuMessage.PerformClick()
            Dim ticker As frmMessage = CType(frm.childFrmMsgTicker, frmMessage)
            Assert.True(ticker.Visible)
            frm.AssignHotKey("Answer Call", "Ctrl+1")
            ticker.AssignHotKey("Disconnect Call", "Ctrl+Alt+H")
            ' A key with no modifier, shorter than "Ctrl+", is left unassigned.
            frm.AssignHotKey("Toggle Hold", "F5")

            Assert.StartsWith("OK ", Switch("CALL 5551234 split=011000100001"))
            Assert.True(WaitFor(Function() CallsShown() = "I 5551234;"))
            Assert.True(PressKey(frm, Keys.Control Or Keys.D1))
            Assert.True(WaitFor(Function() CallsShown() = "B 5551234;"))
            Assert.True(PressKey(ticker, Keys.Control Or Keys.Alt Or Keys.H))
            Assert.True(WaitFor(Function() modCommon.CallInfoList.Count = 0))
        End Using
    End Sub

End Class
