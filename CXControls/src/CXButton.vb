''' <summary>
''' Picture button; the Designer part makes it a Control. Each paint draws the whole face into a
''' fresh bitmap, then copies it to the screen in one step.
''' </summary>
Public Class CXButton
#Region "decleations"
    Private apimage As Bitmap
    Private bimage As Bitmap
    Private pimage As Bitmap
    ''' <summary>
    ''' True puts appimage at the left with the text after it; False centres the text and never
    ''' draws appimage.
    ''' </summary>
    Private tleft As Boolean = True

#End Region
#Region "renderingoptions"
    Public Property appimage As Bitmap
        Get
            Return apimage
        End Get
        Set(ByVal Value As Bitmap)
            apimage = Value
        End Set
    End Property

    Public Property backimage As Bitmap
        Get
            Return bimage
        End Get
        Set(ByVal Value As Bitmap)
            bimage = Value
        End Set
    End Property

    Public Property pressedimage As Bitmap
        Get
            Return pimage
        End Get
        Set(ByVal Value As Bitmap)
            pimage = Value
        End Set
    End Property

    Public Property textleft As Boolean
        Get
            Return tleft
        End Get
        Set(ByVal Value As Boolean)
            tleft = Value
        End Set
    End Property
#End Region

#Region "finishing touches"
    ''' <summary>
    ''' With backimage set, the base fill is skipped because the raised face stretches that image
    ''' over the whole control.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        If backimage Is Nothing Then
            MyBase.OnPaintBackground(e)
            'wow! if there is no image, call base function and fill background
        Else
            'image isnt nothing, use it for other purposes!
        End If
    End Sub


    'set up of double buffering to reduce flicker
    Dim buffer As Bitmap
    Dim bpushed As Boolean = False

    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        ' Call the OnPaint method of the base class.
        MyBase.OnPaint(pe)

        'bitmap the size of the control
        buffer = New Bitmap(Me.Width, Me.Height)

        'graphics object of offscreenbuffer
        Dim offscreendc As Graphics = Graphics.FromImage(buffer)

        ' Without a pressed image the button is drawn raised while pressed.
        If bpushed = True And Not pressedimage Is Nothing Then
            'draws button as pressed.

            If pressedimage Is Nothing Then

            Else
                ' The whole pressedimage is stretched to the control size, whatever its own size.
                offscreendc.DrawImage(pressedimage, New Rectangle(0, 0, Me.Width, Me.Height), _
                                      New Rectangle(0, 0, pressedimage.Width, pressedimage.Height), _
                                      GraphicsUnit.Pixel)
            End If
        Else
            'draws button as raised.

            If backimage Is Nothing Then
                'no image given
            Else
                offscreendc.DrawImage(backimage, New Rectangle(0, 0, Me.Width, Me.Height), _
                                      New Rectangle(0, 0, backimage.Width, backimage.Height), _
                                      GraphicsUnit.Pixel)
            End If
        End If

        'draw black border
        offscreendc.DrawRectangle(Pens.Black, 0, 0, Me.Width - 1, Me.Height - 1)

        ' The text is laid out from this size; for example, Height 40 and text height 14 give y =
        ' 13.
        Dim titletextsize As SizeF = pe.Graphics.MeasureString(Text, Me.Font)
        Dim textbrush As New SolidBrush(Me.ForeColor)

        'draws image if textleft
        If tleft = True Then
            'if absolutely no annoying image given
            If appimage Is Nothing Then

            Else
                ' Pure white pixels of appimage are drawn transparent. The icon is a square of
                ' side Height / 2 at x 8, centred vertically: Height 40 gives 20 by 20 at (8, 10).
                Dim imageattrs As New System.Drawing.Imaging.ImageAttributes
                imageattrs.SetColorKey(Color.White, Color.White)
                'draw  app image
                offscreendc.DrawImage(appimage, New Rectangle(8, Me.Height / 4, Me.Height / 2, Me.Height / 2), 0, 0, appimage.Width, appimage.Height, GraphicsUnit.Pixel, imageattrs)
                imageattrs.Dispose()
            End If
            ' The text starts 4 pixels right of the icon's edge (8 + Height / 2 + 4), even when no
            ' appimage is drawn.
            offscreendc.DrawString(Me.Text, Me.Font, _
                                   textbrush, 12 + Me.Height / 2, (Me.Height - titletextsize.Height) / 2)
        End If
        'draw text centered if textleft false
        If tleft = False Then
            offscreendc.DrawString(Me.Text, Me.Font, _
                                         textbrush, (Me.Width - titletextsize.Width) / 2, (Me.Height - titletextsize.Height) / 2)
        End If
        'draw our buffer to the screen   
        pe.Graphics.DrawImage(buffer, 0, 0)
        'Dispose of the buffer and graphic objects
        buffer.Dispose()
        offscreendc.Dispose()
        textbrush.Dispose()
    End Sub

    ''' <summary>
    ''' Any mouse button gives the pressed look until the next mouse up.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        bpushed = True
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        bpushed = False
        Invalidate()
    End Sub
#End Region

End Class
