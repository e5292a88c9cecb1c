<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyProfile
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CheckBoxSDCard = New System.Windows.Forms.CheckBox
        Me.CxButtonControl1 = New CXControls.CXButton
        Me.CxButtonControl2 = New CXControls.CXButton
        Me.CxButtonControl3 = New CXControls.CXButton
        Me.SuspendLayout()
        '
        'CheckBoxSDCard
        '
        Me.CheckBoxSDCard.Location = New System.Drawing.Point(10, 10)
        Me.CheckBoxSDCard.Name = "CheckBoxSDCard"
        Me.CheckBoxSDCard.Size = New System.Drawing.Size(220, 20)
        Me.CheckBoxSDCard.Text = "Scan storage card for CABS"
        '
        'CxButtonControl1
        '
        Me.CxButtonControl1.Location = New System.Drawing.Point(0, 238)
        Me.CxButtonControl1.Name = "CxButtonControl1"
        Me.CxButtonControl1.Size = New System.Drawing.Size(80, 30)
        '
        'CxButtonControl2
        '
        Me.CxButtonControl2.Location = New System.Drawing.Point(80, 238)
        Me.CxButtonControl2.Name = "CxButtonControl2"
        Me.CxButtonControl2.Size = New System.Drawing.Size(80, 30)
        '
        'CxButtonControl3
        '
        Me.CxButtonControl3.Location = New System.Drawing.Point(160, 238)
        Me.CxButtonControl3.Name = "CxButtonControl3"
        Me.CxButtonControl3.Size = New System.Drawing.Size(80, 30)
        '
        'MyProfile
        '
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.CheckBoxSDCard)
        Me.Controls.Add(Me.CxButtonControl1)
        Me.Controls.Add(Me.CxButtonControl2)
        Me.Controls.Add(Me.CxButtonControl3)
        Me.Name = "MyProfile"
        Me.Text = "My Profile"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CheckBoxSDCard As System.Windows.Forms.CheckBox
    Friend WithEvents CxButtonControl1 As CXControls.CXButton
    Friend WithEvents CxButtonControl2 As CXControls.CXButton
    Friend WithEvents CxButtonControl3 As CXControls.CXButton
End Class
