''' <summary>
''' Shows a window titled with the application's title and closes itself either when Timer1 fires or
''' when Button1 is pressed. On either path, if the window has an owner, it first tells the owning
''' frmACDAgent that the consult failed.
''' </summary>
Public Class frmSplash

    Private Sub frmSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
        Dim STitle As String
        STitle = My.Application.Info.Title
        SetWindowText(Me.Handle, STitle)
    End Sub

    Private Declare Function SetWindowText Lib "user32" Alias "SetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String) As Integer
    ''' <summary>
    ''' The first tick ends the window. The owner must be a frmACDAgent, or the CType cast fails.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Me.Owner IsNot Nothing Then
            CType(Me.Owner, frmACDAgent).ConsultFailed()
        End If
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Stopping the timer before closing keeps a pending tick from calling ConsultFailed a
        ' second time.
        Timer1.Enabled = False
        If Me.Owner IsNot Nothing Then
            CType(Me.Owner, frmACDAgent).ConsultFailed()
        End If
        Me.Close()
    End Sub
End Class
