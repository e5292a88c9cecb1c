Public Class CXProgressBar
#Region "decleations"
    Private _fillimage As Bitmap
    ''' <summary>
    ''' Read as a percentage of the control width; setting it does not repaint by itself.
    ''' </summary>
    Private _FillValue As Integer = 0
#End Region

#Region "propertys"
    Public Property fillimage As Bitmap
        Get
            Return _fillimage
        End Get
        Set(ByVal value As Bitmap)
            _fillimage = value
        End Set

    End Property

    Public Property FillValue As Integer
        Get
            Return _FillValue
        End Get
        Set(ByVal value As Integer)
            _FillValue = value
        End Set
    End Property
#End Region

#Region "finishing touches"
    ''' <summary>
    ''' With fillimage set, the base fill is skipped; OnPaint covers the whole area with white
    ''' first.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        If fillimage Is Nothing Then
            MyBase.OnPaintBackground(e)
            'wow! if there is no image, call base function and fill background
        Else
            'image isnt nothing, use it for other purposes!
        End If
    End Sub


    'set up of double buffering to reduce flicker
    Dim buffer As Bitmap

    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        ' Call the OnPaint method of the base class.
        MyBase.OnPaint(pe)

        'bitmap the size of the control
        buffer = New Bitmap(Me.Width, Me.Height)

        'graphics object of offscreenbuffer
        Dim offscreendc As Graphics = Graphics.FromImage(buffer)

        ' The buffer is filled white so the part of the bar not covered by the fill shows white.
        offscreendc.FillRectangle(Brushes.White, 0, 0, Me.Width, Me.Height)

        'draw border
        offscreendc.DrawRectangle(Pens.Black, 0, 0, Me.Width - 1, Me.Height - 1)

       
        'draw fill image
        If fillimage Is Nothing Then
        Else
            ' Width 200 and FillValue 50 give 100, then 98 after the 2-pixel offset, drawn from x
            ' = 1.
            Dim fillwidth As Integer = Me.Width / 100 * FillValue
            fillwidth = fillwidth - 2
            offscreendc.DrawImage(fillimage, New Rectangle(1, 1, fillwidth, Me.Height - 2), _
                                  New Rectangle(0, 0, fillimage.Width, fillimage.Height), GraphicsUnit.Pixel)
        End If

        'draw text
        Dim titletextsize As SizeF = pe.Graphics.MeasureString(Text, Font)
        ' Drawn after the fill so the text stays on top of it, centred on the whole control.
        Dim textbrush As New SolidBrush(ForeColor)
        offscreendc.DrawString(Text, Font, _
                               textbrush, (Me.Width - titletextsize.Width) / 2, (Me.Height - titletextsize.Height) / 2)

        'draw buffer to screen
        pe.Graphics.DrawImage(buffer, 0, 0)

        buffer.Dispose()
        offscreendc.Dispose()
        textbrush.Dispose()
    End Sub
#End Region

End Class
