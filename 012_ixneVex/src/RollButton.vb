' A rollover button built from a label and two stacked picture boxes whose images are rescaled as
' the mouse moves. Fore and Back hold the source images. The mouse handlers draw scaled copies of
' them into picFrontLayer and picBackLayer through SetLayerImages, which disposes the replaced
' copies but not the sources. Mouse events raised by the child controls are forwarded to the
' button's own overrides, so the whole surface reacts as one. CheckState sets or reads the checked
' flag and reapplies the resting look. Fore must be set before Load, and both images before any
' rescale, because each rescale copies them into new bitmaps.
Imports System.ComponentModel

''' <summary>A Custom rollover button.
''' </summary>
<DefaultProperty("Text"), DefaultEvent("Click"), Designer("System.Windows.Forms.Design.ParentControlDesigner, System.Design", GetType(System.ComponentModel.Design.IDesigner))> _
    Public Class RollButton

    ''' <summary>
    ''' Hover and left-button state, set by the mouse handlers and cleared when the mouse leaves.
    ''' </summary>
    Dim _Selected As Boolean = False
    Dim _Pressed As Boolean = False
    Dim _CanCheck As Boolean = True
    ''' <summary>
    ''' Changed only through CheckState. It chooses between the checked and unchecked layouts in
    ''' OnMouseLeave and OnMouseMove.
    ''' </summary>
    Dim _Checked As Boolean = False
    Dim _Text As String
    ''' <summary>
    ''' Source images. The layers show scaled copies of these, and ReleaseLayer never disposes them.
    ''' </summary>
    Dim _Fore, _Back As Image
    Dim _picDisabled As Image
    Friend strTooltip As String

    <Browsable(True), Description("Sets button text."), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> Public Overrides Property Text() As String
        Get
            ' Nothing reads as "": the window is created with this text, and Mono takes no Nothing there.
            Return IIf(_Text Is Nothing, "", _Text)
        End Get
        Set(ByVal Value As String)
            _Text = Value
            lblSplit.Text = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>Determines if the button can be checked.
    ''' </summary>
    <Browsable(True), Description("Determines if the button can be checked."), DefaultValue(GetType(Boolean), "True")> Public Property CanCheck() As Boolean
        Get
            Return _CanCheck
        End Get
        Set(ByVal Value As Boolean)
            _CanCheck = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>Determines the foreground image to use in the button.
    ''' </summary>
    <Browsable(True), Description("Determines the foreground image to use in the button."), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> Public Property Fore() As Image
        Get
            Return _Fore
        End Get
        Set(ByVal Value As Image)
            _Fore = Value
            ' Until the next rescale, the layer shows the source itself. ReleaseLayer's identity
            ' check keeps it from being disposed when the layer is replaced.
            Me.picFrontLayer.Image = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>Determines the background image to use in the button.
    ''' </summary>
    <Browsable(True), Description("Determines the background image to use in the button."), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> Public Property Back() As Image
        Get
            Return _Back
        End Get
        Set(ByVal Value As Image)
            _Back = Value
            Me.picBackLayer.Image = Value
            Me.Invalidate()
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        
        'Add any initialization after the InitializeComponent() call

        Me.picFrontLayer.Parent = Me.picBackLayer

        ' Painting only in WM_PAINT, with user painting and double buffering, keeps the frequent
        ' Invalidate calls from the mouse handlers from flickering.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

    End Sub

    Private Sub RollButton_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Halves the front image at load. For a 64x48 Fore this makes a 32x24 bitmap. CType rounds
        ' halves to even, so a width of 65 gives 32.
        Dim scale As Single = 2

        Dim resize As Image = New Bitmap(Fore)

        Dim img As New Bitmap(CType(resize.Width / scale, Integer), CType(resize.Height / scale, Integer))
        Dim drawing As Graphics = Graphics.FromImage(img)

        ' The drawing is one pixel larger than the target, so the scaled image reaches the right
        ' and bottom edges without a blank row or column.
        drawing.DrawImage(resize, 0, 0, img.Width + 1, img.Height + 1)
        drawing.Dispose()
        resize.Dispose()

        Dim oldFront As Image = Me.picFrontLayer.Image
        Me.picFrontLayer.Image = img
        ' The image being replaced may be the Fore source put there by the setter. In that case
        ' ReleaseLayer keeps it.
        ReleaseLayer(oldFront)

    End Sub

    ''' <summary>
    ''' Applies the resting layout. When checked, the front is full size, the back is half size and
    ''' the label is blue. When unchecked, the front is half size, the back is full size and the
    ''' label is black. CheckState also calls this to refresh the look.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        _Selected = False
        _Pressed = False

        Dim img, resize, img2, resize2 As System.Drawing.Bitmap
        Dim scale1, scale2 As Single
        Dim drawing, drawing2 As Graphics

        If _Checked Then

            lblSplit.ForeColor = Color.Blue

            scale1 = 1

            resize = New Bitmap(Fore)
            img = New Bitmap(CType(resize.Width * scale1, Integer), CType(resize.Height * scale1, Integer))
            drawing = Graphics.FromImage(img)

            scale2 = 0.5
            resize2 = New Bitmap(Back)
            img2 = New Bitmap(CType(resize2.Width * scale2, Integer), CType(resize2.Height * scale2, Integer))
            drawing2 = Graphics.FromImage(img2)

            ' Each source is scaled into one pixel less than its target in both directions.
            drawing.DrawImage(resize, 0, 0, img.Width - 1, img.Height - 1)
            drawing2.DrawImage(resize2, 0, 0, img2.Width - 1, img2.Height - 1)
            drawing.Dispose()
            drawing2.Dispose()
            resize.Dispose()
            resize2.Dispose()

            ' SetLayerImages disposes the copies made by the previous rescale.
            SetLayerImages(img, img2)

        Else

            lblSplit.ForeColor = Color.Black

            scale1 = 0.5
            resize = New Bitmap(Fore)
            img = New Bitmap(CType(resize.Width * scale1, Integer), CType(resize.Height * scale1, Integer))
            drawing = Graphics.FromImage(img)

            scale2 = 1
            resize2 = New Bitmap(Back)
            img2 = New Bitmap(CType(resize2.Width * scale2, Integer), CType(resize2.Height * scale2, Integer))
            drawing2 = Graphics.FromImage(img2)

            drawing.DrawImage(resize, 0, 0, img.Width - 1, img.Height - 1)
            drawing2.DrawImage(resize2, 0, 0, img2.Width - 1, img2.Height - 1)
            drawing.Dispose()
            drawing2.Dispose()
            resize.Dispose()
            resize2.Dispose()

            SetLayerImages(img, img2)
        End If

        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            _Pressed = True
            Me.Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' A left release outside the display area clears the hover state. A point exactly at
            ' Width or Height still counts as inside.
            If e.Location.X < 0 Or e.Location.X > Me.DisplayRectangle.Width Or e.Location.Y < 0 Or e.Location.Y > Me.DisplayRectangle.Height Then
                _Selected = False
            End If
            _Pressed = False
            Me.Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)

        ' This branch runs when the pointer is outside the bounds. That happens while the button
        ' holds mouse capture after a press.
        If e.Location.X < 0 Or e.Location.X > Me.DisplayRectangle.Width Or e.Location.Y < 0 Or e.Location.Y > Me.DisplayRectangle.Height Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                _Selected = True
                _Pressed = False
            Else
                _Selected = False
                _Pressed = False
            End If
        Else
            If _Checked Then
                Dim img, resize, img2, resize2 As System.Drawing.Bitmap
                Dim scale1, scale2 As Single
                Dim drawing, drawing2 As Graphics

                lblSplit.ForeColor = Color.Blue

                scale1 = 1
                resize = New Bitmap(Fore)
                img = New Bitmap(CType(resize.Width * scale1, Integer), CType(resize.Height * scale1, Integer))
                drawing = Graphics.FromImage(img)

                scale2 = 0.5
                resize2 = New Bitmap(Back)
                img2 = New Bitmap(CType(resize2.Width * scale2, Integer), CType(resize2.Height * scale2, Integer))
                drawing2 = Graphics.FromImage(img2)

                drawing.DrawImage(resize, 0, 0, img.Width - 1, img.Height - 1)
                drawing2.DrawImage(resize2, 0, 0, img2.Width - 1, img2.Height - 1)
                drawing.Dispose()
                drawing2.Dispose()
                resize.Dispose()
                resize2.Dispose()

                SetLayerImages(img, img2)

            Else

                Dim img, resize, img2, resize2 As System.Drawing.Bitmap
                Dim scale1, scale2 As Single
                Dim drawing, drawing2 As Graphics

                ' Unchecked hover sizes the two layers along a parabola in the pointer's X.
                lblSplit.ForeColor = Color.Blue

                ' The front scale is 0.5 at either edge and 1 at the middle. For example, with a
                ' Width of 100 and X of 25, it is 0.5 + 0.5 - 0.125 = 0.875.
                scale1 = 0.5 + (2 * e.Location.X) / Me.Width - 2 * e.Location.X ^ 2 / (Me.Width ^ 2)
                resize = New Bitmap(Fore)
                img = New Bitmap(CType(resize.Width * scale1, Integer), CType(resize.Height * scale1, Integer))
                drawing = Graphics.FromImage(img)

                ' The back scale is always 1.5 minus the front scale. It is 1 at the edges and 0.5
                ' at the middle, so with X of 25 it is 0.625.
                scale2 = 1 - (2 * e.Location.X) / Me.Width + 2 * e.Location.X ^ 2 / (Me.Width ^ 2)
                resize2 = New Bitmap(Back)
                img2 = New Bitmap(CType(resize2.Width * scale2, Integer), CType(resize2.Height * scale2, Integer))
                drawing2 = Graphics.FromImage(img2)

                drawing.DrawImage(resize, 0, 0, img.Width - 1, img.Height - 1)
                drawing2.DrawImage(resize2, 0, 0, img2.Width - 1, img2.Height - 1)
                drawing.Dispose()
                drawing2.Dispose()
                resize.Dispose()
                resize2.Dispose()

                SetLayerImages(img, img2)
            End If
            ' Inside the bounds the button is always hovered, and it is pressed only while the
            ' left button is held.
            If e.Button = Windows.Forms.MouseButtons.Left Then
                _Selected = True
                _Pressed = True
            Else
                _Selected = True
                _Pressed = False
            End If
        End If
    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)
    End Sub

#Region " Event Handlers and Delegates "

    ''' <summary>
    ''' The child handlers pass the same event arguments on, so their coordinates are relative to
    ''' whichever child raised them, not to the button.
    ''' </summary>
    Protected Sub _OnMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSplit.MouseLeave, picFrontLayer.MouseLeave, picBackLayer.MouseLeave
        OnMouseLeave(e)
    End Sub

    Protected Sub _OnMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblSplit.MouseDown, picFrontLayer.MouseDown, picBackLayer.MouseDown
        OnMouseDown(e)
    End Sub

    Protected Sub _OnMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblSplit.MouseUp, picFrontLayer.MouseUp, picBackLayer.MouseUp
        OnMouseUp(e)
    End Sub

    Protected Sub _OnMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblSplit.MouseMove, picFrontLayer.MouseMove, picBackLayer.MouseMove
        OnMouseMove(e)
    End Sub

    ''' <summary>
    ''' Routes clicks on the label or either layer to the button, so its Click event fires for them.
    ''' </summary>
    Protected Sub _OnClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSplit.Click, picFrontLayer.Click, picBackLayer.Click
        OnClick(e)
    End Sub



