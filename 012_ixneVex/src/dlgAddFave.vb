' Lets the user add a favorite destination to the owning frmFavoritesList, or edit the entry at a
' given index, as a plain number, an agent or a split. The constructor records the type, mode and
' index. Load then picks the layout and, for agent and split types, fills trvACDList from the
' shared grpList and grpAgtList collections. Clicking a leaf node copies its number, label and
' destination into the text boxes and strTarget. Save formats a destination from those and hands
' it to the owner's EditFave or AddFave, and each path that closes or hides the form writes its
' position to the favorites list's own owner.
Option Explicit On

''' <summary>
''' Expects Owner to be a frmFavoritesList whose own Owner is a frmACDAgent; Load, Save, Cancel and
''' Close all cast through that chain and read its members.
''' </summary>
Public Class dlgAddFave

#Region "Variables"
    ''' <summary>
    ''' Reused buffer for the new form position computed while dragging.
    ''' </summary>
    Private pntLocation As New Point
    ''' <summary>
    ''' Horizontal offset of the cursor from the form's left edge, captured at mouse-down by
    ''' StoreLocation and subtracted on every move; pntY is the vertical counterpart.
    ''' </summary>
    Private pntX As Integer
    Private pntY As Integer
    ''' <summary>
    ''' Set by mouse-down and cleared by mouse-up on the title bar picture, the title label or the
    ''' system button; while it is set, their mouse-move handlers move the form.
    ''' </summary>
    Private blnDragging As Boolean

    ''' <summary>
    ''' Selects the layout in Load and the destination format in Save; "External" and any
    ''' unrecognised value both give the plain number-entry layout.
    ''' </summary>
    Private strWindowType As String = "External"
    ''' <summary>
    ''' "Add" or "Edit", prefixed to the title text; Load restores an existing entry only in "Edit",
    ''' while Save chooses between editing and adding from intExisting alone.
    ''' </summary>
    Private strWindowMode As String = "Add"
    ''' <summary>
    ''' Index into the owner's strFaves and strDests; a value at or beyond strFaves.Length means a
    ''' new entry, so the default of 50 acts as an add whenever the owner holds 50 or fewer
    ''' favorites.
    ''' </summary>
    Private intExisting As Integer = 50
    ''' <summary>
    ''' Destination taken from the tree or loaded from the entry being edited; Save uses it for
    ''' split and agent types, and each node click resets it to Nothing before examining the node.
    ''' </summary>
    Private strTarget As String = ""

    ''' <summary>
    ''' These are parallel arrays filled at nCurInd: the agent ID, the name, and the caret-joined
    ''' node key for each agent. They start with bounds of 500 and grow when more distinct agents are found.
    ''' </summary>
    Private strAgtKeyArr(500) As String
    Private strAgtArr(500) As String
    Private strAgtNameArr(500) As String
    ''' <summary>
    ''' Count of agents stored so far and the next free slot; the declared bound of 500 gives 501
    ''' slots, and once all are used each array grows by one, for example from 501 to 502 elements.
    ''' </summary>
    Private nCurInd As Integer = 0
#End Region

