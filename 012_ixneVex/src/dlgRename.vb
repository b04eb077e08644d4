''' <summary>
''' Borderless, fixed-size dialog that renames one wallboard statistic's short name, both on the
''' wallboard label and in the owning agent form's statistics list.
''' </summary>
Public Class dlgRename
    ''' <summary>
    ''' pntLocation is scratch space for the new form position; pntX and pntY hold the
    ''' cursor-to-form offset taken when a drag starts.
    ''' </summary>
    Private pntLocation As New Point
    Private pntX, pntY As Integer
    Private blnDragging As Boolean
    ''' <summary>
    ''' strOld is the short name as it stood when the dialog loaded, compared on save to detect a
    ''' change.
    ''' </summary>
    Private strOld As String
    ''' <summary>
    ''' intID is set only by the constructor and picks the wallboard panel and label to edit.
    ''' </summary>
    Private intID As Integer

    'Set Short Name
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' OK is returned whether or not the name changed.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' An unchanged name skips both the label and the list update.
        If Not strOld = txtName.Text Then
            ' Owner must be a frmWallboard holding a panel and label named from intID, e.g. intID
            ' 3 gives "pnlStat3" and "lblStat3". The label is updated before the statistics list.
            CType(Me.Owner, frmWallboard).pnlWallboard.Controls("pnlStat" & intID).Controls("lblStat" & intID).Text = txtName.Text
            ' 20090317 CTI-2#: Modify Default Stat screen Short name default values should replicate to every short name.
            Dim i As Integer
            ' Only the first statistic whose ShortName equals the old name is renamed, because of
            ' Exit For. Others sharing that name keep it, and if none matches only the wallboard
            ' label changes. The match is by name, not by intID.
            For i = 0 To CType(CType(Me.Owner, frmWallboard).Owner, frmACDAgent).sttStatistics.Length - 1
                If strOld = CType(CType(Me.Owner, frmWallboard).Owner, frmACDAgent).sttStatistics(i).ShortName Then
                    CType(CType(Me.Owner, frmWallboard).Owner, frmACDAgent).sttStatistics(i).ShortName = txtName.Text
                    Exit For
                End If
            Next
            ' UP TO HERE
        End If
        Me.Close()
    End Sub

    Private Sub pnlPlatform_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPlatform.Paint
        '==========================================================================================
        'The paint event of the rectangle.  This is necessary to embed the line properly.
        '
        'Modification history:
        '
        ' Date      Reason
        ' 02/17/09  set borders in the set short name dialog
        '==========================================================================================
        e.Graphics.DrawLine(Pens.AntiqueWhite, 0, 0, pnlPlatform.Width, 0) 'Top Line
        e.Graphics.DrawLine(Pens.AntiqueWhite, 0, 0, 0, pnlPlatform.Height) 'Left Line
        ' The right and bottom lines sit at Width - 1 and Height - 1 because the last visible
        ' pixel is one less than the size.
        e.Graphics.DrawLine(Pens.DarkGray, pnlPlatform.Width - 1, 0, pnlPlatform.Width - 1, pnlPlatform.Height) 'Right Line
        e.Graphics.DrawLine(Pens.DarkGray, 0, pnlPlatform.Height - 1, pnlPlatform.Width, pnlPlatform.Height - 1) 'Bottom Line
    End Sub

    ''' <summary>
    ''' Only hides the form and writes nothing, so a rename happens solely through Save, which Enter
    ''' also triggers as the AcceptButton.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' intName is the statistic ID used to build control names in Load and Save, so it must be set
    ''' here before Load runs. The title text from resource 1497 replaces the designer text.
    ''' </summary>
    Public Sub New(ByVal intName As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lblTitle.Text = objRes.LoadString(1497)
        ' Reparented so the transparent label shows the title bar image behind it. Its location
        ' stays (15, 1) on screen because picTitleBar sits at (0, 0).
        lblTitle.Parent = picTitleBar

        intID = intName

    End Sub

    Private Sub dlgRename_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Load needs Owner set to a frmWallboard whose own Owner is a frmACDAgent, so the dialog
        ' must be shown with that owner. strOld, read here, is both the change test and the key
        ' for finding the statistic on save.
        strOld = CType(Me.Owner, frmWallboard).pnlWallboard.Controls("pnlStat" & intID).Controls("lblStat" & intID).Text
        Dim i As Integer
        ' The group box caption takes the Label of the first statistic with this short name; with
        ' no match it keeps its designer text.
        For i = 0 To CType(CType(Me.Owner, frmWallboard).Owner, frmACDAgent).sttStatistics.Length - 1
            If strOld = CType(CType(Me.Owner, frmWallboard).Owner, frmACDAgent).sttStatistics(i).ShortName Then
                GroupBox1.Text = CType(CType(Me.Owner, frmWallboard).Owner, frmACDAgent).sttStatistics(i).Label
                Exit For
            End If
        Next
        txtName.Text = strOld
    End Sub
    ''' <summary>
    ''' Stores the cursor's offset from the form's top-left corner, both in screen coordinates, e.g.
    ''' cursor (500, 300) and form (420, 280) give (80, 20). Callers ignore the Boolean result.
    ''' </summary>
    Private Function StoreLocation() As Boolean
        '==========================================================================================
        'Process Name:      StoreLocation
        'Return Value:      Boolean
        'Parameter List:    none
        'Process Purpose:   store the current location of a moving control
        'Process Input:     none
        'Process Returns:   true/false
        '
        'Processing Logic:  stores the current location of the mouse.
        '
        'Global Variables (Read only): none
        '
        'Global Variables (with changed variable values): none
        '
        'Modification history:
        '
        ' Date      Reason
        ' 01/23/09  Move methods to dialog classes
        '==========================================================================================
        Try
            pntX = MousePosition.X - Me.Location.X
            pntY = MousePosition.Y - Me.Location.Y
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Moves the form so that the stored offset is kept: cursor (530, 310) with offset (80, 20)
    ''' puts the form at (450, 290). Moves with any button other than left are ignored.
    ''' </summary>
    Private Function UpdateLocation(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        '==========================================================================================
        'Process Name:      UpdateLocation
        'Return Value:      Boolean
        'Parameter List:    none
        'Process Purpose:   records a dragging control's location.
        'Process Input:     none
        'Process Returns:   true/false
        '
        'Processing Logic:  based on mouse movement, new locations are computed
        '
        'Global Variables (Read only): none
        '
        'Global Variables (with changed variable values): none
        '
        'Modification history:
        '
        ' Date      Reason
        ' 01/23/09  Move methods to dialog classes
        '==========================================================================================
        Try
            If e.Button = MouseButtons.Left Then
                pntLocation = MousePosition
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
    ''' The title bar, title label and system icon share one flag and one offset, so a drag may
    ''' start on any of them; each clears the flag on its own MouseUp.
    ''' </summary>
    Private Sub picTitleBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseDown
        '==========================================================================================
        'Process Name:      picTitleBar_MouseDown
        'Return Value:      none
        'Parameter List:    e - mouse event arguemnt
        'Process Purpose:   setup to move the form on the screen
        'Process Input:     none
        'Process Returns:   none
        '
        'Processing Logic:  store current location and record movement
        '
        'Global Variables (Read only): none
        '
        'Global Variables (with changed variable values): none
        '
        'Modification history:
        '
        ' Date      Reason
        ' 01/23/09  Move methods to dialog classes
        '==========================================================================================
        Try
            Call StoreLocation()
            blnDragging = True
        Catch Exc As Exception
            MessageBox.Show(objRes.LoadString(1668) & Exc.Message.ToString() & vbCrLf & objRes.LoadString(1669) & Exc.InnerException.ToString)
        End Try
    End Sub
    Private Sub picTitleBar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseUp
        '==========================================================================================
        'Process Name:      picTitleBar_MouseUp
        'Return Value:      none
        'Parameter List:    e - mouse event argument
        'Process Purpose:   stop moving the form on the screen
        'Process Input:     none
        'Process Returns:   none
        '
        'Processing Logic:  stop recording mouse movement
        '
        'Global Variables (Read only): none
        '
        'Global Variables (with changed variable values): none
        '
        'Modification history:
        '
        ' Date      Reason
        ' 01/23/09  Move methods to dialog classes
        '==========================================================================================
        blnDragging = False
    End Sub
    Private Sub picTitleBar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseMove
        '==========================================================================================
        'Process Name:      picTitleBar_MouseMove
        'Return Value:      none
        'Parameter List:    e - mouse event argument
        'Process Purpose:   record the movement of the teim on the screen
        'Process Input:     none
        'Process Returns:   none
        '
        'Processing Logic:  while the title bar is being moved, record all new locations
        '
        'Global Variables (Read only): none
        '
        'Global Variables (with changed variable values): none
        '
        'Modification history:
        '
        ' Date      Reason
        ' 01/23/09  Move methods to dialog classes
        '==========================================================================================
        Try
            If blnDragging Then
                Call UpdateLocation(e)
            End If
        Catch Exc As Exception
            MessageBox.Show(objRes.LoadString(1668) & Exc.Message.ToString() & vbCrLf & objRes.LoadString(1669) & Exc.InnerException.ToString)
        End Try
    End Sub
    Private Sub lblTitle_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown
        '==========================================================================================
        'Process Name:      lblTitle_MouseDown
        'Return Value:      none
        'Parameter List:    e - mouse event argument
        'Process Purpose:   initialize the movement of the form
        'Process Input:     none
        'Process Returns:   none
        '
        'Processing Logic:  store current location and record mouse events
        '
        'Global Variables (Read only): none
        '
        'Global Variables (with changed variable values): none
        '
        'Modification history:
        '
        ' Date      Reason
        ' 01/23/09  Move methods to dialog classes
        '==========================================================================================
        Try
            Call StoreLocation()
            blnDragging = True
        Catch Exc As Exception
            MessageBox.Show(objRes.LoadString(1668) & Exc.Message.ToString() & vbCrLf & objRes.LoadString(1669) & Exc.InnerException.ToString)
        End Try
    End Sub
    Private Sub lblTitle_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseUp
        '==========================================================================================
        'Process Name:      lblTitle_MouseUp
        'Return Value:      none
        'Parameter List:    e - mouse event argument
        'Process Purpose:   stop updating the location of the form
        'Process Input:     none
        'Process Returns:   none
        '
        'Processing Logic:  stop mouse activity recording
        '
        'Global Variables (Read only): none
        '
        'Global Variables (with changed variable values): none
        '
        'Modification history:
        '
        ' Date      Reason
        ' 01/23/09  Move methods to dialog classes
        '==========================================================================================
        blnDragging = False
    End Sub
    Private Sub lblTitle_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseMove
        '==========================================================================================
        'Process Name:      lblTitle_MouseMove
        'Return Value:      none
        'Parameter List:    e - mouse event argument
        'Process Purpose:   record the move of the form
        'Process Input:     none
        'Process Returns:   none
        '
        'Processing Logic:  if the label is being dragged, record the movement
        '
        'Global Variables (Read only): none
        '
        'Global Variables (with changed variable values): none
        '
        'Modification history:
        '
        ' Date      Reason
        ' 01/23/09  Move methods to dialog classes
        '==========================================================================================
        Try
            If blnDragging Then
                Call UpdateLocation(e)
            End If
        Catch Exc As Exception
            MessageBox.Show(objRes.LoadString(1668) & Exc.Message.ToString() & vbCrLf & objRes.LoadString(1669) & Exc.InnerException.ToString)
        End Try
    End Sub
    Private Sub btnSystem_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnSystem.MouseDown
        '==========================================================================================
        'Process Name: btnSystem_MouseDown
        'Return Value: none
        'Parameter List: sender - object issuing the event
        '                e - mouse event argument
        'Process Purpose: initializes the movement of the form
        'Process Input: none
        'Process Returns: none
        '
        'Processing Logic: stores the current location and initiates dragging
        '
        'Global Variables (Read only): none
        '
        'Global Variables (with changed variable values): none
        '
        'Modification history:
        '
        ' Date      Reason
        ' 05/14/08  add error handling
        '==========================================================================================

        Try
            Call StoreLocation()
            blnDragging = True
        Catch Exc As Exception
            MessageBox.Show(objRes.LoadString(1668) & Exc.Message.ToString() & vbCrLf & objRes.LoadString(1669) & Exc.InnerException.ToString)
        End Try
    End Sub
    Private Sub btnSystem_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnSystem.MouseUp
        '==========================================================================================
        'Process Name: btnSystem_MouseUp
        'Return Value: none
        'Parameter List: sender - object issuing the event
        '                e - mouse event argument
        'Process Purpose: stops the movement of the form
        'Process Input: none
        'Process Returns: none
        '
        'Processing Logic: stops dragging
        '
        'Global Variables (Read only): none
        '
        'Global Variables (with changed variable values): none
        '
        'Modification history:
        '
        ' Date      Reason
        ' 04/17/09  updated for wallboard stats
        '==========================================================================================
        blnDragging = False
    End Sub
    Private Sub btnSystem_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnSystem.MouseMove
        '==========================================================================================
        'Process Name: btnSystem_MouseMove
        'Return Value: none
        'Parameter List: sender - object issuing the event
        '                e - mouse event argument
        'Process Purpose: records where the form should go
        'Process Input: none
        'Process Returns: none
        '
        'Processing Logic: calculates a new location based on mouse movement
        '
        'Global Variables (Read only): none
        '
        'Global Variables (with changed variable values): none
        '
        'Modification history:
        '
        ' Date      Reason
        ' 05/14/08  Add error handling
        '==========================================================================================
        Try
            If blnDragging Then
                Call UpdateLocation(e)
            End If
        Catch Exc As Exception
            MessageBox.Show(objRes.LoadString(1668) & Exc.Message.ToString() & vbCrLf & objRes.LoadString(1669) & Exc.InnerException.ToString)
        End Try
    End Sub
End Class
