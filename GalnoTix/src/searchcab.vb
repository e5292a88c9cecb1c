''' <summary>
''' The search box: OK sets searchpressed and closes; the caller reads TextBox1.
''' </summary>
Public Class searchcab
    Public searchpressed As Boolean = False

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        searchpressed = True
        Me.Close()
    End Sub
End Class
