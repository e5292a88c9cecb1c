' Collects one piece of user text and, depending on the form's Tag, files it as a new forum topic,
' a forum post, an app comment or a general comment in SQL Server tables. The caller sets Tag,
' maxlines and maxchrs, then calls setupscreen, which lays out the bottom buttons and sets the
' input limit. The click handlers check the length, run parameterised commands on the shared
' galnotixcon connection, refresh UIForm or ViewPosts, and hand control back to that form by
' swapping which TimerScreen is enabled. While the user types, TextChanged enforces the line limit
' by rolling back to lasttext, and the timer re-runs the layout whenever the form's width changes.
Imports System.Data.SqlClient
Imports mirabyte.Mobile.TouchControls

''' <summary>
''' One form instance serves all four modes, and every handler branches on the Tag string, so a Tag
''' outside the four known values makes setupscreen and all three buttons do nothing.
''' </summary>
Public Class InputPosts
    ''' <summary>
    ''' maxlines is the highest line count TextChanged accepts, and maxchrs becomes the text box's
    ''' MaxLength and the base of the remaining-characters counter; both are read, not set, here.
    ''' </summary>
    Public maxlines, maxchrs As Integer
    ''' <summary>
    ''' The text as it stood within maxlines, before the latest change.
    ''' </summary>
    Private lasttext As String = ""
    ''' <summary>
    ''' Width the current layout was built for; TimerScreen_Tick compares against it so setupscreen
    ''' only runs again when the width actually changes.
    ''' </summary>
    Public screenwidth As Integer
    ''' <summary>
    ''' Records the starting width so the first timer tick does not trigger a redundant relayout.
    ''' </summary>
    Private Sub InputPosts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        screenwidth = Me.Width
    End Sub
    ''' <summary>
    ''' Public so the timer and the caller can both run it; each call fully recomputes positions
    ''' from the current form size, so repeated calls are harmless.
    ''' </summary>
    Public Sub setupscreen()
        If Me.Tag = "TopicPost" Then
            ' Keeps the counter label 10 pixels from the right edge and 5 pixels below the input
            ' box.
            LabelChrs.Left = Me.Width - (LabelChrs.Width + 10)
            LabelChrs.Top = TextBoxInput.Top + TextBoxInput.Height + 5
            ' Buttons take an eighth of the form height and sit flush with the bottom; with a
            ' 240x320 form this gives 40-pixel-high buttons at Top 280, each 120 wide in the
            ' two-button modes.
            CxButtonControl1.Height = Me.Height / 8
            CxButtonControl1.Width = CInt(Me.Width / 2)
            CxButtonControl2.Size = CxButtonControl1.Size
            CxButtonControl1.Left = 0
            CxButtonControl1.Top = Me.Height - CxButtonControl1.Height
            CxButtonControl2.Left = CxButtonControl1.Left + CxButtonControl1.Width
            CxButtonControl2.Top = CxButtonControl1.Top
            CxButtonControl1.Visible = True
            CxButtonControl2.Visible = True
            CxButtonControl3.Visible = False
            CxButtonControl4.Visible = False
            PanelPreview.Visible = False
            ' MaxLength must follow maxchrs so the text box itself stops typing at the same limit
            ' the counter label counts down from.
            TextBoxInput.MaxLength = maxchrs
            LabelEntertopic.Visible = True
            ' The topic prompt is only shown in this mode and is hidden again on close or after a
            ' successful submit.
            LabelEntertopic.BringToFront()
            inputposts_control1close()
            inputposts_Control2Submit()
            TextBoxInput.Focus()
        End If
        ' Three-button layout: close, preview and submit each take a third of the width, so a
        ' 240-wide form gives buttons at Left 0, 80 and 160.
        If Me.Tag = "ForumPost" Then
            LabelChrs.Left = Me.Width - (LabelChrs.Width + 10)
            LabelChrs.Top = TextBoxInput.Top + TextBoxInput.Height + 5
            CxButtonControl1.Height = Me.Height / 8
            CxButtonControl1.Width = CInt(Me.Width / 3)
            CxButtonControl2.Size = CxButtonControl1.Size
            CxButtonControl3.Size = CxButtonControl1.Size
            CxButtonControl1.Left = 0
            CxButtonControl1.Top = Me.Height - CxButtonControl1.Height
            CxButtonControl2.Left = CxButtonControl1.Left + CxButtonControl1.Width
            CxButtonControl2.Top = CxButtonControl1.Top
            CxButtonControl3.Left = CxButtonControl2.Left + CxButtonControl2.Width
            CxButtonControl3.Top = CxButtonControl1.Top
            CxButtonControl1.Visible = True
            CxButtonControl2.Visible = True
            CxButtonControl3.Visible = True
            CxButtonControl4.Visible = False
            PanelPreview.Visible = False
            TextBoxInput.MaxLength = maxchrs
            inputposts_control1close()
            inputposts_control2_preview()
            inputposts_control3submit()
            TextBoxInput.Focus()
        End If
        ' Same three-button layout as ForumPost, since app comments also get a preview before
        ' submit.
        If Me.Tag = "AppComments" Then
            LabelChrs.Left = Me.Width - (LabelChrs.Width + 10)
            LabelChrs.Top = TextBoxInput.Top + TextBoxInput.Height + 5
            CxButtonControl1.Height = Me.Height / 8
            CxButtonControl1.Width = CInt(Me.Width / 3)
            CxButtonControl2.Size = CxButtonControl1.Size
            CxButtonControl3.Size = CxButtonControl1.Size
            CxButtonControl1.Left = 0
            CxButtonControl1.Top = Me.Height - CxButtonControl1.Height
            CxButtonControl2.Left = CxButtonControl1.Left + CxButtonControl1.Width
            CxButtonControl2.Top = CxButtonControl1.Top
            CxButtonControl3.Left = CxButtonControl2.Left + CxButtonControl2.Width
            CxButtonControl3.Top = CxButtonControl1.Top
            CxButtonControl1.Visible = True
            CxButtonControl2.Visible = True
            CxButtonControl3.Visible = True
            CxButtonControl4.Visible = False
            PanelPreview.Visible = False
            TextBoxInput.MaxLength = maxchrs
            inputposts_control1close()
            inputposts_control2_preview()
            inputposts_control3submit()
            TextBoxInput.Focus()
        End If
        ' Same two-button layout as TopicPost: close on the left, submit on the right, with no
        ' preview.
        If Me.Tag = "Comment" Then
            LabelChrs.Left = Me.Width - (LabelChrs.Width + 10)
            LabelChrs.Top = TextBoxInput.Top + TextBoxInput.Height + 5
            CxButtonControl1.Height = Me.Height / 8
            CxButtonControl1.Width = CInt(Me.Width / 2)
            CxButtonControl2.Size = CxButtonControl1.Size
            CxButtonControl1.Left = 0
            CxButtonControl1.Top = Me.Height - CxButtonControl1.Height
            CxButtonControl2.Left = CxButtonControl1.Left + CxButtonControl1.Width
            CxButtonControl2.Top = CxButtonControl1.Top
            CxButtonControl1.Visible = True
            CxButtonControl2.Visible = True
            CxButtonControl3.Visible = False
            CxButtonControl4.Visible = False
            PanelPreview.Visible = False
            TextBoxInput.MaxLength = maxchrs
            inputposts_control1close()
            inputposts_Control2Submit()
            TextBoxInput.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Button 1 is Close in every mode; it discards the typed text and returns to the screen the
    ''' mode came from, UIForm for topics and comments, ViewPosts for posts and app comments.
    ''' </summary>
    Private Sub CxButtonControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CxButtonControl1.Click
        'Close
        If Me.Tag = "TopicPost" Then
            ' Enabling the destination's timer and disabling this one's means only the visible
            ' screen keeps polling its width.
            UIForm.Show()
            UIForm.BringToFront()
            UIForm.TimerScreen.Enabled = True
            TimerScreen.Enabled = False
            TextBoxInput.Text = ""
            LabelEntertopic.Visible = False
            Me.Hide()
        End If

        If Me.Tag = "ForumPost" Then
            'Control1=Close
            'Control2=Preview
            'Control3=Submit
            ViewPosts.Show()
            ViewPosts.BringToFront()
            ViewPosts.TimerScreen.Enabled = True
            TimerScreen.Enabled = False
            TextBoxInput.Text = ""
            Me.Hide()
        End If
        If Me.Tag = "AppComments" Then
            ViewPosts.Show()
            ViewPosts.BringToFront()
            ViewPosts.TimerScreen.Enabled = True
            TimerScreen.Enabled = False
            TextBoxInput.Text = ""
            Me.Hide()
        End If
        ' Comment mode returns to UIForm like TopicPost but does not touch LabelEntertopic, which
        ' is never shown in this mode.
        If Me.Tag = "Comment" Then
            UIForm.TimerScreen.Enabled = True
            UIForm.Show()
            UIForm.BringToFront()
            TextBoxInput.Text = ""
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Button 2 submits in TopicPost and Comment mode but opens the preview in ForumPost and
    ''' AppComments mode, matching the labels set in setupscreen.
    ''' </summary>
    Private Sub CxButtonControl2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CxButtonControl2.Click
        'Submit COMMENT
        If Me.Tag = "Comment" Then
            Dim rn As Short
            'Do some validation
            '------------------
            If TextBoxInput.TextLength < 11 Then
                ' Reached when the comment has fewer than 11 characters; a 10-character comment is
                ' refused and the form stays open with the text intact.
                Select Case ISOLangCode
                    Case "es"
                        MessageBox.Show("presentar un chrs > 10 de comentario", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "fr"
                        MessageBox.Show("soumettre un chrs > 10 de commentaire", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "de"
                        MessageBox.Show("Senden Sie ein Kommentar > 10 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "nl"
                        MessageBox.Show("een opmerking > 10 chrs verzenden", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "it"
                        MessageBox.Show("Invia un commento > 10 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "ru"
                        MessageBox.Show("представить chrs > 10 комментариев", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case Else
                        MessageBox.Show("Submit a comment > 10 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End Select
                Exit Sub
            End If


            'Add the comment to the Comments DB
            '----------------------------------
            Dim cmd As SqlCommand
            Dim sql As String

            ' The command runs on the shared galnotixcon connection, which must already be open.
            cmd = galnotixcon.CreateCommand
            sql = "INSERT INTO Comments (Email, Comment) " _
                & "VALUES (@Email, @Comment)"
            cmd.CommandText = sql
            ' The Email column is filled from userpword.
            cmd.Parameters.AddWithValue("@Email", userpword)
            cmd.Parameters.AddWithValue("@Comment", TextBoxInput.Text)
            ' Any failure shows the connection error and leaves before the text is cleared, so the
            ' user can retry without retyping.
            Try
                cmd.ExecuteNonQuery()
            Catch ex As System.Net.WebException
                MSGserver_connectionerror()
                Exit Sub
            Catch ex As Exception
                MSGserver_connectionerror()
                Exit Sub
            End Try

            ' Each message picks its language from ISOLangCode, with English for any code not
            ' listed.
            Select Case ISOLangCode
                Case "es"
                    MessageBox.Show("Se ha enviado tu comentario")
                Case "fr"
                    MessageBox.Show("Votre commentaire a été envoyé")
                Case "de"
                    MessageBox.Show("Ihr Kommentar wurde gesendet.")
                Case "nl"
                    MessageBox.Show("Uw opmerking is ingediend.")
                Case "it"
                    MessageBox.Show("è stato presentato il tuo commento")
                Case "ru"
                    MessageBox.Show("Ваш комментарий был представлен")
                Case Else
                    MessageBox.Show("Your comment has been submitted")
            End Select

            'Management
            TextBoxInput.Text = ""
            ' The form is hidden only after the insert succeeded, and UIForm gets the active timer
            ' back.
            TimerScreen.Enabled = False
            Me.Hide()
            UIForm.TimerScreen.Enabled = True

            Randomize()
            ' Int(Rnd() * 3) + 1 yields 1, 2 or 3; for example Rnd 0.7 gives Int(2.1) + 1 = 3, so
            ' about one submission in three earns 2 points.
            rn = Int(Rnd() * 3) + 1
            If rn = 3 Then
                pluscxdollars(2)
            End If
        End If

        If Me.Tag = "TopicPost" Then
            'I'm submitting a new TOPIC
            '--------------------------
            'Do some validation
            '------------------
            If TextBoxInput.Text.Length < 11 Then
                ' Same 11-character minimum as comments, checked via Text.Length; shorter topics
                ' are refused before any database work.
                Select Case ISOLangCode
                    Case "es"
                        MessageBox.Show("Escriba un chrs > 10 de tema", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "fr"
                        MessageBox.Show("Tapez un chrs de 10 > rubrique", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "de"
                        MessageBox.Show("Geben Sie ein Thema > 10 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "nl"
                        MessageBox.Show("Typ een onderwerp > 10 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "it"
                        MessageBox.Show("Digitare un argomento > 10 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "ru"
                        MessageBox.Show("Введите раздела > 10 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case Else
                        MessageBox.Show("Enter a topic length > 10 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End Select
                Exit Sub
            End If

            'Save to new topic to the database - ForumTopics
            '-----------------------------------------------
            Dim postdate As DateTime
            ' One server timestamp fills both SubDate and LastPostDate, so a new topic's last-post
            ' date equals its creation date.
            postdate = getservertime()
            Dim cmd As SqlCommand
            Dim sql As String

            cmd = galnotixcon.CreateCommand
            sql = "INSERT INTO ForumTopics (Topic, AdminLevel, Name, Location, Views, SubDate, Prioty, Locked, NoofPosts, LastPostDate) " _
                & "VALUES (@Topic, @AdminLevel, @Name, @Location, @Views, @SubDate, @Prioty, @Locked, @NofPosts, @LastPostDate)"
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@Topic", TextBoxInput.Text)
            cmd.Parameters.AddWithValue("@AdminLevel", adminlevel)
            cmd.Parameters.AddWithValue("@Name", username)
            cmd.Parameters.AddWithValue("@Location", userlocation)
            ' Views, Prioty, Locked and NofPosts all start at zero for a new topic.
            cmd.Parameters.AddWithValue("@Views", "0")
            cmd.Parameters.AddWithValue("@SubDate", postdate)
            cmd.Parameters.AddWithValue("@Prioty", "0")
            cmd.Parameters.AddWithValue("@Locked", "0")
            cmd.Parameters.AddWithValue("@NofPosts", "0")
            cmd.Parameters.AddWithValue("@LastPostDate", postdate)
            ' On failure it leaves before redrawing UIForm's list, so the list and the form's text
            ' stay as they were.
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MSGserver_connectionerror()
                Exit Sub
            End Try

            'Redraw manually the forum list
            fill_topics("TopicOrder")
            ' p_topics is the row cursor into the Topics table and must restart at 0 after
            ' fill_topics reloads it.
            p_topics = 0
            With UIForm
                ' The list is rebuilt from scratch so the new topic appears in the order
                ' fill_topics loaded.
                .TouchListBoxMain.Items.Clear()
                Dim n As Integer
                Dim myItem As TouchListBox.TouchListItem
                Dim mycmd As SqlCommand
                Dim rd As SqlDataReader
                Dim sql2 As String


                ' n counts the 1-based UIForm slots while p_topics counts 0-based rows; with
                ' nooftopics 20 and 12 rows, slots 1 to 12 are filled and iterations 13 to 20
                ' skip, leaving those slots unwritten.
                For n = 1 To nooftopics
                    If table_topics.Tables("Topics").Rows.Count > p_topics Then
                        myItem = New TouchListBox.TouchListItem
                        myItem.Text = table_topics.Tables("Topics").Rows(p_topics)("Topic")
                        ' Each topic gets its own query for its post count, so redrawing costs one
                        ' round trip per listed topic.
                        mycmd = New SqlCommand


                        'Add the number of posts to each item LIKE (NO OF POSTS)
                        sql2 = "SELECT NoofPosts FROM ForumTopics WHERE TopicID=@TopicID"
                        mycmd.CommandText = sql2
                        mycmd.Connection = galnotixcon
                        mycmd.Parameters.AddWithValue("@TopicID", table_topics.Tables("Topics").Rows(p_topics)("TopicID"))
                        Try
                            ' A topic with no matching row keeps an empty SubText; a failed read
                            ' is swallowed so one bad topic does not stop the list.
                            rd = mycmd.ExecuteReader
                            If rd.Read Then
                                myItem.SubText = "(" & rd(0).ToString & " Posts)"
                            End If
                            rd.Close()
                        Catch ex As Exception
                            ' Closing the reader matters because the next query runs on the same
                            ' connection.
                            If Not rd Is Nothing Then rd.Close()
                        End Try

                        .TouchListBoxMain.Items.Add(myItem)
                        ' These UIForm arrays run parallel to the list items by index n, so item
                        ' n's topic ID, date, author, location, lock flag and admin level live in
                        ' slot n.
                        .TopicID(n) = table_topics.Tables("Topics").Rows(p_topics)("TopicID")
                        .subdate(n) = table_topics.Tables("Topics").Rows(p_topics)("SubDate")
                        .username(n) = table_topics.Tables("Topics").Rows(p_topics)("Name")
                        .userlocation(n) = table_topics.Tables("Topics").Rows(p_topics)("Location")
                        .locked(n) = table_topics.Tables("Topics").Rows(p_topics)("Locked")
                        .adminlevel(n) = table_topics.Tables("Topics").Rows(p_topics)("AdminLevel")
                        ' The cursor only advances when a row was consumed, keeping rows and slots
                        ' aligned.
                        p_topics = p_topics + 1
                    End If
                Next n

                ' Reported only after the insert succeeded and the list was rebuilt.
                Select Case ISOLangCode
                    Case "es"
                        MessageBox.Show("Tema publicado correctamente")
                    Case "fr"
                        MessageBox.Show("Rubrique validée avec succès")
                    Case "de"
                        MessageBox.Show("Thema erfolgreich gebucht")
                    Case "nl"
                        MessageBox.Show("Onderwerp met succes geboekt")
                    Case "it"
                        MessageBox.Show("Argomento inviato correttamente")
                    Case "ru"
                        MessageBox.Show("Тема, успешно размещен")
                    Case Else
                        MessageBox.Show("Topic posted sucessfully")
                End Select

                'Management
                UIForm.Show()
                ' UIForm is brought forward and given the active timer before this form hides.
                UIForm.BringToFront()
                UIForm.TimerScreen.Enabled = True
                TimerScreen.Enabled = False
                TextBoxInput.Text = ""
                ' UpdateList runs after all items are added so the redraw happens once.
                .TouchListBoxMain.UpdateList()
                Me.Hide()
                ' The topic prompt is hidden so it does not linger the next time the form is shown
                ' in another mode.
                LabelEntertopic.Visible = False

                'Give 5 CXdollars here for activities
                'So if they type a long topic, then we'll randomly reward 5 points for the effort
                Randomize()
                Dim rn As Short
                ' Same one-in-three draw as for comments, but a topic earns 5 points.
                rn = Int(Rnd() * 3) + 1
                If rn = 3 Then
                    pluscxdollars(5)
                End If
            End With
        End If

        ' In ForumPost mode button 2 only previews; nothing is saved until button 3.
        If Me.Tag = "ForumPost" Then
            'I'm submitting a new POST (not a new TOPIC)
            '-------------------------------------------

            'Turn Preview on
            '===============

            PanelPreview.Width = Me.Width
            ' The panel covers the whole form so the input and buttons are hidden behind it.
            PanelPreview.Height = Me.Height
            PanelPreview.Left = 0
            PanelPreview.Top = 0
            ' The preview text box and close button are moved into the panel on every preview so
            ' they show and hide with it.
            TextBox1.Parent = PanelPreview
            ButtonClosePreview.Parent = PanelPreview
            ' The text box takes the height the button leaves; with a 320-high form and a 40-high
            ' button it is 280 high, and the button sits at Top 280.
            TextBox1.Height = PanelPreview.Height - ButtonClosePreview.Height
            TextBox1.Width = PanelPreview.Width
            TextBox1.Top = 0
            TextBox1.Left = 0
            ButtonClosePreview.Width = PanelPreview.Width
            ButtonClosePreview.Top = 0 + TextBox1.Height
            ButtonClosePreview.Left = 0
            ' The preview is a copy, so edits there are not carried back into TextBoxInput.
            TextBox1.Text = TextBoxInput.Text
            PanelPreview.Show()
            PanelPreview.BringToFront()
        End If

        ' Same full-form preview as ForumPost.
        If Me.Tag = "AppComments" Then
            'Turn Preview on
            '===============

            PanelPreview.Width = Me.Width
            PanelPreview.Height = Me.Height
            PanelPreview.Left = 0
            PanelPreview.Top = 0
            TextBox1.Parent = PanelPreview
            ButtonClosePreview.Parent = PanelPreview
            TextBox1.Height = PanelPreview.Height - ButtonClosePreview.Height
            TextBox1.Width = PanelPreview.Width
            TextBox1.Top = 0
            TextBox1.Left = 0
            ButtonClosePreview.Width = PanelPreview.Width
            ButtonClosePreview.Top = 0 + TextBox1.Height
            ButtonClosePreview.Left = 0
            TextBox1.Text = TextBoxInput.Text
            PanelPreview.Show()
            PanelPreview.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' Button 3 exists only in ForumPost and AppComments mode and is the submit there.
    ''' </summary>
    Private Sub CxButtonControl3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CxButtonControl3.Click
        'Submit POST (not a new TOPIC) - IN CASE OF FORUM POST
        '-----------------------------------------------------
        If Me.Tag = "ForumPost" Then
            'Do some validation
            '------------------
            If TextBoxInput.Text.Length < 11 Then
                ' Posts need at least 11 characters, like comments and topics.
                Select Case ISOLangCode
                    Case "es"
                        MessageBox.Show("presentar un chrs > 10 de comentario", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "fr"
                        MessageBox.Show("soumettre un chrs > 10 de commentaire", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "de"
                        MessageBox.Show("Senden Sie ein Kommentar > 10 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "nl"
                        MessageBox.Show("een opmerking > 10 chrs verzenden", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "it"
                        MessageBox.Show("Invia un commento > 10 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "ru"
                        MessageBox.Show("представить chrs > 10 комментариев", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case Else
                        MessageBox.Show("Submit a comment > 10 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End Select
                Exit Sub
            End If

            'Add the post to the ForumPosts DB
            '---------------------------------
            Dim postdate As DateTime
            Dim noofposts As Integer
            Dim topicposts As String
            postdate = getservertime()
            ' The post count is fetched before the insert, so its value does not depend on this
            ' new row.
            noofposts = GetNoOfPostsFromTopic(ViewPosts.TopicID)

            Dim cmd As SqlCommand
            Dim sql As String

            cmd = galnotixcon.CreateCommand
            sql = "INSERT INTO ForumPosts (Post,Name,Location,TopicID,AdminLevel,SubDate) " _
                & "VALUES (@Post,@Name,@Location,@TopicID,@AdminLevel,@SubDate)"
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@Post", TextBoxInput.Text)
            cmd.Parameters.AddWithValue("@Name", username)
            cmd.Parameters.AddWithValue("@Location", userlocation)
            ' The post is tied to the topic currently open in ViewPosts.
            cmd.Parameters.AddWithValue("@TopicID", ViewPosts.TopicID)
            cmd.Parameters.AddWithValue("@AdminLevel", adminlevel)
            cmd.Parameters.AddWithValue("@SubDate", postdate)
            ' A failed insert leaves before any topic update, so ForumTopics is only touched after
            ' the post exists.
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MSGserver_connectionerror()
                Exit Sub
            End Try

            'Also update the last post date
            Dim mysql As String
            mysql = "UPDATE ForumTopics SET LastPostDate=@LastPostDate WHERE TopicID=@TopicID"
            ' The same command is reused, and @TopicID added for the insert is still in its
            ' parameter collection, so only @LastPostDate has to be added.
            cmd.CommandText = mysql
            cmd.Parameters.AddWithValue("@LastPostDate", postdate)
            cmd.ExecuteNonQuery()

            'We also need to update the table > TopicList
            If noofposts > 0 Then
                'Update the ForumTopics to record the number of posts
                mysql = "UPDATE ForumTopics SET NoOfPosts=@NoOfPosts WHERE TopicID=@TopicID"
                ' Only runs when noofposts is above zero; a zero leaves the stored count
                ' unchanged. @TopicID and @LastPostDate are still bound from the earlier
                ' statements.
                cmd.CommandText = mysql
                cmd.Parameters.AddWithValue("@NoOfPosts", noofposts)
                cmd.ExecuteNonQuery()

            End If


            'We are going to return to the ViewPosts Screen with a NEW MESSAGE AdDED (but to the screen rather than data)
            'Adding a new post is hard coded in the viewposts screen (do not repopulate this screen from the DB)
            Dim cmd3 As New SqlCommand
            Dim sql2 As String
            Dim dr As SqlDataReader
            ' Posts are read in PostID order, so the thread displays in insertion order including
            ' the one just added.
            sql2 = "SELECT * FROM ForumPosts WHERE TopicID=@TopicID ORDER BY PostID"
            cmd3.CommandText = sql2
            cmd3.Connection = galnotixcon
            cmd3.Parameters.AddWithValue("@TopicID", ViewPosts.TopicID)
            dr = cmd3.ExecuteReader
            ' The thread text starts with the selected topic's text from ViewPosts.
            topicposts = ViewPosts.topicselected

            ' Each post adds three lines and a blank line, for example the date, then "Name,
            ' Location", then the post text.
            Do While dr.Read
                topicposts = topicposts + dr("SubDate") + vbCrLf
                topicposts = topicposts + dr("Name") + ", " + dr("Location") + vbCrLf
                topicposts = topicposts + dr("Post") + vbCrLf + vbCrLf
            Loop
            dr.Close()


            ' The whole ViewPosts text is replaced with the rebuilt thread rather than having one
            ' post appended.
            ViewPosts.TextBox1.Text = topicposts
            TextBox1.Update()
            ViewPosts.Show()
            ViewPosts.BringToFront()
            Me.Hide()


            ' ViewPosts takes over the active timer and the input is cleared for the next post.
            TimerScreen.Enabled = False
            ViewPosts.TimerScreen.Enabled = True
            TextBoxInput.Text = ""

            Dim rn As Short
            Randomize()

            ' One-in-three chance of 3 points per forum post.
            rn = Int(Rnd() * 3) + 1
            If rn = 3 Then
                pluscxdollars(3)
            End If
        End If

        ' App comments have a lower minimum of 4 characters.
        If Me.Tag = "AppComments" Then
            'Do some validation
            '------------------
            If TextBoxInput.TextLength < 4 Then
                ' Reached when fewer than 4 characters were typed; a 3-character comment is
                ' refused.
                Select Case ISOLangCode
                    Case "es"
                        MessageBox.Show("presentar un chrs > 4 de comentario", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "fr"
                        MessageBox.Show("soumettre un chrs > 4 de commentaire", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "de"
                        MessageBox.Show("Senden Sie ein Kommentar > 4 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "nl"
                        MessageBox.Show("een opmerking > 4 chrs verzenden", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "it"
                        MessageBox.Show("Invia un commento > 4 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case "ru"
                        MessageBox.Show("представить chrs > 4 комментариев", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case Else
                        MessageBox.Show("Submit a comment > 4 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End Select
                ' Focus returns to the input so the user can keep typing after the warning.
                TextBoxInput.Focus()
                Exit Sub
            End If
            'Add the comment to the AppComments DB
            '-------------------------------------
            Dim cmd As SqlCommand
            Dim sql As String

            cmd = galnotixcon.CreateCommand
            sql = "INSERT INTO AppComments (Appname, Comment, Subdate, Name, City, Author) " _
                & "VALUES (@Appname, @Comment, @Subdate, @Name, @City, @Author)"
            cmd.CommandText = sql
            Dim postdate As DateTime
            postdate = getservertime()

            ' App name and author come from the table_apps row at UIForm.rowno in the table named
            ' tablename, so that row must still be the app being commented on.
            cmd.Parameters.AddWithValue("@Appname", table_apps.Tables(tablename).Rows(UIForm.rowno)("Title"))
            cmd.Parameters.AddWithValue("@Comment", TextBoxInput.Text)
            cmd.Parameters.AddWithValue("@Subdate", postdate)
            cmd.Parameters.AddWithValue("@Name", username)
            cmd.Parameters.AddWithValue("@City", userlocation)
            cmd.Parameters.AddWithValue("@Author", table_apps.Tables(tablename).Rows(UIForm.rowno)("Author"))
            ' On failure nothing is reset and the form stays visible.
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MSGserver_connectionerror()
                Exit Sub
            End Try

            Select Case ISOLangCode
                Case "es"
                    MessageBox.Show("Se ha enviado tu comentario")
                Case "fr"
                    MessageBox.Show("Votre commentaire a été envoyé")
                Case "de"
                    MessageBox.Show("Ihr Kommentar wurde gesendet.")
                Case "nl"
                    MessageBox.Show("Uw opmerking is ingediend.")
                Case "it"
                    MessageBox.Show("è stato presentato il tuo commento")
                Case "ru"
                    MessageBox.Show("Ваш комментарий был представлен")
                Case Else
                    MessageBox.Show("Your comment has been submitted")
            End Select

            'Reset
            '-----
            TextBoxInput.Text = ""
            ' Both this form and ViewPosts are hidden so the user lands back on UIForm.
            TextBox1.Show()
            UIForm.Show()
            UIForm.BringToFront()
            UIForm.TimerScreen.Enabled = True
            Me.Hide()
            ViewPosts.Hide()
            TimerScreen.Enabled = False

            Dim rn As Short
            Randomize()

            ' One-in-three chance of 5 points per app comment.
            rn = Int(Rnd() * 3) + 1
            If rn = 3 Then
                pluscxdollars(5)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Polls the width and relayouts only when it differs from the width the last layout used.
    ''' </summary>
    Private Sub TimerScreen_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerScreen.Tick
        If Me.Width <> screenwidth Then
            setupscreen()
            screenwidth = Me.Width
        End If
    End Sub

    ''' <summary>
    ''' Runs on every change, including the Text assignments made below, so the rollback path
    ''' re-enters this handler.
    ''' </summary>
    Private Sub TextBoxInput_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxInput.TextChanged
        Dim hwndEditOld As IntPtr
        Dim returnvalue As Integer
        ' Taking capture briefly lets GetCapture return the text box's window handle, which is
        ' then used to ask the edit control for its line count.
        TextBoxInput.Capture = True
        hwndEditOld = APIS.GetCapture()
        TextBoxInput.Capture = False
        ' EM_GETLINECOUNT counts wrapped display lines, so a long unbroken line can exceed
        ' maxlines without any line breaks.
        returnvalue = APIS.SendMessage(hwndEditOld, APIS.EM_GETLINECOUNT, Nothing, Nothing)

        ' Over the limit: warn, then put back the last accepted text.
        If returnvalue > maxlines Then

            ' The saved text is copied before the Text assignments below overwrite lasttext
            ' through the re-entered handler.
            Dim t As String
            ' Goes back to the text before the entry that went past the limit.
            t = lasttext

            ' The message shows the limit itself, for example "Only 5 lines permitted".
            Select Case ISOLangCode
                Case "es"
                    MessageBox.Show("Sólo " & maxlines.ToString & " líneas que permite")
                Case "fr"
                    MessageBox.Show("Seulement " & maxlines.ToString & " lignes autorisées")
                Case "de"
                    MessageBox.Show("nur " & maxlines.ToString & " Zeilen zulässig")
                Case "nl"
                    MessageBox.Show("Alleen " & maxlines.ToString & " lijnen toegestaan")
                Case "it"
                    MessageBox.Show("Solo " & maxlines.ToString & " linee consentiti")
                Case "ru"
                    MessageBox.Show("только " & maxlines.ToString & " допускается линий")
                Case Else
                    MessageBox.Show("Only " & maxlines.ToString & " lines permitted")
            End Select

            ' Clearing and then assigning each raise TextChanged again; the restored text is
            ' within the limit, so that pass takes the else branch and updates the counter and
            ' lasttext.
            TextBoxInput.Text = ""
            TextBoxInput.Invalidate()
            TextBoxInput.Text = t
            ' Puts the caret at the end of the restored text.
            TextBoxInput.SelectionStart = TextBoxInput.TextLength
        Else
            ' Remaining characters shown as maxchrs minus the current length, for example 200 -
            ' 150 gives "50 Chrs".
            LabelChrs.Text = (maxchrs - TextBoxInput.TextLength).ToString & " Chrs"
            LabelChrs.Update()
            ' Only text that passed the line check is saved, so a rollback always returns to a
            ' valid state.
            lasttext = TextBoxInput.Text
        End If
    End Sub

    ''' <summary>
    ''' Hiding the panel reveals the input again, and the focus call lets typing continue at once.
    ''' </summary>
    Private Sub ButtonClosePreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClosePreview.Click
        PanelPreview.Hide()
        TextBoxInput.Focus()
    End Sub
End Class
