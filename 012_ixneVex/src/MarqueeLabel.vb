' Scrolls its text to the left one pixel per tmrScroll tick and wraps back to the start in a loop.
' The Load handler starts or stops the timer according to AnimateOnStart. Each tick advances
' _startPosition and invalidates, and OnPaint draws the text twice, a second copy trailing the
' first so the loop looks continuous. OnPaint also stores the measured text width in _width, which
' the tick uses to decide where to wrap. A Revolutions below 100 stops the timer after that many
' wraps.
<System.ComponentModel.Designer("System.Windows.Forms.Design.ParentControlDesigner, System.Design", GetType(System.ComponentModel.Design.IDesigner))> _
<System.ComponentModel.DefaultProperty("Text"), System.ComponentModel.DefaultEvent("Click")> _
Partial Public Class MarqueeLabel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Pixels scrolled so far; both copies of the text are drawn shifted left by this amount.
    ''' </summary>
    Private _startPosition As Integer = 0
#Region "Properties"
    <System.ComponentModel.Description("Text that appears in the marquee."), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> Public Overrides Property Text() As String
        Get
            ' Nothing reads as "": the window is created with this text, and Mono takes no Nothing there.
            Return IIf(Me._Text Is Nothing, "", Me._Text)
        End Get
        Set(ByVal Value As String)
            Me._Text = Value
            Me.Invalidate()
        End Set
    End Property
    Private _Text As String
    <System.ComponentModel.Browsable(True)> <System.ComponentModel.Description("Sets the scroll speed.")> _
    <System.ComponentModel.DefaultValue(GetType(Integer), "2")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> Public Property ScrollSpeed() As Integer
        Get
            Return Me._ScrollSpeed
        End Get
        Set(ByVal Value As Integer)
            ' Clamped to 1..100, and the timer interval is that value times 10 ms, so a higher
            ' value scrolls slower: 2 gives 20 ms per pixel, which is 50 pixels a second.
            If Value < 1 Then
                Me._ScrollSpeed = 1
            ElseIf Value > 100 Then
                Me._ScrollSpeed = 100
            Else
                Me._ScrollSpeed = Value
            End If
            Me.tmrScroll.Interval = Me._ScrollSpeed * 10
            Me.Invalidate()
        End Set
    End Property
    Private _ScrollSpeed As Integer = 2
    <System.ComponentModel.Description("Sets the number of times to scroll the message. Set at 100 for an unlimited run."), System.ComponentModel.Browsable(True), System.ComponentModel.DefaultValue(GetType(Integer), "100")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> Public Property Revolutions() As Integer
        Get
            Return Me._Revolutions
        End Get
        Set(ByVal Value As Integer)
            ' 100 is the unlimited setting. The tick counts wraps only when Revolutions is not
            ' 100, so any value of 100 or more ends up running forever.
            If Value < 1 Then
                Me._Revolutions = 1
            ElseIf Value >= 100 Then
                Me._Revolutions = 100
            Else
                Me._Revolutions = Value
            End If
            Me.Invalidate()
        End Set
    End Property
    Private _Revolutions As Integer = 100
    ''' <summary>
    ''' Wraps counted since the last StopScroll, and reset only there.
    ''' </summary>
    Private _RevCount As Integer = 0
    <System.ComponentModel.DefaultValue(GetType(Boolean), "true"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Determines if the marquee begins scrolling immediately after creation")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> Public Property AnimateOnStart() As Boolean
        Get
            Return Me._AnimateOnStart
        End Get
        Set(ByVal Value As Boolean)
            Me._AnimateOnStart = Value
            Me.Invalidate()
        End Set
    End Property
    Private _AnimateOnStart As Boolean = True
#End Region

#Region "Declarations"
    Private _counter As Integer = 0
    ''' <summary>
    ''' Text width from the last paint, rounded to an Integer. It stays -1 until the first paint,
    ''' and until then the tick wraps at the control width.
    ''' </summary>
    Private _width As Integer = -1
#End Region

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.tmrScroll.Interval = Me._ScrollSpeed * 10
        Me.SetStyle(System.Windows.Forms.ControlStyles.SupportsTransparentBackColor, True)
        Me.SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(System.Windows.Forms.ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(System.Windows.Forms.ControlStyles.UserPaint, True)
        Me.SetStyle(System.Windows.Forms.ControlStyles.ResizeRedraw, True)
    End Sub

    Private Sub MarqueeLabel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me._AnimateOnStart = True Then
            StartScroll()
        Else
            StopScroll()
        End If
    End Sub

    Protected Overrides Sub OnPaint( _
        ByVal e As PaintEventArgs)
        Dim str As String = Me._Text
        Dim g As Drawing.Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Dim size As System.Drawing.SizeF = g.MeasureString(Me._Text, Me.Font)
        Using textBrush As New SolidBrush(Me.ForeColor)
            g.DrawString(Me._Text, Me.Font, textBrush, 1 - Me._startPosition, Me.Height / 2 - size.Height / 2)
            ' Example with Width 200 and text 80 wide: the first copy starts at x 1 and the second
            ' at x 200, just off the right edge. At _startPosition 200 the second copy reaches x
            ' 0, the tick wraps, and the first copy is back at x 1. Text wider than the control
            ' instead puts the second copy directly behind the first.
            If Me.Width < size.Width Then
                g.DrawString(Me._Text, Me.Font, textBrush, size.Width - Me._startPosition, Me.Height / 2 - size.Height / 2)
            Else
                g.DrawString(Me._Text, Me.Font, textBrush, Me.Width - Me._startPosition, Me.Height / 2 - size.Height / 2)
            End If
        End Using
        _width = size.Width
    End Sub

    Private Sub tmrScroll_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrScroll.Tick
        If _width <> -1 Then
            ' The wrap point is the larger of control width and text width, which matches where
            ' OnPaint puts the second copy, so that copy is at the left edge when the position
            ' resets.
            If Me.Width > _width Then
                If Me._startPosition >= Me.Width Then
                    Me._startPosition = 0
                    If Me._Revolutions <> 100 Then
                        Me._RevCount += 1
                        If Me._RevCount >= Me._Revolutions Then Me.StopScroll()
                    End If
                Else
                    Me._startPosition += 1
                End If
            Else
                If Me._startPosition >= _width Then
                    Me._startPosition = 0
                    If Me._Revolutions <> 100 Then
                        Me._RevCount += 1
                        If Me._RevCount >= Me._Revolutions Then Me.StopScroll()
                    End If
                Else
                    Me._startPosition += 1
                End If
            End If
        Else
            If Me._startPosition >= Me.Width Then
                Me._startPosition = 0
                If Me._Revolutions <> 100 Then
                    Me._RevCount += 1
                    If Me._RevCount >= Me._Revolutions Then Me.StopScroll()
                End If
            Else
                Me._startPosition += 1
            End If
        End If
        Me.Invalidate()
    End Sub

    Public Sub StopScroll()
        ' Stopping also rewinds to the start and clears the wrap count, so a later StartScroll
        ' runs a full Revolutions again.
        Me.tmrScroll.Enabled = False
        Me._startPosition = 0
        Me._RevCount = 0
        Me.Invalidate()
    End Sub

    Public Sub StartScroll()
        Me.tmrScroll.Enabled = True
        ' The position restarts at 0, so scrolling always begins with the text flush left.
        Me._startPosition = 0
        Me.Invalidate()
    End Sub

End Class
