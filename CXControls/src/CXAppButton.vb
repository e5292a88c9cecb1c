''' <summary>
''' Tile with appimage in a left column. To its right, the title sits above a band holding the
''' rating image and downloads text.
''' </summary>
Public Class CXAppButton
    Inherits System.Windows.Forms.Control
#Region "decleations"
    Private ttext As String
    Private bimage As Bitmap
    Private pimage As Bitmap
    Private apimage As Bitmap
    Private tfont As Font = New Font("Tahoma", 9, FontStyle.Regular)
    Private rimage As Bitmap
    Private dtext As String
    Private dfont As Font = New Font("Tahoma", 7, FontStyle.Regular)
#End Region

#Region "renderingoptions"

    Public Property titletext As String
        Get
            Return ttext
        End Get
        Set(ByVal Value As String)
            ttext = Value
        End Set
    End Property

    Public Property backimage As Bitmap
        Get
            Return bimage
        End Get
        Set(ByVal value As Bitmap)
            bimage = value
        End Set
    End Property

    Public Property pressedimage As Bitmap
        Get
            Return pimage
        End Get
        Set(ByVal value As Bitmap)
            pimage = value
        End Set
    End Property

    Public Property appimage As Bitmap
        Get
            Return apimage
        End Get
        Set(ByVal Value As Bitmap)
            apimage = Value
        End Set
    End Property

    Public Property titletextfont As Font
        Get
            Return tfont
        End Get
        Set(ByVal Value As Font)
            tfont = Value
        End Set
    End Property

    Public Property ratingimage As Bitmap
        Get
            Return rimage
        End Get
        Set(ByVal Value As Bitmap)
            rimage = Value
        End Set
    End Property

    Public Property downloadstext() As String
        Get
            Return dtext
        End Get
        Set(ByVal Value As String)
            dtext = Value
        End Set
    End Property

    Public Property downloadstextfont As Font
        Get
            Return dfont
        End Get
        Set(ByVal Value As Font)
            dfont = Value
        End Set
    End Property
#End Region

#Region "finishing touches"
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
    'default isbutton pushed to flase
    Dim bpushed As Boolean = False

    ''' <summary>
    ''' Layout for Height 60 and title height 15: appimage is 32 by 48 at (6, 6), the text column
    ''' starts at x = 10 + 52 / 3 * 2, about 44.7, and the title y is 45 / 4 = 11.25.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        ' Call the OnPaint method of the base class.
        MyBase.OnPaint(pe)

        'bitmap the size of the control
        buffer = New Bitmap(Me.Width, Me.Height)

        'graphics object of offscreenbuffer
        Dim offscreendc As Graphics = Graphics.FromImage(buffer)

        'if button is not pushed draw it up; without a pressed image it is drawn up while pushed
        If bpushed = True And Not pressedimage Is Nothing Then

        Else
            If backimage Is Nothing Then
                'no image given
            Else
                offscreendc.DrawImage(backimage, New Rectangle(0, 0, Me.Width, Me.Height), _
                                      New Rectangle(0, 0, backimage.Width, backimage.Height), _
                                      GraphicsUnit.Pixel)
            End If
        End If

        ' Only one of the raised and pressed faces is drawn, chosen by bpushed and whether a
        ' pressed image is set; the border and content go on top of either.
        If bpushed = True Then
            If pressedimage Is Nothing Then

            Else
                offscreendc.DrawImage(pressedimage, New Rectangle(0, 0, Me.Width, Me.Height), _
                                      New Rectangle(0, 0, pressedimage.Width, pressedimage.Height), _
                                      GraphicsUnit.Pixel)
            End If
        End If
       
        'draw black border
        offscreendc.DrawRectangle(Pens.Black, 0, 0, Me.Width - 1, Me.Height - 1)

        'if absolutely no annoying image given
        If appimage Is Nothing Then

        Else
            'draw  app image
            Dim imageattrs As New System.Drawing.Imaging.ImageAttributes
            imageattrs.SetColorKey(Color.White, Color.White)
            ' The width is two thirds of the height, so the icon keeps a 2:3 shape. White pixels
            ' become transparent.
            offscreendc.DrawImage(appimage, New Rectangle(6, 6, (Me.Height - 12) / 3 * 2, Me.Height - 12), _
                                  0, 0, appimage.Width, appimage.Height, GraphicsUnit.Pixel, imageattrs)
            imageattrs.Dispose()

        End If

        Dim titletextsize As SizeF = pe.Graphics.MeasureString(titletext, titletextfont)
        Dim textbrush As New SolidBrush(Me.ForeColor)
        ' The column x uses Height - 8 while the icon uses Height - 12, leaving about 6.7 pixels
        ' between them for Height 60.
        offscreendc.DrawString(titletext, titletextfont, _
                               textbrush, 10 + (Me.Height - 8) / 3 * 2, (Me.Height - titletextsize.Height) / 4)

        'draw rating image
        If ratingimage Is Nothing Then

        Else
            Dim imageattrsr As New System.Drawing.Imaging.ImageAttributes
            imageattrsr.SetColorKey(Color.White, Color.White)

            ' lx and ly match dx and dy below, so the rating image and downloads text share one
            ' band starting under the title.
            Dim lx As Integer = 10 + (Me.Height - 8) / 3 * 2
            Dim ly As Integer = (Me.Height - titletextsize.Height) / 4 + titletextsize.Height

            ' The rating image keeps its own size and is centred in the band: ly 26, Height 60 and
            ' image height 12 give y = 26 + 11 = 37.
            offscreendc.DrawImage(ratingimage, New Rectangle(lx, ly + (Me.Height - ly - ratingimage.Height) / 2, _
                                                             ratingimage.Width, ratingimage.Height), _
                                  0, 0, ratingimage.Width, ratingimage.Height, GraphicsUnit.Pixel, imageattrsr)
            imageattrsr.Dispose()
        End If

        Dim dx As Integer = 10 + (Me.Height - 8) / 3 * 2
        Dim dy As Integer = (Me.Height - titletextsize.Height) / 4 + titletextsize.Height
        ' The downloads text is centred vertically in the same band as the rating image.
        Dim downloadstextsize As SizeF = pe.Graphics.MeasureString(downloadstext, downloadstextfont)

        If ratingimage Is Nothing Then
            offscreendc.DrawString(downloadstext, downloadstextfont, _
                                   textbrush, dx + 10 + 0, dy + (Me.Height - dy - downloadstextsize.Height) / 2)
            'no rating image, draw download text below the title text
        Else
            ' Placed 10 pixels after the rating image's right edge.
            offscreendc.DrawString(downloadstext, downloadstextfont, _
                                   textbrush, dx + 10 + ratingimage.Width, dy + (Me.Height - dy - downloadstextsize.Height) / 2)
            'draw the download text neatly next to the ratingimage

        End If


        'draw our buffer to the screen
        pe.Graphics.DrawImage(buffer, 0, 0)
        'Dispose of the buffer and graphic objects
        buffer.Dispose()
        offscreendc.Dispose()
        textbrush.Dispose()
    End Sub


    ''' <summary>
    ''' Repaints only when the state changes, so repeated mouse downs cause no extra redraw.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        If bpushed = True Then
            'button already pushed
            'do nothing
        Else
            bpushed = True
            Invalidate()
        End If
    End Sub


    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        If bpushed = True Then
            'button is pushed
            'since its pushed, go back up
            bpushed = False
            Invalidate()
        Else
            'button is already up
            'do nothing.
        End If
    End Sub
#End Region

End Class
