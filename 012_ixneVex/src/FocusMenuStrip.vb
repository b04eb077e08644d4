Imports System.Windows.Forms

Public Class FocusMenuStrip
  Inherits MenuStrip
  Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
    ' With no open forms, or no form hosting the strip, every message passes through.
    Dim hostForm As Form = Me.FindForm()
    If Application.OpenForms.Count > 0 AndAlso hostForm IsNot Nothing AndAlso Not hostForm.ContainsFocus Then
      Select Case m.Msg
        Case &H200 ' WM_MOUSEMOVE
          ' Swallowed so hovering never highlights items while the form lacks focus.
          Exit Select
        Case &H201 ' WM_LBUTTONDOWN
          ' Mono's strip clicks the item the last mouse move found, so the click's point is
          ' moved to first.
          MyBase.WndProc(Message.Create(m.HWnd, &H200, IntPtr.Zero, m.LParam))
          MyBase.WndProc(m)
        Case Else
          MyBase.WndProc(m)
      End Select
    Else
      MyBase.WndProc(m)
    End If
  End Sub
End Class
