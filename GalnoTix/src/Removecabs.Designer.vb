Imports CXControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Removecabs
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
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.CabFiles = New System.Windows.Forms.ColumnHeader
        Me.CxButtonControl3 = New CXControls.CXButton
        Me.CxButtonControl2 = New CXControls.CXButton
        Me.CxButtonControl1 = New CXControls.CXButton
        Me.CxButtonControl4 = New CXControls.CXButton
        Me.TimerScreen = New System.Windows.Forms.Timer
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.Add(Me.CabFiles)
        Me.ListView1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.ListView1.Location = New System.Drawing.Point(21, 17)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(173, 166)
        Me.ListView1.TabIndex = 4
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'CabFiles
        '
        Me.CabFiles.Text = "Cab Files"
        Me.CabFiles.Width = 189
        '
        'CxButtonControl3
        '
        Me.CxButtonControl3.BackColor = System.Drawing.Color.Gray
        Me.CxButtonControl3.backimage = Nothing
        Me.CxButtonControl3.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonControl3.ForeColor = System.Drawing.Color.White
        Me.CxButtonControl3.Location = New System.Drawing.Point(129, 211)
        Me.CxButtonControl3.Name = "CxButtonControl3"
        Me.CxButtonControl3.pressedimage = Nothing
        Me.CxButtonControl3.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonControl3.TabIndex = 40
        Me.CxButtonControl3.Text = "Install"
        Me.CxButtonControl3.textleft = False
        '
        'CxButtonControl2
        '
        Me.CxButtonControl2.BackColor = System.Drawing.Color.Gray
        Me.CxButtonControl2.backimage = Nothing
        Me.CxButtonControl2.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonControl2.ForeColor = System.Drawing.Color.White
        Me.CxButtonControl2.Location = New System.Drawing.Point(60, 211)
        Me.CxButtonControl2.Name = "CxButtonControl2"
        Me.CxButtonControl2.pressedimage = Nothing
        Me.CxButtonControl2.Size = New System.Drawing.Size(63, 30)
        Me.CxButtonControl2.TabIndex = 39
        Me.CxButtonControl2.Text = "Delete"
        Me.CxButtonControl2.textleft = False
        '
        'CxButtonControl1
        '
        Me.CxButtonControl1.BackColor = System.Drawing.Color.Gray
        Me.CxButtonControl1.backimage = Nothing
        Me.CxButtonControl1.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonControl1.ForeColor = System.Drawing.Color.White
        Me.CxButtonControl1.Location = New System.Drawing.Point(3, 211)
        Me.CxButtonControl1.Name = "CxButtonControl1"
        Me.CxButtonControl1.pressedimage = Nothing
        Me.CxButtonControl1.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonControl1.TabIndex = 38
        Me.CxButtonControl1.Text = "Scan"
        Me.CxButtonControl1.textleft = False
        '
        'CxButtonControl4
        '
        Me.CxButtonControl4.BackColor = System.Drawing.Color.Gray
        Me.CxButtonControl4.backimage = Nothing
        Me.CxButtonControl4.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.CxButtonControl4.ForeColor = System.Drawing.Color.White
        Me.CxButtonControl4.Location = New System.Drawing.Point(186, 211)
        Me.CxButtonControl4.Name = "CxButtonControl4"
        Me.CxButtonControl4.pressedimage = Nothing
        Me.CxButtonControl4.Size = New System.Drawing.Size(51, 30)
        Me.CxButtonControl4.TabIndex = 41
        Me.CxButtonControl4.Text = "Exit"
        Me.CxButtonControl4.textleft = False
        '
        'Removecabs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.CxButtonControl4)
        Me.Controls.Add(Me.CxButtonControl3)
        Me.Controls.Add(Me.CxButtonControl2)
        Me.Controls.Add(Me.CxButtonControl1)
        Me.Controls.Add(Me.ListView1)
        Me.MinimizeBox = False
        Me.Name = "Removecabs"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents CabFiles As System.Windows.Forms.ColumnHeader
    Friend WithEvents CxButtonControl3 As CXControls.CXButton
    Friend WithEvents CxButtonControl2 As CXControls.CXButton
    Friend WithEvents CxButtonControl1 As CXControls.CXButton
    Friend WithEvents CxButtonControl4 As CXControls.CXButton
    Friend WithEvents TimerScreen As System.Windows.Forms.Timer
End Class
