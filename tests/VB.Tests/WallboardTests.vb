Imports Xunit
Imports ixneVex
Imports System.Windows.Forms

''' <summary>
''' View > Split Stat: the wallboard control connected as the login connects it (agent 1001, whose
''' splits in the control stand-in's data are Sales and Support) sends its figures, and the split
''' wallboard shows for each split and statistic what the control reports.
''' </summary>
Public Class WallboardTests

    <Fact> Public Sub SplitWallboardShowsTheFiguresTheControlReports()
        Dim frm As frmACDAgent = NewAgentWindow()
        Try
            ' What the login leaves: the splits decoded from the agent's info, their statistics
            ' slots, and the statistics chosen for the wallboard.
            Array.Clear(modCommon.strTmpGrpNames, 0, modCommon.strTmpGrpNames.Length)
            modCommon.strTmpGrpNames(0) = "Sales"
            modCommon.strTmpGrpNames(1) = "Support"
            Assert.True(frm.getAgentSplits())
            Dim nStats() As Integer = {0, 4, 5, 24, 25, 27}
            For Each i As Integer In nStats
                frm.sttStatistics(i).Used = True
            Next
            frm.AxSCP_WBD1.SetSVRIP("127.0.0.1")
            frm.AxSCP_WBD1.SetnPort(30001)
            frm.AxSCP_WBD1.SetAgtID("1001")
            frm.AxSCP_WBD1.SetAgtTel("2001")
            Assert.Equal(0, frm.AxSCP_WBD1.Connect())
            frm.bWBLogin = True
            frm.dlgOpt.UpdateWBoard()

            Dim wb As New frmWallboard()
            frm.childFrmWB = wb
            frm.AddOwnedForm(wb)
            wb.Show()
            For n As Integer = 1 To 40
                Application.DoEvents()
                If frm.strSplitStats(0).Values(0) <> "0" Then Exit For
                Threading.Thread.Sleep(50)
            Next

            Assert.Equal("Sales", wb.lblSplit1.Text)
            Assert.Equal("Support", wb.lblSplit2.Text)
            Dim nRow As Short
            For nRow = 0 To 1
                For nCol As Integer = 0 To nStats.Length - 1
                    Dim stat As AlroLioStat = frm.sttStatistics(nStats(nCol))
                    Dim strShown As String = wb.Controls.Find("lblVal" & (nCol + 1) & nRow, True)(0).Text
                    Dim strReported As String = frm.AxSCP_WBD1.strReturnValue(nRow, stat.nItemIndex)
                    If stat.Type = "RATIO" Then strReported &= "%"
                    Assert.Equal(strReported, strShown)
                Next
            Next
            ' calls have come in to Sales in the hours the centre has been open
            Assert.NotEqual("0", wb.Controls.Find("lblVal10", True)(0).Text)
        Finally
            frm.AxSCP_WBD1.Disconnect()
            frm.Dispose()
        End Try
    End Sub

End Class
