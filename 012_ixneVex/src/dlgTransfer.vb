' Lets an agent pick a call-transfer destination and passes the choice to the owning frmACDAgent,
' which most handlers reach by casting Owner. On load it fills a tree with three kinds of
' destination: split groups (only during an ACD inbound call), agents gathered from
' CtiGetAgentsList for each secondary group, and favourites. Clicking a leaf, clicking an agent
' list row or typing a number records the destination in the owner's nxferType, strLastDialed,
' strXferGrpID and strXferGrpName. Shown clears those fields, and any change to txtNumber resets
' nxferType to 0, so handlers set the text first and the type after. Save then either completes
' the transfer through performXfer or starts a consultative one through InitXfer.
#Region "---- Options ----"
Option Explicit On
#End Region

#Region "---- Imports ----"
Imports ixneVex.modUtil
Imports ixneVex.modCommon
Imports System.Windows
#End Region

Public Class dlgTransfer

#Region "-- Attributes --"
    ''' <summary>
    ''' Scratch point for the form's new top-left corner during a title-bar drag.
    ''' </summary>
    Dim pntLocation As New Point
    ''' <summary>
    ''' Cursor offset from the form's top-left corner. StoreLocation captures it when a drag starts,
    ''' and UpdateLocation subtracts it.
    ''' </summary>
    Dim pntX As Integer
    Dim pntY As Integer
    ''' <summary>
    ''' Set by MouseDown and cleared by MouseUp on the title bar, its label or the system button.
    ''' MouseMove moves the form only while it is True.
    ''' </summary>
    Dim blnDragging As Boolean
    Dim callid As Integer

    'Private members
    Dim strAgtKeyArr(100) As String
    ''' <summary>
    ''' Parallel to strAgtKeyArr and strAgtNameArr. strAgtKeyArr holds each agent's trimmed device
    ''' and is searched to skip duplicates, and strAgtNameArr holds the trimmed name. Each slot here
    ''' stores 'id^state^name^device' and later becomes the key of an agent tree node.
    ''' </summary>
    Dim strAgtArr(100) As String
    Dim strAgtNameArr(100) As String

    ''' <summary>
    ''' This is the next free slot in the three parallel arrays, which start with 101 entries and
    ''' grow when full. It is never reset, so slots fill across all groups.
    ''' </summary>
    Dim nCurInd As Integer = 0

    ''' <summary>
    ''' Guards btnSave against running twice. It is cleared only when the empty-number check fails,
    ''' so after a save goes through, further clicks do nothing.
    ''' </summary>
    Dim bBtnsavePrs As Boolean = False

#End Region

