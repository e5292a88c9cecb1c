' Stand-in for mirabyte.Mobile.TouchControls.TouchListBox, written from the program's calls:
' a scrolling owner-drawn list of items with text, sub-text and icons.
Namespace mirabyte.Mobile.TouchControls

    Public Class TouchListBox
        Inherits Control

        Public Enum DrawModes
            Standerd
        End Enum

        Public Class TouchListItem
            Public Property Text As String
            Public Property SubText As String
            Public Property CategoryIcon As String
            Public Property ShowCategoryIcon As Boolean
            Public Property ResourceAssembly As Reflection.Assembly
            Public Property ShowItemIcon As Boolean
            Public Property ItemIconAlpha As Image
        End Class

        Public Event ItemClick(ByVal sender As Object, ByVal SelectedIndex As Integer)

        Public ReadOnly Property Items As New List(Of TouchListItem)
        Public Property SelectedIndex As Integer = -1
        Public Property DrawMode As DrawModes
        Public Property FlipBack As Boolean
        Public Property HorizontalAlignment As StringAlignment
        Public Property VerticalAlignment As StringAlignment
        Public Property ItemBackgroundColor As Color
        Public Property ItemBackgroundColor2 As Color
        Public Property ItemBackgroundColorSelected As Color
        Public Property ItemBackgroundImage As Bitmap
        Public Property ItemBackgroundImage2 As Bitmap
        Public Property ItemBackgroundImageSelected As Bitmap
        Public Property ItemHeight As Integer = 40
        Public Property LicenseKey As String
        Public Property MoveThreshold As Integer
        Public Property ShowCategoryIcons As Boolean
        Public Property ShowIcons As Boolean
        Public Property ShowSubText As Boolean
        Public Property SpaceBetweenCategoryIconAndText As Integer
        Public Property SpaceBetweenIconAndText As Integer
        Public Property SpaceLeft As Integer
        Public Property SpaceRight As Integer
        Public Property SubTextColor As Color
        Public Property SubTextColorSelected As Color
        Public Property SubTextFont As Font
        Public Property TextColor As Color
        Public Property TextColorSelected As Color

        Public Sub UpdateList()
            Invalidate()
        End Sub

        Public Sub UpdateList(ByVal direction As SlideAnimator.SlideDirection)
            Invalidate()
        End Sub

        Public Sub UpdateList(ByVal resetScroll As Boolean)
            Invalidate()
        End Sub

        Protected Sub OnItemClick(ByVal index As Integer)
            RaiseEvent ItemClick(Me, index)
        End Sub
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
        Public Shared Function GetAlphaImageFromBytes(ByVal bytes As Byte()) As Image
            Return Image.FromStream(New IO.MemoryStream(bytes))
        End Function
    End Class

End Namespace

Namespace mirabyte.Mobile.TouchControls.Dialogs

    Public Class GlassDialog
        Public Shared Property Font As Font
        Public Shared Property Color As Color

        Public Shared Sub RemoveSkin()
        End Sub

        Public Shared Function ShowDialog(ByVal title As String, ByVal text As String, ByVal button1 As String, ByVal button2 As String) As DialogResult
            Return DialogResult.Cancel
        End Function
    End Class

End Namespace
