' Supplies logging through a native library, host and IPv4 address checks, and an in-place sort of
' the shared selection index array. Log forwards to the native LogFile entry point and, on an
' access violation, starts a fresh log file with a header. ServerIPCheck returns a valid
' dotted-quad literal as is; for any other text it resolves the name through GetHostAddresses and
' re-checks the result. Both ServerIPCheck and GetHostAddresses return an empty string when no
' usable address is found. Selectionsort reorders modCommon.nSelItemIndex ascending.
Imports System
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography

Imports System.Net

Module modUtil

    ''' <summary>
    ''' These native entry points take strings through Declare's default ANSI marshalling.
    ''' </summary>
    Public Declare Sub CreateLogFile Lib "StdLogFile.dll" (ByVal strPath As String, ByVal strFile As String)
    Public Declare Sub Log1 Lib "StdLogFile.dll" Alias "LogFile" (ByVal nMaxLevel As Integer, ByVal nLevel As Integer, ByVal strType As String, ByVal strErrCode As String, ByVal strKey As String, ByVal strFileName As String, ByVal nLineNum As Integer, ByVal strFormat As String)
    Public Declare Sub HeaderLogFile Lib "StdLogFile.dll" (ByVal strFormat As String)

    ''' <summary>
    ''' Wraps the native LogFile call. If it fails with an access violation, a new timestamped log
    ''' file is started and its header written. The message that failed is not written again, and
    ''' any other exception is written to the trace listeners.
    ''' </summary>
    Sub Log(ByVal nMaxLevel As Integer, ByVal nLevel As Integer, ByVal strType As String, ByVal strErrCode As String, ByVal strKey As String, ByVal strFileName As String, ByVal nLineNum As Integer, ByVal strFormat As String)

        Try
            Log1(nMaxLevel, nLevel, strType, strErrCode, strKey, strFileName, nLineNum, strFormat)
        Catch ex As Exception
            If TypeOf ex Is AccessViolationException Then
                Dim strDate As String
                ' Date and time parts are concatenated without separators or zero padding to form
                ' the new log file name suffix.
                strDate = Now.Year & Now.Month & Now.Day & Now.Hour & Now.Minute & Now.Second & Now.Millisecond

                CreateLogFile(My.Application.Info.DirectoryPath & "\Log", "Agent" & strDate)

                HeaderLogFile("********************************************************************************")
                HeaderLogFile(My.Application.Info.Title)
                HeaderLogFile("********************************************************************************")

                Dim strMsg As String, strTime As String

                strMsg = "** Starting logging " & My.Application.Info.Title & " at "

                strTime = Now.ToLongDateString & " " & Now.ToLongTimeString

                strMsg = strMsg & strTime & " **"

                Log1(5, 1, "LOG", "", "", "", 0, strMsg)

                strMsg = "Exe Path: " & My.Application.Info.DirectoryPath

                Log1(5, 1, "LOG", "", "", "", 0, strMsg)
            Else
                System.Diagnostics.Trace.WriteLine(ex.ToString())
            End If
        End Try
    End Sub

    Function ServerIPCheck(ByVal strIP As String) As String
        Dim blnIpAddress As Boolean
        Dim arraySplit() As String
        Dim sz As String
        Dim strRet As String

        ' A True value means the text is not an accepted literal and must go to name resolution.
        blnIpAddress = False
        arraySplit = Split(strIP, ".")

        If arraySplit.Length = 4 Then
            ' The all-zero and broadcast literals are rejected outright rather than resolved.
            If strIP = "0.0.0.0" Then
                Return ""
            End If

            If strIP = "255.255.255.255" Then
                Return ""
            End If
            Dim nCount As Integer
            For nCount = 0 To arraySplit.Length - 1
                If arraySplit(nCount) Is Nothing Then
                    blnIpAddress = True
                    Exit For
                Else
                    If IsNumeric(Trim(arraySplit(nCount))) Then
                        If CInt(Trim(arraySplit(nCount))) < 0 Or CInt(Trim(arraySplit(nCount))) > 255 Then
                            blnIpAddress = True
                            Exit For
                        End If
                    Else
                        blnIpAddress = True
                        Exit For
                    End If
                End If
            Next
        Else
            ' Any text without exactly three dots, such as a host name, goes to resolution.
            blnIpAddress = True
        End If

        If blnIpAddress = True Then
            ' The result is the first resolved address, the input itself when the lookup lists
            ' nothing, or empty when the lookup throws.
            sz = GetHostAddresses(strIP)

            If Trim(sz) <> "" Then
                strIP = sz
            Else
                Return ""
            End If

            arraySplit = Split(strIP, ".")
            ' A resolved IPv6 address such as "::1" has no dots and is rejected here.
            If arraySplit.Length <> 4 Then
                Return ""
            End If

            Dim j As Integer

            For j = 0 To 3
                arraySplit = Split(strIP, ".")

                ' Parts are compared with numbers through implicit string-to-number conversion.
                If arraySplit(j) < 0 Or arraySplit(j) > 255 Then
                    Return ""
                End If
            Next
            strRet = strIP
        Else
            strRet = strIP
        End If

        Return strRet
    End Function

    Function GetHostAddresses(ByVal szAddress As String) As String
        'szAddress은 도메인이나 ip를 입력한다.

        'AddressList에서 성공적으로 가져오면 그 첫번째 값을 리턴.
        '실패하면 null string을 리턴한다. 리턴 string은 ip형식의 string이다.
        Dim szIp As String 'result
        szIp = szAddress
        ' In Visual Basic, a string compared with = Nothing is also equal when it is empty, so
        ' both return empty without a lookup.
        If szIp = Nothing Then
            Return ""
        End If

        Try
            Dim ipHostInfo() As IPAddress

            'Address 정보를 가져온다.
            ipHostInfo = Dns.GetHostAddresses(szIp)

            ' When the lookup succeeds but lists no address, the input text is returned as given.
            If ipHostInfo.Length > 0 Then
                szIp = ipHostInfo(0).ToString()
            End If
        Catch ex As Exception
            Return ""
        End Try
        Return szIp
    End Function

    ''' <summary>
    ''' Checks only for a dot anywhere in the text, so a host name such as "a.b" also returns True
    ''' and no digits are validated.
    ''' </summary>
    Public Function IsIP_format(ByVal strTmp As String) As Boolean
        Dim blnResult As Boolean = False
        If InStr(1, strTmp, ".") > 0 Then
            blnResult = True
        End If
        Return blnResult
    End Function

    ''' <summary>
    ''' Sorts modCommon.nSelItemIndex ascending in place; the local variable refers to the same
    ''' array, so the shared field is reordered. Each pass moves the smallest remaining value to
    ''' position i: {3, 1, 2} becomes {1, 3, 2} and then {1, 2, 3}. A zero-length array makes no
    ''' passes.
    ''' </summary>
    Sub Selectionsort()
        Dim min_ix As Integer, min_x As Long
        Dim c, i, Last_Index As Integer
        Dim nSelItemIndex() As Integer = modCommon.nSelItemIndex

        Dim num As Integer = LBound(nSelItemIndex)
        Last_Index = UBound(nSelItemIndex)
        For i = num To Last_Index

            ' Search for minimum element in rest of array.
            min_x = nSelItemIndex(i)
            min_ix = i
            For c = i + 1 To Last_Index

                If nSelItemIndex(c) < min_x Then
                    min_x = nSelItemIndex(c) ' Found new minimum; remember its index.
                    min_ix = c
                End If
            Next c

            ' Swap the values.
            nSelItemIndex(min_ix) = nSelItemIndex(i)
            nSelItemIndex(i) = CInt(min_x)
        Next
    End Sub

End Module
