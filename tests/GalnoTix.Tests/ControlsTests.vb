Imports System.Reflection

''' <summary>
''' The control library's picture button.
''' </summary>
Public Class ControlsTests
    ''' <summary>
    ''' Each test instance calls Start; once the harness is up, this only restarts Sub Main if its
    ''' earlier run ended.
    ''' </summary>
    Public Sub New()
        Harness.Start()
    End Sub

    <Fact>
    Public Sub PressedButtonWithoutPressedImageShowsItsBackImage()
        Run(Sub()
                Using button As New CXControls.CXButton With {.Size = New Size(40, 20)}, back As New Bitmap(4, 4), face As New Bitmap(40, 20)
                    Using paint As Graphics = Graphics.FromImage(back)
                        paint.Clear(Color.Red)
                    End Using
                    button.backimage = back
                    ' OnMouseDown is protected on Control, so reflection raises a left press at
                    ' (5,5) without real input; no pressed image is ever set.
                    GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(button, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                    button.DrawToBitmap(face, New Rectangle(0, 0, 40, 20))
                    ' (20,10) is the centre of the 40x20 face.
                    Assert.Equal(Color.Red.ToArgb(), face.GetPixel(20, 10).ToArgb())
                End Using
            End Sub)
    End Sub
End Class
