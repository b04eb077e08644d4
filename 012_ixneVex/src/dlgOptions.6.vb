Option Strict Off
Option Explicit On
Imports System.IO

Partial Public Class dlgOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills what the designer leaves empty on the first showing: the General and Screen Pop tabs
    ''' show the owner's settings as btnClose_Click puts them back, the hotkey grid the owner's
    ''' hotkey table, the fields grid the owner's caller fields (a tick shows or hides the field on
    ''' the pop), the CIM list the saved contact manager, the Debug tab the log folder and level of
    ''' SmartCall.ini, and the tab pages that dlgOptions_VisibleChanged takes out and puts back are
    ''' kept by name.
    ''' </summary>
    Private Sub dlgOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        tabSplitStat = tabWallboard
        tabAgtStat = TabStats
        tabCIM = TabPage1
        With CType(Owner, frmACDAgent)
            ' The CIM tab shows, so OK saves its choice; bCIM then follows the tab as
            ' dlgOptions_VisibleChanged takes it out or puts it back.
            .bCIM = True
            txtServer.Text = strServerIP
            txtAgtID.Text = .strAgtIDchg
            txtDevice.Text = .strAgtDevChg
            cboLanguage.SelectedItem = .strLanguage
            chkPop.Checked = .blnScreenPop
            chkSound.Checked = .blnPlaySound
            chkOpen.Checked = .blnBringToFore
            chkTopMost.Checked = .blnScreenPopTop
            TextBoxWav.Text = .strRing
            UpdateBreaks()
            dgvHotkeys.DataSource = .dtHotKeys
            dgvInfo.DataSource = .cdtCallerInfo
        End With
        cboSelectCIM.SelectedIndex = strCIMSelected
        strPath = Trim(INIRead(Application.StartupPath & "\SmartCall.ini", "Common", "Directory", ""))
        txtPath.Text = strPath
        cboLevel.SelectedItem = CType(Owner, frmACDAgent).nLogLevel.ToString
    End Sub

    ''' <summary>
    ''' Mono binds the columns of an array read-only; the tick column of the fields grid stays editable.
    ''' </summary>
    Private Sub dgvInfo_DataBindingComplete(ByVal sender As Object, ByVal e As DataGridViewBindingCompleteEventArgs) Handles dgvInfo.DataBindingComplete
        dgvInfo.Columns("Display").ReadOnly = False
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ' The folder shown is the one in the field; cancelling leaves the field as it is.
        If Directory.Exists(Trim(txtPath.Text)) Then fbdPath.SelectedPath = Trim(txtPath.Text)
        If fbdPath.ShowDialog() = DialogResult.OK Then
            txtPath.Text = fbdPath.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Deletes the log files (*.log) in the log folder, as the Debug tab says; a file that cannot be
    ''' deleted is left.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim strDir As String = Trim(txtPath.Text)
        If Not Path.IsPathRooted(strDir) Then strDir = Application.StartupPath & "\" & strDir
        If Not Directory.Exists(strDir) Then Exit Sub
        For Each strFileName As String In Directory.GetFiles(strDir, "*.log")
            Try
                File.Delete(strFileName)
            Catch ex As Exception
                If CType(Owner, frmACDAgent).nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "dlgOptions::btnDelete", 0, ex.Message)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Takes the hotkey off the action chosen in the grid: the owner's list, the hotkey file and
    ''' every open window lose it, as btnAssign_Click gives one.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim intCounter As Integer
        With CType(Owner, frmACDAgent)
            For intCounter = 0 To .hkyShortcuts.Length - 1
                If .hkyShortcuts(intCounter) IsNot Nothing AndAlso .hkyShortcuts(intCounter).Action = lblAction.Text Then
                    .hkyShortcuts(intCounter).Hotkey = ""
                    .dtHotKeys.Rows(intCounter).Item(1) = ""
                    .dtHotKeys.AcceptChanges()
                    Try
                        .dtHotKeys.WriteXml(.strxmlFilePath, XmlWriteMode.WriteSchema)
                    Catch ex As Exception
                        MessageBox.Show(objRes.LoadString(1684) & vbCrLf & " " & objRes.LoadString(1669) & ex.Message)
                        If .nLogLevel > 0 Then Log(5, 1, "ERR", "", "", "dlgOptions::btnRemove", 0, ex.Message)
                    End Try
                    .AssignHotKey(lblAction.Text, "")
                    For Each frmChild As Object In New Object() {.childFrmAgtStats, .childFrmFavList, .childFrmMsgTicker, .childFrmSplitList, .childFrmWB}
                        If frmChild IsNot Nothing Then frmChild.AssignHotKey(lblAction.Text, "")
                    Next
                    Exit For
                End If
            Next
        End With
        chkCtrl.Checked = False
        chkAlt.Checked = False
        chkShift.Checked = False
        cboKey.Text = ""
        btnRemove.Enabled = False
        dgvHotkeys.Refresh()
    End Sub

    ''' <summary>
    ''' Centred on the short main window, the dialog's title bar and tabs could sit above the
    ''' screen, where nothing can reach them; its top is kept on the screen.
    ''' </summary>
    Private Sub KeepOnScreen(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible AndAlso Me.Top < Screen.FromControl(Me).WorkingArea.Top Then
            Me.Top = Screen.FromControl(Me).WorkingArea.Top
        End If
    End Sub

#Region " Window drag "
    Private Function StoreLocation() As Boolean
        Try
            pntX = MousePosition.X - Me.Location.X : pntY = MousePosition.Y - Me.Location.Y
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Function UpdateLocation(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Try
            If e.Button = MouseButtons.Left Then
                pntLocation = MousePosition
                pntLocation.X = pntLocation.X - pntX : pntLocation.Y = pntLocation.Y - pntY
                Me.Location = pntLocation
            End If
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Sub TitleBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseDown, lblTitle.MouseDown, btnSystem.MouseDown
        StoreLocation()
        blnDragging = True
    End Sub

    Private Sub TitleBar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseUp, lblTitle.MouseUp, btnSystem.MouseUp
        blnDragging = False
    End Sub

    Private Sub TitleBar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseMove, lblTitle.MouseMove, btnSystem.MouseMove
        If blnDragging Then UpdateLocation(e)
    End Sub
#End Region

End Class
