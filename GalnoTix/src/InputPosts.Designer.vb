<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InputPosts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InputPosts))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.CxButtonControl4 = New CXControls.CXButton()
        Me.CxButtonControl3 = New CXControls.CXButton()
        Me.CxButtonControl2 = New CXControls.CXButton()
        Me.TextBoxInput = New System.Windows.Forms.TextBox()
        Me.LabelChrs = New System.Windows.Forms.Label()
        Me.TimerScreen = New System.Windows.Forms.Timer()
        Me.PanelPreview = New System.Windows.Forms.Panel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ButtonClosePreview = New System.Windows.Forms.Button()
        Me.CxButtonControl1 = New CXControls.CXButton()
        Me.LabelEntertopic = New System.Windows.Forms.Label()
        Me.PanelPreview.SuspendLayout()
        Me.SuspendLayout()
        '
        'CxButtonControl4
        '
        Me.CxButtonControl4.appimage = Nothing
        Me.CxButtonControl4.BackColor = System.Drawing.Color.Gray
        Me.CxButtonControl4.backimage = CType(resources.GetObject("CxButtonControl4.backimage"), System.Drawing.Bitmap)
        Me.CxButtonControl4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonControl4.ForeColor = System.Drawing.Color.White
        Me.CxButtonControl4.Location = New System.Drawing.Point(172, 225)
        Me.CxButtonControl4.Name = "CxButtonControl4"
        Me.CxButtonControl4.pressedimage = CType(resources.GetObject("CxButtonControl4.pressedimage"), System.Drawing.Bitmap)
        Me.CxButtonControl4.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonControl4.TabIndex = 46
        Me.CxButtonControl4.textleft = False
        '
        'CxButtonControl3
        '
        Me.CxButtonControl3.appimage = Nothing
        Me.CxButtonControl3.BackColor = System.Drawing.Color.Gray
        Me.CxButtonControl3.backimage = CType(resources.GetObject("CxButtonControl3.backimage"), System.Drawing.Bitmap)
        Me.CxButtonControl3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonControl3.ForeColor = System.Drawing.Color.White
        Me.CxButtonControl3.Location = New System.Drawing.Point(115, 225)
        Me.CxButtonControl3.Name = "CxButtonControl3"
        Me.CxButtonControl3.pressedimage = CType(resources.GetObject("CxButtonControl3.pressedimage"), System.Drawing.Bitmap)
        Me.CxButtonControl3.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonControl3.TabIndex = 45
        Me.CxButtonControl3.textleft = False
        '
        'CxButtonControl2
        '
        Me.CxButtonControl2.appimage = Nothing
        Me.CxButtonControl2.BackColor = System.Drawing.Color.Gray
        Me.CxButtonControl2.backimage = CType(resources.GetObject("CxButtonControl2.backimage"), System.Drawing.Bitmap)
        Me.CxButtonControl2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonControl2.ForeColor = System.Drawing.Color.White
        Me.CxButtonControl2.Location = New System.Drawing.Point(58, 225)
        Me.CxButtonControl2.Name = "CxButtonControl2"
        Me.CxButtonControl2.pressedimage = CType(resources.GetObject("CxButtonControl2.pressedimage"), System.Drawing.Bitmap)
        Me.CxButtonControl2.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonControl2.TabIndex = 44
        Me.CxButtonControl2.textleft = False
        '
        'TextBoxInput
        '
        Me.TextBoxInput.BackColor = System.Drawing.Color.Azure
        Me.TextBoxInput.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TextBoxInput.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextBoxInput.Location = New System.Drawing.Point(0, 0)
        Me.TextBoxInput.Multiline = True
        Me.TextBoxInput.Name = "TextBoxInput"
        Me.TextBoxInput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxInput.Size = New System.Drawing.Size(240, 77)
        Me.TextBoxInput.TabIndex = 47
        '
        'LabelChrs
        '
        Me.LabelChrs.ForeColor = System.Drawing.Color.Navy
        Me.LabelChrs.Location = New System.Drawing.Point(133, 81)
        Me.LabelChrs.Name = "LabelChrs"
        Me.LabelChrs.Size = New System.Drawing.Size(100, 20)
        Me.LabelChrs.Text = "200 Chrs "
        Me.LabelChrs.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TimerScreen
        '
        '
        'PanelPreview
        '
        Me.PanelPreview.Controls.Add(Me.TextBox1)
        Me.PanelPreview.Controls.Add(Me.ButtonClosePreview)
        Me.PanelPreview.Location = New System.Drawing.Point(24, 104)
        Me.PanelPreview.Name = "PanelPreview"
        Me.PanelPreview.Size = New System.Drawing.Size(159, 100)
        Me.PanelPreview.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Location = New System.Drawing.Point(12, 13)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(100, 21)
        Me.TextBox1.TabIndex = 2
        '
        'ButtonClosePreview
        '
        Me.ButtonClosePreview.Location = New System.Drawing.Point(52, 77)
        Me.ButtonClosePreview.Name = "ButtonClosePreview"
        Me.ButtonClosePreview.Size = New System.Drawing.Size(72, 20)
        Me.ButtonClosePreview.TabIndex = 1
        Me.ButtonClosePreview.Text = "Close"
        '
        'CxButtonControl1
        '
        Me.CxButtonControl1.appimage = Nothing
        Me.CxButtonControl1.BackColor = System.Drawing.Color.Gray
        Me.CxButtonControl1.backimage = CType(resources.GetObject("CxButtonControl1.backimage"), System.Drawing.Bitmap)
        Me.CxButtonControl1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonControl1.ForeColor = System.Drawing.Color.White
        Me.CxButtonControl1.Location = New System.Drawing.Point(3, 225)
        Me.CxButtonControl1.Name = "CxButtonControl1"
        Me.CxButtonControl1.pressedimage = CType(resources.GetObject("CxButtonControl1.pressedimage"), System.Drawing.Bitmap)
        Me.CxButtonControl1.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonControl1.TabIndex = 43
        Me.CxButtonControl1.textleft = False
        '
        'LabelEntertopic
        '
        Me.LabelEntertopic.Location = New System.Drawing.Point(4, 80)
        Me.LabelEntertopic.Name = "LabelEntertopic"
        Me.LabelEntertopic.Size = New System.Drawing.Size(144, 16)
        Me.LabelEntertopic.Text = "Enter a new topic"
        Me.LabelEntertopic.Visible = False
        '
        'InputPosts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(240, 269)
        Me.ControlBox = False
        Me.Controls.Add(Me.LabelEntertopic)
        Me.Controls.Add(Me.PanelPreview)
        Me.Controls.Add(Me.LabelChrs)
        Me.Controls.Add(Me.TextBoxInput)
        Me.Controls.Add(Me.CxButtonControl4)
        Me.Controls.Add(Me.CxButtonControl3)
        Me.Controls.Add(Me.CxButtonControl2)
        Me.Controls.Add(Me.CxButtonControl1)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "InputPosts"
        Me.PanelPreview.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents CxButtonControl4 As CXControls.CXButton
    Friend WithEvents CxButtonControl3 As CXControls.CXButton
    Friend WithEvents CxButtonControl2 As CXControls.CXButton
    Friend WithEvents TextBoxInput As System.Windows.Forms.TextBox
    Friend WithEvents LabelChrs As System.Windows.Forms.Label
    Friend WithEvents TimerScreen As System.Windows.Forms.Timer
    Friend WithEvents PanelPreview As System.Windows.Forms.Panel
    Friend WithEvents ButtonClosePreview As System.Windows.Forms.Button
    Friend WithEvents CxButtonControl1 As CXControls.CXButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents LabelEntertopic As System.Windows.Forms.Label
End Class
