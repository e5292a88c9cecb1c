' Responds to the second option button by branching on UIForm.Tag. The account view gets an
' explanatory message box. The titles, forum and wallpaper views are reloaded from their data and
' redrawn into TouchListBoxMain, and the main menu is replaced by a settings list. Each reload
' shows CxProgressBar with a caption, refills a DataSet, resets a module-level row cursor, then
' walks up to a configured count of rows, adding one list item per row and advancing the bar. The
' row cursors, DataSets and index arrays (titlearray, wallpaperarray and the form's topic arrays)
' stay set after this runs, so other code reading them sees the rows loaded here.
Imports System.Drawing
Imports System
Imports mirabyte.Mobile.TouchControls
Imports System.Data.SqlClient

Partial Module UIEngine

    ''' <summary>
    ''' Tag values are tested one after another rather than in a single Select, so a branch that
    ''' changed Tag to a value tested further down would make that later branch run in the same
    ''' press too. Only the final "MainMenu" test rewrites Tag to a new value, so no second branch
    ''' can follow it.
    ''' </summary>
    Public Sub cxbuttonoption2pressed()

        ' Every member written with a leading dot below belongs to UIForm, including the progress
        ' bar, the list box and the per-topic arrays.
        With UIForm
            ' The account view only shows information here; nothing is loaded, cleared or changed.
            If .Tag = "Account" Then

                ' Only these six codes are matched; any other value of ISOLangCode falls to Case
                ' Else and gets the English text. The same pattern is used for every caption in
                ' this method.
                Select Case APIS.ISOLangCode
                    Case "es"
                        MessageBox.Show("CX$ obtenido refleja la cantidad de CX$ tienes accquired " & _
                                            "durante su vida en GalnoTix", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case "fr"
                        MessageBox.Show("CX$ gagné reflète le montant de CX$ vous avez accquired " & _
                                            "au cours de votre vie sur GalnoTix", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case "de"
                        MessageBox.Show("CX$ verdient reflektiert die Menge der CX$, die Sie während Ihres Lebens " & _
                                            "auf GalnoTix Accquired haben", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case "nl"
                        MessageBox.Show("CX $ verdiend weerspiegelt de hoeveelheid CX $ u accquired hebt tijdens " & _
                        "uw leven op GalnoTix", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case "it"
                        MessageBox.Show("CX$ guadagnato riflette la quantità di CX$ avete accquired durante " & _
                                            "la tua vita su GalnoTix", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case "ru"
                        MessageBox.Show("CX $ заработал отражает количество CX $ у вас accquired во время вашей " & _
                                            "жизни на GalnoTix", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case Else
                        MessageBox.Show("CX$ earned reflects the amount of CX$ you have accquired during " & _
                                            "your life on GalnoTix", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End Select

            Else

                If .Tag = "Titles" Then

                    ' The bar starts at 10, but the loop below computes every pass from 20 upward,
                    ' so the first pass jumps it straight past 20.
                    .CxProgressBar.Visible = True
                    .CxProgressBar.BringToFront()
                    .CxProgressBar.FillValue = 10
                    Select Case APIS.ISOLangCode
                        Case "es"
                            .CxProgressBar.Text = "Ordenación por primera .."
                        Case "fr"
                            .CxProgressBar.Text = "Tri par plus tôt .."
                        Case "de"
                            .CxProgressBar.Text = "Sortieren nach frühesten .."
                        Case "nl"
                            .CxProgressBar.Text = "Sorteren door zo snel .."
                        Case "it"
                            .CxProgressBar.Text = "Ordinamento per prime .."
                        Case "ru"
                            .CxProgressBar.Text = "Сортировка по ранним .."
                        Case Else
                            .CxProgressBar.Text = "Sorting by earliest .."
                    End Select
                    ' Refresh paints the caption now, before the loading below holds the thread.
                    .CxProgressBar.Refresh()


                    ' Contains guards the first load, when the table does not exist yet. Clearing
                    ' the rows before fill_apps keeps an earlier sort's rows from mixing with the
                    ' new ones if fill_apps adds into the same table.
                    If table_apps.Tables.Contains(tablename) Then
                        table_apps.Tables(tablename).Clear()
                    End If
                    ' When fill_apps reports failure, only the bar is hidden and reset. The old
                    ' list items stay on screen because Items.Clear comes only after a successful
                    ' fill.
                    If Not fill_apps(tablename, "Earliest") Then
                        .CxProgressBar.Visible = False
                        .CxProgressBar.FillValue = 0
                        Exit Sub
                    End If
                    ' p_apps is the 0-based row cursor into the refilled table and must restart at
                    ' 0 so the list begins with its first row.
                    p_apps = 0

                    .TouchListBoxMain.Items.Clear()

                    Dim counter As Integer
                    ' Always runs nooftitles passes. When the table has fewer rows, the extra
                    ' passes add nothing but still move the bar. With nooftitles at 0 the body
                    ' never runs, so the 75 / nooftitles division below is never reached.
                    For counter = 1 To nooftitles
                        If table_apps.Tables(tablename).Rows.Count > p_apps Then
                            Dim titleitem As New TouchListBox.TouchListItem
                            Dim iStarCnt As Integer
                            Dim iRatingCnt As Integer

                            ' titlearray maps the 1-based list position to the 0-based row.
                            ' Because p_apps rises by one for every added item, titlearray(k) ends
                            ' up as k - 1; for example, item 3 maps to row 2. The array must have
                            ' room for index nooftitles.
                            titlearray(counter) = p_apps
                            titleitem.Text = CStr(table_apps.Tables(tablename).Rows(p_apps).Item("Title") + " " + table_apps.Tables(tablename).Rows(p_apps).Item("Version"))
                            titleitem.SubText = table_apps.Tables(tablename).Rows(p_apps).Item("Downloads").ToString & " Downloads"
                            titleitem.ShowCategoryIcon = True
                            titleitem.ResourceAssembly = UIForm.GetType().Assembly
                            titleitem.ShowItemIcon = True

                            ' The thumbnail is fetched from urlhead joined with the row's Pic
                            ' value, then turned into bytes so it can become an alpha image for
                            ' the item icon.
                            Dim thumbnail As Bitmap = loadimagetolistbox(urlhead + table_apps.Tables(tablename).Rows(p_apps).Item("Pic"))

                            Dim bytes As Byte() = bitmpatoarray(thumbnail)
                            titleitem.ItemIconAlpha = AlphaImageClass.GetAlphaImageFromBytes(bytes)

                            ' Rating and Ratingamnt are converted with CInt, so both columns must
                            ' hold numeric, non-null values for every row shown.
                            iStarCnt = CInt(table_apps.Tables(tablename).Rows(p_apps).Item("Rating"))
                            iRatingCnt = CInt(table_apps.Tables(tablename).Rows(p_apps).Item("Ratingamnt"))

                            ' Ratingamnt is divided by Rating, and the Double result is stored
                            ' back into an Integer, which rounds halves to the even number. For
                            ' Ratingamnt 19 and Rating 4, 4.75 becomes 5, while 18 over 4 gives
                            ' 4.5 and becomes 4. A Rating of 0 or less skips the division and
                            ' yields 0.
                            If iStarCnt > 0 Then
                                iRatingCnt = iRatingCnt / iStarCnt
                            Else
                                iRatingCnt = 0
                            End If

                            ' Only results from 0 to 5 pick a star icon, named from appname plus a
                            ' resource suffix. Any other result leaves CategoryIcon unset on this
                            ' item.
                            If iRatingCnt = 0 Then titleitem.CategoryIcon = appname & ".resources.zerostars"
                            If iRatingCnt = 1 Then titleitem.CategoryIcon = appname & ".resources.onestar"
                            If iRatingCnt = 2 Then titleitem.CategoryIcon = appname & ".resources.twostars"
                            If iRatingCnt = 3 Then titleitem.CategoryIcon = appname & ".resources.threestars"
                            If iRatingCnt = 4 Then titleitem.CategoryIcon = appname & ".resources.fourstars"
                            If iRatingCnt = 5 Then titleitem.CategoryIcon = appname & ".resources.fivestars"

                            ' The cursor advances once per added item, keeping it in step with
                            ' titlearray and with the row read on the next pass.
                            p_apps = p_apps + 1
                            .TouchListBoxMain.Items.Add(titleitem)

                            ' When downloadspeed is "std", each added row pauses the thread for
                            ' 300 ms, so ten rows add three seconds. Any other value skips the
                            ' pause.
                            If downloadspeed = "std" Then
                                Threading.Thread.Sleep(300)
                            Else

                            End If
                        End If
                        ' Runs on every pass, whether or not a row was added. With nooftitles =
                        ' 10, pass 5 sets 20 + 7.5 * 5 = 57.5.
                        .CxProgressBar.FillValue = (20 + (75 / nooftitles) * counter)
                        .CxProgressBar.Refresh()
                    Next counter

                    ' The bar is hidden before UpdateList, so the redrawn list is not covered by
                    ' it.
                    .CxProgressBar.Visible = False
                    .TouchListBoxMain.UpdateList()

                End If

                ' Topics are reloaded sorted by "Popular", and each row also gets a live post
                ' count from a second query.
                If .Tag = "Forum" Then

                    .CxProgressBar.Visible = True
                    .CxProgressBar.BringToFront()
                    .CxProgressBar.FillValue = 10
                    Select Case APIS.ISOLangCode
                        Case "es"
                            .CxProgressBar.Text = "Clasificación de popularidad"
                        Case "fr"
                            .CxProgressBar.Text = "Popularité de tri .."
                        Case "de"
                            .CxProgressBar.Text = "Sortieren der Popularität .."
                        Case "nl"
                            .CxProgressBar.Text = "Populariteit sorteren .."
                        Case "it"
                            .CxProgressBar.Text = "Ordinamento popolarità .."
                        Case "ru"
                            .CxProgressBar.Text = "Сортировка популярности .."
                        Case Else
                            .CxProgressBar.Text = "Sorting popularity .."
                    End Select
                    .CxProgressBar.Refresh()
                    ' UIForm.Update paints any pending invalidated areas of the whole form, not
                    ' just the bar, before the topic load starts.
                    UIForm.Update()

                    ' On failure the bar is hidden and reset and the old list stays, because
                    ' Items.Clear comes only after a successful fill.
                    If Not fill_topics("Popular") Then
                        .CxProgressBar.Visible = False
                        .CxProgressBar.FillValue = 0
                        Exit Sub
                    End If
                    p_topics = 0

                    .TouchListBoxMain.Items.Clear()

                    Dim counter As Integer

                    ' Always runs nooftopics passes. With nooftopics at 0 the body never runs, so
                    ' the bar division below is never evaluated.
                    For counter = 1 To nooftopics

                        ' Unlike the titles loop, the bar update sits inside this If, so the bar
                        ' stops moving once the table runs out of rows.
                        If table_topics.Tables("Topics").Rows.Count > p_topics Then
                            Dim topicitem As New TouchListBox.TouchListItem
                            Dim mycommand As SqlCommand
                            Dim myReader As SqlDataReader
                            Dim sSQLq As String

                            ' Topic must be non-null for CStr to succeed.
                            topicitem.Text = CStr(table_topics.Tables("Topics").Rows(p_topics).Item("Topic"))

                            ' getting the number of posts for each topic
                            mycommand = New SqlClient.SqlCommand
                            ' One extra query per topic, sent over galnotixcon. ExecuteReader
                            ' needs that connection to be open already, because this code never
                            ' opens it.
                            sSQLq = "SELECT NoofPosts FROM ForumTopics WHERE TopicID=@TopicID"
                            mycommand.CommandText = sSQLq
                            mycommand.Connection = galnotixcon
                            ' The TopicID is passed as a parameter taken straight from the current
                            ' topic row, so the count matches the topic just labelled.
                            mycommand.Parameters.AddWithValue("@TopicID", table_topics.Tables("Topics").Rows(p_topics).Item("TopicID"))
                            Try
                                ' If the query returns no row, SubText stays empty. Any exception
                                ' is caught, so the topic is still listed, just without a post
                                ' count.
                                myReader = mycommand.ExecuteReader()
                                If myReader.Read() = True Then
                                    topicitem.SubText = "(" & myReader(0).ToString & " Posts)"
                                End If
                                ' The reader is closed on both paths because a connection without
                                ' multiple active result sets allows only one open reader, and the
                                ' next topic's ExecuteReader reuses galnotixcon.
                                myReader.Close()
                            Catch ex As Exception
                                If Not myReader Is Nothing Then myReader.Close()
                            End Try


                            .TouchListBoxMain.Items.Add(topicitem)
                            ' The form's parallel arrays are written at the same 1-based index as
                            ' the list item, so index counter describes the counter-th topic
                            ' shown. Each array needs room for index nooftopics, and every one of
                            ' these columns must be non-null for its conversion to succeed.
                            .TopicID(counter) = CInt(table_topics.Tables("Topics").Rows(p_topics).Item("TopicID"))
                            .subdate(counter) = CDate(table_topics.Tables("Topics").Rows(p_topics).Item("SubDate"))
                            .username(counter) = CStr(table_topics.Tables("Topics").Rows(p_topics).Item("Name"))
                            .userlocation(counter) = CStr(table_topics.Tables("Topics").Rows(p_topics).Item("Location"))
                            .locked(counter) = CBool(table_topics.Tables("Topics").Rows(p_topics).Item("Locked"))
                            .adminlevel(counter) = CInt(table_topics.Tables("Topics").Rows(p_topics).Item("AdminLevel"))
                            ' p_topics moves past the row just used so the next pass reads the
                            ' following topic.
                            p_topics = p_topics + 1

                            If downloadspeed = "std" Then
                                Threading.Thread.Sleep(300)
                            Else

                            End If
                            ' With nooftopics at 20, the fourth topic sets 10 + 4.25 * 4 = 27, and
                            ' the last one reaches 95.
                            .CxProgressBar.FillValue = (10 + (85 / nooftopics) * counter)
                            .CxProgressBar.Refresh()
                        End If
                    Next counter
                    .CxProgressBar.Visible = False
                    ' The topic list slides in downward, unlike the titles list, which is redrawn
                    ' without a direction.
                    .TouchListBoxMain.UpdateList(SlideAnimator.SlideDirection.Down)

                End If

                ' Wallpapers are read directly with SQL here rather than through a fill helper, so
                ' connection errors are handled in this branch.
                If .Tag = "Wallpapers" Then
                    Dim myitem As TouchListBox.TouchListItem
                    Dim intCount As Int32
                    Dim sSQL As String
                    Dim myThumb As Bitmap
                    Dim bytes As Byte()

                    .CxProgressBar.Visible = True
                    .CxProgressBar.BringToFront()
                    .CxProgressBar.FillValue = 10

                    Select Case APIS.ISOLangCode
                        Case "es"
                            .CxProgressBar.Text = "Carga de primeros .."
                        Case "fr"
                            .CxProgressBar.Text = "Chargement plus tôt .."
                        Case "de"
                            .CxProgressBar.Text = "Früheste laden .."
                        Case "nl"
                            .CxProgressBar.Text = "Zo snel laden .."
                        Case "it"
                            .CxProgressBar.Text = "Più presto di carico"
                        Case "ru"
                            .CxProgressBar.Text = "Самая ранняя дата погрузки"
                        Case Else
                            .CxProgressBar.Text = "Loading earliest ..."
                    End Select
                    .CxProgressBar.Refresh()


                    ' Clearing every table, not only rows, lets Fill rebuild "wallpapers" from
                    ' scratch with no leftover rows or columns.
                    wallpaper_table.Tables.Clear()

                    ' Rows come back with the lowest PaperID first, and that is the order the list
                    ' shows them.
                    sSQL = "SELECT * " & "FROM Wallpapers ORDER BY PaperID ASC"
                    Dim mywallAdapter As New SqlDataAdapter(sSQL, galnotixcon)
                    Try
                        ' Fill opens galnotixcon itself if it is closed, and puts it back in its
                        ' earlier state afterwards.
                        mywallAdapter.Fill(wallpaper_table, "wallpapers")

                    Catch ex As Exception
                        ' On a failed Fill the error message is shown, the bar is hidden and the
                        ' method ends. The existing list items are left as they were.
                        MSGserver_connectionerror()
                        .CxProgressBar.Visible = False
                        .CxProgressBar.Refresh()
                        Exit Sub
                    End Try

                    ' 20 marks the query as done; the loop below maps the remaining 75 points
                    ' across the wallpaper rows.
                    .CxProgressBar.FillValue = 20
                    .CxProgressBar.Refresh()

                    p_wallpaper = 0
                    .TouchListBoxMain.Items.Clear()

                    ' With noofwallpapers at 0 the body never runs, so the division in the bar
                    ' update is never reached.
                    For intCount = 1 To noofwallpapers
                        If wallpaper_table.Tables("wallpapers").Rows.Count > p_wallpaper Then
                            myitem = New TouchListBox.TouchListItem
                            ' wallpaperarray maps the 1-based list position to the 0-based row in
                            ' the same way titlearray does, so it needs room for index
                            ' noofwallpapers.
                            wallpaperarray(intCount) = p_wallpaper
                            myitem.Text = CStr(wallpaper_table.Tables("wallpapers").Rows(p_wallpaper).Item("Description"))
                            myitem.SubText = wallpaper_table.Tables("wallpapers").Rows(p_wallpaper).Item("Downloads").ToString & " Downloads"
                            myitem.ResourceAssembly = UIForm.GetType().Assembly
                            myitem.ShowItemIcon = True

                            ' ImageThumb is joined to urlhead to fetch the thumbnail, then
                            ' converted to bytes for the alpha icon, as in the titles branch.
                            myThumb = loadimagetolistbox(urlhead + wallpaper_table.Tables("wallpapers").Rows(p_wallpaper).Item("ImageThumb"))

                            bytes = bitmpatoarray(myThumb)
                            myitem.ItemIconAlpha = AlphaImageClass.GetAlphaImageFromBytes(bytes)

                            .TouchListBoxMain.Items.Add(myitem)
                            p_wallpaper = p_wallpaper + 1

                            If downloadspeed = "std" Then
                                Threading.Thread.Sleep(300)
                            Else

                            End If
                        Else
                            ' Exit For stops at the first missing row, so with fewer rows than
                            ' noofwallpapers the bar stays where the last real row left it.
                            Exit For

                        End If
                        ' With noofwallpapers at 15, each pass adds 5, so pass 3 sets 20 + 5 * 3 =
                        ' 35 and a full run ends at 95.
                        .CxProgressBar.FillValue = (20 + (75 / noofwallpapers) * intCount)
                        .CxProgressBar.Refresh()
                    Next

                    .CxProgressBar.Visible = False
                    .CxProgressBar.Refresh()
                    ' Tag is set to the value it already holds, so the view stays in the wallpaper
                    ' state.
                    .Tag = "Wallpapers"
                    ' The wallpaper list slides in from the left after the bar is hidden and
                    ' repainted.
                    .TouchListBoxMain.UpdateList(SlideAnimator.SlideDirection.Left)

                End If

                ' Eight setting rows are built in a fixed order, each with a caption and the
                ' current value as SubText; they appear in the order they are added.
                If .Tag = "MainMenu" Then
                    .TouchListBoxMain.Items.Clear()
                    Dim myitem As New TouchListBox.TouchListItem

                    Select Case APIS.ISOLangCode
                        Case "es"
                            myitem.Text = "Apps para mostrar"
                        Case "fr"
                            myitem.Text = "Pour afficher les Apps"
                        Case "de"
                            myitem.Text = "Anwendungen anzeigen"
                        Case "nl"
                            myitem.Text = "Toepassingen weer geven"
                        Case "it"
                            myitem.Text = "Apps per la visualizzazione"
                        Case "ru"
                            myitem.Text = "Приложения для отображения"
                        Case Else
                            myitem.Text = "Apps to display"
                    End Select
                    ' profile_license is shown unchanged, without translation.
                    myitem.SubText = profile_license
                    .TouchListBoxMain.Items.Add(myitem)

                    Dim myitem1 As New TouchListBox.TouchListItem
                    Select Case APIS.ISOLangCode
                        Case "es"
                            myitem1.Text = "Ubicación para almacenar CABS"
                        Case "fr"
                            myitem1.Text = "Emplacement pour stocker CABS"
                        Case "de"
                            myitem1.Text = "Ort zum Speichern von CABS"
                        Case "nl"
                            myitem1.Text = "Locatie voor het opslaan van CABS"
                        Case "it"
                            myitem1.Text = "Percorso in cui archiviare le CABS"
                        Case "ru"
                            myitem1.Text = "место хранения ЦАПС"
                        Case Else
                            myitem1.Text = "Location to store CABS"
                    End Select
                    ' storecabs, the stored value of this setting, is shown as-is beneath its
                    ' caption.
                    myitem1.SubText = storecabs
                    .TouchListBoxMain.Items.Add(myitem1)

                    Dim myitem2 As New TouchListBox.TouchListItem
                    Select Case APIS.ISOLangCode
                        Case "es"
                            myitem2.Text = "Máxima de pantalla"
                        Case "fr"
                            myitem2.Text = "écran maximale"
                        Case "de"
                            myitem2.Text = "Maximale Bildschirm"
                        Case "nl"
                            myitem2.Text = "Maximale scherm"
                        Case "it"
                            myitem2.Text = "Massima dello schermo"
                        Case "ru"
                            myitem2.Text = "Максимальный экран"
                        Case Else
                            myitem2.Text = "Maximum screen"
                    End Select

                    ' The ON and OFF texts for this setting and the next are fixed English strings
                    ' in every language.
                    If profile_maxscreen Then
                        myitem2.SubText = "ON"
                    Else
                        myitem2.SubText = "OFF"
                    End If
                    .TouchListBoxMain.Items.Add(myitem2)

                    Dim myitem3 As New TouchListBox.TouchListItem
                    Select Case APIS.ISOLangCode
                        Case "es"
                            myitem3.Text = "Mostrar ADS"
                        Case "fr"
                            myitem3.Text = "afficher les ADS"
                        Case "de"
                            myitem3.Text = "Anzeigen von ADS"
                        Case "nl"
                            myitem3.Text = "ADS weer geven"
                        Case "it"
                            myitem3.Text = "mostra ADS"
                        Case "ru"
                            myitem3.Text = "Показать объявления"
                        Case Else
                            myitem3.Text = "Show ADS"
                    End Select

                    If profile_showads Then
                        myitem3.SubText = "ON"
                    Else
                        myitem3.SubText = "OFF"
                    End If
                    .TouchListBoxMain.Items.Add(myitem3)

                    Dim myitem4 As New TouchListBox.TouchListItem
                    Select Case APIS.ISOLangCode
                        Case "es"
                            myitem4.Text = "Apps - Ultima, Superiores Nominal, Descargas"
                        Case "fr"
                            myitem4.Text = "Apps - Dernier, Top Nominale, Téléchargements"
                        Case "de"
                            myitem4.Text = "Apps - Neueste, Top Bewertet, Downloads"
                        Case "nl"
                            myitem4.Text = "Apps - Meest Recente, Bovenste Geclassificeerd, Downloads"
                        Case "it"
                            myitem4.Text = "Apps - Ultime, Alto Rating, Settimanali"
                        Case "ru"
                            myitem4.Text = "Apps - последние, Верхняя оценка, еженедельно"
                        Case Else
                            myitem4.Text = "Apps - Latest, Top Rated, Downloads"
                    End Select
                    ' picksamnt is shown with a "Top " prefix, so a value of 10 reads "Top 10".
                    myitem4.SubText = "Top " & picksamnt.ToString
                    .TouchListBoxMain.Items.Add(myitem4)

                    Dim myitem5 As New TouchListBox.TouchListItem
                    Select Case APIS.ISOLangCode
                        Case "es"
                            myitem5.Text = "Cantidad de aplicaciones para mostrar"
                        Case "fr"
                            myitem5.Text = "Montant des applications pour afficher"
                        Case "de"
                            myitem5.Text = "Betrag der Anwendungen zum Anzeigen"
                        Case "nl"
                            myitem5.Text = "Bedrag van toepassingen weer geven"
                        Case "it"
                            myitem5.Text = "Quantità di applicazioni per la visualizzazione"
                        Case "ru"
                            myitem5.Text = "количество приложений для отображения"
                        Case Else
                            myitem5.Text = "Amount of Apps to display"
                    End Select
                    ' nooftitles is the same count that limits the titles loop, so this row shows
                    ' how many apps that loop tries to list.
                    myitem5.SubText = nooftitles.ToString
                    .TouchListBoxMain.Items.Add(myitem5)

                    Dim myitem6 As New TouchListBox.TouchListItem
                    Select Case APIS.ISOLangCode
                        Case "es"
                            myitem6.Text = "Cantidad de temas para mostrar"
                        Case "fr"
                            myitem6.Text = "Nombre de rubriques à afficher"
                        Case "de"
                            myitem6.Text = "Betrag der Themen anzeigen"
                        Case "nl"
                            myitem6.Text = "Bedrag van onderwerpen weer geven"
                        Case "it"
                            myitem6.Text = "Quantità di argomenti da visualizzare"
                        Case "ru"
                            myitem6.Text = "количество разделов для отображения"
                        Case Else
                            myitem6.Text = "Amount of topics to display"
                    End Select
                    ' nooftopics is the count that limits the forum loop and sizes the use of the
                    ' form's topic arrays.
                    myitem6.SubText = nooftopics.ToString
                    .TouchListBoxMain.Items.Add(myitem6)

                    Dim myitem7 As New TouchListBox.TouchListItem
                    Select Case APIS.ISOLangCode
                        Case "es"
                            myitem7.Text = "Cantidad de temas para mostrar"
                        Case "fr"
                            myitem7.Text = "Montant des thèmes pour afficher"
                        Case "de"
                            myitem7.Text = "Betrag der Themen anzeigen"
                        Case "nl"
                            myitem7.Text = "Bedrag van thema's weer geven"
                        Case "it"
                            myitem7.Text = "Quantità di temi per visualizzare"
                        Case "ru"
                            myitem7.Text = "количество темы для отображения"
                        Case Else
                            myitem7.Text = "Amount of themes to display"
                    End Select
                    ' noofwallpapers is the count that limits the wallpaper loop, shown under the
                    ' themes caption.
                    myitem7.SubText = noofwallpapers.ToString
                    .TouchListBoxMain.Items.Add(myitem7)

                    ' Tag changes to "Settings" before UIsetupscreen runs, so that call and any
                    ' later button press see the new state. Because this is the last Tag test, no
                    ' other branch runs in this press.
                    .Tag = "Settings"
                    UIsetupscreen()
                    ' The selected-item background is set before UpdateList so the first redraw of
                    ' the settings list already uses it.
                    .TouchListBoxMain.ItemBackgroundImageSelected = My.Resources.images.listboxbackground
                    .TouchListBoxMain.UpdateList()

                    Select Case APIS.ISOLangCode
                        Case "es"
                            ' CxButtonOption1 becomes a centred prompt on the settings screen,
                            ' with the option background image for its pressed state.
                            .CxButtonOption1.Text = "Seleccione una opción para cambiar la configuración de"
                        Case "fr"
                            .CxButtonOption1.Text = "Sélectionnez une option pour changer le paramètre"
                        Case "de"
                            .CxButtonOption1.Text = "Wählen Sie eine Option, um die Einstellung zu ändern"
                        Case "nl"
                            .CxButtonOption1.Text = "Selecteer een optie voor het wijzigen van de instelling"
                        Case "it"
                            .CxButtonOption1.Text = "Selezionare un'opzione per cambiare l'impostazione"
                        Case "ru"
                            .CxButtonOption1.Text = "выберите вариант, чтобы изменить параметр"
                        Case Else
                            .CxButtonOption1.Text = "Select an option to change setting"
                    End Select
                    .CxButtonOption1.textleft = False
                    .CxButtonOption1.pressedimage = My.Resources.images.optionbackground
                    ' control1_close runs between relabelling the two buttons, before
                    ' CxButtonControl2 becomes the save button.
                    control1_close()

                    Select Case APIS.ISOLangCode
                        Case "es"
                            ' CxButtonControl2 is relabelled as the save button, with left-aligned
                            ' text and the save image.
                            .CxButtonControl2.Text = "Guardar Configuración"
                        Case "fr"
                            .CxButtonControl2.Text = "Enregistrer les Paramètres"
                        Case "de"
                            .CxButtonControl2.Text = "Einstellungen Speichern"
                        Case "nl"
                            .CxButtonControl2.Text = "Instellingen Opslaan"
                        Case "it"
                            .CxButtonControl2.Text = "Salvare le Impostazioni"
                        Case "ru"
                            .CxButtonControl2.Text = "сохранить настройки"
                        Case Else
                            .CxButtonControl2.Text = "Save Settings"
                    End Select
                    .CxButtonControl2.textleft = True
                    .CxButtonControl2.appimage = My.Resources.images.save
                    ' Both buttons are refreshed last so their new texts and images are painted
                    ' only after every property has been set.
                    .CxButtonOption1.Refresh()
                    .CxButtonControl2.Refresh()
                End If
            End If
        End With
    End Sub

End Module
