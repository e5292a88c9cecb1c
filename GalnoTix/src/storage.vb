''' <summary>
''' Holds a menu command that hides this form and returns to UIForm, restarting its timer.
''' </summary>
Public Class storage

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        UIEngine.UIsetupscreen()
        UIForm.Show()
        UIForm.BringToFront()
        Me.Hide()
        UIForm.TimerScreen.Enabled = True

    End Sub

End Class
