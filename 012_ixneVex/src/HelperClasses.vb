''' <summary>
''' Replaces toolbar item images with embedded PNG resources picked by each item's state, and
''' defines plain holder classes for statistics, split values, hotkeys, caller fields, calls, DID
''' numbers and customers. The renderer builds each resource name from the application type name,
''' the item's text and a state suffix, so every rendered item's text must match an embedded
''' resource. CallData is the only class that links others: it holds an AlroLioDID and an
''' AlroLioCustomer, stamps its arrival time when constructed, and lets the answer time and
''' completion code be set once each through guarded methods.
''' </summary>
Class rndNoHighlight
    Inherits ToolStripProfessionalRenderer

    ''' <summary>
    ''' The base renderer draws the item's own image first, and the resource image is then drawn
    ''' over it in the same rectangle. Enabled items pick pressed, hover or plain art; disabled
    ''' items get "_Disabled" art only when their text is non-empty. For example, a hovered but
    ''' unpressed enabled item with text "Save" loads the resource whose name ends in
    ''' "Save_Enabled_Hover.png".
    ''' </summary>
    Protected Overrides Sub OnRenderItemImage(ByVal e As System.Windows.Forms.ToolStripItemImageRenderEventArgs)
        MyBase.OnRenderItemImage(e)
        If Not e.Item Is Nothing AndAlso Not e.Image Is Nothing Then
            If e.Item.Enabled Then
                If e.Item.Selected Then
                    If e.Item.Pressed Then
                        DrawResourceImage(e, "_Enabled_Pressed.png")
                    Else
                        DrawResourceImage(e, "_Enabled_Hover.png")
                    End If
                Else
                    DrawResourceImage(e, "_Enabled.png")
                End If
            Else
                ' Enabled items are looked up whatever their text, but a disabled item with empty
                ' text gets no overlay and shows only what the base renderer drew.
                If Not e.Item.Text = "" Then
                    DrawResourceImage(e, "_Disabled.png")
                End If
            End If
        End If
    End Sub

    Private Sub DrawResourceImage(ByVal e As System.Windows.Forms.ToolStripItemImageRenderEventArgs, ByVal suffix As String)
        ' The name keeps My.Application's type name up to and including its first dot, removes the
        ' 16 characters after it, then appends the item text and suffix. A name that matches no
        ' embedded resource gives Nothing here, and Image.FromStream then fails.
        Using s As IO.Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream((My.Application.ToString.Remove(My.Application.ToString.IndexOf(".") + 1, 16) & e.Item.Text) & suffix)
            ' Both Using blocks release the stream and image right after one draw, so every
            ' repaint reloads the resource.
            Using img As Image = Image.FromStream(s)
                ' Draws at the rectangle's top-left at the image's own size; the image is not
                ' scaled to ImageRectangle.
                e.Graphics.DrawImage(img, e.ImageRectangle.X, e.ImageRectangle.Y)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Left empty so no button background or selection highlight is painted; hover and press then
    ''' show only through the swapped images.
    ''' </summary>
    Protected Overrides Sub OnRenderButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
    End Sub
End Class

''' <summary>
''' Describes one statistic: whether it is used, its label, short name, type and item index.
''' nItemIndex has no property and is set only by the constructor or by direct field access.
''' </summary>
Public Class AlroLioStat
    Friend blnUsed As Boolean
    Friend strLabel As String
    Friend strShort As String
    Friend strType As String
    Friend nItemIndex As Integer

    Friend Property Used() As Boolean
        Get
            Return blnUsed
        End Get
        Set(ByVal value As Boolean)
            blnUsed = value
        End Set
    End Property

    Friend Property Label() As String
        Get
            Return strLabel
        End Get
        Set(ByVal value As String)
            strLabel = value
        End Set
    End Property

    Friend Property ShortName() As String
        Get
            Return strShort
        End Get
        Set(ByVal value As String)
            strShort = value
        End Set
    End Property

    Friend Property Type() As String
        Get
            Return strType
        End Get
        Set(ByVal value As String)
            ' Stored upper-cased, so setting "abc" reads back as "ABC"; a Nothing value throws
            ' here, and the constructor passes its type argument through this setter.
            strType = value.ToUpper
        End Set
    End Property

    Public Sub New(ByVal used As Boolean, ByVal label As String, ByVal shrt As String, ByVal type As String, ByVal index As Integer)
        Me.Used = used
        Me.Label = label
        Me.ShortName = shrt
        Me.Type = type
        nItemIndex = index
    End Sub
End Class

''' <summary>
''' Holds a group ID with two code-and-name pairs; there is no constructor, so every field stays
''' Nothing until set.
''' </summary>
Public Class GroupResCode
    Private strGrpID As String
    Private strResCode1 As String
    Private strResCodeName1 As String
    Private strResCode2 As String
    Private strResCodeName2 As String

    Friend Property GrpID() As String
        Get
            Return strGrpID
        End Get
        Set(ByVal value As String)
            strGrpID = value
        End Set
    End Property

    Friend Property ResCode1() As String
        Get
            Return strResCode1
        End Get
        Set(ByVal value As String)
            strResCode1 = value
        End Set
    End Property

    Friend Property ResCode2() As String
        Get
            Return strResCode2
        End Get
        Set(ByVal value As String)
            strResCode2 = value
        End Set
    End Property

    Friend Property ResCodeName1() As String
        Get
            Return strResCodeName1
        End Get
        Set(ByVal value As String)
            strResCodeName1 = value
        End Set
    End Property

    Friend Property ResCodeName2() As String
        Get
            Return strResCodeName2
        End Get
        Set(ByVal value As String)
            strResCodeName2 = value
        End Set
    End Property
