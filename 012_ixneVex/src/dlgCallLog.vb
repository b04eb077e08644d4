' Shows the owner's lists of abandoned calls and callback requests in two tick-box grids on a tab
' control, and lets the agent dial one ticked entry or mark ticked entries as done through the
' agent form's CTI control. The dialog reaches all its data through two owner levels: Me.Owner
' must be a frmMessage holding abdCalls and cbkCalls, and that form's Owner must be a frmACDAgent
' holding the CTI control, the dial state and the saved dialog position. Each list is loaded at
' most once per dialog instance, either on Load or on the first switch to its tab, guarded by
' bLoadAbd and bLoadCBK. Tick clicks keep nSelCnt and bSelArr current, and EnableDialBtn turns
' that count into the Dial and Close Call button states. The title bar, title label and system
' button share one drag routine that moves the form with the mouse.
Option Explicit On

Public Class dlgCallLog

    Inherits System.Windows.Forms.Form
    Dim pntLocation As Point = New Point 'Used for code to make the form draggable
    ''' <summary>
    ''' Offset from the form's top-left corner to the mouse at the moment a drag starts, kept so the
    ''' form moves without jumping under the pointer.
    ''' </summary>
    Private pntX, pntY As Integer
    ''' <summary>
    ''' True between a mouse-down and mouse-up on any of the three drag handles; the move handlers
    ''' reposition the form only while it is set.
    ''' </summary>
    Private blnDragging As Boolean
    ''' <summary>
    ''' Load-once flags for the two lists: once set, later tab switches reuse the bound array
    ''' instead of asking the owner to load it again.
    ''' </summary>
    Private bLoadCBK As Boolean = False
    Private bLoadAbd As Boolean = False

    Friend bEnbDial As Boolean = False
    ''' <summary>
    ''' Number of ticked rows in the grid on the current tab, including the row just clicked;
    ''' EnableDialBtn reads it to decide the button states.
    ''' </summary>
    Friend nSelCnt As Integer = 0

    ''' <summary>
    ''' Per-row toggle state for the clicked rows of whichever grid is current, indexed by grid row.
    ''' The upper bound of -1 makes it empty until a list is loaded and it is resized with ReDim.
    ''' </summary>
    Private bSelArr(-1) As Boolean

    ''' <summary>
    ''' Read-only view of nSelCnt for callers outside the dialog.
    ''' </summary>
    Friend ReadOnly Property selCount() As Integer
        Get
            Return nSelCnt
        End Get
    End Property

#Region " Form Events "



    ''' <summary>
    ''' Closes the dialog for good, unlike btnClose, which only hides it.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim i As Integer

        ' Clears the visible ticks in both grids, and the toggles that follow them, so the next
        ' show starts with nothing ticked.
        For i = 0 To dgvAbandon.Rows.Count - 1
            dgvAbandon.Rows(i).Cells(0).Value = False
        Next

        For i = 0 To dgvCallback.Rows.Count - 1
            dgvCallback.Rows(i).Cells(0).Value = False
        Next
        ' Array.Clear only resets the toggles to False; the array keeps its length, so it still
        ' matches the grid for the next show.
        Array.Clear(bSelArr, 0, bSelArr.Length)

        ' The selection count is reset here so a reopened dialog starts with Dial and Close Call
        ' disabled.
        Me.DialogResult = DialogResult.OK
        nSelCnt = 0
        ' Saves the dialog's screen position on the agent form so it can be placed at the same
        ' spot next time.
        CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).pntCallLogPos = Me.Location
        Me.Close()

    End Sub


    ''' <summary>
    ''' Draws a light line on the top and left edges and a dark line on the right and bottom edges,
    ''' giving the panel a raised look. The dark lines use Width - 1 and Height - 1 because the last
    ''' visible pixel column and row of a control are at those offsets.
    ''' </summary>
    Private Sub pnlPlatform_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPlatform.Paint
        e.Graphics.DrawLine(Pens.AntiqueWhite, 0, 0, pnlPlatform.Width, 0)
        e.Graphics.DrawLine(Pens.AntiqueWhite, 0, 0, 0, pnlPlatform.Height)

        e.Graphics.DrawLine(Pens.DarkGray, pnlPlatform.Width - 1, 0, pnlPlatform.Width - 1, pnlPlatform.Height)
        e.Graphics.DrawLine(Pens.DarkGray, 0, pnlPlatform.Height - 1, pnlPlatform.Width, pnlPlatform.Height - 1)
    End Sub

    ''' <summary>
    ''' Marks every ticked entry on the current tab as done through the CTI control, removes the
    ''' completed entries from the owner's array and rebinds the grid. Ticks are read from each
    ''' entry's blnCombo flag, not from the grid cells. Both branches stop early with a message when
    ''' the list is empty or nothing is ticked, and nothing is sent unless the agent confirms.
    ''' </summary>
    Private Sub btnCallClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCallClose.Click

        If vstType.SelectedIndex = 0 Then

            Dim nCnt As Integer = 0, i As Integer, intResponse As MsgBoxResult
            Dim lngRet As Long
            Dim strDateTime As String


            ' Whenever the agent form's pop is visible, each message box is raised as system
            ' modal; otherwise it uses the normal modal style.
            If CType(Me.Owner, frmMessage).abdCalls.Length = 0 Then
                If Not CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).IsPopVisible Then
                    MsgBox("No abandoned calls!", MsgBoxStyle.Exclamation)
                Else
                    MsgBox("No abandoned calls!", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                End If
                Exit Sub
            End If


            ' nCnt first counts the ticked entries for the confirmation prompt; later it is
            ' lowered for each failed request so that it ends as the number of entries actually
            ' removed.
            For i = 0 To CType(Me.Owner, frmMessage).abdCalls.Length - 1
                If CType(Me.Owner, frmMessage).abdCalls(i).blnCombo Then
                    nCnt += 1
                End If
            Next

            If nCnt = 0 Then

                If Not CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).IsPopVisible Then
                    MsgBox("No abandoned calls selected!", MsgBoxStyle.Exclamation)
                Else
                    MsgBox("No abandoned calls selected!", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                End If
                Exit Sub

            End If

            'Ask user for confirmation first
            If CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).IsPopVisible Then

                ' The prompt is built from two resource strings with the ticked count between
                ' them.
                intResponse = MsgBox(objRes.LoadString(1673) & nCnt & objRes.LoadString(1674), MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal)

            Else

                intResponse = MsgBox(objRes.LoadString(1673) & nCnt & objRes.LoadString(1674), MsgBoxStyle.YesNo)

            End If

            If intResponse = MsgBoxResult.Yes Then
                ' Reset before the loop so both action buttons are disabled while the requests
                ' run.
                nSelCnt = 0
                EnableDialBtn()

                ' The grid is unbound before the array is changed and resized; Array.Resize makes
                ' a new array, so the grid is bound again to the result further down.
                dgvAbandon.DataSource = Nothing
                dgvAbandon.Refresh()

                For i = 0 To CType(Me.Owner, frmMessage).abdCalls.Length - 1

                    If CType(Me.Owner, frmMessage).abdCalls(i).blnCombo Then

                        ' Builds a timestamp from the entry's date: the year, then month, day,
                        ' hour, minute and second each padded to two digits, then milliseconds
                        ' padded to at least two. For example month 3, day 7, hour 14, minute 5,
                        ' second 9 and millisecond 5 give year digits followed by "0307140509" and
                        ' "05"; a millisecond of 250 adds "250", so the string length varies.
                        strDateTime = CStr(CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Year)
                        If CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Month.ToString.Length < 2 Then
                            strDateTime = strDateTime & "0" & CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Month.ToString
                        Else
                            strDateTime = strDateTime & CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Month.ToString
                        End If

                        If CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Day.ToString.Length < 2 Then
                            strDateTime = strDateTime & "0" & CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Day.ToString
                        Else
                            strDateTime = strDateTime & CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Day.ToString
                        End If

                        If CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Hour.ToString.Length < 2 Then
                            strDateTime = strDateTime & "0" & CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Hour.ToString
                        Else
                            strDateTime = strDateTime & CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Hour.ToString
                        End If

                        If CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Minute.ToString.Length < 2 Then
                            strDateTime = strDateTime & "0" & CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Minute.ToString
                        Else
                            strDateTime = strDateTime & CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Minute.ToString
                        End If

                        If CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Second.ToString.Length < 2 Then
                            strDateTime = strDateTime & "0" & CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Second.ToString
                        Else
                            strDateTime = strDateTime & CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Second.ToString
                        End If

                        If CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Millisecond.ToString.Length < 2 Then
                            strDateTime = strDateTime & "0" & CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Millisecond.ToString
                        Else
                            strDateTime = strDateTime & CType(Me.Owner, frmMessage).abdCalls(i).dteDate.Millisecond.ToString
                        End If

                        ' The timestamp is placed in the control's OptionData immediately before
                        ' the completion call for this entry.
                        CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).AxSCall1.OptionData = strDateTime

                        lngRet = CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).AxSCall1.CtiAbandonedDone
                        ' Called after every request, whatever its return value was.
                        CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).ShowLastErrorMsg("Abandoned", "", False, True, False, True, False)
                        ' A non-zero return is treated as a failure: the entry stays in the list,
                        ' loses its tick and is no longer counted for removal.
                        If lngRet <> 0 Then
                            nCnt -= 1
                            CType(Me.Owner, frmMessage).abdCalls(i).blnCombo = False
                        Else
                            ' On success the entry is replaced by an empty value and the owner is
                            ' told one item was completed.
                            CType(Me.Owner, frmMessage).abdCalls(i) = CType(Nothing, AbandonedCallList)
                            CType(Me.Owner, frmMessage).CompleteABD()
                        End If

                    End If

                Next

                ' Sorting and then reversing must leave the emptied entries at the end of the
                ' array, because the resize below drops exactly nCnt elements from the tail.
                ' Example: five entries with three ticked and one failure give nCnt = 2, so the
                ' array shrinks from 5 to 3.
                Array.Sort(CType(Me.Owner, frmMessage).abdCalls)
                Array.Reverse(CType(Me.Owner, frmMessage).abdCalls)
                Array.Resize(CType(Me.Owner, frmMessage).abdCalls, CType(Me.Owner, frmMessage).abdCalls.Length - nCnt)
                dgvAbandon.DataSource = CType(Me.Owner, frmMessage).abdCalls

                ' The column setup is repeated because rebinding the grid makes its columns again.
                dgvAbandon.Columns(0).HeaderText = ""
                dgvAbandon.Columns(0).Width = 25
                dgvAbandon.Columns(1).HeaderText = "Date Rec."
                dgvAbandon.Columns(1).Width = 110
                dgvAbandon.Columns(1).DefaultCellStyle.Format = "M/d h:mm tt"
                dgvAbandon.Columns(2).HeaderText = "Cust ID"
                dgvAbandon.Columns(2).Width = 100
                dgvAbandon.Columns(3).HeaderText = "Cust #"
                dgvAbandon.Columns(3).Width = 100

                ' ReDim with an upper bound of Length gives Length + 1 slots, all False, so any
                ' toggle from before the removal is forgotten.
                ReDim bSelArr(CType(Me.Owner, frmMessage).abdCalls.Length)

                ' When the last entry is removed, the owner is asked to load the abandon list
                ' again; a return of -1 leaves the grid bound to the empty array.
                If CType(Me.Owner, frmMessage).abdCalls.Length = 0 Then
                    Dim nRet As Integer

                    nRet = CType(Me.Owner, frmMessage).LoadAbandonList

                    If nRet <> -1 Then
                        dgvAbandon.DataSource = CType(Me.Owner, frmMessage).abdCalls
                        dgvAbandon.Refresh()
                    End If
                End If

            End If


        ElseIf vstType.SelectedIndex = 1 Then

            ' Same flow as the abandoned branch, but it uses the callback array and the callback
            ' completion request, and it does not reload the list when the array ends up empty.
            Dim nCnt As Integer = 0, i As Integer, intResponse As MsgBoxResult
            Dim lngRet As Long
            Dim strDateTime As String

            nCnt = 0
            If CType(Me.Owner, frmMessage).cbkCalls.Length = 0 Then
                If Not CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).IsPopVisible Then
                    MsgBox("No callback requests!", MsgBoxStyle.Exclamation)
                Else
                    MsgBox("No callback requests!", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                End If
                Exit Sub
            End If

            For i = 0 To CType(Me.Owner, frmMessage).cbkCalls.Length - 1
                If CType(Me.Owner, frmMessage).cbkCalls(i).blnCombo Then
                    nCnt += 1
                End If
            Next

            If nCnt = 0 Then

                If Not CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).IsPopVisible Then
                    MsgBox("No callback requests selected!", MsgBoxStyle.Exclamation)
                Else
                    MsgBox("No callback requests selected!", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                End If

                Exit Sub

            End If

            'Ask user for confirmation first
            If CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).IsPopVisible Then

                intResponse = MsgBox(objRes.LoadString(1673) & nCnt & objRes.LoadString(1675), MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal)

            Else

                intResponse = MsgBox(objRes.LoadString(1673) & nCnt & objRes.LoadString(1675), MsgBoxStyle.YesNo)

            End If

            If intResponse = MsgBoxResult.Yes Then

                dgvCallback.DataSource = Nothing
                dgvCallback.Refresh()

                nSelCnt = 0
                EnableDialBtn()

                Dim strT As String

                For i = 0 To CType(Me.Owner, frmMessage).cbkCalls.Length - 1

                    If CType(Me.Owner, frmMessage).cbkCalls(i).blnCombo Then
                        strDateTime = CStr(CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Year)
                        If CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Month.ToString.Length < 2 Then
                            strDateTime = strDateTime & "0" & CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Month.ToString
                        Else
                            strDateTime = strDateTime & CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Month.ToString
                        End If

                        If CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Day.ToString.Length < 2 Then
                            strDateTime = strDateTime & "0" & CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Day.ToString
                        Else
                            strDateTime = strDateTime & CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Day.ToString
                        End If

                        If CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Hour.ToString.Length < 2 Then
                            strDateTime = strDateTime & "0" & CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Hour.ToString
                        Else
                            strDateTime = strDateTime & CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Hour.ToString
                        End If

                        If CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Minute.ToString.Length < 2 Then
                            strDateTime = strDateTime & "0" & CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Minute.ToString
                        Else
                            strDateTime = strDateTime & CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Minute.ToString
                        End If

                        If CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Second.ToString.Length < 2 Then
                            strDateTime = strDateTime & "0" & CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Second.ToString
                        Else
                            strDateTime = strDateTime & CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Second.ToString
                        End If

                        If CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Millisecond.ToString.Length < 2 Then
                            strDateTime = strDateTime & "0" & CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Millisecond.ToString
                        Else
                            strDateTime = strDateTime & CType(Me.Owner, frmMessage).cbkCalls(i).dteDate.Millisecond.ToString
                        End If

                        CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).AxSCall1.OptionData = strDateTime

                        ' As above, a non-zero return keeps the entry and clears its tick, and
                        ' zero blanks the entry and tells the owner one callback was completed.
                        lngRet = CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).AxSCall1.CtiCallbackDone
                        CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).ShowLastErrorMsg("Callback", "", False, True, False, True, False)

                        If lngRet <> 0 Then
                            nCnt -= 1
                            CType(Me.Owner, frmMessage).cbkCalls(i).blnCombo = False
                        Else
                            strT = CType(Me.Owner, frmMessage).cbkCalls(i).Callback
                            CType(Me.Owner, frmMessage).cbkCalls(i) = CType(Nothing, CallbackRequestList)
                            CType(Me.Owner, frmMessage).CompleteCBK()
                        End If

                    End If

                Next

                ' Sort then reverse must move the emptied entries to the tail, since the resize
                ' below cuts nCnt elements from the end.
                Array.Sort(CType(Me.Owner, frmMessage).cbkCalls)
                Array.Reverse(CType(Me.Owner, frmMessage).cbkCalls)

                Array.Resize(CType(Me.Owner, frmMessage).cbkCalls, CType(Me.Owner, frmMessage).cbkCalls.Length - nCnt)
                dgvCallback.DataSource = CType(Me.Owner, frmMessage).cbkCalls

                dgvCallback.Columns(0).HeaderText = ""
                dgvCallback.Columns(0).Width = 25
                dgvCallback.Columns(1).HeaderText = "Date Rec."
                dgvCallback.Columns(1).Width = 110
                dgvCallback.Columns(1).DefaultCellStyle.Format = "M/d h:mm tt"
                dgvCallback.Columns(2).HeaderText = "Cust ID"
                dgvCallback.Columns(2).Width = 100
                dgvCallback.Columns(3).HeaderText = "Callback #"
                dgvCallback.Columns(3).Width = 100
                dgvCallback.Columns(4).HeaderText = "Information"
                dgvCallback.Columns(4).Width = 220
                ' The callback grid's fifth column is set up but kept hidden.
                dgvCallback.Columns(4).Visible = False

                dgvCallback.Refresh()

                ReDim bSelArr(CType(Me.Owner, frmMessage).cbkCalls.Length)

            End If

        End If

        ' Reached after a confirmation as well as after a declined prompt; the early Exit Sub
        ' paths skip it.
        nSelCnt = 0

    End Sub

    ''' <summary>
    ''' Hides instead of closing, so the loaded lists and load-once flags survive for the next show;
    ''' the ticks are kept, only the count is reset.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        nSelCnt = 0
        EnableDialBtn()
        CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).pntCallLogPos = Me.Location
        Me.Hide()
    End Sub

#End Region


#Region " Form Methods "

    ''' <summary>
    ''' InitializeComponent has to run first, since InitComponentText sets text on the controls it
    ''' creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        InitComponentText()

        ' Putting the label inside the title bar picture box makes it draw over the picture and
        ' lets it act as one more drag handle.
        lblTitle.Parent = picTitleBar
    End Sub

