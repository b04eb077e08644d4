' Holds the program-wide shared state as public module variables and arrays: agent and group
' setup, the current call's details, and lists of agents, groups and calls. It declares the small
' data classes those lists hold, and wraps the Windows profile API in INIRead, which returns
' trimmed INI values. MidH is a guarded substring helper, and GetAgtStateDescription turns
' one-letter agent state codes into display text. The constants give fixed byte widths and counts
' for message fields, registry key paths, and the event names as text. Because everything is
' shared and mutable, any code that reads a value depends on some other code having filled it
' first.
Option Strict Off
Option Explicit On
Module modCommon

    ''' <summary>
    ''' VB array bounds are upper indexes, so this array has three slots, 0 to 2, and all of them
    ''' are Nothing until assigned.
    ''' </summary>
    Public strAgentStructure(2) As String
    Public strSecLevelInfo As String = Nothing
    Public bAssignCompCode As Boolean = False
    Public strDDINum As String = Nothing
    ''' <summary>
    ''' This array and the other arrays declared with upper bound 8 each have nine slots, indexed 0
    ''' to 8, and start as Nothing.
    ''' </summary>
    Public strCenterID(8) As String
    Public strAreaCode(8) As String
    Public strPriGId(8) As String
    Public strSecGId(8) As String
    Public strAgentLvl(8) As String
    Public strRoutFlag(8) As String
    Public strCompCode(8) As String
    Public strGrpID(8) As String
    ''' <summary>
    ''' Upper bound 7 gives eight slots, 0 to 7, which is one fewer than the group arrays above.
    ''' </summary>
    Public strSplitList(7) As String

    Public strTmpGrpNames(8) As String ' array containing group names which will be filled as the group options are decoded

    ''' <summary>
    ''' A single-element array (index 0 only); growing it needs ReDim or ReDim Preserve.
    ''' </summary>
    Public grpResCode(0) As GroupResCode
    Public bCompCode As Boolean = False
    Public nCurIndex As Integer = 0
    Public bFavCallSuccess As Boolean = False
    ''' <summary>
    ''' Five slots, 0 to 4. Each slot is Nothing until a CallDetails object is created and stored in
    ''' it.
    ''' </summary>
    Public PrevCallArr(4) As CallDetails

    Public strUsePhoneBk As String

    '##########################################
    '########## Initialization setup retreived value. ####

    Public strVIP As String
    Public strIVR As String
    Public strMultiSplitCnt As String
    Public strServerLoginTime As String
    Public strAgentState As String
    Public strNADOpt As String
    Public strChkLoginServerIP As String
    Public strServerIP As String
    Public strUseAutoAnswer As String
    Public strAutoAnswerTime As String
    Public strUseAutoWrapup As String
    Public strAutoWrapupTime As String
    Public strExWrapUp As String
    Public nCallButton As String
    Public bCallBackTime As Boolean
    Public strCallBkTime As String
    Public strDefBreak As String

    '####################Call Info####################################################
    Public strCIMSelected As Integer
    Public strDDiName As String
    Public strANI As String
    Public strCustTelNum As String
    Public strCustID As String
    Public strCustGrade As String
    Public strServCode As String
    Public strCallType As String
    Public strAgtReqTime As String
    Public strAgrConnTime As String
    Public strDisConnectTime As String
    Public strSvcType As String
    Public strRsvd1 As String
    Public strRsvd2 As String
    Public strRsvd3 As String
    Public strRsvd4 As String
    Public strGId As String
    Public strDNIS As String
    Public strDNISName As String
    Public strOrgGid As String
    Public nIncomingType As Integer
    Public bHoldOrRetrieve As Boolean
    Public strSuperVisorNum As String

    ''' <summary>
    ''' Typed as Object, so member calls on it are late-bound and only checked at run time.
    ''' </summary>
    Public objRes As Object

    Public strSelBreak As String
    ''' <summary>
    ''' Declared without bounds, so it is Nothing until ReDim gives it a size; indexing it before
    ''' then fails.
    ''' </summary>
    Public nSelItemIndex() As Integer
    '###########################################################################
    Public agentList As System.Collections.Generic.List(Of Agent)
    Public grpList As System.Collections.Generic.List(Of Group)
    Public CallInfoList As System.Collections.Generic.List(Of CallDetails)
    Public grpAgtList As System.Collections.Generic.List(Of SplitAgentList)
    ''' <summary>
    ''' Plain holder for an agent's ID and name, with both values kept as strings behind Friend
    ''' properties.
    ''' </summary>
    Public Class Agent
        Private AgentID As String
        Private AgentName As String
        Friend Property ID() As String
            Get
                Return AgentID
            End Get
            Set(ByVal value As String)
                AgentID = value
            End Set
        End Property
        Friend Property Name() As String
            Get
                Return AgentName
            End Get
            Set(ByVal value As String)
                AgentName = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Extends the Agent fields with device and status strings. The constructor fills all four
    ''' properties in one step.
    ''' </summary>
    Public Class AgentDetails
        Private AgentID As String
        Private AgentName As String
        Private strDevice As String
        Private strStatus As String
        ''' <summary>
        ''' A bare Friend field that the constructor does not set, so it stays Nothing until
        ''' assigned directly.
        ''' </summary>
        Friend strUsable As String
        Friend Property ID() As String
            Get
                Return AgentID
            End Get
            Set(ByVal value As String)
                AgentID = value
            End Set
        End Property
        Friend Property Name() As String
            Get
                Return AgentName
            End Get
            Set(ByVal value As String)
                AgentName = value
            End Set
        End Property
        Friend Property Device() As String
            Get
                Return strDevice
            End Get
            Set(ByVal value As String)
                strDevice = value
            End Set
        End Property
        Friend Property Status() As String
            Get
                Return strStatus
            End Get
            Set(ByVal value As String)
                strStatus = value
            End Set
        End Property
        ''' <summary>
        ''' Arguments are stored as given, with no trimming or checks; Nothing passed in stays
        ''' Nothing.
        ''' </summary>
        Public Sub New(ByVal strID As String, ByVal strName As String, ByVal strDev As String, ByVal strStat As String)
            ID = strID
            Name = strName
            Device = strDev
            Status = strStat
        End Sub
    End Class
    ''' <summary>
    ''' All five fields are public strings with no validation; a new Group has every field Nothing.
    ''' </summary>
    Public Class Group
        Public strAreaCode As String
        Public strPriGID As String
        Public strSecGID As String
        Public strGrpUseCheck As String
        Public strGrpName As String

    End Class
    ''' <summary>
    ''' Every call attribute, including Index and Order, is stored as a string, so any numeric
    ''' comparison on them needs an explicit conversion.
    ''' </summary>
    Public Class CallDetails
        Private strIndex As String
        Private strOrder As String
        Private strDeviceState As String
        Private strCallID As String
        Private strDest As String
        Friend Property Index() As String
            Get
                Return strIndex
            End Get
            Set(ByVal value As String)
                strIndex = value
            End Set
        End Property
        Friend Property Order() As String
            Get
                Return strOrder
            End Get
            Set(ByVal value As String)
                strOrder = value
            End Set
        End Property
        Friend Property DeviceState() As String
            Get
                Return strDeviceState
            End Get
            Set(ByVal value As String)
                strDeviceState = value
            End Set
        End Property
        Friend Property CallID() As String
            Get
                Return strCallID
            End Get
            Set(ByVal value As String)
                strCallID = value
            End Set
        End Property
        Friend Property DestTel() As String
            Get
                Return strDest
            End Get
            Set(ByVal value As String)
                strDest = value
            End Set
        End Property
    End Class
    Public Class Division
        ''' <summary>
        ''' Nine Group references, 0 to 8. The array exists as soon as a Division is created, but
        ''' each element is Nothing until a Group is stored there.
        ''' </summary>
        Public grp(8) As Group
    End Class
    Public Class SplitAgentList
        Friend strSplitID As String
        ''' <summary>
        ''' The list is created with each instance, so AgtDetailsList is never Nothing after
        ''' construction.
        ''' </summary>
        Friend AgtDetailsList As New System.Collections.Generic.List(Of AgentDetails)
    End Class
    ''' <summary>
    ''' Declared Public with the ANSI entry point, while the reader below is Private and uses the
    ''' Unicode entry point.
    ''' </summary>
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Unicode Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringW" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Returns the value of KeyName in SectionName of INIPath, or DefaultValue when the key is
    ''' absent. For example, a missing "Single Instance" key with default "1" gives "1".
    ''' </summary>
    Public Function INIRead(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String

        Dim sData As String
        Dim rc As Integer

        ' The API writes into this 1024-character buffer. A value longer than the buffer comes
        ' back cut down to fit, ending in a null.
        sData = Space$(1024)

        ' rc is the count of characters copied, not counting the terminating null.
        rc = GetPrivateProfileString(SectionName, KeyName, DefaultValue, sData, Len(sData), INIPath)

        ' Left keeps only the copied characters and drops the trailing padding spaces. A key whose
        ' value is empty, or a missing key with an empty default, gives rc = 0 and therefore "".
        If rc > 0 Then
            INIRead = Left(sData, rc)
        Else
            INIRead = ""
        End If

    End Function

    ''' <summary>
    ''' Behaves like Mid, except that a string whose first character has code 0 returns just that
    ''' one character, whatever nStart and nLen are. An empty sString makes Asc raise an error, so
    ''' callers need at least one character.
    ''' </summary>
    Public Function MidH(ByVal sString As String, ByVal nStart As Integer, ByVal nLen As Integer) As String

        If Asc(Left(sString, 1)) = 0 Then
            MidH = Left(sString, 1)
            Exit Function
        End If

        MidH = ""
        ' Mid counts from 1: MidH("ABCDE", 2, 3) gives "BCD". An nStart past the end gives "", and
        ' nStart below 1 raises an error. The empty assignment before it has no effect on the
        ' result.
        MidH = Mid(sString, nStart, nLen)

    End Function

    ''' <summary>
    ''' Maps a one-letter state code to text; for example, "B" gives "Busy". Matching is
    ''' case-sensitive and exact, so "b" or "BB" are not recognised.
    ''' </summary>
    Public Function GetAgtStateDescription(ByVal strState As String) As String
        Select Case (strState)
            Case "L"
                GetAgtStateDescription = "Logged In"
            Case "W"
                GetAgtStateDescription = "Available"
            Case "B"
                GetAgtStateDescription = "Busy"
            Case "S"
                GetAgtStateDescription = "Wrap-Up"
            Case "P"
                GetAgtStateDescription = "Break"
            Case "Z"
                GetAgtStateDescription = "Logged Out"
            Case "C"
                GetAgtStateDescription = "Chatting"
            Case "E"
                GetAgtStateDescription = "E-mailing"
            Case "D"
                GetAgtStateDescription = "DND"
            ' Every unknown code lands here, including "" and Nothing, which VB string comparison
            ' treats as equal to "".
            Case Else
                GetAgtStateDescription = "Undefined"
        End Select

    End Function
    '########### Setup Registry #########

    Public Const SAVED_DEVICE_ID As Integer = 0
    Public Const SAVED_AGENT_ID As Integer = 1

    '### Messages ########

    'Symbolic Constants for tagTSACDIn_Info (structure, Bytes)
    Public Const LEN_CUSTID As Integer = 24
    Public Const LEN_CUSTTEL As Integer = 32
    Public Const LEN_GRADE As Integer = 1
    Public Const LEN_SVCCODE As Integer = 8
    Public Const LEN_CALLTYPE As Integer = 2
    Public Const LEN_AGTREQTIME As Integer = 14
    Public Const LEN_AGTCONNTIME As Integer = 14
    Public Const LEN_WINID As Integer = 2
    Public Const LEN_TABID As Integer = 2
    Public Const LEN_SVCTYPE As Integer = 1
    Public Const LEN_RSVD1 As Integer = 300
    Public Const LEN_RSVD2 As Integer = 16
    Public Const LEN_RSVD3 As Integer = 20
    Public Const LEN_RSVD4 As Integer = 50
    Public Const LEN_GID As Integer = 14
    Public Const LEN_ANI As Integer = 32
    Public Const LEN_DNIS As Integer = 32
    '-----------------------------------------------------

    '-----------------------------------------
    '-----------------------------------------
    'Symbolic Constants for tagTSWantedCalls (structure, Bytes)
    Public Const LEN_SVC_CODE As Integer = 8

    '-----------------------------------------------
    'Symbolic Constants for tagTSACDAgentInfo (structure, Bytes)
    Public Const LEN_DEVICE_NUMBER As Integer = 8
    Public Const LEN_AGENT_ID As Integer = 8
    Public Const LEN_AGENT_NAME As Integer = 30
    Public Const LEN_AGENT_STATE As Integer = 1
    Public Const LEN_PAUSE_STATE As Integer = 2
    Public Const LEN_CENTER_ID As Integer = 2
    Public Const LEN_AREACODE As Integer = 2
    Public Const LEN_PRI_GID As Integer = 5
    Public Const LEN_SEC_GID As Integer = 5
    Public Const LEN_GRP_NAME As Integer = 30
    Public Const LEN_MAJ_PART As Integer = 6
    Public Const LEN_MIN_PART As Integer = 6
    ''' <summary>
    ''' Equals the sum of the twelve widths from LEN_DEVICE_NUMBER through LEN_MIN_PART:
    ''' 8+8+30+1+2+2+2+5+5+30+6+6 = 105. Keep this total in step if any of those widths change.
    ''' </summary>
    Public Const LEN_AGENTINFO As Integer = 105
    Public Const LEN_SEC_LEVEL As Integer = 1
    Public Const LEN_SEC_INFO As Integer = 32
    Public Const LEN_NAD_OPT As Integer = 1
    '----------------------------------------------------

    '-------------------------------------------------------
    'Sysmbolic Constants for SCrGroupInfo
    Public Const LEN_CENTER_NAME As Integer = 20
    Public Const LEN_AREACODE_NAME As Integer = 30
    Public Const LEN_PRI_GID_NAME As Integer = 30
    Public Const LEN_SEC_GID_NAME As Integer = 30
    Public Const LEN_ACD_NUM As Integer = 8
    Public Const LEN_WAIT_CALL_COUNT As Integer = 3

    '---------------------------------------------

    '-----------------------------------------------------
    'Symbolic Constants for tagTSACDCommandResponse ( Structure, Bytes )
    Public Const LEN_MAJ_PART_NAME As Integer = 30
    Public Const LEN_MIN_PART_NAME As Integer = 30
    '------------------------------------------------------

    Public Const MAX_CALLBUTTON As Integer = 3
    Public Const MAX_CALLCOUNT_PER_CALLBUTTON As Integer = 5

    ''' <summary>
    ''' Equals MAX_CALLBUTTON times MAX_CALLCOUNT_PER_CALLBUTTON (3 × 5 = 15).
    ''' </summary>
    Public Const MAX_CALLINFO As Integer = 15
    Public Const LEN_CALL_ID As Integer = 10
    Public Const LEN_CALL_STATE As Integer = 1
    Public Const LEN_CALL_TEL_NUMBER As Integer = 15
    ''' <summary>
    ''' Equals LEN_CALL_ID + LEN_CALL_STATE + LEN_CALL_TEL_NUMBER (10 + 1 + 15 = 26).
    ''' </summary>
    Public Const MAX_CALL_SIZE As Integer = 26

    '#########################################################################################################
    'Symbolic Constants for tagTSACDTimeOut (Structure, Bytes) in SUper.h file
    Public Const LEN_TIME_LOG_ID As Integer = 16

    '###########################################################
    '3rd Phase
    '---------------------------------------------------
    Public Const MAX_ABANDONED_LIST_COUNT As Integer = 10
    ''' <summary>
    ''' The abandoned and callback items share the same width, 73, and the same maximum list count,
    ''' 10.
    ''' </summary>
    Public Const LEN_ABANDONED_ITEM As Integer = 73
    Public Const MAX_CALLBACK_LIST_COUNT As Integer = 10
    Public Const LEN_CALLBACK_ITEM As Integer = 73
    '--------------------------------------------------------

    '#############################################################################################
    Public Const REG_KEY_ENVIRONMENT As String = "HKEY_CURRENT_USER\Software\ACD\Agent\Environments"
    ''' <summary>
    ''' These agent keys sit under HKEY_CURRENT_USER, so each Windows user keeps a separate set of
    ''' values.
    ''' </summary>
    Public Const REG_KEY_WB As String = "HKEY_CURRENT_USER\Software\ACD\Agent\Wallboard List"
    Public Const REG_KEY_AGTSTAT As String = "HKEY_CURRENT_USER\Software\ACD\Agent\Agt Stat"
    ''' <summary>
    ''' Unlike the other keys, this one is under HKEY_LOCAL_MACHINE, so its values are shared by all
    ''' users of the machine.
    ''' </summary>
    Public Const REG_KEY_TELEPHONY As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Telephony\Locations"
    Public Const REG_KEY_BREAKS As String = "HKEY_CURRENT_USER\Software\ACD\Agent\Breaks List"


    '# Search
    Public Const MAX_SEARCH_CONTAINER As Integer = 10
    ''' <summary>
    ''' Search entries use a 17-byte value field, with up to MAX_SEARCH_CONTAINER (10) entries.
    ''' </summary>
    Public Const LEN_SEARCH_SEQ_VALUE As Integer = 17

    '#############################################################

    Public Const IDS_INCOMING_CALL As String = "Incoming Call"
    ''' <summary>
    ''' The IDS_ constants hold event names as display text; code that compares against them must
    ''' match the strings exactly, including case and spacing.
    ''' </summary>
    Public Const IDS_OUTGOING_CALL As String = "Outgoing Call"
    Public Const IDS_CALL_CONNECTED As String = "Call Connected"
    Public Const IDS_CALL_DISCONNECTED As String = "Call Disconnected"
    Public Const IDS_CALL_CONSULTED As String = "Call Consulted"
    Public Const IDS_CALL_TRANSFER As String = "Call Transferred"

    ''' <summary>
    ''' The name and the text of this constant differ from the one above, so refer to each by the
    ''' exact name needed.
    ''' </summary>
    Public Const IDS_CALL_TRANSFERRED As String = "Call Transfer"


    Public Const IDS_CALL_CONFERENCED As String = "Call Conferenced"
    Public Const IDS_CALL_HELD As String = "Call Held"
    Public Const IDS_CALL_RETRIEVED As String = "Call Retrieved"
    Public Const IDS_CALLER_INFO_ARRIVED As String = "Caller Info Arrived"
    Public Const IDS_MY_INFO_CHANGED As String = "My Info Changed"
    Public Const IDS_SCREEN_UPDATE As String = "Screen Update"
    Public Const IDS_PASSWORD_ARRIVED As String = "Password Arrived"
    Public Const IDS_CAMPAIGN_START As String = "Campaign Start"
    Public Const IDS_CAMPAIGN_END As String = "Campaign End"
    Public Const IDS_ERROR_ARRIVED As String = "Error Arrived"
    Public Const IDS_LOGGED_OUT As String = "Logged Out"
    Public Const IDS_TIME_OUT As String = "Time Out"
    Public Const IDS_LETTER_ARRIVED As String = "Letter Arrived"
    Public Const IDS_PORT_ARRIVED As String = "Port Arrived"
    Public Const IDS_OUTBOUND_SCREEN_POP As String = "Outbound Screen Pop"
    Public Const IDS_REQUESTED_CALLLIST_ARRIVED As String = "Requested CallList Arrived"
    Public Const IDS_RESVD_CALLERINFO As String = "Reserved Caller Info Arrived"
    Public Const IDS_NOMORE_PREVDATA As String = "No More Preview Data"
    Public Const IDS_PROGRESS_STATUS As String = "Progress Event Arrived"

    Public Const IDS_RECALL_LIST_ARRIVED As String = "Recall List Arrived"
    Public Const IDS_CALLBACK_COUNTS_ARRIVED As String = "Callback Counts Arrived"
    Public Const IDS_ABANDONED_COUNTS_ARRIVED As String = "Abandoned Counts Arrived"
    Public Const IDS_EMAILBACK_COUNTS_ARRIVED As String = "Emailback Counts Arrived"
    Public Const IDS_CALL_DISCONNECTEDHOLD As String = "Disconnected Hold"
    Public Const IDS_CONSULTINCOMING_CALL As String = "Consult IncomingCall"
    Public Const IDS_CALL_CONFERENCE As String = "Call Conference"
    Public Const IDS_RECALLINCOMING_CALL As String = "Recall IncomingCall"

    Public Const IDS_DND_ON As String = "DND On Event Arrived"
    Public Const IDS_DND_OFF As String = "DND Off Event Arrived"
    Public Const IDS_CONFERENCE_DISCONNECTED As String = "Call DisconnectedConference"

    ''' <summary>
    ''' These later event texts use the same exact-match strings as the ones above, so editing any
    ''' text changes every comparison made against it.
    ''' </summary>
    Public Const IDS_SOCKET_CLOSED As String = "Socket Closed"
    Public Const IDS_ANOTHER_USER_LOGINED As String = "Another User Logined"
    Public Const IDS_ERROR_MAKECALL_ARRIVED As String = "Error MakeCall Arrived"
    Public Const IDS_SET_BREAK_EVENT_ARRIVED As String = "Set Break Event Arrived"
    Public Const IDS_RESET_BREAK_EVENT_ARRIVED As String = "Reset Break Event Arrived"
    Public Const IDS_DISCONNET_FAILED As String = "Disconnect Error Arrived"
    Public Const IDS_FAVORITELIST_ARRIVED As String = "Agent Favorite List Event Arrived"
    Public Const IDS_PREVIEW_CALL_ARRIVED As String = "Outbound Preview Event Arrived"
    Public Const IDS_CALL_LIST_END_ARRIVED As String = "Call List End"
    Public Const IDS_CALL_OFFHOOK As String = "Call OffHook"

End Module
