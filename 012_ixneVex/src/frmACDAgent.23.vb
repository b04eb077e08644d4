' Loads localized captions for the agent window's title, its menus, a second set of numbered
' ToolStrip menu items and the status labels from the resource object, then hides eight per-call
' labels. All lookups share one Try block, so their order decides which captions are already set
' when a lookup fails. The numbered items reuse the resource IDs of the named menu items, so both
' menus show matching captions.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Windows.Forms
Imports Microsoft.Win32
Partial Friend Class frmACDAgent
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Fills the captions from resource IDs in the user's language. If any lookup throws, the
	''' catch logs the error and every caption after the failing line keeps its designer text.
	''' The per-call labels are hidden either way.
	''' </summary>
	Private Sub InitCompText()
        Try

            ' Resource 101 feeds both the title label and, through the native window handle
            ' narrowed to a 32-bit integer, the window's caption bar.
            lblTitle.Text = objRes.LoadString(101)
            SetWindowText(Me.Handle.ToInt32, objRes.LoadString(101))
            mnuFile.Text = objRes.LoadString(1552)
            mnuOptions.Text = objRes.LoadString(1553)
            mnuExit.Text = objRes.LoadString(1554)
            mnuView.Text = objRes.LoadString(1555) '"&View"
            mnuSplits.Text = objRes.LoadString(1556) '"Splits"
            mnuFavorites.Text = objRes.LoadString(1557) '"Favorites"
            mnuMessage.Text = objRes.LoadString(1558) '"Message"
            mnuWallboard.Text = objRes.LoadString(1559) '"Wallboard"
            mnuAlwaysOnTop.Text = objRes.LoadString(1560) '"Always On Top"

            ' The agent-control and call-control items take consecutive IDs 1561 to 1579 in menu
            ' order, so reordering the resource table shifts every caption below the changed
            ' entry.
            mnuAgentControl.Text = objRes.LoadString(1561)
            mnuLogin.Text = objRes.LoadString(1562) '"Login..."
            mnuBreak.Text = objRes.LoadString(1563) '"Break"
            mnuToggleWrapup.Text = objRes.LoadString(1564) '"Toggle Wrapup"
            mnuPassword.Text = objRes.LoadString(1565)
            mnuCallControl.Text = objRes.LoadString(1566)
            mnuDial.Text = objRes.LoadString(1567) '"Dial..."
            mnuAnswer.Text = objRes.LoadString(1568) '"Answer"
            mnuDisconnect.Text = objRes.LoadString(1569) '"Disconnect"
            mnuRedial.Text = objRes.LoadString(1570)
            mnuHold.Text = objRes.LoadString(1571) ' "Place on Hold"
            mnuTransfer.Text = objRes.LoadString(1572) '"Transfer..."
            mnuConference.Text = objRes.LoadString(1573) '"Conference..."
            mnuStnLock.Text = objRes.LoadString(1574) '"Lock Call"
            mnuUnlock.Text = objRes.LoadString(1575)
            mnuOutLock.Text = objRes.LoadString(1576)
            mnuLock.Text = objRes.LoadString(1577) '"Lock agent"
            mnuDND.Text = objRes.LoadString(1578) 'Do not disturb

            mnuAutoAns.Text = objRes.LoadString(1579) 'Auto Answer

            RequestAssistanceToolStripMenuItem.Text = objRes.LoadString(1580)
            RecordToolStripMenuItem.Text = objRes.LoadString(1581)
            mnuHelp.Text = objRes.LoadString(1582)
            mnuAbout.Text = objRes.LoadString(1583)
            ' ToolStripMenuItem1 to 7 take the same IDs as mnuFile through mnuMessage (1552 to
            ' 1558).
            ToolStripMenuItem1.Text = objRes.LoadString(1552)
            ToolStripMenuItem2.Text = objRes.LoadString(1553)
            ToolStripMenuItem3.Text = objRes.LoadString(1554)
            ToolStripMenuItem4.Text = objRes.LoadString(1555)
            ToolStripMenuItem5.Text = objRes.LoadString(1556)
            ToolStripMenuItem6.Text = objRes.LoadString(1557)
            ToolStripMenuItem7.Text = objRes.LoadString(1558)

            ' The numbering continues at ToolStripMenuItem9 with 1559, keeping a one-to-one match
            ' with the named items; for example ToolStripMenuItem28 gets 1578, the same caption as
            ' mnuDND.
            ToolStripMenuItem9.Text = objRes.LoadString(1559)
            ToolStripMenuItem10.Text = objRes.LoadString(1560)
            ToolStripMenuItem11.Text = objRes.LoadString(1561)
            ToolStripMenuItem12.Text = objRes.LoadString(1562)
            ToolStripMenuItem13.Text = objRes.LoadString(1563)
            ToolStripMenuItem14.Text = objRes.LoadString(1564)
            ToolStripMenuItem15.Text = objRes.LoadString(1565)
            ToolStripMenuItem16.Text = objRes.LoadString(1566)
            ToolStripMenuItem17.Text = objRes.LoadString(1567)
            ToolStripMenuItem18.Text = objRes.LoadString(1568)
            ToolStripMenuItem19.Text = objRes.LoadString(1569)
            ToolStripMenuItem20.Text = objRes.LoadString(1570)
            ToolStripMenuItem21.Text = objRes.LoadString(1571)
            ToolStripMenuItem22.Text = objRes.LoadString(1572)
            ToolStripMenuItem23.Text = objRes.LoadString(1573)
            ToolStripMenuItem24.Text = objRes.LoadString(1574)
            ToolStripMenuItem25.Text = objRes.LoadString(1575)
            ToolStripMenuItem26.Text = objRes.LoadString(1576)
            ToolStripMenuItem27.Text = objRes.LoadString(1577)
            ToolStripMenuItem28.Text = objRes.LoadString(1578)

            ToolStripMenuItem29.Text = objRes.LoadString(1579)
            ' These two skip 1580 and 1581, which only the assistance and record items use, and
            ' take the help and about captions 1582 and 1583.
            ToolStripMenuItem30.Text = objRes.LoadString(1582)
            ToolStripMenuItem31.Text = objRes.LoadString(1583)


            ' Both call-line labels start from resource 1411; the "1-" and "2-" prefixes are the
            ' only difference between them.
            LblStatusCall1.Text = "1-" & objRes.LoadString(1411) '"No call"
            LblStatusCall2.Text = "2-" & objRes.LoadString(1411) '"No call"
            lblStatusLogin.Text = objRes.LoadString(1549)
            lblStatusDND.Text = objRes.LoadString(1593)
            lblStatusAutoAnswer.Text = objRes.LoadString(1591)

        Catch ex As Exception
            ' The entry is written only when nLogLevel is above zero; ex.ToString includes the
            ' stack trace, which points at the lookup that failed.
            If nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "", 0, "InitCompText: " & ex.ToString)
        End Try
        ' These assignments sit after End Try, so they run whether or not a lookup threw.
        lblCall1.Visible = False
        lblCall2.Visible = False
        lblCall3.Visible = False
        lblCall4.Visible = False
        lblCall5.Visible = False
        lblCall6.Visible = False
        lblCall7.Visible = False
        lblCall8.Visible = False
    End Sub
End Class
