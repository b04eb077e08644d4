''' <summary>
''' Holds one record of a date, customer ID, caller string and a settable flag, and sorts records
''' newest first. The values are exposed through properties.
''' </summary>
Public Class AbandonedCallList
    Implements IComparable
    Public blnCombo As Boolean
    Public dteDate As Date
    Public strCustID As String
    Public strCID As String
    ''' <summary>
    ''' Compares dteDate in reverse order. If Me is newer, it returns -1, and if Me is older, it
    ''' returns 1, so a sort puts the latest record first. The argument is read late-bound, so any
    ''' object with a dteDate member can be compared.
    ''' </summary>
    Public Function CompareTo(ByVal abdcall As Object) As Integer Implements IComparable.CompareTo
        If Me.dteDate = abdcall.dteDate Then
            Return 0
        ElseIf Me.dteDate < abdcall.dteDate Then
            Return 1
        ElseIf Me.dteDate > abdcall.dteDate Then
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

    ''' <summary>
    ''' These properties are read-only, so the public fields are the only way to set these values
    ''' after creation.
    ''' </summary>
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

    Public ReadOnly Property Caller() As String
        Get
            Return Me.strCID
        End Get
    End Property
End Class
