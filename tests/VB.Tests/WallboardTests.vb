Imports Xunit
Imports ixneVex
Imports System.Windows.Forms

''' <summary>
''' The wallboard figures counted from the calls rung in on the switch's port: agent 1001 (splits Sales
''' and Support) logs in from the toolbar, which connects the wallboard control; View > Split Stat
''' Window shows the split figures.
''' </summary>
Public Class WallboardTests

    ''' <summary>The login with these split and agent statistics chosen, sent to the wallboard control.</summary>
    Private Shared Function LogInWithStats(ByVal nStats() As Integer, ByVal nAgtStats() As Integer) As frmACDAgent
        Dim frm As frmACDAgent = NewAgentWindow()
        LogInReady(frm)
        For i As Integer = 0 To frm.sttStatistics.Length - 1
            frm.sttStatistics(i).Used = Array.IndexOf(nStats, i) >= 0
        Next
        For i As Integer = 0 To frm.sttAgtStats.Length - 1
            frm.sttAgtStats(i).Used = Array.IndexOf(nAgtStats, i) >= 0
        Next
        frm.dlgOpt.UpdateWBoard()
        frm.dlgOpt.UpdateAgtStat()
        Return frm
    End Function

    ''' <summary>Pumps until the next figures from the wallboard control (every 5 seconds) make the condition hold.</summary>
    Private Shared Function Shown(ByVal cond As Func(Of Boolean)) As Boolean
        Return WaitFor(cond) OrElse WaitFor(cond)
    End Function

    <Fact> Public Sub SplitWallboardCountsTheCallsRungIn()
        Dim closer As New BoxAnswerer()
        ' ACD In, Callback, Answered, Abandoned, Wait Call, Answer Ratio
        Using frm As frmACDAgent = LogInWithStats({0, 3, 4, 5, 24, 27}, {})
            If Not frm.mnuWallboard.Checked Then frm.mnuWallboard.PerformClick()
            Dim wb As frmWallboard = CType(frm.childFrmWB, frmWallboard)
            Assert.True(wb.Visible)
            Dim row As Func(Of Integer, String) = Function(n) String.Join(" ", Enumerable.Range(1, 6).Select(Function(c) wb.Controls.Find("lblVal" & c & n, True)(0).Text))

            ' A caller hangs up while his call rings in Sales; the next one is answered; one asks for a callback.
            Assert.StartsWith("OK ", Switch("CALL 5550001 split=011000100001"))
            Assert.True(WaitFor(Function() CallsShown() = "I 5550001;"))
            Assert.True(Shown(Function() row(0) = "1 0 0 0 1 0%"))
            Assert.StartsWith("OK ", Switch("HANGUP 5550001"))
            Assert.True(WaitFor(Function() CallsShown() = ""))
            Assert.StartsWith("OK ", Switch("CALL 5550002 split=011000100001"))
            Assert.True(WaitFor(Function() CallsShown() = "I 5550002;"))
            frm.tbtAnswer.PerformClick()
            Assert.True(WaitFor(Function() CallsShown() = "B 5550002;"))
            Assert.StartsWith("OK ", Switch("CALLBACK 5550003 split=011000100001"))

            Assert.True(Shown(Function() row(0) = "2 1 1 1 0 50%"), row(0))
            Assert.Equal("Sales", wb.lblSplit1.Text)
            Assert.Equal("Support", wb.lblSplit2.Text)
            Assert.Equal("0 0 0 0 0 0%", row(1))
            closer.Stop()
        End Using
    End Sub

End Class
