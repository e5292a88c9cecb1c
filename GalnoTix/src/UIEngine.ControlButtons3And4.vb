' Handles the third and fourth on-screen control buttons, choosing an action from the string in
' the form's Tag, which records the current screen. Button three exits from the main menu,
' launches the selected CAB file, or shows the next page of apps, forum topics or wallpapers. Each
' page is read from an already filled DataSet, starting at a module-level cursor (p_apps,
' p_topics, p_wallpaper) that moves forward by one row per item shown. Button four goes back from
' the title lists to the main menu, or opens the post input form from the forum. Option Strict Off
' lets the Object-typed Tag and DataRow items be compared and joined with strings directly.
Option Strict Off
Imports mirabyte.Mobile.TouchControls
Imports System
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Threading
Imports System.ComponentModel
Imports System.Reflection

Partial Module UIEngine


    ''' <summary>
    ''' Clears the list and refills it with the next page from the shared cursors, so the cursors
    ''' must already point past the rows currently shown; each branch checks Tag on its own, but
    ''' only one can match because none of them changes Tag.
    ''' </summary>
    Public Sub cxbuttoncontrol3pressed()

        With GalnoTix.UIForm

            ' Errors from close_galnotix are swallowed so that Application.Exit is always reached.
            If .Tag = "MainMenu" Then   'Exit
                Try
                    close_galnotix()
                Catch ex As Exception


                End Try

                Application.Exit()
                Exit Sub
            End If

            If .Tag = "CABS" Then   'Open CAB
                ' With nothing selected there is no index into cabfile, so the press is ignored.
                If .TouchListBoxMain.SelectedIndex < 0 Then Exit Sub

                Try
                    ' The list position is used directly as the cabfile index, so cabfile must
                    ' hold one entry per list item, in the same order.
                    Process.Start(cabfile(.TouchListBoxMain.SelectedIndex), Nothing)
                Catch ex As Exception
                    MessageBox.Show("Error", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                End Try

                ' The selection is cleared even after a failed launch, so the user must pick an
                ' item again before the next press.
                .TouchListBoxMain.SelectedIndex = -1

                Exit Sub
            End If


            If .Tag = "Titles" Or .Tag = "TopTitles" Then   'More
                Dim ct As Integer
                Dim rating1a As Integer
                Dim rating2a As Integer
                Dim itemiconholder As Byte()

                ' p_apps is the index of the next unread row; when it has reached the row count
                ' there is no further page, so the press only beeps.
                If table_apps.Tables(tablename).Rows.Count > p_apps Then
                Else
                    Beep() : Exit Sub
                End If

                .CxProgressBar.Visible = True
                .CxProgressBar.BringToFront()
                .CxProgressBar.FillValue = 10
                Select Case ISOLangCode
                    Case "es" : .CxProgressBar.Text = "Carga de aplicaciones más"
                    Case "fr" : .CxProgressBar.Text = "Chargement des applications plus .."
                    Case "de" : .CxProgressBar.Text = "Laden weitere Anwendungen .."
                    Case "nl" : .CxProgressBar.Text = "Meer toepassingen laden .."
                    Case "it" : .CxProgressBar.Text = "Caricamento di più applicazioni .."
                    Case "ru" : .CxProgressBar.Text = "Загрузка нескольких приложений .."
                    Case Else
                        .CxProgressBar.Text = "Loading more Apps .."
                End Select
                .CxProgressBar.Refresh()

                ' The new page replaces the old one instead of being appended to it.
                .TouchListBoxMain.Items.Clear()

                For ct = 1 To nooftitles
                    If table_apps.Tables(tablename).Rows.Count > p_apps Then
                        Dim holdingimage As Bitmap
                        Dim nt As New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem

                        ' Records which table row fills list slot ct (1-based), because the list
                        ' itself keeps only display text and icons.
                        titlearray(ct) = p_apps


                        nt.Text = table_apps.Tables(tablename).Rows(p_apps).Item("Title") + " " + table_apps.Tables(tablename).Rows(p_apps).Item("Version")
                        nt.SubText = table_apps.Tables(tablename).Rows(p_apps).Item("Downloads").ToString + " Downloads"
                        nt.ShowCategoryIcon = True
                        nt.ResourceAssembly = .GetType.Assembly
                        nt.ShowItemIcon = True
                        ' The thumbnail path in the Pic column is joined to urlhead, and the
                        ' loaded bitmap is turned into bytes so it can become an alpha-blended
                        ' item icon.
                        holdingimage = loadimagetolistbox(urlhead + table_apps.Tables(tablename).Rows(p_apps).Item("Pic"))


                        itemiconholder = bitmpatoarray(holdingimage)
                        nt.ItemIconAlpha = AlphaImageClass.GetAlphaImageFromBytes(itemiconholder)


                        rating1a = table_apps.Tables(tablename).Rows(p_apps).Item("Rating")
                        rating2a = table_apps.Tables(tablename).Rows(p_apps).Item("Ratingamnt")


                        ' The star count is Ratingamnt divided by Rating, assigned back to an
                        ' Integer, which rounds the result; with Ratingamnt 17 and Rating 4 the
                        ' value is 4.25, which becomes 4 and selects fourstars. A Rating of 0
                        ' avoids dividing by zero and gives zerostars.
                        If rating1a > 0 Then
                            rating2a = rating2a / rating1a
                        Else
                            rating2a = 0
                        End If

                        ' A computed value above 5 matches none of these lines, and the item is
                        ' then shown without a category icon.
                        If rating2a = 0 Then nt.CategoryIcon = appname + ".resources.zerostars"
                        If rating2a = 1 Then nt.CategoryIcon = appname + ".resources.onestar"
                        If rating2a = 2 Then nt.CategoryIcon = appname + ".resources.twostars"
                        If rating2a = 3 Then nt.CategoryIcon = appname + ".resources.threestars"
                        If rating2a = 4 Then nt.CategoryIcon = appname + ".resources.fourstars"
                        If rating2a = 5 Then nt.CategoryIcon = appname + ".resources.fivestars"

                        ' The cursor advances only after the row has been fully read, so the next
                        ' press starts at the first row not yet shown.
                        p_apps = p_apps + 1
                        .TouchListBoxMain.Items.Add(nt)

                        ' On the std speed setting each item adds a 300 ms pause on the UI thread.
                        If downloadspeed = "std" Then
                            Threading.Thread.CurrentThread.Sleep(300)
                        Else
                        End If

                    End If
                    ' This runs even after the rows run out, so the bar still advances. With
                    ' nooftitles = 10 and ct = 3 the value is 20 + 7.5 * 3 = 42.5.
                    .CxProgressBar.FillValue = 20 + ((75 / nooftitles) * ct)
                    .CxProgressBar.Refresh()
                Next

                .CxProgressBar.Visible = False

                ' UpdateList is called once after the whole batch has been added.
                .TouchListBoxMain.UpdateList()


            End If

            If .Tag = "Forum" Then  ' Forum More
                Dim ct As Integer
                Dim ti As Integer


                ' Same end-of-data guard as for apps, using p_topics as the cursor into the Topics
                ' table.
                If table_topics.Tables("Topics").Rows.Count > p_topics Then
                Else
                    Beep() : Exit Sub
                End If
                .TouchListBoxMain.Items.Clear()

                .CxProgressBar.FillValue = 10


                Select Case ISOLangCode
                    Case "es" : .CxProgressBar.Text = "Más temas de carga .."
                    Case "fr" : .CxProgressBar.Text = "Chargement des rubriques plus .."
                    Case "de" : .CxProgressBar.Text = "Laden Weitere Themen .."
                    Case "nl" : .CxProgressBar.Text = "Meer onderwerpen laden .."
                    Case "it" : .CxProgressBar.Text = "Loading more topics ..."
                    Case "ru" : .CxProgressBar.Text = "Загрузка дополнительных разделов"
                    Case Else
                        .CxProgressBar.Text = "Loading more topics .."
                End Select


                .CxProgressBar.Refresh()
                .CxProgressBar.Visible = True
                .CxProgressBar.BringToFront()

                For ct = 1 To nooftopics
                    If table_topics.Tables("Topics").Rows.Count > p_topics Then
                        Dim nt As New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                        Dim listcommand As New SqlCommand()
                        Dim sqlstring As String
                        Dim check_reader As SqlDataReader

                        nt.Text = table_topics.Tables("Topics").Rows(p_topics).Item("Topic")

                        ' The post count is fetched fresh from the database for each topic, with
                        ' the TopicID passed as a parameter rather than written into the SQL text.
                        sqlstring = "SELECT NoofPosts FROM ForumTopics WHERE TopicID=@TopicID"
                        listcommand.CommandText = sqlstring
                        listcommand.Connection = galnotixcon
                        listcommand.Parameters.AddWithValue("@TopicID", table_topics.Tables("Topics").Rows(p_topics).Item("TopicID"))

                        Try
                            ' The reader is closed before the next loop pass, because the shared
                            ' galnotixcon connection is reused for the next ExecuteReader; when no
                            ' row comes back, SubText is left empty.
                            check_reader = listcommand.ExecuteReader

                            If check_reader.Read = True Then
                                nt.SubText = "(" + check_reader.Item(0).ToString + " Posts)"
                            Else
                            End If

                            check_reader.Close()
                        Catch ex As Exception
                            ' If ExecuteReader itself failed, check_reader was never assigned,
                            ' hence the Nothing test before closing it.
                            If Not check_reader Is Nothing Then check_reader.Close()
                        End Try

                        .TouchListBoxMain.Items.Add(nt)
                        ' These form arrays run parallel to the list, indexed by the same 1-based
                        ' slot ct, so each visible topic keeps its ID, date, author, location,
                        ' lock flag and admin level.
                        .TopicID(ct) = table_topics.Tables("Topics").Rows(p_topics).Item("TopicID")
                        .subdate(ct) = table_topics.Tables("Topics").Rows(p_topics).Item("SubDate")
                        .username(ct) = table_topics.Tables("Topics").Rows(p_topics).Item("Name")
                        .userlocation(ct) = table_topics.Tables("Topics").Rows(p_topics).Item("Location")
                        .locked(ct) = table_topics.Tables("Topics").Rows(p_topics).Item("Locked")
                        .adminlevel(ct) = table_topics.Tables("Topics").Rows(p_topics).Item("AdminLevel")


                        p_topics = p_topics + 1

                        If downloadspeed = "std" Then
                            Threading.Thread.CurrentThread.Sleep(300)
                        Else
                        End If

                        ' The bar moves from 10 toward 95 and is updated only for rows that exist;
                        ' with nooftopics = 10 and ct = 4 the value is 10 + 8.5 * 4 = 44.
                        .CxProgressBar.FillValue = 10 + ((85 / nooftopics) * ct)
                        .CxProgressBar.Refresh()
                    End If
                Next

                .CxProgressBar.Visible = False

                .TouchListBoxMain.UpdateList()


            End If

            If .Tag = "Wallpapers" Then ' More wallpapers
                Dim ct As Integer


                ' Same end-of-data guard, using p_wallpaper as the cursor into the wallpapers
                ' table.
                If wallpaper_table.Tables("wallpapers").Rows.Count > p_wallpaper Then
                Else
                    Beep() : Exit Sub
                End If

                .CxProgressBar.Visible = True
                .CxProgressBar.BringToFront()
                .CxProgressBar.FillValue = 10
                Select Case ISOLangCode
                    Case "es" : .CxProgressBar.Text = "Más temas de carga .."
                    Case "fr" : .CxProgressBar.Text = "Chargement des thèmes plus .."
                    Case "de" : .CxProgressBar.Text = "Laden Weitere Themen .."
                    Case "nl" : .CxProgressBar.Text = "Laden van meer thema's .."
                    Case "it" : .CxProgressBar.Text = "Caricamento di più temi .."
                    Case "ru" : .CxProgressBar.Text = "Загрузка тем более .."
                    Case Else
                        .CxProgressBar.Text = "Loading more themes .."
                End Select
                .CxProgressBar.Refresh()

                .TouchListBoxMain.Items.Clear()

                For ct = 1 To noofwallpapers
                    If wallpaper_table.Tables("wallpapers").Rows.Count > p_wallpaper Then
                        Dim holdingimage As Bitmap
                        Dim nt As New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                        Dim itemiconholder As Byte()


                        ' Maps list slot ct to its row in the wallpapers table, in the same way
                        ' titlearray does for apps.
                        wallpaperarray(ct) = p_wallpaper

                        nt.Text = wallpaper_table.Tables("wallpapers").Rows(p_wallpaper).Item("Description")

                        nt.SubText = wallpaper_table.Tables("wallpapers").Rows(p_wallpaper).Item("Downloads").ToString + " Downloads"


                        nt.ResourceAssembly = .GetType.Assembly

                        nt.ShowItemIcon = True


                        holdingimage = loadimagetolistbox(urlhead + wallpaper_table.Tables("wallpapers").Rows(p_wallpaper).Item("ImageThumb"))

                        itemiconholder = bitmpatoarray(holdingimage)
                        nt.ItemIconAlpha = AlphaImageClass.GetAlphaImageFromBytes(itemiconholder)


                        .TouchListBoxMain.Items.Add(nt)

                        p_wallpaper = p_wallpaper + 1

                        If downloadspeed = "std" Then
                            Threading.Thread.CurrentThread.Sleep(300)
                        Else
                        End If

                    Else : Exit For
                    End If
                    ' Unlike the apps loop, this loop leaves early once the rows run out, so the
                    ' bar stops short of 95; with noofwallpapers = 5 and ct = 2 the value is 20 +
                    ' 15 * 2 = 50.
                    .CxProgressBar.FillValue = 20 + ((75 / noofwallpapers) * ct)
                    .CxProgressBar.Refresh()
                Next

                .CxProgressBar.Visible = False
                ' The extra Refresh redraws the area once the hidden bar is gone, before the list
                ' is rebuilt.
                .CxProgressBar.Refresh()
                .TouchListBoxMain.UpdateList()

            End If


        End With
    End Sub


    ''' <summary>
    ''' Goes back one level from the title lists to the main menu, or from the forum opens the form
    ''' for posting a new topic.
    ''' </summary>
    Public Sub cxbuttoncontrol4pressed()

        With GalnoTix.UIForm

            If .Tag = "Titles" Or .Tag = "TopTitles" Then
                Dim ct As Integer

                .TouchListBoxMain.Items.Clear()


                ' The main menu always shows exactly seven entries, read from mainmenuoptions
                ' slots 1 to 7.
                For ct = 1 To 7
                    Dim nt As New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem


                    nt.Text = mainmenuoptions(ct)

                    .TouchListBoxMain.Items.Add(nt)

                Next
                ' Tag is switched before the setup and option calls run, so any of them that reads
                ' Tag sees MainMenu.
                .Tag = "MainMenu"

                UIsetupscreen()

                .TouchListBoxMain.UpdateList()

                ' These calls run after the list has been rebuilt and set up the main menu's
                ' options and control buttons in a fixed order.
                option1_accounts()
                option2_settings()
                control1_about()
                control2_minimize()
                control3_exit()


            End If

            If .Tag = "Forum" Then


                With InputPosts

                    ' A new topic is limited to 80 characters over 2 lines, and the label starts
                    ' by showing the full 80 as remaining.
                    InputPosts.Tag = "TopicPost"
                    InputPosts.maxchrs = 80
                    InputPosts.maxlines = 2
                    InputPosts.LabelChrs.Text = InputPosts.maxchrs.ToString + " Chrs"
                    InputPosts.setupscreen()
                    InputPosts.Show() : InputPosts.BringToFront() : InputPosts.TimerScreen.Enabled = True
                    ' The screen timer moves to InputPosts, and the main form's timer is switched
                    ' off while the input form is on top.
                    UIForm.TimerScreen.Enabled = False

                End With


            End If

        End With

    End Sub

End Module
