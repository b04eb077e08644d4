''' <summary>
''' A dialog for choosing an agent break reason, filled from the owner form's break list; it sends
''' the chosen break through the owner's CTI control. Load fills the combo and preselects an item.
''' The preselected item is the code last chosen here (strSelBreak), or else the owner's
''' intDefaultBreak, or else the last item. Select sends the item's leading code with CtiBreak and
''' checks the outcome with ShowLastErrorMsg. On success it flags the owner as on break and stores
''' the code for the next Load. Load and Select cast Owner to frmACDAgent, so the dialog must be
''' shown with such an owner. The title bar, title label and system button share one set of drag
''' fields.
''' </summary>
Public Class dlgBreak

    ''' <summary>
    ''' Buffer that receives the cursor position and becomes the form's new Location during a drag.
    ''' </summary>
    Private pntLocation As New Point
    ''' <summary>
    ''' pntX and pntY hold the cursor's offset from the form's top-left corner at mouse-down, so the
    ''' grab point stays under the cursor while moving.
    ''' </summary>
    Private pntX As Integer
    Private pntY As Integer

    ''' <summary>
    ''' Set by any of the three MouseDown handlers and cleared by the matching MouseUp; MouseMove
    ''' moves the form only while it is True.
    ''' </summary>
    Private blnDragging As Boolean

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Dim Result As Long
        Dim strBreakSelected As String
        ' A SelectedIndex of -1 means nothing is chosen; the dialog then warns and stays open.
        If Not (cboType.SelectedIndex = -1) Then
            DialogResult = DialogResult.OK
            strBreakSelected = cboType.SelectedItem.ToString()
            ' Only the first character of the item text is converted to the break code; the text
            ' starts with the code field from Load, so "3 - Lunch" sends 3.
            CType(Owner, frmACDAgent).AxSCall1.CtiBreak(CType(strBreakSelected.Substring(0, 1), Integer))
            ' A zero result is treated as success of the CtiBreak call.
            Result = CType(Owner, frmACDAgent).ShowLastErrorMsg(CStr(objRes.LoadString(115)), "dlgBreak::SelectBreak", False, True, False, True, False)
            If Result = 0 Then
                CType(Owner, frmACDAgent).bBreak = True
                ' Stored so that the next Load preselects this break instead of the owner's
                ' default.
                strSelBreak = strBreakSelected.Substring(0, 1)
                CType(Owner, frmACDAgent).tbtStatus.Text = "CnclStatus"
            End If
            ' The dialog closes with DialogResult OK whether or not the break call succeeded.
            Me.Close()
        Else
            ' SystemModal keeps the warning above other windows while the owner's popup is
            ' showing.
            If CType(Owner, frmACDAgent).IsPopVisible() Then
                MsgBox(objRes.LoadString(1704), MsgBoxStyle.SystemModal Or MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
            Else
                MsgBox(objRes.LoadString(1704), MsgBoxStyle.Exclamation)
            End If

        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel

        Me.Close()
    End Sub

    Private Sub pnlPlatform_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPlatform.Paint
        ' Light top and left edges plus dark right and bottom edges give a raised border; the dark
        ' lines sit at Width-1 and Height-1 so they fall inside the panel.
        e.Graphics.DrawLine(Pens.AntiqueWhite, 0, 0, Me.pnlPlatform.Width, 0)
        e.Graphics.DrawLine(Pens.AntiqueWhite, 0, 0, 0, Me.pnlPlatform.Height)

        e.Graphics.DrawLine(Pens.DarkGray, Me.pnlPlatform.Width - 1, 0, Me.pnlPlatform.Width - 1, Me.pnlPlatform.Height)
        e.Graphics.DrawLine(Pens.DarkGray, 0, Me.pnlPlatform.Height - 1, Me.pnlPlatform.Width, Me.pnlPlatform.Height - 1)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Hides instead of closing, so the instance survives and DialogResult is not set here.
        Me.Hide()
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent because it writes to controls that only exist from then
        ' on.
        InitComponentText()
        ' Add any initialization after the InitializeComponent() call.
        lblTitle.Parent = picTitleBar
    End Sub

    Private Sub dlgLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer      ''Index

        Dim words() As String


        ' Each entry has the form "code^name^flag"; for example, "2^Meeting^Y" is listed as "2 -
        ' Meeting".
        For i = 0 To CType(Owner, frmACDAgent).strBreaks.Length - 1 Step 1

            If (Not (CType(Owner, frmACDAgent).strBreaks(i) Is Nothing)) Then

                ' In VB, comparing a string to Nothing with = also matches an empty string, so
                ' empty entries are skipped as well as null ones.
                If Not (CType(Owner, frmACDAgent).strBreaks(i) = Nothing) Then

                    ReDim words(2)

                    words = Split(CType(Owner, frmACDAgent).strBreaks(i), "^")

                    ' Only entries whose third field is "Y" are offered; an entry with fewer than
                    ' two "^" separators throws here.
                    If words(2) = "Y" Then
                        cboType.Items.Add(words(0) + " - " + words(1))

                        ' While no break has been chosen yet, the owner's default code picks the
                        ' initial item.
                        If strSelBreak = Nothing Then
                            If CInt(words(0).Substring(0, 1)) = CType(Owner, frmACDAgent).intDefaultBreak Then
                                'set initial break
                                cboType.SelectedIndex = cboType.Items.Count - 1
                            End If
                        Else
                            ' When several entries share the stored code, the last one wins
                            ' because each match overwrites SelectedIndex.
                            If words(0).Substring(0, 1) = strSelBreak Then
                                cboType.SelectedIndex = cboType.Items.Count - 1
                            End If
                        End If
                    End If
                End If
            End If
        Next


        ' If nothing matched, the last listed item is selected so that Select always has a value
        ' when the list is not empty.
        If cboType.Items.Count <> 0 Then
            If cboType.SelectedIndex = -1 Then
                cboType.SelectedIndex = cboType.Items.Count - 1
            End If
        End If

    End Sub

#Region "Form Drag Procedures"

    ''' <summary>
    ''' Called on mouse-down to record the grab offset that UpdateLocation later subtracts.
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
    ''' Only a left-button drag moves the form; for example, a cursor at (500,300) with offset
    ''' (40,10) puts the form at (460,290).
    ''' </summary>
    Private Function UpdateLocation(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                pntLocation = Control.MousePosition
                pntLocation.X = pntLocation.X - pntX
                pntLocation.Y = pntLocation.Y - pntY
                Me.Location = pntLocation
            End If
            ' The Boolean result is ignored by every caller in this class.
            Return True
        Catch
            Return False
        End Try
    End Function

#Region "Form Drag - TitleBar"

    Private Sub picTitleBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleBar.MouseDown
        Try
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString() & Chr(13) & Chr(10) & objRes.LoadString(1669) & ex.InnerException.ToString())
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
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString() & Chr(13) & Chr(10) & objRes.LoadString(1669) & ex.InnerException.ToString())
        End Try
    End Sub

