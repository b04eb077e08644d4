' Starts the agent's main form, after an optional check in the INI file beside the executable for
' a copy of this same program that is already running. When such a copy is found, no new form is
' shown: the earlier copy's window is signalled and brought to the front, and this process then
' ends.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Diagnostics

Module ModMain
    Public Sub main()
        Dim strAppPath As String = Application.StartupPath
        Dim sSingleInstance As String = modCommon.INIRead(strAppPath & "\SmartCall.ini", "Agent", "Single Instance", "1")
        ' Only the exact text "1" turns the check on. A missing key yields the default "1", and
        ' any other value starts a new form without checking.
        If sSingleInstance = "1" Then
            Dim PreInstance As Process = checkInstance()
            If PreInstance Is Nothing Then
                Application.Run(New frmACDAgent)
            Else
                MessageBox.Show("Application is already running")
                ' Posts message &H7EB to the earlier copy's main window and then brings that
                ' window forward. Main returns without calling Application.Run, so this second
                ' process ends.
                Dim res As Integer = Win32API.PostMessage(PreInstance.MainWindowHandle, &H7EB, 0, 0)
                res = Win32API.SetForegroundWindow(PreInstance.MainWindowHandle)

            End If
        Else
            Application.Run(New frmACDAgent)
        End If
    End Sub
    Public Function checkInstance() As Process
        Dim currentPro As Process = Process.GetCurrentProcess()
        Dim processes As Process() = Process.GetProcessesByName(currentPro.ProcessName)
        For Each p As Process In processes
            ' A match needs a different process ID and the same full executable path, so a program
            ' with the same name run from another folder is not counted.
            If p.Id <> currentPro.Id AndAlso Reflection.Assembly.GetExecutingAssembly.Location = p.MainModule.FileName Then
                Return p
            End If
        Next
        Return Nothing
    End Function
End Module
