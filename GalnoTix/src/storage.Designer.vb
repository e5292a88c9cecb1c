<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class storage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(storage))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.Labelmem2 = New System.Windows.Forms.Label
        Me.Labelmem3 = New System.Windows.Forms.Label
        Me.LabelDeviceStorageTotal = New System.Windows.Forms.Label
        Me.LabelDeviceStorageFree = New System.Windows.Forms.Label
        Me.LabelFlashCardTotal = New System.Windows.Forms.Label
        Me.LabelFLashCardFree = New System.Windows.Forms.Label
        Me.PictureBoxCard = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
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
        'Labelmem2
        '
        Me.Labelmem2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Labelmem2.Location = New System.Drawing.Point(53, 5)
        Me.Labelmem2.Name = "Labelmem2"
        Me.Labelmem2.Size = New System.Drawing.Size(179, 25)
        Me.Labelmem2.Text = "Label1"
        '
        'Labelmem3
        '
        Me.Labelmem3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Labelmem3.Location = New System.Drawing.Point(53, 34)
        Me.Labelmem3.Name = "Labelmem3"
        Me.Labelmem3.Size = New System.Drawing.Size(179, 25)
        Me.Labelmem3.Text = "Label1"
        '
        'LabelDeviceStorageTotal
        '
        Me.LabelDeviceStorageTotal.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.LabelDeviceStorageTotal.Location = New System.Drawing.Point(52, 71)
        Me.LabelDeviceStorageTotal.Name = "LabelDeviceStorageTotal"
        Me.LabelDeviceStorageTotal.Size = New System.Drawing.Size(185, 25)
        Me.LabelDeviceStorageTotal.Text = "Label1"
        '
        'LabelDeviceStorageFree
        '
        Me.LabelDeviceStorageFree.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.LabelDeviceStorageFree.Location = New System.Drawing.Point(52, 100)
        Me.LabelDeviceStorageFree.Name = "LabelDeviceStorageFree"
        Me.LabelDeviceStorageFree.Size = New System.Drawing.Size(179, 25)
        Me.LabelDeviceStorageFree.Text = "Label1"
        '
        'LabelFlashCardTotal
        '
        Me.LabelFlashCardTotal.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.LabelFlashCardTotal.Location = New System.Drawing.Point(52, 139)
        Me.LabelFlashCardTotal.Name = "LabelFlashCardTotal"
        Me.LabelFlashCardTotal.Size = New System.Drawing.Size(185, 25)
        Me.LabelFlashCardTotal.Text = "Label1"
        '
        'LabelFLashCardFree
        '
        Me.LabelFLashCardFree.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.LabelFLashCardFree.Location = New System.Drawing.Point(52, 168)
        Me.LabelFLashCardFree.Name = "LabelFLashCardFree"
        Me.LabelFLashCardFree.Size = New System.Drawing.Size(185, 25)
        Me.LabelFLashCardFree.Text = "Label1"
        '
        'PictureBoxCard
        '
        Me.PictureBoxCard.Image = CType(resources.GetObject("PictureBoxCard.Image"), System.Drawing.Image)
        Me.PictureBoxCard.Location = New System.Drawing.Point(3, 142)
        Me.PictureBoxCard.Name = "PictureBoxCard"
        Me.PictureBoxCard.Size = New System.Drawing.Size(48, 48)
        Me.PictureBoxCard.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(3, 74)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'storage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.LabelFLashCardFree)
        Me.Controls.Add(Me.LabelFlashCardTotal)
        Me.Controls.Add(Me.PictureBoxCard)
        Me.Controls.Add(Me.LabelDeviceStorageFree)
        Me.Controls.Add(Me.LabelDeviceStorageTotal)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Labelmem3)
        Me.Controls.Add(Me.Labelmem2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "storage"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Labelmem2 As System.Windows.Forms.Label
    Friend WithEvents Labelmem3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelDeviceStorageTotal As System.Windows.Forms.Label
    Friend WithEvents LabelDeviceStorageFree As System.Windows.Forms.Label
    Friend WithEvents PictureBoxCard As System.Windows.Forms.PictureBox
    Friend WithEvents LabelFlashCardTotal As System.Windows.Forms.Label
    Friend WithEvents LabelFLashCardFree As System.Windows.Forms.Label
End Class
