<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ViewPosts
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ViewPosts))
        Me.CxButtonControl4 = New CXControls.CXButton
        Me.CxButtonControl3 = New CXControls.CXButton
        Me.CxButtonControl2 = New CXControls.CXButton
        Me.CxButtonControl1 = New CXControls.CXButton
        Me.TimerScreen = New System.Windows.Forms.Timer
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.SuspendLayout()
        '
        'CxButtonControl4
        '
        Me.CxButtonControl4.appimage = Nothing
        Me.CxButtonControl4.BackColor = System.Drawing.Color.Gray
        Me.CxButtonControl4.backimage = CType(resources.GetObject("CxButtonControl4.backimage"), System.Drawing.Bitmap)
        Me.CxButtonControl4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonControl4.ForeColor = System.Drawing.Color.White
        Me.CxButtonControl4.Location = New System.Drawing.Point(181, 227)
        Me.CxButtonControl4.Name = "CxButtonControl4"
        Me.CxButtonControl4.pressedimage = CType(resources.GetObject("CxButtonControl4.pressedimage"), System.Drawing.Bitmap)
        Me.CxButtonControl4.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonControl4.TabIndex = 42
        Me.CxButtonControl4.textleft = False
        '
        'CxButtonControl3
        '
        Me.CxButtonControl3.appimage = Nothing
        Me.CxButtonControl3.BackColor = System.Drawing.Color.Gray
        Me.CxButtonControl3.backimage = CType(resources.GetObject("CxButtonControl3.backimage"), System.Drawing.Bitmap)
        Me.CxButtonControl3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonControl3.ForeColor = System.Drawing.Color.White
        Me.CxButtonControl3.Location = New System.Drawing.Point(124, 227)
        Me.CxButtonControl3.Name = "CxButtonControl3"
        Me.CxButtonControl3.pressedimage = CType(resources.GetObject("CxButtonControl3.pressedimage"), System.Drawing.Bitmap)
        Me.CxButtonControl3.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonControl3.TabIndex = 41
        Me.CxButtonControl3.textleft = False
        '
        'CxButtonControl2
        '
        Me.CxButtonControl2.appimage = Nothing
        Me.CxButtonControl2.BackColor = System.Drawing.Color.Gray
        Me.CxButtonControl2.backimage = CType(resources.GetObject("CxButtonControl2.backimage"), System.Drawing.Bitmap)
        Me.CxButtonControl2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonControl2.ForeColor = System.Drawing.Color.White
        Me.CxButtonControl2.Location = New System.Drawing.Point(67, 227)
        Me.CxButtonControl2.Name = "CxButtonControl2"
        Me.CxButtonControl2.pressedimage = CType(resources.GetObject("CxButtonControl2.pressedimage"), System.Drawing.Bitmap)
        Me.CxButtonControl2.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonControl2.TabIndex = 40
        Me.CxButtonControl2.textleft = False
        '
        'CxButtonControl1
        '
        Me.CxButtonControl1.appimage = Nothing
        Me.CxButtonControl1.BackColor = System.Drawing.Color.Gray
        Me.CxButtonControl1.backimage = CType(resources.GetObject("CxButtonControl1.backimage"), System.Drawing.Bitmap)
        Me.CxButtonControl1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonControl1.ForeColor = System.Drawing.Color.White
        Me.CxButtonControl1.Location = New System.Drawing.Point(12, 227)
        Me.CxButtonControl1.Name = "CxButtonControl1"
        Me.CxButtonControl1.pressedimage = CType(resources.GetObject("CxButtonControl1.pressedimage"), System.Drawing.Bitmap)
        Me.CxButtonControl1.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonControl1.TabIndex = 39
        Me.CxButtonControl1.textleft = False
        '
        'TimerScreen
        '
        '
        'MainMenu1
        '
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextBox1.Location = New System.Drawing.Point(0, 0)
        Me.TextBox1.MaxLength = 60000
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(240, 44)
        Me.TextBox1.TabIndex = 43
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(12, 94)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(205, 100)
        Me.WebBrowser1.Visible = False
        '
        'ViewPosts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.CxButtonControl4)
        Me.Controls.Add(Me.CxButtonControl3)
        Me.Controls.Add(Me.CxButtonControl2)
        Me.Controls.Add(Me.CxButtonControl1)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "ViewPosts"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CxButtonControl4 As CXControls.CXButton
    Friend WithEvents CxButtonControl3 As CXControls.CXButton
    Friend WithEvents CxButtonControl2 As CXControls.CXButton
    Friend WithEvents CxButtonControl1 As CXControls.CXButton
    Friend WithEvents TimerScreen As System.Windows.Forms.Timer
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
End Class
