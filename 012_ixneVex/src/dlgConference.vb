' Runs a borderless conference dialog for an owning frmACDAgent. Load fills a tree with the
' owner's favorites and with agents gathered per split, and clicks on tree leaves or list rows put
' a destination into txtNumber. The agent lists arrive as fixed-width strings from the owner's
' AxSCall1 control. AddAgents parses them into three parallel arrays, which Load sorts by name
' before building nodes. btnSave then hands callid to the owner, either as a direct conference or
' as a consult, depending on chkBlind. Every handler reaches the owner through CType(Owner,
' frmACDAgent), so the dialog must be shown with that form as its Owner.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices.Marshal
Public Class dlgConference
    ''' <summary>
    ''' Drag state: pntX and pntY hold the cursor's offset from the form's top-left corner, captured
    ''' on mouse down. blnDragging is true between mouse down and mouse up on any title bar control.
    ''' </summary>
    Dim pntLocation As New Point
    Dim pntX As Integer
    Dim pntY As Integer
    Dim blnDragging As Boolean
    ''' <summary>
    ''' Call identifier passed to the owner's StartConference or StartConsult when the conference is
    ''' started.
    ''' </summary>
    Private callid As Integer
    Private strDest As String
    Private strAgtKeyArr(100) As String
    ''' <summary>
    ''' The three agent arrays run in parallel by index: key, display name and the node name
    ''' "ext^status^name^key". Each starts with 101 slots (0 to 100) and grows when full; nCurInd is
    ''' the next free slot across every split read during one Load.
    ''' </summary>
    Private strAgtArr(100) As String
    Private strAgtNameArr(100) As String
    Private nCurInd As Integer = 0
    ''' <summary>
    ''' Set on the first btnSave click so that a repeated click returns at once. It is cleared again
    ''' only when the number is empty and the dialog stays open.
    ''' </summary>
    Dim bBtnSavePrs As Boolean = False
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

        If bBtnSavePrs Then
            Exit Sub
        Else
            bBtnSavePrs = True
        End If

        ' Comparing with Nothing treats Nothing and the empty string alike, so a blank or
        ' all-space number stops here.
        If Trim(txtNumber.Text) = Nothing Then
            ' When the owner reports its pop-up as visible, the message box is made system modal
            ' so it shows above other windows.
            If Not CType(Owner, frmACDAgent).IsPopVisible Then
                MsgBox("No destination selected for conference. Conference cannot be started!", MsgBoxStyle.Exclamation)
            Else
                MsgBox("No destination selected for conference. Conference cannot be started!", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
            End If
            bBtnSavePrs = False
            Exit Sub
        End If
        ' The dialog is hidden and strLastDialed is set before either start call runs.
        Me.Visible = False

        DialogResult = System.Windows.Forms.DialogResult.OK
        CType(Owner, frmACDAgent).strLastDialed = txtNumber.Text
        ' A checked chkBlind calls StartConference directly; otherwise StartConsult is called with
        ' the "Conference" tag.
        If chkBlind.Checked Then
            CType(Owner, frmACDAgent).StartConference(callid)
        Else
            CType(Owner, frmACDAgent).StartConsult(callid, "Conference")
        End If
        ' The position is saved in pntConfPos on the save, cancel and close paths alike.
        If Not Owner Is Nothing Then
            CType(Owner, frmACDAgent).pntConfPos = Me.Location
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing with Cancel also raises FormClosing, which asks the owner to redisplay agent
        ' state.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        CType(Owner, frmACDAgent).pntConfPos = Me.Location
        Me.Close()

    End Sub


    ''' <summary>
    ''' Draws a raised one-pixel frame: light top and left edges, and dark right and bottom edges
    ''' placed at Width - 1 and Height - 1 so they fall inside the panel.
    ''' </summary>
    Private Sub pnlPlatform_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPlatform.Paint
        e.Graphics.DrawLine(Pens.AntiqueWhite, 0, 0, Me.pnlPlatform.Width, 0)
        e.Graphics.DrawLine(Pens.AntiqueWhite, 0, 0, 0, Me.pnlPlatform.Height)
        e.Graphics.DrawLine(Pens.DarkGray, Me.pnlPlatform.Width - 1, 0, Me.pnlPlatform.Width - 1, Me.pnlPlatform.Height)
        e.Graphics.DrawLine(Pens.DarkGray, 0, Me.pnlPlatform.Height - 1, Me.pnlPlatform.Width, Me.pnlPlatform.Height - 1)

    End Sub


    ''' <summary>
    ''' Only leaf nodes act. A node's Level is the number of Parent steps to its root, so after the
    ''' loop ndeParent is the root whose Name decides how the destination is read.
    ''' </summary>
    Private Sub trvACDList_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvACDList.NodeMouseClick
        If e.Node.Nodes.Count = 0 Then
            Dim i As Integer
            Dim ndeParent As TreeNode = e.Node

            i = e.Node.Level

            For iCntr As Integer = 1 To i
                ndeParent = ndeParent.Parent
            Next iCntr

            ' Picking a tree destination collapses the dialog back to 365 pixels and hides the
            ' agent list view that DisplayGrpAgents opens.
            If (ndeParent.Name = "ndeSplit") Then
                If lvAgentList.Visible Then
                    Me.Height = 365
                    lvAgentList.Visible = False
                End If

                txtNumber.Text = e.Node.Text

            End If

            If (ndeParent.Name = "ndeFave") Then
                Dim strArr(2) As String
                Dim strArr1(2) As String

                If lvAgentList.Visible Then
                    Me.Height = 365
                    lvAgentList.Visible = False
                End If

                ' Load keys favorite nodes as destination^type, so splitting on the caret gives
                ' the destination in strArr(0) and the type in strArr(1). A level 0 node is the
                ' root itself and is ignored.
                If e.Node.Level <> 0 Then
                    txtNumber.Text = e.Node.Text
                    Erase strArr
                    ReDim strArr(2)

                    If e.Node.Name <> Nothing Then
                        If e.Node.Level <> 0 Then
                            strArr = (e.Node.Name.Split("^"))
                            ' For an Agent type, the destination is split on "$" and only the part
                            ' after the first dollar sign is dialed. For example, "12$3456" gives
                            ' strArr1(1) = "3456", which becomes txtNumber and the owner's last
                            ' dialed number, with a live agent transfer type. A missing or blank
                            ' second part shows message 1712, and the blank case also clears
                            ' txtNumber.
                            If InStr(strArr(1), "Agent") Then
                                Erase strArr1
                                ReDim strArr1(2)
                                strArr1 = Split(strArr(0), "$")

                                If strArr1.Length > 1 AndAlso Not (strArr1(1) Is Nothing) Then
                                    If Trim(strArr1(1)) <> Nothing Then
                                        CType(Owner, frmACDAgent).nxferType = LIFE_XFER.xfLiveAgent
                                        CType(Owner, frmACDAgent).strLastDialed = Trim(strArr1(1))
                                        txtNumber.Text = Trim(strArr1(1))

                                    Else
                                        If Not CType(Owner, frmACDAgent).IsPopVisible Then
                                            MsgBox(objRes.LoadString(1712), MsgBoxStyle.Exclamation)
                                        Else
                                            MsgBox(objRes.LoadString(1712), MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                                        End If
                                        txtNumber.Text = ""
                                    End If
                                Else
                                    If Not CType(Owner, frmACDAgent).IsPopVisible Then
                                        MsgBox(objRes.LoadString(1712), MsgBoxStyle.Exclamation)
                                    Else
                                        MsgBox(objRes.LoadString(1712), MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                                    End If
                                End If
                            ElseIf strArr(1) = "External" Then
                                txtNumber.Text = Trim(strArr(0))
                            ElseIf strArr(1) = "Split" Then
                                txtNumber.Text = strArr(0)
                            End If
                        End If
                    End If
                End If
            ElseIf (ndeParent.Name = "ndeAgent") Then
                ' Agent node keys are ext^status^name^key as built by AddAgents, so strArr(0) is
                ' the extension. It is used only when IsIP_format returns False for it. The raw
                ' key and the extension are logged when the owner's nLogLevel is above zero.
                If i <> 0 Then

                    Dim strArr(3) As String

                    If CType(Owner, frmACDAgent).nLogLevel > 0 Then Call Log(5, 1, "LOG", "", "", "", 0, e.Node.Name)
                    strArr = (e.Node.Name.Split("^"))
                    If CType(Owner, frmACDAgent).nLogLevel > 0 Then Call Log(5, 1, "LOG", "", "", "", 0, strArr(0))

                    If strArr(0) Is Nothing = False And IsIP_format(strArr(0)) = False Then
                        CType(Owner, frmACDAgent).nxferType = LIFE_XFER.xfLiveAgent
                        CType(Owner, frmACDAgent).strLastDialed = Trim(strArr(0))
                        txtNumber.Text = Trim(strArr(0))
                    End If
                End If
            Else
                ' Any other root uses the leaf's Name, its tree key, as the number.
                txtNumber.Text = e.Node.Name
            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills lvAgentList from a fixed-width agent list and grows the dialog to 500 pixels to show
    ''' it. The layout is the one AddAgents reads: a four-digit count at offset 14, then that many
    ''' 49-character records starting at 18. Each record holds extension (8), key (8), name (30) and
    ''' a one-character status, and its last two characters are unread. For record 1 the extension
    ''' is at 67, the key at 75, the name at 83 and the status at 113. Rows show extension,
    ''' GetAgtStateDescription of the status, name and key.
    ''' </summary>
    Private Sub DisplayGrpAgents(ByRef oNode As TreeNode, ByVal strRes As String)
        Dim lngIndex As Integer, i As Integer
        Dim lngGrpCnt As Integer, lngRecCount As Integer, lngFldSize As Integer
        Dim strExt As String, straStatus As String, strName As String, strKEY As String
        Dim nExtIndex As Integer

        If Not lvAgentList.Visible Then
            Me.Height = 500
            lvAgentList.Visible = True
        End If

        lngFldSize = 49
        lngIndex = 14
        lngGrpCnt = CInt((strRes.Substring(lngIndex, 4)))

        Dim lvwItem As ListViewItem

        With lvAgentList
            .Items.Clear()

            For nExtIndex = 0 To lngGrpCnt - 1
                strExt = strRes.Substring((lngIndex + 4) + (lngFldSize * nExtIndex), 8)
                straStatus = strRes.Substring((lngIndex + 4) + 8 + 8 + 30 + (lngFldSize * nExtIndex), 1)
                strName = strRes.Substring((lngIndex + 4) + 8 + 8 + (lngFldSize * nExtIndex), 30)
                strKEY = strRes.Substring((lngIndex + 4) + 8 + (lngFldSize * nExtIndex), 8)

                lvwItem = .Items.Add(Trim(strExt))
                lvwItem.SubItems.Add(Trim(GetAgtStateDescription(straStatus)))
                lvwItem.SubItems.Add(Trim(strName))
                lvwItem.SubItems.Add(Trim(strKEY))
            Next

        End With

    End Sub

    ''' <summary>
    ''' Parses one split's agent list into the three parallel arrays. A record is skipped when its
    ''' key equals strAgentStructure(1) or is already stored, so an agent in several splits is
    ''' listed once. A string shorter than 18 characters has no count and adds nothing. A
    ''' non-numeric count or a record past the end of the string throws, is logged when nLogLevel is
    ''' above zero, and keeps any agents stored before it.
    ''' </summary>
    Private Sub AddAgents(ByVal strKey As String)
        Dim lngIndex As Integer, lngGrpCnt As Integer, lngFldSize As Integer
        Dim strExt As String, straStatus As String, strName As String
        Dim strAgtKey As String, i As Integer, nExtIndex As Integer

        lngFldSize = 0
        lngIndex = 0
        lngGrpCnt = 0

        Try

            lngFldSize = 49
            lngIndex = 14
            If (CType(Owner, frmACDAgent).nLogLevel) > 0 Then Call Log(5, 1, "LOG", "", "AddAgents", "", 0, "strKey:" & strKey)
            If strKey <> Nothing Then
                If strKey.Length >= lngIndex + 4 Then
                    lngGrpCnt = CInt((strKey.Substring(lngIndex, 4)))

                    For nExtIndex = 0 To lngGrpCnt - 1
                        strExt = strKey.Substring((lngIndex + 4) + (lngFldSize * nExtIndex), 8)
                        straStatus = strKey.Substring((lngIndex + 4) + 8 + 8 + 30 + (lngFldSize * nExtIndex), 1)
                        strName = strKey.Substring((lngIndex + 4) + 8 + 8 + (lngFldSize * nExtIndex), 30)
                        strAgtKey = strKey.Substring((lngIndex + 4) + 8 + (lngFldSize * nExtIndex), 8)
                        If Trim(strAgtKey) <> Trim(strAgentStructure(1)) Then
                            ' IndexOf scans every slot, unused ones included, and compares against
                            ' the trimmed keys as stored.
                            i = Array.IndexOf(Me.strAgtKeyArr, Trim(strAgtKey))
                            If i = -1 Then
                                ' When every slot is used, ReDim Preserve to upper bound nCurInd
                                ' adds exactly one slot: 101 slots with nCurInd = 101 become 102.
                                ' All three arrays grow together so their indexes stay aligned.
                                If nCurInd = strAgtKeyArr.Length Then
                                    ReDim Preserve strAgtKeyArr(nCurInd)
                                    ReDim Preserve strAgtNameArr(nCurInd)
                                    ReDim Preserve strAgtArr(nCurInd)
                                End If
                                strAgtKeyArr(nCurInd) = Trim(strAgtKey)
                                strAgtNameArr(nCurInd) = Trim(strName)
                                strAgtArr(nCurInd) = Trim(strExt) & "^" & Trim(straStatus) & "^" & Trim(strName) & "^" & Trim(strAgtKey)
                                nCurInd = nCurInd + 1
                            End If
                        End If

                    Next
                End If
            End If

        Catch ex As Exception
            If (CType(Owner, frmACDAgent).nLogLevel) > 0 Then Call Log(5, 1, "ERR", "", "dlgConference:AddAgents", "", 0, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Hides instead of closing, so the form and its filled tree stay alive, FormClosing is not
    ''' raised and the owner's DisplayAgtState is not called.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        CType(Owner, frmACDAgent).pntConfPos = Me.Location
        Me.Hide()
    End Sub
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Captions are loaded after InitializeComponent because the controls exist only then.
        InitComponentText()

        ' As a child of picTitleBar, lblTitle draws over the title bar picture, and its location
        ' is measured from that picture box.
        lblTitle.Parent = Me.picTitleBar

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Runs when the dialog closes through btnSave or btnCancel, and tells the owner to refresh its
    ''' agent state display.
    ''' </summary>
    Private Sub dlgConference_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CType(Owner, frmACDAgent).DisplayAgtState()
    End Sub
    ''' <summary>
    ''' Builds the destination tree once per load: favorites first, then agents from each split,
    ''' sorted by name. The dialog starts collapsed at 365 pixels with the agent list view hidden.
    ''' </summary>
    Private Sub dlgTransfer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim idx As Integer, idxCnt As Integer
        Dim strGrpId As String, strKey As String
        Dim grp As Group
        Dim nNode As TreeNode
        Dim strarrPri() As String
        Dim lngRetCode As Long
        Dim strAgentRes As String
        Dim iRes As Integer


        Me.Height = 365
        lvAgentList.Visible = False

        'Favourites in ACD List tree
        If Not CType(CType(Owner, frmACDAgent).childFrmFavList, frmFavoritesList) Is Nothing Then
            idxCnt = CType(CType(Owner, frmACDAgent).childFrmFavList, frmFavoritesList).strFaves.Length()
            For idx = 0 To idxCnt - 1
                Dim nDestnNde As TreeNode = Nothing
                ' Slots holding "ZZZZ" and types starting with "S" are skipped. Each added node is
                ' keyed destination^type so NodeMouseClick can split it, and it shows the
                ' favorite's text.
                If CType(CType(Owner, frmACDAgent).childFrmFavList, frmFavoritesList).strFaves(idx) <> "ZZZZ" Then
                    If Not CType(CType(Owner, frmACDAgent).childFrmFavList, frmFavoritesList).strTypes(idx).StartsWith("S") Then
                        nDestnNde = trvACDList.Nodes("ndeFave").Nodes.Add(CType(CType(Owner, frmACDAgent).childFrmFavList, frmFavoritesList).strDests(idx) & "^" & CType(CType(Owner, frmACDAgent).childFrmFavList, frmFavoritesList).strTypes(idx), CType(CType(Owner, frmACDAgent).childFrmFavList, frmFavoritesList).strFaves(idx))
                    End If
                End If
            Next
        End If

        'Design of the agent listview that appear in case '+' is clicked on any group in tree
        With lvAgentList
            .CheckBoxes = False
            .GridLines = True
            .FullRowSelect = True
            .View = View.Details
            .Columns.Add(objRes.LoadString(1666))
            .Columns(0).Width = 50
            .Columns.Add(objRes.LoadString(1667))
            .Columns(1).Width = 50
            ' The third header drops the last character of resource string 1472.
            .Columns.Add(objRes.LoadString(1472).SubString(0, objRes.LoadString(1472).Length - 1))
            .Columns(2).Width = 75
            .Columns.Add(objRes.LoadString(1486))
            .Columns(3).Width = 64
        End With

        ' The split branch is removed, so splits feed only the agent branch.
        trvACDList.Nodes("ndeSplit").Remove()

        'gets split list and collects the agents of each split
        iRes = grpList.Count
        iRes = grpList.Count
        ' The loop runs from 1 to Count - 1 and skips groups whose primary or secondary id is
        ' "*****". The request key is "00" followed by area code, primary id and secondary id,
        ' passed through OptionData before CtiGetAgentsList.
        For idx1 As Integer = 1 To (iRes - 1)
            grp = grpList(idx1)
            If (grp.strPriGID <> "*****") And (grp.strSecGID <> "*****") Then
                strGrpId = grp.strSecGID & " " & Trim(grp.strGrpName)
                strKey = "00" & grp.strAreaCode & grp.strPriGID & grp.strSecGID

                CType(Owner, frmACDAgent).AxSCall1.OptionData = strKey
                lngRetCode = CType(Owner, frmACDAgent).AxSCall1.CtiGetAgentsList(10)
                CType(Owner, frmACDAgent).ShowLastErrorMsg("CtiGetAgentsList", "", False, False, False, True, False)
                ' ShowLastErrorMsg runs first. A nonzero return code then ends Load at once, so
                ' the sort and node building below never run, the agent branch stays empty and the
                ' tree is not expanded.
                If lngRetCode Then Exit Sub

                strAgentRes = CType(Owner, frmACDAgent).AxSCall1.AgentsList

                ' Replies of 14 characters or fewer hold no count and are not parsed.
                If (strAgentRes.Length > 14) Then
                    Call AddAgents(strAgentRes)
                End If
            End If
            grp = Nothing
        Next

        ' The agent root is selected so the nodes added below land under it.
        nNode = trvACDList.Nodes("ndeAgent")
        trvACDList.SelectedNode = nNode

        'Running a for loop and checking if there are any array elements having the value of (nothing)
        'and are empty. if yes, than changing the array values to ZZZZ
        'which SORTING canot do
        For i As Integer = 0 To strAgtArr.Length - 1
            ' A string compared with Nothing also matches the empty string, so blank and unused
            ' slots both become filler in all three arrays at the same index.
            If strAgtArr(i) = Nothing Then
                strAgtArr(i) = "ZZZZ"
                strAgtKeyArr(i) = "ZZZZ"
                strAgtNameArr(i) = "ZZZZ"
            End If
        Next

        'local array
        Dim s As String() = New String(strAgtNameArr.Length - 1) {}

        'Copying the contents from strAgtNameArr(i) array to local array s(i)
        Array.Copy(DirectCast(strAgtNameArr, System.Array), DirectCast(s, System.Array), strAgtNameArr.Length)

        'Here Sorting the strAgtNameArray key is matched for corresponding strAgtArr(i) contents
        Array.Sort(strAgtNameArr, strAgtArr)
        ' s still holds the names in their order before the first sort. Sorting it with
        ' strAgtKeyArr applies the same reordering to the keys, because both sorts start from
        ' identical name arrays. This keeps keys, names and node keys aligned.
        Array.Sort(s, strAgtKeyArr)
        Array.Clear(s, 0, s.Length) '' Then clearing the local array
        ''Showing the agent names after sorting on the names and populating them in the agent node of dlgConference Tool
        For i As Integer = 0 To strAgtArr.Length - 1
            ' Nodes are keyed by the ext^status^name^key string and labeled with the agent name.
            If strAgtArr(i) <> "ZZZZ" Then
                If strAgtNameArr(i) <> "ZZZZ" Then
                    trvACDList.SelectedNode.Nodes.Add(strAgtArr(i), strAgtNameArr(i))
                End If
            End If
        Next
        trvACDList.ExpandAll()
        trvACDList.Nodes("ndeAgent").EnsureVisible()

    End Sub

    ''' <summary>
    ''' The offset is cursor minus form position: for a form at (100,100) and a press at (130,110),
    ''' pntX is 30 and pntY is 10.
    ''' </summary>
    Private Function StoreLocation() As Boolean
        'This function will store the location of
        ' the window in module level variables
        Try
            pntX = System.Windows.Forms.Control.MousePosition.X - Me.Location.X
            pntY = System.Windows.Forms.Control.MousePosition.Y - Me.Location.Y
            Return True
        Catch
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The window moves to cursor minus the saved offset, so the grabbed point stays under the
    ''' cursor. With offset (30,10), a cursor at (200,150) places the form at (170,140). Moves with
    ''' other buttons leave the form in place but still return True.
    ''' </summary>
    Private Function UpdateLocation(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        ' When the mouse button is down and the window
        '  is being dragged, 
        ' this function will update
        ' the position of the window
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                pntLocation = System.Windows.Forms.Control.MousePosition
                pntLocation.X = pntLocation.X - pntX
                pntLocation.Y = pntLocation.Y - pntY
                Me.Location = pntLocation
            End If
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The title bar picture, its label and btnSystem share this press, move and release pattern,
    ''' so a drag can start on any of them. Storing the offset on press keeps the first move from
    ''' jumping.
    ''' </summary>
    Private Sub picTitleBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseDown
        'The left mouse button was clicked
        Try
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString() & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Release ends the drag, so later moves no longer relocate the form.
    ''' </summary>
    Private Sub picTitleBar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseUp
        blnDragging = False
    End Sub

    Private Sub picTitleBar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseMove
        Try
            If blnDragging Then
                UpdateLocation(e)
            End If
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString() & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same drag start as the title bar picture, for presses on the title text.
    ''' </summary>
    Private Sub lblTitle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown
        Try
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString() & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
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
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString() & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' btnSystem also starts a drag when pressed, like the rest of the title bar.
    ''' </summary>
    Private Sub btnSystem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseDown
        Try
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString() & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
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
    ''' A row's text is the agent extension. As with an agent tree node, it becomes txtNumber and
    ''' the owner's last dialed number with a live agent transfer type, unless IsIP_format returns
    ''' True for it.
    ''' </summary>
    Private Sub lvAgentList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvAgentList.Click

        Dim lvwAgent As ListViewItem

        If lvAgentList.SelectedItems.Count > 0 Then
            lvwAgent = lvAgentList.SelectedItems.Item(0)

            If lvwAgent.Text <> Nothing And IsIP_format(lvwAgent.Text) = False Then
                CType(Owner, frmACDAgent).nxferType = LIFE_XFER.xfLiveAgent
                CType(Owner, frmACDAgent).strLastDialed = Trim(lvwAgent.Text)
                txtNumber.Text = Trim(lvwAgent.Text)

            End If
        End If

    End Sub
    ''' <summary>
    ''' Loads localized captions, and the leading &amp; makes the first letter of each button
    ''' caption its access key. Any failure is swallowed, so captions not yet set keep their
    ''' designer text.
    ''' </summary>
    Private Sub InitComponentText()
        Try
            lblTitle.Text = objRes.LoadString(1474)
            GroupBox1.Text = objRes.LoadString(1475)
            Label1.Text = objRes.LoadString(1476)
            Label2.Text = objRes.LoadString(1477)
            Label3.Text = objRes.LoadString(1478)
            chkBlind.Text = objRes.LoadString(1479)
            btnCancel.Text = "&" & objRes.LoadString(1463)
            btnSave.Text = "&" & objRes.LoadString(1480)
        Catch ex As Exception

        End Try
    End Sub
End Class
