Option Strict Off
Option Explicit On
''' <summary>
''' A dialog that collects an old, new and confirming password, checks them, and submits the change
''' through the owner form's AxSCall1 control. Every path casts Owner to frmACDAgent, so the dialog
''' must be shown with such an owner. Message boxes become system-modal whenever the owner reports
''' IsPopVisible. The window is dragged by its title area: MouseDown on picTitleBar, lblTitle or
''' btnSystem records the cursor offset and sets blnDragging, MouseMove moves the form while that
''' flag is set, and MouseUp clears it.
''' </summary>
Public Class dlgPassword
    ''' <summary>
    ''' Scratch point reused by UpdateLocation to build each new form position.
    ''' </summary>
    Private pntLocation As New Point

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim lRetval As Long
        DialogResult = Windows.Forms.DialogResult.OK
        ' Or evaluates all three tests, so any one empty field stops the save before anything is
        ' sent, and Exit Sub leaves the dialog open for correction.
        If mskOld.Text = "" Or mskNew.Text = "" Or mskConfirm.Text = "" Then
            If Not CType(Owner, frmACDAgent).IsPopVisible Then
                MsgBox(modCommon.objRes.LoadString(1686), MsgBoxStyle.Exclamation)
            Else
                MsgBox(modCommon.objRes.LoadString(1686), MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
            End If
            Exit Sub
        ElseIf mskNew.Text <> mskConfirm.Text Then
            If Not CType(Owner, frmACDAgent).IsPopVisible Then
                MsgBox(modCommon.objRes.LoadString(1687), MsgBoxStyle.Exclamation)
            Else
                MsgBox(modCommon.objRes.LoadString(1687), MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
            End If
            ' The mismatch is logged only when the owner's nLogLevel is above zero.
            If CType(Owner, frmACDAgent).nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "", "dlgPassword::btnSave_Click", 0, modCommon.objRes.LoadString(1687))
            End If
            Exit Sub
        End If

        ' The trimmed old password is checked against a fixed literal. On a match, a fixed string
        ' is assigned instead of the EnCrypt result. Otherwise EnCrypt output is sent.
        If Trim(mskOld.Text) = "4321" Then
            CType(Owner, frmACDAgent).AxSCall1.AgentCurrentPasswd = "NDMyMQ=="
        Else
            CType(Owner, frmACDAgent).AxSCall1.AgentCurrentPasswd = EnCrypt(Trim(mskOld.Text))
        End If

        ' The new password follows the same rule as the old one above.
        If Trim(mskNew.Text) = "4321" Then
            CType(Owner, frmACDAgent).AxSCall1.AgentNewPasswd = "NDMyMQ=="
        Else
            CType(Owner, frmACDAgent).AxSCall1.AgentNewPasswd = EnCrypt(Trim(mskNew.Text))
        End If

        ' Both password properties must be set before this call, because it submits them.
        ' LastReturnValue is read straight afterward so that it reflects this call.
        CType(Owner, frmACDAgent).AxSCall1.CtiUpdateAgentInfo(1)
        lRetval = CType(Owner, frmACDAgent).AxSCall1.LastReturnValue()
        ' Called whatever the outcome, with its own flag set, before the result is examined.
        CType(Owner, frmACDAgent).ShowLastErrorMsg("CtiUpdateAgentInfo", "", False, False, True, True, False)
        ' Zero is treated as success: the user is told and the dialog closes. Any other value
        ' leaves the dialog open so the user can retry.
        If lRetval = 0 Then
            If Not CType(Owner, frmACDAgent).IsPopVisible Then
                MsgBox(modCommon.objRes.LoadString(1688), MsgBoxStyle.Information)
            Else
                MsgBox(modCommon.objRes.LoadString(1688), MsgBoxStyle.Information + MsgBoxStyle.SystemModal)
            End If
            Me.Close()
        Else
            ' On failure the error is shown again under a different caption and flag set, and then
            ' logged if logging is enabled.
            CType(Owner, frmACDAgent).ShowLastErrorMsg("Change Password", "", True, True, True, True, False)
            If CType(Owner, frmACDAgent).nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "", "dlgPassword::btnSave+Click", 0, modCommon.objRes.LoadString(1689))
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Sets Cancel explicitly so the caller can tell an abandoned change from a saved one.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws a raised edge: light lines on the top and left, dark lines on the bottom and right.
    ''' The dark lines sit at Width-1 and Height-1 so they stay inside the panel.
    ''' </summary>
    Private Sub pnlPlatform_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPlatform.Paint
        e.Graphics.DrawLine(Pens.AntiqueWhite, 0, 0, pnlPlatform.Width, 0)
        e.Graphics.DrawLine(Pens.AntiqueWhite, 0, 0, 0, pnlPlatform.Height)
        e.Graphics.DrawLine(Pens.DarkGray, pnlPlatform.Width - 1, 0, pnlPlatform.Width - 1, pnlPlatform.Height)
        e.Graphics.DrawLine(Pens.DarkGray, 0, pnlPlatform.Height - 1, pnlPlatform.Width, pnlPlatform.Height - 1)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Hides rather than closes, so the form instance and its field contents remain.
        Me.Hide()
    End Sub

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Must follow InitializeComponent, because it writes to controls created there.
        InitCOmponentText()
        ' Reparenting puts the label on the title picture so it is drawn over it and moves with
        ' it.
        Me.lblTitle.Parent = picTitleBar
    End Sub

    ''' <summary>
    ''' Records the cursor's offset from the form's top-left corner in screen coordinates. For
    ''' example, a cursor at (300,200) with the form at (250,180) gives pntX=50 and pntY=20.
    ''' </summary>
    Private Function StoreLocation() As Boolean
        Try
            pntX = System.Windows.Forms.Control.MousePosition.X - Me.Location.X
            pntY = System.Windows.Forms.Control.MousePosition.Y - Me.Location.Y
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Subtracts the stored offset so the grabbed point stays under the cursor. With the offset
    ''' (50,20), moving the cursor to (400,260) places the form at (350,240). Only left-button drags
    ''' move the form.
    ''' </summary>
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

    ''' <summary>
    ''' Offsets written by StoreLocation and read by UpdateLocation. They are valid only after a
    ''' MouseDown.
    ''' </summary>
    Private pntX As Integer
    Private pntY As Integer
    ''' <summary>
    ''' Shared by all three title-area controls, so a drag started on one of them follows only that
    ''' control's MouseMove events.
    ''' </summary>
    Private blnDragging As Boolean
    Private Sub picTitleBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseDown
        Try
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub picTitleBar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseUp
        blnDragging = False
    End Sub

    Private Sub picTitleBar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseMove
        Try
            If blnDragging = True Then
                UpdateLocation(e)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub lblTitle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown
        Try
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub lblTitle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseUp
        blnDragging = False
    End Sub

    Private Sub lblTitle_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseMove
        Try
            If blnDragging = True Then
                UpdateLocation(e)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub
 
    Private Sub btnSystem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseDown
        Try
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub btnSystem_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseUp
        blnDragging = False
    End Sub

    Private Sub btnSystem_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseMove
        Try
            If blnDragging = True Then
                UpdateLocation(e)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Any exception is swallowed. A failing resource lookup therefore leaves that caption and
    ''' every later one at their designer values. The "&amp;" prefix makes the first letter of each
    ''' button caption an Alt access key.
    ''' </summary>
    Private Sub InitCOmponentText()
        Try
            'Define component text
            Me.lblTitle.Text = objRes.LoadString(1493)          '"Change Login Password"
            Me.GroupBox1.Text = objRes.LoadString(1494)         '"Password Setup"
            Me.Label2.Text = objRes.LoadString(1410) & ":"     '"Old Password:"
            Me.Label3.Text = objRes.LoadString(1495) & ":"     '"New Password:"
            Me.Label1.Text = objRes.LoadString(1496) & ":"     '"Confirm Password:"
            Me.btnSave.Text = "&" & objRes.LoadString(1464)     '"&Save"
            Me.btnCancel.Text = "&" & objRes.LoadString(1463)     '"&Cancel"
        Catch ex As Exception
        End Try
    End Sub

End Class
