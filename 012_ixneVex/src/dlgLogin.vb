Option Strict Off
Option Explicit On
''' <summary>
''' The login dialog. Owner must be a frmACDAgent, which keeps this form in dlgLog and reads
''' bLoginPrsd, mskPassword and strSplits from it late bound while performLogin runs. With bSelect
''' True the agent's splits are listed and only the ticked ones are logged into.
''' </summary>
Public Class dlgLogin
    Private pntLocation As New Point
    Private pntX As Integer
    Private pntY As Integer
    Private blnDragging As Boolean

    Private bSelect As Boolean = False
    ''' <summary>
    ''' Set by Load when the split list of a select-split login cannot be read; the caller closes
    ''' the dialog after Show.
    ''' </summary>
    Friend bLoadFailed As Boolean = False
    ''' <summary>
    ''' True while a login started here is running; performLogin clears it on every outcome.
    ''' </summary>
    Public bLoginPrsd As Boolean = False
    ''' <summary>
    ''' The agent's splits as GroupList gives them, eight slots 0 to 7: the 12-character group code
    ''' followed by the split name (42 characters). Empty slots are Nothing.
    ''' </summary>
    Public strSplits(7) As String
    Private strSkills(7) As String
    Private strPriority(7) As String
    Private strSplitsFor As String = Nothing

    Public Sub New(ByVal bSelect As Boolean)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        InitComponentText()
        Me.lblTitle.Parent = picTitleBar
        Me.bSelect = bSelect
    End Sub

    Private Sub dlgLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The caller puts the device in slot 0 and the agent ID in slot 1 before showing this form.
        txtAgentID.Text = strAgentStructure(1)
        txtDevice.Text = strAgentStructure(0)
        mskPassword.Text = ""
        bLoginPrsd = False

        If bSelect Then
            lblTitle.Text = "Agent Login - Select Splits"
            lblSplits.Visible = True
            clbSplits.Visible = True
            Me.ClientSize = New Size(Me.ClientSize.Width, Me.ClientSize.Height + 140)
            pnlPlatform.Height = pnlPlatform.Height + 140
            If Not getAgentSplits() Then
                bLoadFailed = True
                Exit Sub
            End If
        End If

        If Trim(txtAgentID.Text) <> "" And Trim(txtDevice.Text) <> "" Then
            mskPassword.Select()
        End If
    End Sub

    ''' <summary>
    ''' Reads the splits of the agent and device in the text boxes into strSplits, strSkills and
    ''' strPriority and lists them, all ticked. GroupList holds the record count in characters 8 to
    ''' 11 and one 44-character record per split from character 12: a 42-character group key, a
    ''' skill digit and a priority digit. At most eight splits are kept. bShowError False reports a
    ''' refusal in the status bar instead of a message box.
    ''' </summary>
    Private Function getAgentSplits(Optional ByVal bShowError As Boolean = True) As Boolean
        Dim strRet As String
        Dim strList As String
        Dim nCount As Integer
        Dim x As Integer

        Array.Clear(strSplits, 0, strSplits.Length)
        Array.Clear(strSkills, 0, strSkills.Length)
        Array.Clear(strPriority, 0, strPriority.Length)
        clbSplits.Items.Clear()
        strSplitsFor = Trim(txtAgentID.Text) & "^" & Trim(txtDevice.Text)

        Try
            CType(Owner, frmACDAgent).AxSCall1.ServerIP = strServerIP
            CType(Owner, frmACDAgent).AxSCall1.CtiSetServerIP()
            strRet = CType(Owner, frmACDAgent).AxSCall1.CtiGetAgentSplits(Trim(txtAgentID.Text), Trim(txtDevice.Text))
            CType(Owner, frmACDAgent).ShowLastErrorMsg("GetAgentSplits", "dlgLogin::getAgentSplits", True, bShowError, True, False, False)
            If strRet <> "0" Then Return False

            strList = CType(Owner, frmACDAgent).AxSCall1.GroupList
            nCount = CInt(strList.Substring(8, 4))
            For x = 0 To nCount - 1
                If x > 7 Then Exit For
                strSplits(x) = strList.Substring(12 + (x * 44), 42)
                strSkills(x) = strList.Substring(54 + (x * 44), 1)
                strPriority(x) = strList.Substring(55 + (x * 44), 1)
                clbSplits.Items.Add(Trim(strSplits(x).Substring(12)), True)
            Next
            Return True
        Catch ex As Exception
            If CType(Owner, frmACDAgent).nLogLevel > 0 Then Log(5, 1, "ERR", "", "GetAgentSplits", "dlgLogin::getAgentSplits", 0, ex.ToString())
            Return False
        End Try
    End Function

    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        Dim strLogin(7) As String
        Dim i As Integer
        Dim nList As Integer

        ' A second click while the login runs is ignored.
        If bLoginPrsd Then Exit Sub

        If Trim(txtAgentID.Text) = "" Or Trim(txtDevice.Text) = "" Then
            MsgBox("Agent ID and Extension are required!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Other values were typed after the list was read: read it again for them.
        If bSelect AndAlso strSplitsFor <> Trim(txtAgentID.Text) & "^" & Trim(txtDevice.Text) Then
            If Not getAgentSplits() Then Exit Sub
            MsgBox("The split list has been read for the new Agent ID and Extension. Select the splits and log in again.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' A login to all splits still lists them by their group keys in the split list.
        If Not bSelect Then getAgentSplits(False)

        ' "I" plus the slot logs into the split, "O" plus the slot lists it logged out, "Z" marks
        ' an empty slot. In select mode only ticked splits are logged into.
        nList = 0
        For i = 0 To 7
            If strSplits(i) Is Nothing Then
                strLogin(i) = "Z"
                strSkills(i) = ""
                strPriority(i) = ""
            Else
                If Not bSelect OrElse clbSplits.GetItemChecked(nList) Then
                    strLogin(i) = "I" & i
                Else
                    strLogin(i) = "O" & i
                End If
                nList = nList + 1
            End If
        Next

        If bSelect And clbSplits.CheckedItems.Count = 0 Then
            MsgBox("Select at least one split!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        bLoginPrsd = True
        Me.Cursor = Cursors.WaitCursor
        Try
            CType(Owner, frmACDAgent).performLogin(Trim(txtDevice.Text), Trim(txtAgentID.Text), mskPassword.Text, strSplits, strLogin, bSelect, strSkills, strPriority)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub pnlPlatform_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPlatform.Paint
        e.Graphics.DrawLine(Pens.AntiqueWhite, 0, 0, pnlPlatform.Width, 0)
        e.Graphics.DrawLine(Pens.AntiqueWhite, 0, 0, 0, pnlPlatform.Height)
        e.Graphics.DrawLine(Pens.DarkGray, pnlPlatform.Width - 1, 0, pnlPlatform.Width - 1, pnlPlatform.Height)
        e.Graphics.DrawLine(Pens.DarkGray, 0, pnlPlatform.Height - 1, pnlPlatform.Width, pnlPlatform.Height - 1)
    End Sub

#Region "Form Drag Procedures"

    Private Function StoreLocation() As Boolean
        Try
            pntX = System.Windows.Forms.Control.MousePosition.X - Me.Location.X
            pntY = System.Windows.Forms.Control.MousePosition.Y - Me.Location.Y
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Function UpdateLocation(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                pntLocation = System.Windows.Forms.Control.MousePosition
                pntLocation.X = pntLocation.X - pntX
                pntLocation.Y = pntLocation.Y - pntY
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
        If blnDragging = True Then
            UpdateLocation(e)
        End If
    End Sub

#End Region

    Private Sub InitComponentText()
        Try
            Me.btnLogin.Text = "&" & objRes.LoadString(1490)        '"&Login"
            Me.btnCancel.Text = "&" & objRes.LoadString(1463)       '"&Cancel"
        Catch ex As Exception
        End Try
    End Sub

End Class
