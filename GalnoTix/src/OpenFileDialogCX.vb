Namespace OpenFileDialogCX
    ''' <summary>
    ''' Picks the folder that downloaded CABS are saved to and scanned from, typed into the search
    ''' box; FileName is that folder after OK.
    ''' </summary>
    Public Class OpenFileDialogCX
        Public FileName As String = ""

        Public Function ShowDialog() As DialogResult
            Using box As New searchcab
                box.Text = "CAB folder"
                box.ButtonOK.Text = "OK"
                box.TextBox1.Text = storecabs
                box.ShowDialog()
                If Not box.searchpressed Then Return DialogResult.Cancel
                FileName = box.TextBox1.Text
                Return DialogResult.OK
            End Using
        End Function
    End Class
End Namespace
