' Lists scanned applications eight to a page and acts on the one selected. Each slot is a picture
' box with a name label and a backing panel. loadscreen fills the slots from the shared appcount,
' appnames, appicon and apppath, starting at screenarray, and then leaves screenarray eight past
' that page's start. Because of that, the right arrow simply calls it again and the left arrow
' steps back sixteen. A slot click, or the first slot of each drawn page, sets currentapp through
' findapp, and the menu items launch, add a shortcut for, or search the web for that app.
Imports System.IO
Public Class EXEScan
    ''' <summary>
    ''' Index into the shared app arrays of the next app to draw. After each loadscreen that draws a
    ''' page it equals that page's start plus eight, and it is 0 before any page is shown.
    ''' </summary>
    Public screenarray As Integer = 0
    ''' <summary>
    ''' Index of the selected app as returned by findapp, so it is -1 if the label's name was not
    ''' found.
    ''' </summary>
    Public currentapp As Integer = 0
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' UIForm is prepared before it is shown, and its screen timer is only started after this
        ' form is hidden.
        UIEngine.UIsetupscreen()
        UIForm.Show()
        UIForm.BringToFront()
        Me.Hide()
        UIForm.TimerScreen.Enabled = True
    End Sub
    ''' <summary>
    ''' Draws the page that begins at screenarray. With appcount 20, a call from 0 shows apps 0-7
    ''' and ends at 8, with left hidden and right shown. Right then shows 8-15 and ends at 16. Right
    ''' again fills slots 1-4 with 16-19, finds 20 not below appcount at slot 5, hides right and
    ''' adds 4 to reach 24. Left then subtracts 16 to get 8 and redraws 8-15.
    ''' </summary>
    Public Sub loadscreen()
        ' When no app remains at screenarray nothing changes, so an empty list or an extra right
        ' click leaves the current page as it is.
        If appcount > screenarray Then
            PictureBox1.Image = Nothing
            Label1.Text = ""
            PictureBox2.Image = Nothing
            Label2.Text = ""
            PictureBox3.Image = Nothing
            Label3.Text = ""
            PictureBox4.Image = Nothing
            Label4.Text = ""
            PictureBox5.Image = Nothing
            Label5.Text = ""
            PictureBox6.Image = Nothing
            Label6.Text = ""
            PictureBox7.Image = Nothing
            Label7.Text = ""
            PictureBox8.Image = Nothing
            Label8.Text = ""
            ' Every slot is cleared and disabled first, so a short last page shows no stale icons
            ' and its empty slots ignore clicks.
            PictureBox1.Enabled = False
            PictureBox2.Enabled = False
            PictureBox3.Enabled = False
            PictureBox4.Enabled = False
            PictureBox5.Enabled = False
            PictureBox6.Enabled = False
            PictureBox7.Enabled = False
            PictureBox8.Enabled = False
            clearbacks()

            PictureBox1.Image = appicon(screenarray)
            Label1.Text = appnames(screenarray)
            PictureBox1.Enabled = True
            ' Slot 1 is always filled at this point, so the first app of every drawn page becomes
            ' currentapp.
            selecticon1()
            screenarray = screenarray + 1

            If appcount > screenarray Then
                PictureBox2.Image = appicon(screenarray)
                Label2.Text = appnames(screenarray)
                PictureBox2.Enabled = True
            Else
                ' Each early exit hides the right arrow and adds whatever brings screenarray to
                ' page start plus eight (here 7, from start plus 1). This keeps the left arrow's
                ' minus sixteen landing on the previous page.
                PictureBoxright.Visible = False
                ' For page starts that are multiples of eight, screenarray - 8 > 0 holds only when
                ' the page does not start at 0.
                If screenarray - 8 > 0 Then
                    PictureBoxleft.Visible = True
                End If
                screenarray = screenarray + 7
                Exit Sub
            End If
            screenarray = screenarray + 1
            If appcount > screenarray Then
                PictureBox3.Image = appicon(screenarray)
                Label3.Text = appnames(screenarray)
                PictureBox3.Enabled = True
            Else
                PictureBoxright.Visible = False
                If screenarray - 8 > 0 Then
                    PictureBoxleft.Visible = True
                End If
                screenarray = screenarray + 6
                Exit Sub
            End If
            screenarray = screenarray + 1
            If appcount > screenarray Then
                PictureBox4.Image = appicon(screenarray)
                Label4.Text = appnames(screenarray)
                PictureBox4.Enabled = True
            Else
                PictureBoxright.Visible = False
                If screenarray - 8 > 0 Then
                    PictureBoxleft.Visible = True
                End If
                screenarray = screenarray + 5
                Exit Sub
            End If
            screenarray = screenarray + 1
            If appcount > screenarray Then
                PictureBox5.Image = appicon(screenarray)
                Label5.Text = appnames(screenarray)
                PictureBox5.Enabled = True
            Else
                PictureBoxright.Visible = False
                If screenarray - 8 > 0 Then
                    PictureBoxleft.Visible = True
                End If
                screenarray = screenarray + 4
                Exit Sub
            End If
            screenarray = screenarray + 1
            If appcount > screenarray Then
                PictureBox6.Image = appicon(screenarray)
                Label6.Text = appnames(screenarray)
                PictureBox6.Enabled = True
            Else
                PictureBoxright.Visible = False
                If screenarray - 8 > 0 Then
                    PictureBoxleft.Visible = True
                End If
                screenarray = screenarray + 3
                Exit Sub
            End If
            screenarray = screenarray + 1
            If appcount > screenarray Then
                PictureBox7.Image = appicon(screenarray)
                Label7.Text = appnames(screenarray)
                PictureBox7.Enabled = True
            Else
                PictureBoxright.Visible = False
                If screenarray - 8 > 0 Then
                    PictureBoxleft.Visible = True
                End If
                screenarray = screenarray + 2
                Exit Sub
            End If
            screenarray = screenarray + 1
            If appcount > screenarray Then
                PictureBox8.Image = appicon(screenarray)
                Label8.Text = appnames(screenarray)
                PictureBox8.Enabled = True
            Else
                PictureBoxright.Visible = False
                If screenarray - 8 > 0 Then
                    PictureBoxleft.Visible = True
                End If
                screenarray = screenarray + 1
                Exit Sub
            End If
            ' On a full page screenarray is now start plus eight. Left shows from the second page
            ' on, and right shows only if apps remain past this page.
            screenarray = screenarray + 1
            If screenarray - 8 > 0 Then
                PictureBoxleft.Visible = True
            Else
                PictureBoxleft.Visible = False
            End If
            If appcount > screenarray Then
                PictureBoxright.Visible = True
            Else
                PictureBoxright.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects the app named in this slot's label. The backing panel turns white, Update forces the
    ''' repaint so the flash is seen, and the last clearbacks turns it black again. The handlers for
    ''' slots 2 to 8 below do the same for their own slot.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        clearbacks()
        ' Lookup is by label text, so with duplicate names the first matching index wins, not
        ' necessarily the clicked slot's app.
        currentapp = findapp(Label1.Text)
        Panel1_back.BackColor = Color.White
        Me.Update()
        PictureBoxCurrentApp.Image = appicon(currentapp)
        LabelAppName.Text = appnames(currentapp)
        clearbacks()
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        clearbacks()
        currentapp = findapp(Label2.Text)
        Panel2_back.BackColor = Color.White
        Me.Update()
        PictureBoxCurrentApp.Image = appicon(currentapp)
        LabelAppName.Text = appnames(currentapp)
        clearbacks()
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        clearbacks()
        currentapp = findapp(Label3.Text)
        Panel3_back.BackColor = Color.White
        Me.Update()
        PictureBoxCurrentApp.Image = appicon(currentapp)
        LabelAppName.Text = appnames(currentapp)
        clearbacks()
    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        clearbacks()
        currentapp = findapp(Label4.Text)
        Panel4_back.BackColor = Color.White
        Me.Update()
        PictureBoxCurrentApp.Image = appicon(currentapp)
        LabelAppName.Text = appnames(currentapp)
        clearbacks()
    End Sub

    Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.Click
        clearbacks()
        currentapp = findapp(Label5.Text)
        Panel5_back.BackColor = Color.White
        Me.Update()
        PictureBoxCurrentApp.Image = appicon(currentapp)
        LabelAppName.Text = appnames(currentapp)
        clearbacks()
    End Sub

    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox6.Click
        clearbacks()
        currentapp = findapp(Label6.Text)
        Panel6_back.BackColor = Color.White
        Me.Update()
        PictureBoxCurrentApp.Image = appicon(currentapp)
        LabelAppName.Text = appnames(currentapp)
        clearbacks()
    End Sub

    Private Sub PictureBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox7.Click
        clearbacks()
        currentapp = findapp(Label7.Text)
        Panel7_back.BackColor = Color.White
        Me.Update()
        PictureBoxCurrentApp.Image = appicon(currentapp)
        LabelAppName.Text = appnames(currentapp)
        clearbacks()
    End Sub

    Private Sub PictureBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox8.Click
        clearbacks()
        currentapp = findapp(Label8.Text)
        Panel8_back.BackColor = Color.White
        Me.Update()
        PictureBoxCurrentApp.Image = appicon(currentapp)
        LabelAppName.Text = appnames(currentapp)
        clearbacks()
    End Sub

    Private Sub PictureBoxleft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxleft.Click
        ' Only steps back when this is not the first page. Subtracting sixteen undoes this page's
        ' eight and the previous page's eight, so 16 returns to 0.
        If screenarray - 8 > 0 Then
            screenarray = screenarray - 16
            loadscreen()
        End If
    End Sub

    Private Sub PictureBoxright_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxright.Click
        ' screenarray already points past the current page, so reloading draws the next one.
        loadscreen()
    End Sub

    ''' <summary>
    ''' Resets every slot highlight to black and repaints at once instead of waiting for the message
    ''' loop.
    ''' </summary>
    Private Sub clearbacks()
        Panel1_back.BackColor = Color.Black
        Panel2_back.BackColor = Color.Black
        Panel3_back.BackColor = Color.Black
        Panel4_back.BackColor = Color.Black
        Panel5_back.BackColor = Color.Black
        Panel6_back.BackColor = Color.Black
        Panel7_back.BackColor = Color.Black
        Panel8_back.BackColor = Color.Black
        Me.Update()
    End Sub

    ''' <summary>
    ''' Linear search over the first appcount names that returns the first exact match, or -1 when
    ''' none matches. Callers use the result directly as an array index.
    ''' </summary>
    Public Function findapp(ByVal nameofapp As String) As Integer
        For count As Integer = 0 To appcount - 1
            If appnames(count) = nameofapp Then
                Return count
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Applies the same flash-and-select as a slot click to slot 1, each time loadscreen draws a
    ''' page.
    ''' </summary>
    Public Sub selecticon1()
        clearbacks()
        currentapp = findapp(Label1.Text)
        Panel1_back.BackColor = Color.White
        Me.Update()
        PictureBoxCurrentApp.Image = appicon(currentapp)
        LabelAppName.Text = appnames(currentapp)
        clearbacks()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Try
            ' Starts the selected app's path with no arguments, and any failure is shown in a
            ' message box instead of propagating.
            System.Diagnostics.Process.Start(apppath(currentapp), Nothing)
        Catch ex As Exception
            MessageBox.Show("Eroor activating EXE", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        ' The prefix is the path length plus 2 for the surrounding quote characters, so a
        ' 10-character path writes 12# followed by the quoted path.
        Dim pathlen As Integer = apppath(currentapp).Length + 2
        Try
            ' The shortcut file is named after the app and replaced if it already exists, because
            ' append is False.
            Using tw As StreamWriter = New StreamWriter("\windows\start menu\programs\" + appnames(currentapp) + ".lnk", False)
                ' write a line of text to the file
                tw.WriteLine(pathlen.ToString + "#" + """" + apppath(currentapp) + """")
                ' the stream is closed at End Using, also when the write fails
            End Using
            MessageBox.Show("Shortcut added to" + Chr(13) + "Start / Programs", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        Catch ex As Exception
            MessageBox.Show("Error adding shortcut", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Try
            ' Opens the device browser on a web search for the app name with .exe appended.
            ' EscapeDataString percent-encodes spaces and symbols in the name so that it stays one
            ' query value.
            System.Diagnostics.Process.Start("windows\iexplore.exe", "http://www.google.com/m?q=windows+mobile+" + Uri.EscapeDataString(appnames(currentapp)) + ".exe")
        Catch ex As Exception
            MessageBox.Show("Error attempting to open Internet Explorer")
        End Try
    End Sub
End Class
