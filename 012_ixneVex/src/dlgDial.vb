''' <summary>
''' Lets the agent pick a destination and dial it. On load, the form asks the owner's AxSCall1
''' control for each group's agent list. It parses the fixed-width records into three parallel
''' arrays, sorts them by name, fills the agent branch of trvACDList, and then copies the owner's
''' favorites into the favorites branch. Clicking a tree node or a LVAgtList row puts a number in
''' txtNumber and sets the owner's nCallType, which btnSave_Click reads to decide whether to call
''' MakeCall. The form reads and writes the owner's nCallType, strLastDialed and pntDialPos, so
''' Me.Owner must be a frmACDAgent before Load runs.
''' </summary>
Public Class dlgDial

    Private pntLocation As System.Drawing.Point = Nothing
    ''' <summary>
    ''' pntX and pntY hold the cursor's offset from the form's top-left corner, captured when a drag
    ''' starts.
    ''' </summary>
    Private pntX As Integer
    Private pntY As Integer
    ''' <summary>
    ''' Set on mouse down over the title bar, title label or system button, and cleared on mouse up;
    ''' mouse moves only reposition the form while it is True.
    ''' </summary>
    Private blnDragging As Boolean
    Private callid As Integer
    ''' <summary>
    ''' Shared across groups, with indexes 0 to 100 at first, growing when more agents come; nCurInd
    ''' is the next free slot.
    ''' </summary>
    Dim strAgtKeyArr(100) As String
    ''' <summary>
    ''' strAgtArr holds the caret-joined record and strAgtNameArr the trimmed name, at the same
    ''' index as the matching key in strAgtKeyArr.
    ''' </summary>
    Dim strAgtArr(100) As String
    Dim strAgtNameArr(100) As String
    Private nCurInd As Integer = 0
    ''' <summary>
    ''' Decides whether the first click in txtNumber wipes its text; see txtNumber_Click and
    ''' txtNumber_TextChanged for how it flips.
    ''' </summary>
    Private bFirstClick As Boolean = False
    ''' <summary>
    ''' Guards against a second press running the dial path while the first is still in progress; it
    ''' is reset only when the number is empty.
    ''' </summary>
    Dim bBtnSavePrs As Boolean = False

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If bBtnSavePrs = False Then
            bBtnSavePrs = True
            ' An empty number shows message 1713 and leaves the dialog open for another try.
            If txtNumber.Text <> "" Then
                Me.DialogResult = DialogResult.OK
                ' dial from number
                ' Transfer Dialog and Dial Dialog are the SAME
                Me.Visible = False
                ' nCallType is reset to 0 each time the dialog is shown, so a number typed by hand
                ' with no tree selection is treated as 1. For any value other than 1, no call is
                ' placed here, but the dialog still closes with OK.
                If CType(Me.Owner, frmACDAgent).nCallType = 0 Then
                    CType(Me.Owner, frmACDAgent).nCallType = 1
                End If
                If CType(Me.Owner, frmACDAgent).nCallType = 1 Then
                    CType(Me.Owner, frmACDAgent).MakeCall(Trim(txtNumber.Text))
                    ' Stored after dialing so the next Load can prefill txtNumber with it.
                    CType(Me.Owner, frmACDAgent).strLastDialed = Trim(txtNumber.Text)
                End If


            Else
                ' no number selected
                If Not CType(Me.Owner, frmACDAgent).IsPopVisible Then
                    MsgBox(objRes.LoadString(1713), MsgBoxStyle.Exclamation)
                Else
                    MsgBox(objRes.LoadString(1713), MsgBoxStyle.Exclamation Or MsgBoxStyle.Question Or MsgBoxStyle.SystemModal)
                End If
                bBtnSavePrs = False
                Exit Sub
            End If
            ' Saves the position on every exit path (save, cancel and close) so the owner knows
            ' where the dialog last stood.
            CType(Me.Owner, frmACDAgent).pntDialPos = MyBase.Location
            MyBase.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' agent cancels
        MyBase.DialogResult = DialogResult.Cancel
        CType(Me.Owner, frmACDAgent).pntDialPos = MyBase.Location
        MyBase.Close()
    End Sub

    ''' <summary>
    ''' Draws a bevel around the panel, light on the top and left edges and dark on the right and
    ''' bottom, which gives a raised look.
    ''' </summary>
    Private Sub pnlPlatform_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPlatform.Paint

        e.Graphics.DrawLine(System.Drawing.Pens.AntiqueWhite, 0, 0, pnlPlatform.Width, 0)
        e.Graphics.DrawLine(System.Drawing.Pens.AntiqueWhite, 0, 0, 0, pnlPlatform.Height)
        e.Graphics.DrawLine(System.Drawing.Pens.DarkGray, pnlPlatform.Width - 1, 0, pnlPlatform.Width - 1, pnlPlatform.Height)
        e.Graphics.DrawLine(System.Drawing.Pens.DarkGray, 0, pnlPlatform.Height - 1, pnlPlatform.Width, pnlPlatform.Height - 1)

    End Sub

    Private Sub trvACDList_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvACDList.NodeMouseClick
        Dim ndeRoot As System.Windows.Forms.TreeNode
        Dim i As Integer
        ' Only leaf nodes act. Walking up Parent once per level reaches the top-level node, whose
        ' Name (ndeSplit, ndeAgent or ndeFave) tells which branch was clicked.
        If e.Node.Nodes.Count = 0 Then
            Dim node_level As Integer = e.Node.Level
            ndeRoot = e.Node
            For i = 1 To node_level
                ndeRoot = ndeRoot.Parent
            Next
            ' group selected for transfer
            If ndeRoot.Name = "ndeSplit" Then
                ' split was selected, hide the agent list
                If LVAgtList.Visible = True Then
                    ' 365 is the collapsed height with LVAgtList hidden; DisplayGrpAgents grows
                    ' the form to 500 when it shows the list.
                    Me.Height = 365

                    LVAgtList.Visible = False
                End If
                txtNumber.Text = e.Node.Text
                CType(Me.Owner, frmACDAgent).nCallType = 2
            End If
            If ndeRoot.Name = "ndeAgent" Then

                If Not node_level = 0 Then
                    Dim initAgent(3) As String
                    If CType(Me.Owner, frmACDAgent).nLogLevel > 0 Then
                        Call Log(5, 1, "LOG", "", "", "", 0, e.Node.Name)
                    End If
                    ' Agent node keys are built in Load as ID^type^name^strTime, so element 0 is
                    ' the agent ID that gets dialed. The Split result replaces the four-slot array
                    ' declared above.
                    initAgent = e.Node.Name.Split("^"c)
                    If CType(Me.Owner, frmACDAgent).nLogLevel > 0 Then
                        Call Log(5, 1, "LOG", "", "", "", 0, initAgent(0))
                    End If
                    ' agent selected
                    If Not (initAgent(0) Is Nothing) And Not IsIP_format(initAgent(0)) Then
                        txtNumber.Text = Trim(initAgent(0))
                        CType(Me.Owner, frmACDAgent).nCallType = 1
                    End If
                End If

            End If

            If ndeRoot.Name = "ndeFave" Then
                ' favorite
                If LVAgtList.Visible = True Then
                    Me.Height = 365
                    LVAgtList.Visible = False
                End If
                ' Favorite node keys are built in Load as strDests & "^" & strTypes, so
                ' strSplit(0) is the destination and strSplit(1) the type. The node text is copied
                ' first and stays in txtNumber unless a branch below replaces or clears it.
                If Not (e.Node.Level = 0) Then
                    txtNumber.Text = e.Node.Text
                    Dim strSplit(2) As String
                    If Not (e.Node.Name = Nothing) Then
                        If Not e.Node.Level = 0 Then
                            strSplit = e.Node.Name.Split("^"c)
                            ' The match is binary, so it is case-sensitive. For agent favorites,
                            ' the number is the part of the destination after "$". For example,
                            ' "x$1234" gives "1234", while "x$" or a destination with no "$" shows
                            ' message 1712.
                            If InStr(strSplit(1), "Agent", CompareMethod.Binary) <> 0 Then
                                Dim strTmp(2) As String
                                strTmp = Split(strSplit(0), "$")
                                If strTmp.Length > 1 AndAlso Not (strTmp(1) Is Nothing) Then
                                    If Not Trim(strTmp(1)) = Nothing Then
                                        ' fave agent
                                        txtNumber.Text = Trim(strTmp(1))
                                        CType(Me.Owner, frmACDAgent).nCallType = 1
                                    Else
                                        ' the agent was logged out previously, show an error
                                        If Not CType(Me.Owner, frmACDAgent).IsPopVisible Then
                                            MsgBox(objRes.LoadString(1712), MsgBoxStyle.Exclamation)
                                        Else
                                            MsgBox(objRes.LoadString(1712), MsgBoxStyle.Exclamation Or MsgBoxStyle.Question Or MsgBoxStyle.SystemModal)
                                        End If
                                        ' Only this branch clears txtNumber. The branch for a
                                        ' destination with no "$" leaves the node text in place.
                                        txtNumber.Text = ""
                                    End If
                                Else
                                    ' the agent was deleted previously, show an error
                                    If Not CType(Me.Owner, frmACDAgent).IsPopVisible Then
                                        MsgBox(objRes.LoadString(1712), MsgBoxStyle.Exclamation)
                                    Else
                                        MsgBox(objRes.LoadString(1712), MsgBoxStyle.Exclamation Or MsgBoxStyle.Question Or MsgBoxStyle.SystemModal)
                                    End If
                                End If
                            Else
                                If strSplit(1) = "External" Then
                                    txtNumber.Text = Trim(strSplit(0))
                                    CType(Me.Owner, frmACDAgent).nCallType = 1
                                End If
                                ' Split favorites set nCallType to 2, so btnSave_Click does not
                                ' call MakeCall for them.
                                If strSplit(1) = "Split" Then
                                    txtNumber.Text = Trim(strSplit(0))
                                    CType(Me.Owner, frmACDAgent).nCallType = 2
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Hides rather than closes, so the form and its filled tree remain for the owner to show
    ''' again.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        CType(Me.Owner, frmACDAgent).pntDialPos = MyBase.Location
        Me.Hide()
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Captions are loaded from resources right after the designer builds the controls, before
        ' Load runs.
        InitCOmpText()
        ' Add any initialization after the InitializeComponent() call.
        Me.lblTitle.Parent = Me.picTitleBar
    End Sub

    ''' <summary>
    ''' Load requires Me.Owner to be a frmACDAgent, because it drives the owner's AxSCall1 control
    ''' and reads its favorites list and last dialed number.
    ''' </summary>
    Private Sub dlgTransfer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim currGroup As Group
        Dim i As Integer
        Dim nodAgent As TreeNode
        Dim ipdst As String
        Dim IPphone As String
        Dim lRet As Long
        Dim strAgentsList As String

        ' agent list initially hidden
        Me.Height = 365
        LVAgtList.Visible = False

        With LVAgtList

            .CheckBoxes = False
            .GridLines = True
            .FullRowSelect = True
            .View = View.Details

            .Columns.Add(objRes.LoadString(1666))
            .Columns(0).Width = 50
            .Columns.Add(objRes.LoadString(1667))
            .Columns(1).Width = 50
            ' The caption of the third column is resource 1472 without its last character.
            .Columns.Add(objRes.LoadString(1472).SubString(0, objRes.LoadString(1472).Length - 1))
            .Columns(2).Width = 75
            .Columns.Add(objRes.LoadString(1486))
            .Columns(3).Width = 64

        End With
        ' fill agent key and name arrays
        trvACDList.Nodes("ndeSplit").Remove()
        ' The loop starts at grpList index 1. Groups whose primary or secondary GID is "*****" are
        ' skipped.
        For i = 1 To grpList.Count - 1
            currGroup = grpList.Item(i)
            If Not (currGroup.strPriGID = "*****") And Not (currGroup.strSecGID = "*****") Then
                ipdst = currGroup.strSecGID & " " & Trim(currGroup.strGrpName)
                ' The request target is "00" followed by area code, primary GID and secondary GID.
                ' It is handed to the control through OptionData before CtiGetAgentsList is
                ' called.
                IPphone = "00" & currGroup.strAreaCode & currGroup.strPriGID & currGroup.strSecGID
                CType(Me.Owner, frmACDAgent).AxSCall1.OptionData = IPphone
                lRet = CType(Me.Owner, frmACDAgent).AxSCall1.CtiGetAgentsList(10)
                CType(Me.Owner, frmACDAgent).ShowLastErrorMsg("CtiGetAgentsList", "", False, False, False, True, False)
                If lRet = 0 Then
                    strAgentsList = CType(Me.Owner, frmACDAgent).AxSCall1.AgentsList
                    ' A reply of 14 characters or fewer holds only the header and no agent count,
                    ' so it is not parsed.
                    If strAgentsList.Length > 14 Then
                        Call AddAgents(strAgentsList)
                    End If
                Else
                    ' A failed request leaves Load at once. Agents gathered from earlier groups
                    ' then never reach the tree, and favorites, the last dialed number and
                    ' ExpandAll are skipped too.
                    Exit Sub
                End If
            End If

            currGroup = Nothing

        Next i

        nodAgent = trvACDList.Nodes("ndeAgent")
        trvACDList.SelectedNode = nodAgent
        ' clear extra unused strings from arrays
        For i = 0 To strAgtArr.Length - 1
            If strAgtArr(i) = Nothing Then
                strAgtArr(i) = "ZZZZ"
                strAgtKeyArr(i) = "ZZZZ"
                strAgtNameArr(i) = "ZZZZ"
            End If
        Next i
        ' sort arrays
        Dim temparr(strAgtNameArr.Length - 1) As String
        Array.Copy(strAgtNameArr, temparr, strAgtNameArr.Length)
        Array.Sort(strAgtNameArr, strAgtArr)
        Array.Sort(temparr, strAgtKeyArr)
        Array.Clear(temparr, 0, temparr.Length)

        ' add sorted array items to treeview
        For i = 0 To strAgtArr.Length - 1
            If strAgtArr(i) <> "ZZZZ" Then
                If strAgtNameArr(i) <> "ZZZZ" Then
                    ' The node key is the caret-joined record that the click handler splits, and
                    ' the node text is the agent's name.
                    trvACDList.SelectedNode.Nodes.Add(strAgtArr(i), strAgtNameArr(i))
                    If CType(Me.Owner, frmACDAgent).nLogLevel > 0 Then
                        Call Log(5, 1, "LOG", "", "AGtkey", "", 0, strAgtArr(i))
                    End If
                End If
            End If
        Next i
        ' grab favorites from the open favorites list
        If Not (CType(CType(Me.Owner, frmACDAgent).childFrmFavList, frmFavoritesList) Is Nothing) Then
            Dim nodFav As System.Windows.Forms.TreeNode
            For i = 0 To CType(CType(Me.Owner, frmACDAgent).childFrmFavList, frmFavoritesList).strFaves.Length - 1
                nodFav = Nothing
                If Not CType(CType(Me.Owner, frmACDAgent).childFrmFavList, frmFavoritesList).strFaves(i) = "ZZZZ" Then
                    If Not CType(CType(Me.Owner, frmACDAgent).childFrmFavList, frmFavoritesList).strTypes(i) = "Split" Then
                        nodFav = trvACDList.Nodes("ndeFave").Nodes.Add(CType(CType(Me.Owner, frmACDAgent).childFrmFavList, frmFavoritesList).strDests(i) & "^" & CType(CType(Me.Owner, frmACDAgent).childFrmFavList, frmFavoritesList).strTypes(i), CType(CType(Me.Owner, frmACDAgent).childFrmFavList, frmFavoritesList).strFaves(i))
                    End If
                End If
            Next i
        End If
        ' show last dialed number
        If Not (CType(Me.Owner, frmACDAgent).strLastDialed = Nothing) Then
            ' Setting the text raises TextChanged, which sets bFirstClick. Resetting it afterwards
            ' makes the first click in the box clear this prefilled number.
            txtNumber.Text = Trim(CType(Me.Owner, frmACDAgent).strLastDialed)
            bFirstClick = False
        End If
        trvACDList.ExpandAll()

    End Sub

    ''' <summary>
    ''' Shows the agents of one reply in LVAgtList, expanding the form first. It parses the same
    ''' layout as AddAgents, and each row shows the ID, the state description for the type, the name
    ''' and the strTime field.
    ''' </summary>
    Private Sub DisplayGrpAgents(ByRef oNode As TreeNode, ByVal strRes As String)

        Dim lvi As ListViewItem
        Dim cnt As Integer
        Dim strID As String
        Dim strType As String
        Dim strName As String
        Dim strTime As String
        Dim idx As Integer
        Dim cnt2 As Integer

        If LVAgtList.Visible = False Then
            Me.Height = 500
            LVAgtList.Visible = True
        End If
        With LVAgtList

            cnt = 49
            cnt2 = 14
            ' The four characters after the 14-character header give the record count, and records
            ' of 49 characters follow from offset 18.
            idx = CInt(strRes.Substring(cnt2, 4))

            ' The list is cleared first, so it only ever shows the agents of the latest reply.
            .Items.Clear()
            For i As Integer = 0 To idx - 1
                strID = strRes.Substring(cnt2 + 4 + (cnt * i), 8)
                strType = strRes.Substring(cnt2 + 4 + 8 + 8 + 30 + (cnt * i), 1)
                strName = strRes.Substring(cnt2 + 4 + 8 + 8 + (cnt * i), 30)
                strTime = strRes.Substring(cnt2 + 4 + 8 + (cnt * i), 8)

                lvi = .Items.Add(Trim(strID))
                lvi.SubItems.Add(GetAgtStateDescription(Trim(strType)))
                lvi.SubItems.Add(Trim(strName))
                lvi.SubItems.Add(Trim(strTime))
            Next
        End With

    End Sub

    ''' <summary>
    ''' Parses one CtiGetAgentsList reply into the shared arrays, adding only records whose trimmed
    ''' strTime field is not already a key. Any exception, such as a reply shorter than its stated
    ''' count, is logged and ends parsing for that reply, but the records stored before it are kept.
    ''' </summary>
    Private Sub AddAgents(ByVal strKey As String)

        Dim cnt As Integer = 0
        Dim idx As Integer = 0
        Dim i As Integer = 0
        Dim strID As String
        Dim strType As String
        Dim strName As String
        Dim strTime As String
        Dim inde As Integer

        Try
            cnt = 49
            idx = 14
            If strKey <> Nothing Then
                If strKey.Length >= idx + 4 Then

                    i = CInt(strKey.Substring(idx, 4))

                    For n As Integer = 0 To i - 1
                        ' Within record n, which starts at 18 + 49n, the layout is ID (8), strTime
                        ' (8), name (30) and type (1). For example, record 1 starts at 67: the ID
                        ' runs from 67 to 74, strTime from 75 to 82, the name from 83 to 112, and
                        ' the type sits at 113.
                        strID = strKey.Substring(idx + 4 + (cnt * n), 8)
                        strType = strKey.Substring(idx + 4 + 8 + 8 + 30 + (cnt * n), 1)
                        strName = strKey.Substring(idx + 4 + 8 + 8 + (cnt * n), 30)
                        strTime = strKey.Substring(idx + 4 + 8 + (cnt * n), 8)
                        ' A record whose strTime equals strAgentStructure(1) is not added.
                        If Not Trim(strTime) = Trim(strAgentStructure(1)) Then
                            ' add the key
                            inde = Array.IndexOf(strAgtKeyArr, Trim(strTime))
                            If inde = -1 Then
                                ' nCurInd is never reset, so the arrays fill across every
                                ' AddAgents call of this load, and they grow when they are full.
                                If nCurInd = strAgtKeyArr.Length Then
                                    ' ReDim Preserve with upper bound nCurInd adds exactly one
                                    ' slot. For example, a full array of length 101 becomes length
                                    ' 102, and the new slot 101 is filled next.
                                    ReDim Preserve strAgtKeyArr(nCurInd)
                                    ReDim Preserve strAgtNameArr(nCurInd)
                                    ReDim Preserve strAgtArr(nCurInd)
                                End If
                                strAgtKeyArr(nCurInd) = Trim(strTime)
                                strAgtNameArr(nCurInd) = Trim(strName)
                                strAgtArr(nCurInd) = Trim(strID) & "^" & Trim(strType) & "^" & Trim(strName) & "^" & Trim(strTime)
                                nCurInd += 1
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            If CType(Me.Owner, frmACDAgent).nLogLevel > 0 Then
                Call Log(5, 1, "ERR", "", "dlgDial:AddAgents", "", 0, ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Records the cursor's offset from the form's corner at drag start. For example, with the form
    ''' at (100,100) and a press at (130,110), the offset is (30,10).
    ''' </summary>
    Private Function StoreLocation() As Boolean
        Try
            pntX = MousePosition.X - Me.Location.X
            pntY = MousePosition.Y - Me.Location.Y
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Moves the form so the grab point stays under the cursor. Continuing the example, a cursor at
    ''' (200,150) puts the form at (170,140). Only a held left button moves it.
    ''' </summary>
    Private Function UpdateLocation(ByVal e As MouseEventArgs) As Boolean
        Try
            If e.Button = MouseButtons.Left Then
                pntLocation = MousePosition
                pntLocation.X -= pntX
                pntLocation.Y -= pntY
                MyBase.Location = pntLocation
            End If
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Sub picTitleBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseDown
        Try
            Call StoreLocation()
            blnDragging = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try

    End Sub

    Private Sub picTitleBar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseUp
        ' toggle a flag so the form isn't moved unless it should be moved
        blnDragging = False

        ' so there wouldn't be unpredictable movement of the form.
    End Sub


    Private Sub picTitleBar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseMove
        Try
            If blnDragging Then
                Call UpdateLocation(e)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub lblTitle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown
        Try
            Call StoreLocation()
            blnDragging = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try

    End Sub

    Private Sub lblTitle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseUp
        ' toggle a flag so the form isn't moved unless it should be moved
        blnDragging = False

        ' so there wouldn't be unpredictable movement of the form.
    End Sub

    Private Sub lblTitle_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseMove
        Try
            If blnDragging Then
                Call UpdateLocation(e)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub btnSystem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseDown
        Try
            Call StoreLocation()
            blnDragging = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub btnSystem_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseUp
        ' toggle a flag so the form isn't moved unless it should be moved
        blnDragging = False

        ' so there wouldn't be unpredictable movement of the form.
    End Sub

    Private Sub btnSystem_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseMove
        Try
            If blnDragging Then
                Call UpdateLocation(e)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub InitCOmpText()

        Try
            lblTitle.Text = objRes.LoadString(1481)
            GroupBox1.Text = objRes.LoadString(1475)
            Label1.Text = objRes.LoadString(1476)
            Label2.Text = objRes.LoadString(1477)
            Label3.Text = objRes.LoadString(1483)
            ' The "&" prefix makes the next letter the button's keyboard mnemonic.
            btnSave.Text = "&" & objRes.LoadString(1482)
            btnCancel.Text = "&" & objRes.LoadString(1463)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub LVAgtList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LVAgtList.Click

        If LVAgtList.SelectedItems.Count > 0 Then
            Dim LvThrdItem As ListViewItem
            LvThrdItem = LVAgtList.SelectedItems(0)
            ' agent selected
            If Not (LvThrdItem.Text = Nothing) And Not IsIP_format(LvThrdItem.Text) Then
                txtNumber.Text = Trim(LvThrdItem.Text)
                CType(Me.Owner, frmACDAgent).nCallType = 1
            End If
        End If

    End Sub


    Private Sub dlgDial_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' Runs each time the dialog appears, so a selection from an earlier showing does not carry
        ' over into the next dial.
        CType(Me.Owner, frmACDAgent).nCallType = 0
    End Sub

    Private Sub txtNumber_Click(sender As Object, e As System.EventArgs) Handles txtNumber.Click
        ' The first click clears the box so a prefilled number need not be deleted by hand. Once
        ' text has been typed or set by a selection, TextChanged sets the flag and the click no
        ' longer clears it.
        If bFirstClick = False Then
            bFirstClick = True
            txtNumber.Text = ""
            txtNumber.Focus()
        End If
    End Sub

    Private Sub txtNumber_TextChanged(sender As Object, e As System.EventArgs) Handles txtNumber.TextChanged
        If bFirstClick = False Then
            bFirstClick = True
        End If
    End Sub
End Class
