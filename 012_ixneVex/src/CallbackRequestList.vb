''' <summary>
''' Holds one record of a date, customer ID, callback string, info text and a settable flag. It
''' sorts records newest first, and the values are exposed through properties.
''' </summary>
Public Class CallbackRequestList
    Implements IComparable
    Public blnCombo As Boolean
    Public dteDate As Date
    Public strCustID As String
    Public strCBK As String
    Public strInfo As String
    ''' <summary>
    ''' The order is reversed: if Me is later than cbkreq, it returns -1, so it sorts ahead. Equal
    ''' dates return 0 and keep no defined order between them. cbkreq is accessed late-bound through
    ''' its dteDate member.
    ''' </summary>
    Public Function CompareTo(ByVal cbkreq As Object) As Integer Implements IComparable.CompareTo
        If Me.dteDate = cbkreq.dteDate Then
            Return 0
        ElseIf Me.dteDate < cbkreq.dteDate Then
            Return 1
        ElseIf Me.dteDate > cbkreq.dteDate Then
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

    Public ReadOnly Property CustID() As String
        Get
            Return Me.strCustID
        End Get
    End Property

    ''' <summary>
    ''' The callback and info text have no property setter and can only be assigned through the
    ''' public strCBK and strInfo fields.
    ''' </summary>
    Public ReadOnly Property Callback() As String
        Get
            Return Me.strCBK
        End Get
    End Property

    Public ReadOnly Property Info() As String
        Get
            Return Me.strInfo
        End Get
    End Property
End Class