#Region "Init, Shown"
    ''' <summary>
    ''' The parameters are stored after InitComponentText has set the default texts; Load reads the
    ''' stored values later and overwrites some of those texts for the tree layouts.
    ''' </summary>
    Public Sub New(Optional ByVal strType As String = "External", Optional ByVal strMode As String = "Add", Optional ByVal intExisting As Integer = 50)
        InitializeComponent()

        InitComponentText()
        ' Making the title bar picture the label's parent places the label inside the picture, so
        ' it is drawn on top of it.
        lblTitle.Parent = picTitleBar
        Me.strWindowType = strType
        Me.strWindowMode = strMode
        Me.intExisting = intExisting
    End Sub

    ''' <summary>
    ''' Builds the whole layout once; Me.Owner must already be set, because edit mode reads the
    ''' owner's strFaves and strDests and the agent path reads nLogLevel from the owner's owner.
    ''' </summary>
    Private Sub dlgAddFave_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ndeParent2 As TreeNode

        txtLabelName.ReadOnly = False

        Select Case strWindowType
            Case "External"      'External
                lblTitle.Text = (strWindowMode & " ") & objRes.LoadString(1456)
                Label2.Visible = False
                trvACDList.Visible = False
                ' A height of 190 leaves out the tree area, while the tree layouts use 365.
                Me.Height = 190

                ' Edit restores the stored destination and label as they are; Save later writes
                ' txtNumber back as the whole destination.
                If strWindowMode = "Edit" And intExisting < CType(Me.Owner, frmFavoritesList).strFaves.Length Then
                    txtNumber.Text = CType(Me.Owner, frmFavoritesList).strDests(intExisting)
                    txtLabelName.Text = CType(Me.Owner, frmFavoritesList).strFaves(intExisting)
                End If

            ' The Agent-ID, Agent-NM and Agent branches run the same steps in Load; the types
            ' differ only in how btnSave_Click builds the destination when adding.
            Case "Agent-ID"      'Agent-ID
                lblTitle.Text = (strWindowMode & " ") & objRes.LoadString(1457)
                Label2.Text = CType(objRes.LoadString(1705), String)
                Label2.Visible = True
                trvACDList.Visible = True
                ' Drops the split root and selects ndeAgent, the node under which the agent
                ' entries are added below.
                trvACDList.Nodes.Item("ndeSplit").Remove()
                trvACDList.SelectedNode = trvACDList.Nodes.Item("ndeAgent")
                ndeParent2 = trvACDList.Nodes.Item("ndeAgent")
                Label3.Text = "Agent ID:"
                Label1.Text = CType(objRes.LoadString(1472), String)
                ' With txtNumber disabled, the number can only come from a tree click or from the
                ' edit restore.
                txtNumber.Enabled = False
                Me.Height = 365

                'Ref Build Tree
                Dim strDSplit, strAgentKey As String
                Dim strAgentArr() As String

                Dim idxSplit, idxAgent As Integer
                Dim ndeParent4 As TreeNode
                Dim oGrp As Group
                Dim oAgtSplt As SplitAgentList
                Dim oAgentDetails As AgentDetails

                ' Walks the groups from index 1; a group counts as a split only when both its
                ' primary and secondary IDs differ from "*****", the marker the Split layout uses
                ' to recognise area and primary-group rows.
                For idxSplit = 1 To grpList.Count - 1
                    oGrp = CType(grpList.Item(idxSplit), Group)

                    If oGrp.strPriGID <> "*****" And oGrp.strSecGID <> "*****" Then
                        strDSplit = (oGrp.strSecGID & " " & Trim(oGrp.strGrpName))
                        ndeParent4 = trvACDList.Nodes.Item("ndeAgent")
                        trvACDList.SelectedNode = ndeParent4
                        ' Area code, primary ID and secondary ID concatenated, for example "123" &
                        ' "4567" & "89012" gives "123456789012", matched against each
                        ' SplitAgentList's strSplitID.
                        strAgentKey = oGrp.strAreaCode & oGrp.strPriGID & oGrp.strSecGID
                        oAgtSplt = Nothing

                        For idxAgent = 0 To grpAgtList.Count - 1
                            oAgtSplt = Nothing
                            oAgtSplt = CType(grpAgtList.Item(idxAgent), SplitAgentList)

                            If strAgentKey = oAgtSplt.strSplitID Then
                                For i = 0 To oAgtSplt.AgtDetailsList.Count - 1
                                    oAgentDetails = CType(oAgtSplt.AgtDetailsList.Item(i), AgentDetails)
                                    ' Agents whose trimmed ID equals strAgentStructure(1) are left
                                    ' out of the list.
                                    If Trim(oAgentDetails.ID) <> strAgentStructure(1) Then
                                        Dim ndeTemp As TreeNode = Nothing

                                        ' The node key packs trimmed ID, Device, strUsable and
                                        ' Status joined by carets, giving four parts;
                                        ' trvACDList_NodeMouseClick later splits it and takes the
                                        ' first part as the number.
                                        Dim strAgentVal As String = Trim(oAgentDetails.ID) & "^" & Trim(oAgentDetails.Device) & "^" & Trim(oAgentDetails.strUsable) & "^" & Trim(oAgentDetails.Status)

                                        If CType(CType(Me.Owner, frmFavoritesList).Owner, frmACDAgent).nLogLevel > 0 Then
                                            Log(5, 1, "LOG", "", "ADDAgent:Key", "", 0, strAgentVal)
                                        End If

                                        ' Deduplicates by trimmed ID across all splits: an agent
                                        ' found in three splits is stored once, with the device
                                        ' and status from the first split visited.
                                        Dim intKey As Integer = Array.IndexOf(strAgtKeyArr, Trim(oAgentDetails.ID))
                                        'Save as array instead
                                        If intKey = -1 Then
                                            ' The arrays are full when nCurInd equals their
                                            ' length; ReDim Preserve to bound nCurInd adds exactly
                                            ' one slot and keeps the existing contents.
                                            If nCurInd = strAgtKeyArr.Length Then
                                                ReDim Preserve strAgtKeyArr(nCurInd)
                                                ReDim Preserve strAgtNameArr(nCurInd)
                                                ReDim Preserve strAgtArr(nCurInd)
                                            End If
                                            strAgtKeyArr(nCurInd) = Trim(oAgentDetails.ID)
                                            strAgtNameArr(nCurInd) = Trim(oAgentDetails.Name)
                                            strAgtArr(nCurInd) = strAgentVal
                                            nCurInd += 1
                                        End If
                                    End If
                                Next i
                            End If
                        Next idxAgent
                    End If

                    oGrp = Nothing
                Next idxSplit

                ' Scratch array of the same length as the name array, so that the Array.Copy below
                ' fits.
                ReDim strAgentArr(strAgtNameArr.Length - 1)

                'Sort by agent name, then add to tree
                For i = 0 To strAgtKeyArr.Length - 1
                    ' Slots past nCurInd are still Nothing; with 12 agents found, slots 12 through
                    ' 500 get "ZZZZ" in all three arrays so that the add loop can skip them.
                    If strAgtArr(i) Is Nothing Then
                        strAgtArr(i) = "ZZZZ"
                        strAgtKeyArr(i) = "ZZZZ"
                        strAgtNameArr(i) = "ZZZZ"
                    End If
                Next i

                Array.Copy(strAgtNameArr, strAgentArr, strAgtNameArr.Length)
                ' Array.Sort with a keys array reorders the keys too, so sorting a copy of the
                ' names orders strAgtArr by name while leaving strAgtNameArr untouched; the second
                ' sort then orders the names and their IDs by name as well.
                Array.Sort(strAgentArr, strAgtArr)
                Array.Sort(strAgtNameArr, strAgtKeyArr)

                ' The copy served only as sort keys.
                Array.Clear(strAgentArr, 0, strAgentArr.Length)

                'Add array to tree
                For i = 0 To strAgtArr.Length - 1
                    If strAgtArr(i) <> "ZZZZ" Then
                        ' Each agent becomes a child of ndeAgent, which is still the selected
                        ' node, with the caret value as its key and the agent name as its visible
                        ' text.
                        trvACDList.SelectedNode.Nodes.Add(strAgtArr(i), strAgtNameArr(i))
                    End If
                Next i

                ' Edit restore for an agent entry: locate the stored destination, then split it
                ' back into number and target.
                If strWindowMode = "Edit" And intExisting < CType(Me.Owner, frmFavoritesList).strFaves.Length Then
                    Dim ndeFind As TreeNode
                    ' Only the root nodes are compared with the stored destination; a root whose
                    ' text matches is scrolled into view.
                    For Each ndeFind In trvACDList.Nodes
                        If ndeFind.Text = CType(Me.Owner, frmFavoritesList).strDests(intExisting) Then
                            ndeFind.EnsureVisible()
                        End If
                    Next

                    Dim strDetail(2) As String
                    ' Agent destinations are saved as number, "$", target; splitting on "$" puts
                    ' the number first and the target last, so "4321$4321" gives "4321" and
                    ' "4321", and text without a "$" puts the whole string in both.
                    strDetail = Split(CType(Me.Owner, frmFavoritesList).strDests(intExisting), "$")

                    Me.txtNumber.Text = strDetail(0)
                    strTarget = strDetail(UBound(strDetail))
                    ' Read-only keeps the restored number fixed until Save.
                    txtNumber.ReadOnly = True
                    txtLabelName.Text = CType(Me.Owner, frmFavoritesList).strFaves(intExisting)

                End If

                ' Expanding after all the adds shows every agent without a click.
                trvACDList.Nodes.Item("ndeAgent").ExpandAll()

            ' Same steps as the Agent-ID branch.
            Case "Agent-NM"      'Agent-NM
                lblTitle.Text = (strWindowMode & " ") & objRes.LoadString(1457)
                Label2.Text = CType(objRes.LoadString(1705), String)
                Label2.Visible = True
                trvACDList.Visible = True
                trvACDList.Nodes.Item("ndeSplit").Remove()
                trvACDList.SelectedNode = trvACDList.Nodes.Item("ndeAgent")
                ndeParent2 = trvACDList.Nodes.Item("ndeAgent")
                Label3.Text = "Agent ID:"
                Label1.Text = CType(objRes.LoadString(1472), String)
                txtNumber.Enabled = False
                Me.Height = 365

                'Ref Build Tree
                Dim strDSplit, strAgentKey As String
                Dim strAgentArr() As String

                Dim idxSplit, idxAgent As Integer
                Dim ndeParent4 As TreeNode
                Dim oGrp As Group
                Dim oAgtSplt As SplitAgentList
                Dim oAgentDetails As AgentDetails

                For idxSplit = 1 To grpList.Count - 1
                    oGrp = CType(grpList.Item(idxSplit), Group)

                    If oGrp.strPriGID <> "*****" And oGrp.strSecGID <> "*****" Then
                        strDSplit = (oGrp.strSecGID & " " & Trim(oGrp.strGrpName))
                        ndeParent4 = trvACDList.Nodes.Item("ndeAgent")
                        trvACDList.SelectedNode = ndeParent4
                        strAgentKey = oGrp.strAreaCode & oGrp.strPriGID & oGrp.strSecGID
                        oAgtSplt = Nothing

                        For idxAgent = 0 To grpAgtList.Count - 1
                            oAgtSplt = Nothing
                            oAgtSplt = CType(grpAgtList.Item(idxAgent), SplitAgentList)

                            If strAgentKey = oAgtSplt.strSplitID Then
                                For i = 0 To oAgtSplt.AgtDetailsList.Count - 1
                                    oAgentDetails = CType(oAgtSplt.AgtDetailsList.Item(i), AgentDetails)
                                    If Trim(oAgentDetails.ID) <> strAgentStructure(1) Then
                                        Dim ndeTemp As TreeNode = Nothing

                                        Dim strAgentVal As String = Trim(oAgentDetails.ID) & "^" & Trim(oAgentDetails.Device) & "^" & Trim(oAgentDetails.strUsable) & "^" & Trim(oAgentDetails.Status)

                                        If CType(CType(Me.Owner, frmFavoritesList).Owner, frmACDAgent).nLogLevel > 0 Then
                                            Log(5, 1, "LOG", "", "ADDAgent:Key", "", 0, strAgentVal)
                                        End If

                                        Dim intKey As Integer = Array.IndexOf(strAgtKeyArr, Trim(oAgentDetails.ID))
                                        'Save as array instead
                                        If intKey = -1 Then
                                            If nCurInd = strAgtKeyArr.Length Then
                                                ReDim Preserve strAgtKeyArr(nCurInd)
                                                ReDim Preserve strAgtNameArr(nCurInd)
                                                ReDim Preserve strAgtArr(nCurInd)
                                            End If
                                            strAgtKeyArr(nCurInd) = Trim(oAgentDetails.ID)
                                            strAgtNameArr(nCurInd) = Trim(oAgentDetails.Name)
                                            strAgtArr(nCurInd) = strAgentVal
                                            nCurInd += 1
                                        End If
                                    End If
                                Next i
                            End If
                        Next idxAgent
                    End If

                    oGrp = Nothing
                Next idxSplit

                ReDim strAgentArr(strAgtNameArr.Length - 1)

                'Sort by agent name, then add to tree
                For i = 0 To strAgtKeyArr.Length - 1
                    If strAgtArr(i) Is Nothing Then
                        strAgtArr(i) = "ZZZZ"
                        strAgtKeyArr(i) = "ZZZZ"
                        strAgtNameArr(i) = "ZZZZ"
                    End If
                Next i

                Array.Copy(strAgtNameArr, strAgentArr, strAgtNameArr.Length)
                Array.Sort(strAgentArr, strAgtArr)
                Array.Sort(strAgtNameArr, strAgtKeyArr)

                Array.Clear(strAgentArr, 0, strAgentArr.Length)

                'Add array to tree
                For i = 0 To strAgtArr.Length - 1
                    If strAgtArr(i) <> "ZZZZ" Then
                        trvACDList.SelectedNode.Nodes.Add(strAgtArr(i), strAgtNameArr(i))
                    End If
                Next i

                If strWindowMode = "Edit" And intExisting < CType(Me.Owner, frmFavoritesList).strFaves.Length Then
                    Dim ndeFind As TreeNode
                    For Each ndeFind In trvACDList.Nodes
                        If ndeFind.Text = CType(Me.Owner, frmFavoritesList).strDests(intExisting) Then
                            ndeFind.EnsureVisible()
                        End If
                    Next

                    Dim strDetail(2) As String
                    strDetail = Split(CType(Me.Owner, frmFavoritesList).strDests(intExisting), "$")

                    Me.txtNumber.Text = strDetail(0)
                    strTarget = strDetail(UBound(strDetail))
                    txtNumber.ReadOnly = True
                    Me.txtLabelName.Text = CType(Me.Owner, frmFavoritesList).strFaves(intExisting)

                End If

                trvACDList.Nodes.Item("ndeAgent").ExpandAll()

            ' Same steps as the Agent-ID branch.
            Case "Agent"      'Agent
                lblTitle.Text = (strWindowMode & " ") & objRes.LoadString(1457)
                Label2.Text = CType(objRes.LoadString(1705), String)
                Label2.Visible = True
                trvACDList.Visible = True
                trvACDList.Nodes.Item("ndeSplit").Remove()
                trvACDList.SelectedNode = trvACDList.Nodes.Item("ndeAgent")
                ndeParent2 = trvACDList.Nodes.Item("ndeAgent")
                Label3.Text = "Agent ID:"
                Label1.Text = CType(objRes.LoadString(1472), String)
                txtNumber.Enabled = False
                Me.Height = 365


                'Ref Build Tree
                Dim strDSplit, strAgentKey As String
                Dim strAgentArr() As String

                Dim idxSplit, idxAgent As Integer
                Dim ndeParent4 As TreeNode
                Dim oGrp As Group
                Dim oAgtSplt As SplitAgentList
                Dim oAgentDetails As AgentDetails

                For idxSplit = 1 To grpList.Count - 1
                    oGrp = CType(grpList.Item(idxSplit), Group)

                    If oGrp.strPriGID <> "*****" And oGrp.strSecGID <> "*****" Then
                        strDSplit = (oGrp.strSecGID & " " & Trim(oGrp.strGrpName))
                        ndeParent4 = trvACDList.Nodes.Item("ndeAgent")
                        trvACDList.SelectedNode = ndeParent4
                        strAgentKey = oGrp.strAreaCode & oGrp.strPriGID & oGrp.strSecGID
                        oAgtSplt = Nothing

                        For idxAgent = 0 To grpAgtList.Count - 1
                            oAgtSplt = Nothing
                            oAgtSplt = CType(grpAgtList.Item(idxAgent), SplitAgentList)

                            If strAgentKey = oAgtSplt.strSplitID Then
                                For i = 0 To oAgtSplt.AgtDetailsList.Count - 1
                                    oAgentDetails = CType(oAgtSplt.AgtDetailsList.Item(i), AgentDetails)
                                    If Trim(oAgentDetails.ID) <> strAgentStructure(1) Then
                                        Dim ndeTemp As TreeNode = Nothing

                                        Dim strAgentVal As String = Trim(oAgentDetails.ID) & "^" & Trim(oAgentDetails.Device) & "^" & Trim(oAgentDetails.strUsable) & "^" & Trim(oAgentDetails.Status)

                                        If CType(CType(Me.Owner, frmFavoritesList).Owner, frmACDAgent).nLogLevel > 0 Then
                                            Log(5, 1, "LOG", "", "ADDAgent:Key", "", 0, strAgentVal)
                                        End If

                                        Dim intKey As Integer = Array.IndexOf(strAgtKeyArr, Trim(oAgentDetails.ID))
                                        'Save as array instead
                                        If intKey = -1 Then
                                            If nCurInd = strAgtKeyArr.Length Then
                                                ReDim Preserve strAgtKeyArr(nCurInd)
                                                ReDim Preserve strAgtNameArr(nCurInd)
                                                ReDim Preserve strAgtArr(nCurInd)
                                            End If
                                            strAgtKeyArr(nCurInd) = Trim(oAgentDetails.ID)
                                            strAgtNameArr(nCurInd) = Trim(oAgentDetails.Name)
                                            strAgtArr(nCurInd) = strAgentVal
                                            nCurInd += 1
                                        End If
                                    End If
                                Next i
                            End If
                        Next idxAgent
                    End If

                    oGrp = Nothing
                Next idxSplit

                ReDim strAgentArr(strAgtNameArr.Length - 1)

                'Sort by agent name, then add to tree
                For i = 0 To strAgtKeyArr.Length - 1
                    If strAgtArr(i) Is Nothing Then
                        strAgtArr(i) = "ZZZZ"
                        strAgtKeyArr(i) = "ZZZZ"
                        strAgtNameArr(i) = "ZZZZ"
                    End If
                Next i

                Array.Copy(strAgtNameArr, strAgentArr, strAgtNameArr.Length)
                Array.Sort(strAgentArr, strAgtArr)
                Array.Sort(strAgtNameArr, strAgtKeyArr)

                Array.Clear(strAgentArr, 0, strAgentArr.Length)

                'Add array to tree
                For i = 0 To strAgtArr.Length - 1
                    If strAgtArr(i) <> "ZZZZ" Then
                        trvACDList.SelectedNode.Nodes.Add(strAgtArr(i), strAgtNameArr(i))
                    End If
                Next i

                If strWindowMode = "Edit" And intExisting < CType(Me.Owner, frmFavoritesList).strFaves.Length Then
                    Dim ndeFind As TreeNode
                    For Each ndeFind In trvACDList.Nodes
                        If ndeFind.Text = CType(Me.Owner, frmFavoritesList).strDests(intExisting) Then
                            ndeFind.EnsureVisible()
                        End If
                    Next

                    Dim strDetail(2) As String
                    strDetail = Split(CType(Me.Owner, frmFavoritesList).strDests(intExisting), "$")

                    Me.txtNumber.Text = strDetail(0)
                    strTarget = strDetail(UBound(strDetail))
                    txtNumber.ReadOnly = True
                    Me.txtLabelName.Text = CType(Me.Owner, frmFavoritesList).strFaves(intExisting)

                End If

                trvACDList.Nodes.Item("ndeAgent").ExpandAll()

            ' Shows the area, primary-group and secondary-group hierarchy under ndeSplit; the
            ' number comes from a secondary node.
            Case "Split"      'Split
                lblTitle.Text = (strWindowMode & " ") & objRes.LoadString(1458)
                Label2.Visible = True
                trvACDList.Visible = True
                trvACDList.Nodes.Item("ndeAgent").Remove()
                trvACDList.Nodes.Item("ndeSplit").Expand()
                Dim ndeParent3 As TreeNode = trvACDList.Nodes.Item("ndeSplit")
                Label3.Text = "Split ID:"
                Label1.Text = CType(objRes.LoadString(1473), String)
                txtNumber.Enabled = False
                Me.Height = 365

                'Edit Mode
                If strWindowMode = "Edit" And intExisting < CType(Me.Owner, frmFavoritesList).strFaves.Length Then
                    ' In edit mode the stored destination is the secondary node key; only the root
                    ' nodes are compared with it.
                    Dim ndeFind As TreeNode
                    For Each ndeFind In trvACDList.Nodes
                        If ndeFind.Text = CType(Me.Owner, frmFavoritesList).strDests(intExisting) Then
                            ndeFind.EnsureVisible()
                        End If
                    Next

                    'The variables in this try statement are too complex 
                    'to do any useful exception handling
                    Try
                        ' The number is the five characters starting at offset 9, for example
                        ' "00123456789012" gives "89012"; a destination shorter than 14 characters
                        ' throws, the exception is ignored and txtNumber keeps its previous text.
                        Me.txtNumber.Text = CType(Me.Owner, frmFavoritesList).strDests(intExisting).Substring(9, 5)
                    Catch ex As Exception

                    End Try

                    ' The full stored key becomes the target, so an unchanged Save writes back the
                    ' same destination.
                    strTarget = CType(Me.Owner, frmFavoritesList).strDests(intExisting)
                    Me.txtLabelName.Text = CType(Me.Owner, frmFavoritesList).strFaves(intExisting)
                End If


                'Ref Build Tree
                Dim oGrp As Group
                Dim strGrpID, strDisplay As String
                Dim idx As Integer
                Dim ndeParent1, ndeParent, ndeChild As TreeNode

                ' Three passes, because each level is looked up by key under its parent: all areas
                ' must exist before primary groups, and those before secondary ones. The area pass
                ' starts at index 0 and the others at 1.
                For idx = 0 To grpList.Count - 1
                    oGrp = CType(grpList.Item(idx), Group)

                    'Setup the area
                    If oGrp.strPriGID = "*****" And oGrp.strSecGID = "*****" Then
                        ' Area rows carry "*****" in both ID fields; their key is "Ar" plus the
                        ' area code, for example "Ar123".
                        strDisplay = oGrp.strAreaCode & " " & oGrp.strGrpName
                        strGrpID = "Ar" & oGrp.strAreaCode

                        ndeParent1 = ndeParent3.Nodes.Add(strGrpID, strDisplay)
                        ndeParent1.Expand()
                    End If

                    oGrp = Nothing
                Next idx

                'Setup the primary groups
                For idx = 1 To grpList.Count - 1
                    oGrp = CType(grpList.Item(idx), Group)

                    ' Primary-group rows have a real primary ID and "*****" as secondary; each
                    ' goes under its area node with key "Pg" & primary & "Ar" & area, for example
                    ' "Pg4567Ar123".
                    If oGrp.strPriGID <> "*****" And oGrp.strSecGID = "*****" Then
                        strDisplay = oGrp.strPriGID & " " & Trim(oGrp.strGrpName)
                        strGrpID = "Ar" & oGrp.strAreaCode

                        ndeParent = ndeParent3.Nodes.Item(strGrpID)
                        strGrpID = "Pg" & oGrp.strPriGID & "Ar" & oGrp.strAreaCode

                        trvACDList.SelectedNode = ndeParent
                        ndeChild = trvACDList.SelectedNode.Nodes.Add(strGrpID, strDisplay)
                        ndeChild.Expand()
                    End If

                    oGrp = Nothing
                Next idx

                'Setup the secondary groups
                For idx = 1 To grpList.Count - 1
                    oGrp = CType(grpList.Item(idx), Group)

                    ' Secondary rows have both IDs; each goes under its primary node with key "00"
                    ' & area & primary & secondary, the form that the click handler and the edit
                    ' restore take apart by character offset.
                    If oGrp.strPriGID <> "*****" And oGrp.strSecGID <> "*****" Then
                        ' The display text is the secondary ID, a space, then the trimmed name;
                        ' the click handler drops its first six characters to get the label, which
                        ' fits a five-character secondary ID.
                        strDisplay = oGrp.strSecGID & " " & Trim(oGrp.strGrpName)
                        strGrpID = "Ar" & oGrp.strAreaCode

                        ndeParent2 = ndeParent3.Nodes.Item(strGrpID)
                        trvACDList.SelectedNode = ndeParent2
                        strGrpID = "Pg" & oGrp.strPriGID & "Ar" & oGrp.strAreaCode

                        ndeParent = trvACDList.SelectedNode.Nodes.Item(strGrpID)
                        strGrpID = "00" & oGrp.strAreaCode & oGrp.strPriGID & oGrp.strSecGID

                        ' SelectedNode is moved only to reach the parent's Nodes collection; it is
                        ' reset to the split root once the tree is built.
                        trvACDList.SelectedNode = ndeParent
                        ndeChild = trvACDList.SelectedNode.Nodes.Add(strGrpID, strDisplay)
                        ndeChild.Expand()
                    End If

                    oGrp = Nothing
                Next idx

                trvACDList.Nodes.Item("ndeSplit").ExpandAll()
                trvACDList.SelectedNode = trvACDList.Nodes.Item("ndeSplit")

            ' Unrecognised types get the same plain layout as External.
            Case Else
                lblTitle.Text = (strWindowMode & " ") & objRes.LoadString(1456)
                Label2.Visible = False
                trvACDList.Visible = False
                Me.Height = 190

                If strWindowMode = "Edit" And intExisting < CType(Me.Owner, frmFavoritesList).strFaves.Length Then
                    txtNumber.Text = CType(Me.Owner, frmFavoritesList).strDests(intExisting)
                    txtLabelName.Text = CType(Me.Owner, frmFavoritesList).strFaves(intExisting)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Sets the default texts from objRes, and any failure is ignored so that construction
    ''' continues. The "&amp;" prefix makes the following character the button's keyboard access
    ''' key.
    ''' </summary>
    Private Sub InitComponentText()
        Try

            GroupBox1.Text = CType(objRes.LoadString(1459), String)
            Label2.Text = CType(objRes.LoadString(1460), String)
            Label3.Text = CType(objRes.LoadString(1461), String)
            Label1.Text = CType(objRes.LoadString(1462), String)

            btnCancel.Text = "&" & objRes.LoadString(1463)
            btnSave.Text = "&" & objRes.LoadString(1464)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only the External layout focuses the number box, since the tree layouts disable it.
    ''' </summary>
    Private Sub dlgAddFave_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If strWindowType = "External" Then
            txtNumber.Focus()
        End If
    End Sub
