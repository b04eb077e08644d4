' Places calls and loads agent group data through the AxSCall1 control. MakeCall and
' MakeCallAbdCbk either dial a new call or, when CallInfoList already holds a call, start a
' consultation; if the consultation fails they retrieve the first call. getGroups reads the group
' table and each split's agent list from fixed-width strings returned by the control, and fills
' grpList, strGrpID, strTmpGrpNames, strSplitList and grpAgtList. GetSplitName, GetGroupsResCode
' and getAgentSplits read that state, so they depend on getGroups having run. After each control
' request the code checks for errors with ShowLastErrorMsg, and a failure while loading groups
' logs the agent out.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Friend Class frmACDAgent
	Inherits System.Windows.Forms.Form

    'Call related flags 

    Private nPrevCallType As Integer

	''
	'<SUMMARY>
	' Base Call function
	'</SUMMARY>
	Friend Sub MakeCall(ByVal strDevice As String)
		Try
			Dim retval As Integer
            ' An empty CallInfoList means the agent has no call, so a fresh call is placed on
            ' index 0; otherwise the number is treated as a consultation target for the existing
            ' call.
            If CallInfoList.Count = 0 Then
                AxSCall1.CallIndex = 0
                If Trim(strDevice) <> "" Then
                    ' Only call type 1 dials here; for type 2 nothing is sent and bFavCallSuccess
                    ' keeps its previous value.
                    If nCallType = 1 Then
                        AxSCall1.Device = Trim(strDevice)
                        retval = AxSCall1.CtiMakeCall()
                        ' A True result from ShowLastErrorMsg is treated as a failed request and
                        ' clears bFavCallSuccess; a False result sets it.
                        If ShowLastErrorMsg(objRes.LoadString(102), "frmACDAgent::MakeCall", False, True, True, True, True) Then
                            bFavCallSuccess = False
                        Else
                            bFavCallSuccess = True
                        End If
                    ElseIf nCallType = 2 Then
                    End If
                End If
            Else
                If Trim(strDevice) <> "" Then
                    AxSCall1.Remote = 0 'consult destination is remote
                    AxSCall1.Destination = Trim(strDevice)
                    AxSCall1.SVCName = "" 'Reserved Data.
                    AxSCall1.ReservedData = ""
                    ' The failure flag and ConsultFailTimer are armed before CtiConsultEx is sent,
                    ' so both are already running when the control responds; if the request
                    ' reports an error straight away, both are disarmed below.
                    bConsultfailed = True
                    ConsultFailTimer.Start()
                    AxSCall1.CtiConsultEx()
                    If ShowLastErrorMsg(objRes.LoadString(152), "frmACDAgent::MakeCall", True, False, True, True, True) Then
                        bFavCallSuccess = False
                        bConsultfailed = False
                        ConsultFailTimer.Stop()
                        ' After a failed consultation, the first entry in CallInfoList supplies
                        ' the CallID for CtiRetrieve, which returns the agent to the original
                        ' call.
                        Dim objCD As CallDetails
                        objCD = CallInfoList.Item(0)
                        If Not objCD Is Nothing Then
                            AxSCall1.CallID = objCD.CallID
                            AxSCall1.CtiRetrieve()
                            Call ShowLastErrorMsg("Retrieve", "", False, False, True, True, False)
                        End If
                    Else
                        bFavCallSuccess = True
                    End If
                End If
            End If
            ' Recorded even when strDevice is blank and nothing was sent.
            nPrevCallType = nCallType
		Catch excep As System.Exception
            ' When IsPopVisible reports a visible popup, the box is made system modal so it
            ' appears above it.
            If Not IsPopVisible() Then
                MsgBox("MakeCall Failed", MsgBoxStyle.Critical)
            Else
                MsgBox("MakeCall Failed", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
            End If
            'Log the error.
            If nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "", "", 0, "MakeCall: " & excep.ToString)
            End If
		End Try
	End Sub
	''
	'<SUMMARY>
	' Method to check for ACD call back
	'</SUMMARY>
	Friend Sub MakeCallAbdCbk(ByVal strDevice As String)
		Try
			Dim retval As Integer
            If CallInfoList.Count = 0 Then
                AxSCall1.CallIndex = 0
                If Trim(strDevice) <> "" Then
                    If nCallType = 1 Then
                        If Trim(strDevice).Length > 4 Then
                            ' Only numbers longer than four characters go through
                            ' tapi.AddressTranslate, so an extension such as 1234 is dialled as
                            ' typed while a longer external number is translated first.
                            strDevice = tapi.AddressTranslate(Trim(strDevice))
                        End If
                        AxSCall1.Device = Trim(strDevice)
                        retval = AxSCall1.CtiMakeCall()
                        ' The two branches differ only in the fourth and last flags passed to
                        ' ShowLastErrorMsg, chosen by whether CtiMakeCall returned 96; unlike
                        ' MakeCall, no success flag is kept.
                        If retval <> 96 Then
                            Call ShowLastErrorMsg(objRes.LoadString(102), "frmACDAgent::MakeCall", False, True, True, True, True)
                        Else
                            Call ShowLastErrorMsg(objRes.LoadString(102), "frmACDAgent::MakeCall", False, False, True, True, False)
                        End If
                    ElseIf nCallType = 2 Then
                    End If
                End If
            Else
                If Trim(strDevice) <> "" Then
                    AxSCall1.Remote = 0           'consult destination is remote
                    AxSCall1.Destination = Trim(strDevice)
                    AxSCall1.SVCName = ""         'Reserved Data.
                    AxSCall1.ReservedData = ""
                    bConsultfailed = True
                    ConsultFailTimer.Start()
                    AxSCall1.CtiConsultEx()
                    ' Uses the same retrieve fallback as MakeCall, but bFavCallSuccess is left
                    ' untouched in either outcome.
                    If ShowLastErrorMsg(objRes.LoadString(152), "frmACDAgent::MakeCall", True, False, True, True, True) Then
                        bConsultfailed = False
                        ConsultFailTimer.Stop()
                        Dim objCD As CallDetails
                        objCD = CallInfoList.Item(0)
                        If Not objCD Is Nothing Then
                            AxSCall1.CallID = objCD.CallID
                            AxSCall1.CtiRetrieve()
                            Call ShowLastErrorMsg("Retrieve", "", False, False, True, True, False)
                        End If
                    End If
                End If
            End If
            nPrevCallType = nCallType
		Catch excep As System.Exception
            If Not IsPopVisible() Then
                MsgBox("MakeCall Failed", MsgBoxStyle.Critical)
            Else
                MsgBox("MakeCall Failed", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
            End If
            'Log the error.
            If nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "", "", 0, "MakeCall: " & excep.ToString)
            End If
		End Try
	End Sub
	''
	'<SUMMARY>
	' Get all the groups
	'</SUMMARY>
	Public Function getGroups() As Boolean
		Try
            Dim lEvents, GroupCnt, i, j As Integer
            Dim lRes As Integer
            Dim GrpExList, GrpInfo As String
            Dim SgAreaCode As String()
            Dim SgGrpID As String()
            Dim SgGrpName As String()
            Dim TmpGrpID As String()
            Dim GrpIDs As String()
            Dim SplitName As String
            Dim SplitCnt As Integer
            Dim AreaCode, PriGrpID As String
            Dim grp As Group
            Dim SplAgtInfo As List(Of AgentDetails)
            Dim lResult As Long
            Dim nSplitId As Integer
            Dim agentcnt As Integer
            Dim SplitID As String
            Dim Extension As String
            Dim AgtDetailsStr As String
            Dim Name As String
            Dim ExternalInfo As String
            Dim agentNameExt As String
            Dim Usable As String
            Dim objagt As AgentDetails
            Dim objSplitAgtList As SplitAgentList

            'Clear all the array
            Array.Clear(strTmpGrpNames, 0, strTmpGrpNames.Length)

            '********** CTIGetGroup **********
            '=============================================================
            ' Get Group list
            '*************************************************************
            '**1. Set Group Data 
            AxSCall1.OptionData = strCenterID(0) & strAreaCode(0)
            ' OptionData must be set before CtiGetGroupsEx and carries the center ID and area code
            ' of slot 0.
            lRes = AxSCall1.CtiGetGroupsEx(10)

            Call ShowLastErrorMsg("GetGroups", "frmACDAgent::GetGroups", False, False, True, True, False)
            If lRes = 0 Then
                GrpExList = AxSCall1.GroupsExList
                ' GroupsExList starts with a 4-character count followed by 35-character records: a
                ' 5-character area code and a 30-character primary group ID. For i = 2 these
                ' fields are read from positions 75 and 80.
                SplitCnt = CInt(GrpExList.Substring(0, 4))
                For i = 0 To SplitCnt - 1
                    AreaCode = Space(5)
                    PriGrpID = Space(30)
                    AreaCode = MidH(GrpExList, 5 + i * 35, 5)
                    PriGrpID = MidH(GrpExList, 10 + i * 35, 30)
                Next i
            End If
            '********** End CtiGetGroup ***********

            '********** Get System wide parameters ***********
            GrpInfo = AxSCall1.CtiGetSystemWideParameter(3)
            ' The raw group table is logged before parsing, so a malformed reply can be inspected.
            If nLogLevel > 0 Then
                Log(5, 1, "LOG", "", "GrpList", "", 0, GrpInfo)
            End If

            ReDim SgAreaCode(30) ' 0 to Range-1
            ReDim SgGrpID(30)
            ReDim SgGrpName(30)
            ReDim TmpGrpID(30)
            ReDim GrpIDs(30)

            lEvents = -1
            grpList = New List(Of Group)
			'Extract Information from the SysData Return Message.
            If Trim(GrpInfo.Substring(0, 4)) <> vbNullString Then
                ' GrpInfo uses 43-character records after a 4-character count: area 2, primary ID
                ' 5, secondary ID 5, use flag 1, name 30. For i = 1 these are read from positions
                ' 48, 50, 55, 60 and 61. If the count field is blank, GroupCnt stays 0 and grpList
                ' stays empty, so the loops below do nothing.
                GroupCnt = CInt(GrpInfo.Substring(0, 4))
                If GroupCnt > 0 Then
                    For i = 0 To GroupCnt - 1
                        grp = New Group
                        grp.strAreaCode = MidH(GrpInfo, 5 + 43 * i, 2)
                        grp.strPriGID = MidH(GrpInfo, 7 + 43 * i, 5)
                        grp.strSecGID = MidH(GrpInfo, 12 + 43 * i, 5)
                        grp.strGrpUseCheck = MidH(GrpInfo, 17 + 43 * i, 1)
                        grp.strGrpName = MidH(GrpInfo, 18 + 43 * i, 30)
                        grpList.Add(grp)
                    Next i
                End If
            End If
            ' Initialize the Group id strings
            For i = 0 To 7
                ' Each of the eight configured slots gets a key of the form
                ' area-primary-secondary, matching the SplitName built below. A slot with any
                ' blank part gets an empty key and matches no group.
                If Trim(strCenterID(i)) <> "" And _
                Trim(strAreaCode(i)) <> "" And _
                Trim(strPriGId(i)) <> "" And _
                Trim(strSecGId(i)) <> "" Then
                    strGrpID(i) = strAreaCode(i) & "-" & strPriGId(i) & "-" & strSecGId(i)
                Else
                    strGrpID(i) = ""
                End If
            Next i
            ' If the splits were not selected, then select all the 
            ' Splits by Default
            If strSplitList(0) = vbNullString Then
                ' An empty first entry in strSplitList means no splits were chosen, so bFlag makes
                ' the loop below also copy every matched group name into strSplitList.
                bFlag = True
            End If
            For i = 0 To 7
                For j = 0 To GroupCnt - 1
                    ' Find centerid, AreaCode, 
                    grp = grpList.Item(j)
                    SplitName = grp.strAreaCode & "-" & grp.strPriGID & "-" & grp.strSecGID
                    ' When a slot key matches a group, the trimmed group name is stored at the
                    ' same slot index in strTmpGrpNames. Slots with no match keep the value left
                    ' by the Array.Clear above.
                    If strGrpID(i) = SplitName Then
                        If bFlag Then
                            strSplitList(i) = Trim(grp.strGrpName)
                        End If
                        strTmpGrpNames(i) = Trim(grp.strGrpName)
                    End If
                    grp = Nothing
                Next
            Next i

            ' this code will get group members of all splits
            grpAgtList = New List(Of SplitAgentList)
            ' Every group, starting with group 0, is queried for agents.
            For j = 0 To GroupCnt - 1
                grp = grpList.Item(j)
                ' Groups whose primary or secondary ID is the wildcard string are not queried for
                ' agents and get no entry in grpAgtList.
                If grp.strPriGID <> "*****" And _
                grp.strSecGID <> "*****" Then
                    SplAgtInfo = New List(Of AgentDetails)
                    ' The split ID sent to the control joins the three parts with no separators,
                    ' 12 characters in all, unlike the dashed key used above.
                    SplitID = grp.strAreaCode & grp.strPriGID & grp.strSecGID
                    lResult = AxSCall1.CtiGetSplitAgents(0, SplitID) '0 = All Agents  
                    Call ShowLastErrorMsg("CtiGetSplitAgents", "", False, False, True, True, False)
                    ' A nonzero result logs the agent out and leaves without setting the return
                    ' value, so the function returns False.
                    If lResult <> 0 Then
                        MsgBox("Failed to get Split Agent list. Logging Out", MsgBoxStyle.Exclamation)
                        Call AxSCall1.CtiLogout()
                        Call AgentLogout()
                        Me.Cursor = Cursors.Default
                        Exit Function
                    End If
                    AgtDetailsStr = AxSCall1.AgentsList
                    agentcnt = CInt(AgtDetailsStr.Substring(0, 4)) 'first 4 bytes contains total no. of agents
                    If agentcnt > 0 Then
                        objSplitAgtList = New SplitAgentList()
                        objSplitAgtList.strSplitID = SplitID
                        For nSplitId = 0 To agentcnt - 1
                            objagt = Nothing
                            Name = ""
                            Extension = ""
                            ExternalInfo = ""
                            agentNameExt = ""
                            Usable = ""
                            ' After the count, each agent record is 48 characters at zero-based
                            ' offsets: extension 8, name 30, external info 8, usable flag 1, last
                            ' flag 1. For agent 2 the record starts at 4 + 96 = 100, so the name
                            ' spans 108 to 137 and the usable flag sits at 146.
                            Extension = AgtDetailsStr.Substring(4 + nSplitId * 48, 8)
                            Name = AgtDetailsStr.Substring(4 + nSplitId * 48 + 8, 30)
                            ExternalInfo = AgtDetailsStr.Substring(4 + nSplitId * 48 + 8 + 30, 8)
                            Usable = AgtDetailsStr.Substring(4 + nSplitId * 48 + 8 + 30 + 8, 1)
                            agentNameExt = AgtDetailsStr.Substring(4 + nSplitId * 48 + 8 + 30 + 8 + 1, 1)
                            objagt = New AgentDetails(Extension, Name, ExternalInfo, agentNameExt)
                            objagt.strUsable = Usable
                            objSplitAgtList.AgtDetailsList.Add(objagt)
                        Next
                        ' Only splits with at least one agent are added, so an index into
                        ' grpAgtList does not line up with the same index in grpList.
                        grpAgtList.Add(objSplitAgtList)
                    End If
                End If
                grp = Nothing
            Next j

            '*********** End Get System wide parameters ********

		Catch excep As System.Exception
            MsgBox(objRes.LoadString(1634), MsgBoxStyle.Critical)
            'Log the error.
            If nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "", "", 0, "getGroups: " & excep.ToString)
            End If
			' Any parsing or control error also ends the agent session, the same as a failed agent
			' query.
			Call AxSCall1.CtiLogout()
			Call AgentLogout()
            Me.Cursor = Cursors.Default
			getGroups = False
			Exit Function
		End Try

		getGroups = True
	End Function

    Friend Function GetSplitName(ByVal strSplitID As String) As String
        Dim i As Integer = 0
        Dim sSplitName As String = ""

        For i = 0 To grpList.Count - 1
            If (grpList(i).strPriGID <> "*****") And _
                (grpList(i).strSecGID <> "*****") Then
                ' The incoming ID carries a "00" prefix in front of the 12-character area, primary
                ' and secondary IDs, so the same prefix is added before comparing. Wildcard groups
                ' are never matched.
                If Trim(strSplitID) = "00" & grpList(i).strAreaCode & grpList(i).strPriGID & grpList(i).strSecGID Then
                    sSplitName = grpList(i).strGrpName
                    Exit For
                End If
            End If
        Next
        ' Returns an empty string when no group matches or grpList is empty.
        GetSplitName = Trim(sSplitName)
    End Function
	''
	'<SUMMARY>
	' Gets the Group Resolution Code Information and Assigns it to Global Object Array
	'</SUMMARY>
	Friend Function GetGroupsResCode() As Boolean
		Dim DataPointer2 As Integer
		Dim i As Integer
        Dim ListGroupID As String
		Dim GroupResBuffer As Long
        Dim GrpResCodeList As String
        Dim bGrpResCode() As Byte
		Try
			DataPointer2 = 0
            ' The number of named slots is counted first because it has to lead the request
            ' string.
            For i = LBound(strTmpGrpNames) To UBound(strTmpGrpNames)
                If strTmpGrpNames(i) <> vbNullString Then
                    DataPointer2 = DataPointer2 + 1
                End If
            Next
            ' The request starts with the count as plain digits, for example "3". It is followed
            ' by center, area, primary and secondary ids for each named slot, in slot order.
            ListGroupID = DataPointer2
            For i = LBound(strTmpGrpNames) To UBound(strTmpGrpNames)
                If strTmpGrpNames(i) <> vbNullString Then
                    ListGroupID = ListGroupID & strCenterID(i) & strAreaCode(i) & strPriGId(i) & strSecGId(i)
                End If
            Next i
            ' The reply is parsed only when ShowLastErrorMsg returns 0 below.
            GrpResCodeList = AxSCall1.CtiGroupResultCodeList(ListGroupID)
            bGrpResCode = System.Text.Encoding.Unicode.GetBytes(GrpResCodeList)
            GrpResCodeList = System.Text.Encoding.Unicode.GetString(bGrpResCode, 0, bGrpResCode.Length)
            GroupResBuffer = ShowLastErrorMsg("GroupResultCode", "frmACDAgent::GetGroupsResCode", False, True, False, True, False)
            If (GroupResBuffer = 0) Then
                If nLogLevel > 0 Then
                    Log(5, 1, "LOG", "", "GroupResCode", "", 0, GrpResCodeList)
                End If

                DataPointer2 = 4 'Group Position Data
                ' After a 4-character count, each record is 78 characters at zero-based offsets:
                ' group ID 14, code 2, name 30, code 2, name 30. Record 1 starts at 82, so its
                ' second code is read from 128.
                For i = 0 To CInt(GrpResCodeList.Substring(0, 4)) - 1
                    ' The global array grows by one entry per record. When the count is 0 the loop
                    ' does not run and grpResCode keeps its earlier contents.
                    ReDim Preserve grpResCode(i)
                    grpResCode(i) = New GroupResCode
                    grpResCode(i).GrpID = GrpResCodeList.Substring(DataPointer2, 14)
                    DataPointer2 = DataPointer2 + 14
                    grpResCode(i).ResCode1 = GrpResCodeList.Substring(DataPointer2, 2)
                    DataPointer2 = DataPointer2 + 2
                    grpResCode(i).ResCodeName1 = GrpResCodeList.Substring(DataPointer2, 30)
                    DataPointer2 = DataPointer2 + 30
                    grpResCode(i).ResCode2 = GrpResCodeList.Substring(DataPointer2, 2)
                    DataPointer2 = DataPointer2 + 2
                    grpResCode(i).ResCodeName2 = GrpResCodeList.Substring(DataPointer2, 30)
                    DataPointer2 = DataPointer2 + 30
                Next i
            End If
		Catch excep As System.Exception
            'Log the error.
            If nLogLevel > 0 Then
                ' DataPointer2 is logged as nCnt, giving the offset where parsing stopped, or the
                ' slot count if the failure came before parsing.
                Log(5, 1, "ERR", "", "GroupResCode", "", 0, excep.Message & ", nCnt = " & DataPointer2)
            End If
			' VB names are not case-sensitive, so this assigns the function's own return value.
			getGroupsResCode = False
			Exit Function
		End Try
		getGroupsResCode = True
	End Function
    Friend Function getAgentSplits() As Boolean
        Dim objD1 As AlroLioSplit
        Dim objD2 As AlroLioSplit
        Dim strVals() As String
        Dim nIndex As Integer
        Dim i As Integer
        Try
            ' The eight split statistic slots are reset, so a slot left without a name below stays
            ' Nothing.
            For i = 0 To 7
                strSplitStats(i) = Nothing
            Next

            ' ReDim with upper bound 28 gives 29 entries, indices 0 to 28.
            ReDim strVals(28)
            objD1 = New AlroLioSplit("", strVals)

            objD1.Values(0) = "0"
            objD1.Values(1) = "0"
            objD1.Values(2) = "0"
            objD1.Values(3) = "0"
            objD1.Values(4) = "0"
            objD1.Values(5) = "0"
            objD1.Values(6) = "0"
            objD1.Values(7) = "0"
            objD1.Values(8) = "0"
            objD1.Values(9) = "0"
            objD1.Values(10) = "0"
            objD1.Values(11) = "0"
            objD1.Values(12) = "0"
            objD1.Values(13) = "0"
            objD1.Values(14) = "0"
            objD1.Values(15) = "0"
            objD1.Values(16) = "0"
            objD1.Values(17) = "0"
            objD1.Values(18) = "0"
            objD1.Values(19) = "0"
            objD1.Values(20) = "0"
            objD1.Values(21) = "0"
            objD1.Values(22) = "0"
            objD1.Values(23) = "0"
            objD1.Values(24) = "0"
            ' Entries 25 and 26 start as zero times in hh:mm:ss form; every other entry starts as
            ' "0".
            objD1.Values(25) = "00:00:00"
            objD1.Values(26) = "00:00:00"
            objD1.Values(27) = "0"
            objD1.Values(28) = "0"
            For nIndex = 0 To strTmpGrpNames.Length - 1
                If Trim(strTmpGrpNames(nIndex)) <> "" Then
                    ' Every named slot receives the same objD1.Values array, together with its
                    ' group name from strTmpGrpNames.
                    strSplitStats(nIndex) = New AlroLioSplit(strTmpGrpNames(nIndex), objD1.Values)
                    objD2 = Nothing
                Else
                    strSplitStats(nIndex) = Nothing
                End If

            Next nIndex
            Array.Clear(objD1.Values, 0, 28)
        Catch excep As System.Exception
            MsgBox("Unable to get Agent Split List. Login Failed!", MsgBoxStyle.Critical)
            'Log the error.
            If nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "", "", 0, "getAgentSplits: " & excep.ToString)
            End If
            ' The failure message says login failed, and False is returned to the caller.
            Return False
        End Try
        Return True
    End Function
End Class
