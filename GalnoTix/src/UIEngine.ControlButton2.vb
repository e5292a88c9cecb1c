Imports System.IO
Imports System.Net
Imports System.Data.SqlClient


Partial Module UIEngine


    ''' <summary>
    ''' Handler for the second button. It acts on UIForm.Tag, the current screen, with separate If
    ''' tests rather than ElseIf. Every branch that changes Tag either exits or leaves a Tag that no
    ''' later test matches, so one press runs one branch. A tag that matches no branch does nothing.
    ''' </summary>
    Sub cxbuttoncontrol2pressed()


        ' MENU SCREEN
        With UIForm

            ' On the title display this button goes to the main menu instead. The menu is rebuilt
            ' from mainmenuoptions(1) to (7) in the same way as the back button, and the Exit Sub
            ' keeps the now "MainMenu" Tag from reaching the minimize test below.
            If .Tag = "TitleDisplay" Then
                Dim listitem As mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                .TouchListBoxMain.Items.Clear()
                For i As Integer = 1 To 7
                    listitem = New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                    listitem.Text = mainmenuoptions(i)
                    .TouchListBoxMain.Items.Add(listitem)
                Next
                .Tag = "MainMenu"
                Call UIsetupscreen()
                .TouchListBoxMain.UpdateList()
                Call option1_accounts()
                Call option2_settings()
                Call control1_about()
                Call control2_minimize()
                Call control3_exit()
                Exit Sub
            End If

            ' Passes SW_MINIMIZE (6), the only command ShowWindow in APIS acts on, so the form
            ' that owns UIForm's handle is minimized. Tag stays "MainMenu", and no later test
            ' matches it.
            If .Tag = "MainMenu" Then
                Call ShowWindow(.Handle, 6)
            End If

            ' Deletes the selected CAB file, reports it in the user's language and then rescans
            ' the CAB folder to rebuild the list. With nothing selected (SelectedIndex -1) the
            ' press does nothing.
            If .Tag = "CABS" Then

                If .TouchListBoxMain.SelectedIndex < 0 Then
                    Exit Sub
                End If

                Try
                    ' The list position is used directly as the cabfile index. This holds only
                    ' because the rebuild loop below adds one item per cabfile entry from index 0
                    ' upward, so item n always shows cabfile(n).
                    File.Delete(cabfile(.TouchListBoxMain.SelectedIndex))
                Catch ex As Exception
                    ' On failure the selection is cleared. The next press then takes the
                    ' SelectedIndex < 0 exit until the user picks a file again.
                    MessageBox.Show("Error coult not remove " & listboxmain_selecteditem, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    .TouchListBoxMain.SelectedIndex = -1
                    .TouchListBoxMain.UpdateList()
                    Exit Sub
                End Try

                ' ISOLangCode is set at start from the culture's two-letter code. "en" and any
                ' language without its own case get the English text.
                Select Case ISOLangCode
                    Case "es"
                        MessageBox.Show(listboxmain_selecteditem & " se ha eliminado", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case "fr"
                        MessageBox.Show(listboxmain_selecteditem & " a été supprimé.", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case "de"
                        MessageBox.Show(listboxmain_selecteditem & " wurde gelöscht", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case "nl"
                        MessageBox.Show(listboxmain_selecteditem & " is verwijderd", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case "it"
                        MessageBox.Show(listboxmain_selecteditem & " è stato eliminato", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case "ru"
                        MessageBox.Show(listboxmain_selecteditem & " был удален", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case Else
                        MessageBox.Show(listboxmain_selecteditem & " has been deleted", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End Select

                ' ReDim without Preserve throws away the old paths, leaving two empty slots, and
                ' filecounter starts again at 0. The loop below reads cabfile(0) to
                ' cabfile(filecounter - 1) only after scanfiles returns True.
                ReDim cabfile(1)

                filecounter = 0

                ' A False result from scanfiles empties the list, so the screen never shows a file
                ' that was just deleted.
                If scanfiles(storecabs) = True Then
                    .TouchListBoxMain.Items.Clear()

                    Dim listitem As mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem

                    For i As Integer = 0 To filecounter - 1
                        listitem = New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                        listitem.Text = IO.Path.GetFileName(cabfile(i))
                        .TouchListBoxMain.Items.Add(listitem)
                    Next

                    .TouchListBoxMain.UpdateList(mirabyte.Mobile.TouchControls.SlideAnimator.SlideDirection.Right)
                Else
                    ' Clears the list on a failed scan. UpdateList redraws it without the slide
                    ' animation the success path uses.
                    .TouchListBoxMain.Items.Clear()
                    .TouchListBoxMain.UpdateList()
                End If
            End If


            ' Search on the category screen. It uses searchcab's default form instance, not a new
            ' one as OpenFileDialogCX does. The text box and searchpressed are reset first, so
            ' closing the dialog without searching counts as a cancel and the stale text of an
            ' earlier search is never reused.
            If .Tag = "Cats" Then
                searchcab.TextBox1.Text = ""

                searchcab.searchpressed = False




                searchcab.TextBox1.Focus()


                searchcab.ShowDialog()



                If searchcab.searchpressed = True Then
                    .CxProgressBar.FillValue = 10
                    .CxProgressBar.Text = "Searching ..."
                    .CxProgressBar.Visible = True
                    .CxProgressBar.Refresh()
                    .CxProgressBar.BringToFront()
                    ' tablename is shared with the paging branch below. After a search, the "<"
                    ' and ">" buttons page through these search results rather than a category
                    ' list.
                    tablename = "searchresults"
                    ' Clearing the existing table first means Fill does not add the new results
                    ' alongside the previous search's rows.
                    If table_apps.Tables.Contains(tablename) = True Then
                        table_apps.Tables(tablename).Clear()
                    End If

                    Dim theSQL As String

                    ' The licence filter: "DEMO" and "FREE" keep only rows whose License column
                    ' matches. "FREE / DEMO" and every other value show all visible rows.
                    If profile_license = "FREE / DEMO" Then
                        theSQL = "SELECT * FROM MainApps WHERE (Title LIKE @Search OR Description LIKE @Search) AND Visible='1'"
                    ElseIf profile_license = "DEMO" Then
                        theSQL = "SELECT * FROM MainApps WHERE (Title LIKE @Search OR Description LIKE @Search) AND Visible='1' AND License='DEMO'"
                    ElseIf profile_license = "FREE" Then
                        theSQL = "SELECT * FROM MainApps WHERE (Title LIKE @Search OR Description LIKE @Search) AND Visible='1' AND License='FREE'"
                    Else
                        theSQL = "SELECT * FROM MainApps WHERE (Title LIKE @Search OR Description LIKE @Search) AND Visible='1'"
                    End If

                    Dim adapter_apps As New SqlDataAdapter(theSQL, galnotixcon)
                    ' The typed text is wrapped in % so LIKE matches it anywhere in Title or
                    ' Description. An empty search becomes "%%" and matches every row with a
                    ' non-null Title or Description. Any % or _ the user types also acts as a LIKE
                    ' wildcard.
                    adapter_apps.SelectCommand.Parameters.AddWithValue("@Search", "%" & searchcab.TextBox1.Text & "%")
                    Try
                        adapter_apps.Fill(table_apps, "searchresults")
                    Catch ex As Exception
                        MSGserver_connectionerror()
                        Exit Sub
                    End Try

                    ' With no rows the user sees a localized "no results" message, the progress
                    ' bar is hidden and the screen stays on the categories.
                    Dim noofrows As Integer = table_apps.Tables(tablename).Rows.Count

                    If noofrows < 1 Then
                        Select Case ISOLangCode
                            Case "es"
                                MessageBox.Show("No hay resultados para: " & searchcab.TextBox1.Text, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Case "fr"
                                MessageBox.Show("Aucun résultat pour : " & searchcab.TextBox1.Text, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Case "de"
                                MessageBox.Show("Keine Ergebnisse für: " & searchcab.TextBox1.Text, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Case "nl"
                                MessageBox.Show("Er zijn geen resultaten voor: " & searchcab.TextBox1.Text, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Case "it"
                                MessageBox.Show("Nessun risultato per: " & searchcab.TextBox1.Text, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Case "ru"
                                MessageBox.Show("Не результатов для: " & searchcab.TextBox1.Text, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Case Else
                                MessageBox.Show("No results for: " & searchcab.TextBox1.Text, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        End Select
                        .CxProgressBar.FillValue = 0
                        .CxProgressBar.Visible = False
                        .CxProgressBar.Refresh()
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If

                ' p_apps is the row cursor: the index of the next table row to show. A new search
                ' starts at row 0.
                p_apps = 0

                .TouchListBoxMain.Items.Clear()

                Dim listitem As mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem

                ' Shows one page of up to nooftitles rows. titlearray(i) records which table row
                ' list slot i holds, with i starting at 1, so the item at list position 0 is
                ' titlearray(1). Slots past the last row are skipped, but the loop still runs to
                ' the end so the progress bar finishes.
                For i As Integer = 1 To vars.nooftitles

                    If table_apps.Tables(tablename).Rows.Count > p_apps Then

                        listitem = New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                        titlearray(i) = p_apps
                        listitem.Text = table_apps.Tables(tablename).Rows(p_apps).Item("Title") + " " + table_apps.Tables(tablename).Rows(p_apps).Item("Version")
                        listitem.SubText = table_apps.Tables(tablename).Rows(p_apps).Item("Downloads").ToString & " Downloads"
                        listitem.ShowCategoryIcon = True
                        listitem.ResourceAssembly = .GetType.Assembly
                        listitem.ShowItemIcon = True

                        Dim thumb As Bitmap
                        Dim bytarray() As Byte

                        ' The thumbnail is fetched from urlhead plus the row's Pic value.
                        ' bitmpatoarray then turns it into PNG bytes and disposes the bitmap, so
                        ' the bitmap must not be used after this call.
                        thumb = loadimagetolistbox(urlhead + table_apps.Tables(tablename).Rows(p_apps).Item("Pic"))
                        bytarray = bitmpatoarray(thumb)
                        listitem.ItemIconAlpha = mirabyte.Mobile.TouchControls.AlphaImageClass.GetAlphaImageFromBytes(bytarray)
                        Dim r1 As Integer
                        Dim c1 As Integer
                        ' Stars are Ratingamnt divided by Rating, rounded by CInt to the even
                        ' number on halves. For example, 17 / 4 = 4.25 gives four stars, and 9 / 2
                        ' = 4.5 also gives four. A Rating of 0 gives zero stars. A result above 5
                        ' matches no test, so the item keeps no star icon.
                        r1 = table_apps.Tables(tablename).Rows(p_apps).Item("Rating")
                        c1 = table_apps.Tables(tablename).Rows(p_apps).Item("Ratingamnt")
                        If r1 > 0 Then
                            c1 = CInt(c1 / r1)
                        Else : c1 = 0
                        End If
                        If c1 = 0 Then
                            listitem.CategoryIcon = appname + ".resources.zerostars"
                        End If
                        If c1 = 1 Then
                            listitem.CategoryIcon = appname + ".resources.onestar"
                        End If
                        If c1 = 2 Then
                            listitem.CategoryIcon = appname + ".resources.twostars"
                        End If
                        If c1 = 3 Then
                            listitem.CategoryIcon = appname + ".resources.threestars"
                        End If
                        If c1 = 4 Then
                            listitem.CategoryIcon = appname + ".resources.fourstars"
                        End If
                        If c1 = 5 Then
                            listitem.CategoryIcon = appname + ".resources.fivestars"
                        End If

                        ' The cursor moves only when a row is shown. After the page it points just
                        ' past the last row displayed, which the "previous" arithmetic below
                        ' relies on.
                        p_apps = p_apps + 1

                        .TouchListBoxMain.Items.Add(listitem)
                        ' The "std" speed setting adds a 300 ms pause per item. A ten-item page
                        ' therefore takes three seconds longer.
                        If downloadspeed = "std" Then
                            System.Threading.Thread.Sleep(300)
                        End If
                    End If
                    ' The bar climbs from 20 by 75 / nooftitles per slot. With nooftitles = 10 it
                    ' reads 27.5 after the first slot and 95 after the last, whether or not each
                    ' slot got a row.
                    .CxProgressBar.FillValue = 20 + (75 / nooftitles) * (i)
                    .CxProgressBar.Refresh()
                Next
                .dispads = True
                .CxProgressBar.Visible = False
                .CxProgressBar.Refresh()
                ' "TopTitles" makes the back button return to the categories and makes this button
                ' page backwards through the results.
                .Tag = "TopTitles"
                Call UIsetupscreen()
                .TouchListBoxMain.UpdateList(mirabyte.Mobile.TouchControls.SlideAnimator.SlideDirection.Up)

                Call control1_close()

                .CxButtonControl2.Text = "<"
                .CxButtonControl2.textleft = False
                .CxButtonControl3.Text = ">"
                .CxButtonControl3.textleft = False


                .CxButtonControl2.Refresh()
                .CxButtonControl3.Refresh()

                ' This Exit Sub is required. Tag is now "TopTitles", and without it the paging
                ' test below would match and run a second branch in the same press.
                Exit Sub
            End If


            ' Opens a fixed web page with the browser at the given path. If the start fails, a
            ' message tells the user where to go instead.
            If .Tag = "Account" Then
                Try
                    Process.Start("windows\iexplore.exe", "http://www.appcatalog.example/getcx.htm")
                Catch ex As Exception
                    MessageBox.Show("Go to " & vbCr & "www.appcatalog.example/getcx.htm" & vbCr & "to find out more", "Error opening internet explorer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End Try
                Exit Sub
            End If


            ' Goes back one page. p_apps points past the last row shown. After a full page it
            ' steps back two pages: with nooftitles = 10 and p_apps = 20 (rows 10–19 shown) it
            ' becomes 0. After a partial last page it first drops the remainder: 23 becomes 20 and
            ' then 10. A p_apps of 10 or less means the first page is showing, so the button only
            ' beeps.
            If .Tag = "Titles" Or .Tag = "TopTitles" Then

                If p_apps - nooftitles <= 0 Then
                    Beep()
                    Exit Sub
                Else
                    If p_apps Mod nooftitles = 0 Then
                        p_apps = p_apps - nooftitles * 2
                    Else
                        p_apps = p_apps - (p_apps Mod nooftitles)
                        p_apps = p_apps - nooftitles
                    End If
                End If
                ' Guard: if the table has no row at the new cursor, nothing is redrawn.
                If table_apps.Tables(tablename).Rows.Count > p_apps Then

                Else
                    Exit Sub
                End If
                'loading screen sub
                .CxProgressBar.Visible = True
                .CxProgressBar.BringToFront()
                .CxProgressBar.FillValue = 10

                Select Case ISOLangCode
                    Case "es"
                        .CxProgressBar.Text = "Anterior aplicaciones de carga .."
                    Case "fr"
                        .CxProgressBar.Text = "Chargement des applications précédentes .."
                    Case "de"
                        .CxProgressBar.Text = "Laden der vorherige Anwendungen .."
                    Case "nl"
                        .CxProgressBar.Text = "Vorige toepassingen laden"
                    Case "it"
                        .CxProgressBar.Text = "Caricamento di applicazioni precedenti .."
                    Case "ru"
                        .CxProgressBar.Text = "Загрузка предыдущих приложений .."
                    Case Else
                        .CxProgressBar.Text = "Loading previous Apps ..."
                End Select


                .CxProgressBar.Refresh()

                .TouchListBoxMain.Items.Clear()

                Dim listitem As mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem

                ' The same page fill as the search branch, from the rewound cursor. titlearray is
                ' remapped slot by slot, and the cursor again ends just past the last row shown.
                For i As Integer = 1 To vars.nooftitles

                    If table_apps.Tables(tablename).Rows.Count > p_apps Then

                        listitem = New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                        vars.titlearray(i) = p_apps
                        listitem.Text = table_apps.Tables(tablename).Rows(p_apps).Item("Title") + " " + table_apps.Tables(tablename).Rows(p_apps).Item("Version")
                        listitem.SubText = table_apps.Tables(tablename).Rows(p_apps).Item("Downloads").ToString & " Downloads"
                        listitem.ShowCategoryIcon = True
                        listitem.ResourceAssembly = .GetType.Assembly
                        listitem.ShowItemIcon = True

                        Dim thumb As Bitmap
                        Dim bytarray() As Byte

                        thumb = loadimagetolistbox(urlhead + table_apps.Tables(tablename).Rows(p_apps).Item("Pic"))
                        bytarray = bitmpatoarray(thumb)
                        listitem.ItemIconAlpha = mirabyte.Mobile.TouchControls.AlphaImageClass.GetAlphaImageFromBytes(bytarray)
                        Dim r1 As Integer
                        Dim c1 As Integer
                        r1 = table_apps.Tables(tablename).Rows(p_apps).Item("Rating")
                        c1 = table_apps.Tables(tablename).Rows(p_apps).Item("Ratingamnt")
                        If r1 > 0 Then
                            c1 = CInt(c1 / r1)
                        Else : c1 = 0
                        End If
                        If c1 = 0 Then
                            listitem.CategoryIcon = appname + ".resources.zerostars"
                        End If
                        If c1 = 1 Then
                            listitem.CategoryIcon = appname + ".resources.onestar"
                        End If
                        If c1 = 2 Then
                            listitem.CategoryIcon = appname + ".resources.twostars"
                        End If
                        If c1 = 3 Then
                            listitem.CategoryIcon = appname + ".resources.threestars"
                        End If
                        If c1 = 4 Then
                            listitem.CategoryIcon = appname + ".resources.fourstars"
                        End If
                        If c1 = 5 Then
                            listitem.CategoryIcon = appname + ".resources.fivestars"
                        End If

                        p_apps = p_apps + 1

                        .TouchListBoxMain.Items.Add(listitem)
                        If downloadspeed = "std" Then
                            System.Threading.Thread.Sleep(300)
                        End If
                    End If
                    .CxProgressBar.FillValue = 20 + (75 / nooftitles) * (i)
                    .CxProgressBar.Refresh()
                Next
                .CxProgressBar.Visible = False
                ' Slides the list Down for a previous page, where a fresh search slides it Up.
                .TouchListBoxMain.UpdateList(mirabyte.Mobile.TouchControls.SlideAnimator.SlideDirection.Down)
            End If
            ' Previous page of forum topics, with the same cursor arithmetic on p_topics and
            ' nooftopics. For example, with nooftopics = 8, a p_topics of 16 becomes 0 and a
            ' p_topics of 19 becomes 8.
            If .Tag = "Forum" Then

                If p_topics - nooftopics <= 0 Then
                    Beep()
                    Exit Sub
                Else

                    If p_topics Mod nooftopics = 0 Then
                        p_topics = p_topics - nooftopics * 2
                    Else
                        p_topics = p_topics - (p_topics Mod nooftopics)
                        p_topics = p_topics - nooftopics
                    End If


                End If
                .TouchListBoxMain.Items.Clear()

                Dim listitem As mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                Dim mycommand As SqlCommand
                Dim cmdSql As String
                Dim myreader As SqlDataReader

                .CxProgressBar.FillValue = 10

                Select Case ISOLangCode
                    Case "es"
                        .CxProgressBar.Text = "Más temas de carga .."
                    Case "fr"
                        .CxProgressBar.Text = "Chargement des rubriques plus .."
                    Case "de"
                        .CxProgressBar.Text = "Laden Weitere Themen .."
                    Case "nl"
                        .CxProgressBar.Text = "Meer onderwerpen laden .."
                    Case "it"
                        .CxProgressBar.Text = "Caricamento di più argomenti .."
                    Case "ru"
                        .CxProgressBar.Text = "Загрузка дополнительных разделов .."
                    Case Else
                        .CxProgressBar.Text = "Loading more topics .."
                End Select


                .CxProgressBar.Refresh()
                .CxProgressBar.Visible = True
                .CxProgressBar.BringToFront()

                ' Topics come from the already loaded "Topics" table. For each topic one extra
                ' query asks the server for its post count, so a page costs one round trip per
                ' topic.
                For i As Integer = 1 To vars.nooftopics


                    If table_topics.Tables("Topics").Rows.Count > p_topics Then
                        listitem = New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                        listitem.Text = table_topics.Tables("Topics").Rows(p_topics).Item("Topic")
                        mycommand = New SqlCommand()
                        cmdSql = "SELECT NoofPosts FROM ForumTopics WHERE TopicID=@TopicID"
                        mycommand.CommandText = cmdSql
                        mycommand.Connection = galnotixcon
                        mycommand.Parameters.AddWithValue("@TopicID", table_topics.Tables("Topics").Rows(p_topics).Item("TopicID"))

                        ' If the count query fails, the topic is still listed, only without its
                        ' "(n Posts)" subtext.
                        Try
                            myreader = mycommand.ExecuteReader()
                            If myreader.Read Then
                                listitem.SubText = "(" + myreader(0).ToString + " Posts)"
                            End If
                            myreader.Close()
                        Catch ex As Exception
                            ' The reader is closed on both paths because the next topic's command
                            ' runs on the same connection, which allows only one open reader at a
                            ' time.
                            If Not myreader Is Nothing Then myreader.Close()
                        End Try

                        .TouchListBoxMain.Items.Add(listitem)
                        ' UIForm's per-slot arrays are indexed by slot i from 1, so the topic at
                        ' list position 0 is described by TopicID(1), subdate(1) and the rest.
                        .TopicID(i) = table_topics.Tables("Topics").Rows(p_topics).Item("TopicID")
                        .subdate(i) = table_topics.Tables("Topics").Rows(p_topics).Item("SubDate")
                        .username(i) = table_topics.Tables("Topics").Rows(p_topics).Item("Name")
                        .userlocation(i) = table_topics.Tables("Topics").Rows(p_topics).Item("Location")
                        .locked(i) = table_topics.Tables("Topics").Rows(p_topics).Item("Locked")
                        .adminlevel(i) = table_topics.Tables("Topics").Rows(p_topics).Item("AdminLevel")
                        p_topics = p_topics + 1
                        If downloadspeed = "std" Then
                            System.Threading.Thread.Sleep(300)
                        End If

                        ' Here the bar advances only when a topic is added, by 85 / nooftopics
                        ' each time. With eight topics it ends at 95.
                        .CxProgressBar.FillValue = 10 + ((85 / nooftopics) * (i))
                        .CxProgressBar.Refresh()
                    End If
                Next
                .CxProgressBar.Visible = False
                .TouchListBoxMain.UpdateList(mirabyte.Mobile.TouchControls.SlideAnimator.SlideDirection.Down)

            End If
            ' Previous page of wallpapers, with the same cursor arithmetic on p_wallpaper and
            ' noofwallpapers.
            If .Tag = "Wallpapers" Then
                If p_wallpaper - noofwallpapers <= 0 Then
                    Beep()
                    Exit Sub
                Else
                    If p_wallpaper Mod noofwallpapers = 0 Then
                        p_wallpaper = p_wallpaper - noofwallpapers * 2
                    Else
                        p_wallpaper = p_wallpaper - (p_wallpaper Mod noofwallpapers)
                        p_wallpaper = p_wallpaper - noofwallpapers
                    End If

                    .CxProgressBar.FillValue = 20
                    .CxProgressBar.Refresh()
                    .CxProgressBar.Visible = True
                    .CxProgressBar.BringToFront()
                    .CxProgressBar.FillValue = 10


                    Select Case ISOLangCode
                        Case "es"
                            .CxProgressBar.Text = "Temas anteriores de carga .."
                        Case "fr"
                            .CxProgressBar.Text = "Chargement des thèmes précédents .."
                        Case "de"
                            .CxProgressBar.Text = "Laden der vorherige Themen .."
                        Case "nl"
                            .CxProgressBar.Text = "Laden van eerdere thema's .."
                        Case "it"
                            .CxProgressBar.Text = "Carico precedente temi .."
                        Case "ru"
                            .CxProgressBar.Text = "Загрузка предыдущие темы .."
                        Case Else
                            .CxProgressBar.Text = "Loading prev themes ..."
                    End Select


                    .CxProgressBar.Refresh()


                    ' The wallpaper table is loaded on first use. If fill_wallpapers fails, the
                    ' user gets the connection message and the list is left as it was.
                    If wallpaper_table.Tables.Contains("wallpapers") = False Then
                        If fill_wallpapers() = False Then
                            MSGserver_connectionerror()
                            Exit Sub
                        End If
                    End If

                End If
                ' Reached only after the cursor was rewound, because the first-page case exits
                ' with a beep.
                .TouchListBoxMain.Items.Clear()

                Dim listitem As mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem

                ' Unlike the titles loop, this one stops at the first missing row, so on a short
                ' page the bar stops short of its end. wallpaperarray(i) maps slot i to the table
                ' row.
                For i As Integer = 1 To vars.noofwallpapers

                    If wallpaper_table.Tables("wallpapers").Rows.Count > p_wallpaper Then

                        listitem = New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                        vars.wallpaperarray(i) = p_wallpaper
                        listitem.Text = wallpaper_table.Tables("wallpapers").Rows(p_wallpaper).Item("Description")
                        listitem.SubText = wallpaper_table.Tables("wallpapers").Rows(p_wallpaper).Item("Downloads").ToString & " Downloads"
                        listitem.ResourceAssembly = .GetType.Assembly
                        listitem.ShowItemIcon = True

                        Dim thumb As Bitmap
                        Dim bytarray() As Byte

                        thumb = loadimagetolistbox(urlhead + wallpaper_table.Tables("wallpapers").Rows(p_wallpaper).Item("ImageThumb"))
                        bytarray = bitmpatoarray(thumb)
                        listitem.ItemIconAlpha = mirabyte.Mobile.TouchControls.AlphaImageClass.GetAlphaImageFromBytes(bytarray)

                        .TouchListBoxMain.Items.Add(listitem)
                        p_wallpaper = p_wallpaper + 1

                        If downloadspeed = "std" Then
                            System.Threading.Thread.Sleep(300)
                        End If

                    Else : Exit For
                    End If

                    .CxProgressBar.FillValue = 20 + (75 / noofwallpapers) * (i)
                    .CxProgressBar.Refresh()
                Next
                .CxProgressBar.Visible = False
                .CxProgressBar.Refresh()
                .Tag = "Wallpapers"
                .TouchListBoxMain.UpdateList(mirabyte.Mobile.TouchControls.SlideAnimator.SlideDirection.Down)
                ' Exit Sub ends the press here, so no later test runs even though Tag is still
                ' "Wallpapers".
                Exit Sub
            End If


            ' Makes sure the theme file for the displayed wallpaper exists locally, downloading it
            ' if needed, then opens it. wallpaperrowno selects the row.
            If .Tag = "WallpaperDisplay" Then

                Dim filename As String
                Dim remfilename As String

                filename = wallpaper_table.Tables("wallpapers").Rows(.wallpaperrowno).Item("TSKFile")
                ' Keeps only the text after the last "/"; with no "/", LastIndexOf gives -1 and
                ' the whole value is kept. The last three characters are then replaced by "tsk".
                ' For example, "themes/sea.cab" becomes "sea.cab" and then "sea.tsk".
                filename = filename.Substring(filename.LastIndexOf("/") + 1, filename.Length - (filename.LastIndexOf("/") + 1))

                remfilename = wallpaper_table.Tables("wallpapers").Rows(.wallpaperrowno).Item("TSKFile")

                filename = filename.Substring(0, filename.Length - 3) + "tsk"

                ' An existing file skips the download and its count update entirely and is opened
                ' directly.
                If File.Exists(Path.Combine("windows", filename)) = False Then
                    Dim MyWebRequest As HttpWebRequest = Nothing
                    Dim MyWebResponse As HttpWebResponse = Nothing
                    Dim ReceiveStream As Stream = Nothing
                    Dim ReceiveBuffer(5120) As Byte
                    Dim bytesRead As Integer = 1

                    Dim totlength As Integer
                    Dim sizedl As Integer = 0

                    ' The local file is created before the request. The catch below deletes it, so
                    ' a failed or partial download is not taken as present by the existence test
                    ' next time.
                    Dim StreamToFile As Stream = File.Create("windows\" & filename)

                    Try
                        MyWebRequest = CType(HttpWebRequest.Create((urlhead & remfilename)), HttpWebRequest)
                        MyWebResponse = CType(MyWebRequest.GetResponse(), HttpWebResponse)
                        ReceiveStream = MyWebResponse.GetResponseStream()


                        totlength = CType(MyWebResponse.ContentLength, Integer)

                        ' bytesRead starts at 1 so the loop is entered. The loop copies up to 5121
                        ' bytes at a time, since the array's upper bound is 5120, until Read
                        ' returns 0 at the end of the response.
                        While bytesRead > 0
                            bytesRead = ReceiveStream.Read(ReceiveBuffer, 0, ReceiveBuffer.Length)
                            StreamToFile.Write(ReceiveBuffer, 0, bytesRead)
                            sizedl = sizedl + bytesRead
                        End While

                        If Not ReceiveStream Is Nothing Then ReceiveStream.Close()
                        If Not MyWebResponse Is Nothing Then MyWebResponse.Close()

                        If Not StreamToFile Is Nothing Then StreamToFile.Close()

                        ' After a complete download the server's download count is set to
                        ' currentcount's result plus one for this wallpaper's PaperID. Failure of
                        ' this update is ignored, and the file is kept and opened.
                        Dim mycommand As SqlCommand = galnotixcon.CreateCommand

                        Dim cmdSql As String

                        cmdSql = "UPDATE Wallpapers SET Downloads=@Downloads WHERE PaperID=@PaperID"

                        mycommand.CommandText = cmdSql
                        mycommand.Parameters.AddWithValue("@Downloads", currentcount("SELECT Downloads FROM Wallpapers WHERE PaperID=@ID", wallpaper_table.Tables("wallpapers").Rows(UIForm.wallpaperrowno).Item("PaperID"), wallpaper_table.Tables("wallpapers").Rows(UIForm.wallpaperrowno).Item("Downloads")) + 1)
                        mycommand.Parameters.AddWithValue("@PaperID", wallpaper_table.Tables("wallpapers").Rows(UIForm.wallpaperrowno).Item("PaperID"))

                        Try
                            mycommand.ExecuteNonQuery()
                        Catch ex As Exception
                        End Try

                    Catch ex As Exception
                        ' Any failure of the request or copy shows the connection message, closes
                        ' whatever was opened, removes the partial file and exits without opening
                        ' anything.
                        MSGserver_connectionerror()

                        If Not StreamToFile Is Nothing Then StreamToFile.Close()
                        If Not ReceiveStream Is Nothing Then ReceiveStream.Close()
                        If Not MyWebResponse Is Nothing Then MyWebResponse.Close()
                        If File.Exists(Path.Combine("windows", filename)) Then
                            File.Delete(Path.Combine("windows", filename))
                        End If

                        Exit Sub
                    End Try

                End If

                ' The theme file is handed to Process.Start only if it is now present.
                If File.Exists(Path.Combine("windows", filename)) Then
                    Process.Start("windows\" & filename, Nothing)
                End If
            End If
            ' Saves the settings, one value per line, overwriting the file. The line order is the
            ' file's layout: licence, CAB folder, max screen, show ads, picks amount, titles,
            ' topics and wallpapers per page.
            If .Tag = "Settings" Then

                Try
                    Dim MyWriter As New StreamWriter("windows\CX50Settings.dat", False)

                    MyWriter.WriteLine(profile_license)
                    MyWriter.WriteLine(storecabs)
                    MyWriter.WriteLine(profile_MaxScreen)
                    MyWriter.WriteLine(profile_ShowADS)
                    MyWriter.WriteLine(picksamnt)
                    MyWriter.WriteLine(nooftitles)
                    MyWriter.WriteLine(nooftopics)
                    MyWriter.WriteLine(noofwallpapers)

                    MyWriter.Close()
                    Select Case ISOLangCode
                        Case "es"
                            MessageBox.Show("configuración guardada", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                        Case "fr"
                            MessageBox.Show("Paramètres enregistrés", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                        Case "de"
                            MessageBox.Show("Gespeicherten Einstellungen", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                        Case "nl"
                            MessageBox.Show("Opgeslagen instellingen", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                        Case "it"
                            MessageBox.Show("Impostazioni salvate", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                        Case "ru"
                            MessageBox.Show("Параметры сохранения", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                        Case Else
                            MessageBox.Show("Settings saved", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                    End Select
                Catch ex As Exception
                    ' Any failure while writing shows only a generic "Error" message. No
                    ' settings-saved message is shown.
                    MessageBox.Show("Error", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End Try

            End If
        End With




    End Sub
End Module
