''' <summary>
''' Shows a paged launcher of eight icon slots over the app list held in APIS (appcount, appnames,
''' appicon, apppath) and starts the chosen program. loadscreen fills the slots from screenarray
''' onward. It leaves screenarray pointing at the start of the next page, which the right arrow
''' reuses directly and the left arrow rewinds by sixteen. Each slot click maps its label text back
''' to an index with findapp, lights that slot's back panel while Process.Start runs, then resets
''' the highlights through clearbacks. The menu item hands control back to UIForm and hides this
''' form.
''' </summary>
Public Class MyApps


    ''' <summary>
    ''' Index of the first app to draw on the next loadscreen call. After any call that draws, it
    ''' equals the shown page's start plus 8, even when the page is only partly filled.
    ''' </summary>
    Public screenarray As Integer = 0

    ''' <summary>
    ''' Index into the APIS arrays of the last clicked slot, as found by findapp; -1 when the label
    ''' text matched no name.
    ''' </summary>
    Public currentapp As Integer = 0

    ''' <summary>
    ''' Switches back to UIForm. Its screen is set up before it is shown, this form is hidden, and
    ''' its screen timer is switched on last.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        UIEngine.UIsetupscreen()
        UIForm.Show()
        UIForm.BringToFront()
        Me.Hide()
        UIForm.TimerScreen.Enabled = True

    End Sub
    ''' <summary>
    ''' Draws one page of up to eight apps starting at screenarray. It does nothing at all when
    ''' screenarray is not below appcount, which includes appcount 0.
    ''' </summary>
    Public Sub loadscreen()
        If APIS.appcount > screenarray Then
            ' Blanks and disables every slot first, so leftovers from a fuller previous page
            ' cannot be seen or clicked; a disabled PictureBox raises no Click.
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
            PictureBox1.Enabled = False
            PictureBox2.Enabled = False
            PictureBox3.Enabled = False
            PictureBox4.Enabled = False
            PictureBox5.Enabled = False
            PictureBox6.Enabled = False
            PictureBox7.Enabled = False
            PictureBox8.Enabled = False
            clearbacks()

            ' Slot 1 is always filled because the outer test already proved that index screenarray
            ' exists.
            PictureBox1.Image = APIS.appicon(screenarray)
            Label1.Text = APIS.appnames(screenarray)
            PictureBox1.Enabled = True
            screenarray = screenarray + 1
            If APIS.appcount > screenarray Then
                PictureBox2.Image = APIS.appicon(screenarray)
                Label2.Text = APIS.appnames(screenarray)
                PictureBox2.Enabled = True
            Else
                ' Ran out of apps: hide the right arrow, show the left one when this is not the
                ' first page, and pad screenarray so it lands on page start plus 8, the same value
                ' a full page leaves. Example with appcount 11 and a page starting at 8: slot 4
                ' fails at index 11, 11-8=3 so left shows, and 11+5 gives 16.
                PictureBoxright.Visible = False

                If screenarray - 8 > 0 Then PictureBoxleft.Visible = True
                screenarray = screenarray + 7
                Exit Sub
            End If
            screenarray = screenarray + 1
            If APIS.appcount > screenarray Then
                PictureBox3.Image = APIS.appicon(screenarray)
                Label3.Text = APIS.appnames(screenarray)
                PictureBox3.Enabled = True
            Else
                PictureBoxright.Visible = False

                If screenarray - 8 > 0 Then PictureBoxleft.Visible = True
                ' Each later slot pads by one less, because screenarray has already advanced by
                ' one more, so the result is always page start plus 8.
                screenarray = screenarray + 6
                Exit Sub
            End If
            screenarray = screenarray + 1
            If APIS.appcount > screenarray Then
                PictureBox4.Image = APIS.appicon(screenarray)
                Label4.Text = APIS.appnames(screenarray)
                PictureBox4.Enabled = True
            Else
                PictureBoxright.Visible = False

                If screenarray - 8 > 0 Then PictureBoxleft.Visible = True
                screenarray = screenarray + 5
                Exit Sub
            End If
            screenarray = screenarray + 1
            If APIS.appcount > screenarray Then
                PictureBox5.Image = APIS.appicon(screenarray)
                Label5.Text = APIS.appnames(screenarray)
                PictureBox5.Enabled = True
            Else
                PictureBoxright.Visible = False

                If screenarray - 8 > 0 Then PictureBoxleft.Visible = True
                screenarray = screenarray + 4
                Exit Sub
            End If
            screenarray = screenarray + 1
            If APIS.appcount > screenarray Then
                PictureBox6.Image = APIS.appicon(screenarray)
                Label6.Text = APIS.appnames(screenarray)
                PictureBox6.Enabled = True
            Else
                PictureBoxright.Visible = False

                If screenarray - 8 > 0 Then PictureBoxleft.Visible = True
                screenarray = screenarray + 3
                Exit Sub
            End If
            screenarray = screenarray + 1
            If APIS.appcount > screenarray Then
                PictureBox7.Image = APIS.appicon(screenarray)
                Label7.Text = APIS.appnames(screenarray)
                PictureBox7.Enabled = True
            Else
                PictureBoxright.Visible = False

                If screenarray - 8 > 0 Then PictureBoxleft.Visible = True
                screenarray = screenarray + 2
                Exit Sub
            End If
            screenarray = screenarray + 1
            If APIS.appcount > screenarray Then
                PictureBox8.Image = APIS.appicon(screenarray)
                Label8.Text = APIS.appnames(screenarray)
                PictureBox8.Enabled = True
            Else
                PictureBoxright.Visible = False

                If screenarray - 8 > 0 Then PictureBoxleft.Visible = True
                screenarray = screenarray + 1
                Exit Sub
            End If
            ' Full page: screenarray is now page start plus 8. The left arrow shows only past the
            ' first page, and the right arrow only when an app exists at index screenarray.
            screenarray = screenarray + 1
            If screenarray - 8 <= 0 Then
                PictureBoxleft.Visible = False
            Else
                PictureBoxleft.Visible = True

            End If
            If APIS.appcount > screenarray Then
                PictureBoxright.Visible = True
            Else
                PictureBoxright.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The seven other slot handlers repeat this one with their own label and panel. The app is
    ''' found by label text, so apps sharing a name all launch the first match.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        clearbacks()
        currentapp = findapp(Label1.Text)

        Panel1_back.BackColor = Color.White
        ' Forces the white highlight to paint now, before Process.Start blocks the UI thread.
        Me.Update()
        Try
            ' Reading the path sits inside the Try with the start itself, so an exception from
            ' either ends in the message box.
            System.Diagnostics.Process.Start(APIS.apppath(currentapp), Nothing)
        Catch ex As Exception
            MessageBox.Show("Error starting App")
        End Try
        ' The highlight is removed whether or not the start succeeded.
        clearbacks()

    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click

        clearbacks()
        currentapp = findapp(Label2.Text)

        Panel2_back.BackColor = Color.White
        Me.Update()
        Try
            System.Diagnostics.Process.Start(APIS.apppath(currentapp), Nothing)
        Catch ex As Exception
            MessageBox.Show("Error starting App")
        End Try
        clearbacks()

    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click

        clearbacks()
        currentapp = findapp(Label3.Text)
        Panel3_back.BackColor = Color.White
        Me.Update()
        Try
            System.Diagnostics.Process.Start(APIS.apppath(currentapp), Nothing)
        Catch ex As Exception
            MessageBox.Show("Error starting App")
        End Try
        clearbacks()

    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click

        clearbacks()
        currentapp = findapp(Label4.Text)

        Panel4_back.BackColor = Color.White
        Me.Update()
        Try
            System.Diagnostics.Process.Start(APIS.apppath(currentapp), Nothing)
        Catch ex As Exception
            MessageBox.Show("Error starting App")
        End Try
        clearbacks()

    End Sub

    Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.Click

        clearbacks()
        currentapp = findapp(Label5.Text)

        Panel5_back.BackColor = Color.White
        Me.Update()
        Try
            System.Diagnostics.Process.Start(APIS.apppath(currentapp), Nothing)
        Catch ex As Exception
            MessageBox.Show("Error starting App")
        End Try
        clearbacks()

    End Sub

    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox6.Click

        clearbacks()
        currentapp = findapp(Label6.Text)

        Panel6_back.BackColor = Color.White
        Me.Update()
        Try
            System.Diagnostics.Process.Start(APIS.apppath(currentapp), Nothing)
        Catch ex As Exception
            MessageBox.Show("Error starting App")
        End Try
        clearbacks()

    End Sub

    Private Sub PictureBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox7.Click

        clearbacks()
        currentapp = findapp(Label7.Text)

        Panel7_back.BackColor = Color.White
        Me.Update()
        Try
            System.Diagnostics.Process.Start(APIS.apppath(currentapp), Nothing)
        Catch ex As Exception
            MessageBox.Show("Error starting App")
        End Try
        clearbacks()

    End Sub

    Private Sub PictureBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox8.Click
        clearbacks()
        currentapp = findapp(Label8.Text)

        Panel8_back.BackColor = Color.White
        Me.Update()
        Try
            System.Diagnostics.Process.Start(APIS.apppath(currentapp), Nothing)
        Catch ex As Exception
            MessageBox.Show("Error starting App")
        End Try
        clearbacks()

    End Sub

    ''' <summary>
    ''' Only acts past the first page (screenarray above 8). Subtracting 16 undoes the +8 that
    ''' loadscreen left and steps back one page. Example: screenarray 16 becomes 0, and loadscreen
    ''' redraws apps 0 to 7.
    ''' </summary>
    Private Sub PictureBoxleft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxleft.Click
        If screenarray - 8 <= 0 Then
            Exit Sub
        End If
        screenarray = screenarray - 16
        loadscreen()
    End Sub

    Private Sub PictureBoxright_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxright.Click
        ' screenarray already holds the next page's start, so redrawing is enough to page forward.
        loadscreen()
    End Sub

    ''' <summary>
    ''' Resets all eight highlight panels to black and repaints at once, so the change shows even
    ''' while a click handler is still running.
    ''' </summary>
    Private Sub clearbacks()
        Panel1_back.BackColor = System.Drawing.Color.Black
        Panel2_back.BackColor = System.Drawing.Color.Black
        Panel3_back.BackColor = System.Drawing.Color.Black
        Panel4_back.BackColor = System.Drawing.Color.Black
        Panel5_back.BackColor = System.Drawing.Color.Black
        Panel6_back.BackColor = System.Drawing.Color.Black
        Panel7_back.BackColor = System.Drawing.Color.Black
        Panel8_back.BackColor = System.Drawing.Color.Black
        Me.Update()
    End Sub
    ''' <summary>
    ''' Linear search over the first appcount names that returns the first exact match, or -1 when
    ''' none exists.
    ''' </summary>
    Public Function findapp(ByVal nameofapp As String) As Integer
        Dim i As Integer
        For i = 0 To APIS.appcount - 1
            If APIS.appnames(i) = nameofapp Then
                Return i
            End If
        Next
        Return -1
    End Function

End Class
