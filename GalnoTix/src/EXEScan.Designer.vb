<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EXEScan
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
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EXEScan))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.Panel7_back = New System.Windows.Forms.Panel
        Me.Panel7_front = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.Panel8_back = New System.Windows.Forms.Panel
        Me.Panel8_front = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.Panel6_back = New System.Windows.Forms.Panel
        Me.Panel6_front = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.Panel5_back = New System.Windows.Forms.Panel
        Me.Panel5_front = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.Panel3_back = New System.Windows.Forms.Panel
        Me.Panel3_front = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Panel4_back = New System.Windows.Forms.Panel
        Me.Panel4_front = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.Panel2_back = New System.Windows.Forms.Panel
        Me.Panel2_front = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Panel1_back = New System.Windows.Forms.Panel
        Me.Panel1_front = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.LabelAppName = New System.Windows.Forms.Label
        Me.PictureBoxCurrentApp = New System.Windows.Forms.PictureBox
        Me.PictureBoxright = New System.Windows.Forms.PictureBox
        Me.PictureBoxleft = New System.Windows.Forms.PictureBox
        Me.Panel7_back.SuspendLayout()
        Me.Panel7_front.SuspendLayout()
        Me.Panel8_back.SuspendLayout()
        Me.Panel8_front.SuspendLayout()
        Me.Panel6_back.SuspendLayout()
        Me.Panel6_front.SuspendLayout()
        Me.Panel5_back.SuspendLayout()
        Me.Panel5_front.SuspendLayout()
        Me.Panel3_back.SuspendLayout()
        Me.Panel3_front.SuspendLayout()
        Me.Panel4_back.SuspendLayout()
        Me.Panel4_front.SuspendLayout()
        Me.Panel2_back.SuspendLayout()
        Me.Panel2_front.SuspendLayout()
        Me.Panel1_back.SuspendLayout()
        Me.Panel1_front.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "Close"
        '
        'MenuItem2
        '
        Me.MenuItem2.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem2.Text = "Options"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Activate current EXE"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "Add shortcut to Start / Programs"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "Look up on internet"
        '
        'Panel7_back
        '
        Me.Panel7_back.BackColor = System.Drawing.Color.Black
        Me.Panel7_back.Controls.Add(Me.Panel7_front)
        Me.Panel7_back.Location = New System.Drawing.Point(120, 73)
        Me.Panel7_back.Name = "Panel7_back"
        Me.Panel7_back.Size = New System.Drawing.Size(60, 70)
        '
        'Panel7_front
        '
        Me.Panel7_front.BackColor = System.Drawing.Color.Black
        Me.Panel7_front.Controls.Add(Me.Label7)
        Me.Panel7_front.Controls.Add(Me.PictureBox7)
        Me.Panel7_front.Location = New System.Drawing.Point(2, 2)
        Me.Panel7_front.Name = "Panel7_front"
        Me.Panel7_front.Size = New System.Drawing.Size(56, 66)
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(1, 38)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 24)
        Me.Label7.Text = "label13"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox7
        '
        Me.PictureBox7.Location = New System.Drawing.Point(12, 3)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Panel8_back
        '
        Me.Panel8_back.BackColor = System.Drawing.Color.Black
        Me.Panel8_back.Controls.Add(Me.Panel8_front)
        Me.Panel8_back.Location = New System.Drawing.Point(180, 73)
        Me.Panel8_back.Name = "Panel8_back"
        Me.Panel8_back.Size = New System.Drawing.Size(60, 70)
        '
        'Panel8_front
        '
        Me.Panel8_front.BackColor = System.Drawing.Color.Black
        Me.Panel8_front.Controls.Add(Me.Label8)
        Me.Panel8_front.Controls.Add(Me.PictureBox8)
        Me.Panel8_front.Location = New System.Drawing.Point(2, 2)
        Me.Panel8_front.Name = "Panel8_front"
        Me.Panel8_front.Size = New System.Drawing.Size(56, 66)
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(1, 38)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(54, 24)
        Me.Label8.Text = "label1" & Global.Microsoft.VisualBasic.ChrW(13) & "4"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox8
        '
        Me.PictureBox8.Location = New System.Drawing.Point(12, 3)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Panel6_back
        '
        Me.Panel6_back.BackColor = System.Drawing.Color.Black
        Me.Panel6_back.Controls.Add(Me.Panel6_front)
        Me.Panel6_back.Location = New System.Drawing.Point(60, 73)
        Me.Panel6_back.Name = "Panel6_back"
        Me.Panel6_back.Size = New System.Drawing.Size(60, 70)
        '
        'Panel6_front
        '
        Me.Panel6_front.BackColor = System.Drawing.Color.Black
        Me.Panel6_front.Controls.Add(Me.Label6)
        Me.Panel6_front.Controls.Add(Me.PictureBox6)
        Me.Panel6_front.Location = New System.Drawing.Point(2, 2)
        Me.Panel6_front.Name = "Panel6_front"
        Me.Panel6_front.Size = New System.Drawing.Size(56, 66)
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(1, 38)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 24)
        Me.Label6.Text = "label1" & Global.Microsoft.VisualBasic.ChrW(13) & "2"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox6
        '
        Me.PictureBox6.Location = New System.Drawing.Point(12, 3)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Panel5_back
        '
        Me.Panel5_back.BackColor = System.Drawing.Color.Black
        Me.Panel5_back.Controls.Add(Me.Panel5_front)
        Me.Panel5_back.Location = New System.Drawing.Point(0, 73)
        Me.Panel5_back.Name = "Panel5_back"
        Me.Panel5_back.Size = New System.Drawing.Size(60, 70)
        '
        'Panel5_front
        '
        Me.Panel5_front.BackColor = System.Drawing.Color.Black
        Me.Panel5_front.Controls.Add(Me.Label5)
        Me.Panel5_front.Controls.Add(Me.PictureBox5)
        Me.Panel5_front.Location = New System.Drawing.Point(2, 2)
        Me.Panel5_front.Name = "Panel5_front"
        Me.Panel5_front.Size = New System.Drawing.Size(56, 66)
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(1, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 24)
        Me.Label5.Text = "label1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox5
        '
        Me.PictureBox5.Location = New System.Drawing.Point(12, 3)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Panel3_back
        '
        Me.Panel3_back.BackColor = System.Drawing.Color.Black
        Me.Panel3_back.Controls.Add(Me.Panel3_front)
        Me.Panel3_back.Location = New System.Drawing.Point(120, 0)
        Me.Panel3_back.Name = "Panel3_back"
        Me.Panel3_back.Size = New System.Drawing.Size(60, 70)
        '
        'Panel3_front
        '
        Me.Panel3_front.BackColor = System.Drawing.Color.Black
        Me.Panel3_front.Controls.Add(Me.Label3)
        Me.Panel3_front.Controls.Add(Me.PictureBox3)
        Me.Panel3_front.Location = New System.Drawing.Point(2, 2)
        Me.Panel3_front.Name = "Panel3_front"
        Me.Panel3_front.Size = New System.Drawing.Size(56, 66)
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(1, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 24)
        Me.Label3.Text = "label13"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(12, 3)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Panel4_back
        '
        Me.Panel4_back.BackColor = System.Drawing.Color.Black
        Me.Panel4_back.Controls.Add(Me.Panel4_front)
        Me.Panel4_back.Location = New System.Drawing.Point(180, 0)
        Me.Panel4_back.Name = "Panel4_back"
        Me.Panel4_back.Size = New System.Drawing.Size(60, 70)
        '
        'Panel4_front
        '
        Me.Panel4_front.BackColor = System.Drawing.Color.Black
        Me.Panel4_front.Controls.Add(Me.Label4)
        Me.Panel4_front.Controls.Add(Me.PictureBox4)
        Me.Panel4_front.Location = New System.Drawing.Point(2, 2)
        Me.Panel4_front.Name = "Panel4_front"
        Me.Panel4_front.Size = New System.Drawing.Size(56, 66)
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(1, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 24)
        Me.Label4.Text = "label1" & Global.Microsoft.VisualBasic.ChrW(13) & "4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(12, 3)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Panel2_back
        '
        Me.Panel2_back.BackColor = System.Drawing.Color.Black
        Me.Panel2_back.Controls.Add(Me.Panel2_front)
        Me.Panel2_back.Location = New System.Drawing.Point(60, 0)
        Me.Panel2_back.Name = "Panel2_back"
        Me.Panel2_back.Size = New System.Drawing.Size(60, 70)
        '
        'Panel2_front
        '
        Me.Panel2_front.BackColor = System.Drawing.Color.Black
        Me.Panel2_front.Controls.Add(Me.Label2)
        Me.Panel2_front.Controls.Add(Me.PictureBox2)
        Me.Panel2_front.Location = New System.Drawing.Point(2, 2)
        Me.Panel2_front.Name = "Panel2_front"
        Me.Panel2_front.Size = New System.Drawing.Size(56, 66)
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(1, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 24)
        Me.Label2.Text = "label1" & Global.Microsoft.VisualBasic.ChrW(13) & "2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(12, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Panel1_back
        '
        Me.Panel1_back.BackColor = System.Drawing.Color.Black
        Me.Panel1_back.Controls.Add(Me.Panel1_front)
        Me.Panel1_back.Location = New System.Drawing.Point(0, 0)
        Me.Panel1_back.Name = "Panel1_back"
        Me.Panel1_back.Size = New System.Drawing.Size(60, 70)
        '
        'Panel1_front
        '
        Me.Panel1_front.BackColor = System.Drawing.Color.Black
        Me.Panel1_front.Controls.Add(Me.Label1)
        Me.Panel1_front.Controls.Add(Me.PictureBox1)
        Me.Panel1_front.Location = New System.Drawing.Point(2, 2)
        Me.Panel1_front.Name = "Panel1_front"
        Me.Panel1_front.Size = New System.Drawing.Size(56, 66)
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(1, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 24)
        Me.Label1.Text = "label1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(12, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'LabelAppName
        '
        Me.LabelAppName.ForeColor = System.Drawing.Color.White
        Me.LabelAppName.Location = New System.Drawing.Point(0, 216)
        Me.LabelAppName.Name = "LabelAppName"
        Me.LabelAppName.Size = New System.Drawing.Size(234, 20)
        Me.LabelAppName.Text = "Label9"
        Me.LabelAppName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBoxCurrentApp
        '
        Me.PictureBoxCurrentApp.Location = New System.Drawing.Point(84, 148)
        Me.PictureBoxCurrentApp.Name = "PictureBoxCurrentApp"
        Me.PictureBoxCurrentApp.Size = New System.Drawing.Size(64, 64)
        Me.PictureBoxCurrentApp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBoxright
        '
        Me.PictureBoxright.Image = CType(resources.GetObject("PictureBoxright.Image"), System.Drawing.Image)
        Me.PictureBoxright.Location = New System.Drawing.Point(197, 148)
        Me.PictureBoxright.Name = "PictureBoxright"
        Me.PictureBoxright.Size = New System.Drawing.Size(40, 40)
        Me.PictureBoxright.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxright.Visible = False
        '
        'PictureBoxleft
        '
        Me.PictureBoxleft.Image = CType(resources.GetObject("PictureBoxleft.Image"), System.Drawing.Image)
        Me.PictureBoxleft.Location = New System.Drawing.Point(4, 148)
        Me.PictureBoxleft.Name = "PictureBoxleft"
        Me.PictureBoxleft.Size = New System.Drawing.Size(40, 40)
        Me.PictureBoxleft.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxleft.Visible = False
        '
        'EXEScan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.LabelAppName)
        Me.Controls.Add(Me.PictureBoxCurrentApp)
        Me.Controls.Add(Me.PictureBoxright)
        Me.Controls.Add(Me.PictureBoxleft)
        Me.Controls.Add(Me.Panel7_back)
        Me.Controls.Add(Me.Panel8_back)
        Me.Controls.Add(Me.Panel6_back)
        Me.Controls.Add(Me.Panel5_back)
        Me.Controls.Add(Me.Panel3_back)
        Me.Controls.Add(Me.Panel4_back)
        Me.Controls.Add(Me.Panel2_back)
        Me.Controls.Add(Me.Panel1_back)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "EXEScan"
        Me.Panel7_back.ResumeLayout(False)
        Me.Panel7_front.ResumeLayout(False)
        Me.Panel8_back.ResumeLayout(False)
        Me.Panel8_front.ResumeLayout(False)
        Me.Panel6_back.ResumeLayout(False)
        Me.Panel6_front.ResumeLayout(False)
        Me.Panel5_back.ResumeLayout(False)
        Me.Panel5_front.ResumeLayout(False)
        Me.Panel3_back.ResumeLayout(False)
        Me.Panel3_front.ResumeLayout(False)
        Me.Panel4_back.ResumeLayout(False)
        Me.Panel4_front.ResumeLayout(False)
        Me.Panel2_back.ResumeLayout(False)
        Me.Panel2_front.ResumeLayout(False)
        Me.Panel1_back.ResumeLayout(False)
        Me.Panel1_front.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents PictureBoxright As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxleft As System.Windows.Forms.PictureBox
    Friend WithEvents Panel7_back As System.Windows.Forms.Panel
    Friend WithEvents Panel7_front As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel8_back As System.Windows.Forms.Panel
    Friend WithEvents Panel8_front As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel6_back As System.Windows.Forms.Panel
    Friend WithEvents Panel6_front As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel5_back As System.Windows.Forms.Panel
    Friend WithEvents Panel5_front As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel3_back As System.Windows.Forms.Panel
    Friend WithEvents Panel3_front As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel4_back As System.Windows.Forms.Panel
    Friend WithEvents Panel4_front As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2_back As System.Windows.Forms.Panel
    Friend WithEvents Panel2_front As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1_back As System.Windows.Forms.Panel
    Friend WithEvents Panel1_front As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxCurrentApp As System.Windows.Forms.PictureBox
    Friend WithEvents LabelAppName As System.Windows.Forms.Label
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
End Class
