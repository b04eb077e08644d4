' Holds the designer-side declarations for a form built around thirteen favorite buttons, three
' context menus with their items, a main menu strip, and a tooltip component. The controls are
' declared WithEvents so that event handlers using Handles clauses can bind to them. Beyond the
' controls, the class keeps plain state for the form: drag-tracking values, a docked flag, unsized
' arrays for favorite entries, a count and a selected index, and an array of hotkey entries.
' Dispose releases the designer component container and then always hands off to the base Form
' disposal. With Option Strict Off, implicit narrowing conversions and late-bound calls compile
' without error.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFavoritesList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form still releases its window handle and controls
        ' even if disposing the component container throws.
        Try
            ' When disposing is False, the managed component container is left alone and only the
            ' base class cleanup runs; a Nothing container is also skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new instance to one detaches its
    ''' Handles-bound handlers from the old button and attaches them to the new one.
    ''' </summary>
    Friend WithEvents btnFave1 As RollButton1
    Friend WithEvents btnFave2 As RollButton1
    Friend WithEvents btnFave3 As RollButton1
    Friend WithEvents btnFave4 As RollButton1
    Friend WithEvents btnFave5 As RollButton1
    Friend WithEvents btnFave6 As RollButton1
    Friend WithEvents btnFave7 As RollButton1
    Friend WithEvents btnFave8 As RollButton1
    Friend WithEvents btnFave9 As RollButton1
    Friend WithEvents btnFave10 As RollButton1
    Friend WithEvents btnFave11 As RollButton1
    Friend WithEvents btnFave12 As RollButton1
    Friend WithEvents btnFave13 As RollButton1
    ''' <summary>
    ''' Each of the three context menu strips owns its own menu items, and a menu item can sit in
    ''' only one strip at a time.
    ''' </summary>
    Friend WithEvents cmsOptions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuByName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuByUsage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAuto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuByType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConf As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuXfer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsActions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsType As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAddAgent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddSplit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddExternal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnAddAgent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnAddSplit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnAddExternal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Menu1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgentWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnswerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisconnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HoldToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransferToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConferenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RequestAssistanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DNDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoAnswerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WrapupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCallerInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private pntLocation As System.Drawing.Point ' Position of cursor when mouse is clicked, relative to form's upper left corner
    Private pntX As Integer ' Position of form's left edge in screen coordinates
    Private pntY As Integer ' Position of form's top edge in screen coordinates
    Private blnDragging As Boolean ' True if form is being dragged
    ''' <summary>
    ''' As a Friend field, it can be set from any code in the same assembly, and it starts as False.
    ''' </summary>
    Friend bClosedByMain As Boolean

    ''' <summary>
    ''' Public, so code outside the assembly can also read or change it; it starts as False.
    ''' </summary>
    Public blnDocked As Boolean

    ''' <summary>
    ''' These arrays are declared without bounds, so each one is Nothing until it is ReDimmed, and
    ''' indexing it before then throws a NullReferenceException.
    ''' </summary>
    Friend strFaves() As String
    Friend strTypes() As String
    Friend strDests() As String
    ''' <summary>
    ''' Once this array is ReDimmed, each new element starts at 0, and ReDim Preserve keeps the
    ''' existing counts.
    ''' </summary>
    Friend intUses() As Integer
    Friend strStates() As String
    ''' <summary>
    ''' Declared As Object, so under Option Strict Off any member access on it is resolved at run
    ''' time, and a missing member fails only when that call runs.
    ''' </summary>
    Private kidAdd As Object
    ''' <summary>
    ''' Both counters start at 0 until they are assigned.
    ''' </summary>
    Private nFavCnt As Integer
    Friend nSelected As Integer

    ''' <summary>
    ''' Dim at class level makes these fields Private, and they are separate from the designer's
    ''' ToolTip1 component; each one is Nothing until a ToolTip instance is assigned to it.
    ''' </summary>
    Dim m_ToolTip1 As System.Windows.Forms.ToolTip
    Dim m_ToolTip2 As System.Windows.Forms.ToolTip
    Dim m_ToolTip3 As System.Windows.Forms.ToolTip
    Dim m_ToolTip4 As System.Windows.Forms.ToolTip
    Dim m_ToolTip5 As System.Windows.Forms.ToolTip
    Dim m_ToolTip6 As System.Windows.Forms.ToolTip
    Dim m_ToolTip7 As System.Windows.Forms.ToolTip
    Dim m_ToolTip8 As System.Windows.Forms.ToolTip
    Dim m_ToolTip9 As System.Windows.Forms.ToolTip
    Dim m_ToolTip10 As System.Windows.Forms.ToolTip
    Dim m_ToolTip11 As System.Windows.Forms.ToolTip
    Dim m_ToolTip12 As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Like the favorite arrays, this array is Nothing until it is sized.
    ''' </summary>
    Friend hkyShortcuts() As HotkeyList
    Friend blnLoad As Boolean

    ''' <summary>
    ''' Dim makes this field Private, and it starts as False.
    ''' </summary>
    Dim bActivated As Boolean
End Class
