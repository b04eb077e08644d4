' Designer-generated half of the wallboard form's partial class. It declares the form's menu
' items, a few private fields of form state, and the override that releases designer-created
' components when the form is disposed.
Imports System.Threading.Thread
Imports System.data.sqlclient
Imports System.Drawing
Imports GMReportsUC

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmWallboard
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these items' events, and Friend makes them reachable
    ''' from any code in the same assembly.
    ''' </summary>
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

    ''' <summary>
    ''' Class-level Dim in a class means Private, so these fields have the same access as the ones
    ''' declared Private below.
    ''' </summary>
    Dim pntX As Integer
    Dim pntY As Integer
    Dim blnDragging As Boolean

    Private intCurrentSplit As Integer
    Private intCurrentPage As Integer
    ''' <summary>
    ''' With no As clause this field is typed Object, which compiles only with Option Strict Off.
    ''' </summary>
    Private dlgName

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False (finalizer path) or no components were created, only the
            ' base class cleanup runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally ensures the base Form still releases its resources even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