End Class

''' <summary>
''' Same shape as AlroLioStat plus a Value string, which the constructor leaves Nothing until it is
''' assigned.
''' </summary>
Public Class AlroLioAgentStat
    Friend blnUsed As Boolean
    Friend strLabel As String
    Friend strShort As String
    Friend strType As String
    Friend nItemIndex As Integer
    Friend strVal As String

    Friend Property Used() As Boolean
        Get
            Return blnUsed
        End Get
        Set(ByVal value As Boolean)
            blnUsed = value
        End Set
    End Property

    Friend Property Label() As String
        Get
            Return strLabel
        End Get
        Set(ByVal value As String)
            strLabel = value
        End Set
    End Property

    Friend Property ShortName() As String
        Get
            Return strShort
        End Get
        Set(ByVal value As String)
            strShort = value
        End Set
    End Property

    Friend Property Type() As String
        Get
            Return strType
        End Get
        Set(ByVal value As String)
            strType = value.ToUpper
        End Set
    End Property

    Friend Property Value() As String
        Get
            Return strVal
        End Get
        Set(ByVal value As String)
            strVal = value
        End Set
    End Property

    Public Sub New(ByVal used As Boolean, ByVal label As String, ByVal shrt As String, ByVal type As String, ByVal index As Integer)
        Me.Used = used
        Me.Label = label
        Me.ShortName = shrt
        Me.Type = type
        nItemIndex = index
    End Sub
End Class

Public Class AlroLioSplit
    Friend strName As String
    ''' <summary>
    ''' Declared with upper bound 28, giving 29 slots, indexes 0 to 28, all Nothing at first.
    ''' </summary>
    Friend strValues(28) As String
    Friend Property SplitName() As String
        Get
            Return strName
        End Get
        Set(ByVal value As String)
            strName = value
        End Set
    End Property

    ''' <summary>
    ''' The statistics read from the wallboard control, the same slots Values gives.
    ''' </summary>
    Friend ReadOnly Property strStats() As String()
        Get
            Return strValues
        End Get
    End Property

    ''' <summary>
    ''' The getter hands out the live array, not a copy. The setter casts to String(), so a
    ''' non-string array throws, and it replaces the reference, so the object then shares the
    ''' caller's array.
    ''' </summary>
    Friend Property Values() As Array
        Get
            Return strValues
        End Get
        Set(ByVal value As Array)
            strValues = CType(value, String())
        End Set
    End Property

    ''' <summary>
    ''' Default property, so split(3) reads slot 3; an index outside the current array's bounds
    ''' throws IndexOutOfRangeException.
    ''' </summary>
    Default Friend Property Value(ByVal index As Integer) As String
        Get
            Return strValues(index)
        End Get
        Set(ByVal value As String)
            strValues(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Starts False; the constructor never sets it.
    ''' </summary>
    Private bInUse As Boolean
    Friend Property Use() As Boolean
        Get
            Return bInUse
        End Get
        Set(ByVal value As Boolean)
            bInUse = value
        End Set
    End Property

    Public Sub New(ByVal label As String, ByVal value As Array)
        SplitName = label
        ' Copies into the existing 29-slot array instead of keeping the caller's array. A
        ' 10-element input fills slots 0 to 9 and leaves 10 to 28 Nothing, and an input longer
        ' than 29 makes Array.Copy throw.
        Array.Copy(value, Values, value.Length)
    End Sub
End Class

''' <summary>
''' Pairs a fixed action name with the key text bound to it; only the key text can change after
''' construction.
''' </summary>
Public Class HotkeyList
    Private strFunc, strKeys As String

    Public Sub New(ByVal action As String, ByVal keys As String)
        strFunc = action
        Hotkey = keys
    End Sub

    Public ReadOnly Property Action() As String
        Get
            Return strFunc
        End Get
    End Property

    Public Property Hotkey() As String
        Get
            Return strKeys
        End Get
        Set(ByVal value As String)
            strKeys = value
        End Set
    End Property
End Class

