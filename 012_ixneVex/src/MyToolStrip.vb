Imports System


Public Class MyToolStrip
    Inherits ToolStrip

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Only OpenForms(0) is checked for focus. When no form is open, every message passes
        ' through.
        If Application.OpenForms.Count > 0 AndAlso Not Application.OpenForms(0).ContainsFocus AndAlso m.Msg = &H200 Then
            Return 'This will ignore the MouseMove message while the form has no focus
        End If

        MyBase.WndProc(m)
    End Sub
End Class
