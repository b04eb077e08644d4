' Draws a button-like user control entirely by hand. Each look (normal, hovered, pressed and
' disabled) has its own optional image, background image and text color. The mouse overrides keep
' two flags, _Selected for hover and _Pressed for a held left button, and then invalidate. OnPaint
' reads those flags together with Enabled to choose what to draw, and falls back to the normal
' resources when a state-specific one is unset. Clicks, keyboard mnemonics and
' IButtonControl.PerformClick all end in OnClick, which hands DialogResult to the owning form, and
' every property setter invalidates so any change repaints.
<System.ComponentModel.DefaultEvent("Click")> _
<System.ComponentModel.DefaultProperty("Text")> _
<System.ComponentModel.Designer("System.Windows.Forms.Design.ParentControlDesigner, System.Design", GetType(System.ComponentModel.Design.IDesigner))> _
Partial Public Class ImageButton
    Inherits System.Windows.Forms.UserControl
    Implements System.Windows.Forms.IButtonControl

    ''' <summary>
    ''' _Selected is true while the pointer is over the button, or while the left button drags
    ''' outside after a press; _Pressed is true only while the left button is held with the pointer
    ''' inside. The mouse overrides set both and OnPaint reads them.
    ''' </summary>
    Private _Selected As Boolean = False
    Private _Pressed As Boolean = False
    Private _Checked As Boolean = False
    Private _Shortcut As String = ""
    ''' <summary>
    ''' Starts at DialogResult.None, the enum's zero value, so by default a click sets the form's
    ''' result to None, which leaves a modal dialog open.
    ''' </summary>
    Private _DialogResult As System.Windows.Forms.DialogResult
    Public Property DialogResult() As System.Windows.Forms.DialogResult Implements IButtonControl.DialogResult
        Get
            Return _DialogResult
        End Get
        Set(ByVal Value As System.Windows.Forms.DialogResult)
            ' validate value
            If System.Enum.IsDefined(GetType(System.Windows.Forms.DialogResult), Value) Then
                _DialogResult = Value
            End If
        End Set
    End Property
#Region "Properties"
    Private _Text As String
    <System.ComponentModel.Description("Text that appears in the button."), System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String
        Get
            ' Nothing reads as "": the window is created with this text, and Mono takes no Nothing there.
            Return IIf(_Text Is Nothing, "", _Text)
        End Get
        Set(ByVal Value As String)
            _Text = Value
            ' Invalidate queues a repaint rather than drawing at once, so several property sets in
            ' a row end in a single OnPaint.
            Me.Invalidate()
        End Set
    End Property
    Private _TextAlign As System.Drawing.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.ContentAlignment), "ContentAlignment.MiddleRight"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Determines the text alignment in the button.")> _
    Public Property TextAlign() As System.Drawing.ContentAlignment
        Get
            Return _TextAlign
        End Get
        Set(ByVal Value As System.Drawing.ContentAlignment)
            _TextAlign = Value
            Me.Invalidate()
        End Set
    End Property
    Private _TextImageRelation As System.Windows.Forms.TextImageRelation = Windows.Forms.TextImageRelation.ImageBeforeText
    <System.ComponentModel.DefaultValue(GetType(System.Windows.Forms.TextImageRelation), "Windows.Forms.TextImageRelation.ImageBeforeText"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Determines the position of the text in relation to the image in the button.")> _
    Public Property TextImageRelation() As System.Windows.Forms.TextImageRelation
        Get
            Return _TextImageRelation
        End Get
        Set(ByVal Value As System.Windows.Forms.TextImageRelation)
            _TextImageRelation = Value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' The three state colors replace ForeColor for the text only, and all of them default to black
    ''' whatever ForeColor is.
    ''' </summary>
    Private _HoverColor As System.Drawing.Color = System.Drawing.Color.Black
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Color.Black"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Determines the text color when the mouse is hovering over the button.")> _
    Public Property HoverColor() As System.Drawing.Color
        Get
            Return _HoverColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _HoverColor = Value
            Me.Invalidate()
        End Set
    End Property
    Private _PressedColor As System.Drawing.Color = System.Drawing.Color.Black
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Color.Black"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Determines the text color when the button is clicked.")> _
    Public Property PressedColor() As System.Drawing.Color
        Get
            Return _PressedColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _PressedColor = Value
            Me.Invalidate()
        End Set
    End Property
    Private _DisabledColor As System.Drawing.Color = System.Drawing.Color.Black
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Color.Black"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Determines the text color when the button is disabled.")> _
    Public Property DisabledColor() As System.Drawing.Color
        Get
            Return _DisabledColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _DisabledColor = Value
            Me.Invalidate()
        End Set
    End Property
    Private _ImageAlign As System.Drawing.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.ContentAlignment), "ContentAlignment.MiddleLeft"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Determines the image alignment in the button.")> _
    Public Property ImageAlign() As System.Drawing.ContentAlignment
        Get
            Return _ImageAlign
        End Get
        Set(ByVal Value As System.Drawing.ContentAlignment)
            _ImageAlign = Value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Image is the normal-state picture, and its size also sets ImagePos for every state.
    ''' HoverImage, PressedImage and DisabledImage are therefore placed as if they had Image's size,
    ''' and they are drawn at (0, 0) when Image is Nothing.
    ''' </summary>
    Private _Image As System.Drawing.Image
    <System.ComponentModel.Description("Determines the image to use in the button."), System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Property Image() As System.Drawing.Image
        Get
            Return _Image
        End Get
        Set(ByVal Value As System.Drawing.Image)
            _Image = Value
            Me.Invalidate()
        End Set
    End Property
    Private _HoverImage As System.Drawing.Image
    <System.ComponentModel.Description("Determines the image used when the mouse hovers over the button."), System.ComponentModel.Browsable(True)> _
    Public Property HoverImage() As System.Drawing.Image
        Get
            Return _HoverImage
        End Get
        Set(ByVal Value As System.Drawing.Image)
            _HoverImage = Value
            Me.Invalidate()
        End Set
    End Property
    Private _PressedImage As System.Drawing.Image
    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("Determines the image used when the button is clicked.")> _
    Public Property PressedImage() As System.Drawing.Image
        Get
            Return _PressedImage
        End Get
        Set(ByVal Value As System.Drawing.Image)
            _PressedImage = Value
            Me.Invalidate()
        End Set
    End Property
    Private _DisabledImage As System.Drawing.Image
    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("Determines the image used when the button is disabled.")> _
    Public Property DisabledImage() As System.Drawing.Image
        Get
            Return _DisabledImage
        End Get
        Set(ByVal Value As System.Drawing.Image)
            _DisabledImage = Value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' The three state backgrounds are stretched over the whole control; when one is Nothing,
    ''' OnPaint falls back, ending at the inherited BackgroundImage.
    ''' </summary>
    Private _HoverBackground As System.Drawing.Image
    <System.ComponentModel.Description("Determines the background image used when the mouse hovers over the button."), System.ComponentModel.Browsable(True)> _
    Public Property HoverBackground() As System.Drawing.Image
        Get
            Return _HoverBackground
        End Get
        Set(ByVal Value As System.Drawing.Image)
            _HoverBackground = Value
            Me.Invalidate()
        End Set
    End Property
    Private _PressedBackground As System.Drawing.Image
    <System.ComponentModel.Description("Determines the background image used when the button is clicked."), System.ComponentModel.Browsable(True)> _
    Public Property PressedBackground() As System.Drawing.Image
        Get
            Return _PressedBackground
        End Get
        Set(ByVal Value As System.Drawing.Image)
            _PressedBackground = Value
            Me.Invalidate()
        End Set
    End Property
    Private _DisabledBackground As System.Drawing.Image
    <System.ComponentModel.Browsable(True), System.ComponentModel.Description("Determines the background image used when the button is disabled.")> _
    Public Property DisabledBackground() As System.Drawing.Image
        Get
            Return _DisabledBackground
        End Get
        Set(ByVal Value As System.Drawing.Image)
            _DisabledBackground = Value
            Me.Invalidate()
        End Set
    End Property
