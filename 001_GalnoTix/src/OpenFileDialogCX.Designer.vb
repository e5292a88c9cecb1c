Namespace OpenFileDialogCX
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class OpenFileDialogCX
        Inherits System.Windows.Forms.Form

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            MyBase.Dispose(disposing)
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.TextBoxFolder = New System.Windows.Forms.TextBox
            Me.ButtonOK = New System.Windows.Forms.Button
            Me.ButtonCancel = New System.Windows.Forms.Button
            Me.SuspendLayout()
            '
            'TextBoxFolder
            '
            Me.TextBoxFolder.Location = New System.Drawing.Point(8, 10)
            Me.TextBoxFolder.Name = "TextBoxFolder"
            Me.TextBoxFolder.Size = New System.Drawing.Size(224, 21)
            '
            'ButtonOK
            '
            Me.ButtonOK.Location = New System.Drawing.Point(8, 40)
            Me.ButtonOK.Name = "ButtonOK"
            Me.ButtonOK.Size = New System.Drawing.Size(108, 24)
            Me.ButtonOK.Text = "OK"
            '
            'ButtonCancel
            '
            Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.ButtonCancel.Location = New System.Drawing.Point(124, 40)
            Me.ButtonCancel.Name = "ButtonCancel"
            Me.ButtonCancel.Size = New System.Drawing.Size(108, 24)
            Me.ButtonCancel.Text = "Cancel"
            '
            'OpenFileDialogCX
            '
            Me.AcceptButton = Me.ButtonOK
            Me.CancelButton = Me.ButtonCancel
            Me.ClientSize = New System.Drawing.Size(240, 72)
            Me.Controls.Add(Me.TextBoxFolder)
            Me.Controls.Add(Me.ButtonOK)
            Me.Controls.Add(Me.ButtonCancel)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.Name = "OpenFileDialogCX"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "CAB folder"
            Me.ResumeLayout(False)

        End Sub
        Friend WithEvents TextBoxFolder As System.Windows.Forms.TextBox
        Friend WithEvents ButtonOK As System.Windows.Forms.Button
        Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    End Class
End Namespace
