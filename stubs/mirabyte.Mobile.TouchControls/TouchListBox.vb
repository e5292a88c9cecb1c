' Stand-in for the touch-list library mirabyte.Mobile.TouchControls, written from the program's
' calls: a scrolling owner-drawn list of items with text, sub-text and icons, a modal message
' dialog, and the small helpers the program calls. Only the members the program uses exist.
Imports System.Collections.Generic
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Reflection

Namespace mirabyte.Mobile.TouchControls

    ''' <summary>A vertically scrolling list drawn item by item; drag or wheel to scroll, click to pick.</summary>
    Public Class TouchListBox
        Inherits Control

        Public Enum DrawModes
            Standerd
        End Enum

        Public Class TouchListItem
            Public Property Text As String
            Public Property SubText As String
            ''' <summary>Manifest resource name of an image in ResourceAssembly, drawn at the right.</summary>
            Public Property CategoryIcon As String
            Public Property ShowCategoryIcon As Boolean
            Public Property ResourceAssembly As Assembly
            Public Property ShowItemIcon As Boolean
            ''' <summary>Image drawn at the left.</summary>
            Public Property ItemIconAlpha As Image
        End Class

        ''' <summary>Raised on a click (press and release on one item, no drag) after SelectedIndex is set.</summary>
        Public Event ItemClick(ByVal sender As Object, ByVal SelectedIndex As Integer)

        Private Shared ReadOnly iconCache As New Dictionary(Of String, Image)

        Private ReadOnly itemList As New List(Of TouchListItem)
        Private selIndex As Integer = -1
        Private height1 As Integer = 40
        Private scrollY As Integer          ' pixels scrolled from the top
        Private pressed As Boolean
        Private dragging As Boolean
        Private downY As Integer
        Private downScroll As Integer
        Private downIndex As Integer = -1

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or
                     ControlStyles.Selectable, True)
            DoubleBuffered = True
        End Sub

        Public ReadOnly Property Items As List(Of TouchListItem)
            Get
                Return itemList
            End Get
        End Property

        ''' <summary>Index of the selected item, -1 for none. Setting it repaints.</summary>
        Public Property SelectedIndex As Integer
            Get
                Return selIndex
            End Get
            Set(ByVal value As Integer)
                selIndex = Math.Max(-1, value)
                Invalidate()
            End Set
        End Property

        Public Property ItemHeight As Integer
            Get
                Return height1
            End Get
            Set(ByVal value As Integer)
                height1 = Math.Max(1, value)
                SetScroll(scrollY, False)
                Invalidate()
            End Set
        End Property

        Public Property DrawMode As DrawModes = DrawModes.Standerd
        ''' <summary>When True a drag may pull the list past its ends; it springs back on release.</summary>
        Public Property FlipBack As Boolean = True
        Public Property HorizontalAlignment As StringAlignment = StringAlignment.Near
        Public Property VerticalAlignment As StringAlignment = StringAlignment.Center
        Public Property ItemBackgroundColor As Color = Color.White
        Public Property ItemBackgroundColor2 As Color = Color.WhiteSmoke
        Public Property ItemBackgroundColorSelected As Color = Color.SteelBlue
        Public Property ItemBackgroundImage As Bitmap
        Public Property ItemBackgroundImage2 As Bitmap
        Public Property ItemBackgroundImageSelected As Bitmap
        ''' <summary>Kept as set; nothing is checked.</summary>
        Public Property LicenseKey As String
        ''' <summary>Pixels the pointer must move while pressed before it counts as a drag.</summary>
        Public Property MoveThreshold As Integer = 10
        Public Property ShowCategoryIcons As Boolean = True
        Public Property ShowIcons As Boolean = True
        Public Property ShowSubText As Boolean = True
        Public Property SpaceBetweenCategoryIconAndText As Integer
        Public Property SpaceBetweenIconAndText As Integer
        Public Property SpaceLeft As Integer
        Public Property SpaceRight As Integer
        Public Property SubTextColor As Color = Color.Gray
        Public Property SubTextColorSelected As Color = Color.White
        Public Property SubTextFont As Font
        Public Property TextColor As Color = Color.Black
        Public Property TextColorSelected As Color = Color.White

        ''' <summary>Repaints a new list, shown from the top with no item selected.</summary>
        Public Sub UpdateList()
            UpdateList(False)
        End Sub

        ''' <summary>Repaints a new list, shown from the top with no item selected. No slide animation is drawn.</summary>
        Public Sub UpdateList(ByVal direction As SlideAnimator.SlideDirection)
            UpdateList(False)
        End Sub

        ''' <summary>Repaints; True keeps the scroll position and selection (same list edited in place), False shows a new list from the top with no item selected.</summary>
        Public Sub UpdateList(ByVal keepPosition As Boolean)
            If Not keepPosition Then selIndex = -1
            SetScroll(If(keepPosition, scrollY, 0), False)
            Invalidate()
        End Sub

        ''' <summary>Selects the item and raises ItemClick; the mouse handlers call it on a click.</summary>
        Protected Overridable Sub OnItemClick(ByVal index As Integer)
            SelectedIndex = index
            Update()
            RaiseEvent ItemClick(Me, index)
        End Sub

        ' ---- scrolling and mouse ----

        Private ReadOnly Property MaxScroll As Integer
            Get
                Return Math.Max(0, itemList.Count * height1 - ClientSize.Height)
            End Get
        End Property

        Private Sub SetScroll(ByVal value As Integer, ByVal allowOverscroll As Boolean)
            Dim over As Integer = If(allowOverscroll, height1 \ 2, 0)
            value = Math.Max(-over, Math.Min(MaxScroll + over, value))
            If value <> scrollY Then
                scrollY = value
                Invalidate()
            End If
        End Sub

        Private Function IndexAt(ByVal y As Integer) As Integer
            If y < 0 OrElse y >= ClientSize.Height Then Return -1
            Dim i As Integer = CInt(Math.Floor((y + scrollY) / height1))
            If i < 0 OrElse i >= itemList.Count Then Return -1
            Return i
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            pressed = True
            dragging = False
            downY = e.Y
            downScroll = scrollY
            downIndex = IndexAt(e.Y)
            If CanFocus Then Focus()
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If Not pressed Then Return
            Dim dy As Integer = e.Y - downY
            If Not dragging AndAlso Math.Abs(dy) > MoveThreshold Then dragging = True
            If dragging Then SetScroll(downScroll - dy, FlipBack)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If Not pressed Then Return
            pressed = False
            If dragging OrElse Math.Abs(e.Y - downY) > MoveThreshold Then
                dragging = False
                SetScroll(scrollY, False)
                Return
            End If
            Dim index As Integer = IndexAt(e.Y)
            If index >= 0 AndAlso index = downIndex Then OnItemClick(index)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            Dim notches As Integer = Math.Max(1, Math.Abs(e.Delta) \ 120)
            SetScroll(scrollY - Math.Sign(e.Delta) * notches * height1, False)
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            SetScroll(scrollY, False)
        End Sub

        ' ---- drawing ----

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            If itemList.Count = 0 Then Return
            Dim first As Integer = Math.Max(0, Math.Min(itemList.Count - 1, scrollY \ height1))
            For i As Integer = first To itemList.Count - 1
                Dim top As Integer = i * height1 - scrollY
                If top >= ClientSize.Height Then Exit For
                DrawItem(g, i, New Rectangle(0, top, ClientSize.Width, height1))
            Next
        End Sub

        Private Sub DrawItem(ByVal g As Graphics, ByVal index As Integer, ByVal bounds As Rectangle)
            Dim item As TouchListItem = itemList(index)
            Dim selected As Boolean = (index = selIndex)
            Dim back As Color = If(selected, ItemBackgroundColorSelected, If(index Mod 2 = 0, ItemBackgroundColor, ItemBackgroundColor2))
            Dim backImage As Image = If(selected, ItemBackgroundImageSelected, If(index Mod 2 = 0, ItemBackgroundImage, ItemBackgroundImage2))
            Using b As New SolidBrush(back)
                g.FillRectangle(b, bounds)
            End Using
            If backImage IsNot Nothing Then
                Using attributes As New Imaging.ImageAttributes()
                    attributes.SetWrapMode(WrapMode.TileFlipXY)     ' no faded edges when stretched
                    g.DrawImage(backImage, bounds, 0, 0, backImage.Width, backImage.Height, GraphicsUnit.Pixel, attributes)
                End Using
            End If

            Dim left As Integer = bounds.Left + SpaceLeft
            Dim right As Integer = bounds.Right - SpaceRight
            Dim box As Integer = Math.Max(1, bounds.Height - 8)

            If ShowIcons AndAlso item.ShowItemIcon AndAlso item.ItemIconAlpha IsNot Nothing Then
                Dim r As Rectangle = FitImage(item.ItemIconAlpha, left, bounds, box)
                g.DrawImage(item.ItemIconAlpha, r)
                left = r.Right + SpaceBetweenIconAndText
            End If

            If ShowCategoryIcons AndAlso item.ShowCategoryIcon AndAlso Not String.IsNullOrEmpty(item.CategoryIcon) Then
                Dim icon As Image = LoadResourceImage(item.ResourceAssembly, item.CategoryIcon)
                If icon IsNot Nothing Then
                    Dim r As Rectangle = FitImage(icon, 0, bounds, box)
                    r.X = right - r.Width
                    g.DrawImage(icon, r)
                    right = r.Left - SpaceBetweenCategoryIconAndText
                End If
            End If

            If right <= left Then Return
            Dim textFont As Font = Font
            Dim subFont As Font = If(SubTextFont, Font)
            Dim showSub As Boolean = ShowSubText AndAlso Not String.IsNullOrEmpty(item.SubText)
            Dim textHeight As Integer = textFont.Height
            Dim blockHeight As Integer = textHeight + If(showSub, subFont.Height, 0)
            Dim y As Integer
            Select Case VerticalAlignment
                Case StringAlignment.Near : y = bounds.Top + 4
                Case StringAlignment.Far : y = bounds.Bottom - 4 - blockHeight
                Case Else : y = bounds.Top + (bounds.Height - blockHeight) \ 2
            End Select

            Using format As New StringFormat(StringFormatFlags.NoWrap)
                format.Alignment = HorizontalAlignment
                format.LineAlignment = StringAlignment.Near
                format.Trimming = StringTrimming.EllipsisCharacter
                Using b As New SolidBrush(If(selected, TextColorSelected, TextColor))
                    g.DrawString(If(item.Text, ""), textFont, b, New RectangleF(left, y, right - left, textHeight), format)
                End Using
                If showSub Then
                    Using b As New SolidBrush(If(selected, SubTextColorSelected, SubTextColor))
                        g.DrawString(item.SubText, subFont, b, New RectangleF(left, y + textHeight, right - left, subFont.Height), format)
                    End Using
                End If
            End Using
        End Sub

        ' The image's own size, shrunk to fit a box-sized square if larger, centred on the item vertically.
        Private Shared Function FitImage(ByVal img As Image, ByVal x As Integer, ByVal bounds As Rectangle, ByVal box As Integer) As Rectangle
            Dim scale As Double = Math.Min(1.0, Math.Min(box / img.Width, box / img.Height))
            Dim w As Integer = Math.Max(1, CInt(img.Width * scale))
            Dim h As Integer = Math.Max(1, CInt(img.Height * scale))
            Return New Rectangle(x, bounds.Top + (bounds.Height - h) \ 2, w, h)
        End Function

        ' Decodes a manifest resource as an image, cached per assembly and name; Nothing when missing.
        ' A name without its file extension also finds the resource with a common image extension.
        Private Shared Function LoadResourceImage(ByVal asm As Assembly, ByVal name As String) As Image
            If asm Is Nothing Then asm = Assembly.GetEntryAssembly()
            If asm Is Nothing Then Return Nothing
            Dim key As String = asm.FullName & "|" & name
            SyncLock iconCache
                Dim cached As Image = Nothing
                If iconCache.TryGetValue(key, cached) Then Return cached
                Dim img As Image = Nothing
                For Each suffix As String In New String() {"", ".png", ".gif", ".bmp", ".jpg", ".ico"}
                    Dim s As Stream = asm.GetManifestResourceStream(name & suffix)
                    If s Is Nothing Then Continue For
                    Using s
                        Try
                            img = ImageFromStream(s)
                        Catch ex As ArgumentException
                            img = Nothing
                        End Try
                    End Using
                    If img IsNot Nothing Then Exit For
                Next
                iconCache(key) = img
                Return img
            End SyncLock
        End Function

        Friend Shared Function ImageFromStream(ByVal s As Stream) As Image
            Using decoded As Image = Image.FromStream(s)
                Return New Bitmap(decoded)
            End Using
        End Function
    End Class

    Public Class SlideAnimator
        Public Enum SlideDirection
            None
            Left
            Right
            Up
            Down
        End Enum
    End Class

    Public Class AlphaImageClass
        ''' <summary>Decodes image-file bytes (PNG, JPEG, BMP, GIF); Nothing for no bytes.</summary>
        Public Shared Function GetAlphaImageFromBytes(ByVal bytes As Byte()) As Image
            If bytes Is Nothing OrElse bytes.Length = 0 Then Return Nothing
            Using s As New MemoryStream(bytes)
                Return TouchListBox.ImageFromStream(s)
            End Using
        End Function
    End Class

End Namespace

Namespace mirabyte.Mobile.TouchControls.Dialogs

    ''' <summary>A modal message box with a title, a multi-line text and one or two buttons.</summary>
    Public Class GlassDialog
        Public Shared Property Font As Font
        ''' <summary>Text colour.</summary>
        Public Shared Property Color As Color = Drawing.Color.White

        Private Shared plain As Boolean

        ''' <summary>Draws later dialogs plainly (solid background, no gradient).</summary>
        Public Shared Sub RemoveSkin()
            plain = True
        End Sub

        ''' <summary>Shows the dialog: button1 answers OK, button2 Cancel; an empty button text shows no button.</summary>
        Public Shared Function ShowDialog(ByVal title As String, ByVal text As String, ByVal button1 As String, ByVal button2 As String) As DialogResult
            If String.IsNullOrEmpty(button1) AndAlso String.IsNullOrEmpty(button2) Then button1 = "OK"
            Dim textFont As Font = If(GlassDialog.Font, SystemFonts.MessageBoxFont)
            Dim foreColor As Color = GlassDialog.Color
            Dim backColor As Color = If(foreColor.GetBrightness() > 0.5F, Drawing.Color.FromArgb(40, 40, 48), Drawing.Color.WhiteSmoke)
            Dim body As String = If(text, "").Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Replace(vbLf, vbCrLf)
            Const margin As Integer = 12
            Const width As Integer = 300

            Using titleFont As New Font(textFont, FontStyle.Bold), form As New Form()
                form.Name = "GlassDialog"
                form.Text = If(title, "")
                form.FormBorderStyle = FormBorderStyle.FixedDialog
                form.MaximizeBox = False
                form.MinimizeBox = False
                form.ShowInTaskbar = False
                form.BackColor = backColor
                form.ForeColor = foreColor
                form.Font = textFont
                If Not plain Then
                    AddHandler form.Paint, Sub(sender As Object, e As PaintEventArgs)
                                               Dim r As Rectangle = form.ClientRectangle
                                               If r.Width <= 0 OrElse r.Height <= 0 Then Return
                                               Using b As New LinearGradientBrush(r, ControlPaint.Light(backColor, 0.6F), backColor, LinearGradientMode.Vertical)
                                                   e.Graphics.FillRectangle(b, r)
                                               End Using
                                           End Sub
                End If

                Dim y As Integer = margin
                Dim textWidth As Integer = width - 2 * margin
                Dim titleLabel As New Label()
                titleLabel.Name = "title"
                titleLabel.Text = form.Text
                titleLabel.Font = titleFont
                titleLabel.BackColor = Drawing.Color.Transparent
                titleLabel.ForeColor = foreColor
                titleLabel.SetBounds(margin, y, textWidth, TextRenderer.MeasureText(titleLabel.Text & " ", titleFont, New Size(textWidth, 0), TextFormatFlags.WordBreak).Height)
                form.Controls.Add(titleLabel)
                y = titleLabel.Bottom + 8

                Dim textLabel As New Label()
                textLabel.Name = "text"
                textLabel.Text = body
                textLabel.BackColor = Drawing.Color.Transparent
                textLabel.ForeColor = foreColor
                textLabel.SetBounds(margin, y, textWidth, TextRenderer.MeasureText(body & " ", textFont, New Size(textWidth, 0), TextFormatFlags.WordBreak).Height + 4)
                form.Controls.Add(textLabel)
                y = textLabel.Bottom + margin

                Dim buttons As New List(Of Button)
                If Not String.IsNullOrEmpty(button1) Then buttons.Add(MakeButton("button1", button1, DialogResult.OK, textFont))
                If Not String.IsNullOrEmpty(button2) Then buttons.Add(MakeButton("button2", button2, DialogResult.Cancel, textFont))
                Dim x As Integer = width - margin
                For i As Integer = buttons.Count - 1 To 0 Step -1
                    x -= buttons(i).Width
                    buttons(i).Location = New Point(x, y)
                    x -= 8
                    form.Controls.Add(buttons(i))
                Next
                form.AcceptButton = buttons(0)
                form.CancelButton = buttons(buttons.Count - 1)
                form.ClientSize = New Size(width, y + buttons(0).Height + margin)

                Dim owner As Form = Form.ActiveForm
                If owner IsNot Nothing AndAlso owner.Visible Then
                    form.StartPosition = FormStartPosition.CenterParent
                    Return form.ShowDialog(owner)
                End If
                form.StartPosition = FormStartPosition.CenterScreen
                Return form.ShowDialog()
            End Using
        End Function

        Private Shared Function MakeButton(ByVal name As String, ByVal caption As String, ByVal result As DialogResult, ByVal font As Font) As Button
            Dim b As New Button()
            b.Name = name
            b.Text = caption
            b.Font = font
            b.DialogResult = result
            b.BackColor = SystemColors.Control
            b.ForeColor = SystemColors.ControlText
            b.UseVisualStyleBackColor = True
            b.Size = New Size(Math.Max(75, TextRenderer.MeasureText(caption, font).Width + 20), Math.Max(26, font.Height + 12))
            Return b
        End Function
    End Class

End Namespace
