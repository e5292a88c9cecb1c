''' <summary>
''' The terms of use, opened from the login form.
''' </summary>
Public Class license
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Hide()
    End Sub
End Class
