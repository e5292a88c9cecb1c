' Lets a signed-in user edit their username, email and location, each through a button whose
' caption doubles as its mode. A "Change" caption unlocks the field, and "Submit" validates it and
' writes it to the Users table through the shared connection galnotixcon, keyed by accountID.
' After a successful write, the matching shared variable is updated and the field is locked again.
' After a failed update, the field is locked and the shared variable stays unchanged. The menu
' item resets all three rows to their locked state and closes the form.
Imports System.Data.SqlClient
Public Class Account

    ''' <summary>
    ''' Puts every field back to its locked "Change" state and empties the list box before closing,
    ''' so nothing is left in edit mode.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        TextBoxUserName.Enabled = False
        TextBoxEmail.Enabled = False
        ComboBoxLocation.Enabled = False
        ListBox1.Visible = False
        ListBox1.Items.Clear()
        Button1.Text = "Change"
        Button2.Text = "Change"
        Button3.Text = "Change"
        Me.Close()
    End Sub

    ''' <summary>
    ''' The caption is the only state this handler keeps: "Change" enters edit mode and "Submit"
    ''' validates and saves, so renaming either caption string stops both branches from matching.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'update username against database

        If Button1.Text = "Change" Then
            TextBoxUserName.Enabled = True
            Button1.Text = "Submit"
            TextBoxUserName.Focus()
            ' Update forces an immediate repaint so the enabled box and new caption show at once.
            Update()
        ElseIf Button1.Text = "Submit" Then
            ' Only a minimum is enforced here: "abc" (3 characters) is rejected, while "abcd" (4)
            ' goes on to the lookup.
            If TextBoxUserName.Text.Length < 4 Then
                MessageBox.Show("Enter a username between 4 and 15 characters in length", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            'check if the new username has already been taken

            Dim c As SqlCommand
            Dim cmdString As String
            Dim reader As SqlDataReader

            ' galnotixcon must already be open and accountID already set; neither is done on this
            ' form.
            c = galnotixcon.CreateCommand

            cmdString = "SELECT * FROM Users WHERE Username=@tryUsername"
            c.CommandText = cmdString
            c.Parameters.AddWithValue("@tryUsername", TextBoxUserName.Text)

            Try
                reader = c.ExecuteReader
            Catch ex As Exception
                ' Stays in Submit mode so the user can try again.
                MessageBox.Show("Error updating database, username not changed", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End Try

            ' Any returned row means another account already holds the name. The reader is closed
            ' before leaving so the shared connection is free for later commands.
            If reader.Read Then 'found so username taken
                MessageBox.Show("This username has already been taken, try another.", "Not Available", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                reader.Close()
                Exit Sub
            End If
            ' With SqlClient, an open data reader blocks further commands on the same connection,
            ' so it must be closed before the UPDATE below runs.
            reader.Close()

            'username does not exist, update
            cmdString = "UPDATE Users SET Username=@NewUsername WHERE UserID=@accountID"
            c.CommandText = cmdString
            c.Parameters.AddWithValue("@NewUsername", TextBoxUserName.Text)
            c.Parameters.AddWithValue("@accountID", accountID)


            'try update database 
            Try
                c.ExecuteNonQuery()
            Catch ex As Exception

                MessageBox.Show("Error updating database, username not changed", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                ' The database still holds the old name, so the box is locked again and the shared
                ' username is left untouched.
                Button1.Text = "Change"
                TextBoxUserName.Enabled = False
                Update()
                Exit Sub
            End Try

            MessageBox.Show("Username has been changed", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
            Button1.Text = "Change"
            TextBoxUserName.Enabled = False
            ' The shared username is only replaced once the database has accepted the change.
            username = TextBoxUserName.Text()
            Update()


        End If



    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        If Button2.Text = "Change" Then
            TextBoxEmail.Enabled = True
            Button2.Text = "Submit"
            TextBoxEmail.Focus()
            Update()
        ElseIf Button2.Text = "Submit" Then
            'validation check on email address
            If TextBoxEmail.Text.Length < 8 Or (TextBoxEmail.Text.IndexOf("@") < 0) Then
                MessageBox.Show("Invalid Email address format", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If


            'update email against database

            Dim c As SqlCommand

            Dim cmdString As String

            c = galnotixcon.CreateCommand

            ' Only the email column of the row matching accountID changes; no uniqueness lookup is
            ' done for emails as there is for usernames.
            cmdString = "UPDATE Users SET Email=@NewEmail WHERE UserID=@accountID"

            c.CommandText = cmdString
            c.Parameters.AddWithValue("@NewEmail", TextBoxEmail.Text)
            c.Parameters.AddWithValue("@accountID", accountID)

            'try update database 
            Try
                c.ExecuteNonQuery()
            Catch ex As Exception

                MessageBox.Show("Error updating database, EMail not changed", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Button2.Text = "Change"
                TextBoxEmail.Enabled = False
                Update()
                Exit Sub
            End Try

            'update the local registration file

            Try

                ' Overwrites the file (append is False) with two lines: the username box text,
                ' then the new email. Any error here is swallowed, so the database change stands
                ' and success is still reported.
                Dim writer As New System.IO.StreamWriter("windows\cbregsys35.dat", False)
                writer.WriteLine(TextBoxUserName.Text)
                writer.WriteLine(TextBoxEmail.Text)
                writer.Close()

            Catch ex As Exception

            End Try



            MessageBox.Show("Email has been changed", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
            userpword = TextBoxEmail.Text
            Button2.Text = "Change"
            TextBoxEmail.Enabled = False
            Update()
        End If


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click


        ' Same two-step caption pattern as the username and email buttons, but with no validation
        ' before saving.
        If Button3.Text = "Change" Then
            ComboBoxLocation.Enabled = True
            Button3.Text = "Submit"
            ComboBoxLocation.Focus()
            Update()
        ElseIf Button3.Text = "Submit" Then

            'update location against database

            Dim c As SqlCommand
            Dim cmdString As String

            c = galnotixcon.CreateCommand
            cmdString = "UPDATE Users SET Location=@NewLocation WHERE UserID=@accountID"

            c.CommandText = cmdString
            ' The selected combo box item itself is passed as the value, so whatever object is
            ' chosen becomes the stored Location.
            c.Parameters.AddWithValue("@NewLocation", ComboBoxLocation.SelectedItem)
            c.Parameters.AddWithValue("@accountID", accountID)

            'try update database 
            Try
                c.ExecuteNonQuery()
            Catch ex As Exception

                MessageBox.Show("Error updating database, country not changed", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                ' The failed update leaves the stored country as it was, so the combo box is
                ' locked again without touching userlocation.
                Button3.Text = "Change"
                ComboBoxLocation.Enabled = False
                Update()
                Exit Sub
            End Try

            MessageBox.Show("Country has been changed", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
            ' The shared userlocation is set from the same selected item only after the update
            ' succeeded.
            userlocation = ComboBoxLocation.SelectedItem
            Button3.Text = "Change"
            ComboBoxLocation.Enabled = False
            Update()
        End If


    End Sub



End Class