#End Region

#Region "Module Functions"
    ''' <summary>
    ''' Records the cursor's offset from the form's top-left corner in screen coordinates; any error
    ''' gives False instead of an exception.
    ''' </summary>
    Private Function StoreLocation() As Boolean
        Try
            pntX = MousePosition.X - Location.X
            pntY = MousePosition.Y - Location.Y
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Moves the form so the grabbed point stays under the cursor, only while the left button is
    ''' held. For example, a form at (100,100) pressed at (130,110) gives an offset of (30,10), and
    ''' a cursor at (200,150) then places the form at (170,140).
    ''' </summary>
    Private Function UpdateLocation(ByVal e As MouseEventArgs) As Boolean
        Try
            If e.Button = MouseButtons.Left Then
                pntLocation = MousePosition
                pntLocation.X = pntLocation.X - pntX
                pntLocation.Y = pntLocation.Y - pntY
                Location = pntLocation
            End If
            Return True
        Catch
            Return False
        End Try
    End Function

#End Region

#Region "Form Actions"
    ''' <summary>
    ''' Draws a one-pixel bevel: light top and left edges, and dark right and bottom edges at
    ''' Width-1 and Height-1, the last pixel column and row inside the panel.
    ''' </summary>
    Private Sub pnlPlatform_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPlatform.Paint
        e.Graphics.DrawLine(Pens.AntiqueWhite, 0, 0, pnlPlatform.Width, 0)
        e.Graphics.DrawLine(Pens.AntiqueWhite, 0, 0, 0, pnlPlatform.Height)
        e.Graphics.DrawLine(Pens.DarkGray, pnlPlatform.Width - 1, 0, pnlPlatform.Width - 1, pnlPlatform.Height)
        e.Graphics.DrawLine(Pens.DarkGray, 0, pnlPlatform.Height - 1, pnlPlatform.Width, pnlPlatform.Height - 1)
    End Sub

    ''' <summary>
    ''' Validates the two fields, builds the destination for the window type, and passes it to the
    ''' owner's EditFave or AddFave; the form closes only when that call returns True.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim strDest As String
        Dim blnAdd As Boolean

        DialogResult = Windows.Forms.DialogResult.OK

        ' If either field is empty, the message is shown and nothing is saved; it is system-modal
        ' when frmACDAgent's IsPopVisible returns True.
        If txtLabelName.Text = "" Or txtNumber.Text = "" Then
            If CType(CType(Me.Owner, frmFavoritesList).Owner, frmACDAgent).IsPopVisible() = False Then
                MsgBox(objRes.LoadString(1670), MsgBoxStyle.Exclamation)
            Else
                MsgBox(objRes.LoadString(1670), MsgBoxStyle.Exclamation Or MsgBoxStyle.SystemModal)
            End If
        Else
            ' Editing versus adding depends on the index range, not on strWindowMode: with 8
            ' favorites, index 3 edits and 50 adds.
            If intExisting < CType(Me.Owner, frmFavoritesList).strFaves.Length Then
                ' Split stores the tree key itself, the agent types store number, "$", target (the
                ' shape Load splits on "$"), and other types store the number alone.
                If strWindowType = "Split" Then
                    strDest = strTarget
                ElseIf strWindowType = "Agent-ID" Or strWindowType = "Agent-NM" Or strWindowType = "Agent" Then
                    strDest = txtNumber.Text & "$" & strTarget
                Else
                    strDest = txtNumber.Text
                End If

                ' On a False result the dialog stays open and the failure is logged only when
                ' nLogLevel is above zero.
                If CType(Me.Owner, frmFavoritesList).EditFave(txtLabelName.Text, strDest, intExisting) = True Then
                    CType(CType(Me.Owner, frmFavoritesList).Owner, frmACDAgent).pntAddFavePos = MyBase.Location
                    MyBase.Close()
                Else
                    If CType(CType(Me.Owner, frmFavoritesList).Owner, frmACDAgent).nLogLevel > 0 Then
                        Log(5, 1, "ERR", "", "", "dlgAddFave::btnSave_Click", 0, CType(objRes.LoadString(1671), String))
                    End If
                End If
            Else
                ' When adding, only "Agent" uses the number, "$", target form; "Agent-ID" and
                ' "Agent-NM" fall to the last branch and send the number alone, and the window
                ' type is passed along in every case.
                If strWindowType = "Agent" Then
                    blnAdd = CType(Me.Owner, frmFavoritesList).AddFave(txtLabelName.Text, txtNumber.Text & "$" & strTarget, strWindowType)
                ElseIf strWindowType = "Split" Then
                    blnAdd = CType(Me.Owner, frmFavoritesList).AddFave(txtLabelName.Text, strTarget, strWindowType)
                Else
                    blnAdd = CType(Me.Owner, frmFavoritesList).AddFave(txtLabelName.Text, txtNumber.Text, strWindowType)
                End If

                If blnAdd = True Then
                    CType(CType(Me.Owner, frmFavoritesList).Owner, frmACDAgent).pntAddFavePos = MyBase.Location
                    MyBase.Close()
                Else
                    If CType(CType(Me.Owner, frmFavoritesList).Owner, frmACDAgent).nLogLevel > 0 Then
                        Log(5, 1, "ERR", "", "", "dlgAddFave::btnSave_Click", 0, CType(objRes.LoadString(1672), String))
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Records the position on frmACDAgent before closing, as the successful Save paths do.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        CType(CType(Me.Owner, frmFavoritesList).Owner, frmACDAgent).pntAddFavePos = MyBase.Location
        MyBase.Close()
    End Sub

    ''' <summary>
    ''' Only leaf nodes fill the fields; strTarget is cleared first, so clicking a branch node also
    ''' drops any earlier selection's target.
    ''' </summary>
    Private Sub trvACDList_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvACDList.NodeMouseClick
        Dim ndeParent As TreeNode
        Dim intLvl As Integer

        strTarget = Nothing

        If e.Node.Nodes.Count = 0 Then
            ndeParent = e.Node
            intLvl = e.Node.Level

            ' Climbing Level parents from the clicked node reaches its root, which tells split
            ' leaves from agent leaves; a secondary group sits at level 3 under ndeSplit.
            For i As Integer = 1 To intLvl
                ndeParent = ndeParent.Parent
            Next

            If ndeParent.Name = "ndeSplit" AndAlso intLvl = 3 Then
                ' Substring(9) drops "00", the area code and the primary ID from the key; with a
                ' three-character area and a four-character primary ID, "00123456789012" becomes
                ' "89012".
                Me.txtNumber.Text = e.Node.Name.Substring(9)
                ' Drops the six-character "secondary ID plus space" prefix, leaving the group
                ' name.
                Me.txtLabelName.Text = e.Node.Text.Substring(6)
                strTarget = e.Node.Name
            ElseIf ndeParent.Name = "ndeAgent" AndAlso intLvl <> 0 Then
                Dim strParse As String = e.Node.Name
                Dim strArray() As String = New String(3) {}
                ' Agent keys built in Load hold four caret-separated parts; the first part, the
                ' agent ID, becomes both the number and the target.
                strArray = strParse.Split("^"c)

                If strArray(1) IsNot Nothing Then
                    txtNumber.Text = strArray(0)
                    strTarget = strArray(0)
                    txtLabelName.Text = e.Node.Text
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Hides instead of closing, so the form and its field values stay alive; the position is
    ''' recorded first.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        CType(CType(Me.Owner, frmFavoritesList).Owner, frmACDAgent).pntAddFavePos = MyBase.Location
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The title bar picture, the title label and the system button each use this same trio of
    ''' handlers: mouse-down records the offset and starts dragging, mouse-move follows the cursor,
    ''' and mouse-up stops.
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
            If blnDragging Then UpdateLocation(e)
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same drag start as on the title bar picture.
    ''' </summary>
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
            If blnDragging Then UpdateLocation(e)
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same drag start as on the title bar picture.
    ''' </summary>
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
            If blnDragging Then UpdateLocation(e)
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbCrLf & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

#End Region

End Class
