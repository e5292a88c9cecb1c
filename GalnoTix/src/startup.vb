Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' Drives the login screen. On load it deletes one stored profile file, refills the user name and
''' email boxes from a remembered-login file, and closes the splash form. Clicking the login picture
''' looks the user up by name through galnotixcon, checks the email ignoring case, copies the user's
''' row into shared globals, and bumps LogCount and LogDate. It then reads or creates the local
''' profile and settings files, skins buttons on several other forms, fills the main menu list and
''' shows UIForm. The remember checkbox keeps the remembered-login file in step with the two text
''' boxes, and editing either box unchecks it.
''' </summary>
Public Class startup
    Private Sub startup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        '****************************THIS PART DELETES SAVED PRO INFO ONLY ON PRODUCTION VERSION
        If File.Exists(Path.Combine("windows", "cbprofsys35.dat")) = True Then
            ' The file is deleted on every load of this form, whatever it holds. A failed delete
            ' is ignored so the form still opens.
            Try
                File.Delete(Path.Combine("windows", "cbprofsys35.dat"))
            Catch ex As Exception
            End Try
        End If

        '****************************************************************************

        If File.Exists(Path.Combine("windows", "cbloginsys35.dat")) = True Then ' open user details and load to login
            Dim line As String

            ' The remembered login is read as two lines, user name then email. Setting each box
            ' fires its TextChanged handler, which unchecks the remember box. That is why the box
            ' is checked only after both boxes are filled. Checking it fires CheckedChanged, which
            ' writes the same two values back to the file.
            Dim myFile As New IO.StreamReader("windows\cbloginsys35.dat")
            line = myFile.ReadLine
            Me.TextBoxUserName.Text = line
            line = myFile.ReadLine
            Me.TextBoxemail.Text = line
            myFile.Close()
            Me.CheckBoxremember.Checked = True
        End If

        Me.CxProgressBar.fillimage = My.Resources.images.galnotixbuttonselect

        ' The splash form is dropped only once the login screen's fields and progress bar image
        ' are set.
        SplashScreenform.Dispose()
        SplashScreenform.Close()

    End Sub


    ''' <summary>
    ''' If a registration file exists, shows the address stored in it. Otherwise opens the
    ''' registration form.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        'Check to see whether the user has already registered
        If File.Exists(Path.Combine("windows", "cbregsys35.dat")) = True Then
            Dim line As String
            Dim myFile As New IO.StreamReader("windows\cbregsys35.dat")
            ' The first line is read and discarded. Only the second line, taken as the registered
            ' email, goes into the message, where it appears twice.
            line = myFile.ReadLine

            line = myFile.ReadLine
            MessageBox.Show("You have already registered with" & Chr(13) & "Email '" & line & "'" & Chr(13) & "contact support@helpdesk.example" & Chr(13) & "using '" & line & "'" & Chr(13) & "if you have forgotten" & Chr(13) & "your username")
            myFile.Close()


        Else
            'Load the registration form
            register.Show()
            register.BringToFront()

        End If


    End Sub

    ''' <summary>
    ''' Any edit to the name or email clears the remember box. Through
    ''' CheckBoxremember_CheckStateChanged this deletes the saved login file, so the saved pair is
    ''' dropped once the typed values change.
    ''' </summary>
    Private Sub TextBoxUserName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxUserName.TextChanged
        CheckBoxremember.Checked = False
    End Sub

    Private Sub TextBoxemail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxemail.TextChanged
        CheckBoxremember.Checked = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        license.Show()
        license.BringToFront()
    End Sub

    ''' <summary>
    ''' Logs in, loads local settings, prepares the other forms and shows UIForm. The progress bar
    ''' shows 20, 40, 60, 80 and 100 for the login phase, then restarts for the setup phase.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click

        LabelLogin.Visible = True
        LabelLogin.Text = "Logging In ..."
        LabelLogin.Refresh()
        CxProgressBar.Visible = True
        CxProgressBar.FillValue = 20
        CxProgressBar.Refresh()

        Dim lngcount As Integer
        Dim cmd As New System.Data.SqlClient.SqlCommand
        Dim reader As SqlDataReader
        Dim sqlstring As String
        Dim userfound As Boolean = False
        Dim number As Short

        ' The shared connection galnotixcon is used as it stands. ExecuteReader needs it to be
        ' open already.
        cmd.Connection = galnotixcon
        sqlstring = "SELECT * FROM Users WHERE Username=@Username"
        cmd.CommandText = sqlstring
        cmd.Parameters.AddWithValue("@Username", TextBoxUserName.Text)

        reader = cmd.ExecuteReader()

        ' Only the first matching row is used. Its columns are copied into shared globals before
        ' the email is checked, so after a wrong email these globals still hold the found user's
        ' values.
        If reader.Read() Then

            username = reader.Item("Username")
            userlocation = reader.Item("Location")
            adminlevel = reader.Item("AdminLevel")
            userpword = reader.Item("Email")
            accountID = reader.Item("UserID")
            cxdollars = reader.Item("CXDollars")
            cxbalance = reader.Item("CXBalance")
            downloadspeed = reader.Item("DownloadSpeed")
            userfound = True

        Else

            userfound = False
        End If

        CxProgressBar.FillValue = 40
        CxProgressBar.Refresh()

        If userfound = False Then
            PictureBox2.Enabled = True
            Me.Update()
            MessageBox.Show("Username not found", "Not found", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            ' Each failure path closes the reader before leaving. It also hides the label and bar
            ' and resets the bar to 0, so the screen is ready for another try.
            reader.Close()
            LabelLogin.Visible = False
            CxProgressBar.Visible = False
            CxProgressBar.FillValue = 0
            Exit Sub
        Else
            ' The Email column, held in userpword, is compared with the email box ignoring case.
            ' For example, "Ab" matches "aB".
            If userpword.ToLower <> TextBoxemail.Text.ToLower Then
                PictureBox2.Enabled = True
                Me.Update()
                MessageBox.Show("Email not found", "Not found", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                reader.Close()
                LabelLogin.Visible = False
                CxProgressBar.Visible = False
                CxProgressBar.FillValue = 0
                Exit Sub
            End If

        End If

        ' LogCount is taken from the reader while it is still open, then incremented; a stored 4
        ' becomes 5. The reader must be closed before the same connection can run the UPDATE.
        lngcount = reader.Item("LogCount")
        lngcount = lngcount + 1
        reader.Close()
        CxProgressBar.FillValue = 60
        CxProgressBar.Refresh()

        ' The same command object is reused. The @Username parameter added for the SELECT is still
        ' attached and picks the row to update, so only the two new parameters are added.
        sqlstring = "UPDATE Users SET LogCount=@LogCount,LogDate=@LogDate WHERE Username=@Username"
        cmd.CommandText = sqlstring

        cmd.Parameters.AddWithValue("@LogCount", lngcount)
        cmd.Parameters.AddWithValue("@LogDate", Now)

        ' If the update fails, the error is swallowed and the login continues with the values
        ' already loaded.
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try
        CxProgressBar.FillValue = 80
        CxProgressBar.Refresh()

        'Check for file location and details

        If File.Exists(Path.Combine("windows", "cbprofsys4.dat")) = True Then

            Try
                ' Profile file layout: license text, then three flags for max screen, show ads and
                ' the SD card box on MyProfile, then picksamnt. Any flag line other than "1",
                ' including a missing line, counts as off. Any read error is ignored.
                Dim myFile As New IO.StreamReader("windows\cbprofsys4.dat")
                profile_license = myFile.ReadLine
                If myFile.ReadLine = "1" Then
                    profile_MaxScreen = True
                Else
                    profile_MaxScreen = False
                End If
                If myFile.ReadLine = "1" Then
                    profile_ShowADS = True
                Else
                    profile_ShowADS = False
                End If
                If myFile.ReadLine = "1" Then
                    MyProfile.CheckBoxSDCard.CheckState = CheckState.Checked
                Else
                    MyProfile.CheckBoxSDCard.CheckState = CheckState.Unchecked
                End If

                picksamnt = myFile.ReadLine
                myFile.Close()
            Catch ex As Exception

            End Try

        Else
            Try
                Dim sw As StreamWriter
                ' When the file is missing, a default profile is written in the same five-line
                ' layout. These defaults are not copied into the globals now; they are read on a
                ' later login, when the file exists.
                sw = New StreamWriter("windows\cbprofsys4.dat", False)
                sw.WriteLine("FREE / DEMO")
                sw.WriteLine("0")
                sw.WriteLine("1")
                sw.WriteLine("0")
                sw.WriteLine("10")
                sw.Close()

            Catch ex As Exception

            End Try
            
        End If

        ' This file is read after the profile file. Where both exist, its license, screen, ads and
        ' picksamnt values replace the ones just read. CBool and CInt throw on text they cannot
        ' convert. The Catch then keeps the fields set before the failing line, and the rest keep
        ' their earlier values.
        If File.Exists(Path.Combine("windows", "CX50Settings.dat")) = True Then
            Try
                Dim settingsfile As New IO.StreamReader("windows\CX50Settings.dat")
                profile_license = settingsfile.ReadLine
                storecabs = settingsfile.ReadLine
                profile_MaxScreen = CBool(settingsfile.ReadLine)
                profile_ShowADS = CBool(settingsfile.ReadLine)
                picksamnt = settingsfile.ReadLine
                nooftitles = CInt(settingsfile.ReadLine)
                nooftopics = CInt(settingsfile.ReadLine)
                noofwallpapers = CInt(settingsfile.ReadLine)
                settingsfile.Close()
            Catch ex As Exception
            End Try
        End If

        CxProgressBar.FillValue = 100
        CxProgressBar.Refresh()
        LabelLogin.Text = "Initializing ..."
        LabelLogin.Refresh()

        ' The bar restarts at 0 and climbs 15, 30, 50, 75 and 100 while the other forms are
        ' prepared.
        CxProgressBar.FillValue = 0
        CxProgressBar.Refresh()

        'Array for buttons flipflop effect
        UIForm.CxButton1.pressedimage = My.Resources.images.galnotixbuttonselect
        ' Every skinned button gets the select image as pressedimage and a grey or option image as
        ' backimage. The same pattern repeats for UIForm, ViewPosts, InputPosts, MyProfile and
        ' Removecabs.
        UIForm.CxButton1.backimage = My.Resources.images.galnotixbuttongrey1
        UIForm.CxButton2.pressedimage = My.Resources.images.galnotixbuttonselect
        UIForm.CxButton2.backimage = My.Resources.images.galnotixbuttongrey1
        UIForm.CxButton3.pressedimage = My.Resources.images.galnotixbuttonselect
        UIForm.CxButton3.backimage = My.Resources.images.galnotixbuttongrey1
        UIForm.CxButton4.pressedimage = My.Resources.images.galnotixbuttonselect
        UIForm.CxButton4.backimage = My.Resources.images.galnotixbuttongrey1
        UIForm.CxButton5.pressedimage = My.Resources.images.galnotixbuttonselect
        UIForm.CxButton5.backimage = My.Resources.images.galnotixbuttongrey1
        UIForm.CxButton6.pressedimage = My.Resources.images.galnotixbuttonselect
        UIForm.CxButton6.backimage = My.Resources.images.galnotixbuttongrey1

        CxProgressBar.FillValue = 15
        CxProgressBar.Refresh()

        UIForm.CxAppButton1.backimage = My.Resources.images.galnotixbuttongrey1
        UIForm.CxAppButton1.pressedimage = My.Resources.images.galnotixbuttonselect

        UIForm.CxAppButton2.backimage = My.Resources.images.galnotixbuttongrey1
        UIForm.CxAppButton2.pressedimage = My.Resources.images.galnotixbuttonselect

        UIForm.CxAppButton3.backimage = My.Resources.images.galnotixbuttongrey1
        UIForm.CxAppButton3.pressedimage = My.Resources.images.galnotixbuttonselect

        UIForm.CxAppButton4.backimage = My.Resources.images.galnotixbuttongrey1
        UIForm.CxAppButton4.pressedimage = My.Resources.images.galnotixbuttonselect

        UIForm.CxAppButton5.backimage = My.Resources.images.galnotixbuttongrey1
        UIForm.CxAppButton5.pressedimage = My.Resources.images.galnotixbuttonselect
        CxProgressBar.FillValue = 30
        CxProgressBar.Refresh()

        UIForm.CxButtonControl1.pressedimage = My.Resources.images.galnotixbuttonselect
        UIForm.CxButtonControl1.backimage = My.Resources.images.galnotixbuttonoption
        UIForm.CxButtonControl2.pressedimage = My.Resources.images.galnotixbuttonselect
        UIForm.CxButtonControl2.backimage = My.Resources.images.galnotixbuttonoption
        UIForm.CxButtonControl3.pressedimage = My.Resources.images.galnotixbuttonselect
        UIForm.CxButtonControl3.backimage = My.Resources.images.galnotixbuttonoption
        UIForm.CxButtonControl4.pressedimage = My.Resources.images.galnotixbuttonselect
        UIForm.CxButtonControl4.backimage = My.Resources.images.galnotixbuttonoption

        UIForm.CxButtonOption1.pressedimage = My.Resources.images.galnotixbuttonselect
        UIForm.CxButtonOption1.backimage = My.Resources.images.galnotixbuttongrey2

        UIForm.CxButtonOption2.pressedimage = My.Resources.images.galnotixbuttonselect
        UIForm.CxButtonOption2.backimage = My.Resources.images.galnotixbuttongrey2

        UIForm.CxButtonOption3.pressedimage = My.Resources.images.galnotixbuttonselect
        UIForm.CxButtonOption3.backimage = My.Resources.images.galnotixbuttongrey2

        UIForm.CxButtonOption4.pressedimage = My.Resources.images.galnotixbuttonselect
        UIForm.CxButtonOption4.backimage = My.Resources.images.galnotixbuttongrey2
        CxProgressBar.FillValue = 50
        CxProgressBar.Refresh()
       

        ViewPosts.CxButtonControl1.pressedimage = My.Resources.images.galnotixbuttonselect
        ViewPosts.CxButtonControl1.backimage = My.Resources.images.galnotixbuttonoption
        ViewPosts.CxButtonControl2.pressedimage = My.Resources.images.galnotixbuttonselect
        ViewPosts.CxButtonControl2.backimage = My.Resources.images.galnotixbuttonoption
        ViewPosts.CxButtonControl3.pressedimage = My.Resources.images.galnotixbuttonselect
        ViewPosts.CxButtonControl3.backimage = My.Resources.images.galnotixbuttonoption
        ViewPosts.CxButtonControl4.pressedimage = My.Resources.images.galnotixbuttonselect
        ViewPosts.CxButtonControl4.backimage = My.Resources.images.galnotixbuttonoption

        InputPosts.CxButtonControl1.pressedimage = My.Resources.images.galnotixbuttonselect
        InputPosts.CxButtonControl1.backimage = My.Resources.images.galnotixbuttonoption
        InputPosts.CxButtonControl2.pressedimage = My.Resources.images.galnotixbuttonselect
        InputPosts.CxButtonControl2.backimage = My.Resources.images.galnotixbuttonoption
        InputPosts.CxButtonControl3.pressedimage = My.Resources.images.galnotixbuttonselect
        InputPosts.CxButtonControl3.backimage = My.Resources.images.galnotixbuttonoption
        InputPosts.CxButtonControl4.pressedimage = My.Resources.images.galnotixbuttonselect
        InputPosts.CxButtonControl4.backimage = My.Resources.images.galnotixbuttonoption
        CxProgressBar.FillValue = 75
        CxProgressBar.Refresh()

        MyProfile.CxButtonControl1.pressedimage = My.Resources.images.galnotixbuttonselect
        MyProfile.CxButtonControl1.backimage = My.Resources.images.galnotixbuttonoption
        MyProfile.CxButtonControl2.pressedimage = My.Resources.images.galnotixbuttonselect
        MyProfile.CxButtonControl2.backimage = My.Resources.images.galnotixbuttonoption
        MyProfile.CxButtonControl3.pressedimage = My.Resources.images.galnotixbuttonselect
        MyProfile.CxButtonControl3.backimage = My.Resources.images.galnotixbuttonoption

        Removecabs.CxButtonControl1.pressedimage = My.Resources.images.galnotixbuttonselect
        Removecabs.CxButtonControl1.backimage = My.Resources.images.galnotixbuttonoption
        Removecabs.CxButtonControl2.pressedimage = My.Resources.images.galnotixbuttonselect
        Removecabs.CxButtonControl2.backimage = My.Resources.images.galnotixbuttonoption
        Removecabs.CxButtonControl3.pressedimage = My.Resources.images.galnotixbuttonselect
        Removecabs.CxButtonControl3.backimage = My.Resources.images.galnotixbuttonoption
        Removecabs.CxButtonControl4.pressedimage = My.Resources.images.galnotixbuttonselect
        Removecabs.CxButtonControl4.backimage = My.Resources.images.galnotixbuttonoption

        UIForm.CxProgressBarDownload.fillimage = My.Resources.images.galnotixbuttongrey2
        UIForm.Tag = "MainMenu"
        UIForm.TouchListBoxMain.Items.Clear()
        ' Fills the list from mainmenuoptions entries 1 through 7; entry 0 is skipped. The array
        ' needs an upper bound of at least 7, or indexing throws.
        For i As Integer = 1 To 7
            Dim lstitem As New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
            lstitem.Text = mainmenuoptions(i)
            UIForm.TouchListBoxMain.Items.Add(lstitem)
        Next

        ' These setup routines run after the menu list is filled and before UIForm is shown.
        UIEngine.UIsetupscreen()
        UIForm.TouchListBoxMain.UpdateList()
        option1_accounts()
        option2_settings()
        control1_about()
        control2_minimize()
        control3_exit()
        

        CxProgressBar.FillValue = 100
        CxProgressBar.Refresh()
        UIForm.Show()
        UIForm.BringToFront()
        ' The screen timer starts only after UIForm is shown and brought to front.
        UIForm.TimerScreen.Enabled = True

        LabelLogin.Visible = False
        PictureBox2.Enabled = True
        CxProgressBar.FillValue = 0
        LabelLogin.Visible = False
        CxProgressBar.Visible = False
        Me.Update()

        Randomize()
        ' Rnd returns a value from 0 up to but not including 1. For example, 0.7 times 3 is 2.1;
        ' Int gives 2, and adding 1 gives 3. So number is 1, 2 or 3, and pluscxdollars(1) runs on
        ' about one login in three.
        number = CShort(Int(Rnd() * 3) + 1)
        If number = 3 Then
            pluscxdollars(1)
        End If


    End Sub

    ''' <summary>
    ''' Wired to CheckedChanged despite the name. When checked, it overwrites the saved login file
    ''' with the current text of both boxes. When unchecked, it deletes that file. Write and delete
    ''' errors are ignored, so the box can show a state the file does not match.
    ''' </summary>
    Private Sub CheckBoxremember_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxremember.CheckedChanged
        Dim sw As StreamWriter
        If CheckBoxremember.Checked = True Then
            Try
                sw = New StreamWriter("windows\cbloginsys35.dat", False)
                sw.WriteLine(TextBoxUserName.Text)
                sw.WriteLine(TextBoxemail.Text)
                sw.Close()
            Catch ex As Exception

            End Try

        Else
            If File.Exists(Path.Combine("windows", "cbloginsys35.dat")) = True Then
                Try
                    File.Delete(Path.Combine("windows", "cbloginsys35.dat"))
                Catch ex As Exception

                End Try

            End If
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click

        ' Application.Exit ends the message loop for all open forms, not just this one.
        Application.Exit()

    End Sub

End Class
