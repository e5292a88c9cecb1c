Namespace OpenFileDialogCX
    ''' <summary>
    ''' Picks the folder that downloaded CABS are saved to and scanned from; FileName is that
    ''' folder after OK.
    ''' </summary>
    Public Class OpenFileDialogCX
        Public FileName As String = ""

        Private Sub OpenFileDialogCX_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            TextBoxFolder.Text = storecabs
        End Sub

        Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
            FileName = TextBoxFolder.Text
            Me.DialogResult = DialogResult.OK
        End Sub
    End Class
End Namespace
