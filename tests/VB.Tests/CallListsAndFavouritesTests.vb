Imports Xunit
Imports ixneVex
Imports System.Windows.Forms

''' <summary>
''' The message ticker's call log closes an abandoned call and a callback request: the entry
''' leaves the list and the CTI control (the SCall stand-in) drops it. The entries are made from
''' the hidden Development menu, which reports them to the stand-in's switch port. A favourite
''' added in dlgAddFave is read back from the registry by a new Favorites window.
''' </summary>
Public Class CallListsAndFavouritesTests

    ''' <summary>The main window with its message ticker shown, as the login leaves them.</summary>
    Private Shared Function NewTickerWindow() As frmACDAgent
        ' Slot 1 of strAgentStructure is given the agent ID a login would set. The favourite tests
        ' later overwrite it with FAVTEST to point at a registry key of their own.
        modCommon.strAgentStructure(1) = "1001"
        Dim frm As frmACDAgent = NewAgentWindow()
        frm.childFrmMsgTicker = New frmMessage()
        ' The ticker is stored in childFrmMsgTicker and owned by the main window, which is where
        ' the tests and CloseAll find it.
        frm.AddOwnedForm(frm.childFrmMsgTicker)
        frm.childFrmMsgTicker.Show()
        ' DoEvents lets the Show and load handlers run before the test reads the ticker's
        ' controls.
        Application.DoEvents()
        Return frm
    End Function

    Private Shared Function OpenCallLog(ByVal ticker As frmMessage) As dlgCallLog
        ' The Call Log menu opens the dialog and stores it in childDlgCallLog, which is read back
        ' here.
        ticker.mnuCallLog.PerformClick()
        Application.DoEvents()
        Return CType(ticker.childDlgCallLog, dlgCallLog)
    End Function

    ''' <summary>Ticks the first row (unticked) by a click on its check box, then Close Call, answered Yes.</summary>
    Private Shared Sub CloseFirstCall(ByVal dlg As dlgCallLog, ByVal grid As DataGridView)
        ContentClick(grid)
        ' The answerer is active only around the Close Call click. Stopping it in Finally means a
        ' failing click cannot leave it answering later boxes.
        Dim answerer As New BoxAnswerer()
        answerer.Answer = DialogResult.Yes
        Try
            CType(dlg.btnCallClose, IButtonControl).PerformClick()
        Finally
            answerer.Stop()
        End Try
        Application.DoEvents()
    End Sub

    ''' <summary>A click on the first row's check box: the grid's event, then the tick it commits.</summary>
    Private Shared Sub ContentClick(ByVal grid As DataGridView)
        ' OnCellContentClick is protected, so reflection is used to raise CellContentClick for
        ' cell (0,0), as a real click on the check box would. The dialog's handler sees the event
        ' before the value changes.
        GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(0, 0)})
        ' Raising the event alone leaves the cell as it was, so the value is flipped here and
        ' committed with EndEdit. Calling this twice on the same row unticks it again.
        grid.Rows(0).Cells(0).Value = Not CType(grid.Rows(0).Cells(0).Value, Boolean)
        grid.EndEdit()
    End Sub

    Private Shared Sub CloseAll(ByVal frm As frmACDAgent)
        Dim ticker As frmMessage = CType(frm.childFrmMsgTicker, frmMessage)
        ' Teardown runs in order: the call log first, then the ticker flagged with bClosedByMain,
        ' then the main window.
        If ticker.childDlgCallLog IsNot Nothing Then CType(ticker.childDlgCallLog, Form).Dispose()
        ticker.bClosedByMain = True
        ticker.Dispose()
        frm.Dispose()
        Application.DoEvents()
    End Sub

    <Fact> Public Sub ClosingAnAbandonedCallDropsItFromTheListAndTheServer()
        Dim frm As frmACDAgent = NewTickerWindow()
        Try
            Dim ticker As frmMessage = CType(frm.childFrmMsgTicker, frmMessage)
            ' The count is read first, so the test holds for whatever the control already holds.
            ' With 3 before, the link ends ": 4" after the new call and ": 3" after closing it.
            Dim nBefore As Integer = frm.AxSCall1.CtiAbandonedCount()
            ' The hidden Development menu reports one new abandoned call to the control.
            frm.NewAbandonedCallToolStripMenuItem.PerformClick()
            Assert.True(WaitFor(Function() ticker.lnkAbandon.Text.EndsWith(": " & (nBefore + 1))))

            Dim dlg As dlgCallLog = OpenCallLog(ticker)
            ' With an abandoned call just added, the log opens on tab 0.
            Assert.Equal(0, dlg.vstType.SelectedIndex)
            Assert.Equal(nBefore + 1, dlg.dgvAbandon.Rows.Count)
            Assert.Equal("Cust #", dlg.dgvAbandon.Columns(3).HeaderText)
            Assert.Equal("(800)555-0100", ticker.abdCalls(0).Caller)
            Assert.Equal("18152207", ticker.abdCalls(0).CustID)
            ' DateRec of the first entry identifies the closed call after the list is rebuilt.
            Dim dteClosed As Date = ticker.abdCalls(0).DateRec

            CloseFirstCall(dlg, dlg.dgvAbandon)

            ' Closing lowers the control's own count by one, not just the list's.
            Assert.Equal(nBefore, frm.AxSCall1.CtiAbandonedCount())
            Assert.DoesNotContain(ticker.abdCalls, Function(a) a.DateRec = dteClosed)
            Assert.Equal(nBefore, dlg.dgvAbandon.Rows.Count)
            Assert.True(WaitFor(Function() ticker.lnkAbandon.Text.EndsWith(": " & nBefore)))
        Finally
            CloseAll(frm)
        End Try
    End Sub

    <Fact> Public Sub ClosingACallbackRequestDropsItFromTheListAndTheServer()
        Dim frm As frmACDAgent = NewTickerWindow()
        Try
            Dim ticker As frmMessage = CType(frm.childFrmMsgTicker, frmMessage)
            Dim nBefore As Integer = frm.AxSCall1.CtiCallbackCount()
            frm.NewCallbackRequestToolStripMenuItem.PerformClick()
            Assert.True(WaitFor(Function() ticker.lnkCallback.Text.EndsWith(": " & (nBefore + 1))))

            Dim dlg As dlgCallLog = OpenCallLog(ticker)
            Assert.Equal(1, dlg.vstType.SelectedIndex)
            Assert.Equal(nBefore + 1, dlg.dgvCallback.Rows.Count)
            ' Column 4 is hidden in the callback grid.
            Assert.False(dlg.dgvCallback.Columns(4).Visible)
            Assert.Equal("(800)555-0101", ticker.cbkCalls(0).Callback)
            Dim dteClosed As Date = ticker.cbkCalls(0).DateRec

            ' A tick kept by answering No to leaving the tab is still known: clicked again, it is taken off.
            ContentClick(dlg.dgvCallback)
            Dim answerer As New BoxAnswerer()
            answerer.Answer = DialogResult.No
            ' Leaving the tab with a tick pending raises a box. Answering No keeps tab 1 selected,
            ' which the next assert checks.
            dlg.vstType.SelectedIndex = 0
            answerer.Stop()
            Assert.Equal(1, dlg.vstType.SelectedIndex)
            ContentClick(dlg.dgvCallback)
            ' The second click unticks the row. With no row ticked, Close Call is disabled.
            Assert.False(dlg.btnCallClose.Enabled)

            CloseFirstCall(dlg, dlg.dgvCallback)

            Assert.Equal(nBefore, frm.AxSCall1.CtiCallbackCount())
            Assert.DoesNotContain(ticker.cbkCalls, Function(c) c.DateRec = dteClosed)
            Assert.Equal(nBefore, dlg.dgvCallback.Rows.Count)
            Assert.True(WaitFor(Function() ticker.lnkCallback.Text.EndsWith(": " & nBefore)))
        Finally
            CloseAll(frm)
        End Try
    End Sub

    <Fact> Public Sub FavouriteAddedIsReadBackWhenTheWindowOpensAgain()
        Dim frm As frmACDAgent = NewTickerWindow()
        ' FAVTEST replaces the 1001 set by NewTickerWindow. The key is deleted before the test and
        ' again in Finally, so each run starts empty.
        modCommon.strAgentStructure(1) = "FAVTEST"
        ' With False as the second argument, DeleteSubKeyTree raises no error when the key is
        ' absent.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\ACD\Agent\Favorite List\FAVTEST", False)
        Try
            Dim fav As New frmFavoritesList()
            frm.AddOwnedForm(fav)
            fav.Show()
            Application.DoEvents()
            fav.mnuAddExternal.PerformClick()
            Application.DoEvents()
            ' Add External opens dlgAddFave as a form owned by the favourites window, where it is
            ' found by type.
            Dim dlg As dlgAddFave = fav.OwnedForms.OfType(Of dlgAddFave)().First()
            dlg.txtLabelName.Text = "Front desk"
            dlg.txtNumber.Text = "5551234"
            Click(dlg.btnSave)
            ' Disposing the first window means the second one can only get the favourite by
            ' loading it from the registry.
            fav.Dispose()

            fav = New frmFavoritesList()
            frm.AddOwnedForm(fav)
            fav.Show()
            Application.DoEvents()
            Assert.Equal("Front desk", fav.strFaves(0))
            Assert.Equal("5551234", fav.strDests(0))
            Assert.Equal("External", fav.strTypes(0))
            ' A single favourite fills slot 0 and button 1, and button 2 stays hidden.
            Assert.Equal("Front desk", fav.btnFave1.Text)
            Assert.True(fav.btnFave1.Visible)
            Assert.False(fav.btnFave2.Visible)
            fav.Dispose()
        Finally
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\ACD\Agent\Favorite List\FAVTEST", False)
            frm.Dispose()
        End Try
    End Sub

    <Fact> Public Sub FavouriteRemovedLeavesTheOthersForTheNextWindow()
        Dim frm As frmACDAgent = NewTickerWindow()
        modCommon.strAgentStructure(1) = "FAVTEST"
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\ACD\Agent\Favorite List\FAVTEST", False)
        Dim answerer As New BoxAnswerer()
        answerer.Answer = DialogResult.Yes
        Try
            For i As Integer = 1 To 3
                ' Each value is "KEYCS-", a label, "^" and a number. For example, AGENT3 =
                ' "KEYCS-Desk 3^5550003" is read back as label "Desk 3" and destination "5550003".
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\ACD\Agent\Favorite List\FAVTEST", "AGENT" & i, "KEYCS-Desk " & i & "^555000" & i)
            Next
            Dim fav As New frmFavoritesList()
            frm.AddOwnedForm(fav)
            fav.Show()
            Application.DoEvents()
            ' The first button chosen, as its click does, then Remove, answered Yes.
            fav.nSelected = 1
            ' Remove asks for confirmation once, and the answerer replies Yes.
            fav.mnuRemove.PerformClick()
            Application.DoEvents()
            fav.Dispose()

            fav = New frmFavoritesList()
            frm.AddOwnedForm(fav)
            fav.Show()
            Application.DoEvents()
            ' With Desk 1 removed, Desk 2 and Desk 3 move up to slots 0 and 1, and slot 2, now
            ' empty, reads ZZZZ.
            Assert.Equal({"Desk 2", "Desk 3", "ZZZZ"}, {fav.strFaves(0), fav.strFaves(1), fav.strFaves(2)})
            Assert.Equal("5550003", fav.strDests(1))
            ' Shown is 1 because only the remove confirmation appeared.
            Assert.Equal(1, answerer.Shown)
            fav.Dispose()
        Finally
            ' The answerer is stopped in Finally, so a failed assert cannot leave it answering
            ' boxes in later tests.
            answerer.Stop()
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\ACD\Agent\Favorite List\FAVTEST", False)
            frm.Dispose()
        End Try
    End Sub

End Class
