<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class license
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.TextBoxTerms = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "Close"
        '
        'TextBoxTerms
        '
        Me.TextBoxTerms.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxTerms.Multiline = True
        Me.TextBoxTerms.Name = "TextBoxTerms"
        Me.TextBoxTerms.ReadOnly = True
        Me.TextBoxTerms.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxTerms.Text = "Terms and conditions" & vbCrLf & vbCrLf & _
            "GalnoTix lists software by other authors. Each application is used under its own licence and at your own risk." & vbCrLf & vbCrLf & _
            "Your username, e-mail, country, age and gender are kept on the GalnoTix server for your account, the forum and the comments." & vbCrLf & vbCrLf & _
            "Posts, comments and reports must not be abusive; they may be removed and the account closed."
        '
        'license
        '
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.TextBoxTerms)
        Me.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Menu = Me.mainMenu1
        Me.Name = "license"
        Me.Text = "Terms and conditions"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents TextBoxTerms As System.Windows.Forms.TextBox
End Class
