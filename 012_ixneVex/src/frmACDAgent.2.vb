' Sets up and tears down the main agent window. On load it creates the TAPI line, points the CTI
' control at its config file and reads registry settings. It can take login values from exactly
' five command-line arguments, then opens a timestamped log, loads the COM language resource, and
' loads hotkeys, stats and caller data, in that order. Shared fields hold dialog references and
' remembered window positions across instances. bRegRead and bLogCreated link Load to FormClosing.
' Both exit paths log the agent out of each logged-in split, or out of the CTI link as a whole,
' before hiding the tray icon and exiting.
Option Strict Off

Imports System.IO
Imports AxSCALLLib.AxSCall
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports SystemPath = System.IO.Path
Imports System.Xml
Imports System.Threading
Imports System.Data.SqlClient

Partial Friend Class frmACDAgent
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuAgtStat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem32 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCallerInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CallerInformationPopupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblStatusVIP As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents AxSCall1 As AxSCALLLib.AxSCall
    Friend WithEvents ConsultFailTimer As System.Windows.Forms.Timer

    Private pntLocation As Point = New Point
    Friend blnInCall As Boolean = False

    Dim bFlag As Boolean = False
    Friend bBreak As Boolean = False
    Friend bXfer As Boolean = False
    Friend bConf As Boolean = False
    Dim bLog1 As Boolean = False
    Dim bExWrap As Boolean = False
    Friend bMultiGrp As Boolean = False
    Friend bEnbCompCancel As Boolean = False
    Dim bAgtIDReadOnly As Boolean = False
    Dim bAgtDevReadOnly As Boolean = False
    Dim bUseCallRecorder As Boolean = False
    Dim bAutoWrapUp As Boolean = False


    Private bBtnLogoutPrsd As Boolean = False
    Private bHoldPrsd As Boolean = False
    Private bDisconnectPrsd As Boolean = False
    Private bAnswerPrsd As Boolean = False
    Private bConfPrsd As Boolean = False
    Private bXferPrsd As Boolean = False
    Private bCallrecPrsd As Boolean = False


    Friend bIn As Boolean = False
    Private bMax As Boolean = False
    Friend bAgtStatFlag As Boolean = True
    Friend bSplitStatFlag As Boolean = True
    ''' <summary>
    ''' Set only after getRegistrySettings succeeds in Load; FormClosing writes settings back
    ''' through setRegSettings only when this is True, so a failed read never overwrites the
    ''' registry.
    ''' </summary>
    Dim bRegRead As Boolean = False


    Private bInSockCLosed As Boolean = False
    Private intRetry As Integer = 0
    Friend strAgtIDchg As String = Nothing
    Private bDND As Boolean = False
    Private bUserDND As Boolean = False

    Private bCOnsulted As Boolean = False
    Private bConsultfailed As Boolean = False
    Private bCallerDataLoaded As Boolean = False
    ''' <summary>
    ''' Set at the end of Load on every path, including failure paths that called Application.Exit;
    ''' FormClosing writes its closing log line only when this is True and nLogLevel is above zero.
    ''' </summary>
    Dim bLogCreated As Boolean = False
    Friend strLanguage As String = "English"
    Friend blnScreenPop As Boolean = True
    Friend blnBringToFore As Boolean = True
    Friend blnPlaySound As Boolean = True
    Friend blnScreenPopTop As Boolean = False
    Friend bCIM As Boolean = False
    ''' <summary>
    ''' Every log call shown is guarded by nLogLevel &gt; 0, so a value of 0 also skips creating the
    ''' log folder and log file during Load.
    ''' </summary>
    Friend nLogLevel As Integer = 1
    Dim strFolder As String = "C:\temp"
    Friend strRing As String = ""
    Friend intDefaultBreak As Integer = 0
    ''' <summary>
    ''' Built once from the embedded Ring resource when the form instance is created.
    ''' </summary>
    Dim sndRinger As New Media.SoundPlayer(My.Resources.Ring)
    Friend dlgOpt As dlgOptions = Nothing
    ''' <summary>
    ''' Pairs a split string with an agent status string; both are set only through the constructor.
    ''' </summary>
    Class strSplitStructure
        Public strSplits As String
        Public strAgtStatus As String

        Public Sub New(ByVal xviSplit As String, ByVal xviAgtStatus As String)
            strSplits = xviSplit
            strAgtStatus = xviAgtStatus
        End Sub
    End Class
    ''' <summary>
    ''' VB array declarations give the upper bound, not the length: strBreaks(7) holds 8 items,
    ''' strSplitStats(8) 9, sttStatistics(28) 29, sttAgtStats(16) 17 and cdtCallerInfo(10) 11.
    ''' </summary>
    Friend strBreaks(7) As String
    Friend strSplitStats(8) As AlroLioSplit
    Friend sttStatistics(28) As AlroLioStat
    Friend sttAgtStats(16) As AlroLioAgentStat
    Friend cdtCallerInfo(10) As CallerData
    Dim bEmergency As Boolean = False
    Dim bMsgBox As Boolean = False
    Dim bCallConferenced As Boolean = False
    Dim bConsultCallType As Integer = 0
    Dim bConfReconnect As Boolean = False
    Dim bCallRec As Boolean = False
    Friend strLastDialed As String = Nothing
    Friend nCallType As Integer = 0
    Friend hkyAsciVaues As New Hashtable
    Friend dtHotKeys As New DataTable
    ''' <summary>
    ''' Application directory; strxmlFilePath appends the hotkey file path to it.
    ''' </summary>
    Dim xmlFilePath As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' Upper bound 13, so 14 HotkeyList slots.
    ''' </summary>
    Friend hkyShortcuts(13) As Global.ixneVex.HotkeyList
    Public WithEvents tapi As New TAPILine

    ' for screen pop
    Dim pntColleaguesPos As Point
    ''' <summary>
    ''' Shared and created near the end of Load, so it is Nothing until the first instance has
    ''' finished loading.
    ''' </summary>
    Friend Shared dlgPopList As List(Of dlgScreenPop)
    ''' <summary>
    ''' Typed Object and Shared; with Option Strict Off, calls such as dlgPwd.Show() are late-bound,
    ''' and one reference is shared by every frmACDAgent instance.
    ''' </summary>
    Shared dlgPwd As Object
    Shared dlgAbout As Object

    ''' <summary>
    ''' Decremented once for each split logged out on exit; the logout loops stop as soon as it
    ''' reaches zero.
    ''' </summary>
    Friend nLoginSplits As Integer = 0
    ''' <summary>
    ''' Replaced by the fifth command-line argument when all five are accepted; Load calls AutoLogin
    ''' only when it equals "1".
    ''' </summary>
    Dim strMode As String = "0"
    Shared blnCancelLogin As Boolean

    '**** VARIABLES FOR SPLIT LIST ****
    Dim strTmpSplit(7) As String
    Dim bFavorite As Boolean = False
    Dim bSplitList As Boolean = False

    '**** VARIABLES FOR WALL BOARD ****
    Friend bWallBoard As Boolean = False
    Dim bMsgTicker As Boolean = False
    Friend bAgtStat As Boolean = False
    Dim xmlDataSet As DataSet
    Dim xmlDataTable As DataTable
    Friend nStateTime As Integer = 0
    Friend nWBItems As Integer = 0
    Friend nAgtStatItems As Integer = 0

    '*****     VARIABLES FOR PHONE LIST      *****
    Shared dsCallerSACD As DataSet
    Dim objMessageTable As DataTable
    Dim nPrevCallInfoCnt As Integer = 0
    ''' <summary>
    ''' These Shared positions are reset to (-100, -100) by every constructor call, not only the
    ''' first.
    ''' </summary>
    Friend Shared pntScreenPopPos As Point
    Friend Shared pntCallLogPos As Point
    Shared pntMessagePos As Point
    Friend Shared pntAddFavePos As Point
    Friend Shared pntDialPos As Point
    Friend Shared pntConfPos As Point
    Friend Shared pntXferPos As Point

    ''' <summary>
    ''' Auto marshals the string with the platform's default character set; the handle is passed as
    ''' an Integer, so callers convert it with CInt.
    ''' </summary>
    Declare Auto Function SetWindowText Lib "user32" (ByVal hWnd As Integer, ByVal lpstring As String) As Integer

    '******    POP SCREEN COMPONENT VARIABLES    ******


    Class CustomerSAHeader
        Public strLanguage As String = ""
        Public strCustID As String = ""
        Public strCustName As String = ""
        Public strTollfree As String = ""
        Public intNoOfResult As Integer = 0
    End Class

    Declare Function SetForegroundWindow Lib "user32.dll" Alias "SetForegroundWindow" (ByVal hWnd As Integer) As Boolean

    '******   END   ******

    Public Structure Hotkey
        Public nHkyID As Integer
        Public strHotKeyType As String
        Public strHotKeyName As String
        Public strHotKey As String
    End Structure

    ''' <summary>
    ''' Unlike the Hotkey structure, this class upper-cases the name in its constructor, e.g.
    ''' "answer" is stored as "ANSWER", so lookups by name must compare in upper case.
    ''' </summary>
    Class HotkeyList
        Public nHkyID As Integer
        Public strHotKeyType As String
        Public strHotKeyName As String
        Public strHotKey As String

        Public Sub New(ByVal nHkyIDx As Integer, ByVal strHotKeyTypex As String, ByVal strHotKeyNamex As String, ByVal strHotKeyx As String)
            nHkyID = nHkyIDx
            strHotKeyType = strHotKeyTypex
            strHotKeyName = strHotKeyNamex.ToUpper()
            strHotKey = strHotKeyx
        End Sub

    End Class

    ''' <summary>
    ''' Plain holder with no constructor; fields start at their type defaults (Nothing, False,
    ''' DateTime.MinValue).
    ''' </summary>
    Class cFileTask

        Public strFilename As String
        Public strTask As String
        Public bResult As Boolean
        Public dtStart As DateTime
        Public strComment As String

    End Class

    ''' <summary>
    ''' InitializeComponent must run first because the lines after it use designer-created controls.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        ' Re-parenting puts the title label inside the title-bar picture box, so its location is
        ' now measured from that box and it draws over it.
        lblTitle.Parent = picTitleBar

        ' Each of the seven Shared dialog positions starts at (-100, -100); because they are
        ' Shared, constructing a second form resets positions saved by the first.
        pntScreenPopPos.X = -100
        pntScreenPopPos.Y = -100
        pntCallLogPos.X = -100
        pntCallLogPos.Y = -100
        pntMessagePos.X = -100
        pntMessagePos.Y = -100
        pntAddFavePos.X = -100
        pntAddFavePos.Y = -100
        pntDialPos.X = -100
        pntDialPos.Y = -100
        pntConfPos.X = -100
        pntConfPos.Y = -100
        pntXferPos.X = -100
        pntXferPos.Y = -100

        ' Sets the window caption through the native call on this form's handle, not through the
        ' Text property.
        SetWindowText(CInt(Me.Handle), "AlroLio ACD Agent")

    End Sub


    ''' <summary>
    ''' Worked example: if the application directory is C:\App, this returns
    ''' C:\App\Data\HotKeyList.xml; no check is made that the file exists.
    ''' </summary>
    Friend ReadOnly Property strxmlFilePath() As String
        Get
            Dim strPath As String = ""
            strPath = xmlFilePath
            strPath = strPath & "\Data\HotKeyList.xml"
            Return strPath
        End Get
    End Property

    ''' <summary>
    ''' Does nothing if the registry was never read, so a startup that failed early saves no
    ''' settings and writes no log line.
    ''' </summary>
    Private Sub frmACDAgent_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If bRegRead Then
            setRegSettings()

            If bLogCreated = True Then
                If nLogLevel > 0 Then
                    Log(LogLevel.Log, 1, "LOG", "", "", "", 0, "***** AlroLio ACD Agent Ended *****")
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Startup order matters: TAPI first, then CTI config, then registry, logging, language
    ''' resource, and only then code that calls objRes.LoadString.
    ''' </summary>
    Private Sub frmACDAgent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim strAppPath As String = Application.StartupPath

        ' Records the starting location before anything else can move the form.
        startPos = Me.Location
        ' The context menu stays disabled until the language resource and CTI setup succeed
        ' further down.
        cmsAgent.Enabled = False

        Try

            Dim bTapiRes As Boolean
            ' tapi.Create can fail in two ways, by returning False or by throwing; both end
            ' startup with a critical message.
            Try

                bTapiRes = tapi.Create
                If bTapiRes = False Then
                    MsgBox("TAPI Initialization Failed. Please Check your Phone and Modem Settings. Application is exiting", MsgBoxStyle.Critical)
                    ' Application.Exit does not end this method, so Exit Sub follows it.
                    Application.Exit()
                    Exit Sub
                End If

            Catch ex As Exception
                MsgBox("Unable to read Phone and modem settings. Application could not startup. Please check your Phone and Modem Settings.", MsgBoxStyle.Critical)
                Application.Exit()
                Exit Sub
            End Try

            ' The config path must be set before ReloadConfig so the control reads the file from
            ' the application directory.
            AxSCall1.ConfigFile = My.Application.Info.DirectoryPath + "\smartcall.ini"

            AxSCall1.ReloadConfig()

            ' Get the registry values and store into variables
            If getRegistrySettings() = True Then

                'Checks if there are exactly 5 command line args.
                If My.Application.CommandLineArgs.Count = 5 Then

                    Dim blnAgtLogin As Boolean = False
                    Dim strAgtPwd As String = Nothing
                    Dim strAgtName As String = Nothing
                    Dim strLoginMode As String = Nothing
                    Dim strAgtID As String = Nothing
                    Dim strServerIP As String = Nothing

                    ' Each argument is kept only within its length limit (8, 8, 64, 15 and 1
                    ' characters); a longer one stays Nothing. In VB an empty string also equals
                    ' Nothing, so the check below drops the whole set if any argument is too long
                    ' or empty, e.g. a 65-character password.
                    If My.Application.CommandLineArgs(0).Length <= 8 Then
                        strAgtID = My.Application.CommandLineArgs(0)
                    End If
                    If My.Application.CommandLineArgs(1).Length <= 8 Then
                        strServerIP = My.Application.CommandLineArgs(1)
                    End If
                    If My.Application.CommandLineArgs(2).Length <= 64 Then
                        strAgtPwd = My.Application.CommandLineArgs(2)
                    End If
                    If My.Application.CommandLineArgs(3).Length <= 15 Then
                        strAgtName = My.Application.CommandLineArgs(3)
                    End If
                    If My.Application.CommandLineArgs(4).Length <= 1 Then
                        strLoginMode = My.Application.CommandLineArgs(4)
                    End If

                    'Check if all args are not null
                    If strAgtID <> Nothing AndAlso strServerIP <> Nothing AndAlso strAgtPwd <> Nothing AndAlso _
                        strAgtName <> Nothing AndAlso strLoginMode <> Nothing Then

                        'Set Login variables to login
                        strAgentStructure(1) = strAgtID
                        ' Slot 0 holds the server value and slot 1 the agent ID; the password and
                        ' mode go to their own fields.
                        strAgentStructure(0) = strServerIP
                        strPass = strAgtPwd
                        strMode = strLoginMode

                        ' ServerIPCheck is called with the agent-name argument, up to twice; a
                        ' non-empty result replaces the module-wide server IP.
                        If ServerIPCheck(strAgtName) <> "" Then
                            modCommon.strServerIP = ServerIPCheck(strAgtName)
                        End If
                    End If
                End If

                ' Set before logging and resource loading, so FormClosing will save settings even
                ' if a later step fails.
                bRegRead = True

                If nLogLevel > 0 Then

                    ' The seven date and time parts are joined with no separators or padding, e.g.
                    ' hour 9 and minute 5 give "95", to make a per-run log file name.
                    Dim strDateFilter As String() = New String(6) {}
                    strDateFilter(0) = CStr(Now.Year)
                    strDateFilter(1) = CStr(Now.Month)
                    strDateFilter(2) = CStr(Now.Day)
                    strDateFilter(3) = CStr(Now.Hour)
                    strDateFilter(4) = CStr(Now.Minute)
                    strDateFilter(5) = CStr(Now.Second)
                    strDateFilter(6) = CStr(Now.Millisecond)

                    Dim strDateTime As String = String.Concat(strDateFilter)

                    ' My.Computer.FileSystem.CreateDirectory does not fail when the folder already
                    ' exists, so this is safe on every start.
                    My.Computer.FileSystem.CreateDirectory(My.Application.Info.DirectoryPath & "\Log")

                    CreateLogFile(My.Application.Info.DirectoryPath & "\Log", "Agent" & strDateTime)

                    ' Header lines are written before the first Log call so the file opens with a
                    ' banner.
                    HeaderLogFile("********************************************************************************")
                    HeaderLogFile(My.Application.Info.Title)
                    HeaderLogFile("********************************************************************************")

                    Dim strMsg As String = "** Starting " & My.Application.Info.Title & " at "

                    Dim strDateandTime As String = Now.ToLongDateString & " " & Now.ToLongTimeString
                    strMsg = strMsg & strDateandTime & " **"

                    Log(LogLevel.Log, 1, "LOG", "", "", "", 0, strMsg)
                    strMsg = "Exe Path: " & My.Application.Info.DirectoryPath
                    Log(LogLevel.Log, 1, "LOG", "", "", "", 0, strMsg)

                End If

                ' Load Language resource 
                Try

                    ' CreateObject late-binds a COM object by ProgID; if it is not registered, the
                    ' Catch shows a message and requests exit.
                    If strLanguage = "English" Then
                        objRes = CreateObject("English.Resource")
                    Else
                        objRes = CreateObject("English.Resource")
                    End If

                Catch ex As Exception

                    MsgBox("Failed to load Language Resource Dll.Application exiting!", MsgBoxStyle.Critical)
                    If nLogLevel > 0 Then
                        Log(LogLevel.Log, 1, "ERR", "", "", "", 0, "Failed to load Language Resource Dll.Application exiting!")
                    End If

                    Application.Exit()

                End Try

                ' Re-enabled only once the resource object exists, since the menu's actions use
                ' objRes.
                cmsAgent.Enabled = True

                InitCompText()

                ' Call initializing function to display initial screen and to receive stats (General)
                InitCTI()

                ' Resets title-bar drag tracking before the user can click the title bar.
                pntX = 0
                pntY = 0
                blnDragging = False
                ' Both tool strips get the custom renderer used to suppress item highlighting.
                strAgent.Renderer = New rndNoHighlight
                strCall.Renderer = New rndNoHighlight

                ' Needs objRes, so it must stay after the resource load.
                lblTitle.Text = objRes.LoadString(101)

                ' A False return from loadAsciValues requests exit, because hotkey loading below
                ' depends on these values.
                If loadAsciValues() = False Then
                    MsgBox("Unable to load Hotkeys. Application could not startup. Reinstalling the application may resolve the problem.", MsgBoxStyle.Critical)
                    Application.Exit()
                End If

                ' The four loaders run in this order after InitCTI; nCallButton starts at 0
                ' afterwards.
                loadToolTips()
                loadStats()
                loadHotkeys()
                loadCallerData()
                nCallButton = 0
            Else
                MsgBox("Unable to read from the registry. AlroLio ACD Agent will now terminate. If the problem persists please contact your system administrator.")
                Application.Exit()

            End If

        Catch ex As Exception

            ' Any exception in the outer block reaches this handler and shows the same message,
            ' whatever its real cause.
            MsgBox("Unable to load StdLogFile.dll. Application could not startup. Reinstalling the application may resolve the problem.", MsgBoxStyle.Critical)

            Application.Exit()

        End Try

        ' Reached on every path, including after Application.Exit was requested above.
        bLogCreated = True

        bLoggedIn = False
        Try
            ' The options dialog is built once here and reused by OptionsWindow; owning it ties
            ' its minimizing and closing to this form.
            dlgOpt = New dlgOptions
            AddOwnedForm(dlgOpt)
        Catch ex As Exception
            MsgBox("Unable to open Options window", MsgBoxStyle.Exclamation)
        End Try

        MainWindowToolStripMenuItem.Checked = True

        ' Timer intervals are in milliseconds, so 144000 fires every 144 seconds; DelAgentLog also
        ' runs once straight away instead of waiting for the first tick.
        AutoLogDelTimer.Interval = 144000
        AutoLogDelTimer.Enabled = True

        DelAgentLog()

        'For screen pop
        dlgPopList = New List(Of dlgScreenPop)

        'For autologin
        If strMode = "1" Then
            ' Runs last so that every list, dialog and timer above is ready before logging in.
            AutoLogin()
        End If

    End Sub
    Private Sub mnuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions.Click, ToolStripMenuItem2.Click
        OptionsWindow()


    End Sub

    ''' <summary>
    ''' Shows the single dlgOpt instance, or returns if it is already visible. If dlgOpt is Nothing
    ''' because its construction failed in Load, Show throws and the Catch reports it.
    ''' </summary>
    Friend Sub OptionsWindow()


        If Not dlgOpt Is Nothing Then
            If CType(dlgOpt, dlgOptions).Visible Then
                Exit Sub
            End If
        End If

        Try

            CType(dlgOpt, dlgOptions).Show()
        Catch ex As Exception
            ' Uses Message when present and falls back to the full ToString text for both the box
            ' and the log.
            If Not ex.Message Is Nothing Then
                MessageBox.Show(objRes.LoadString(1595) & vbCrLf & ex.Message)
                If nLogLevel > 0 Then
                    Log(LogLevel.Log, 1, "ERR", "0", "dlgOptions", "frmACDAgent::mnuOptions_Click", 0, objRes.LoadString(1595) & ex.Message)
                End If
            Else
                MessageBox.Show(objRes.LoadString(1595) & vbCrLf & ex.ToString)
                If nLogLevel > 0 Then
                    Log(LogLevel.Log, 1, "ERR", "0", "dlgOptions", "frmACDAgent::mnuOptions_Click", 0, objRes.LoadString(1595) & ex.ToString)
                End If
            End If


        End Try

    End Sub
    ''' <summary>
    ''' Logout goes one of two ways. If the split list form exists, each split with a non-empty key
    ''' and "Logged In" status is logged out by the first 12 characters of its key, marked "Logged
    ''' Out" and counted down in nLoginSplits. Otherwise a single CtiLogout is issued and its return
    ''' value is ignored.
    ''' </summary>
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click, ToolStripMenuItem3.Click

        'Log Out of DB
        '----No need to log out the DB since the client side logsout automatically

        'Log Out from NODE
        If bLoggedIn Then

            If Not (childFrmSplitList Is Nothing) Then

                For i As Integer = 0 To (CType(childFrmSplitList, frmSplitList).strSplits.Length - 1) Step 1

                    Dim rData As Long

                    If CType(childFrmSplitList, frmSplitList).strSplitKeys(i) <> "" Then

                        If CType(childFrmSplitList, frmSplitList).strLogin(i) = "Logged In" Then

                            rData = AxSCall1.CtiLogoutSplit(CType(childFrmSplitList, frmSplitList).strSplitKeys(i).Substring(0, 12))
                            CType(childFrmSplitList, frmSplitList).strLogin(i) = "Logged Out"
                            nLoginSplits -= 1

                            If nLoginSplits = 0 Then
                                ' Once the counter hits zero, no split can still be logged in, so
                                ' the rest of the list is skipped.
                                Exit For
                            End If

                        End If
                    End If
                Next
            Else

                If AxSCall1.CtiLogout() = 0 Then
                End If

            End If
            ' The wallboard connection is dropped and AgentLogout runs only after the CTI logouts
            ' above.
            AxSCP_WBD1.Disconnect()
            AgentLogout()

        End If

        ' Mono's tray icon, left shown, keeps the process from ending.
        nicTaskbar.Visible = False
        nicTaskbar.Dispose()
        ' Hiding and disposing the tray icon first lets Application.Exit close the process.
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Runs the same logout and shutdown steps as mnuExit_Click, for callers that are not menu
    ''' events; a change to one should be made to both.
    ''' </summary>
    Friend Sub OnExit()

        'Log Out of DB
        '----No need to log out the DB since the client side logsout automatically

        'Log Out from NODE
        If bLoggedIn Then

            If Not (childFrmSplitList Is Nothing) Then

                For i As Integer = 0 To (CType(childFrmSplitList, frmSplitList).strSplits.Length - 1) Step 1

                    Dim rData As Long

                    If CType(childFrmSplitList, frmSplitList).strSplitKeys(i) <> "" Then

                        If CType(childFrmSplitList, frmSplitList).strLogin(i) = "Logged In" Then

                            ' The key's first 12 characters identify the split to the CTI control;
                            ' the form's list is updated at once so a second call skips it.
                            rData = AxSCall1.CtiLogoutSplit(CType(childFrmSplitList, frmSplitList).strSplitKeys(i).Substring(0, 12))
                            CType(childFrmSplitList, frmSplitList).strLogin(i) = "Logged Out"
                            nLoginSplits -= 1

                            If nLoginSplits = 0 Then
                                Exit For
                            End If

                        End If
                    End If
                Next
            Else

                If AxSCall1.CtiLogout() = 0 Then
                End If

            End If
            AxSCP_WBD1.Disconnect()
            AgentLogout()

        End If

        ' Mono's tray icon, left shown, keeps the process from ending.
        nicTaskbar.Visible = False
        nicTaskbar.Dispose()
        Application.Exit()

    End Sub
    '****** HELP MENU

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click, ToolStripMenuItem31.Click
        ' A visible About box is reused; otherwise a new one is created each time and stored in
        ' the Shared field, and Show is late-bound because the field is typed Object.
        If Not dlgAbout Is Nothing Then
            If CType(dlgAbout, Form).Visible Then
                Exit Sub
            End If
        End If

        dlgAbout = New dlgAbout

        ' Owned by this form, so it minimizes and closes along with it.
        AddOwnedForm(dlgAbout)
        Try
            dlgAbout.Show()
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1597) & vbCrLf & ex.Message)

            If nLogLevel > 0 Then
                Log(LogLevel.Log, 1, "ERR", "0", "dlgAbout", "frmACDAgent::mnuAbout_Click", 0, objRes.LoadString(1597) & ex.Message)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same reuse rule as the About box: return if a password dialog is already visible, otherwise
    ''' create and show a new one.
    ''' </summary>
    Private Sub mnuPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPassword.Click, ToolStripMenuItem15.Click
        If Not dlgPwd Is Nothing Then
            If CType(dlgPwd, Form).Visible Then
                Return
            End If
        End If

        dlgPwd = New dlgPassword

        AddOwnedForm(dlgPwd)

        Try
            dlgPwd.Show()
        Catch ex As Exception
            ' When a screen pop is visible, the error box is SystemModal so it stays on top of the
            ' pop instead of behind it.
            If IsPopVisible() = False Then
                MsgBox(objRes.LoadString(1596) & vbCrLf & ex.Message)
            Else
                MsgBox(objRes.LoadString(1596) & vbCrLf & ex.Message, MsgBoxStyle.SystemModal)
            End If
            If nLogLevel > 0 Then
                Log(LogLevel.Log, 1, "ERR", "0", "dlgPassword", "frmACDAgent::mnuPassword_Click", 0, objRes.LoadString(1596) & ex.Message)
            End If
        End Try

    End Sub

End Class