#End Region
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The control paints itself double-buffered and only in WM_PAINT, accepts a BackColor with
        ' alpha, repaints on every resize and handles mouse input itself. Double buffering keeps
        ' the parent background from OnPaintBackground and the images drawn over it from showing
        ' up one after the other.
        Me.SetStyle(System.Windows.Forms.ControlStyles.SupportsTransparentBackColor, True)
        Me.SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(System.Windows.Forms.ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(System.Windows.Forms.ControlStyles.UserMouse, True)
        Me.SetStyle(System.Windows.Forms.ControlStyles.ResizeRedraw, True)
    End Sub
    Protected Sub PerformClick() Implements IButtonControl.PerformClick
        ' Keyboard and form callers go through OnClick here, so they get the same DialogResult
        ' handoff and Click event.
        OnClick(EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' As a button does, a click hands DialogResult to the form, so a modal dialog closes with it.
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        ' FindForm walks up the parent chain, so the button may sit inside panels; with no form,
        ' only the Click event is raised.
        Dim frm As System.Windows.Forms.Form = Me.FindForm()
        If Not frm Is Nothing Then frm.DialogResult = _DialogResult
        ' The form's DialogResult is set before Click handlers run, so a handler can read it or
        ' overwrite it.
        MyBase.OnClick(e)
    End Sub
    ''' <summary>
    ''' Becoming or ceasing to be the form's default button changes nothing in how this button
    ''' looks.
    ''' </summary>
    Protected Sub NotifyDefault(ByVal value As Boolean) Implements IButtonControl.NotifyDefault
    End Sub
    Protected Overrides Function ProcessMnemonic(ByVal c As Char) As Boolean
        ' Control.IsMnemonic matches c against the character after an ampersand in Text,
        ' case-insensitively, so for Text "&Save" the S mnemonic clicks the button. Returning True
        ' tells the caller the key was handled.
        If Control.IsMnemonic(c, Me.Text) Then
            Me.PerformClick()
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Imitates transparency by having the parent paint its background and Paint handlers into this
    ''' control's Graphics. The output is shifted so that the part of the parent under the button
    ''' lands at this control's origin.
    ''' </summary>
    Protected Sub PaintTransparentBackground(ByVal g As Drawing.Graphics, ByVal clipRect As Rectangle)
        ' If we have a parent, grab their background and draw that as our own.
        ' This will not reflect any custom graphics drawn by the parent, but it
        ' works well for solid colors and gradients.
        If Not Me.Parent Is Nothing Then
            ' Moves clipRect from client to parent coordinates so the parent's painting gets the
            ' area it expects; for a button at (40, 10), client rect (0, 0, 80, 24) becomes (40,
            ' 10, 80, 24).
            clipRect.Offset(Me.Location)
            Dim e As PaintEventArgs = New PaintEventArgs(g, clipRect)
            Dim state As Drawing2D.GraphicsState = g.Save()
            g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed

            Try
                ' The negative translation undoes that shift on output, so what the parent draws
                ' at (40, 10) appears at this control's (0, 0).
                g.TranslateTransform(-Me.Location.X, -Me.Location.Y)
                Me.InvokePaintBackground(Me.Parent, e)
                Me.InvokePaint(Me.Parent, e)
            Finally
                ' Restore drops the translation and the smoothing change before this control's own
                ' drawing goes on. It sits in Finally so a failing parent paint cannot leave the
                ' Graphics shifted.
                g.Restore(state)
                clipRect.Offset(-Me.Location.X, -Me.Location.Y)
            End Try

        Else
            ' No parent, draw a default back color.
            ' In our own graphic designs, sometimes it's best to
            ' leave this as default so that it's also obviously
            ' seen as transparent within the designer.
            Dim LGB As New Drawing2D.LinearGradientBrush(Me.Bounds, SystemColors.ControlLightLight, SystemColors.ControlLight, Drawing2D.LinearGradientMode.Vertical)
            ' The brush and the fill both use Bounds, so the gradient runs from ControlLightLight
            ' at the top edge to ControlLight at the bottom.
            g.FillRectangle(LGB, Me.Bounds)
            LGB.Dispose()
        End If
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        ' Takes the place of the base background paint, so BackColor itself is never filled; what
        ' shows behind the images comes from the parent or the fallback gradient.
        PaintTransparentBackground(pevent.Graphics, Me.ClientRectangle)
    End Sub
    Protected Overrides Sub OnPaint( _
        ByVal e As PaintEventArgs)
        ' Base OnPaint raises the Paint event first, so anything its handlers draw ends up under
        ' the images and text drawn below.
        MyBase.OnPaint(e)
        Dim TextPos, ImagePos As PointF
        ' TextSize drives every text alignment case below.
        Dim TextSize As System.Drawing.SizeF = e.Graphics.MeasureString(Me.Text, Me.Font)
        TextPos = New PointF(0.0!, 0.0!)
        ImagePos = New PointF(0.0!, 0.0!)
        Dim Fmt As New StringFormat
        ' Show renders an ampersand prefix as an underline on the next character, matching the
        ' mnemonic that ProcessMnemonic responds to.
        Fmt.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
        ' Text is placed by its measured box, and each Point widens to PointF, so positions are
        ' whole pixels. Left-aligned text sits at x 0, except BottomLeft at x 2, and right-aligned
        ' text touches the right edge. For MiddleCenter with Width 100, Height 30 and text 40 by
        ' 13: X = 50 - 20 = 30 and Y = CInt(15 - 6.5) = CInt(8.5) = 8, because CInt rounds halves
        ' to even.
        Select Case Me.TextAlign
            Case System.Drawing.ContentAlignment.BottomCenter
                TextPos = New Point(CInt(Convert.ToInt32(Me.Width / 2) - TextSize.Width / 2), CInt(Me.Height - TextSize.Height))
            Case System.Drawing.ContentAlignment.BottomLeft
                TextPos = New Point(2, CInt(Me.Height - TextSize.Height))
            Case System.Drawing.ContentAlignment.BottomRight
                TextPos = New Point(CInt(Me.Width - TextSize.Width), CInt(Me.Height - TextSize.Height))
            Case System.Drawing.ContentAlignment.MiddleCenter
                TextPos = New Point(CInt(Convert.ToInt32(Me.Width / 2) - TextSize.Width / 2), CInt(Convert.ToInt32(Me.Height / 2) - TextSize.Height / 2))
            Case System.Drawing.ContentAlignment.MiddleLeft
                TextPos = New Point(0, CInt(Convert.ToInt32(Me.Height / 2) - TextSize.Height / 2))
            Case System.Drawing.ContentAlignment.MiddleRight
                TextPos = New Point(CInt(Me.Width - TextSize.Width), CInt(Convert.ToInt32(Me.Height / 2) - TextSize.Height / 2))
            Case System.Drawing.ContentAlignment.TopCenter
                TextPos = New Point(CInt(Convert.ToInt32(Me.Width / 2) - TextSize.Width / 2), 0)
            Case System.Drawing.ContentAlignment.TopLeft
                TextPos = New Point(0, 0)
            Case System.Drawing.ContentAlignment.TopRight
                TextPos = New Point(CInt(Me.Width - TextSize.Width), 0)
        End Select
        ' Images keep a 5 px inset from the left, right and top edges and 3 px from the bottom.
        ' For MiddleRight with Width 100, Height 30 and a 16 by 16 image: X = 100 - 16 - 5 = 79
        ' and Y = 15 - 8 = 7.
        If Not Me.Image Is Nothing Then
            Select Case Me.ImageAlign
                Case System.Drawing.ContentAlignment.BottomCenter
                    ImagePos = New Point(CInt(Me.Width / 2 - Me.Image.Width / 2), CInt(Me.Height - Me.Image.Height - 3))
                Case System.Drawing.ContentAlignment.BottomLeft
                    ImagePos = New Point(5, CInt(Me.Height - Me.Image.Height - 3))
                Case System.Drawing.ContentAlignment.BottomRight
                    ImagePos = New Point(CInt(Me.Width - Me.Image.Width - 5), CInt(Me.Height - Me.Image.Height - 3))
                Case System.Drawing.ContentAlignment.MiddleCenter
                    ImagePos = New Point(CInt(Me.Width / 2 - Me.Image.Width / 2), CInt(Me.Height / 2 - Me.Image.Height / 2))
                Case System.Drawing.ContentAlignment.MiddleLeft
                    ImagePos = New Point(5, CInt(Me.Height / 2 - Me.Image.Height / 2))
                Case System.Drawing.ContentAlignment.MiddleRight
                    ImagePos = New Point(CInt(Me.Width - Me.Image.Width - 5), CInt(Me.Height / 2 - Me.Image.Height / 2))
                Case System.Drawing.ContentAlignment.TopCenter
                    ImagePos = New Point(CInt(Me.Width / 2 - Me.Image.Width / 2), 5)
                Case System.Drawing.ContentAlignment.TopLeft
                    ImagePos = New Point(5, 5)
                Case System.Drawing.ContentAlignment.TopRight
                    ImagePos = New Point(CInt(Me.Width - Me.Image.Width - 5), 5)
            End Select
        End If
        ' The look is chosen in this order: disabled, else pressed (hovered and held), else
        ' hovered, else normal. Within each look, the state image falls back toward Image and the
        ' state background toward BackgroundImage.
        If Me.Enabled Then
            If _Selected Then
                If _Pressed Then
                    ' Pressed falls back to the hover resources before the normal ones, so a
                    ' button with only hover images still differs from normal while held.
                    If Not Me.PressedBackground Is Nothing Then
                        e.Graphics.DrawImage(Me.PressedBackground, 0, 0, Me.Width, Me.Height)
                    ElseIf Not Me.HoverBackground Is Nothing Then
                        e.Graphics.DrawImage(Me.HoverBackground, 0, 0, Me.Width, Me.Height)
                    ElseIf Not Me.BackgroundImage Is Nothing Then
                        e.Graphics.DrawImage(Me.BackgroundImage, 0, 0, Me.Width, Me.Height)
                    End If
                    If Not Me.PressedImage Is Nothing Then
                        e.Graphics.DrawImage(Me.PressedImage, ImagePos.X, ImagePos.Y, Me.PressedImage.Width, Me.PressedImage.Height)
                    ElseIf Not Me.HoverImage Is Nothing Then
                        e.Graphics.DrawImage(Me.HoverImage, ImagePos.X, ImagePos.Y, Me.HoverImage.Width, Me.HoverImage.Height)
                    ElseIf Not Me.Image Is Nothing Then
                        e.Graphics.DrawImage(Me.Image, ImagePos.X, ImagePos.Y, Me.Image.Width, Me.Image.Height)
                    End If
                    e.Graphics.DrawString(Me.Text, Me.Font, New SolidBrush(Me.PressedColor), TextPos, Fmt)
                Else
                    If Not Me.HoverBackground Is Nothing Then
                        e.Graphics.DrawImage(Me.HoverBackground, 0, 0, Me.Width, Me.Height)
                    ElseIf Not Me.BackgroundImage Is Nothing Then
                        e.Graphics.DrawImage(Me.BackgroundImage, 0, 0, Me.Width, Me.Height)
                    End If
                    If Not Me.HoverImage Is Nothing Then
                        e.Graphics.DrawImage(Me.HoverImage, ImagePos.X, ImagePos.Y, Me.HoverImage.Width, Me.HoverImage.Height)
                    ElseIf Not Me.Image Is Nothing Then
                        e.Graphics.DrawImage(Me.Image, ImagePos.X, ImagePos.Y, Me.Image.Width, Me.Image.Height)
                    End If
                    e.Graphics.DrawString(Me.Text, Me.Font, New SolidBrush(Me.HoverColor), TextPos, Fmt)
                End If
            Else
                If Not Me.BackgroundImage Is Nothing Then
                    e.Graphics.DrawImage(Me.BackgroundImage, 0, 0, Me.Width, Me.Height)
                End If
                If Not Me.Image Is Nothing Then
                    e.Graphics.DrawImage(Me.Image, ImagePos.X, ImagePos.Y, Me.Image.Width, Me.Image.Height)
                End If
                e.Graphics.DrawString(Me.Text, Me.Font, New SolidBrush(Me.ForeColor), TextPos, Fmt)
            End If
        Else
            ' The disabled look ignores the hover and pressed resources even when the mouse flags
            ' are still set.
            If Not Me.DisabledBackground Is Nothing Then
                e.Graphics.DrawImage(Me.DisabledBackground, 0, 0, Me.Width, Me.Height)
            ElseIf Not Me.BackgroundImage Is Nothing Then
                e.Graphics.DrawImage(Me.BackgroundImage, 0, 0, Me.Width, Me.Height)
            End If
            If Not Me.DisabledImage Is Nothing Then
                e.Graphics.DrawImage(Me.DisabledImage, ImagePos.X, ImagePos.Y, Me.DisabledImage.Width, Me.DisabledImage.Height)
            ElseIf Not Me.Image Is Nothing Then
                e.Graphics.DrawImage(Me.Image, ImagePos.X, ImagePos.Y, Me.Image.Width, Me.Image.Height)
            End If

            e.Graphics.DrawString(Me.Text, Me.Font, New SolidBrush(Me.DisabledColor), TextPos, Fmt)
        End If

    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        ' Leaving clears both flags, so the button returns to its normal look even if the left
        ' button is still held.
        _Selected = False
        _Pressed = False
        Me.Invalidate()
    End Sub
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Only the left button presses; right or middle clicks leave the look unchanged.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            _Pressed = True
            Me.Invalidate()
        End If
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Mouse capture while the left button is held lets the release be reported outside the
            ' control, and in that case hover is cleared too. The edges count as inside: an X
            ' equal to DisplayRectangle.Width is not outside.
            If e.Location.X < 0 Or e.Location.X > Me.DisplayRectangle.Width Or e.Location.Y < 0 Or e.Location.Y > Me.DisplayRectangle.Height Then
                _Selected = False
            End If
            _Pressed = False
            Me.Invalidate()
        End If
    End Sub
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Dragging out with the left button held keeps the hover look but drops _Pressed, and
        ' moving back in restores the pressed look. For example, with Width 100, X = 120 while
        ' held shows hover and X = 50 while held shows pressed.
        If e.Location.X < 0 Or e.Location.X > Me.DisplayRectangle.Width Or e.Location.Y < 0 Or e.Location.Y > Me.DisplayRectangle.Height Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                _Selected = True
                _Pressed = False
            Else
                _Selected = False
                _Pressed = False
            End If
        Else
            If e.Button = Windows.Forms.MouseButtons.Left Then
                _Selected = True
                _Pressed = True
            Else
                _Selected = True
                _Pressed = False
            End If
        End If
        ' Repaints on every move, even when neither flag changed.
        Me.Invalidate()
    End Sub
End Class