#End Region

    ''' <summary>
    ''' 0 unchecks and -1 checks (-1 is the Boolean True value in VB). Any other value, including
    ''' the default 2, leaves the state as it is. The resting look is reapplied either way and the
    ''' resulting state is returned, so CheckState() simply reads the state.
    ''' </summary>
    Public Function CheckState(Optional ByVal intSetState As Integer = 2) As Boolean
        If intSetState = 0 Then : _Checked = False : End If
        If intSetState = -1 Then : _Checked = True : End If
        OnMouseLeave(New EventArgs)
        Return _Checked

    End Function

    ''' <summary>
    ''' Disposes only generated copies. Nothing and the Fore and Back sources are skipped, because
    ''' the sources are still needed for the next rescale.
    ''' </summary>
    Private Sub ReleaseLayer(ByVal old As Image)
        If old IsNot Nothing AndAlso old IsNot _Fore AndAlso old IsNot _Back Then old.Dispose()
    End Sub

    ''' <summary>
    ''' Assigns the new images before releasing the old ones, so neither picture box ever holds an
    ''' image that has already been disposed.
    ''' </summary>
    Private Sub SetLayerImages(ByVal front As Image, ByVal back As Image)
        Dim oldFront As Image = Me.picFrontLayer.Image
        Dim oldBack As Image = Me.picBackLayer.Image
        Me.picFrontLayer.Image = front
        Me.picBackLayer.Image = back
        ReleaseLayer(oldFront)
        ReleaseLayer(oldBack)
    End Sub


    ''' <summary>
    ''' strTooltip must be assigned first. The same text is applied to the button, the front layer
    ''' and the label.
    ''' </summary>
    Friend Sub SetToolTips()
        Me.ToolTip1.SetToolTip(Me, strTooltip)
        Me.ToolTip2.SetToolTip(Me.picFrontLayer, strTooltip)
        Me.ToolTip3.SetToolTip(Me.lblSplit, strTooltip)
    End Sub
End Class
