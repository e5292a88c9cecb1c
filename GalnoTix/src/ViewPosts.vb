''' <summary>
''' Lays out a full-height text box above one or two buttons, according to the form's Tag, which
''' picks one of three modes: ViewPosts, AppComments or AppInfo. docstring and Tag must be set
''' before setupscreen runs, because it copies docstring into the text box and does nothing for any
''' other Tag. TimerScreen reruns setupscreen whenever the form width drifts from screenwidth, which
''' Load seeds. The first button returns to UIForm and the second opens InputPosts with limits
''' chosen by mode, and each hand-off enables the target form's timer and disables this one.
''' </summary>
Public Class ViewPosts
    Public TopicID As Integer
    Public topicselected As String
    ''' <summary>
    ''' Text shown in TextBox1; it reaches the screen only when setupscreen runs.
    ''' </summary>
    Public docstring As String = ""
    ''' <summary>
    ''' Width at the last layout; TimerScreen compares against it to detect resizes.
    ''' </summary>
    Public screenwidth As Integer

    Public Sub setupscreen()
        If profile_MaxScreen = True Then
            Me.WindowState = FormWindowState.Maximized
        Else
            Me.WindowState = FormWindowState.Normal
        End If

        If Me.Tag = "ViewPosts" Then
            ' Buttons take an eighth of the height and half the width each, and the text box fills
            ' the rest. For a 480x640 form this gives 80x240 buttons, a 480x560 text box, the
            ' buttons at top 560 and the second button at left 240.
            CxButtonControl1.Height = Me.Height / 8
            CxButtonControl1.Width = Me.Width / 2
            CxButtonControl2.Size = CxButtonControl1.Size
            TextBox1.Width = Me.Width
            TextBox1.Height = Me.Height - CxButtonControl1.Height
            TextBox1.Top = 0
            TextBox1.Left = 0
            CxButtonControl1.Left = 0
            CxButtonControl1.Top = TextBox1.Top + TextBox1.Height
            CxButtonControl2.Left = CxButtonControl1.Left + CxButtonControl1.Width
            CxButtonControl2.Top = CxButtonControl1.Top

            TextBox1.Visible = True
            CxButtonControl1.Visible = True
            CxButtonControl2.Visible = True
            CxButtonControl3.Visible = False
            CxButtonControl4.Visible = False
            CxButtonControl1.Refresh()
            CxButtonControl2.Refresh()

            TextBox1.Text = docstring
            TextBox1.Update()

        End If

        ' Same layout as ViewPosts: text above, back and reply buttons side by side.
        If Me.Tag = "AppComments" Then
            CxButtonControl1.Height = Me.Height / 8
            CxButtonControl1.Width = Me.Width / 2
            CxButtonControl2.Size = CxButtonControl1.Size
            TextBox1.Width = Me.Width
            TextBox1.Height = Me.Height - CxButtonControl1.Height
            TextBox1.Top = 0
            TextBox1.Left = 0
            CxButtonControl1.Left = 0
            CxButtonControl1.Top = TextBox1.Top + TextBox1.Height
            CxButtonControl2.Left = CxButtonControl1.Left + CxButtonControl1.Width
            CxButtonControl2.Top = CxButtonControl1.Top

            TextBox1.Visible = True
            CxButtonControl1.Visible = True
            CxButtonControl2.Visible = True
            CxButtonControl3.Visible = False
            CxButtonControl4.Visible = False
            CxButtonControl1.Refresh()
            CxButtonControl2.Refresh()
            TextBox1.Text = docstring
            TextBox1.Update()
        End If

        If Me.Tag = "AppInfo" Then
            ' Only one button in this mode, so it spans the full width. Button 2 ends up hidden.
            CxButtonControl1.Height = Me.Height / 8
            CxButtonControl1.Width = Me.Width
            TextBox1.Width = Me.Width
            TextBox1.Height = Me.Height - CxButtonControl1.Height
            TextBox1.Top = 0
            TextBox1.Left = 0
            CxButtonControl1.Left = 0
            CxButtonControl1.Top = TextBox1.Top + TextBox1.Height

            TextBox1.Visible = True
            CxButtonControl1.Visible = True
            CxButtonControl2.Visible = True
            CxButtonControl2.Visible = False
            CxButtonControl3.Visible = False
            CxButtonControl4.Visible = False
            viewposts_control1close()
            CxButtonControl1.Refresh()

            TextBox1.Text = docstring
            TextBox1.Update()
        End If

    End Sub

    Private Sub CxButtonControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CxButtonControl1.Click
        ' All three modes do the same thing: show UIForm and hide this form. Resize polling then
        ' moves to UIForm and stops here.
        If Me.Tag = "ViewPosts" Then 'back
            UIForm.Show()
            UIForm.BringToFront()
            Me.Hide()
            UIForm.TimerScreen.Enabled = True
            Me.TimerScreen.Enabled = False
        End If
        If Me.Tag = "AppComments" Then
            UIForm.Show()
            UIForm.BringToFront()
            Me.Hide()
            UIForm.TimerScreen.Enabled = True
            Me.TimerScreen.Enabled = False
        End If

        If Me.Tag = "AppInfo" Then
            UIForm.Show()
            UIForm.BringToFront()
            Me.Hide()
            UIForm.TimerScreen.Enabled = True
            Me.TimerScreen.Enabled = False
        End If

    End Sub

    Private Sub CxButtonControl2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CxButtonControl2.Click
        ' Reply to a forum post, with a length allowance that depends on cxdollars.
        If Me.Tag = "ViewPosts" Then 'reply
            InputPosts.Tag = "ForumPost"
            ' Below 200 allows 300 characters and lines, and 200 or more allows 1000. For example,
            ' 150 gives 300.
            If cxdollars < 200 Then
                InputPosts.maxchrs = 300
                InputPosts.maxlines = 300
            Else
                InputPosts.maxchrs = 1000
                InputPosts.maxlines = 1000
            End If
            ' Label shows the limit, such as "300 Chrs".
            InputPosts.LabelChrs.Text = InputPosts.maxchrs.ToString & " Chrs"

            ' Runs after Tag and the limits are set, so InputPosts lays out for this mode.
            InputPosts.setupscreen()

            InputPosts.Show()
            InputPosts.BringToFront()
            InputPosts.TimerScreen.Enabled = True
            Me.TimerScreen.Enabled = False
        End If
        If Me.Tag = "AppComments" Then 'reply

            InputPosts.Tag = "AppComments"
            ' Comments get a fixed 300 limit whatever the cxdollars value.
            InputPosts.maxchrs = 300
            InputPosts.maxlines = 300
            InputPosts.LabelChrs.Text = InputPosts.maxchrs.ToString & " Chrs"
            InputPosts.setupscreen()

            InputPosts.Show()
            InputPosts.BringToFront()
            InputPosts.TimerScreen.Enabled = True
            Me.TimerScreen.Enabled = False
        End If

    End Sub

    Private Sub TimerScreen_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerScreen.Tick
        ' Only width is compared, so a change in height alone does not trigger a new layout.
        If Me.Width <> Me.screenwidth Then
            setupscreen()
            ' Recorded after the layout, so the next tick stays idle until the width changes
            ' again.
            screenwidth = Me.Width
        End If

    End Sub

    Private Sub InputView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Seeds the baseline so that the first tick does not redo the layout unless the width has
        ' changed since load.
        screenwidth = Me.Width
    End Sub
End Class
