' Shows an About dialog whose labels and link are filled from resource strings through objRes when
' the form loads. The form can be dragged by pressing the left button on it or on any of its
' labels or its icon. Each MouseDown handler records where the cursor sits relative to the form's
' top-left corner, and the matching MouseMove handler moves the form so that offset stays fixed.
' Clicking the link label launches the label's own text as a process target, and the close button
' only hides the form.
Option Strict Off
Option Explicit On
Friend Class dlgAbout
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' pntX and pntY are shared by every MouseDown/MouseMove pair below, so whichever control
	''' received the press sets the offset used while dragging; pntLocation is a scratch point
	''' reused by each move handler.
	''' </summary>
	Dim pntLocation As New System.Drawing.Point
	Dim pntX As Integer
	Dim pntY As Integer
	
	
	
	Private Sub dlgAbout_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        lblAboutTitle.Text = objRes.LoadString(1452)
        lblTitle.Text = objRes.LoadString(101)
        lblDescription.Text = objRes.LoadString(201)
        lblCopy.Text = objRes.LoadString(1454)
		Label1.Text = objRes.LoadString(1455)
		' The link area is set after the text is loaded, because its length comes from the loaded
		' string; it spans the whole text, so the entire label is clickable.
		Label1.LinkArea = New System.Windows.Forms.LinkArea(0, Len(Label1.Text))
		
		' Gives the close button focus when the dialog opens.
		btnClose.Select()
	End Sub
	Private Sub dlgAbout_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
		' Both values are in screen coordinates, for example a cursor at (500,300) over a form at
		' (420,250) stores an offset of (80,50).
		pntX = MousePosition.X - Me.Location.X
		pntY = MousePosition.Y - Me.Location.Y
	End Sub
	
	Private Sub dlgAbout_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
		' Only a left-button drag moves the form; with offset (80,50) and the cursor now at
		' (520,310), the form moves to (440,260).
		If e.Button = Windows.Forms.MouseButtons.Left Then
			pntLocation = MousePosition
			pntLocation.X = pntLocation.X - pntX
			pntLocation.Y = pntLocation.Y - pntY
			Me.Location = pntLocation
		End If
	End Sub
	
	''' <summary>
	''' Same drag logic as the form's own handlers, repeated per control because each Handles clause
	''' names a single control; change all copies together.
	''' </summary>
	Private Sub lblAboutTitle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblAboutTitle.MouseDown
		pntX = MousePosition.X - Me.Location.X
		pntY = MousePosition.Y - Me.Location.Y
	End Sub
	
	Private Sub lblAboutTitle_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblAboutTitle.MouseMove
		If e.Button = Windows.Forms.MouseButtons.Left Then
			pntLocation = MousePosition
			pntLocation.X = pntLocation.X - pntX
			pntLocation.Y = pntLocation.Y - pntY
			Me.Location = pntLocation
		End If
	End Sub
	
	Private Sub lblTitle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown
		pntX = MousePosition.X - Me.Location.X
		pntY = MousePosition.Y - Me.Location.Y
	End Sub
	
	Private Sub lblTitle_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseMove
		If e.Button = Windows.Forms.MouseButtons.Left Then
			pntLocation = MousePosition
			pntLocation.X = pntLocation.X - pntX
			pntLocation.Y = pntLocation.Y - pntY
			Me.Location = pntLocation
		End If
	End Sub
	
	Private Sub lblDescription_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDescription.MouseDown
		pntX = MousePosition.X - Me.Location.X
		pntY = MousePosition.Y - Me.Location.Y
	End Sub
	
	Private Sub lblDescription_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDescription.MouseMove
		If e.Button = Windows.Forms.MouseButtons.Left Then
			pntLocation = MousePosition
			pntLocation.X = pntLocation.X - pntX
			pntLocation.Y = pntLocation.Y - pntY
			Me.Location = pntLocation
		End If
	End Sub
	
	Private Sub lblCopy_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblCopy.MouseDown
		pntX = MousePosition.X - Me.Location.X
		pntY = MousePosition.Y - Me.Location.Y
	End Sub
	
	Private Sub lblCopy_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblCopy.MouseMove
		If e.Button = Windows.Forms.MouseButtons.Left Then
			pntLocation = MousePosition
			pntLocation.X = pntLocation.X - pntX
			pntLocation.Y = pntLocation.Y - pntY
			Me.Location = pntLocation
		End If
	End Sub
	
	Private Sub picIcon_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picIcon.MouseDown
		pntX = MousePosition.X - Me.Location.X
		pntY = MousePosition.Y - Me.Location.Y
	End Sub
	
	Private Sub picIcon_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picIcon.MouseMove
		If e.Button = Windows.Forms.MouseButtons.Left Then
			pntLocation = MousePosition
			pntLocation.X = pntLocation.X - pntX
			pntLocation.Y = pntLocation.Y - pntY
			Me.Location = pntLocation
		End If
	End Sub
	
	Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
		' Hiding keeps the instance alive, so its loaded text and drag fields remain in place if
		' it is shown again.
		Me.Hide()
	End Sub
	
	Private Sub Label1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.MouseEnter
	End Sub
	
	Private Sub Label1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.MouseLeave
	End Sub
	
	Private Sub Label1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Label1.LinkClicked
		' Any exception from VisitLink, including a failed Process.Start, is replaced by a
		' resource message without the exception details.
		Try
			VisitLink()
		Catch ex As Exception
			System.Windows.Forms.MessageBox.Show(objRes.LoadString(1665))
		End Try
	End Sub
	
	Sub VisitLink()
		Dim aboutURL As String
		
		' The launch target is the label's displayed text, so the loaded resource string must
		' itself be something Process.Start can open.
		aboutURL = Me.Label1.Text
		
		' The link is marked visited before the launch, so it stays marked even when Process.Start
		' throws.
		Label1.LinkVisited = True
		
		System.Diagnostics.Process.Start(aboutURL)
		
	End Sub
End Class
