' Keeps a stack of companion windows docked under the agent form and in step with paired menu
' items. Each handler copies the Checked state to the twin item, stores the choice in a shared
' flag, then hides or shows one child window and moves the windows beneath it by that window's
' height minus one. The stacking order is split list, favorites list, message ticker, then the
' split stat and agent stat windows. The split stat and agent stat windows join the stack only
' when bSplitStatFlag or bAgtStatFlag is set. If the main form is hidden, showing a child first
' makes the form visible and reshows every other checked child.
Option Strict Off
Option Explicit On

Imports System
Imports System.Timers
Imports System.Math
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.VisualBasic

Partial Friend Class frmACDAgent
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Child windows are held as Object and cast with DirectCast to their form type at each use, so
	''' a wrong type throws InvalidCastException. Nothing means the window does not exist, and each
	''' handler tests its own window for Nothing before doing any layout.
	''' </summary>
	Friend childFrmSplitList As Object
	Friend childFrmFavList As Object
	Friend childFrmMsgTicker As Object
	Friend childFrmWB As Object
	Friend childFrmAgtStats As Object
	
	''' <summary>
	''' Flips TopMost on the form and on every existing child together, so the whole stack stays in
	''' one layer. The new state is the opposite of the form's current TopMost; the items' Checked
	''' values are only copied between the twins.
	''' </summary>
	Private Sub mnuAlwaysOnTop_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAlwaysOnTop.Click, ToolStripMenuItem10.Click
		' Both menu items share this handler. The sender's Name picks whose Checked is copied to
		' the other, so the two items always show the same state; the same pattern opens every
		' handler below.
		If DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Name = "mnuAlwaysOnTop" Then
			ToolStripMenuItem10.Checked = mnuAlwaysOnTop.Checked
		ElseIf DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Name = "ToolStripMenuItem10" Then 
			mnuAlwaysOnTop.Checked = ToolStripMenuItem10.Checked
		End If
		If (Not Me.TopMost) Then 
			Me.TopMost = True
			If (Not childFrmFavList Is Nothing) Then DirectCast(childFrmFavList, frmFavoritesList).TopMost = True
			If (Not childFrmMsgTicker Is Nothing) Then DirectCast(childFrmMsgTicker, frmMessage).TopMost = True
			If (Not childFrmSplitList Is Nothing) Then DirectCast(childFrmSplitList, frmSplitList).TopMost = True
			If (Not childFrmWB Is Nothing) Then DirectCast(childFrmWB, frmWallboard).TopMost = True
			If (Not childFrmAgtStats Is Nothing) Then DirectCast(childFrmAgtStats, frmAgtWallboard).TopMost = True
		Else
			Me.TopMost = False
			If (Not childFrmFavList Is Nothing) Then DirectCast(childFrmFavList, frmFavoritesList).TopMost = False
			If (Not childFrmMsgTicker Is Nothing) Then DirectCast(childFrmMsgTicker, frmMessage).TopMost = False
			If (Not childFrmSplitList Is Nothing) Then DirectCast(childFrmSplitList, frmSplitList).TopMost = False
			If (Not childFrmWB Is Nothing) Then DirectCast(childFrmWB, frmWallboard).TopMost = False
			If (Not childFrmAgtStats Is Nothing) Then DirectCast(childFrmAgtStats, frmAgtWallboard).TopMost = False
		End If
	End Sub

	''' <summary>
	''' Shows or hides the split list, which is the topmost child directly under the form, and
	''' shifts every checked window under it.
	''' </summary>
	Private Sub mnuSplits_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSplits.Click, ToolStripMenuItem5.Click
		If DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Name = "mnuSplits" Then
			ToolStripMenuItem5.Checked = mnuSplits.Checked
		ElseIf DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Name = "ToolStripMenuItem5" Then 
			mnuSplits.Checked = ToolStripMenuItem5.Checked
		End If
		' The flag records the choice even when the split list window is Nothing; in that case
		' only the menu sync, this flag and Focus run.
		bSplitList = mnuSplits.Checked
		If (Not childFrmSplitList Is Nothing) Then
			' Hiding path: the split list is the top of the stack, so every checked window below
			' it moves up.
			If (Not mnuSplits.Checked) Then
				DirectCast(childFrmSplitList, System.Windows.Forms.Form).Hide()
				' Every checked window must exist here; a checked item whose window is Nothing
				' makes the member access throw. Windows below move up by Height - 1, e.g. 119
				' pixels for a 120-pixel split list.
				If mnuFavorites.Checked Then DirectCast(childFrmFavList, frmFavoritesList).Top = DirectCast(childFrmFavList, frmFavoritesList).Top - (DirectCast(childFrmSplitList, frmSplitList).Height - 1)
				If mnuMessage.Checked Then DirectCast(childFrmMsgTicker, frmMessage).Top = DirectCast(childFrmMsgTicker, frmMessage).Top - (DirectCast(childFrmSplitList, frmSplitList).Height - 1)
				' And with the flag keeps a split stat or agent stat window that is not part of
				' the stack from being moved.
				If mnuWallboard.Checked And bSplitStatFlag Then DirectCast(childFrmWB, frmWallboard).Top = DirectCast(childFrmWB, frmWallboard).Top - (DirectCast(childFrmSplitList, frmSplitList).Height - 1)
				If mnuAgtStat.Checked And bAgtStatFlag Then DirectCast(childFrmAgtStats, frmAgtWallboard).Top = DirectCast(childFrmAgtStats, frmAgtWallboard).Top - (DirectCast(childFrmSplitList, frmSplitList).Height - 1)
			Else
				' A hidden main form is made visible, and every other checked child is reshown.
				' Each Show has its own Try, so one failure still lets the rest appear.
				If Not Me.Visible Then 
					Me.Visible = True
					If (mnuFavorites.Checked) Then
						If Not childFrmFavList Is Nothing Then
							Try 
								DirectCast(childFrmFavList, frmFavoritesList).Show()
							Catch exc As System.Exception
								' When IsPopVisible is true the box is Critical and SystemModal;
								' otherwise it is a plain exclamation box. Every catch in this
								' file follows this rule.
								If (Not IsPopVisible()) Then
									MsgBox("Failed to show Favorite list!", MsgBoxStyle.Exclamation)
								Else
									MsgBox("Failed to show Favorite list!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
								End If
								' Only this failure is gated on nLogLevel; every other catch in
								' this file logs at any level.
								If nLogLevel >= 1 Then modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmFavoriteList.show: " & exc.ToString)
							End Try
							
						End If
					End If
					If (mnuMessage.Checked) Then
						If Not childFrmMsgTicker Is Nothing Then
							Try 
								DirectCast(childFrmMsgTicker, frmMessage).Show()
							Catch exc As System.Exception
								If (Not IsPopVisible()) Then
									MsgBox("Failed to show Message window!", MsgBoxStyle.Exclamation)
								Else
									MsgBox("Failed to show Message window!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
								End If
								modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmMessage.show: " & exc.ToString)
							End Try
							
						End If
					End If
					If (mnuWallboard.Checked And bSplitStatFlag) Then
						If Not childFrmWB Is Nothing Then
							Try 
								DirectCast(childFrmWB, frmWallboard).Show()
							Catch exc As System.Exception
								If (Not IsPopVisible()) Then
									MsgBox("Failed to show Split Stat Window!", MsgBoxStyle.Exclamation)
								Else
									MsgBox("Failed to show Split Stat Window!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
								End If
								modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmWB.show: " & exc.ToString)
							End Try
							
						End If
					End If
					If (mnuAgtStat.Checked And bAgtStatFlag) Then
						If Not childFrmAgtStats Is Nothing Then
							Try 
								DirectCast(childFrmAgtStats, frmAgtWallboard).Show()
							Catch exc As System.Exception
								If (Not IsPopVisible()) Then
									MsgBox("Failed to show Agent Stat window!", MsgBoxStyle.Exclamation)
								Else
									MsgBox("Failed to show Agent Stat window!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
								End If
								modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmSplits.show: " & exc.ToString)
							End Try
							
						End If
					End If
				End If
				' The split list goes flush with the form's left edge and overlaps its bottom by 2
				' pixels. For example, a form at Y 100 with Height 50 puts the split list at Top
				' 148.
				DirectCast(childFrmSplitList, frmSplitList).Left = Me.Location.X
				DirectCast(childFrmSplitList, frmSplitList).Top = Me.Location.Y + Me.Height - 2
				' Windows already below move down by the split list height minus one, mirroring
				' the hide path. A hide followed by a show therefore returns them to where they
				' were if the height is unchanged.
				If mnuFavorites.Checked Then DirectCast(childFrmFavList, frmFavoritesList).Top = DirectCast(childFrmFavList, frmFavoritesList).Top + (DirectCast(childFrmSplitList, frmSplitList).Height - 1)
				If mnuMessage.Checked Then DirectCast(childFrmMsgTicker, frmMessage).Top = DirectCast(childFrmMsgTicker, frmMessage).Top + (DirectCast(childFrmSplitList, frmSplitList).Height - 1)
				If mnuWallboard.Checked And bSplitStatFlag Then DirectCast(childFrmWB, frmWallboard).Top = DirectCast(childFrmWB, frmWallboard).Top + (DirectCast(childFrmSplitList, frmSplitList).Height - 1)
				If mnuAgtStat.Checked And bAgtStatFlag Then DirectCast(childFrmAgtStats, frmAgtWallboard).Top = DirectCast(childFrmAgtStats, frmAgtWallboard).Top + (DirectCast(childFrmSplitList, frmSplitList).Height - 1)
				' Shown only after it has been placed, so it appears at its docked position.
				DirectCast(childFrmSplitList, frmSplitList).Show()
			End If
		End If
		' Focus returns to the main form after every outcome, including when the split list does
		' not exist.
		Me.Focus()
	End Sub

	''' <summary>
	''' Favorites is second in the stack: it docks under the split list if that is checked, and
	''' moves only the windows below it.
	''' </summary>
	Private Sub mnuFavorites_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFavorites.Click, ToolStripMenuItem6.Click
		If DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Name = "mnuFavorites" Then
			ToolStripMenuItem6.Checked = mnuFavorites.Checked
		ElseIf DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Name = "ToolStripMenuItem6" Then 
			mnuFavorites.Checked = ToolStripMenuItem6.Checked
		End If
		bFavorite = mnuFavorites.Checked
		If (Not childFrmFavList Is Nothing) Then
			If (Not mnuFavorites.Checked) Then
				' Hiding favorites moves up the message, split stat and agent stat windows. The
				' split list sits above favorites and is left alone.
				DirectCast(childFrmFavList, frmFavoritesList).Hide()
				If mnuMessage.Checked Then DirectCast(childFrmMsgTicker, frmMessage).Top = DirectCast(childFrmMsgTicker, frmMessage).Top - (DirectCast(childFrmFavList, frmFavoritesList).Height - 1)
				If mnuWallboard.Checked And bSplitStatFlag Then DirectCast(childFrmWB, frmWallboard).Top = DirectCast(childFrmWB, frmWallboard).Top - (DirectCast(childFrmFavList, frmFavoritesList).Height - 1)
				If mnuAgtStat.Checked And bAgtStatFlag Then DirectCast(childFrmAgtStats, frmAgtWallboard).Top = DirectCast(childFrmAgtStats, frmAgtWallboard).Top - (DirectCast(childFrmFavList, frmFavoritesList).Height - 1)
				' Focus is set only inside these two branches, so with no favorites window this
				' handler leaves focus unchanged.
				Me.Focus()
			Else
				If Not Me.Visible Then 
					Me.Visible = True
					If (mnuMessage.Checked) Then
						If Not childFrmMsgTicker Is Nothing Then
							Try 
								DirectCast(childFrmMsgTicker, frmMessage).Show()
							Catch exc As System.Exception
								If (Not IsPopVisible()) Then
									MsgBox("Failed to show Message window!", MsgBoxStyle.Exclamation)
								Else
									MsgBox("Failed to show Message window!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
								End If
								modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmMessage.show: " & exc.ToString)
							End Try
							
						End If
					End If
					If (mnuSplits.Checked) Then
						If Not childFrmSplitList Is Nothing Then
							Try 
								DirectCast(childFrmSplitList, frmSplitList).Show()
							Catch exc As System.Exception
								If (Not IsPopVisible()) Then
									MsgBox("Failed to show SplitList window!", MsgBoxStyle.Exclamation)
								Else
									MsgBox("Failed to show SplitList window!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
								End If
								modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmSplitList.show: " & exc.ToString)
							End Try
							
						End If
					End If
					If (mnuWallboard.Checked And bSplitStatFlag) Then
						If Not childFrmWB Is Nothing Then
							Try 
								DirectCast(childFrmWB, frmWallboard).Show()
							Catch exc As System.Exception
								If (Not IsPopVisible()) Then
									MsgBox("Failed to show Split Stat window!", MsgBoxStyle.Exclamation)
								Else
									MsgBox("Failed to show Split Stat window!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
								End If
								modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmWB.show: " & exc.ToString)
							End Try
							
						End If
					End If
					If (mnuAgtStat.Checked And bAgtStatFlag) Then
						If Not childFrmAgtStats Is Nothing Then
							Try 
								DirectCast(childFrmAgtStats, frmAgtWallboard).Show()
							Catch exc As System.Exception
								If (Not IsPopVisible()) Then
									MsgBox("Failed to show Agent Stat window!", MsgBoxStyle.Exclamation)
								Else
									MsgBox("Failed to show Agent Stat window!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
								End If
								modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmFav.show: " & exc.ToString)
							End Try
							
						End If
					End If
				End If
				DirectCast(childFrmFavList, frmFavoritesList).Left = Me.Location.X
				' Docks under the split list when that item is checked. For example, a split list
				' at Top 148 with Height 120 gives Top 148 + 120 - 1 = 267.
				If mnuSplits.Checked Then
					DirectCast(childFrmFavList, frmFavoritesList).Top = DirectCast(childFrmSplitList, frmSplitList).Top + DirectCast(childFrmSplitList, frmSplitList).Height - 1
				Else
					' With no split list, favorites takes the split list's usual slot, overlapping
					' the form's bottom by 2 pixels.
					DirectCast(childFrmFavList, frmFavoritesList).Top = Me.Location.Y + Me.Height - 2
				End If
				' Only the windows below favorites shift down by its height minus one; they were
				' placed without it.
				If mnuMessage.Checked Then DirectCast(childFrmMsgTicker, frmMessage).Top = DirectCast(childFrmMsgTicker, frmMessage).Top + (DirectCast(childFrmFavList, frmFavoritesList).Height - 1)
				If mnuWallboard.Checked And bSplitStatFlag Then DirectCast(childFrmWB, frmWallboard).Top = DirectCast(childFrmWB, frmWallboard).Top + (DirectCast(childFrmFavList, frmFavoritesList).Height - 1)
				If mnuAgtStat.Checked And bAgtStatFlag Then DirectCast(childFrmAgtStats, frmAgtWallboard).Top = DirectCast(childFrmAgtStats, frmAgtWallboard).Top + (DirectCast(childFrmFavList, frmFavoritesList).Height - 1)
				' Unlike the split list handler, this final Show is guarded, so a failure reports
				' and logs and then still reaches Focus.
				Try 
					DirectCast(childFrmFavList, frmFavoritesList).Show()
				Catch exc As System.Exception
					If (Not IsPopVisible()) Then
						MsgBox("Failed to show FavoriteList window!", MsgBoxStyle.Exclamation)
					Else
						MsgBox("Failed to show FavoriteList window!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
					End If
					modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmfavList.show: " & exc.ToString)
				End Try
				Me.Focus()
			End If
		End If
	End Sub

	''' <summary>
	''' The message ticker is third in the stack, under favorites and the split list and above the
	''' split stat and agent stat windows.
	''' </summary>
	Private Sub mnuMessage_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuMessage.Click, ToolStripMenuItem7.Click
		If DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Name = "mnuMessage" Then
			ToolStripMenuItem7.Checked = mnuMessage.Checked
		ElseIf DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Name = "ToolStripMenuItem7" Then 
			mnuMessage.Checked = ToolStripMenuItem7.Checked
		End If
		bMsgTicker = mnuMessage.Checked
		If (Not childFrmMsgTicker Is Nothing) Then
			If (Not mnuMessage.Checked) Then
				' The ticker is below favorites and the split list, so hiding it moves only the
				' split stat and agent stat windows up.
				DirectCast(childFrmMsgTicker, frmMessage).Hide()
				If mnuWallboard.Checked And bSplitStatFlag Then DirectCast(childFrmWB, frmWallboard).Top = DirectCast(childFrmWB, frmWallboard).Top - (DirectCast(childFrmMsgTicker, frmMessage).Height - 1)
				If mnuAgtStat.Checked And bAgtStatFlag Then DirectCast(childFrmAgtStats, frmAgtWallboard).Top = DirectCast(childFrmAgtStats, frmAgtWallboard).Top - (DirectCast(childFrmMsgTicker, frmMessage).Height - 1)
			Else
				If Not Me.Visible Then 
					Me.Visible = True
					If (mnuFavorites.Checked) Then
						If Not childFrmFavList Is Nothing Then
							Try 
								DirectCast(childFrmFavList, frmFavoritesList).Show()
							Catch exc As System.Exception
								If (Not IsPopVisible()) Then
									MsgBox("Failed to show Favotite List window!", MsgBoxStyle.Exclamation)
								Else
									MsgBox("Failed to show Favotite List window!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
								End If
								modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmFavList.show: " & exc.ToString)
							End Try
							
						End If
					End If
					If (mnuSplits.Checked) Then
						If Not childFrmSplitList Is Nothing Then
							Try 
								DirectCast(childFrmSplitList, frmSplitList).Show()
							Catch exc As System.Exception
								If (Not IsPopVisible()) Then
									MsgBox("Failed to show SplitList window!", MsgBoxStyle.Exclamation)
								Else
									MsgBox("Failed to show SplitList window!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
								End If
								modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmSplitList.show: " & exc.ToString)
							End Try
							
						End If
					End If
					If (mnuWallboard.Checked And bSplitStatFlag) Then
						If Not childFrmWB Is Nothing Then
							Try 
								DirectCast(childFrmWB, frmWallboard).Show()
							Catch exc As System.Exception
								If (Not IsPopVisible()) Then
									MsgBox("Failed to show Split Stat window!", MsgBoxStyle.Exclamation)
								Else
									MsgBox("Failed to show Split Stat window!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
								End If
								modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmWB.show: " & exc.ToString)
							End Try
							
						End If
					End If
					If (mnuAgtStat.Checked And bAgtStatFlag) Then
						If Not childFrmAgtStats Is Nothing Then
							Try 
								DirectCast(childFrmAgtStats, frmAgtWallboard).Show()
							Catch exc As System.Exception
								If (Not IsPopVisible()) Then
									MsgBox("Failed to show Agent Stat window!", MsgBoxStyle.Exclamation)
								Else
									MsgBox("Failed to show Agent Stat window!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
								End If
								modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmMsg.show: " & exc.ToString)
							End Try
							
						End If
					End If
				End If
				' The ticker docks under the lowest visible window among favorites, the split list
				' and the form, checked in that order. For example, favorites at Top 267 with
				' Height 40 gives 267 + 40 - 1 = 306.
				DirectCast(childFrmMsgTicker, frmMessage).Left = Me.Location.X
				If mnuFavorites.Checked Then
					If Not childFrmMsgTicker Is Nothing Then DirectCast(childFrmMsgTicker, frmMessage).Top = DirectCast(childFrmFavList, frmFavoritesList).Top + DirectCast(childFrmFavList, frmFavoritesList).Height - 1
				ElseIf mnuSplits.Checked Then 
					DirectCast(childFrmMsgTicker, frmMessage).Top = DirectCast(childFrmSplitList, frmSplitList).Top + DirectCast(childFrmSplitList, frmSplitList).Height - 1
				Else
					' With neither favorites nor the split list checked, the ticker sits directly
					' under the form, overlapping its bottom by 2 pixels.
					DirectCast(childFrmMsgTicker, frmMessage).Top = Me.Location.Y + Me.Height - 2
				End If
				Try 
					DirectCast(childFrmMsgTicker, frmMessage).Show()
				Catch exc As System.Exception
					If (Not IsPopVisible()) Then
						MsgBox("Failed to show Message window!", MsgBoxStyle.Exclamation)
					Else
						MsgBox("Failed to show Message window!", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
					End If
					modUtil.Log(5, 1, "ERR", "", "", "", 0, "frmMessage.show: " & exc.ToString)
				End Try
				' The lower windows move after the ticker is shown. Their new Top depends only on
				' the ticker's Height, so the order relative to Show does not change the result.
				If (mnuWallboard.Checked And bSplitStatFlag) Then DirectCast(childFrmWB, frmWallboard).Top = DirectCast(childFrmWB, frmWallboard).Top + (DirectCast(childFrmMsgTicker, frmMessage).Height - 1)
				If (mnuAgtStat.Checked And bAgtStatFlag) Then DirectCast(childFrmAgtStats, frmAgtWallboard).Top = DirectCast(childFrmAgtStats, frmAgtWallboard).Top + (DirectCast(childFrmMsgTicker, frmMessage).Height - 1)
			End If
		End If
		' Runs even when the ticker window does not exist, so the main form regains focus after
		' every click.
		Me.Focus()
	End Sub
	
End Class
