' Declares part of a dialog form that holds private state (a point, two integers, several Boolean
' flags, a path string, an integer and three tab pages) and overrides Dispose to release the
' designer's component container before the base form cleans up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class dlgOptions
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private pntLocation As Point
    Private pntX As Integer
    Private pntY As Integer
    Private blnDragging As Boolean
    Private bSIPChanged As Boolean
    Private bDelayChg As Boolean
    Private bNADChange As Boolean
    Friend bNADEnable As Boolean
    Private strPath As String
    Private nOrgNAD As Integer
    Private tabCIM As TabPage
    Private tabSplitStat As TabPage
    Private tabAgtStat As TabPage
    Private bFirst As Boolean

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose call, not from a finalizer, and
            ' only if the designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placing this in Finally makes the base form dispose even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
