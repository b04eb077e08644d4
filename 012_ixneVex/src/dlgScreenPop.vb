''' <summary>
''' Shows the details of one call in a borderless pop-up that can be dragged, and lets the agent
''' pick a completion code from a tree and save it with notes. The constructor copies CallData
''' fields into labels and sets bCCode from the split tables and group result codes. The Load
''' handler then builds the code tree, loads hot keys from the owner and decides which fields are
''' visible. Choosing a leaf node sets strCode and can enable Save. Saving, or confirming in the
''' Cancel/Close handler, builds a fixed-width result record, registers it through the owner's CTI
''' control, removes this pop-up from the owner's dlgPopList and may end wrap-up. Owner is cast to
''' frmACDAgent throughout, so the form must be shown with such an owner.
''' </summary>
Public Class dlgScreenPop
    ''' <summary>
    ''' Scratch point reused by UpdateLocation to compute the new form position on each mouse move.
    ''' </summary>
    Private pntLocation As Point = New Point
    ''' <summary>
    ''' Despite the comments, StoreLocation sets pntX and pntY to the cursor's offset from the
    ''' form's top-left corner, and UpdateLocation subtracts that offset so the grabbed point stays
    ''' under the cursor.
    ''' </summary>
    Private pntX As Integer ' Form's x coordinate.
    Private pntY As Integer ' Form's y coordinate. 
    Private blnDragging As Boolean ' Keeps track of whether form is being dragged.
    ''' <summary>
    ''' Set once in the constructor; it supplies every label value, and its CallID is how this
    ''' pop-up is found again in the owner's dlgPopList.
    ''' </summary>
    Friend callinfo As CallData
    ''' <summary>
    ''' Parent node key + child node key + one trailing space, set when a leaf of trvCompList is
    ''' clicked; ResultString appends it to the record.
    ''' </summary>
    Public strCode As String
    ''' <summary>
    ''' True only when the constructor finds that completion codes apply to this call; Load builds
    ''' the code tree only when it is set.
    ''' </summary>
    Public bCCode As Boolean = False
    ''' <summary>
    ''' Disconnect time as text, empty until set from outside; a leaf click enables Save only once
    ''' it is non-empty, and ResultString converts it into the end-time field.
    ''' </summary>
    Public dteDisconnect As String = ""
    Friend bAnswered As Boolean = False
    ''' <summary>
    ''' When True, Load keeps the transfer labels visible even if the incoming and transferring
    ''' splits are equal.
    ''' </summary>
    Public bIsXfer As Boolean = False
    ''' <summary>
    ''' Re-entry guard for the Answer/Disconnect button so a second click during the owner's call is
    ''' ignored.
    ''' </summary>
    Private bAnsPrs As Boolean = False

    Private xmlFilePath As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' Starts with 14 slots; loadHotkeys resizes it to the owner's hot key row count, and
    ''' AssignHotKey tests its length before assigning a shortcut.
    ''' </summary>
    Friend hkyShortcuts(13) As HotkeyList

    Public Sub New(ByVal callinfo As CallData)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        If callinfo Is Nothing Then
        End If
        ' callinfo must be stored before InitCompText, which reads callinfo.Overflow to choose the
        ' transfer caption.
        Me.callinfo = callinfo

        ' Add any initialization after the InitializeComponent() call.
        InitCompText()

        ' Making the title label a child of the title-bar picture box places it inside that box,
        ' so its drag handlers work on the same surface.
        lblTitle.Parent = picTitleBar

        lblComp.Text = Me.callinfo.CompletionCode
        txtNotes.Text = Me.callinfo.Notes
        lblCustLvl.Text = Me.callinfo.Customer.CustomerLevel
        lblCustID.Text = Me.callinfo.Customer.CustomerID
        lblCID.Text = Me.callinfo.Customer.StoredNumber

        ' An unset answer time shows as "-". IIf evaluates both arguments, so Format also runs in
        ' that case.
        lblAnsweredAT.Text = IIf(Me.callinfo.Answered = Nothing, "-", Format(Me.callinfo.Answered, "h:mm:ss tt"))
        lblArrivedAT.Text = Format(Me.callinfo.Arrived, "h:mm:ss tt")

        Dim strTransferBy As String
        ' A blank or whitespace-only transferring split is shown as "-" rather than left empty.
        If Trim(Me.callinfo.TransferringSplit) <> "" Then
            strTransferBy = Trim(Me.callinfo.TransferringSplit)
        Else
            strTransferBy = "-"
        End If
        lblTransferredBY.Text = strTransferBy
        lblCallType.Text = Me.callinfo.CallType

        lblDID.Text = IIf(Me.callinfo.DID.Number <> "", Me.callinfo.DID.Number, "")
        ' A DID name that is empty or a single digit 0 to 9 is shown blank, e.g. "7" gives ""
        ' while "12" or "Sales" is shown as is.
        lblDIDName.Text = IIf(Me.callinfo.DID.Name = "" Or Me.callinfo.DID.Name = "0" Or Me.callinfo.DID.Name = "1" Or Me.callinfo.DID.Name = "2" _
                                Or Me.callinfo.DID.Name = "3" Or Me.callinfo.DID.Name = "4" Or Me.callinfo.DID.Name = "5" Or Me.callinfo.DID.Name = "6" _
                                Or Me.callinfo.DID.Name = "7" Or Me.callinfo.DID.Name = "8" Or Me.callinfo.DID.Name = "9", "", Me.callinfo.DID.Name)
        Dim strIncoming As String = ""
        If Trim(Me.callinfo.IncomingSplit) <> "" Then
            strIncoming = Trim(Me.callinfo.IncomingSplit)
        Else
            strIncoming = "-"
        End If
        lblSplit.Text = strIncoming

        Dim iCnt As Integer = 0
        Dim strTmpGID As String

        ' Only the last 12 characters of strGId are compared with each split's area code, primary
        ' and secondary group IDs joined together; a call not routed to a split has none.
        Dim sG As String = Strings.Right(strGId, 12)

        Log(5, 1, "LOG", "", "ScreenPop_New", "", 0, "strTmpGID:" & sG)

        ' strMultiSplitCnt is text converted with CInt. Each split's key is built and compared
        ' after trimming; the first match sets bCCode from its strCompCode flag ("Y" gives True)
        ' and stops. With no match bCCode keeps its False default. Example: if strGId has 15
        ' characters, only its last 12 are compared.
        For iCnt = 0 To CInt(strMultiSplitCnt) - 1

            strTmpGID = strAreaCode(iCnt) & strPriGId(iCnt) & strSecGId(iCnt)
            If Trim(sG) = Trim(strTmpGID) Then
                Log(5, 1, "LOG", "", "ScreenPop_New", "", 0, "strGrp:" & strTmpGID)
                If strCompCode(iCnt) = "Y" Then
                    bCCode = True
                Else
                    bCCode = False
                End If
                Exit For
            End If
        Next

        Dim grpTmpResCode As GroupResCode
        Dim i As Integer
        Dim iCntr As Integer = 0
        ' When completion codes apply, count the grpResCode entries whose GrpID equals the full
        ' strGId, not the 12-character tail used above. A Nothing in slot 0 is treated as no codes
        ' at all.
        If bCCode Then
            If grpResCode.Length > 0 Then
                If Not grpResCode(0) Is Nothing Then
                    For i = LBound(grpResCode) To UBound(grpResCode)
                        grpTmpResCode = grpResCode(i)
                        If strGId = grpTmpResCode.GrpID Then
                            iCntr += 1
                        End If
                    Next
                End If
            End If

            ' Save starts disabled; only a leaf click in trvCompList enables it.
            btnSave.Enabled = False

            ' bCCode survives only if bAssignCompCode is set, the call type is exactly "ACD
            ' Inbound" and at least one code matched. E.g. an ACD Inbound call with 3 matching
            ' codes keeps True; a "Non-ACD Inbound" call, or one with 0 matches, becomes False.
            If bAssignCompCode Then

                If Me.callinfo.CallType = "ACD Inbound" Then
                    If iCntr > 0 Then
                        bCCode = True
                    Else
                        bCCode = False
                    End If
                Else
                    bCCode = False
                End If
            Else
                bCCode = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' MousePosition is in screen coordinates. Subtracting the form location gives the grab offset,
    ''' e.g. form at (100,200) and press at (130,210) gives (30,10); the Boolean result is not read
    ''' by the callers.
    ''' </summary>
    Private Function StoreLocation() As Boolean
        Try
            pntX = MousePosition.X - Me.Location.X
            pntY = MousePosition.Y - Me.Location.Y
            Return True ' The update worked.
        Catch ' Something went wrong.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only moves with the left button. Continuing the example, cursor at (400,300) minus offset
    ''' (30,10) puts the form at (370,290).
    ''' </summary>
    Private Function UpdateLocation(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean

        Try ' Update the location of the form.
            If e.Button = Windows.Forms.MouseButtons.Left Then
                pntLocation = MousePosition
                pntLocation.X -= pntX
                pntLocation.Y -= pntY
                Me.Location = pntLocation
            End If
            Return True ' The update worked.
        Catch ' Something went wrong.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The title bar, the title label and the system button each have the same three handlers:
    ''' MouseDown records the grab offset and starts dragging, MouseMove moves the form, and MouseUp
    ''' stops.
    ''' </summary>
    Private Sub picTitleBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseDown
        Try ' Store form's location and form's cursor's location on the form.
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            ' The error text joins two resource strings with the exception message and its inner
            ' exception.
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub picTitleBar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseUp
        ' Clearing the flag makes later moves over the title bar stop moving the form.
        blnDragging = False
    End Sub

    Private Sub picTitleBar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseMove
        Try ' Drag the form. Update the current location of the form.
            If blnDragging = True Then
                UpdateLocation(e)
            End If
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same drag start as the title bar, so the form can also be dragged by its caption text.
    ''' </summary>
    Private Sub lblTitle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown
        Try ' Store form's location and form's cursor's location on the form.
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub lblTitle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseUp
        blnDragging = False
    End Sub

    Private Sub lblTitle_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseMove
        Try ' Drag the form. Update the current location of the form.
            If blnDragging = True Then
                UpdateLocation(e)
            End If
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The system button also starts a drag, matching the title bar and caption.
    ''' </summary>
    Private Sub btnSystem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseDown
        Try ' Store form's location and form's cursor's location on the form.
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub btnSystem_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseUp
        blnDragging = False
    End Sub

    Private Sub btnSystem_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseMove
        Try ' Drag the form. Update the current location of the form.
            If blnDragging = True Then
                UpdateLocation(e)
            End If
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Column 0 of each owner hot key row is the action name and column 1 the key text. "Ctrl+Q"
    ''' rows are stored with an empty key and never assigned; other non-blank keys go to
    ''' AssignHotKey. An empty table leaves the 14-slot array untouched, and any exception returns
    ''' False, which Load ignores.
    ''' </summary>
    Private Function loadHotkeys() As Boolean
        Dim iCount As Integer = 0
        Try

            If CType(Owner, frmACDAgent).dtHotKeys.Rows.Count = 0 Then
            Else

                ' Resizing to the row count keeps one slot per row, so iCount stays within bounds
                ' in the loop below.
                ReDim Me.hkyShortcuts(CType(Owner, frmACDAgent).dtHotKeys.Rows.Count - 1)
                Me.hkyShortcuts.Initialize()
                Dim rowTmpHot As DataRow
                For Each rowTmpHot In CType(Owner, frmACDAgent).dtHotKeys.Rows

                    If rowTmpHot.Item(1).ToString = "Ctrl+Q" Then
                        Me.hkyShortcuts(iCount) = New HotkeyList(rowTmpHot.Item(0).ToString, "")
                    Else
                        Me.hkyShortcuts(iCount) = New HotkeyList(rowTmpHot.Item(0).ToString, rowTmpHot.Item(1).ToString)
                        If Not String.IsNullOrEmpty(rowTmpHot.Item(1).ToString.Trim) Then
                            AssignHotKey(rowTmpHot.Item(0).ToString, rowTmpHot.Item(1).ToString)
                        End If

                    End If
                    iCount += 1
                Next
            End If

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Reads modifier prefixes in the order Ctrl+, Alt+, Shift+ and sums the Windows Forms Keys
    ''' flags (131072 Control, 262144 Alt, 65536 Shift). The rest of the text is looked up in the
    ''' owner's hkyAsciVaues and added. Example: "Ctrl+Alt+F5" gives 131072 + 262144, start position
    ''' 9, and "F5" is looked up.
    ''' </summary>
    Public Sub AssignHotKey(ByVal strAction As String, ByVal strHotKey As String)
        Dim iHotKey As Integer = 0
        Dim nHotKeySpecialKey As Integer = 0
        Dim nStartPos As Integer = 0
        If strHotKey.Trim <> String.Empty Then
            If strHotKey.Length >= 5 AndAlso strHotKey.Substring(0, 5) = "Ctrl+" Then
                ' Hot key includes ctrl key
                iHotKey = 131072
                nStartPos = 5

                ' Each prefix is accepted only if more characters follow it, so "Ctrl+Alt+" alone
                ' (4 left after "Ctrl+") is not read as Alt.
                If strHotKey.Length - nStartPos > 4 Then
                    If strHotKey.Substring(5, 4) = "Alt+" Then
                        iHotKey = iHotKey + 262144
                        nStartPos = 9

                        If strHotKey.Length - nStartPos > 6 Then
                            If strHotKey.Substring(9, 6) = "Shift+" Then
                                iHotKey = iHotKey + 65536
                                nStartPos = 15
                            End If
                        End If
                    Else
                        If strHotKey.Length - nStartPos > 6 Then
                            If strHotKey.Substring(5, 6) = "Shift+" Then
                                iHotKey = iHotKey + 65536
                                nStartPos = 11
                            End If
                        End If
                    End If
                End If
            Else
                ' Without Ctrl only Alt is recognised first, so "Shift+F5" or a bare "F5" leaves
                ' the start position at 0 and the method exits below without assigning anything.
                If strHotKey.Length - nStartPos > 4 Then
                    If strHotKey.Substring(0, 4) = "Alt+" Then
                        iHotKey = iHotKey + 262144
                        nStartPos = 4

                        If strHotKey.Length - nStartPos > 6 Then
                            If strHotKey.Substring(4, 6) = "Shift+" Then
                                nStartPos = 10
                                iHotKey = iHotKey + 65536
                            End If
                        End If
                    End If
                End If
            End If
            ' Reached with no modifier found, e.g. "Shift+X"; an empty hot key skips this whole
            ' block and keeps iHotKey at 0.
            If iHotKey = 0 Or nStartPos = 0 Then Exit Sub
            Dim iAscii As Integer = 0
            Dim strInput As String = strHotKey.Substring(nStartPos, strHotKey.Length - nStartPos)

            iAscii = CInt(CType(Owner, frmACDAgent).hkyAsciVaues(strInput))

            iHotKey = iHotKey + iAscii

        End If

        Dim iCnt As Integer = 0
        ' Exit For makes the body run at most once, and not at all when hkyShortcuts is empty; the
        ' index is not used.
        For iCnt = 0 To Me.hkyShortcuts.Length - 1
            Dim tmsMnuItem As New ToolStripMenuItem
            ' Only the "Answer Call" and "Disconnect Call" actions map to menu items; any other
            ' action leaves tmsMnuItem as Nothing and nothing is assigned.
            Select Case strAction
                Case "Answer Call"
                    tmsMnuItem = Me.mnuAnswer
                Case "Disconnect Call"
                    tmsMnuItem = Me.mnuDisconnect
                Case Else
                    tmsMnuItem = Nothing
            End Select

            Dim shortcut As Keys = CType(iHotKey, System.Int32)


            If Not tmsMnuItem Is Nothing Then
                'An empty hot key clears the shortcut
                If strHotKey = "" Then
                    tmsMnuItem.ShortcutKeys = Keys.None
                Else
                    tmsMnuItem.ShortcutKeys = shortcut
                End If

            End If

            Exit For
        Next


    End Sub

    ''' <summary>
    ''' Shows the answer time without the "-" fallback used elsewhere; it has no Return, so it
    ''' yields False.
    ''' </summary>
    Public Function Answered() As Boolean

        Me.lblAnsweredAT.Text = Format(Me.callinfo.Answered, "h:mm:ss tt")

    End Function

    ''' <summary>
    ''' Builds the fixed-width record for CtiGroupResultCodeReg: CallID padded to 16, strCallType,
    ''' strGId, login padded to 8, name to 8, customer ID to 24, telephone to 32, arrival and
    ''' disconnect times as 14 characters each, then strCode and the notes. Longer values are not
    ''' cut, which shifts every later field.
    ''' </summary>
    Private Function ResultString() As String
        Dim strTemp As String
        Dim strFill As String
        Dim nSize As Integer

        Try
            ' Build the string
            ' Callers Tel Num
            strTemp = Me.callinfo.CallID
            ' Example: CallID "12345" has 5 characters, so 11 spaces follow it.
            nSize = 16 - strTemp.Length
            If nSize > 0 Then
                strFill = Space(nSize)
                strTemp = strTemp & strFill
            End If

            strTemp = strTemp & strCallType
            strTemp = strTemp & strGId

            ' Add dispatcher's login number
            strTemp = strTemp & strAgentStructure(1)
            nSize = 8 - strAgentStructure(1).Length
            If nSize > 0 Then
                strFill = Space(nSize)
                strTemp = strTemp & strFill
            End If

            ' Add dispatcher's name
            strTemp = strTemp & strAgentStructure(0)
            nSize = 8 - strAgentStructure(0).Length
            If nSize > 0 Then
                strFill = Space(nSize)
                strTemp = strTemp & strFill
            End If

            ' Add customer account number
            strTemp = strTemp & strCustID
            nSize = 24 - strCustID.Length
            If nSize > 0 Then
                strFill = Space(nSize)
                strTemp = strTemp & strFill
            End If

            ' Add customer tel number
            If strCustTelNum IsNot Nothing Then
                strTemp = strTemp & strCustTelNum
                nSize = 32 - strCustTelNum.Length
                If nSize > 0 Then
                    strFill = Space(nSize)
                    strTemp = strTemp & strFill
                End If
            Else
                strTemp = strTemp & Space(32)
            End If

            ' Add Caller's arrival time (order/connection)
            Dim strTime As String ' "19980310112230PM"
            ' After removing "/", ":" and spaces from the owner's formatted time, only the first
            ' 14 characters are kept. A shorter result makes Substring throw, and the catch then
            ' returns an empty record.
            strTime = CType(Owner, frmACDAgent).ConvertTimeFormat(strAgrConnTime)
            strTime = Replace(strTime, "/", "")
            strTime = Replace(strTime, ":", "")
            strTime = Replace(strTime, " ", "")
            strTime = strTime.Substring(0, 14)
            strTemp = strTemp & strTime

            ' Add end time (disconnect)
            strTime = CType(Owner, frmACDAgent).ConvertTimeFormat(dteDisconnect)
            strTime = Replace(strTime, "/", "")
            strTime = Replace(strTime, ":", "")
            strTime = Replace(strTime, " ", "")
            strTime = strTime.Substring(0, 14)
            strTemp = strTemp & strTime

            ' Add result code
            strTemp = strTemp & Me.strCode
            strTemp = strTemp & txtNotes.Text

        Catch ex As Exception
            ' Returning "" makes both callers skip registration, but they still close the pop-up
            ' and store the notes and code.
            strTemp = ""
        End Try

        Return strTemp

    End Function

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The handler does nothing while Save is disabled, i.e. until a leaf code is picked with a
        ' known disconnect time.
        If btnSave.Enabled Then
            Dim s = Me.ResultString
            If s <> "" Then
                ' A non-zero return only shows the owner's last error; the dialog is still marked
                ' OK and the notes and code are still stored on callinfo.
                Dim ret As Long = CType(Owner, frmACDAgent).AxSCall1.CtiGroupResultCodeReg(s)
                If ret <> 0 Then
                    CType(Owner, frmACDAgent).ShowLastErrorMsg("Write result code", "dlgScreenPop::btnSave_Click", False, True, False, True, False)
                End If

                Me.DialogResult = DialogResult.OK
                Me.callinfo.Notes = txtNotes.Text
                Me.callinfo.SetCode(lblComp.Text)
            End If

            ' With exactly one pop-up listed the list is cleared; otherwise the first entry with
            ' the same CallID is removed. This runs even if the record was empty.
            If CType(Owner, frmACDAgent).dlgPopList.Count = 1 Then
                CType(Owner, frmACDAgent).dlgPopList.Clear()
            Else
                Dim iCount As Integer
                For iCount = 0 To CType(Owner, frmACDAgent).dlgPopList.Count - 1
                    If Me.callinfo.CallID = CType(Owner, frmACDAgent).dlgPopList(iCount).callinfo.CallID Then
                        CType(Owner, frmACDAgent).dlgPopList.RemoveAt(iCount)
                        Exit For
                    End If
                Next
            End If

            ' In agent state "S", once the auto wrap-up timer is running and nStateTime has
            ' reached strAutoWrapupTime, ready is ended through CTI. E.g. a limit of "30" with
            ' nStateTime 45 calls CtiEndReady, but 20 does nothing. Only a zero return clears bIn,
            ' stops the timer and refreshes the display.
            If strAgentState = "S" Then
                If CType(Owner, frmACDAgent).AUtoEndWrapUpTimer.Enabled Then
                    Log(5, 1, "LOG", "", "Wrap-up", "", 0, "Wrap-up Timer enabled")
                    If CType(Owner, frmACDAgent).nStateTime >= CInt(strAutoWrapupTime) Then
                        Dim n As Long = CType(Owner, frmACDAgent).AxSCall1.CtiEndReady()
                        If n = 0 Then
                            If CType(Owner, frmACDAgent).bIn Then
                                CType(Owner, frmACDAgent).bIn = False
                            End If
                            CType(Owner, frmACDAgent).AUtoEndWrapUpTimer.Enabled = False
                            CType(Owner, frmACDAgent).DisplayAgtState()
                        End If
                    End If
                Else
                    Log(5, 1, "LOG", "", "Wrap-up", "", 0, "Wrap-up Timer disabled")
                End If

            ElseIf strAgentState = "B" And CType(Owner, frmACDAgent).dlgPopList.Count = 0 Then
                ' In state "B", bIn is cleared only when this removal left no pop-ups in the
                ' owner's list.
                If CType(Owner, frmACDAgent).bIn Then
                    CType(Owner, frmACDAgent).bIn = False
                End If
            End If
            ' Storing the location lets the owner reuse it; the caller-information menu items are
            ' unchecked and disabled because this pop-up is closing.
            CType(Owner, frmACDAgent).pntScreenPopPos = Me.Location
            CType(Owner, frmACDAgent).mnuCallerInfo.Checked = False
            CType(Owner, frmACDAgent).CallerInformationPopupToolStripMenuItem.Checked = False

            CType(Owner, frmACDAgent).mnuCallerInfo.Enabled = False
            CType(Owner, frmACDAgent).CallerInformationPopupToolStripMenuItem.Enabled = False
            Me.Close()


        End If
    End Sub


    ''' <summary>
    ''' Serves both the Cancel and Close buttons. A "&amp;Hide" caption just hides the form and
    ''' keeps it in dlgPopList. Otherwise, with Save enabled the agent chooses save (Yes), discard
    ''' (No) or stay (Cancel); with Save disabled, Yes discards.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click, btnClose.Click
        If btnCancel.Text = "&Hide" Then
            ' Hiding keeps the form alive and listed, so it can be shown again; only the owner's
            ' menu check marks change.
            Me.Hide()
            CType(Owner, frmACDAgent).mnuCallerInfo.Checked = False
            CType(Owner, frmACDAgent).CallerInformationPopupToolStripMenuItem.Checked = False
        Else
            If btnSave.Enabled Then
                Dim msgRset As MsgBoxResult = MsgBox(objRes.LoadString(1690), MsgBoxStyle.YesNoCancel)

                ' Yes repeats the Save button's work: register the record, mark OK, store notes
                ' and code, handle wrap-up, remove from the list and close.
                If msgRset = MsgBoxResult.Yes Then
                    Dim s = Me.ResultString

                    ' write result code
                    If s <> "" Then
                        Dim ret As Long = CType(Owner, frmACDAgent).AxSCall1.CtiGroupResultCodeReg(s)
                        If ret <> 0 Then
                            CType(Owner, frmACDAgent).ShowLastErrorMsg("Write result code", "dlgScreenPop::btnSave_Click", False, True, False, True, False)
                        End If
                    End If

                    Me.DialogResult = DialogResult.OK
                    Me.callinfo.Notes = txtNotes.Text
                    Me.callinfo.SetCode(lblComp.Text)

                    ' Same wrap-up rule as btnSave_Click: state "S", timer running and elapsed
                    ' time at or above the limit, with bIn and the timer changed only when
                    ' CtiEndReady returns 0.
                    If strAgentState = "S" Then
                        If CType(Owner, frmACDAgent).AUtoEndWrapUpTimer.Enabled Then
                            If CType(Owner, frmACDAgent).nStateTime >= CInt(strAutoWrapupTime) Then
                                Dim n As Long = CType(Owner, frmACDAgent).AxSCall1.CtiEndReady()
                                If n = 0 Then
                                    If CType(Owner, frmACDAgent).bIn Then
                                        CType(Owner, frmACDAgent).bIn = False
                                    End If
                                    CType(Owner, frmACDAgent).AUtoEndWrapUpTimer.Enabled = False
                                    CType(Owner, frmACDAgent).DisplayAgtState()
                                End If
                            End If
                        End If
                    ElseIf strAgentState = "B" And CType(Owner, frmACDAgent).dlgPopList.Count = 1 Then
                        ' This check runs before this pop-up leaves dlgPopList, so Count = 1 means
                        ' it is the last one, matching the Count = 0 test after removal in
                        ' btnSave_Click.
                        If CType(Owner, frmACDAgent).bIn Then
                            CType(Owner, frmACDAgent).bIn = False
                        End If
                    End If
                    ' Removes this pop-up from the owner's list by CallID, or clears the list when
                    ' it is the only entry.
                    If CType(Owner, frmACDAgent).dlgPopList.Count = 1 Then
                        CType(Owner, frmACDAgent).dlgPopList.Clear()
                    Else
                        Dim iCount As Integer
                        For iCount = 0 To CType(Owner, frmACDAgent).dlgPopList.Count - 1
                            If Me.callinfo.CallID = CType(Owner, frmACDAgent).dlgPopList(iCount).callinfo.CallID Then
                                CType(Owner, frmACDAgent).dlgPopList.RemoveAt(iCount)
                                Exit For
                            End If
                        Next
                    End If
                    CType(Owner, frmACDAgent).pntScreenPopPos = Me.Location
                    CType(Owner, frmACDAgent).mnuCallerInfo.Checked = False
                    CType(Owner, frmACDAgent).mnuCallerInfo.Enabled = False
                    CType(Owner, frmACDAgent).CallerInformationPopupToolStripMenuItem.Checked = False

                    CType(Owner, frmACDAgent).CallerInformationPopupToolStripMenuItem.Enabled = False
                    Me.Close()

                ElseIf msgRset = MsgBoxResult.No Then
                    ' No registers no record and leaves callinfo's notes and code as they were,
                    ' but wrap-up handling and list removal still run.
                    Me.DialogResult = DialogResult.Cancel
                    If strAgentState = "S" Then
                        If CType(Owner, frmACDAgent).AUtoEndWrapUpTimer.Enabled Then
                            If CType(Owner, frmACDAgent).nStateTime >= CInt(strAutoWrapupTime) Then
                                Dim n As Long = CType(Owner, frmACDAgent).AxSCall1.CtiEndReady()
                                If n = 0 Then
                                    If CType(Owner, frmACDAgent).bIn Then
                                        CType(Owner, frmACDAgent).bIn = False
                                    End If
                                    CType(Owner, frmACDAgent).AUtoEndWrapUpTimer.Enabled = False
                                    CType(Owner, frmACDAgent).DisplayAgtState()
                                End If
                            End If
                        End If
                    ElseIf strAgentState = "B" And CType(Owner, frmACDAgent).dlgPopList.Count = 1 Then
                        If CType(Owner, frmACDAgent).bIn Then
                            CType(Owner, frmACDAgent).bIn = False
                        End If
                    End If
                    If CType(Owner, frmACDAgent).dlgPopList.Count = 1 Then
                        CType(Owner, frmACDAgent).dlgPopList.Clear()
                    Else
                        Dim iCount As Integer
                        For iCount = 0 To CType(Owner, frmACDAgent).dlgPopList.Count - 1
                            If Me.callinfo.CallID = CType(Owner, frmACDAgent).dlgPopList(iCount).callinfo.CallID Then
                                CType(Owner, frmACDAgent).dlgPopList.RemoveAt(iCount)
                                Exit For
                            End If
                        Next
                    End If
                    CType(Owner, frmACDAgent).pntScreenPopPos = Me.Location
                    CType(Owner, frmACDAgent).mnuCallerInfo.Checked = False
                    CType(Owner, frmACDAgent).mnuCallerInfo.Enabled = False
                    CType(Owner, frmACDAgent).CallerInformationPopupToolStripMenuItem.Checked = False

                    CType(Owner, frmACDAgent).CallerInformationPopupToolStripMenuItem.Enabled = False
                    Me.Close()
                End If
            Else
                ' Save is disabled when no leaf code has been chosen or the disconnect time is
                ' still empty; confirming closes without a record.
                Dim msgRset As MsgBoxResult = MsgBox(objRes.LoadString(1691), MsgBoxStyle.YesNo)
                If msgRset = MsgBoxResult.Yes Then
                    Me.DialogResult = DialogResult.Cancel
                    If strAgentState = "S" Then
                        ' AndAlso joins the same two wrap-up conditions that the other branches
                        ' nest, so the elapsed time is read only when the timer is running.
                        If CType(Owner, frmACDAgent).AUtoEndWrapUpTimer.Enabled AndAlso CType(Owner, frmACDAgent).nStateTime >= CInt(strAutoWrapupTime) Then
                            Dim n As Long = CType(Owner, frmACDAgent).AxSCall1.CtiEndReady()
                            If n = 0 Then
                                If CType(Owner, frmACDAgent).bIn Then
                                    CType(Owner, frmACDAgent).bIn = False
                                End If
                                CType(Owner, frmACDAgent).DisplayAgtState()
                                CType(Owner, frmACDAgent).AUtoEndWrapUpTimer.Enabled = False
                            End If
                        End If

                    ElseIf strAgentState = "B" And CType(Owner, frmACDAgent).dlgPopList.Count = 1 Then
                        If CType(Owner, frmACDAgent).bIn Then
                            CType(Owner, frmACDAgent).bIn = False
                        End If
                    End If
                    If CType(Owner, frmACDAgent).dlgPopList.Count = 1 Then
                        CType(Owner, frmACDAgent).dlgPopList.Clear()
                    Else
                        Dim iCount As Integer
                        For iCount = 0 To CType(Owner, frmACDAgent).dlgPopList.Count - 1
                            If Me.callinfo.CallID = CType(Owner, frmACDAgent).dlgPopList(iCount).callinfo.CallID Then
                                CType(Owner, frmACDAgent).dlgPopList.RemoveAt(iCount)
                                Exit For
                            End If
                        Next
                    End If

                    CType(Owner, frmACDAgent).pntScreenPopPos = Me.Location
                    CType(Owner, frmACDAgent).mnuCallerInfo.Checked = False
                    CType(Owner, frmACDAgent).mnuCallerInfo.Enabled = False
                    CType(Owner, frmACDAgent).CallerInformationPopupToolStripMenuItem.Checked = False
                    CType(Owner, frmACDAgent).CallerInformationPopupToolStripMenuItem.Enabled = False


                    Me.Close()

                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Only nodes without children count as codes. The key comes from the parent and child node
    ''' names that Load set from ResCode1 and ResCode2, e.g. "A1" and "07" give "A107 ".
    ''' </summary>
    Private Sub trvCompList_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvCompList.NodeMouseClick
        If e.Node.Nodes.Count = 0 Then
            lblComp.Text = e.Node.Text
            strCode = e.Node.Parent.Name & e.Node.Name & " "
            'The save button stays disabled until a completion code is selected
            If (dteDisconnect <> "") AndAlso (strCode <> Nothing) Then
                btnSave.Enabled = True
            End If

        End If
    End Sub

    Private Sub pnlPlatform_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPlatform.Paint
        ' Light top and left edges with dark right and bottom edges draw a raised border around
        ' the panel.
        e.Graphics.DrawLine(System.Drawing.Pens.AntiqueWhite, 0, 0, pnlPlatform.Width, 0)
        e.Graphics.DrawLine(System.Drawing.Pens.AntiqueWhite, 0, 0, 0, pnlPlatform.Height)
        e.Graphics.DrawLine(System.Drawing.Pens.DarkGray, pnlPlatform.Width - 1, 0, pnlPlatform.Width - 1, pnlPlatform.Height)
        e.Graphics.DrawLine(System.Drawing.Pens.DarkGray, 0, pnlPlatform.Height - 1, pnlPlatform.Width, pnlPlatform.Height - 1)

    End Sub

    ''' <summary>
    ''' Mirrors the owner's bEnbCompCancel onto both buttons. Load sets both to True, so this only
    ''' takes effect when called after Load.
    ''' </summary>
    Public Sub EnableCompCodeCancel()
        btnCancel.Enabled = CType(Owner, frmACDAgent).bEnbCompCancel
        btnClose.Enabled = CType(Owner, frmACDAgent).bEnbCompCancel

    End Sub

    Friend Sub AnswerTimeArrived()
        ' Unlike Answered, an unset answer time is shown as "-".
        Me.lblAnsweredAT.Text = IIf(Me.callinfo.Answered = Nothing, "-", Format(Me.callinfo.Answered, "h:mm:ss tt"))

    End Sub

    Private Sub dlgScreenPop_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Keeps the last position for the owner, and gives the owner back its TopMost setting when
        ' its always-on-top item is checked.
        CType(Owner, frmACDAgent).pntScreenPopPos = Me.Location
        If CType(Owner, frmACDAgent).mnuAlwaysOnTop.Checked Then
            CType(Owner, frmACDAgent).TopMost = True
        End If

    End Sub

    Private Sub dlgScreenPop_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Hot keys are loaded here rather than in the constructor because they come from Owner,
        ' which is set only once the form is shown.
        loadHotkeys()
        If CType(Owner, frmACDAgent).nLogLevel > 0 Then
            Log(5, 1, "LOG", "", "bAssignCompCode", "", 0, bAssignCompCode.ToString)
            Log(5, 1, "LOG", "", "Call Type", "", 0, callinfo.CallType)
            Log(5, 1, "LOG", "", "Result code", "", 0, CStr(grpResCode.Length))
            Log(5, 1, "Log", "", "StrGID", "", 0, strGId)

        End If
        ''-----------------------------------------------------------------------------
        ''Bug No:488 
        ''Description:Exception Occurs/Abort Screen Pop:on clicking any Completion 
        ''            Code node of Tree while dealing with an InborndID call.
        ''Date:7th November 2006
        ''-----------------------------------------------------------------------------
        If bCCode Then
            ' For each result code of this group, a top-level node keyed by ResCode1 is created
            ' once and a child keyed by ResCode2 is added under it. E.g. codes (A,1), (A,2), (B,1)
            ' give parents A and B with children 1,2 and 1. Nodes.Item returns Nothing for an
            ' unknown key, which triggers the Add.
            If grpResCode.Length > 0 Then
                If Not grpResCode(0) Is Nothing Then
                    Dim i As Integer
                    Dim grpTmpResCode As GroupResCode
                    Dim trvParentNode As TreeNode
                    Dim trvChildNode As TreeNode
                    For i = LBound(grpResCode) To UBound(grpResCode)
                        grpTmpResCode = grpResCode(i)
                        If CType(Owner, frmACDAgent).nLogLevel > 0 Then

                        End If
                        If strGId = grpTmpResCode.GrpID Then
                            trvParentNode = Nothing
                            trvParentNode = trvCompList.Nodes.Item(grpTmpResCode.ResCode1)
                            If trvParentNode Is Nothing Then
                                trvParentNode = trvCompList.Nodes.Add(grpTmpResCode.ResCode1, grpTmpResCode.ResCodeName1)
                            End If

                            ' Selecting the parent first makes SelectedNode point at it, so the
                            ' child is added under the right parent.
                            trvCompList.SelectedNode = trvParentNode
                            trvChildNode = trvCompList.SelectedNode.Nodes.Add(grpTmpResCode.ResCode2, grpTmpResCode.ResCodeName2)
                        End If
                    Next

                    trvCompList.ExpandAll()
                End If
            End If
            '----------------------------------------------------------------------------------------------------------------
        End If

        ' Hide or Unhide fields according to user selection
        ' [0] - lblSplit <- callinfo.IncomingSplit
        ' [1] - lblTransferredBY <- callinfo.TransferringSplit
        ' [2] - lblDID <- callinfo.DID.Number
        ' [3] - lblDIDName <- callinfo.DID.Name
        ' [4] - lblCID <- callinfo.Customer.StoredNumber
        ' [5] - lblCallType <- callinfo.CallType
        ' [6] - lblCustLvl <- callinfo.Customer.CustomerLevel
        ' [7] - lblCustID <- callinfo.Customer.CustomerID
        ' [8] - lblArrivedAT <- callinfo.Arrived
        ' [9] - lblAnsweredAT <- callinfo.Answered

        btnSave.Enabled = False

        ' Each value label and its caption share one visibility setting from the owner's
        ' cdtCallerInfo; index 10 controls the notes group.
        lblSplit.Visible = CType(Owner, frmACDAgent).cdtCallerInfo(0).Display
        lblIncoming.Visible = lblSplit.Visible

        lblTransferredBY.Visible = CType(Owner, frmACDAgent).cdtCallerInfo(1).Display
        lblTransfer.Visible = lblTransferredBY.Visible

        lblDID.Visible = CType(Owner, frmACDAgent).cdtCallerInfo(2).Display
        lblNumber.Visible = lblDID.Visible

        lblDIDName.Visible = CType(Owner, frmACDAgent).cdtCallerInfo(3).Display
        lblName.Visible = lblDIDName.Visible

        lblCID.Visible = CType(Owner, frmACDAgent).cdtCallerInfo(4).Display
        lblCaller.Visible = lblCID.Visible

        lblCallType.Visible = CType(Owner, frmACDAgent).cdtCallerInfo(5).Display
        lblType.Visible = lblCallType.Visible

        lblCustLvl.Visible = CType(Owner, frmACDAgent).cdtCallerInfo(6).Display
        lblLevel.Visible = lblCustLvl.Visible

        lblCustID.Visible = CType(Owner, frmACDAgent).cdtCallerInfo(7).Display
        lblCustomer.Visible = lblCustID.Visible

        lblArrivedAT.Visible = CType(Owner, frmACDAgent).cdtCallerInfo(8).Display
        lblArrived.Visible = lblArrivedAT.Visible

        lblAnsweredAT.Visible = CType(Owner, frmACDAgent).cdtCallerInfo(9).Display
        lblAnswered.Visible = lblAnsweredAT.Visible

        gbxNotes.Visible = CType(Owner, frmACDAgent).cdtCallerInfo(10).Display

        If Trim(lblTransferredBY.Text) = "" Then
            lblTransferredBY.Visible = False

            lblTransfer.Visible = lblTransferredBY.Visible
        End If

        '----------------------------------------------------------------------------------------------------
        'Bug no :462
        'Save Button: Enable/disable Save button based on activity
        If bCCode Then

        Else
            btnSave.Enabled = False
        End If
        '-----------------------------------------------------------------------------------------------------
        btnCancel.Enabled = True
        btnClose.Enabled = True
        ' For "Non-ACD Inbound" calls the split, transfer and customer fields are hidden whatever
        ' the owner's settings say.
        If Me.callinfo.CallType = "Non-ACD Inbound" Then
            lblTransfer.Visible = False
            lblTransferredBY.Visible = False
            lblIncoming.Visible = False
            lblSplit.Visible = False
            lblCustomer.Visible = False
            lblCustID.Visible = False
            lblLevel.Visible = False
            lblCustLvl.Visible = False

        Else
            ' Hide lblTransfer and lblTransferredBy
            ' under certain conditions
            If Me.callinfo.IncomingSplit <> "" AndAlso Me.callinfo.TransferringSplit <> "" Then
                ' The transfer labels are hidden only when both splits are non-blank and equal,
                ' nIncomingType is not 2, and bIsXfer is False.
                If nIncomingType <> 2 Then
                    If Not bIsXfer Then
                        If Me.callinfo.IncomingSplit = Me.callinfo.TransferringSplit Then
                            lblTransfer.Visible = False
                            lblTransferredBY.Visible = False
                        End If
                    End If
                End If
            End If

            ' With nIncomingType 2 the incoming split is hidden for any call type except Non-ACD
            ' Inbound.
            If nIncomingType = 2 Then
                lblIncoming.Visible = False
                lblSplit.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads captions from objRes and appends ":" to field captions. An overflowed call gets a
    ''' fixed "Overflowed By:" caption. Any exception is swallowed and leaves the remaining captions
    ''' as designed.
    ''' </summary>
    Private Sub InitCompText()

        Try
            Me.lblTitle.Text = objRes.LoadString(1498) '"Caller Information"
            Me.gbxBasic.Text = objRes.LoadString(1499) '"Basic Call Information"
            Me.lblIncoming.Text = objRes.LoadString(1500) & ":" ' "Incoming Group"
            Me.lblName.Text = objRes.LoadString(1501) & ":" ' "Group Name"
            Me.lblNumber.Text = objRes.LoadString(1502) & ":" ' "Group Number"
            Me.lblType.Text = objRes.LoadString(1503) & ":" ' "Call Type"
            If callinfo.Overflow Then
                ' This is an overflowed call
                ' that will be transfered right 
                ' after the call is answered
                Me.lblTransfer.Text = "Overflowed By:"
            Else
                Me.lblTransfer.Text = objRes.LoadString(1504) & ":" ' "Transfer By"
            End If

            Me.lblArrived.Text = objRes.LoadString(1505) & ":" ' "Arrived"
            Me.lblAnswered.Text = objRes.LoadString(1506) & ":" ' "Answered"
            Me.gbxCustomer.Text = objRes.LoadString(1507) '"Customer Data"
            Me.lblCaller.Text = objRes.LoadString(1508) & ":" ' "Caller ID"
            Me.lblCustomer.Text = objRes.LoadString(1509) & ":" ' "Customer ID"
            Me.lblLevel.Text = objRes.LoadString(1510) & ":" ' "Customer Level"
            Me.lblCode.Text = objRes.LoadString(1511) & ":" ' "Completion Code"
            Me.gbxNotes.Text = objRes.LoadString(1512) '"Call Notes"

            ' btnCancel_Click checks for this exact caption to choose the hide path.
            Me.btnCancel.Text = "&Hide"
            Me.btnSave.Text = "&" & objRes.LoadString(1464) '"&Save"
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAnswer.Click

        ' The flag is set only for the duration of the owner's Answer or Disconnect call, so a
        ' second click during it is ignored.
        If bAnsPrs = False Then
            bAnsPrs = True

            ' The button's current caption picks the action: "&Answer" answers, any other caption
            ' disconnects.
            If btnAnswer.Text = "&Answer" Then
                CType(Owner, frmACDAgent).Answer()

            Else
                CType(Owner, frmACDAgent).Disconnect()
            End If

            bAnsPrs = False
        End If

    End Sub

    Private Sub mnuAnswer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAnswer.Click
        ' Menu item whose shortcut AssignHotKey sets from the "Answer Call" hot key; it calls the
        ' owner without the re-entry guard.
        CType(Owner, frmACDAgent).Answer()
    End Sub

    Private Sub mnuDisconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisconnect.Click
        ' Menu item tied to the "Disconnect Call" hot key; it calls the owner directly.
        CType(Owner, frmACDAgent).Disconnect()
    End Sub
End Class
