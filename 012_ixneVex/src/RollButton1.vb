Imports System.ComponentModel

<DefaultEvent("Click"), ComponentModel.Designer("System.Windows.Forms.Design.ParentControlDesigner, System.Design", GetType(System.ComponentModel.Design.IDesigner)), DefaultProperty("Text")> _
Public Class RollButton1

    ''' <summary>
    ''' True while the pointer is over the control: OnMouseMove sets it, OnMouseLeave clears it, and
    ''' a left-button release outside the bounds also clears it.
    ''' </summary>
    Private _Selected As Boolean = False
    ''' <summary>
    ''' True only while the left button is held down inside the bounds. OnMouseDown sets it;
    ''' OnMouseUp, OnMouseLeave and any move outside the bounds clear it.
    ''' </summary>
    Private _Pressed As Boolean = False
    Private _CanCheck As Boolean = True
    ''' <summary>
    ''' Changed only through CheckState. It chooses which layer shows the full-size image when the
    ''' control is redrawn.
    ''' </summary>
    Private _Checked As Boolean = False
    Private _Text As String

    Private _Fore As Image
    Private _Back As Image
    Private _picDisabled As Image

    ''' <summary>
    ''' Text that SetToolTips applies, so it must be assigned before SetToolTips is called.
    ''' </summary>
    Friend strTooltip As String
    ''' <summary>
    ''' Set through SetCurrent. The highlighted look in OnMouseLeave and SetCurrent needs both this
    ''' flag and _Checked to be True; OnMouseMove ignores it.
    ''' </summary>
    Friend current As Boolean = False

    ''' <summary>
    ''' Raised on every mouse move made while _Selected is False, which means the first move after a
    ''' leave or after a release outside the bounds.
    ''' </summary>
    Friend Event MyMouseEnter()

    <Description("Sets button text."), _
           DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
           Browsable(True)> _
    Public Overrides Property Text() As String
        Set(ByVal Value As String)
            _Text = Value
            ' The label shows the text, so the label has to be updated as well as the stored
            ' value.
            lblSplit.Text = Value
            Invalidate()
        End Set
        Get
            ' Nothing reads as "": the window is created with this text, and Mono takes no Nothing there.
            Return IIf(_Text Is Nothing, "", _Text)
        End Get
    End Property

    <Description("Determines if the button can be checked."), _
           DefaultValue(GetType(Boolean), "True"), _
           Browsable(True)> _
    Public Property CanCheck() As Boolean
        Set(ByVal Value As Boolean)
            _CanCheck = Value
            Invalidate()
        End Set
        Get
            Return _CanCheck
        End Get
    End Property

    <Description("Determines the foreground image to use in the button."), _
           DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
           Browsable(True)> _
    Public Property Fore() As Image
        Set(ByVal Value As Image)
            _Fore = Value
            ' The front layer shows the property image itself until the first redraw replaces it.
            ' SetLayerImages never disposes _Fore or _Back for this reason.
            picFrontLayer.Image = Value
            Invalidate()
        End Set
        Get
            Return _Fore
        End Get
    End Property

    <Description("Determines the background image to use in the button."), _
           DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), _
           Browsable(True)> _
    Public Property Back() As Image
        Set(ByVal Value As Image)
            _Back = Value
            picBackLayer.Image = Value
            Invalidate()
        End Set
        Get
            Return _Back
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        ' Nesting the front picture box inside the back one places the front image over the back
        ' image.
        picFrontLayer.Parent = picBackLayer
        ' Together these styles let the control paint everything itself into a double buffer,
        ' which limits flicker when the images are swapped on each mouse move.
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.UserPaint, True)
    End Sub

    Private Sub RollButton1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fore must already be set when the control loads, because a Bitmap is built from it here.
        Dim shrinkCoeff As Single = 2
        Dim img As New Bitmap(Fore) 'riduce la size*2 dell'immagine 
        Dim newImg As New Bitmap(CInt(img.Width / shrinkCoeff), CInt(img.Height / shrinkCoeff))
        Dim g As Graphics = Graphics.FromImage(newImg)
        ' The image is drawn one pixel wider and taller than the target so the right and bottom
        ' edges are filled. For example, a 64x48 Fore gives a 32x24 bitmap drawn at 33x25.
        g.DrawImage(img, 0, 0, newImg.Width + 1, newImg.Height + 1)
        g.Dispose()
        img.Dispose()
        ' This assigns the image directly rather than through SetLayerImages. The image it
        ' replaces is _Fore, and the next SetLayerImages call disposes this copy.
        picFrontLayer.Image = newImg
    End Sub

    Protected Overrides Sub OnMouseLeave( _
           ByVal e As System.EventArgs)

        MyBase.OnMouseLeave(e)
        ' Leaving always resets the hover state first, so the rest of the method draws the idle
        ' look.
        _Selected = False
        _Pressed = False

        ' Highlighted look: a full-size Fore copy goes in front and a half-size Back copy goes
        ' behind, with the label in blue.
        If _Checked = True And current = True Then
            lblSplit.ForeColor = Color.Blue

            Dim scaleCoeffForeL As Single = 1
            Dim img As Bitmap = New Bitmap(_Fore)
            Dim newImgForeL As Bitmap = New Bitmap(CInt(img.Width * scaleCoeffForeL), CInt(img.Height * scaleCoeffForeL))
            Dim gForeL As Graphics = Graphics.FromImage(newImgForeL)

            Dim scaleCoeffBackL As Single = 0.5
            Dim bckImg As Bitmap = New Bitmap(_Back)
            Dim newBackImgL As Bitmap = New Bitmap(CInt(bckImg.Width * scaleCoeffBackL), CInt(bckImg.Height * scaleCoeffBackL))
            Dim gBackL As Graphics = Graphics.FromImage(newBackImgL)

            ' Drawing into Width-1 by Height-1 leaves the last row and column empty. For example,
            ' a 64x48 Fore at scale 1 is drawn into 63x47.
            gForeL.DrawImage(img, 0, 0, newImgForeL.Width - 1, newImgForeL.Height - 1)
            gBackL.DrawImage(bckImg, 0, 0, newBackImgL.Width - 1, newBackImgL.Height - 1)
            gForeL.Dispose()
            gBackL.Dispose()
            img.Dispose()
            bckImg.Dispose()
            SetLayerImages(newImgForeL, newBackImgL)
        Else
            ' Idle look: a half-size Fore copy goes in front and a full-size Back copy goes
            ' behind, with the label in black.
            lblSplit.ForeColor = Color.Black
            Dim scaleBackCoeff As Single = 0.5
            Dim bckImg As Bitmap = New Bitmap(_Fore)
            Dim newBackImg As Bitmap = New Bitmap(CInt(bckImg.Width * scaleBackCoeff), CInt(bckImg.Height * scaleBackCoeff))
            Dim gBack As Graphics = Graphics.FromImage(newBackImg)

            Dim scaleForeCoeff As Single = 1
            Dim img As Bitmap = New Bitmap(_Back)
            Dim newImgFore As Bitmap = New Bitmap(CInt(img.Width * scaleForeCoeff), CInt(img.Height * scaleForeCoeff))
            Dim gFore As Graphics = Graphics.FromImage(newImgFore)

            gBack.DrawImage(bckImg, 0, 0, newBackImg.Width - 1, newBackImg.Height - 1)
            gFore.DrawImage(img, 0, 0, newImgFore.Width - 1, newImgFore.Height - 1)
            gBack.Dispose()
            gFore.Dispose()
            bckImg.Dispose()
            img.Dispose()
            ' The variable names are swapped here. The first argument, the half-size Fore copy,
            ' goes to the front layer, and the full-size Back copy goes to the back layer.
            SetLayerImages(newBackImg, newImgFore)

        End If

        Invalidate()

    End Sub

    Protected Overrides Sub OnMouseDown( _
        ByVal e As System.Windows.Forms.MouseEventArgs)

        MyBase.OnMouseDown(e)
        ' Only the left button counts as a press.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            _Pressed = True
            Invalidate()
        End If

    End Sub

    Protected Overrides Sub OnMouseUp( _
        ByVal e As System.Windows.Forms.MouseEventArgs)

        MyBase.OnMouseUp(e)
        If e.Button = Windows.Forms.MouseButtons.Left Then

            ' A release outside the bounds ends the hover. The test is inclusive, so X equal to
            ' the width still counts as inside.
            If e.Location.X < 0 Or e.Location.X > DisplayRectangle.Width _
                Or e.Location.Y < 0 Or e.Location.Y > DisplayRectangle.Height Then
                _Selected = False
            End If

            ' Any left release clears the press, whether the pointer is inside or outside the
            ' bounds.
            _Pressed = False
            Invalidate()

        End If

    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)

        MyBase.OnMouseMove(e)
        'se non era selezionato prima di muoverci
        If Not _Selected Then
            ' This fires on every move until _Selected is set to True further down, so in practice
            ' it fires once per entry.
            RaiseEvent MyMouseEnter()
        End If

        ' The event arguments come unchanged from the sending child through the forwarding
        ' handlers, so Location is in that sender's coordinates.
        If e.Location.X < 0 Or e.Location.X > DisplayRectangle.Width _
                Or e.Location.Y < 0 Or e.Location.Y > DisplayRectangle.Height Then

            ' If the left button is still held after dragging out of the bounds, the control stays
            ' selected but is no longer pressed.
            If e.Button = Windows.Forms.MouseButtons.Left Then
                _Selected = True
                _Pressed = False

            Else
                _Selected = False
                _Pressed = False
            End If

        Else
            ' A checked button shows the fixed highlighted layout wherever the pointer is, even
            ' when current is False.
            If _Checked = True Then
                lblSplit.ForeColor = Color.Blue
                Dim scaleCoeffForeL As Single = 1
                Dim img As Bitmap = New Bitmap(_Fore)
                Dim newImgForeL As Bitmap = New Bitmap(CInt(img.Width * scaleCoeffForeL), CInt(img.Height * scaleCoeffForeL))
                Dim gForeL As Graphics = Graphics.FromImage(newImgForeL)

                Dim scaleCoeffBackL As Single = 0.5
                Dim bckImg As Bitmap = New Bitmap(_Back)
                Dim newBackImgL As Bitmap = New Bitmap(CInt(bckImg.Width * scaleCoeffBackL), CInt(bckImg.Height * scaleCoeffBackL))
                Dim gBackL As Graphics = Graphics.FromImage(newBackImgL)

                gForeL.DrawImage(img, 0, 0, newImgForeL.Width - 1, newImgForeL.Height - 1)
                gBackL.DrawImage(bckImg, 0, 0, newBackImgL.Width - 1, newBackImgL.Height - 1)
                gForeL.Dispose()
                gBackL.Dispose()
                img.Dispose()
                bckImg.Dispose()
                SetLayerImages(newImgForeL, newBackImgL)

            Else
                lblSplit.ForeColor = Color.Blue
                'trasformazione parabolica per ottenere (correggere) un'immagine trasparente quando muovi il mouse, sarebbe meglio come rapporto y = 1/2+(2x/width)-2x^2/(width^2)

                Dim scaleBackCoeff As Single = 0.5 + ((2 * e.Location.X) / Width) - ((2 * e.Location.X ^ 2) / Width ^ 2)
                ' Worked example with a width of 100 and X of 25: the Fore scale is 0.5+0.5-0.125
                ' = 0.875, so a 64x48 Fore becomes 56x42. The scale is 0.5 at either edge and 1.0
                ' at the centre.
                Dim img As Bitmap = New Bitmap(_Fore)
                Dim newImgBack As Bitmap = New Bitmap(CInt(img.Width * scaleBackCoeff), CInt(img.Height * scaleBackCoeff))
                Dim gBack As Graphics = Graphics.FromImage(newImgBack)

                ' This is the mirror of the Fore scale: 1.0 at the edges and 0.5 at the centre
                ' (0.625 at X=25 of 100). The two scales always add up to 1.5.
                Dim scaleForeCoeff As Single = 1 - ((2 * e.Location.X) / Width) + ((2 * e.Location.X ^ 2) / Width ^ 2)
                Dim bckImg As Bitmap = New Bitmap(_Back)
                Dim newImgFore As Bitmap = New Bitmap(CInt(bckImg.Width * scaleForeCoeff), CInt(bckImg.Height * scaleForeCoeff))
                Dim gFore As Graphics = Graphics.FromImage(newImgFore)

                gBack.DrawImage(img, 0, 0, newImgBack.Width - 1, newImgBack.Height - 1)
                gFore.DrawImage(bckImg, 0, 0, newImgFore.Width - 1, newImgFore.Height - 1)
                gBack.Dispose()
                gFore.Dispose()
                img.Dispose()
                bckImg.Dispose()
                ' The scaled Fore copy goes to the front layer and the scaled Back copy goes to
                ' the back layer.
                SetLayerImages(newImgBack, newImgFore)
            End If

            ' Inside the bounds the control is always selected, and it is pressed only while the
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
        ' Child clicks are forwarded here, so handlers of the control's Click event also run when
        ' the label or a picture box is clicked.
        MyBase.OnClick(e)
    End Sub

    ''' <summary>
    ''' Each handler in this group routes the children's mouse events through the control's
    ''' overrides, so the same state changes and public events happen whichever child is under the
    ''' pointer.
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

    Protected Sub _OnClick(ByVal sender As Object, ByVal e As EventArgs) Handles lblSplit.Click, picFrontLayer.Click, picBackLayer.Click
        OnClick(e)
    End Sub

    Public Function CheckState(Optional ByVal intSetState As Integer = 2) As Boolean
        ' A value of 0 unchecks and -1 (the Visual Basic value of True) checks. Any other value,
        ' including the default of 2, leaves the state as it is and only reads it.
        Select Case intSetState
            Case 0
                _Checked = False
            Case -1
                _Checked = True
        End Select
        ' This redraws the idle or highlighted look for the new state. It also clears _Selected
        ' and _Pressed and raises the control's MouseLeave event.
        OnMouseLeave(New System.EventArgs)
        Return _Checked
    End Function

    Friend Sub SetToolTips()
        ' The tooltip is set on the control, the front picture box and the label, but not on the
        ' back picture box.
        ToolTip1.SetToolTip(Me, strTooltip)
        ToolTip2.SetToolTip(picFrontLayer, strTooltip)
        ToolTip3.SetToolTip(lblSplit, strTooltip)
    End Sub

    ''' <summary>
    ''' The default of False removes the current mark.
    ''' </summary>
    Friend Sub SetCurrent(Optional ByVal bCur As Boolean = False)
        current = bCur
        ' This picks the same two layouts as OnMouseLeave, but leaves _Selected and _Pressed
        ' untouched and raises no MouseLeave event.
        If _Checked = True And current = True Then
            lblSplit.ForeColor = Color.Blue

            Dim scaleCoeffForeL As Single = 1
            Dim img As Bitmap = New Bitmap(_Fore)
            Dim newImgForeL As Bitmap = New Bitmap(CInt(img.Width * scaleCoeffForeL), CInt(img.Height * scaleCoeffForeL))
            Dim gForeL As Graphics = Graphics.FromImage(newImgForeL)

            Dim scaleCoeffBackL As Single = 0.5
            Dim bckImg As Bitmap = New Bitmap(_Back)
            Dim newBackImgL As Bitmap = New Bitmap(CInt(bckImg.Width * scaleCoeffBackL), CInt(bckImg.Height * scaleCoeffBackL))
            Dim gBackL As Graphics = Graphics.FromImage(newBackImgL)

            gForeL.DrawImage(img, 0, 0, newImgForeL.Width - 1, newImgForeL.Height - 1)
            gBackL.DrawImage(bckImg, 0, 0, newBackImgL.Width - 1, newBackImgL.Height - 1)
            gForeL.Dispose()
            gBackL.Dispose()
            img.Dispose()
            bckImg.Dispose()
            SetLayerImages(newImgForeL, newBackImgL)
        Else
            lblSplit.ForeColor = Color.Black
            Dim scaleBackCoeff As Single = 0.5
            Dim bckImg As Bitmap = New Bitmap(_Fore)
            Dim newBackImg As Bitmap = New Bitmap(CInt(bckImg.Width * scaleBackCoeff), CInt(bckImg.Height * scaleBackCoeff))
            Dim gBack As Graphics = Graphics.FromImage(newBackImg)

            Dim scaleForeCoeff As Single = 1
            Dim img As Bitmap = New Bitmap(_Back)
            Dim newImgFore As Bitmap = New Bitmap(CInt(img.Width * scaleForeCoeff), CInt(img.Height * scaleForeCoeff))
            Dim gFore As Graphics = Graphics.FromImage(newImgFore)

            gBack.DrawImage(bckImg, 0, 0, newBackImg.Width - 1, newBackImg.Height - 1)
            gFore.DrawImage(img, 0, 0, newImgFore.Width - 1, newImgFore.Height - 1)
            gBack.Dispose()
            gFore.Dispose()
            bckImg.Dispose()
            img.Dispose()
            SetLayerImages(newBackImg, newImgFore)
        End If

        Invalidate()
    End Sub

    ''' <summary>
    ''' Installs a new front and back image, then disposes the images they replaced. Any of these
    ''' replaced images that is _Fore or _Back is kept, because those are the sources for every
    ''' later rescale.
    ''' </summary>
    Private Sub SetLayerImages(ByVal front As Image, ByVal back As Image)
        ' Previous pictures are generated copies, except the Fore and Back images themselves.
        Dim oldFront As Image = picFrontLayer.Image
        Dim oldBack As Image = picBackLayer.Image
        picFrontLayer.Image = front
        picBackLayer.Image = back
        ' Disposal happens only after both picture boxes hold their new images, so neither box is
        ' ever left showing a disposed image.
        For Each old As Image In New Image() {oldFront, oldBack}
            If old IsNot Nothing AndAlso old IsNot _Fore AndAlso old IsNot _Back Then old.Dispose()
        Next
    End Sub

End Class