''' <summary>
''' Pairs a caller field name, fixed at construction, with a flag saying whether it is displayed.
''' </summary>
Public Class CallerData
    Private blnUsed As Boolean
    Private strLabel As String

    Public Sub New(ByVal show As Boolean, ByVal field As String)
        blnUsed = show
        strLabel = field
    End Sub

    Public Property Display() As Boolean
        Get
            Return blnUsed
        End Get
        Set(ByVal value As Boolean)
            blnUsed = value
        End Set
    End Property

    Public ReadOnly Property Field() As String
        Get
            Return strLabel
        End Get
    End Property
End Class

Public Class CallData
    Private strCallID As String
    Private ossInSplit As AlroLioSplit = Nothing
    Private ossXferSplit As AlroLioSplit = Nothing
    Private osdDID As AlroLioDID = Nothing
    Private oscCustomer As AlroLioCustomer = Nothing
    Private strCallType As String = ""
    Private dteArrived As Date = Nothing
    Private dteAnswered As Date = Nothing
    Private strCompCode As String = ""
    Private strNotes As String = ""
    Private strInSplit As String = ""
    Private strXferSplit As String = ""
    Private bOverflow As Boolean = False
    ''' <summary>
    ''' The origsplit argument becomes TransferringSplit and destsplit becomes IncomingSplit; a
    ''' Nothing split name leaves the field at "". Arrived is taken from Now here, so it records
    ''' when the object was built.
    ''' </summary>
    Public Sub New(ByVal strID As String, ByVal origsplit As String, ByVal destsplit As String, ByVal did As AlroLioDID, ByVal cust As AlroLioCustomer, ByVal type As String, ByVal bOvf As Boolean)
        strCallID = strID
        If Not destsplit Is Nothing Then strInSplit = destsplit
        If Not origsplit Is Nothing Then strXferSplit = origsplit
        osdDID = did
        oscCustomer = cust
        strCallType = type
        dteArrived = Now
        bOverflow = bOvf
    End Sub

    Public Function AnswerCall() As Boolean
        ' A Date compared with Nothing tests for its default value, which counts as unanswered.
        ' The first call stamps Now and returns True, and later calls return False. The Answered
        ' setter skips this guard, and setting it back to the default lets AnswerCall stamp again.
        If dteAnswered = Nothing Then
            dteAnswered = Now
            Return True
        Else
            Return False
        End If
    End Function

    Public Function SetCode(ByVal code As String) As Boolean
        ' Write-once in the same way, but storing "" or Nothing leaves the slot looking empty,
        ' because VB compares Nothing equal to "", so the next call still succeeds.
        If strCompCode = "" Then
            strCompCode = code
            Return True
        Else
            Return False
        End If
    End Function

    Public Property Notes() As String
        Get
            Return strNotes
        End Get
        Set(ByVal value As String)
            strNotes = value
        End Set
    End Property

    Public ReadOnly Property CallID() As String
        Get
            Return strCallID
        End Get
    End Property

    Public ReadOnly Property IncomingSplit() As String
        Get
            Return strInSplit
        End Get
    End Property

    Public ReadOnly Property TransferringSplit() As String
        Get
            Return strXferSplit
        End Get
    End Property

    Public ReadOnly Property DID() As AlroLioDID
        Get
            Return osdDID
        End Get
    End Property

    Public ReadOnly Property Customer() As AlroLioCustomer
        Get
            Return oscCustomer
        End Get
    End Property

    Public ReadOnly Property CallType() As String
        Get
            Return strCallType
        End Get
    End Property

    Public ReadOnly Property Arrived() As Date
        Get
            Return dteArrived
        End Get
    End Property

    Public Property Answered() As Date
        Get
            Return dteAnswered
        End Get
        Set(ByVal value As Date)
            dteAnswered = value
        End Set
    End Property

    Public ReadOnly Property CompletionCode() As String
        Get
            Return strCompCode
        End Get
    End Property

    Public ReadOnly Property Overflow() As Boolean
        Get
            Return bOverflow
        End Get
    End Property
End Class

Public Class AlroLioDID
    Private strDIDNum, strDIDName As String
    Public Sub New(ByVal num As String, ByVal nme As String)
        ' VB string comparison treats Nothing and "" as equal, so either argument is stored as "",
        ' and Number and Name are never Nothing straight after construction.
        If num <> Nothing Then
            Me.Number = num
        Else
            Me.Number = ""
        End If
        If nme <> Nothing Then
            Me.Name = nme
        Else
            Me.Name = ""
        End If
    End Sub

    Public Property Number() As String
        Get
            Return strDIDNum
        End Get
        Set(ByVal value As String)
            strDIDNum = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return strDIDName
        End Get
        Set(ByVal value As String)
            strDIDName = value
        End Set
    End Property
End Class

''' <summary>
''' Unlike AlroLioDID, the constructor passes Nothing arguments through unchanged, so any of the
''' three values may be Nothing.
''' </summary>
Public Class AlroLioCustomer
    Private strCustID, strCustLvl, strCID As String

    Public Sub New(ByVal cust As String, ByVal lvl As String, ByVal cid As String)
        Me.CustomerID = cust
        Me.CustomerLevel = lvl
        Me.StoredNumber = cid
    End Sub
    Public Property CustomerID() As String
        Get
            Return strCustID
        End Get
        Set(ByVal value As String)
            strCustID = value
        End Set
    End Property
    Public Property CustomerLevel() As String
        Get
            Return strCustLvl
        End Get
        Set(ByVal value As String)
            strCustLvl = value
        End Set
    End Property
    Public Property StoredNumber() As String
        Get
            Return strCID
        End Get
        Set(ByVal value As String)
            strCID = value
        End Set
    End Property
End Class