#End Region

#Region " Form Settings "

    ''' <summary>
    ''' Binds both grids to the owner's arrays and sets their columns, then picks the starting tab
    ''' from the owner's blnNewCBK flag and loads that tab's list if it has not been loaded yet. It
    ''' ends with EnableDialBtn so the buttons match the current count.
    ''' </summary>
    Private Sub dlgMessages_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load

        dgvAbandon.DataSource = CType(Me.Owner, frmMessage).abdCalls

        dgvAbandon.Columns(0).HeaderText = ""
        dgvAbandon.Columns(0).Width = 25
        dgvAbandon.Columns(1).HeaderText = "Date Rec."
        dgvAbandon.Columns(1).Width = 110
        dgvAbandon.Columns(1).DefaultCellStyle.Format = "M/d h:mm tt"
        dgvAbandon.Columns(2).HeaderText = "Cust ID"
        dgvAbandon.Columns(2).Width = 100
        dgvAbandon.Columns(3).HeaderText = "Cust #"
        dgvAbandon.Columns(3).Width = 100

        dgvCallback.DataSource = CType(Me.Owner, frmMessage).cbkCalls

        dgvCallback.Columns(0).HeaderText = ""
        dgvCallback.Columns(0).Width = 25
        dgvCallback.Columns(1).HeaderText = "Date Rec."
        dgvCallback.Columns(1).Width = 110
        dgvCallback.Columns(1).DefaultCellStyle.Format = "M/d h:mm tt"
        dgvCallback.Columns(2).HeaderText = "Cust ID"
        dgvCallback.Columns(2).Width = 100
        dgvCallback.Columns(3).HeaderText = "Callback #"
        dgvCallback.Columns(3).Width = 100
        dgvCallback.Columns(4).HeaderText = "Information"
        dgvCallback.Columns(4).Width = 220
        dgvCallback.Columns(4).Visible = False


        ' The owner's blnNewCBK flag decides which tab the dialog opens on.
        If CType(Me.Owner, frmMessage).blnNewCBK Then

            vstType.SelectedIndex = 1

            If Not bLoadCBK Then

                ' The callback list is loaded from the owner before the grid is bound again to its
                ' array.
                CType(Me.Owner, frmMessage).LoadCallbackList()

                Dim i As Integer

                For i = 0 To CType(Me.Owner, frmMessage).cbkCalls.Length - 1
                    ' Each loaded entry is written to the log only when the agent form's log level
                    ' is above zero.
                    If CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).nLogLevel > 0 Then
                        Log(5, 1, "LOG", "", "", "", 0, "CBKList(" & i & "): " & _
                            CType(Me.Owner, frmMessage).cbkCalls(i).DateRec & ", " & CType(Me.Owner, frmMessage).cbkCalls(i).Callback & ", " & CType(Me.Owner, frmMessage).cbkCalls(i).CustID)
                    End If

                Next

                dgvCallback.DataSource = CType(Me.Owner, frmMessage).cbkCalls
                dgvCallback.Refresh()

                ' The toggle array is sized to match the callback list, as that is the tab being
                ' shown.
                ReDim bSelArr(CType(Me.Owner, frmMessage).cbkCalls.Length)

                bLoadCBK = True

            End If

        Else

            ' If antyhing has been changed, reload the abandon list

            vstType.SelectedIndex = 0

            If Not bLoadAbd Then

                Dim nRet As Integer

                ' A return of -1 means the list could not be loaded; the grid then keeps its
                ' earlier binding, and because bLoadAbd stays False, the next entry to the tab
                ' tries again.
                nRet = CType(Me.Owner, frmMessage).LoadAbandonList

                If nRet <> -1 Then

                    Dim i As Integer

                    'NEW LOAD ROUTINE
                    For i = 0 To CType(Me.Owner, frmMessage).abdCalls.Length - 1
                        If CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).nLogLevel > 0 Then
                            Log(5, 1, "LOG", "", "", "", 0, "ABDList(" & i & "): " & _
                                CType(Me.Owner, frmMessage).abdCalls(i).DateRec & ", " & CType(Me.Owner, frmMessage).abdCalls(i).Caller & ", " & CType(Me.Owner, frmMessage).abdCalls(i).CustID)
                        End If

                    Next

                    dgvAbandon.DataSource = CType(Me.Owner, frmMessage).abdCalls
                    dgvAbandon.Refresh()

                    bLoadAbd = True

                    ReDim bSelArr(CType(Me.Owner, frmMessage).abdCalls.Length)

                End If

            End If

        End If

        EnableDialBtn()

    End Sub

    ''' <summary>
    ''' Runs on a tab change: SelectedIndex 1 is treated as a switch to callbacks and 0 as a switch
    ''' to abandoned calls. The target list is loaded on first use. If the grid being left has any
    ''' ticked row, the agent is asked once whether to drop those ticks; answering No cancels the
    ''' switch, and Yes clears every tick in that grid and resets the count.
    ''' </summary>
    Private Sub vstType_Selecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles vstType.Selecting

        If vstType.SelectedIndex = 1 Then  ' user clicks on the callback requests tab

            ' Unlike the abandoned tab, this path sets bLoadCBK without checking whether the load
            ' succeeded.
            If Not bLoadCBK Then

                CType(Me.Owner, frmMessage).LoadCallbackList()

                dgvCallback.DataSource = CType(Me.Owner, frmMessage).cbkCalls

                dgvCallback.Refresh()

                dgvCallback.Columns(0).HeaderText = ""
                dgvCallback.Columns(0).Width = 25
                dgvCallback.Columns(1).HeaderText = "Date Rec."
                dgvCallback.Columns(1).Width = 110
                dgvCallback.Columns(1).DefaultCellStyle.Format = "M/d h:mm tt"
                dgvCallback.Columns(2).HeaderText = "Cust ID"
                dgvCallback.Columns(2).Width = 100
                dgvCallback.Columns(3).HeaderText = "Callback #"
                dgvCallback.Columns(3).Width = 100
                dgvCallback.Columns(4).HeaderText = "Information"
                dgvCallback.Columns(4).Width = 220

                dgvCallback.Columns(4).Visible = False

                bLoadCBK = True

            End If

            Dim i As Integer, Response As MsgBoxResult
            ' Scans the abandoned grid's cells, not the owner's flags; Exit For after the first
            ' ticked row makes sure the question is asked only once.
            For i = 0 To dgvAbandon.Rows.Count - 1

                If CType(dgvAbandon.Rows(i).Cells(0).Value, Boolean) Then

                    Response = MsgBox(objRes.LoadString(1676), MsgBoxStyle.YesNo)

                    If Response = MsgBoxResult.No Then
                        ' Cancel switching to the callback tab
                        e.Cancel = True
                        Exit For
                    Else

                        ' Clears every row, not just the ticked one found first, so no tick
                        ' survives in the grid being left.
                        For j As Integer = 0 To dgvAbandon.Rows.Count - 1

                            dgvAbandon.Rows(j).Cells(0).Value = False

                        Next

                        nSelCnt = 0
                        EnableDialBtn()

                        Exit For

                    End If

                End If

            Next
            ' bSelArr is shared by both grids, so it is resized and cleared for the tab being
            ' entered, once it is entered.
            If Not e.Cancel Then ReDim bSelArr(CType(Me.Owner, frmMessage).cbkCalls.Length)

        ElseIf vstType.SelectedIndex = 0 Then   ' user clicks on the abandoned calls tab

            If Not bLoadAbd Then

                Dim nRet As Integer
                ' Here bLoadAbd is set True even when the load returns -1, so later switches do
                ' not retry it; the grid is refreshed and set up either way.
                nRet = CType(Me.Owner, frmMessage).LoadAbandonList

                If nRet <> -1 Then
                    dgvAbandon.DataSource = CType(Me.Owner, frmMessage).abdCalls
                End If

                dgvAbandon.Refresh()

                dgvAbandon.Columns(0).HeaderText = ""
                dgvAbandon.Columns(0).Width = 25
                dgvAbandon.Columns(1).HeaderText = "Date Rec."
                dgvAbandon.Columns(1).Width = 110
                dgvAbandon.Columns(1).DefaultCellStyle.Format = "M/d h:mm tt"
                dgvAbandon.Columns(2).HeaderText = "Cust ID"
                dgvAbandon.Columns(2).Width = 100
                dgvAbandon.Columns(3).HeaderText = "Cust #"
                dgvAbandon.Columns(3).Width = 100

                bLoadAbd = True

            End If

            Dim i As Integer, Response As MsgBoxResult

            ' Same single question as above, asked about the callback grid's ticks before leaving
            ' it.
            For i = 0 To dgvCallback.Rows.Count - 1

                If CType(dgvCallback.Rows(i).Cells(0).Value, Boolean) Then

                    Response = MsgBox(objRes.LoadString(1676), MsgBoxStyle.YesNo)

                    If Response = MsgBoxResult.No Then
                        ' Cancel switching to the abandoned calls tab
                        e.Cancel = True
                        Exit For
                    Else
                        ' Clear the callback selections
                        For j As Integer = 0 To dgvCallback.Rows.Count - 1

                            dgvCallback.Rows(j).Cells(0).Value = False

                        Next

                        nSelCnt = 0
                        EnableDialBtn()

                        Exit For
                    End If

                End If

            Next
            ' An upper bound of Length leaves one more slot than there are rows, all False.
            If Not e.Cancel Then ReDim bSelArr(CType(Me.Owner, frmMessage).abdCalls.Length)

        End If

    End Sub

    ''' <summary>
    ''' Sets the visible texts from the resource strings by ID. A leading "&amp;" makes the first
    ''' letter of a button's text its access key. On any error the remaining controls keep their
    ''' designer text.
    ''' </summary>
    Private Sub InitComponentText()

        Try

            lblTitle.Text = objRes.LoadString(1468)     ' "Abandoned Call / Callback Request Log"

            tabAbandon.Text = objRes.LoadString(1469)   ' "Abandoned Calls"
            tabCallback.Text = objRes.LoadString(1470)  ' "Callback Requests"

            btnCallClose.Text = "&" & objRes.LoadString(1471)    ' Close Call

            btnOK.Text = "&" & objRes.LoadString(1448)   ' OK

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Turns the tick count into button states. Dial is usable only with exactly one ticked row,
    ''' and even then it mirrors the agent form's tbtDial, so it stays off whenever that toolbar
    ''' button is off. Close Call needs at least one tick. Example: a count of 2 leaves Dial off and
    ''' Close Call on. Any error leaves the buttons as they were.
    ''' </summary>
    Friend Sub EnableDialBtn()

        Try

            If nSelCnt = 1 Then
                btnDial.Enabled = CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).tbtDial.Enabled
            Else
                btnDial.Enabled = False
            End If

            If nSelCnt > 0 Then
                btnCallClose.Enabled = True
            Else
                btnCallClose.Enabled = False
            End If

        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region " Form Dragging "

    ''' <summary>
    ''' Records the offset from the form's corner to the mouse; it must run on mouse-down, before
    ''' any UpdateLocation call. Example: form at (100, 50) and mouse at (130, 60) store an offset
    ''' of (30, 10).
    ''' </summary>
    Private Function StoreLocation() As Boolean

        Try
            pntX = Control.MousePosition.X - Me.Location.X
            pntY = Control.MousePosition.Y - Me.Location.Y

            Return True
        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Moves the form so the stored offset to the mouse stays the same, and only while the left
    ''' button is held. With the offset (30, 10) and the mouse at (200, 90), the form moves to (170,
    ''' 80).
    ''' </summary>
    Private Function UpdateLocation(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean

        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                pntLocation = Control.MousePosition
                pntLocation.X -= pntX
                pntLocation.Y -= pntY
                Me.Location = pntLocation
            End If

            Return True
        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The title bar, title label and system button each have a down, up and move handler that
    ''' share the same drag flag and offset, so a drag can start on any of them.
    ''' </summary>
    Private Sub picTitleBar_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseDown

        Try
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Releasing the button ends the drag; without this, later mouse moves would keep moving the
    ''' form.
    ''' </summary>
    Private Sub picTitleBar_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseUp
        blnDragging = False
    End Sub


    Private Sub picTitleBar_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseMove

        Try

            If blnDragging Then
                UpdateLocation(e)
            End If

        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub lblTitle_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown

        Try
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub lblTitle_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseUp
        blnDragging = False
    End Sub

    Private Sub lblTitle_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseMove

        Try

            If blnDragging Then
                UpdateLocation(e)
            End If

        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub btnSystem_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseDown

        Try
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

    Private Sub btnSystem_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseUp
        blnDragging = False
    End Sub

    Private Sub btnSystem_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseMove

        Try

            If blnDragging Then
                UpdateLocation(e)
            End If

        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString & vbNewLine & objRes.LoadString(1669) & ex.InnerException.ToString)
        End Try
    End Sub

#End Region

#Region " Dialing elements "

    ''' <summary>
    ''' Keeps the count of ticked rows current when a tick box in column 0 is clicked. The clicked
    ''' row's state is taken from bSelArr rather than from its cell, since the grid may not yet have
    ''' committed the box's new value. The count is 1 if the row was just ticked, plus every other
    ''' row whose cell value is True. Example: with row 2 already ticked, a first click on row 0
    ''' gives 1 + 1 = 2, so Dial turns off and Close Call on.
    ''' </summary>
    Private Sub dgvAbandon_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAbandon.CellContentClick

        Try

            If e.ColumnIndex = 0 Then

                Dim i As Integer
                nSelCnt = 0

                ' A second click on the same row flips its toggle back to False and leaves the
                ' count at the other ticked rows only.
                If Not bSelArr(e.RowIndex) Then
                    bSelArr(e.RowIndex) = True
                    nSelCnt = 1
                Else
                    bSelArr(e.RowIndex) = False
                End If

                For i = 0 To dgvAbandon.RowCount - 1
                    If Not i = e.RowIndex And dgvAbandon.Rows(i).Cells(0).Value = True Then
                        nSelCnt += 1
                    End If
                Next

                EnableDialBtn()

            End If

        Catch ex As Exception
            'May give an error at load, just disregard..
        End Try

    End Sub


    ''' <summary>
    ''' Mono binds the columns of an array read-only and makes them again when a grid shows its list:
    ''' at each binding the tick column is made editable and the headers, widths and date format set.
    ''' </summary>
    Private Sub dgv_DataBindingComplete(ByVal sender As Object, ByVal e As DataGridViewBindingCompleteEventArgs) Handles dgvAbandon.DataBindingComplete, dgvCallback.DataBindingComplete
        ' Column 0 is made editable before the column count is checked, so the tick box works even
        ' on a grid with fewer columns.
        If CType(sender, DataGridView).Columns.Count > 0 Then CType(sender, DataGridView).Columns(0).ReadOnly = False
        ' The settings below index columns 1 to 3, so grids with fewer than four columns get no
        ' further setup.
        If CType(sender, DataGridView).Columns.Count < 4 Then Exit Sub
        With CType(sender, DataGridView)
            .Columns(0).HeaderText = ""
            .Columns(0).Width = 25
            .Columns(1).HeaderText = "Date Rec."
            .Columns(1).Width = 110
            .Columns(1).DefaultCellStyle.Format = "M/d h:mm tt"
            .Columns(2).HeaderText = "Cust ID"
            .Columns(2).Width = 100
            ' One handler serves both grids, so the fourth column's header is chosen by which grid
            ' raised the event.
            .Columns(3).HeaderText = IIf(sender Is dgvAbandon, "Cust #", "Callback #")
            .Columns(3).Width = 100
        End With
        ' Only the callback grid has the extra column, and it is kept hidden.
        If sender Is dgvCallback AndAlso dgvCallback.Columns.Count > 4 Then
            dgvCallback.Columns(4).HeaderText = "Information"
            dgvCallback.Columns(4).Width = 220
            dgvCallback.Columns(4).Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same counting as the abandoned grid's handler, applied to the callback grid and sharing the
    ''' same toggle array.
    ''' </summary>
    Private Sub dgvCallback_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCallback.CellContentClick

        Try

            If e.ColumnIndex = 0 Then

                Dim i As Integer
                nSelCnt = 0

                If Not bSelArr(e.RowIndex) Then
                    bSelArr(e.RowIndex) = True
                    nSelCnt = 1
                Else
                    bSelArr(e.RowIndex) = False
                End If

                For i = 0 To dgvCallback.RowCount - 1
                    If Not i = e.RowIndex And dgvCallback.Rows(i).Cells(0).Value = True Then
                        nSelCnt += 1
                    End If
                Next

                EnableDialBtn()

            End If

        Catch ex As Exception
            'May give an error at load, just disregard..
        End Try

    End Sub


    ''' <summary>
    ''' Dials the ticked entry on the current tab through the agent form. The entry is found from
    ''' the owner array's blnCombo flags; if more than one is ticked, the last one found is used.
    ''' The number comes from the fourth grid column of the row with the same index, so this relies
    ''' on the grid rows being in the same order as the array.
    ''' </summary>
    Private Sub btnDial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDial.Click

        Dim nCnt As Integer = 0, nSel As Integer = -1, i As Integer

        If vstType.SelectedIndex = 0 Then   ' user clicks on the abandoned calls tab

            If CType(Me.Owner, frmMessage).abdCalls.Length = 0 Then
                If Not CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).IsPopVisible Then
                    MsgBox("No abandoned calls!", MsgBoxStyle.Exclamation)
                Else
                    MsgBox("No abandoned calls!", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                End If

                Exit Sub
            End If

            For i = 0 To CType(Me.Owner, frmMessage).abdCalls.Length - 1
                If CType(Me.Owner, frmMessage).abdCalls(i).blnCombo Then
                    nCnt += 1
                    nSel = i
                End If
            Next

            ' nSel stays -1 only when nothing is ticked, so both tests pick out the same case.
            If nCnt = 0 Or nSel = -1 Then

                If Not CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).IsPopVisible Then
                    MsgBox("No abandoned calls selected!", MsgBoxStyle.Exclamation)
                Else
                    MsgBox("No abandoned calls selected!", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                End If

            Else
                ' nCallType is set on the agent form before the call is made.
                CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).nCallType = 1
                ' The number is trimmed before it is dialled, so padding around the grid value is
                ' removed.
                CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).MakeCallAbdCbk(Trim(dgvAbandon.Rows(nSel).Cells(3).Value.ToString))
            End If

        Else    'user clicks on the callback tab

            If CType(Me.Owner, frmMessage).cbkCalls.Length = 0 Then
                If Not CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).IsPopVisible Then
                    MsgBox("No callback requests!", MsgBoxStyle.Exclamation)
                Else
                    MsgBox("No callback requests!", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                End If

                Exit Sub
            End If

            For i = 0 To CType(Me.Owner, frmMessage).cbkCalls.Length - 1
                If CType(Me.Owner, frmMessage).cbkCalls(i).blnCombo Then
                    nCnt += 1
                    nSel = i
                End If
            Next

            If nCnt = 0 Or nSel = -1 Then

                If Not CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).IsPopVisible Then
                    MsgBox("No callback requests selected!", MsgBoxStyle.Exclamation)
                Else
                    MsgBox("No callback requests selected!", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                End If

            Else
                CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).nCallType = 1
                CType(CType(Me.Owner, frmMessage).Owner, frmACDAgent).MakeCallAbdCbk(Trim(dgvCallback.Rows(nSel).Cells(3).Value.ToString))
            End If

        End If

    End Sub

#End Region


#Region " Visibility "

    ''' <summary>
    ''' Each time the dialog becomes visible, the count is reset and the buttons updated, so a
    ''' reshown dialog starts with both action buttons disabled until a box is clicked.
    ''' </summary>
    Private Sub dlgCallLog_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

        If Me.Visible Then
            nSelCnt = 0
            EnableDialBtn()
        End If

    End Sub

#End Region

End Class
