''' <summary>
''' A dialog that renames one stat on its owning wallboard form, both the label shown there and the
''' matching entry in that form's owner's stat array. Load reads the current label text, uses it to
''' find the stat whose ShortName matches to caption the group box, and pre-fills the text box. Save
''' writes the edited text back to the label and to that stat entry, then closes. The title bar, its
''' label and the system button share one drag state, so pressing any of them lets the user move the
''' window. Owner must be a frmAgtWallboard whose own Owner is a frmACDAgent, or the casts fail.
''' </summary>
Public Class dlgAgtRename
#Region " Windows Form Designer generated code "

    Public Sub New(ByVal intName As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Makes the label a child of the title bar picture so it is drawn and positioned inside
        ' it.
        lblTitle.Parent = picTitleBar

        ' Selects which controls this dialog edits: an ID of 3 targets "pnlStat3" and, inside it,
        ' "lblStat3".
        intID = intName

    End Sub
#End Region
#Region " Variables "
    Private pntLocation As New Point
    Private pntX As Integer
    Private pntY As Integer
    Private blnDragging As Boolean
    ''' <summary>
    ''' Label text captured at load; it is used both to detect an edit and as the key for finding
    ''' the stat entry to rename.
    ''' </summary>
    Private strOld As String
    Private intID As Integer
#End Region

    Private Sub dlgAgtRename_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The string indexer of a control collection returns Nothing for an unknown name, so a
        ' missing panel or label raises an exception here.
        strOld = CType(Owner, frmAgtWallboard).pnlWallboard.Controls("pnlStat" & intID).Controls("lblStat" & intID).Text

        ' Stats are matched on ShortName against the label text; if none matches, GroupBox1 keeps
        ' its designer caption.
        For intCounter As Integer = 0 To CType(CType(Owner, frmAgtWallboard).Owner, frmACDAgent).sttAgtStats.Length - 1
            If strOld = CType(CType(Owner, frmAgtWallboard).Owner, frmACDAgent).sttAgtStats(intCounter).ShortName Then
                GroupBox1.Text = CType(CType(Owner, frmAgtWallboard).Owner, frmACDAgent).sttAgtStats(intCounter).Label
                Exit For
            End If
        Next

        txtName.Text = strOld

    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

        ' The owner sees OK even when the text was left unchanged.
        DialogResult = DialogResult.OK
        If strOld <> txtName.Text Then
            CType(Owner, frmAgtWallboard).pnlWallboard.Controls("pnlStat" & intID).Controls("lblStat" & intID).Text = txtName.Text

            ' Only the first entry whose ShortName equals the old text is renamed; if none
            ' matches, only the on-screen label changes.
            For intCounter As Integer = 0 To CType(CType(Owner, frmAgtWallboard).Owner, frmACDAgent).sttAgtStats.Length - 1
                If strOld = CType(CType(Owner, frmAgtWallboard).Owner, frmACDAgent).sttAgtStats(intCounter).ShortName Then
                    CType(CType(Owner, frmAgtWallboard).Owner, frmACDAgent).sttAgtStats(intCounter).ShortName = txtName.Text
                    Exit For
                End If
            Next
        End If

        Me.Close()

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Hides instead of closing and leaves DialogResult unset by this handler.
        Me.Hide()
    End Sub

#Region " Common ToolBox Functions "
    Private Function StoreLocation() As Boolean
        Try
            ' Records the cursor's offset from the form's top-left: a cursor at (300,200) over a
            ' form at (250,180) gives offsets of 50 and 20.
            pntX = MousePosition.X - Me.Location.X : pntY = MousePosition.Y - Me.Location.Y
            Return True
        Catch
            Return False
        End Try
    End Function
    Private Function UpdateLocation(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Try
            ' Only a left-button drag moves the form; other buttons still return True.
            If e.Button = MouseButtons.Left Then
                pntLocation = MousePosition
                ' Subtracting the stored offsets keeps the grabbed point under the cursor: with
                ' offsets 50 and 20, a cursor at (400,260) places the form at (350,240).
                pntLocation.X = pntLocation.X - pntX : pntLocation.Y = pntLocation.Y - pntY
                Me.Location = pntLocation
            End If
            Return True
        Catch
            Return False
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Each of the three grab surfaces sets the shared flag on mouse down and clears it on mouse
    ''' up, so a move handler only relocates the form between those two events.
    ''' </summary>
    Private Sub picTitleBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseDown
        Try
            StoreLocation()
            blnDragging = True
        Catch Excep As Exception
            MessageBox.Show(CType(objRes.LoadString(1668) & Excep.Message.ToString() & ControlChars.NewLine & objRes.LoadString(1669) & Excep.InnerException.ToString(), String))
        End Try
    End Sub
    Private Sub picTitleBar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseUp
        blnDragging = False
    End Sub
    ''' <summary>
    ''' UpdateLocation catches its own errors and returns False, so this handler's catch only sees
    ''' failures raised outside that call.
    ''' </summary>
    Private Sub picTitleBar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseMove
        Try
            If blnDragging Then
                UpdateLocation(e)
            End If
        Catch Excep As Exception
            MessageBox.Show(CType(objRes.LoadString(1668) & Excep.Message.ToString() & ControlChars.NewLine & objRes.LoadString(1669) & Excep.InnerException.ToString(), String))
        End Try
    End Sub

    Private Sub lblTitle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown
        Try
            StoreLocation()
            blnDragging = True
        Catch Excep As Exception
            MessageBox.Show(CType(objRes.LoadString(1668) & Excep.Message.ToString() & ControlChars.NewLine & objRes.LoadString(1669) & Excep.InnerException.ToString(), String))
        End Try
    End Sub
    Private Sub lblTitle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseUp
        blnDragging = False
    End Sub
    Private Sub lblTitle_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseMove
        Try
            If blnDragging Then
                UpdateLocation(e)
            End If
        Catch Excep As Exception
            MessageBox.Show(CType(objRes.LoadString(1668) & Excep.Message.ToString() & ControlChars.NewLine & objRes.LoadString(1669) & Excep.InnerException.ToString(), String))
        End Try
    End Sub

    Private Sub btnSystem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseDown
        Try
            StoreLocation()
            blnDragging = True
        Catch Excep As Exception
            MessageBox.Show(CType(objRes.LoadString(1668) & Excep.Message.ToString() & ControlChars.NewLine & objRes.LoadString(1669) & Excep.InnerException.ToString(), String))
        End Try
    End Sub
    Private Sub btnSystem_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseUp
        blnDragging = False
    End Sub
    Private Sub btnSystem_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseMove
        Try
            If blnDragging Then
                UpdateLocation(e)
            End If
        Catch Excep As Exception
            MessageBox.Show(CType(objRes.LoadString(1668) & Excep.Message.ToString() & ControlChars.NewLine & objRes.LoadString(1669) & Excep.InnerException.ToString(), String))
        End Try
    End Sub

End Class
