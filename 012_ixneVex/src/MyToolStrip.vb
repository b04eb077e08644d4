Imports System


Public Class MyToolStrip
    Inherits ToolStrip

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Only the form that hosts this strip is checked for focus. When there is no host form,
        ' every message passes through.
        Dim hostForm As Form = Me.FindForm()
        If hostForm IsNot Nothing AndAlso Not hostForm.ContainsFocus AndAlso m.Msg = &H200 Then
            Return 'This will ignore the MouseMove message while the form has no focus
        End If
        ' Mono's strip clicks the item the last mouse move found, so a click while the form has
        ' no focus moves to its point first.
        If hostForm IsNot Nothing AndAlso Not hostForm.ContainsFocus AndAlso m.Msg = &H201 Then
            MyBase.WndProc(Message.Create(m.HWnd, &H200, IntPtr.Zero, m.LParam))
        End If

        MyBase.WndProc(m)
    End Sub
End Class
