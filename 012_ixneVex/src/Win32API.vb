Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

''' <summary>
''' The window calls the program makes through user32: posting a message to a window, bringing a
''' window to the front, and changing a window's style bits.
''' </summary>
Public Class Win32API
    Public Const SWP_NOSIZE As Integer = &H1
    Public Const SWP_NOMOVE As Integer = &H2
    Public Const SWP_NOZORDER As Integer = &H4
    Public Const SWP_NOACTIVATE As Integer = &H10

    Public Declare Function PostMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Public Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As IntPtr) As Integer
    Public Declare Function GetWindowLong Lib "user32" (ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
    Public Declare Function SetWindowLong Lib "user32" (ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    Public Declare Function SetWindowPos Lib "user32" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Integer

    ''' <summary>
    ''' Takes the bits of dwRemove out of the window long at nIndex (-16 is the style, -20 the
    ''' extended style) and puts the bits of dwAdd in. Returns False when nothing changed. With
    ''' nFlags other than 0 the frame is redrawn through SetWindowPos with those flags added.
    ''' </summary>
    Public Shared Function ModifyStyle(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwRemove As Integer, ByVal dwAdd As Integer, ByVal nFlags As Integer) As Boolean
        Dim dwStyle As Integer = GetWindowLong(hWnd, nIndex)
        Dim dwNewStyle As Integer = (dwStyle And Not dwRemove) Or dwAdd
        If dwStyle = dwNewStyle Then Return False

        SetWindowLong(hWnd, nIndex, dwNewStyle)
        If nFlags <> 0 Then
            SetWindowPos(hWnd, IntPtr.Zero, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE Or SWP_NOZORDER Or SWP_NOACTIVATE Or nFlags)
        End If
        Return True
    End Function
End Class
