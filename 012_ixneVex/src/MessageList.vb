' Holds one message text with a timestamp and a settable flag, and sorts messages newest first.
' Unlike the other record types, its values are filled in through the constructor.
Imports Microsoft.VisualBasic.CompilerServices

Public Class MessageList
    Implements IComparable
    Public blnCombo As Boolean
    Public dteDate As Date
    Public strText As String
    ''' <summary>
    ''' CDate parses dte using the current culture's date format. A string it cannot read raises an
    ''' InvalidCastException, so no message object is created.
    ''' </summary>
    Public Sub New(ByVal bln As Boolean, ByVal dte As String, ByVal txt As String)
        'Constructor
        Me.blnCombo = bln
        Me.dteDate = CDate(dte)
        Me.strText = txt
    End Sub
	''' <summary>
	''' Returns -1 when Me is newer than msglist and 1 when it is older. Because of this, sorting a
	''' list of messages gives the latest one first.
	''' </summary>
	Public Function CompareTo(ByVal msglist As Object) As Integer Implements IComparable.CompareTo
        If Me.dteDate = msglist.dteDate Then
            Return 0
        ElseIf Me.dteDate < msglist.dteDate Then
            Return 1
        ElseIf Me.dteDate > msglist.dteDate Then
            Return -1
        End If
	End Function

    Public Property Combo() As Boolean
        Get
            Return Me.blnCombo
        End Get
        Set(ByVal Value As Boolean)
            Me.blnCombo = Value
        End Set
    End Property

    Public ReadOnly Property DateRec() As Date
        Get
            Return Me.dteDate
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return Me.strText
        End Get
    End Property
End Class
