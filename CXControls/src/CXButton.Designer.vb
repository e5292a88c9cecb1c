<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CXButton
    Inherits System.Windows.Forms.Control

    'Control overrides dispose to clean-up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CxAppButton1 = New CXControls.CXAppButton
        Me.SuspendLayout()
        '
        'CxAppButton1
        '
        Me.CxAppButton1.appimage = Nothing
        Me.CxAppButton1.backimage = Nothing
        Me.CxAppButton1.Location = New System.Drawing.Point(0, 0)
        Me.CxAppButton1.Name = "CxAppButton1"
        Me.CxAppButton1.pressedimage = Nothing
        Me.CxAppButton1.Size = New System.Drawing.Size(200, 200)
        Me.CxAppButton1.TabIndex = 0
        Me.CxAppButton1.Text = "CxAppButton1"
        Me.CxAppButton1.titletext = Nothing
        Me.CxAppButton1.titletextfont = Nothing
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CxAppButton1 As CXControls.CXAppButton

End Class