#End Region

#Region "Form Drag - Label"

    Private Sub lblTitle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown
        Try
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString() & Chr(13) & Chr(10) & objRes.LoadString(1669) & ex.InnerException.ToString())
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
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString() & Chr(13) & Chr(10) & objRes.LoadString(1669) & ex.InnerException.ToString())
        End Try
    End Sub

#End Region

#Region "Form Drag - System Button"

    Private Sub btnSystem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSystem.MouseDown
        Try
            StoreLocation()
            blnDragging = True
        Catch ex As Exception
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString() & Chr(13) & Chr(10) & objRes.LoadString(1669) & ex.InnerException.ToString())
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
            MessageBox.Show(objRes.LoadString(1668) & ex.Message.ToString() & Chr(13) & Chr(10) & objRes.LoadString(1669) & ex.InnerException.ToString())
        End Try
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Any failure to load a resource leaves the remaining captions at their designer values; the
    ''' "&amp;" prefix makes each button's first letter its access key.
    ''' </summary>
    Private Sub InitComponentText()
        Try
            lblTitle.Text = objRes.LoadString(1467)
            boxLogin.Text = objRes.LoadString(1465)
            btnCancel.Text = "&" & objRes.LoadString(1463)
            btnSelect.Text = "&" & objRes.LoadString(1466)
        Catch ex As Exception
            ''error cannot load resources.
        End Try
    End Sub

End Class
