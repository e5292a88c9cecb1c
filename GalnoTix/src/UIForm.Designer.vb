<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UIForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UIForm))
        Me.TimerScreen = New System.Windows.Forms.Timer
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.TimerAds = New System.Windows.Forms.Timer
        Me.Paneltop = New System.Windows.Forms.Panel
        Me.LabelTitle = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Labelp5_2 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.PictureBoxScr = New System.Windows.Forms.PictureBox
        Me.PictureBoxdevice1 = New System.Windows.Forms.PictureBox
        Me.LabelPlatform = New System.Windows.Forms.Label
        Me.LinkLabelauthor = New System.Windows.Forms.LinkLabel
        Me.LabelLicense = New System.Windows.Forms.Label
        Me.LabelRating = New System.Windows.Forms.Label
        Me.Labelratingamnt = New System.Windows.Forms.Label
        Me.PanelRateApp = New System.Windows.Forms.Panel
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.PanelDownload = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ButtonCancelDownload = New System.Windows.Forms.Button
        Me.CxProgressBarDownload = New CXControls.CXProgressBar
        Me.PictureBoxAds = New System.Windows.Forms.PictureBox
        Me.TouchListBoxTitle = New mirabyte.Mobile.TouchControls.TouchListBox
        Me.PictureBoxWallpaper = New System.Windows.Forms.PictureBox
        Me.TouchListBoxMain = New mirabyte.Mobile.TouchControls.TouchListBox
        Me.CxProgressBar = New CXControls.CXProgressBar
        Me.CxButtonOption4 = New CXControls.CXButton
        Me.CxButtonOption3 = New CXControls.CXButton
        Me.CxButtonOption2 = New CXControls.CXButton
        Me.CxButtonOption1 = New CXControls.CXButton
        Me.CxButtonControl4 = New CXControls.CXButton
        Me.CxButtonControl3 = New CXControls.CXButton
        Me.CxButtonControl2 = New CXControls.CXButton
        Me.CxButtonControl1 = New CXControls.CXButton
        Me.TouchListBoxCats = New mirabyte.Mobile.TouchControls.TouchListBox
        Me.Paneltop.SuspendLayout()
        Me.PanelRateApp.SuspendLayout()
        Me.PanelDownload.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TimerScreen
        '
        Me.TimerScreen.Enabled = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 60000
        '
        'TimerAds
        '
        Me.TimerAds.Interval = 2000
        '
        'Paneltop
        '
        Me.Paneltop.BackColor = System.Drawing.Color.LightGray
        Me.Paneltop.Controls.Add(Me.LabelTitle)
        Me.Paneltop.Controls.Add(Me.Label3)
        Me.Paneltop.Controls.Add(Me.Label1)
        Me.Paneltop.Controls.Add(Me.Labelp5_2)
        Me.Paneltop.Controls.Add(Me.Label2)
        Me.Paneltop.Controls.Add(Me.PictureBoxScr)
        Me.Paneltop.Controls.Add(Me.PictureBoxdevice1)
        Me.Paneltop.Controls.Add(Me.LabelPlatform)
        Me.Paneltop.Controls.Add(Me.LinkLabelauthor)
        Me.Paneltop.Controls.Add(Me.LabelLicense)
        Me.Paneltop.Controls.Add(Me.LabelRating)
        Me.Paneltop.Controls.Add(Me.Labelratingamnt)
        Me.Paneltop.Location = New System.Drawing.Point(0, 434)
        Me.Paneltop.Name = "Paneltop"
        Me.Paneltop.Size = New System.Drawing.Size(237, 111)
        '
        'LabelTitle
        '
        Me.LabelTitle.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.LabelTitle.Location = New System.Drawing.Point(6, 3)
        Me.LabelTitle.Name = "LabelTitle"
        Me.LabelTitle.Size = New System.Drawing.Size(224, 16)
        Me.LabelTitle.Text = "Label4"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.Location = New System.Drawing.Point(5, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 10)
        Me.Label3.Text = "Tap to zoom"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(57, 89)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 10)
        Me.Label1.Text = "SIZE :"
        '
        'Labelp5_2
        '
        Me.Labelp5_2.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Labelp5_2.Location = New System.Drawing.Point(92, 89)
        Me.Labelp5_2.Name = "Labelp5_2"
        Me.Labelp5_2.Size = New System.Drawing.Size(58, 10)
        Me.Labelp5_2.Text = "999 KB"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(55, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 16)
        Me.Label2.Text = "License :"
        '
        'PictureBoxScr
        '
        Me.PictureBoxScr.BackColor = System.Drawing.Color.White
        Me.PictureBoxScr.Location = New System.Drawing.Point(9, 32)
        Me.PictureBoxScr.Name = "PictureBoxScr"
        Me.PictureBoxScr.Size = New System.Drawing.Size(39, 50)
        Me.PictureBoxScr.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBoxdevice1
        '
        Me.PictureBoxdevice1.Image = CType(resources.GetObject("PictureBoxdevice1.Image"), System.Drawing.Image)
        Me.PictureBoxdevice1.Location = New System.Drawing.Point(4, 23)
        Me.PictureBoxdevice1.Name = "PictureBoxdevice1"
        Me.PictureBoxdevice1.Size = New System.Drawing.Size(50, 77)
        Me.PictureBoxdevice1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'LabelPlatform
        '
        Me.LabelPlatform.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
        Me.LabelPlatform.Location = New System.Drawing.Point(56, 73)
        Me.LabelPlatform.Name = "LabelPlatform"
        Me.LabelPlatform.Size = New System.Drawing.Size(174, 16)
        Me.LabelPlatform.Text = "Windows Mobile 5,6,6.1,6.5"
        '
        'LinkLabelauthor
        '
        Me.LinkLabelauthor.Location = New System.Drawing.Point(56, 21)
        Me.LinkLabelauthor.Name = "LinkLabelauthor"
        Me.LinkLabelauthor.Size = New System.Drawing.Size(169, 16)
        Me.LinkLabelauthor.TabIndex = 1
        Me.LinkLabelauthor.Text = "LinkLabel1"
        '
        'LabelLicense
        '
        Me.LabelLicense.Location = New System.Drawing.Point(115, 56)
        Me.LabelLicense.Name = "LabelLicense"
        Me.LabelLicense.Size = New System.Drawing.Size(71, 16)
        Me.LabelLicense.Text = "Label2"
        '
        'LabelRating
        '
        Me.LabelRating.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LabelRating.Location = New System.Drawing.Point(57, 40)
        Me.LabelRating.Name = "LabelRating"
        Me.LabelRating.Size = New System.Drawing.Size(36, 14)
        Me.LabelRating.Text = "4.5/5"
        '
        'Labelratingamnt
        '
        Me.Labelratingamnt.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Labelratingamnt.Location = New System.Drawing.Point(97, 41)
        Me.Labelratingamnt.Name = "Labelratingamnt"
        Me.Labelratingamnt.Size = New System.Drawing.Size(115, 12)
        Me.Labelratingamnt.Text = "Label2"
        '
        'PanelRateApp
        '
        Me.PanelRateApp.Controls.Add(Me.Button6)
        Me.PanelRateApp.Controls.Add(Me.Button5)
        Me.PanelRateApp.Controls.Add(Me.Button4)
        Me.PanelRateApp.Controls.Add(Me.Button3)
        Me.PanelRateApp.Controls.Add(Me.Button2)
        Me.PanelRateApp.Controls.Add(Me.Button1)
        Me.PanelRateApp.Location = New System.Drawing.Point(38, 566)
        Me.PanelRateApp.Name = "PanelRateApp"
        Me.PanelRateApp.Size = New System.Drawing.Size(170, 129)
        Me.PanelRateApp.Visible = False
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(2, 107)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(166, 20)
        Me.Button6.TabIndex = 5
        Me.Button6.Text = "X Cancel"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(2, 86)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(166, 20)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "5/5 Excellent"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(2, 65)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(166, 20)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "4/5 Good"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(2, 44)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(166, 20)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "3/5 Average"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(2, 23)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(166, 20)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "2/5 Poor"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(2, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(166, 20)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "1/5 Terrible"
        '
        'PanelDownload
        '
        Me.PanelDownload.BackColor = System.Drawing.Color.Black
        Me.PanelDownload.Controls.Add(Me.Panel1)
        Me.PanelDownload.Location = New System.Drawing.Point(3, 328)
        Me.PanelDownload.Name = "PanelDownload"
        Me.PanelDownload.Size = New System.Drawing.Size(233, 70)
        Me.PanelDownload.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ButtonCancelDownload)
        Me.Panel1.Controls.Add(Me.CxProgressBarDownload)
        Me.Panel1.Location = New System.Drawing.Point(2, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(229, 67)
        '
        'ButtonCancelDownload
        '
        Me.ButtonCancelDownload.ForeColor = System.Drawing.Color.DarkRed
        Me.ButtonCancelDownload.Location = New System.Drawing.Point(79, 43)
        Me.ButtonCancelDownload.Name = "ButtonCancelDownload"
        Me.ButtonCancelDownload.Size = New System.Drawing.Size(72, 20)
        Me.ButtonCancelDownload.TabIndex = 1
        Me.ButtonCancelDownload.Text = "Cancel"
        '
        'CxProgressBarDownload
        '
        Me.CxProgressBarDownload.fillimage = CType(resources.GetObject("CxProgressBarDownload.fillimage"), System.Drawing.Bitmap)
        Me.CxProgressBarDownload.FillValue = 0
        Me.CxProgressBarDownload.Location = New System.Drawing.Point(4, 3)
        Me.CxProgressBarDownload.Name = "CxProgressBarDownload"
        Me.CxProgressBarDownload.Size = New System.Drawing.Size(221, 38)
        Me.CxProgressBarDownload.TabIndex = 0
        '
        'PictureBoxAds
        '
        Me.PictureBoxAds.Location = New System.Drawing.Point(42, 406)
        Me.PictureBoxAds.Name = "PictureBoxAds"
        Me.PictureBoxAds.Size = New System.Drawing.Size(100, 22)
        Me.PictureBoxAds.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'TouchListBoxTitle
        '
        Me.TouchListBoxTitle.BackColor = System.Drawing.Color.Black
        Me.TouchListBoxTitle.DrawMode = mirabyte.Mobile.TouchControls.TouchListBox.DrawModes.Standerd
        Me.TouchListBoxTitle.FlipBack = True
        Me.TouchListBoxTitle.HorizontalAlignment = System.Drawing.StringAlignment.Near
        Me.TouchListBoxTitle.ItemBackgroundColor = System.Drawing.Color.Black
        Me.TouchListBoxTitle.ItemBackgroundColor2 = System.Drawing.Color.Black
        Me.TouchListBoxTitle.ItemBackgroundColorSelected = System.Drawing.Color.Black
        Me.TouchListBoxTitle.ItemBackgroundImage = CType(resources.GetObject("TouchListBoxTitle.ItemBackgroundImage"), System.Drawing.Bitmap)
        Me.TouchListBoxTitle.ItemBackgroundImage2 = CType(resources.GetObject("TouchListBoxTitle.ItemBackgroundImage2"), System.Drawing.Bitmap)
        Me.TouchListBoxTitle.ItemBackgroundImageSelected = CType(resources.GetObject("TouchListBoxTitle.ItemBackgroundImageSelected"), System.Drawing.Bitmap)
        Me.TouchListBoxTitle.ItemHeight = 70
        Me.TouchListBoxTitle.LicenseKey = "YOUR-LICENSE-KEY"
        Me.TouchListBoxTitle.Location = New System.Drawing.Point(13, 701)
        Me.TouchListBoxTitle.MoveThreshold = 15
        Me.TouchListBoxTitle.Name = "TouchListBoxTitle"
        Me.TouchListBoxTitle.SelectedIndex = -1
        Me.TouchListBoxTitle.ShowCategoryIcons = True
        Me.TouchListBoxTitle.ShowIcons = True
        Me.TouchListBoxTitle.ShowSubText = True
        Me.TouchListBoxTitle.Size = New System.Drawing.Size(199, 205)
        Me.TouchListBoxTitle.SpaceBetweenCategoryIconAndText = 0
        Me.TouchListBoxTitle.SpaceBetweenIconAndText = 0
        Me.TouchListBoxTitle.SpaceLeft = 10
        Me.TouchListBoxTitle.SpaceRight = 0
        Me.TouchListBoxTitle.SubTextColor = System.Drawing.Color.Gray
        Me.TouchListBoxTitle.SubTextColorSelected = System.Drawing.Color.White
        Me.TouchListBoxTitle.SubTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.TouchListBoxTitle.TabIndex = 74
        Me.TouchListBoxTitle.Text = "TouchListBox1"
        Me.TouchListBoxTitle.TextColor = System.Drawing.Color.White
        Me.TouchListBoxTitle.TextColorSelected = System.Drawing.Color.White
        Me.TouchListBoxTitle.VerticalAlignment = System.Drawing.StringAlignment.Center
        '
        'PictureBoxWallpaper
        '
        Me.PictureBoxWallpaper.Location = New System.Drawing.Point(9, 595)
        Me.PictureBoxWallpaper.Name = "PictureBoxWallpaper"
        Me.PictureBoxWallpaper.Size = New System.Drawing.Size(11, 27)
        Me.PictureBoxWallpaper.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxWallpaper.Visible = False
        '
        'TouchListBoxMain
        '
        Me.TouchListBoxMain.BackColor = System.Drawing.Color.Black
        Me.TouchListBoxMain.DrawMode = mirabyte.Mobile.TouchControls.TouchListBox.DrawModes.Standerd
        Me.TouchListBoxMain.FlipBack = True
        Me.TouchListBoxMain.ForeColor = System.Drawing.Color.White
        Me.TouchListBoxMain.HorizontalAlignment = System.Drawing.StringAlignment.Near
        Me.TouchListBoxMain.ItemBackgroundColor = System.Drawing.Color.Black
        Me.TouchListBoxMain.ItemBackgroundColor2 = System.Drawing.Color.Black
        Me.TouchListBoxMain.ItemBackgroundColorSelected = System.Drawing.Color.Black
        Me.TouchListBoxMain.ItemBackgroundImage = CType(resources.GetObject("TouchListBoxMain.ItemBackgroundImage"), System.Drawing.Bitmap)
        Me.TouchListBoxMain.ItemBackgroundImage2 = CType(resources.GetObject("TouchListBoxMain.ItemBackgroundImage2"), System.Drawing.Bitmap)
        Me.TouchListBoxMain.ItemBackgroundImageSelected = CType(resources.GetObject("TouchListBoxMain.ItemBackgroundImageSelected"), System.Drawing.Bitmap)
        Me.TouchListBoxMain.ItemHeight = 70
        Me.TouchListBoxMain.LicenseKey = "YOUR-LICENSE-KEY"
        Me.TouchListBoxMain.Location = New System.Drawing.Point(9, 39)
        Me.TouchListBoxMain.MoveThreshold = 15
        Me.TouchListBoxMain.Name = "TouchListBoxMain"
        Me.TouchListBoxMain.SelectedIndex = -1
        Me.TouchListBoxMain.ShowCategoryIcons = True
        Me.TouchListBoxMain.ShowIcons = True
        Me.TouchListBoxMain.ShowSubText = True
        Me.TouchListBoxMain.Size = New System.Drawing.Size(199, 205)
        Me.TouchListBoxMain.SpaceBetweenCategoryIconAndText = 0
        Me.TouchListBoxMain.SpaceBetweenIconAndText = 0
        Me.TouchListBoxMain.SpaceLeft = 10
        Me.TouchListBoxMain.SpaceRight = 0
        Me.TouchListBoxMain.SubTextColor = System.Drawing.Color.Gray
        Me.TouchListBoxMain.SubTextColorSelected = System.Drawing.Color.White
        Me.TouchListBoxMain.SubTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.TouchListBoxMain.TabIndex = 69
        Me.TouchListBoxMain.Text = "TouchListBox1"
        Me.TouchListBoxMain.TextColor = System.Drawing.Color.White
        Me.TouchListBoxMain.TextColorSelected = System.Drawing.Color.White
        Me.TouchListBoxMain.VerticalAlignment = System.Drawing.StringAlignment.Center
        '
        'CxProgressBar
        '
        Me.CxProgressBar.fillimage = Nothing
        Me.CxProgressBar.FillValue = 0
        Me.CxProgressBar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CxProgressBar.Location = New System.Drawing.Point(5, 286)
        Me.CxProgressBar.Name = "CxProgressBar"
        Me.CxProgressBar.Size = New System.Drawing.Size(232, 26)
        Me.CxProgressBar.TabIndex = 65
        Me.CxProgressBar.Visible = False
        '
        'CxButtonOption4
        '
        Me.CxButtonOption4.appimage = Nothing
        Me.CxButtonOption4.BackColor = System.Drawing.Color.Gray
        Me.CxButtonOption4.backimage = CType(resources.GetObject("CxButtonOption4.backimage"), System.Drawing.Bitmap)
        Me.CxButtonOption4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonOption4.ForeColor = System.Drawing.Color.White
        Me.CxButtonOption4.Location = New System.Drawing.Point(178, 5)
        Me.CxButtonOption4.Name = "CxButtonOption4"
        Me.CxButtonOption4.pressedimage = CType(resources.GetObject("CxButtonOption4.pressedimage"), System.Drawing.Bitmap)
        Me.CxButtonOption4.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonOption4.TabIndex = 55
        Me.CxButtonOption4.textleft = True
        '
        'CxButtonOption3
        '
        Me.CxButtonOption3.appimage = Nothing
        Me.CxButtonOption3.BackColor = System.Drawing.Color.Gray
        Me.CxButtonOption3.backimage = CType(resources.GetObject("CxButtonOption3.backimage"), System.Drawing.Bitmap)
        Me.CxButtonOption3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonOption3.ForeColor = System.Drawing.Color.White
        Me.CxButtonOption3.Location = New System.Drawing.Point(121, 4)
        Me.CxButtonOption3.Name = "CxButtonOption3"
        Me.CxButtonOption3.pressedimage = CType(resources.GetObject("CxButtonOption3.pressedimage"), System.Drawing.Bitmap)
        Me.CxButtonOption3.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonOption3.TabIndex = 54
        Me.CxButtonOption3.textleft = True
        '
        'CxButtonOption2
        '
        Me.CxButtonOption2.appimage = Nothing
        Me.CxButtonOption2.BackColor = System.Drawing.Color.Gray
        Me.CxButtonOption2.backimage = CType(resources.GetObject("CxButtonOption2.backimage"), System.Drawing.Bitmap)
        Me.CxButtonOption2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonOption2.ForeColor = System.Drawing.Color.White
        Me.CxButtonOption2.Location = New System.Drawing.Point(64, 5)
        Me.CxButtonOption2.Name = "CxButtonOption2"
        Me.CxButtonOption2.pressedimage = CType(resources.GetObject("CxButtonOption2.pressedimage"), System.Drawing.Bitmap)
        Me.CxButtonOption2.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonOption2.TabIndex = 53
        Me.CxButtonOption2.textleft = True
        '
        'CxButtonOption1
        '
        Me.CxButtonOption1.appimage = Nothing
        Me.CxButtonOption1.BackColor = System.Drawing.Color.Gray
        Me.CxButtonOption1.backimage = CType(resources.GetObject("CxButtonOption1.backimage"), System.Drawing.Bitmap)
        Me.CxButtonOption1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonOption1.ForeColor = System.Drawing.Color.White
        Me.CxButtonOption1.Location = New System.Drawing.Point(9, 4)
        Me.CxButtonOption1.Name = "CxButtonOption1"
        Me.CxButtonOption1.pressedimage = CType(resources.GetObject("CxButtonOption1.pressedimage"), System.Drawing.Bitmap)
        Me.CxButtonOption1.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonOption1.TabIndex = 52
        Me.CxButtonOption1.textleft = True
        '
        'CxButtonControl4
        '
        Me.CxButtonControl4.appimage = Nothing
        Me.CxButtonControl4.BackColor = System.Drawing.Color.Gray
        Me.CxButtonControl4.backimage = CType(resources.GetObject("CxButtonControl4.backimage"), System.Drawing.Bitmap)
        Me.CxButtonControl4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonControl4.ForeColor = System.Drawing.Color.White
        Me.CxButtonControl4.Location = New System.Drawing.Point(178, 250)
        Me.CxButtonControl4.Name = "CxButtonControl4"
        Me.CxButtonControl4.pressedimage = CType(resources.GetObject("CxButtonControl4.pressedimage"), System.Drawing.Bitmap)
        Me.CxButtonControl4.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonControl4.TabIndex = 38
        Me.CxButtonControl4.textleft = True
        '
        'CxButtonControl3
        '
        Me.CxButtonControl3.appimage = Nothing
        Me.CxButtonControl3.BackColor = System.Drawing.Color.Gray
        Me.CxButtonControl3.backimage = CType(resources.GetObject("CxButtonControl3.backimage"), System.Drawing.Bitmap)
        Me.CxButtonControl3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonControl3.ForeColor = System.Drawing.Color.White
        Me.CxButtonControl3.Location = New System.Drawing.Point(121, 250)
        Me.CxButtonControl3.Name = "CxButtonControl3"
        Me.CxButtonControl3.pressedimage = CType(resources.GetObject("CxButtonControl3.pressedimage"), System.Drawing.Bitmap)
        Me.CxButtonControl3.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonControl3.TabIndex = 37
        Me.CxButtonControl3.textleft = True
        '
        'CxButtonControl2
        '
        Me.CxButtonControl2.appimage = Nothing
        Me.CxButtonControl2.BackColor = System.Drawing.Color.Gray
        Me.CxButtonControl2.backimage = CType(resources.GetObject("CxButtonControl2.backimage"), System.Drawing.Bitmap)
        Me.CxButtonControl2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonControl2.ForeColor = System.Drawing.Color.White
        Me.CxButtonControl2.Location = New System.Drawing.Point(64, 250)
        Me.CxButtonControl2.Name = "CxButtonControl2"
        Me.CxButtonControl2.pressedimage = CType(resources.GetObject("CxButtonControl2.pressedimage"), System.Drawing.Bitmap)
        Me.CxButtonControl2.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonControl2.TabIndex = 36
        Me.CxButtonControl2.textleft = True
        '
        'CxButtonControl1
        '
        Me.CxButtonControl1.appimage = Nothing
        Me.CxButtonControl1.BackColor = System.Drawing.Color.Gray
        Me.CxButtonControl1.backimage = CType(resources.GetObject("CxButtonControl1.backimage"), System.Drawing.Bitmap)
        Me.CxButtonControl1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonControl1.ForeColor = System.Drawing.Color.White
        Me.CxButtonControl1.Location = New System.Drawing.Point(9, 250)
        Me.CxButtonControl1.Name = "CxButtonControl1"
        Me.CxButtonControl1.pressedimage = CType(resources.GetObject("CxButtonControl1.pressedimage"), System.Drawing.Bitmap)
        Me.CxButtonControl1.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonControl1.TabIndex = 35
        Me.CxButtonControl1.textleft = True
        '
        'TouchListBoxCats
        '
        Me.TouchListBoxCats.BackColor = System.Drawing.Color.Black
        Me.TouchListBoxCats.DrawMode = mirabyte.Mobile.TouchControls.TouchListBox.DrawModes.Standerd
        Me.TouchListBoxCats.FlipBack = True
        Me.TouchListBoxCats.ForeColor = System.Drawing.Color.White
        Me.TouchListBoxCats.HorizontalAlignment = System.Drawing.StringAlignment.Near
        Me.TouchListBoxCats.ItemBackgroundColor = System.Drawing.Color.Black
        Me.TouchListBoxCats.ItemBackgroundColor2 = System.Drawing.Color.Black
        Me.TouchListBoxCats.ItemBackgroundColorSelected = System.Drawing.Color.Black
        Me.TouchListBoxCats.ItemBackgroundImage = CType(resources.GetObject("TouchListBoxCats.ItemBackgroundImage"), System.Drawing.Bitmap)
        Me.TouchListBoxCats.ItemBackgroundImage2 = CType(resources.GetObject("TouchListBoxCats.ItemBackgroundImage2"), System.Drawing.Bitmap)
        Me.TouchListBoxCats.ItemBackgroundImageSelected = CType(resources.GetObject("TouchListBoxCats.ItemBackgroundImageSelected"), System.Drawing.Bitmap)
        Me.TouchListBoxCats.ItemHeight = 70
        Me.TouchListBoxCats.LicenseKey = "YOUR-LICENSE-KEY"
        Me.TouchListBoxCats.Location = New System.Drawing.Point(283, 75)
        Me.TouchListBoxCats.MoveThreshold = 15
        Me.TouchListBoxCats.Name = "TouchListBoxCats"
        Me.TouchListBoxCats.SelectedIndex = -1
        Me.TouchListBoxCats.ShowCategoryIcons = True
        Me.TouchListBoxCats.ShowIcons = True
        Me.TouchListBoxCats.ShowSubText = False
        Me.TouchListBoxCats.Size = New System.Drawing.Size(199, 205)
        Me.TouchListBoxCats.SpaceBetweenCategoryIconAndText = 0
        Me.TouchListBoxCats.SpaceBetweenIconAndText = 0
        Me.TouchListBoxCats.SpaceLeft = 10
        Me.TouchListBoxCats.SpaceRight = 0
        Me.TouchListBoxCats.SubTextColor = System.Drawing.Color.Gray
        Me.TouchListBoxCats.SubTextColorSelected = System.Drawing.Color.White
        Me.TouchListBoxCats.SubTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.TouchListBoxCats.TabIndex = 79
        Me.TouchListBoxCats.Text = "TouchListBox1"
        Me.TouchListBoxCats.TextColor = System.Drawing.Color.White
        Me.TouchListBoxCats.TextColorSelected = System.Drawing.Color.White
        Me.TouchListBoxCats.VerticalAlignment = System.Drawing.StringAlignment.Center
        '
        'UIForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(543, 900)
        Me.ControlBox = False
        Me.Controls.Add(Me.TouchListBoxCats)
        Me.Controls.Add(Me.PictureBoxAds)
        Me.Controls.Add(Me.TouchListBoxTitle)
        Me.Controls.Add(Me.PictureBoxWallpaper)
        Me.Controls.Add(Me.TouchListBoxMain)
        Me.Controls.Add(Me.PanelDownload)
        Me.Controls.Add(Me.CxProgressBar)
        Me.Controls.Add(Me.PanelRateApp)
        Me.Controls.Add(Me.Paneltop)
        Me.Controls.Add(Me.CxButtonOption4)
        Me.Controls.Add(Me.CxButtonOption3)
        Me.Controls.Add(Me.CxButtonOption2)
        Me.Controls.Add(Me.CxButtonOption1)
        Me.Controls.Add(Me.CxButtonControl4)
        Me.Controls.Add(Me.CxButtonControl3)
        Me.Controls.Add(Me.CxButtonControl2)
        Me.Controls.Add(Me.CxButtonControl1)
        Me.MinimizeBox = False
        Me.Name = "UIForm"
        Me.Text = "GalnoTix 5"
        Me.Paneltop.ResumeLayout(False)
        Me.PanelRateApp.ResumeLayout(False)
        Me.PanelDownload.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CxButtonControl4 As CXControls.CXButton
    Friend WithEvents CxButtonControl3 As CXControls.CXButton
    Friend WithEvents CxButtonControl2 As CXControls.CXButton
    Friend WithEvents CxButtonControl1 As CXControls.CXButton
    Friend WithEvents CxButtonOption4 As CXControls.CXButton
    Friend WithEvents CxButtonOption3 As CXControls.CXButton
    Friend WithEvents CxButtonOption2 As CXControls.CXButton
    Friend WithEvents CxButtonOption1 As CXControls.CXButton
    Friend WithEvents TimerScreen As System.Windows.Forms.Timer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PictureBoxAds As System.Windows.Forms.PictureBox
    Friend WithEvents TimerAds As System.Windows.Forms.Timer
    Friend WithEvents Paneltop As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Labelp5_2 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBoxScr As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxdevice1 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelPlatform As System.Windows.Forms.Label
    Friend WithEvents LinkLabelauthor As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelLicense As System.Windows.Forms.Label
    Friend WithEvents LabelRating As System.Windows.Forms.Label
    Friend WithEvents Labelratingamnt As System.Windows.Forms.Label
    Friend WithEvents PanelRateApp As System.Windows.Forms.Panel
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CxProgressBar As CXControls.CXProgressBar
    Friend WithEvents PanelDownload As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CxProgressBarDownload As CXControls.CXProgressBar
    Friend WithEvents ButtonCancelDownload As System.Windows.Forms.Button
    Friend WithEvents TouchListBoxMain As mirabyte.Mobile.TouchControls.TouchListBox
    Friend WithEvents PictureBoxWallpaper As System.Windows.Forms.PictureBox
    Friend WithEvents TouchListBoxTitle As mirabyte.Mobile.TouchControls.TouchListBox
    Friend WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents TouchListBoxCats As mirabyte.Mobile.TouchControls.TouchListBox
    Friend WithEvents CxButton1 As New CXControls.CXButton
    Friend WithEvents CxButton2 As New CXControls.CXButton
    Friend WithEvents CxButton3 As New CXControls.CXButton
    Friend WithEvents CxButton4 As New CXControls.CXButton
    Friend WithEvents CxButton5 As New CXControls.CXButton
    Friend WithEvents CxButton6 As New CXControls.CXButton
    Friend WithEvents CxAppButton1 As New CXControls.CXAppButton
    Friend WithEvents CxAppButton2 As New CXControls.CXAppButton
    Friend WithEvents CxAppButton3 As New CXControls.CXAppButton
    Friend WithEvents CxAppButton4 As New CXControls.CXAppButton
    Friend WithEvents CxAppButton5 As New CXControls.CXAppButton
End Class