#Region "--- Frontend Processing ---"

    ''' <summary>
    ''' nxferType 0 means nothing was picked from the tree or list, so the typed number becomes a
    ''' number (type 2) transfer; an empty box shows the warning and lets the user try again. Type 1
    ''' (group) always goes through performXfer. Type 2 does so only when Blind is checked;
    ''' otherwise InitXfer starts a consultative transfer.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Dim arrParam(0) As Object
        If bBtnsavePrs = True Then
            Exit Sub
        End If
        bBtnsavePrs = True

        Me.DialogResult = Windows.Forms.DialogResult.OK
        If CType(Me.Owner, ixneVex.frmACDAgent).nxferType = 0 Then
            If txtNumber.Text <> "" Then
                CType(Me.Owner, ixneVex.frmACDAgent).nxferType = 2
                CType(Me.Owner, ixneVex.frmACDAgent).strLastDialed = Trim(txtNumber.Text)
            Else
                ' The system-modal style is used only while the owner reports its pop as visible.
                If CType(Me.Owner, ixneVex.frmACDAgent).IsPopVisible = False Then
                    MsgBox(objRes.LoadString(1692), MsgBoxStyle.Exclamation)
                Else
                    'Fixed Bug 311
                    MsgBox(objRes.LoadString(1692), MsgBoxStyle.Exclamation Or MsgBoxStyle.Question Or MsgBoxStyle.SystemModal)
                End If
                If CType(Me.Owner, ixneVex.frmACDAgent).nLogLevel > 0 Then
                    Log(5, 1, "ERR", "", "", "dlgTransfer::btnSave_Click", 0, objRes.LoadString(1692))
                End If
                bBtnsavePrs = False
                Exit Sub
            End If
        End If

        ' The dialog is hidden before the owner runs the transfer. Its position is then copied to
        ' the owner's pntXferPos, as Cancel and Close also do.
        Me.Visible = False
        If (CType(Me.Owner, ixneVex.frmACDAgent).nxferType = 1) Then
            CType(Me.Owner, ixneVex.frmACDAgent).performXfer()
        Else
            If (Me.chkBlind.Checked = True) Then
                CType(Me.Owner, ixneVex.frmACDAgent).performXfer()
            Else
                CType(Me.Owner, ixneVex.frmACDAgent).InitXfer()
            End If
        End If

        If Not Me.Owner Is Nothing Then
            CType(Me.Owner, ixneVex.frmACDAgent).pntXferPos = Me.Location
        End If
        ' Closing raises FormClosing, which refreshes the owner's agent state display.
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        CType(Me.Owner, ixneVex.frmACDAgent).pntXferPos = Me.Location
        Me.Close()
    End Sub

#End Region

#Region "---- Main Functionality ----"

    ''' <summary>
    ''' Draws a one-pixel raised edge: light lines along the top and left, dark lines along the
    ''' right and bottom.
    ''' </summary>
    Private Sub pnlPlatform_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPlatform.Paint
        e.Graphics.DrawLine(Drawing.Pens.AntiqueWhite, 0, 0, pnlPlatform.Width, 0)
        e.Graphics.DrawLine(Drawing.Pens.AntiqueWhite, 0, 0, 0, pnlPlatform.Height)
        e.Graphics.DrawLine(Drawing.Pens.DarkGray, pnlPlatform.Width - 1, 0, pnlPlatform.Width - 1, pnlPlatform.Height)
        e.Graphics.DrawLine(Drawing.Pens.DarkGray, 0, pnlPlatform.Height - 1, pnlPlatform.Width, pnlPlatform.Height - 1)

    End Sub

#End Region

    ''' <summary>
    ''' Only leaf nodes count. Walking up Level parents from the clicked node reaches the root
    ''' (ndeSplit, ndeAgent or ndeFave), whose name picks the destination kind. Each branch sets
    ''' txtNumber before nxferType because the text change resets nxferType to 0.
    ''' </summary>
    Private Sub trvACDList_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvACDList.NodeMouseClick
        Dim nLvl As Integer
        Dim nodeTmp As TreeNode
        Dim nLoop As Integer
        Dim strTypeSlctd As String()
        Dim resArr As String()
        Dim strResArr() As String

        If e.Node.Nodes.Count <> 0 Then
            Return
        End If
        'Only continue if the node selected corresponds to a destination rather
        'than having the user click on the Splits, Agents or Favorites nodes.

        nLvl = e.Node.Level
        nodeTmp = e.Node
        For nLoop = 1 To nLvl
            nodeTmp = nodeTmp.Parent
        Next

        ' Only a secondary group (level 3) is named by its group ID; an area or primary group with
        ' no splits below it is a leaf too, but its name is only the tree's own key.
        If nodeTmp.Name = "ndeSplit" AndAlso nLvl = 3 Then 'If the destination type is a Split
            If lvAgtList.Visible Then 'Set the Agent panel invisible
                Me.Height = 365
                Me.lvAgtList.Visible = False
            End If
            ' Node text is 'secondaryID name', and the node key is '00'+area+primary+secondary,
            ' the same string passed to CtiGetAgentsList as OptionData.
            Me.txtNumber.Text = e.Node.Text
            CType(Me.Owner, ixneVex.frmACDAgent).nxferType = 1
            CType(Me.Owner, ixneVex.frmACDAgent).strXferGrpID = e.Node.Name
            ' Drops the first six characters of the text, which are the secondary ID and its space
            ' when that ID is five characters long, as the '*****' placeholder is.
            CType(Me.Owner, ixneVex.frmACDAgent).strXferGrpName = e.Node.Text.Substring(6)
        End If

        ' Agent node keys are strAgtArr entries of the form 'id^state^name^device', so element 0
        ' of the split is the agent ID that gets dialled.
        If nodeTmp.Name = "ndeAgent" AndAlso nLvl <> 0 Then 'Else if the destination type is an Agent
            ReDim strTypeSlctd(3)
            If CType(Me.Owner, ixneVex.frmACDAgent).nLogLevel > 0 Then
                Log(5, 1, "LOG", "", "", "", 0, e.Node.Name)
            End If
            strTypeSlctd = CType(e.Node.Name, String).Split("^"c)
            If CType(Me.Owner, ixneVex.frmACDAgent).nLogLevel > 0 Then
                Log(5, 1, "LOG", "", "", "", 0, strTypeSlctd(0))
            End If

            ' An ID that IsIP_format accepts leaves txtNumber and nxferType unchanged, so Save
            ' falls back to whatever text is in the box.
            If strTypeSlctd(0) IsNot Nothing And IsIP_format(strTypeSlctd(0)) = False Then
                CType(Me.Owner, ixneVex.frmACDAgent).strLastDialed = (Trim(strTypeSlctd(0)))
                Me.txtNumber.Text = (Trim(strTypeSlctd(0)))
                CType(Me.Owner, ixneVex.frmACDAgent).nxferType = 2
            End If
        End If


        ' Favourite keys are 'destination^type' as built in dlgTransfer_Load. The node text is the
        ' favourite's display name, which txtNumber shows first.
        If nodeTmp.Name = "ndeFave" Then 'Else if the user selects a favorite
            If lvAgtList.Visible Then
                Me.Height = 365
                Me.lvAgtList.Visible = False
            End If

            If e.Node.Level = 0 Then
                Return
            End If

            Me.txtNumber.Text = e.Node.Text
            ReDim resArr(2)

            ' In Visual Basic, comparing a string to Nothing is also True for an empty string, so
            ' an empty key returns here as well.
            If e.Node.Name = Nothing Or e.Node.Level = 0 Then
                Return
            End If

            resArr = CType(e.Node.Name, String).Split("^"c)

            ' For agent favourites, the destination part is split again on '$', and the trimmed
            ' text after it is the number dialled. For example, the key 'x$1234^Agent' yields
            ' 1234.
            If InStr(resArr(1), "Agent") Then 'If the destination type is an Agent
                ReDim strResArr(2)
                strResArr = Split(resArr(0), "$")

                If Not (strResArr(1)) Is Nothing Then
                    If Trim(strResArr(1)) <> Nothing Then
                        Me.txtNumber.Text = Trim(strResArr(1))
                        CType(Me.Owner, ixneVex.frmACDAgent).nxferType = 2
                        CType(Me.Owner, ixneVex.frmACDAgent).strLastDialed = Trim(strResArr(1))
                    Else 'Else What we get after the $ is nothing. Invalid destination type
                        If CType(Me.Owner, ixneVex.frmACDAgent).IsPopVisible = False Then
                            MsgBox(objRes.LoadString(1712), MsgBoxStyle.Exclamation)
                        Else
                            'Fixed Bug 311
                            MsgBox(objRes.LoadString(1712), MsgBoxStyle.Exclamation Or MsgBoxStyle.Question Or MsgBoxStyle.SystemModal)
                        End If
                        Me.txtNumber.Text = ""
                    End If
                Else 'Pressed on the agent icon 
                    If CType(Me.Owner, ixneVex.frmACDAgent).IsPopVisible = False Then
                        MsgBox(objRes.LoadString(1712), MsgBoxStyle.Exclamation)
                    Else
                        'Fixed Bug 311
                        MsgBox(objRes.LoadString(1712), MsgBoxStyle.Exclamation Or MsgBoxStyle.Question Or MsgBoxStyle.SystemModal)
                    End If
                End If

            Else
                ' External favourites dial the whole destination part while txtNumber keeps
                ' showing the favourite name. Split favourites use it as the group ID and the
                ' favourite name as the group name. Any other type leaves nxferType at 0 after the
                ' text change, so Save dials the displayed name as a typed number.
                If (resArr(1) = "External") Then 'If the destination is an External Number
                    CType(Me.Owner, ixneVex.frmACDAgent).nxferType = 2
                    CType(Me.Owner, ixneVex.frmACDAgent).strLastDialed = (Trim(resArr(0)))

                ElseIf (resArr(1) = "Split") Then 'If the destination id a Split
                    CType(Me.Owner, ixneVex.frmACDAgent).nxferType = 1
                    CType(Me.Owner, ixneVex.frmACDAgent).strXferGrpID = resArr(0)
                    CType(Me.Owner, ixneVex.frmACDAgent).strXferGrpName = e.Node.Text
                End If


            End If

        End If


    End Sub

    ''' <summary>
    ''' Fills lvAgtList from an agents-list string with the same layout AddAgents parses, growing
    ''' the form to 500 pixels to show the list. The count at offset 14 drives the loop. Items is
    ''' cleared first, so only this string's agents appear, each with its state turned into text by
    ''' GetAgtStateDescription.
    ''' </summary>
    Private Sub DisplayGrpAgents(ByRef oNode As TreeNode, ByVal strRes As String)
        Dim ntotsize As Integer = 49    'Total size of structure containing Agt id + Agt state
        Dim nagentSz As Integer = 14  'Size of channel number structure
        Dim nrecharr As Integer = 0
        Dim nagtIndex As Integer

        If lvAgtList.Visible = False Then 'Leave space for Agent list
            Me.Height = 500
            lvAgtList.Visible = True
        End If

        nagtIndex = CType(strRes.Substring(nagentSz, 4), Integer)
        With lvAgtList
            Dim lvAgentItem As ListViewItem
            Dim AgtId As String
            Dim AgtName As String
            Dim AgtDev As String
            Dim AgtStatus As String
            .Items.Clear()
            For nrecharr = 0 To nagtIndex - 1
                AgtId = strRes.Substring(nagentSz + 4 + ntotsize * nrecharr, 8)
                AgtStatus = strRes.Substring(nagentSz + 4 + 8 + 8 + 30 + ntotsize * nrecharr, 1)
                AgtName = strRes.Substring(nagentSz + 4 + 8 + 8 + ntotsize * nrecharr, 30)
                AgtDev = strRes.Substring(nagentSz + 4 + 8 + ntotsize * nrecharr, 8)
                lvAgentItem = .Items.Add(AgtId)
                lvAgentItem.SubItems.Add(GetAgtStateDescription(AgtStatus))
                lvAgentItem.SubItems.Add(Trim(AgtName))
                lvAgentItem.SubItems.Add(Trim(AgtDev))
            Next nrecharr
        End With
    End Sub


    ''' <summary>
    ''' Parses one CtiGetAgentsList result into the three parallel arrays. The string has 14 header
    ''' characters, then a 4-digit count at offset 14, then 49-character records from offset 18.
    ''' Each record holds the ID (8) at +0, device (8) at +8, name (30) at +16 and state (1) at +46.
    ''' For the second record (nrecharr 1), that puts the ID at 67, device at 75, name at 83 and
    ''' state at 113.
    ''' </summary>
    Private Sub AddAgents(ByVal strKey As String)
        Dim ntotsize As Integer = 0
        Dim nagentSz As Integer = 0
        Dim nagtIndex As Integer = 0

        Dim agent_id As String
        Dim agent_state As String
        Dim agent_name As String
        Dim agent_device As String

        Dim nrecharr As Integer
        Dim nindex As Integer

        Try
            ntotsize = 49
            nagentSz = 14
            ' Strings shorter than 18 characters hold no count and are ignored; Load already skips
            ' results of 14 characters or fewer.
            If strKey <> Nothing Then
                If strKey.Length >= nagentSz + 4 Then
                    nagtIndex = CType(strKey.Substring(nagentSz, 4), Integer)
                    For nrecharr = 0 To nagtIndex - 1

                        agent_id = strKey.Substring(nagentSz + 4 + ntotsize * nrecharr, 8)
                        agent_state = strKey.Substring(nagentSz + 4 + 8 + 8 + 30 + ntotsize * nrecharr, 1)
                        agent_name = strKey.Substring(nagentSz + 4 + 8 + 8 + ntotsize * nrecharr, 30)
                        agent_device = strKey.Substring(nagentSz + 4 + 8 + ntotsize * nrecharr, 8)


                        If Trim(agent_device) <> Trim(strAgentStructure(1)) Then
                            'Only if the agent is not logged in as the same lineid
                            'Substrings---------------< Agt Id >....< ddev ><  astate><......Agt Name.........>
                            nindex = System.Array.IndexOf(Me.strAgtKeyArr, Trim(agent_device))
                            If nindex = -1 Then
                                ' Grows all three arrays by one slot: ReDim Preserve to upper
                                ' bound nCurInd gives length nCurInd + 1, exactly room for the new
                                ' entry.
                                If nCurInd = strAgtKeyArr.Length Then
                                    ReDim Preserve strAgtKeyArr(nCurInd)
                                    ReDim Preserve strAgtNameArr(nCurInd)
                                    ReDim Preserve strAgtArr(nCurInd)
                                End If
                                strAgtKeyArr(nCurInd) = Trim(agent_device)
                                strAgtNameArr(nCurInd) = Trim(agent_name)
                                strAgtArr(nCurInd) = Trim(agent_id) & "^" & _
                                                    Trim(agent_state) & "^" & _
                                                    Trim(agent_name) & "^" & _
                                                    Trim(agent_device)
                                nCurInd = nCurInd + 1
                            End If

                        End If
                    Next nrecharr
                End If
            End If
        Catch ex As Exception
            ' A parse failure, such as a non-numeric count or a record cut short, drops the rest
            ' of this string; agents already stored stay.
            If CType(Me.Owner, ixneVex.frmACDAgent).nLogLevel > 0 Then
                Log(5, 1, "ERR", "", "dlgDial:AddAgents", "", 0, ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Hides rather than closes, so FormClosing and its owner refresh do not run, and the tree and
    ''' arrays stay as loaded.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        CType(Me.Owner, ixneVex.frmACDAgent).pntXferPos = Me.Location
        Me.Hide()
    End Sub


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Captions are localized right after the designer builds the controls. Reparenting
        ' lblTitle onto picTitleBar makes the label part of the title bar.
        InitCompText()

        ' Add any initialization after the InitializeComponent() call.

        Me.lblTitle.Parent = Me.picTitleBar
    End Sub

    ''' <summary>
    ''' Runs on every close, from Save or Cancel, to refresh the owner's agent state.
    ''' </summary>
    Private Sub dlgTransfer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CType(Me.Owner, ixneVex.frmACDAgent).DisplayAgtState()

    End Sub

    ''' <summary>
    ''' Builds the destination tree in four stages: the split hierarchy, an agent query per
    ''' secondary group, sorted agent nodes, then favourites.
    ''' </summary>
    Private Sub dlgTransfer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim nLoop As Integer
        Dim oGroup As Group
        Dim PriNodeText As String
        Dim GrpNodeText As String
        Dim nNd As Integer
        Dim priNode As TreeNode
        Dim areaNode As TreeNode
        Dim secNode As TreeNode
        Dim strState As String
        Dim brecord As Boolean = False
        Dim lResult As Long
        Dim strResArra() As String
        Dim nfaveCount As Integer

        ' Starts compact with the agent list hidden. DisplayGrpAgents enlarges the form to 500,
        ' and a split or favourite click shrinks it back to 365.
        Me.Height = 365
        Me.lvAgtList.Visible = False

        With lvAgtList
            .CheckBoxes = False
            .GridLines = True
            .FullRowSelect = True
            .View = View.Details
            .Columns.Add(objRes.LoadString(1666))
            .Columns(0).Width = 50
            .Columns.Add(objRes.LoadString(1667))
            .Columns(1).Width = 50
            ' This header drops the last character of resource string 1472.
            .Columns.Add(objRes.LoadString(1472).SubString(0, objRes.LoadString(1472).Length - 1))
            .Columns(2).Width = 75
            .Columns.Add(objRes.LoadString(1486))
            .Columns(3).Width = 64
        End With

        nNd = grpList.Count 'Now we have to load the Split/Hunt Groups in the tree
        brecord = False
        ' The split tree is offered only during a call whose screen pop reports call type 'ACD
        ' Inbound'. Otherwise the whole ndeSplit branch is removed, and split favourites are
        ' hidden further down.
        If CType(Me.Owner, ixneVex.frmACDAgent).blnInCall Then
            If Not CType(Me.Owner, ixneVex.frmACDAgent).dlgScreenPop Is Nothing Then
                If CType(Me.Owner, ixneVex.frmACDAgent).dlgScreenPop.IsDisposed = False Then
                    If CType(CType(Me.Owner, ixneVex.frmACDAgent).dlgScreenPop, ixneVex.dlgScreenPop).callinfo.CallType = "ACD Inbound" Then
                        brecord = True
                    End If
                End If
            End If
        End If
        If brecord = True Then
            For nLoop = 0 To nNd - 1
                oGroup = grpList(nLoop)
                ' Area rows have both IDs set to '*****' and get key 'Ar'+area under ndeSplit.
                ' Primary rows (secondary '*****') go under their area as 'Pg'+primary+'Ar'+area,
                ' and secondary rows go under their primary with key '00'+area+primary+secondary.
                ' The passes run in this order because each looks up nodes the previous pass
                ' added.
                If (oGroup.strPriGID = "*****") And (oGroup.strSecGID = "*****") Then
                    GrpNodeText = oGroup.strAreaCode & " " & oGroup.strGrpName
                    PriNodeText = "Ar" & oGroup.strAreaCode
                    areaNode = trvACDList.Nodes.Item("ndeSplit").Nodes.Add(PriNodeText, GrpNodeText)
                    areaNode.Expand()
                End If
                oGroup = Nothing
            Next nLoop

            ' This loop and the two after it start at index 1, so grpList(0) is used only by the
            ' area pass.
            For nLoop = 1 To nNd - 1
                oGroup = grpList(nLoop)
                If (oGroup.strPriGID <> "*****") And (oGroup.strSecGID = "*****") Then
                    GrpNodeText = oGroup.strPriGID & " " & Trim(oGroup.strGrpName)
                    PriNodeText = "Ar" & oGroup.strAreaCode
                    areaNode = trvACDList.Nodes.Item("ndeSplit").Nodes.Item(PriNodeText)
                    PriNodeText = "Pg" & oGroup.strPriGID & "Ar" & oGroup.strAreaCode
                    Me.trvACDList.SelectedNode = areaNode
                    priNode = Me.trvACDList.SelectedNode.Nodes.Add(PriNodeText, GrpNodeText)
                    priNode.Expand()
                End If
                oGroup = Nothing
            Next nLoop

            For nLoop = 1 To nNd - 1
                oGroup = grpList(nLoop)
                If (oGroup.strPriGID <> "*****") And (oGroup.strSecGID <> "*****") Then
                    GrpNodeText = oGroup.strSecGID & " " & Trim(oGroup.strGrpName)
                    PriNodeText = "Ar" & oGroup.strAreaCode
                    areaNode = trvACDList.Nodes.Item("ndeSplit").Nodes.Item(PriNodeText)
                    Me.trvACDList.SelectedNode = areaNode
                    PriNodeText = "Pg" & oGroup.strPriGID & "Ar" & oGroup.strAreaCode
                    priNode = Me.trvACDList.SelectedNode.Nodes.Item(PriNodeText)
                    PriNodeText = "00" & oGroup.strAreaCode & oGroup.strPriGID & oGroup.strSecGID
                    Me.trvACDList.SelectedNode = priNode
                    secNode = Me.trvACDList.SelectedNode.Nodes.Add(PriNodeText, GrpNodeText)
                    secNode.Expand()
                End If
                oGroup = Nothing
            Next nLoop
        Else
            trvACDList.Nodes.Item("ndeSplit").Remove()
        End If


        ' Each secondary group is queried with OptionData set to its '00'+area+primary+secondary
        ' key. The query runs whether or not the split branch was built.
        For nLoop = 1 To nNd - 1

            oGroup = grpList(nLoop)
            'For each group we query the agents list
            If (oGroup.strPriGID <> "*****") And (oGroup.strSecGID <> "*****") Then

                GrpNodeText = oGroup.strSecGID & " " & Trim(oGroup.strGrpName)
                strState = "00" & oGroup.strAreaCode & oGroup.strPriGID & oGroup.strSecGID

                CType(Me.Owner, ixneVex.frmACDAgent).AxSCall1.OptionData = strState
                lResult = CType(Me.Owner, ixneVex.frmACDAgent).AxSCall1.CtiGetAgentsList(10)
                CType(Me.Owner, ixneVex.frmACDAgent).ShowLastErrorMsg("CtiGetAgentsList", "", False, False, False, True, False)
                If (lResult = 0) Then
                    Dim strResult As String = CType(Me.Owner, ixneVex.frmACDAgent).AxSCall1.AgentsList

                    ' Results of 14 characters or fewer carry no records.
                    If strResult.Length > 14 Then
                        Call AddAgents(strResult)
                    End If
                Else
                    ' A failed agent query skips only this group. Later groups, agent nodes and
                    ' favourites are still added.
                    Continue For
                End If
            End If
            oGroup = Nothing
        Next nLoop

        secNode = Me.trvACDList.Nodes.Item("ndeAgent")
        Me.trvACDList.SelectedNode = secNode

        ' Unused slots are filled with 'ZZZZ' so the sorts see no Nothing entries, and the
        ' sentinel rows are skipped when nodes are added.
        For nLoop = 0 To Me.strAgtArr.Length - 1
            If (Me.strAgtArr(nLoop) = Nothing) Then
                Me.strAgtArr(nLoop) = "ZZZZ"
                Me.strAgtKeyArr(nLoop) = "ZZZZ"
                Me.strAgtNameArr(nLoop) = "ZZZZ"
            End If
        Next nLoop

        ' strAgtNameArr is copied before it is sorted so the same unsorted names can reorder
        ' strAgtKeyArr. Both sorts use identical name keys, which keeps all three arrays aligned
        ' in name order.
        ReDim strResArra(Me.strAgtNameArr.Length - 1)
        Array.Copy(Me.strAgtNameArr, strResArra, Me.strAgtNameArr.Length)
        Array.Sort(Me.strAgtNameArr, Me.strAgtArr)
        Array.Sort(strResArra, Me.strAgtKeyArr)
        Array.Clear(strResArra, 0, strResArra.Length)

        ' Agent nodes go under ndeAgent, selected above, with the full record as key and the name
        ' as text.
        For nLoop = 0 To Me.strAgtArr.Length - 1
            If (Me.strAgtArr(nLoop) <> "ZZZZ") AndAlso (Me.strAgtNameArr(nLoop) <> "ZZZZ") Then
                Me.trvACDList.SelectedNode.Nodes.Add(Me.strAgtArr(nLoop), Me.strAgtNameArr(nLoop))
                If CType(Me.Owner, ixneVex.frmACDAgent).nLogLevel > 0 Then
                    Log(5, 1, "LOG", "", "AGtkey", "", 0, Me.strAgtArr(nLoop))
                End If
            End If
        Next nLoop


        ' Favourites come from the owner's frmFavoritesList, whose strFaves, strDests and strTypes
        ' are indexed together, with 'ZZZZ' marking an empty slot. Each node key is
        ' 'destination^type', which NodeMouseClick splits on '^'.
        If Not CType(CType(Me.Owner, ixneVex.frmACDAgent).childFrmFavList, ixneVex.frmFavoritesList) Is Nothing Then
            nfaveCount = CType(CType(Me.Owner, ixneVex.frmACDAgent).childFrmFavList, ixneVex.frmFavoritesList).strFaves.Length
            For nLoop = 0 To nfaveCount - 1
                priNode = Nothing
                If CType(CType(Me.Owner, ixneVex.frmACDAgent).childFrmFavList, ixneVex.frmFavoritesList).strFaves(nLoop) <> "ZZZZ" Then
                    If brecord = True Then
                        priNode = Me.trvACDList.Nodes.Item("ndeFave").Nodes.Add(CType(CType(Me.Owner, ixneVex.frmACDAgent).childFrmFavList, ixneVex.frmFavoritesList).strDests(nLoop) & "^" & CType(CType(Me.Owner, ixneVex.frmACDAgent).childFrmFavList, ixneVex.frmFavoritesList).strTypes(nLoop), CType(CType(Me.Owner, ixneVex.frmACDAgent).childFrmFavList, ixneVex.frmFavoritesList).strFaves(nLoop)) 'And child of the selected node
                    Else
                        ' Without the split branch, favourites whose type starts with 'S' are left
                        ' out.
                        If CType(CType(Me.Owner, ixneVex.frmACDAgent).childFrmFavList, ixneVex.frmFavoritesList).strTypes(nLoop).StartsWith("S") = False Then
                            priNode = Me.trvACDList.Nodes.Item("ndeFave").Nodes.Add(CType(CType(Me.Owner, ixneVex.frmACDAgent).childFrmFavList, ixneVex.frmFavoritesList).strDests(nLoop) & "^" & CType(CType(Me.Owner, ixneVex.frmACDAgent).childFrmFavList, ixneVex.frmFavoritesList).strTypes(nLoop), CType(CType(Me.Owner, ixneVex.frmACDAgent).childFrmFavList, ixneVex.frmFavoritesList).strFaves(nLoop)) 'And child of the selected node
                        End If

                    End If

                End If
            Next nLoop
        End If


        ' Everything is expanded, then the agent branch is scrolled into view.
        trvACDList.ExpandAll()

        Me.trvACDList.Nodes.Item("ndeAgent").EnsureVisible()


    End Sub

#Region "-- Form Base Processing --"

    ''' <summary>
    ''' Records the cursor's offset from the form corner. For a form at (100,100) clicked at
    ''' (130,110), it stores 30 and 10.
    ''' </summary>
    Private Function StoreLocation() As Boolean
        Try
            pntX = Control.MousePosition.X - Location.X
            pntY = Control.MousePosition.Y - Location.Y
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Moves the form so the stored offset is kept. With offset (30,10) and the cursor at
    ''' (200,150), the form goes to (170,140). Only left-button moves drag.
    ''' </summary>
    Private Function UpdateLocation(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                pntLocation = Control.MousePosition
                pntLocation.X -= pntX
                pntLocation.Y -= pntY
                Location = pntLocation
            End If
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The title bar, its label and the system button share one drag state, so a drag can start on
    ''' any of them.
    ''' </summary>
    Private Sub picTitleBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseDown
        Try
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub picTitleBar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseUp
        blnDragging = False
    End Sub

    Private Sub picTitleBar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseMove
        Try
            If blnDragging Then
                UpdateLocation(e)
            End If
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub lblTitle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown
        Try
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub lblTitle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseUp
        blnDragging = False
    End Sub

    Private Sub lblTitle_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseMove
        Try
            If blnDragging Then
                UpdateLocation(e)
            End If
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub


    Private Sub btnSystem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseDown
        Try
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub btnSystem_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseUp
        blnDragging = False
    End Sub

    Private Sub btnSystem_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseMove
        Try
            If blnDragging Then
                UpdateLocation(e)
            End If
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString() & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A row's first column is the agent ID, which becomes the number dialled just as in the agent
    ''' tree branch. Setting the text first keeps TextChanged from clearing the type.
    ''' </summary>
    Private Sub lvAgtList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvAgtList.Click
        Dim lvItem As ListViewItem 'Will be used to retrieve the agent skills

        If lvAgtList.SelectedItems.Count <= 0 Then
            Return
        End If

        lvItem = lvAgtList.SelectedItems(0)
        ' If the destination type is an Agent

        If Not (lvItem.Text = Nothing) And IsIP_format(lvItem.Text) = False Then
            CType(Me.Owner, ixneVex.frmACDAgent).strLastDialed = (Trim(lvItem.Text))
            Me.txtNumber.Text = (Trim(lvItem.Text))
            CType(Me.Owner, ixneVex.frmACDAgent).nxferType = 2
        End If

    End Sub



    ''' <summary>
    ''' Clears the destination on every showing, so a hidden and reshown dialog starts with no
    ''' choice even though its tree is unchanged.
    ''' </summary>
    Private Sub dlgTransfer_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        CType(Me.Owner, ixneVex.frmACDAgent).nxferType = 0
        CType(Me.Owner, ixneVex.frmACDAgent).strLastDialed = ""
        CType(Me.Owner, ixneVex.frmACDAgent).strXferGrpID = ""
        CType(Me.Owner, ixneVex.frmACDAgent).strXferGrpName = ""
    End Sub

    ''' <summary>
    ''' Exceptions are swallowed, so a failing resource leaves that caption and the ones after it at
    ''' their designer values.
    ''' </summary>
    Private Sub InitCompText()
        Try
            lblTitle.Text = objRes.LoadString(1513)
            GroupBox1.Text = objRes.LoadString(1475)
            Label1.Text = objRes.LoadString(1514)
            Label3.Text = objRes.LoadString(1515)
            Label2.Text = objRes.LoadString(1477)
            chkBlind.Text = objRes.LoadString(1516)
            btnSave.Text = "&" & objRes.LoadString(1517)
            btnCancel.Text = "&" & objRes.LoadString(1463)
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Typing, or any text set in code, marks the destination as typed; selection handlers
    ''' therefore set the type after the text.
    ''' </summary>
    Private Sub txtNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumber.TextChanged
        CType(Me.Owner, ixneVex.frmACDAgent).nxferType = 0
    End Sub
#End Region
End Class
