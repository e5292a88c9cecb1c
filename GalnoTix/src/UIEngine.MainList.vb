Imports mirabyte.Mobile
Imports mirabyte.Mobile.TouchControls

Partial Module UIEngine

    ''' <summary>
    ''' Handles a tap on TouchListBoxMain by dispatching first on UIForm.Tag, which names the screen
    ''' now shown, and then on SelectedIndex, the row tapped. The Tag blocks are separate If
    ''' statements rather than ElseIf, so any branch that moves the form to a new Tag must leave
    ''' with Exit Sub. Otherwise the block for the new Tag would run at once and treat the same tap
    ''' as a pick on the new screen. Most branches also set SelectedIndex back to -1 before leaving.
    ''' </summary>
    Public Sub listboxmain_pressed()

        With UIForm

            ' Main menu rows sit at fixed positions: 0 categories, 1 recent wallpapers, 2 forum, 3
            ' uninstall, 4 CAB install, 5 memory and storage info, 6 reboot. Any other index falls
            ' through with no effect. In every branch that changes screens, Tag is assigned before
            ' UIsetupscreen is called, so the setup routine is always reached with the new Tag
            ' already in place.
            If UIForm.Tag = "MainMenu" Then

                '' category listing ''
                If .TouchListBoxMain.SelectedIndex = 0 Then
                    ' Tag changes before fill_cats and UIsetupscreen run. The Exit Sub below keeps
                    ' the later Tag blocks from seeing the new "Cats" state during this same tap.
                    .Tag = "Cats"
                    fill_cats()
                    UIsetupscreen()
                    option1_categories()
                    control1_close()
                    control2_search()
                    Exit Sub
                End If

                '' recent Wallpapers ''
                If .TouchListBoxMain.SelectedIndex = 1 Then
                    ' The bar is shown and brought to the front first because the whole download
                    ' below runs synchronously in this handler. Each Refresh, and the form Update,
                    ' repaints at once instead of waiting for the handler to return.
                    .CxProgressBar.Visible = True
                    .CxProgressBar.BringToFront()
                    .CxProgressBar.FillValue = 10
                    ' The caption is a localized verb followed by the tapped row's own text. With
                    ' ISOLangCode "de" and a row titled "Wallpapers" it reads "Laden Wallpapers".
                    ' Any code not listed falls to the English "Loading".
                    Select Case ISOLangCode
                        Case "es"
                            .CxProgressBar.Text = "Carga " & .TouchListBoxMain.Items(.TouchListBoxMain.SelectedIndex).Text
                        Case "fr"
                            .CxProgressBar.Text = "chargement " & .TouchListBoxMain.Items(.TouchListBoxMain.SelectedIndex).Text
                        Case "de"
                            .CxProgressBar.Text = "Laden " & .TouchListBoxMain.Items(.TouchListBoxMain.SelectedIndex).Text
                        Case "nl"
                            .CxProgressBar.Text = "Laden " & .TouchListBoxMain.Items(.TouchListBoxMain.SelectedIndex).Text
                        Case "it"
                            .CxProgressBar.Text = "caricamento " & .TouchListBoxMain.Items(.TouchListBoxMain.SelectedIndex).Text
                        Case "ru"
                            .CxProgressBar.Text = "Загрузка " & .TouchListBoxMain.Items(.TouchListBoxMain.SelectedIndex).Text
                        Case Else
                            .CxProgressBar.Text = "Loading " & .TouchListBoxMain.Items(.TouchListBoxMain.SelectedIndex).Text
                    End Select
                    .CxProgressBar.Refresh()
                    ' Update repaints the whole form, not only the bar, before the blocking
                    ' fill_wallpapers call starts.
                    .Update()

                    ' Clear removes every table in wallpaper_table, not only "wallpapers". It runs
                    ' only when a "wallpapers" table is already there, so fill_wallpapers starts
                    ' from an empty set on every visit after the first.
                    If wallpaper_table.Tables.Contains("wallpapers") Then wallpaper_table.Tables.Clear()
                    ' When fill_wallpapers reports failure, the user gets the connection error and
                    ' the handler leaves. The old list rows are untouched because Items.Clear has
                    ' not yet run.
                    If Not fill_wallpapers() Then
                        MSGserver_connectionerror()
                        Exit Sub
                    End If

                    '' populate the listbox on the Uiform for wallpapers ''

                    .CxProgressBar.FillValue = 20
                    .CxProgressBar.Refresh()

                    ' listitem, appimage and arr are reused for each row. A thumbnail is fetched
                    ' from urlhead plus the row's ImageThumb path, converted to a byte array, and
                    ' decoded into the alpha icon the touch list draws.
                    Dim listitem As TouchListBox.TouchListItem
                    Dim appimage As Bitmap
                    Dim arr() As Byte
                    ' p_wallpaper is the zero-based row cursor into the "wallpapers" table and
                    ' advances once per added item.
                    p_wallpaper = 0
                    .TouchListBoxMain.Items.Clear()
                    ' The loop runs at most noofwallpapers times and stops early when the table
                    ' has fewer rows. With 25 requested and 12 returned, items 1 to 12 are added
                    ' and the thirteenth pass takes the Exit For.
                    For i As Integer = 1 To noofwallpapers
                        If wallpaper_table.Tables("wallpapers").Rows.Count > p_wallpaper Then
                            listitem = New TouchControls.TouchListBox.TouchListItem
                            ' wallpaperarray maps the one-based list position to a table row, and
                            ' the Wallpapers block below reads it back with SelectedIndex + 1.
                            ' Because p_wallpaper starts at 0 and grows in step with i, entry i
                            ' always holds i - 1 here.
                            wallpaperarray(i) = p_wallpaper
                            listitem.Text = wallpaper_table.Tables("wallpapers").Rows(p_wallpaper).Item("Description")
                            ' The subtext is the row's Downloads value converted with ToString,
                            ' followed by the word "Downloads".
                            listitem.SubText = wallpaper_table.Tables("wallpapers").Rows(p_wallpaper).Item("Downloads").ToString & " Downloads"
                            ' The item draws its own icon, so ShowItemIcon is on and the resource
                            ' assembly is the form's own.
                            listitem.ResourceAssembly = .GetType().Assembly
                            listitem.ShowItemIcon = True
                            ' Each thumbnail is fetched inside the loop, one request per row, so
                            ' the time to build the list grows with the number of rows.
                            appimage = loadimagetolistbox(urlhead + wallpaper_table.Tables("wallpapers").Rows(p_wallpaper).Item("ImageThumb"))
                            arr = bitmpatoarray(appimage)
                            listitem.ItemIconAlpha = TouchControls.AlphaImageClass.GetAlphaImageFromBytes(arr)
                            .TouchListBoxMain.Items.Add(listitem)
                            p_wallpaper += 1
                            ' At the "std" download speed each row adds a 300 ms pause, so 20
                            ' wallpapers add six seconds. Any other value, such as the "pro"
                            ' bought on the Account screen, skips the pause.
                            If downloadspeed = "std" Then
                                Threading.Thread.Sleep(300)
                            Else

                            End If
                            ' Progress climbs from 20 toward 95 in even steps. "/" gives a
                            ' floating result, so with noofwallpapers 10 the fourth row sets 20 +
                            ' 7.5 × 4 = 50 and the tenth sets 95.
                            .CxProgressBar.FillValue = 20 + (75 / noofwallpapers * i)
                            .CxProgressBar.Refresh()
                        Else
                            Exit For
                        End If
                    Next
                    ' The bar is hidden before the screen is rebuilt, so it does not cover the
                    ' finished list.
                    .CxProgressBar.Visible = False
                    .CxProgressBar.Refresh()
                    ' Tag becomes "Wallpapers" only after the list is filled. The Exit Sub at the
                    ' end of this branch keeps the Wallpapers block below from treating this same
                    ' tap as a wallpaper choice.
                    .Tag = "Wallpapers"
                    UIsetupscreen()
                    ' UpdateList runs after UIsetupscreen, with no slide, so the new rows appear
                    ' in the layout set up for the "Wallpapers" Tag.
                    .TouchListBoxMain.UpdateList(TouchControls.SlideAnimator.SlideDirection.None)

                    ' The three option buttons get this list's ordering choices with textleft
                    ' turned off. The close control is set, and Control2 and Control3 are
                    ' captioned "<" and ">" and repainted.
                    option1_latestapps()
                    option2_earliestapps()
                    option3_downloads()
                    .CxButtonOption1.textleft = False
                    .CxButtonOption2.textleft = False
                    .CxButtonOption3.textleft = False
                    control1_close()
                    .CxButtonControl2.Text = "<"
                    .CxButtonControl3.Text = ">"
                    .CxButtonControl2.textleft = False
                    .CxButtonControl3.textleft = False
                    .CxButtonControl2.Refresh()
                    .CxButtonControl3.Refresh()
                    Exit Sub
                End If

                '' forum ''
                If .TouchListBoxMain.SelectedIndex = 2 Then
                    ' The forum branch uses the same localized "loading" caption as the wallpapers
                    ' branch, built from the tapped row's text.
                    .CxProgressBar.Visible = True
                    .CxProgressBar.BringToFront()
                    .CxProgressBar.FillValue = 10
                    Select Case ISOLangCode
                        Case "es"
                            .CxProgressBar.Text = "Carga " & .TouchListBoxMain.Items(.TouchListBoxMain.SelectedIndex).Text
                        Case "fr"
                            .CxProgressBar.Text = "chargement " & .TouchListBoxMain.Items(.TouchListBoxMain.SelectedIndex).Text
                        Case "de"
                            .CxProgressBar.Text = "Laden " & .TouchListBoxMain.Items(.TouchListBoxMain.SelectedIndex).Text
                        Case "nl"
                            .CxProgressBar.Text = "Laden " & .TouchListBoxMain.Items(.TouchListBoxMain.SelectedIndex).Text
                        Case "it"
                            .CxProgressBar.Text = "caricamento " & .TouchListBoxMain.Items(.TouchListBoxMain.SelectedIndex).Text
                        Case "ru"
                            .CxProgressBar.Text = "Загрузка " & .TouchListBoxMain.Items(.TouchListBoxMain.SelectedIndex).Text
                        Case Else
                            .CxProgressBar.Text = "Loading " & .TouchListBoxMain.Items(.TouchListBoxMain.SelectedIndex).Text
                    End Select
                    .CxProgressBar.Refresh()

                    ' fill_topics is asked for the "TopicOrder" ordering. On failure the bar is
                    ' hidden and reset to 0, the menu stays as it was, and no message is shown
                    ' from here.
                    If Not fill_topics("TopicOrder") Then
                        .CxProgressBar.Visible = False
                        .CxProgressBar.FillValue = 0
                        Exit Sub
                    End If
                    Dim listitem As TouchListBox.TouchListItem
                    ' p_topics is the zero-based cursor into the "Topics" table, like p_wallpaper
                    ' for wallpapers.
                    p_topics = 0
                    .TouchListBoxMain.Items.Clear()
                    ' Topic rows are drawn in a smaller Tahoma 7 font, set on the list control
                    ' itself.
                    .TouchListBoxMain.Font = New Font("Tahoma", 7, FontStyle.Regular)

                    ' Unlike the wallpaper loop, a missing row here does not end the loop; the
                    ' remaining passes simply do nothing. With nooftopics 20 and 8 rows, the bar
                    ' stops at 10 + 4.25 × 8 = 44 before it is hidden.
                    For i As Integer = 1 To nooftopics
                        If table_topics.Tables("Topics").Rows.Count > p_topics Then
                            listitem = New TouchListBox.TouchListItem
                            listitem.Text = table_topics.Tables("Topics").Rows(p_topics).Item("Topic")
                            ' One extra query per topic reads NoofPosts from ForumTopics with a
                            ' parameterised TopicID. It runs on galnotixcon, which must already be
                            ' open for ExecuteReader to succeed.
                            Dim cmd = New SqlClient.SqlCommand
                            Dim sql = "SELECT NoofPosts FROM ForumTopics WHERE TopicID=@TopicID"
                            Dim dr As SqlClient.SqlDataReader
                            cmd.CommandText = sql
                            cmd.Connection = galnotixcon
                            cmd.Parameters.AddWithValue("@TopicID", table_topics.Tables("Topics").Rows(p_topics).Item("TopicID"))
                            ' A failed count query is swallowed: the reader is closed if it was
                            ' created, and the topic is still added, only without its "(n Posts)"
                            ' subtext.
                            Try
                                dr = cmd.ExecuteReader()
                                If dr.Read() Then
                                    listitem.SubText = "(" & dr.Item(0).ToString & " Posts)"
                                End If
                                ' The reader is closed on each pass because the next topic's query
                                ' uses the same connection.
                                dr.Close()
                            Catch ex As Exception
                                If Not dr Is Nothing Then dr.Close()
                            End Try
                            .TouchListBoxMain.Items.Add(listitem)

                            ' The form's per-topic arrays are filled at the one-based position i,
                            ' matching the SelectedIndex + 1 used by the Forum block. They hold
                            ' each topic's ID, submit date, author name and location, lock flag
                            ' and admin level.
                            .TopicID(i) = table_topics.Tables("Topics").Rows(p_topics).Item("TopicID")
                            .subdate(i) = table_topics.Tables("Topics").Rows(p_topics).Item("SubDate")
                            .username(i) = table_topics.Tables("Topics").Rows(p_topics).Item("Name")
                            .userlocation(i) = table_topics.Tables("Topics").Rows(p_topics).Item("Location")
                            .locked(i) = table_topics.Tables("Topics").Rows(p_topics).Item("Locked")
                            .adminlevel(i) = table_topics.Tables("Topics").Rows(p_topics).Item("AdminLevel")
                            p_topics += 1
                            If downloadspeed = "std" Then
                                Threading.Thread.Sleep(300)
                            Else

                            End If

                            ' The same progress rule as for wallpapers, starting from 10. With
                            ' nooftopics 20 each row adds 4.25, reaching 95 at the twentieth.
                            .CxProgressBar.FillValue = 10 + (85 / nooftopics * i)
                            .CxProgressBar.Refresh()
                        End If
                    Next
                    .CxProgressBar.Visible = False
                    ' Tag switches to "Forum" only after the list is built. The Exit Sub below
                    ' keeps the Forum block from opening posts for this same tap.
                    UIForm.Tag = "Forum"
                    UIsetupscreen()
                    .TouchListBoxMain.UpdateList()

                    ' The option buttons get the forum orderings, and Control4 is set up by
                    ' control4_New next to the close control. The arrows are captioned like the
                    ' wallpaper list's.
                    option1_latestposts()
                    option2_popularity()
                    option3_TopicOrder()

                    control1_close()
                    control4_New()

                    .CxButtonControl2.Text = "<"
                    .CxButtonControl3.Text = ">"
                    .CxButtonControl2.textleft = False
                    .CxButtonControl3.textleft = False
                    .CxButtonControl2.Refresh()
                    .CxButtonControl3.Refresh()
                    Exit Sub
                End If

                '' uninstall ''
                If .TouchListBoxMain.SelectedIndex = 3 Then
                    ' Listing programs goes through the device configuration manager. A
                    ' provisioning document with a characteristic-query for "UnInstall" is
                    ' processed, and the returned XML is scanned below as plain text, not parsed.
                    .CxProgressBar.Visible = True
                    .CxProgressBar.BringToFront()
                    .CxProgressBar.FillValue = 10
                    Select Case ISOLangCode
                        Case "es"
                            .CxProgressBar.Text = "Recopilación de información  ..."
                        Case "fr"
                            .CxProgressBar.Text = "Collecte des informations  ..."
                        Case "de"
                            .CxProgressBar.Text = "Sammeln von Informationen  ..."
                        Case "nl"
                            .CxProgressBar.Text = "Gegevens verzamelen  ..."
                        Case "it"
                            .CxProgressBar.Text = "Raccolta di informazioni  ..."
                        Case "ru"
                            .CxProgressBar.Text = "Сбор информации  ..."
                        Case Else
                            .CxProgressBar.Text = "Gathering info  ..."
                    End Select
                    .CxProgressBar.Refresh()
                    Dim x As Integer
                    Dim appstring As String
                    Dim bracket As Integer
                    Dim appname As String
                    Dim doc As New Xml.XmlDocument
                    Dim docstring As String
                    docstring = "<wap-provisioningdoc>" & _
                         "<characteristic-query type=""UnInstall"">" & _
                         "</characteristic-query>" & _
                         "</wap-provisioningdoc>"

                    doc.LoadXml(docstring)
                    ' ProcessConfiguration returns a result document that replaces doc, and only
                    ' its InnerXml text is used afterwards.
                    doc = Microsoft.WindowsMobile.Configuration.ConfigurationManager.ProcessConfiguration(doc, True)

                    appstring = doc.InnerXml
                    ' The bar is hidden and the "Uninstall" screen set up before the scan, and the
                    ' old rows are cleared so only the names found here remain.
                    .CxProgressBar.Visible = False
                    .Tag = "Uninstall"
                    UIsetupscreen()
                    .TouchListBoxMain.Items.Clear()
                    Dim listitem As TouchListBox.TouchListItem
                    ' The bound of Length - 7 keeps both Substring(x, 5) and Substring(x + 7)
                    ' inside the string. A reply shorter than 7 characters adds no rows.
                    For x = 0 To appstring.Length - 7
                        ' Each "label" in any letter case starts a name. For the text label="Foo",
                        ' x + 6 is the opening quote and the quote search from x + 7 finds 3.
                        ' Substring(x + 6, 5) then yields "Foo" with both quotes kept, which is
                        ' the form the uninstall document below needs after type=.
                        If appstring.Substring(x, 5).ToLower = "label" Then
                            bracket = appstring.Substring(x + 7).IndexOf(Chr(34))
                            appname = appstring.Substring(x + 6, bracket + 2)
                            listitem = New TouchListBox.TouchListItem
                            listitem.Text = appname
                            .TouchListBoxMain.Items.Add(listitem)

                            ' The bar grows by 5 per name and stops at 95, so from its start of 10
                            ' it reaches the cap after 17 names.
                            If .CxProgressBar.FillValue < 95 Then
                                .CxProgressBar.FillValue += 5
                                .CxProgressBar.Refresh()
                            End If
                        End If
                    Next
                    .Tag = "Uninstall"
                    UIsetupscreen()
                    .TouchListBoxMain.UpdateList(TouchControls.SlideAnimator.SlideDirection.None)

                    ' Only the first option button and the close control are set for this screen.
                    ' Tapping a row afterwards goes to the Uninstall block.
                    option1_selectapptouninstall()
                    control1_close()
                    Exit Sub
                End If

                '' install ( CABS ) ''
                If .TouchListBoxMain.SelectedIndex = 4 Then
                    Dim listitem As TouchListBox.TouchListItem
                    ' cabfile and filecounter are reset before scanfiles runs, because the list
                    ' below is built from the first filecounter entries of cabfile after a
                    ' successful scan.
                    ReDim cabfile(1)
                    filecounter = 0
                    ' A missing storecabs directory gets a warning and stops the branch before any
                    ' scan.
                    If Not IO.Directory.Exists(storecabs) Then
                        MessageBox.Show("Cannot find directory", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                    ' When scanfiles returns True, the rows show only the file names with the
                    ' directory removed. Row i still matches cabfile(i), which keeps the full
                    ' path.
                    If scanfiles(storecabs) Then
                        .TouchListBoxMain.Items.Clear()
                        For i As Integer = 0 To filecounter - 1
                            listitem = New TouchListBox.TouchListItem
                            listitem.Text = IO.Path.GetFileName(cabfile(i))
                            .TouchListBoxMain.Items.Add(listitem)
                        Next
                        .TouchListBoxMain.UpdateList(TouchControls.SlideAnimator.SlideDirection.None)
                        .Tag = "CABS"
                        UIsetupscreen()
                        ' The first option button shows the scanned folder, and the close, delete
                        ' and install controls are set for the "CABS" screen.
                        .CxButtonOption1.Text = "CABS : " & storecabs
                        .CxButtonOption1.textleft = False
                        .CxButtonOption1.pressedimage = My.Resources.images.optionbackground
                        .CxButtonOption1.Refresh()
                        control1_close()
                        control2_delete()
                        control3_install()
                    Else
                        ' A False scan leaves the list as it was. It shows, in the user's
                        ' language, the searched path and a pointer to the settings screen, where
                        ' row 1 can change storecabs.
                        Select Case ISOLangCode
                            Case "es"
                                MessageBox.Show("CABS no se ha encontrado" & vbCr & " : '" & storecabs & "'" & vbCr & "Consulte configuración para cambiar ubicación", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            Case "fr"
                                MessageBox.Show("CABS pas trouvé." & vbCr & " : '" & storecabs & "'" & vbCr & "voir les paramètres à modifier l'emplacement", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            Case "de"
                                MessageBox.Show("CABS nicht gefunden" & vbCr & " : '" & storecabs & "'" & vbCr & "finden Sie unter Einstellungen auf Speicherort ändern", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            Case "nl"
                                MessageBox.Show("CABS niet gevonden" & vbCr & " : '" & storecabs & "'" & vbCr & "Zie instellingen voor locatie wijzigen", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            Case "it"
                                MessageBox.Show("CABS non trovato" & vbCr & " : '" & storecabs & "'" & vbCr & "vedere Impostazioni per cambiare posizione", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            Case "ru"
                                MessageBox.Show("CABS не найден" & vbCr & " : '" & storecabs & "'" & vbCr & "Просмотреть параметры для изменения местоположения", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            Case Else
                                MessageBox.Show("No CABS Found for" & vbCr & " : '" & storecabs & "'" & vbCr & "see settings to change location", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        End Select
                        ' The menu row is deselected after the warning; this branch always ends
                        ' with the Exit Sub below.
                        .TouchListBoxMain.SelectedIndex = -1
                    End If
                    Exit Sub
                End If

                ''   memory / storage card info ''
                If .TouchListBoxMain.SelectedIndex = 5 Then

                    ' mem collects the text of every section for one dialog. The byte counts are
                    ' Int64 so that sizes beyond what an Integer holds still fit.
                    Dim mem As String = ""
                    Dim totalbytes As Int64
                    Dim totalfreebytes As Int64
                    Dim totalmb, freemb As Decimal
                    Dim alloc As Decimal
                    Dim freebytestocaller, freeperc As Int64

                    ' calc_mem runs before mem_total, mem_avail and mem_perc are read. Free memory
                    ' is printed as 100 - mem_perc, so a mem_perc of 70 shows "(30 %)".
                    calc_mem()
                    Select Case ISOLangCode
                        Case "es"
                            mem = mem & "Memoria" & vbCr & "Disponible " & mem_total & vbCr & "Libre " & mem_avail & " (" & (100 - mem_perc).ToString & " %)" & vbCr & vbCr
                        Case "fr"
                            mem = mem & "Mémoire" & vbCr & "Disponible " & mem_total & vbCr & "Libre " & mem_avail & " (" & (100 - mem_perc).ToString & " %)" & vbCr & vbCr
                        Case "de"
                            mem = mem & "Speicher" & vbCr & "Verfügbar " & mem_total & vbCr & "Frei " & mem_avail & " (" & (100 - mem_perc).ToString & " %)" & vbCr & vbCr
                        Case "nl"
                            mem = mem & "Geheugen" & vbCr & "Beschikbaar " & mem_total & vbCr & "Gratis " & mem_avail & " (" & (100 - mem_perc).ToString & " %)" & vbCr & vbCr
                        Case "it"
                            mem = mem & "Memoria" & vbCr & "Disponibili " & mem_total & vbCr & "Libero " & mem_avail & " (" & (100 - mem_perc).ToString & " %)" & vbCr & vbCr
                        Case "ru"
                            mem = mem & "памяти" & vbCr & "доступные " & mem_total & vbCr & "доступные " & mem_avail & " (" & (100 - mem_perc).ToString & " %)" & vbCr & vbCr
                        Case Else
                            mem = mem & "Memory" & vbCr & "Available " & mem_total & vbCr & "Free " & mem_avail & " (" & (100 - mem_perc).ToString & " %)" & vbCr & vbCr
                    End Select

                    ' A null directory name is passed to get the device storage figures. Sizes
                    ' become megabytes by dividing by 1,000,000, and the free share is 100 / total
                    ' × free. So 8,000,000,000 total and 2,000,000,000 free give 8000 MB, 2000 MB
                    ' and 25.
                    GetDiskFreeSpaceEx(vbNullString, freebytestocaller, totalbytes, totalfreebytes)
                    totalmb = totalbytes / 1000000
                    freemb = totalfreebytes / 1000000
                    alloc = ((100) / totalmb) * freemb
                    ' Convert.ToInt64 rounds a midpoint to the even neighbour, so 24.5 shows as 24
                    ' and 25.5 as 26.
                    freeperc = Convert.ToInt64(alloc)

                    Select Case ISOLangCode
                        Case "es"
                            ' Format with "####.0" keeps one decimal and drops leading zeros, so
                            ' 1234.56 prints as "1234.6" and 0.5 as ".5".
                            mem = mem & "Dispositivo de almacenamiento de información" & vbCr & "Disponible " & Format(totalmb, "####.0") & " MB" & vbCr & "Libre " & Format(freemb, "####.0") & " MB (" & freeperc.ToString & "%)" & vbCr & vbCr
                        Case "fr"
                            mem = mem & "Périphérique de stockage" & vbCr & "Disponible " & Format(totalmb, "####.0") & " MB" & vbCr & "Libre " & Format(freemb, "####.0") & " MB (" & freeperc.ToString & "%)" & vbCr & vbCr
                        Case "de"
                            mem = mem & "Gerätespeicher" & vbCr & "verfügbar " & Format(totalmb, "####.0") & " MB" & vbCr & "Frei " & Format(freemb, "####.0") & " MB (" & freeperc.ToString & "%)" & vbCr & vbCr
                        Case "nl"
                            mem = mem & "Opslag apparaat" & vbCr & "Beschikbaar " & Format(totalmb, "####.0") & " MB" & vbCr & "Gratis " & Format(freemb, "####.0") & " MB (" & freeperc.ToString & "%)" & vbCr & vbCr
                        Case "it"
                            mem = mem & "Dispositivo di archiviazione" & vbCr & "disponibili " & Format(totalmb, "####.0") & " MB" & vbCr & "Libero" & Format(freemb, "####.0") & " MB (" & freeperc.ToString & "%)" & vbCr & vbCr
                        Case "ru"
                            mem = mem & "устройство хранения" & vbCr & "доступные " & Format(totalmb, "####.0") & " MB" & vbCr & "бесплатно " & Format(freemb, "####.0") & " MB (" & freeperc.ToString & "%)" & vbCr & vbCr
                        Case Else
                            mem = mem & "Device Storage" & vbCr & "Available " & Format(totalmb, "####.0") & " MB" & vbCr & "Free " & Format(freemb, "####.0") & " MB (" & freeperc.ToString & "%)" & vbCr & vbCr
                    End Select

                    ' Storage Card Info
                    getstoragecard()
                    If storagecard <> "" Then
                        ' The card is measured by the same megabyte and percentage rules as the
                        ' device. This second call overwrites totalbytes and totalfreebytes, which
                        ' were already used for the device text above.
                        freebytestocaller = 0
                        GetDiskFreeSpaceEx(storagecard, freebytestocaller, totalbytes, totalfreebytes)
                        totalmb = totalbytes / 1000000
                        freemb = totalfreebytes / 1000000
                        alloc = ((100) / totalmb) * freemb
                        freeperc = Convert.ToInt64(alloc)

                        Select Case ISOLangCode
                            Case "es"
                                mem = mem & "Tarjeta de almacenamiento" & vbCr & "Disponible " & Format(totalmb, "####.0") & " MB" & vbCr & "Libre " & Format(freemb, "####.0") & " MB (" & freeperc.ToString & "%)"
                            Case "fr"
                                mem = mem & "Carte de stockage" & vbCr & "Disponible " & Format(totalmb, "####.0") & " MB" & vbCr & "Libre " & Format(freemb, "####.0") & " MB (" & freeperc.ToString & "%)"
                            Case "de"
                                mem = mem & "Speicherkarte" & vbCr & "verfügbar " & Format(totalmb, "####.0") & " MB" & vbCr & "Frei " & Format(freemb, "####.0") & " MB (" & freeperc.ToString & "%)"
                            Case "nl"
                                mem = mem & "Opslag kaart" & vbCr & "Beschikbaar " & Format(totalmb, "####.0") & " MB" & vbCr & "Gratis " & Format(freemb, "####.0") & " MB (" & freeperc.ToString & "%)"
                            Case "it"
                                mem = mem & "Scheda di memoria" & vbCr & "disponibili " & Format(totalmb, "####.0") & " MB" & vbCr & "Libero" & Format(freemb, "####.0") & " MB (" & freeperc.ToString & "%)"
                            Case "ru"
                                mem = mem & "карты памяти" & vbCr & "доступные " & Format(totalmb, "####.0") & " MB" & vbCr & "бесплатно " & Format(freemb, "####.0") & " MB (" & freeperc.ToString & "%)"
                            Case Else
                                mem = mem & "Storage Card" & vbCr & "Available " & Format(totalmb, "####.0") & " MB" & vbCr & "Free " & Format(freemb, "####.0") & " MB (" & freeperc.ToString & "%)"
                        End Select

                        ' Font is set on the GlassDialog type itself, not on an instance. Each
                        ' language picks only the dialog title; the body is always the mem text
                        ' built above.
                        TouchControls.Dialogs.GlassDialog.Font = New Font("Arial", 7, FontStyle.Regular)
                        Select Case ISOLangCode
                            Case "es"
                                TouchControls.Dialogs.GlassDialog.ShowDialog("Memoria / almacenamiento de información", mem, "OK", "")
                            Case "fr"
                                TouchControls.Dialogs.GlassDialog.ShowDialog("Mémoire / stockage", mem, "OK", "")
                            Case "de"
                                TouchControls.Dialogs.GlassDialog.ShowDialog("Speicher / Speicher", mem, "OK", "")
                            Case "nl"
                                TouchControls.Dialogs.GlassDialog.ShowDialog("Geheugen / opslag", mem, "OK", "")
                            Case "it"
                                TouchControls.Dialogs.GlassDialog.ShowDialog("Memoria / archiviazione", mem, "OK", "")
                            Case "ru"
                                TouchControls.Dialogs.GlassDialog.ShowDialog("память / хранения", mem, "OK", "")
                            Case Else
                                TouchControls.Dialogs.GlassDialog.ShowDialog("Memory / Storage", mem, "OK", "")
                        End Select
                    Else
                        ' Same dialog as in the card branch; the only difference is that mem has
                        ' no storage card section.
                        TouchControls.Dialogs.GlassDialog.Font = New Font("Arial", 7, FontStyle.Regular)
                        Select Case ISOLangCode
                            Case "es"
                                TouchControls.Dialogs.GlassDialog.ShowDialog("Memoria / almacenamiento de información", mem, "OK", "")
                            Case "fr"
                                TouchControls.Dialogs.GlassDialog.ShowDialog("Mémoire / stockage", mem, "OK", "")
                            Case "de"
                                TouchControls.Dialogs.GlassDialog.ShowDialog("Speicher / Speicher", mem, "OK", "")
                            Case "nl"
                                TouchControls.Dialogs.GlassDialog.ShowDialog("Geheugen / opslag", mem, "OK", "")
                            Case "it"
                                TouchControls.Dialogs.GlassDialog.ShowDialog("Memoria / archiviazione", mem, "OK", "")
                            Case "ru"
                                TouchControls.Dialogs.GlassDialog.ShowDialog("память / хранения", mem, "OK", "")
                            Case Else
                                TouchControls.Dialogs.GlassDialog.ShowDialog("Memory / Storage", mem, "OK", "")
                        End Select
                    End If
                    ' The menu row is deselected once the dialog closes, whichever branch showed
                    ' it.
                    .TouchListBoxMain.SelectedIndex = -1
                    Exit Sub
                End If

                '' reboot ''
                If .TouchListBoxMain.SelectedIndex = 6 Then

                    ' Colour, skin and font are set on the GlassDialog type, so they stay in place
                    ' for later GlassDialog calls that do not set them again.
                    TouchControls.Dialogs.GlassDialog.Color = Color.White
                    TouchControls.Dialogs.GlassDialog.RemoveSkin()
                    TouchControls.Dialogs.GlassDialog.Font = New Font("Ariel", 9, FontStyle.Regular)

                    Select Case ISOLangCode
                        Case "es"
                            ' SetSystemPowerState runs only when the dialog returns OK, and any
                            ' other result does nothing. Every language passes the same constants.
                            If TouchControls.Dialogs.GlassDialog.ShowDialog("reiniciar el dispositivo !", "¿Estás seguro ?", "Si", "No") = Windows.Forms.DialogResult.OK Then
                                SetSystemPowerState(vbNullString, &H800000, &H1000)
                            Else
                            End If
                        Case "fr"
                            If TouchControls.Dialogs.GlassDialog.ShowDialog("Dispositif de redémarrage", "Es-tu sûr ?", "Oui", "Aucun") = Windows.Forms.DialogResult.OK Then
                                SetSystemPowerState(vbNullString, &H800000, &H1000)
                            Else
                            End If
                        Case "de"
                            If TouchControls.Dialogs.GlassDialog.ShowDialog("Neustart-Gerät !", "Bist du sicher ?", "Ja", "Nicht") = Windows.Forms.DialogResult.OK Then
                                SetSystemPowerState(vbNullString, &H800000, &H1000)
                            Else
                            End If
                        Case "nl"
                            If TouchControls.Dialogs.GlassDialog.ShowDialog("apparaat opnieuw opstarten !", "Weet je het zeker ?", "Ja", "Nee") = Windows.Forms.DialogResult.OK Then
                                SetSystemPowerState(vbNullString, &H800000, &H1000)
                            Else
                            End If
                        Case "it"
                            If TouchControls.Dialogs.GlassDialog.ShowDialog("Riavviare il dispositivo !", "Sei sicuro ?", "Sì", "Non") = Windows.Forms.DialogResult.OK Then
                                SetSystemPowerState(vbNullString, &H800000, &H1000)
                            Else
                            End If
                        Case "ru"
                            If TouchControls.Dialogs.GlassDialog.ShowDialog("Перезагрузите устройство !", "Уверен? ?", "Да", "Нет") = Windows.Forms.DialogResult.OK Then
                                SetSystemPowerState(vbNullString, &H800000, &H1000)
                            Else
                            End If
                        Case Else
                            If TouchControls.Dialogs.GlassDialog.ShowDialog("ReBoot Device !", "Are you sure ?", "Yes", "No") = Windows.Forms.DialogResult.OK Then
                                SetSystemPowerState(vbNullString, &H800000, &H1000)
                            Else
                            End If
                    End Select
                    ' This branch has no Exit Sub, but Tag is still "MainMenu", so none of the
                    ' later Tag blocks match and the handler ends after this deselect.
                    .TouchListBoxMain.SelectedIndex = -1
                End If

            End If

            '' *********** listbox  pressed on wallpapers tag ************* ''
            If UIForm.Tag = "Wallpapers" Then

                ' The wallpaper box's position and size are saved on the form before UIsetupscreen
                ' runs for the "WallpaperDisplay" Tag. They therefore record the box as the list
                ' screen left it.
                .imgleft = .PictureBoxWallpaper.Left
                .imgtop = .PictureBoxWallpaper.Top
                .imgwidth = .PictureBoxWallpaper.Width
                .imgheight = .PictureBoxWallpaper.Height
                UIForm.Tag = "WallpaperDisplay"
                UIsetupscreen()
                Dim ndx_rowno As Integer
                ' The tapped row goes through wallpaperarray: SelectedIndex 2 becomes position 3,
                ' which maps to table row 2. That row index is kept in wallpaperrowno and used for
                ' the image URL and the author caption.
                ndx_rowno = .TouchListBoxMain.SelectedIndex + 1
                ndx_rowno = wallpaperarray(ndx_rowno)
                .wallpaperrowno = ndx_rowno
                ' The full image comes from urlhead plus the row's Image column, a separate fetch
                ' from the thumbnail loaded when the list was built.
                .PictureBoxWallpaper.Image = loadimage(urlhead + wallpaper_table.Tables("wallpapers").Rows(ndx_rowno).Item("Image"))
                .CxButtonOption1.Text = wallpaper_table.Tables("wallpapers").Rows(ndx_rowno).Item("Author")
                .CxButtonOption1.textleft = False
                .CxButtonOption1.Refresh()
                ' The close and install controls are set for the display screen. The Exit Sub
                ' keeps the later blocks from running for the new "WallpaperDisplay" Tag.
                control1_close()
                control2_install()
                Exit Sub
            End If

            ''  *********** Listbox pressed on UnInstall Tag **************** ''
            If UIForm.Tag = "Uninstall" Then
                TouchControls.Dialogs.GlassDialog.Color = Color.White
                TouchControls.Dialogs.GlassDialog.RemoveSkin()
                TouchControls.Dialogs.GlassDialog.Font = New Font("Ariel", 9, FontStyle.Regular)
                Dim response As DialogResult
                Select Case ISOLangCode
                    Case "es"
                        response = TouchControls.Dialogs.GlassDialog.ShowDialog("¿Estás seguro?", "Desinstalar" & vbCr & listboxmain_selecteditem, "Si", "No")
                    Case "fr"
                        response = TouchControls.Dialogs.GlassDialog.ShowDialog("Es-tu sûr?", "Désinstaller" & vbCr & listboxmain_selecteditem, "Oui", "Aucun")
                    Case "de"
                        response = TouchControls.Dialogs.GlassDialog.ShowDialog("Bist du sicher?", "Deinstallieren" & vbCr & listboxmain_selecteditem, "Ja", "Nicht")
                    Case "nl"
                        response = TouchControls.Dialogs.GlassDialog.ShowDialog("Weet je het zeker?", "Installatie ongedaan maken" & vbCr & listboxmain_selecteditem, "Ja", "Nee")
                    Case "it"
                        response = TouchControls.Dialogs.GlassDialog.ShowDialog("Sei sicuro?", "Disinstallare" & vbCr & listboxmain_selecteditem, "Si", "Non")
                    Case "ru"
                        response = TouchControls.Dialogs.GlassDialog.ShowDialog("Уверен?", "удалить" & vbCr & listboxmain_selecteditem, "Да", "не")
                    Case Else
                        response = TouchControls.Dialogs.GlassDialog.ShowDialog("Are you sure ?", "Uninstall" & vbCr & listboxmain_selecteditem, "Yes", "No")
                End Select
                ' Only an OK result goes on. Any other answer deselects the row and leaves both
                ' the list and the device unchanged.
                If response = Windows.Forms.DialogResult.OK Then
                Else
                    .TouchListBoxMain.SelectedIndex = -1
                    Exit Sub
                End If

                Dim doc As New Xml.XmlDocument
                Dim docstring As String
                ' The selected text is placed straight after type= with no quotes added. This
                ' relies on the quotes kept around each name when the list was built. The inner
                ' characteristic carries an uninstall parm with value 1.
                docstring = "<wap-provisioningdoc>" & _
                    "<characteristic type=""UnInstall"">" & _
                    "<characteristic type=" & listboxmain_selecteditem & ">" & _
                    "<parm name=""uninstall"" value=""1""/>" & _
                    "</characteristic>" & _
                    "</characteristic>" & _
                    "</wap-provisioningdoc>"
                doc.LoadXml(docstring)
                ' The bar shows 50 before the blocking ProcessConfiguration call and 100 once it
                ' returns, then is hidden. There is no finer progress during the call.
                .CxProgressBar.FillValue = 50
                .CxProgressBar.Text = "Uninstalling  ..."
                .CxProgressBar.Visible = True
                .CxProgressBar.BringToFront()
                .CxProgressBar.Refresh()
                doc = Microsoft.WindowsMobile.Configuration.ConfigurationManager.ProcessConfiguration(doc, True)
                .CxProgressBar.FillValue = 100
                .CxProgressBar.Refresh()
                .CxProgressBar.Visible = False
                .CxProgressBar.Refresh()
                ' The localized "uninstalled" message follows the return of ProcessConfiguration,
                ' with the selected text as the program name.
                Select Case ISOLangCode
                    Case "es"
                        MessageBox.Show(listboxmain_selecteditem & " desinstaló", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                    Case "fr"
                        MessageBox.Show(listboxmain_selecteditem & " désinstallé", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                    Case "de"
                        MessageBox.Show(listboxmain_selecteditem & " deinstalliert", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                    Case "nl"
                        MessageBox.Show(listboxmain_selecteditem & " verwijderd", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                    Case "it"
                        MessageBox.Show(listboxmain_selecteditem & " disinstallato", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                    Case "ru"
                        MessageBox.Show(listboxmain_selecteditem & " удалено", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                    Case Else
                        MessageBox.Show(listboxmain_selecteditem & " uninstalled", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                End Select
                ' SelectedIndex still points at the tapped row, so exactly that row is removed,
                ' and the list redraws with a left slide while the other names keep their order.
                .TouchListBoxMain.Items.RemoveAt(.TouchListBoxMain.SelectedIndex)
                .TouchListBoxMain.UpdateList(TouchControls.SlideAnimator.SlideDirection.Left)
                Exit Sub
            End If

            '' *********** listbox  pressed on Settings tag ************* ''
            If UIForm.Tag = "Settings" Then

                If UIForm.TouchListBoxMain.SelectedIndex = 0 Then
                    ' The license value cycles "FREE / DEMO", "FREE", "DEMO", then back. Any other
                    ' value is left as it is but is still written into the row.
                    If profile_license = "FREE / DEMO" Then
                        profile_license = "FREE"
                    ElseIf profile_license = "FREE" Then
                        profile_license = "DEMO"
                    ElseIf profile_license = "DEMO" Then
                        profile_license = "FREE / DEMO"
                    End If
                    .TouchListBoxMain.Items(0).SubText = profile_license
                    .TouchListBoxMain.UpdateList(True)
                    Exit Sub
                End If

                If UIForm.TouchListBoxMain.SelectedIndex = 1 Then
                    ' On OK the dialog's FileName replaces storecabs, the folder the main menu's
                    ' CAB row scans. A cancel keeps the old value, and the list is redrawn either
                    ' way.
                    Dim file_dialog As New OpenFileDialogCX.OpenFileDialogCX
                    If file_dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                        storecabs = file_dialog.FileName
                        .TouchListBoxMain.Items(1).SubText = storecabs
                    Else
                    End If
                    .TouchListBoxMain.UpdateList(True)
                    Exit Sub
                End If

                If UIForm.TouchListBoxMain.SelectedIndex = 2 Then
                    ' profile_MaxScreen flips, and the row shows "ON" or "OFF" to match.
                    If profile_MaxScreen = True Then
                        profile_MaxScreen = False
                        .TouchListBoxMain.Items(2).SubText = "OFF"
                    Else
                        profile_MaxScreen = True
                        .TouchListBoxMain.Items(2).SubText = "ON"
                    End If
                    .TouchListBoxMain.UpdateList(True)
                    Exit Sub
                End If

                If UIForm.TouchListBoxMain.SelectedIndex = 3 Then
                    ' The ads setting can be changed only when cxdollars is at least 2000; exactly
                    ' 2000 passes. Below that a localized warning is shown, the row is deselected
                    ' and profile_ShowADS is untouched.
                    If cxdollars < 2000 Then
                        Select Case ISOLangCode
                            Case "es"
                                MessageBox.Show("CX$ ganado debe ser mayor que CX$2000 para deshabilitar los anuncios", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            Case "fr"
                                MessageBox.Show("CX$ gagné doit être supérieure à CX$2000 pour désactiver les annonces", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            Case "de"
                                MessageBox.Show("CX$ verdient muß größer als CX$2000 um anzeigen deaktivieren", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            Case "nl"
                                MessageBox.Show("CX$ verdiend moet groter zijn dan de CX$2000 advertenties uitschakelen", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            Case "it"
                                MessageBox.Show("CX$ guadagnato deve essere maggiore di CX 2000 dollari per disattivare ads", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            Case "ru"
                                MessageBox.Show("CX$ заработал должно быть больше, чем CX$2000, чтобы отключить объявления", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            Case Else
                                MessageBox.Show("CX$ Earned must be greater than CX$2000 to disable Ads", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        End Select
                        .TouchListBoxMain.SelectedIndex = -1
                        Exit Sub
                    End If
                    If profile_ShowADS = True Then
                        profile_ShowADS = False
                        .TouchListBoxMain.Items(3).SubText = "OFF"
                    Else
                        profile_ShowADS = True
                        .TouchListBoxMain.Items(3).SubText = "ON"
                    End If
                    .TouchListBoxMain.UpdateList(True)
                    Exit Sub
                End If

                If UIForm.TouchListBoxMain.SelectedIndex = 4 Then
                    ' picksamnt steps through 10, 20, 30, 40 and 50, then wraps to 10, and the row
                    ' shows "Top n". A value outside those five is left as it is, and so is its
                    ' caption.
                    If picksamnt = 10 Then
                        picksamnt = 20
                        .TouchListBoxMain.Items(4).SubText = "Top 20"
                    ElseIf picksamnt = 20 Then
                        picksamnt = 30
                        .TouchListBoxMain.Items(4).SubText = "Top 30"
                    ElseIf picksamnt = 30 Then
                        picksamnt = 40
                        .TouchListBoxMain.Items(4).SubText = "Top 40"
                    ElseIf picksamnt = 40 Then
                        picksamnt = 50
                        .TouchListBoxMain.Items(4).SubText = "Top 50"
                    ElseIf picksamnt = 50 Then
                        picksamnt = 10
                        .TouchListBoxMain.Items(4).SubText = "Top 10"
                    End If
                    .TouchListBoxMain.UpdateList(True)
                    Exit Sub
                End If

                If UIForm.TouchListBoxMain.SelectedIndex = 5 Then
                    ' nooftitles cycles 10, 15, 20, 25, 30 and wraps back to 10. Other values stay
                    ' as they are.
                    If nooftitles = 10 Then
                        nooftitles = 15
                        .TouchListBoxMain.Items(5).SubText = "15"
                    ElseIf nooftitles = 15 Then
                        nooftitles = 20
                        .TouchListBoxMain.Items(5).SubText = "20"
                    ElseIf nooftitles = 20 Then
                        nooftitles = 25
                        .TouchListBoxMain.Items(5).SubText = "25"
                    ElseIf nooftitles = 25 Then
                        nooftitles = 30
                        .TouchListBoxMain.Items(5).SubText = "30"
                    ElseIf nooftitles = 30 Then
                        nooftitles = 10
                        .TouchListBoxMain.Items(5).SubText = "10"
                    End If
                    .TouchListBoxMain.UpdateList(True)
                    Exit Sub
                End If

                If UIForm.TouchListBoxMain.SelectedIndex = 6 Then
                    ' nooftopics uses the same cycle. It bounds the forum topic loop in the main
                    ' menu branch and sizes that branch's progress steps.
                    If nooftopics = 10 Then
                        nooftopics = 15
                        .TouchListBoxMain.Items(6).SubText = "15"
                    ElseIf nooftopics = 15 Then
                        nooftopics = 20
                        .TouchListBoxMain.Items(6).SubText = "20"
                    ElseIf nooftopics = 20 Then
                        nooftopics = 25
                        .TouchListBoxMain.Items(6).SubText = "25"
                    ElseIf nooftopics = 25 Then
                        nooftopics = 30
                        .TouchListBoxMain.Items(6).SubText = "30"
                    ElseIf nooftopics = 30 Then
                        nooftopics = 10
                        .TouchListBoxMain.Items(6).SubText = "10"
                    End If
                    .TouchListBoxMain.UpdateList(True)
                    Exit Sub
                End If

                If UIForm.TouchListBoxMain.SelectedIndex = 7 Then
                    ' noofwallpapers uses the same cycle. It bounds the wallpaper list loop, so
                    ' only entries 1 to noofwallpapers of wallpaperarray are written there.
                    If noofwallpapers = 10 Then
                        noofwallpapers = 15
                        .TouchListBoxMain.Items(7).SubText = "15"
                    ElseIf noofwallpapers = 15 Then
                        noofwallpapers = 20
                        .TouchListBoxMain.Items(7).SubText = "20"
                    ElseIf noofwallpapers = 20 Then
                        noofwallpapers = 25
                        .TouchListBoxMain.Items(7).SubText = "25"
                    ElseIf noofwallpapers = 25 Then
                        noofwallpapers = 30
                        .TouchListBoxMain.Items(7).SubText = "30"
                    ElseIf noofwallpapers = 30 Then
                        noofwallpapers = 10
                        .TouchListBoxMain.Items(7).SubText = "10"
                    End If
                    .TouchListBoxMain.UpdateList(True)
                    Exit Sub
                End If

            End If

            ' On either titles list a tap opens the detail screen for that app. When the selected
            ' item text is empty, the handler only leaves.
            If .Tag = "Titles" Or .Tag = "TopTitles" Then

                If Not listboxmain_selecteditem = "" Then

                    '' we have a title selected
                    Dim appno, i As Integer
                    Dim listitem As TouchListBox.TouchListItem
                    ' titlearray maps the one-based list position to a row of
                    ' table_apps.Tables(tablename), just as wallpaperarray does for wallpapers.
                    ' The row index is kept in rowno.
                    appno = titlearray(.TouchListBoxMain.SelectedIndex + 1)
                    .rowno = appno
                    .LabelRating.Text = table_apps.Tables(tablename).Rows(appno).Item("Actualrating")
                    ' When the rating text is longer than one character it is cut to its first
                    ' three, so "4.25" becomes "4.2" and shows as "4.2/5".
                    If Len(.LabelRating.Text) > 1 Then .LabelRating.Text = .LabelRating.Text.Substring(0, 3)
                    .LabelRating.Text = .LabelRating.Text & "/5"
                    .Labelratingamnt.Text = table_apps.Tables(tablename).Rows(appno).Item("Rating").ToString
                    .Labelratingamnt.Text = .Labelratingamnt.Text & " ratings cast"
                    ' The title line joins the Title and Version columns with a space, and the
                    ' author link shows the Author column.
                    .LabelTitle.Text = table_apps.Tables(tablename).Rows(appno).Item("Title") + " " + table_apps.Tables(tablename).Rows(appno).Item("Version")
                    .LinkLabelauthor.Text = table_apps.Tables(tablename).Rows(appno).Item("Author")

                    '' picture box stuff :-s
                    .scrshot = loadimage(urlhead + table_apps.Tables(tablename).Rows(appno).Item("Pic"))
                    .PictureBoxScr.Image = .scrshot

                    .LabelLicense.Text = table_apps.Tables(tablename).Rows(appno).Item("License")
                    .Labelp5_2.Text = table_apps.Tables(tablename).Rows(appno).Item("Cabsize")
                    .LabelPlatform.Text = table_apps.Tables(tablename).Rows(appno).Item("Platform")
                    ' lastscreentag keeps "Titles" or "TopTitles" before Tag becomes
                    ' "TitleDisplay", so the list the user came from is still known.
                    lastscreentag = .Tag
                    .dispads = False
                    .TouchListBoxTitle.Items.Clear()
                    ' The five option rows come from titledisplayoptions entries 1 to 5. The third
                    ' row, index 2, gets the app's comment count added below.
                    For i = 1 To 5
                        listitem = New TouchListBox.TouchListItem
                        listitem.Text = titledisplayoptions(i)
                        .TouchListBoxTitle.Items.Add(listitem)
                    Next
                    ' The count is a COUNT(*) over AppComments matched on the app's Title. A
                    ' failed query only leaves the third row without its "(n)".
                    Dim cmd = New SqlClient.SqlCommand
                    Dim sql = "SELECT COUNT(*) FROM AppComments WHERE AppName=@Title"
                    Dim dr As SqlClient.SqlDataReader
                    cmd.CommandText = sql
                    cmd.Connection = galnotixcon
                    cmd.Parameters.AddWithValue("@Title", table_apps.Tables(tablename).Rows(appno).Item("Title"))
                    Try
                        dr = cmd.ExecuteReader()
                        If dr.Read() Then
                            .TouchListBoxTitle.Items(2).Text = .TouchListBoxTitle.Items(2).Text & " (" & dr.Item(0).ToString & ")"
                        End If
                        dr.Close()
                    Catch ex As Exception
                        If Not dr Is Nothing Then dr.Close()
                    End Try
                    ' Tag changes and UIsetupscreen runs before the buttons are relabelled, so the
                    ' captions and images set below are what the detail screen shows.
                    .Tag = "TitleDisplay"
                    UIsetupscreen()
                    .TouchListBoxMain.SelectedIndex = -1
                    .TouchListBoxTitle.UpdateList()

                    ' Option1 gets a localized Install caption with the tick image. Control1 and
                    ' Control2 become Close and Home, each with its own image, and all three are
                    ' repainted.
                    Select Case ISOLangCode
                        Case "es"
                            .CxButtonOption1.Text = "Instalar"
                        Case "fr"
                            .CxButtonOption1.Text = "Installer"
                        Case "de"
                            .CxButtonOption1.Text = "Installieren"
                        Case "nl"
                            .CxButtonOption1.Text = "Installeren"
                        Case "it"
                            .CxButtonOption1.Text = "Installare"
                        Case "ru"
                            .CxButtonOption1.Text = "Установить"
                        Case Else
                            .CxButtonOption1.Text = "Install"
                    End Select
                    .CxButtonOption1.textleft = True
                    .CxButtonOption1.appimage = My.Resources.images.tick
                    .CxButtonOption1.pressedimage = My.Resources.images.galnotixbuttonselect
                    .CxButtonControl1.Text = "Close"
                    .CxButtonControl1.textleft = True
                    .CxButtonControl1.appimage = My.Resources.images.cross
                    .CxButtonControl2.Text = "Home"
                    .CxButtonControl2.textleft = True
                    .CxButtonControl2.appimage = My.Resources.images.home
                    .CxButtonOption1.Refresh()
                    .CxButtonControl1.Refresh()
                    .CxButtonControl2.Refresh()
                End If
                Exit Sub
            End If


            '' *********** listbox  pressed on Forum tag ************* ''
            If .Tag = "Forum" Then
                .CxProgressBar.Visible = True
                .CxProgressBar.BringToFront()
                .CxProgressBar.FillValue = 10
                Select Case ISOLangCode
                    Case "es"
                        .CxProgressBar.Text = "Carga de puestos ..."
                    Case "fr"
                        .CxProgressBar.Text = "Postes de chargement. ..."
                    Case "de"
                        .CxProgressBar.Text = "Laden von Beiträge ..."
                    Case "nl"
                        .CxProgressBar.Text = "Laden van posten ..."
                    Case "it"
                        .CxProgressBar.Text = "Caricamento di posti ..."
                    Case "ru"
                        .CxProgressBar.Text = "Загрузка сообщений ..."
                    Case Else
                        .CxProgressBar.Text = "Loading posts ..."
                End Select
                .CxProgressBar.Refresh()

                Dim cmd = New SqlClient.SqlCommand
                Dim sql = "SELECT * FROM ForumPosts WHERE TopicID=@TopicID ORDER BY PostID"
                Dim dr As SqlClient.SqlDataReader
                cmd.CommandText = sql
                cmd.Connection = galnotixcon
                cmd.Parameters.AddWithValue("@TopicID", .TopicID(.TouchListBoxMain.SelectedIndex + 1))
                ' ViewPosts gets the topic ID, and in topicselected a header of date, "name,
                ' location" and the topic text. topicselected is taken before any posts are
                ' appended to the same string.
                ViewPosts.TopicID = .TopicID(.TouchListBoxMain.SelectedIndex + 1)
                Dim docstring = ""
                docstring = docstring & .subdate(.TouchListBoxMain.SelectedIndex + 1) & vbCrLf
                docstring = docstring & .username(.TouchListBoxMain.SelectedIndex + 1) & ", " & .userlocation(.TouchListBoxMain.SelectedIndex + 1) & vbCrLf
                docstring = docstring & listboxmain_selecteditem & vbCrLf & vbCrLf
                ViewPosts.topicselected = docstring

                Try
                    dr = cmd.ExecuteReader()
                    ' Each post adds its date, "name, location" and text, followed by a blank
                    ' line. The bar grows by 10 per post up to 90, so from 10 it reaches 90 after
                    ' eight posts.
                    While dr.Read
                        docstring = docstring + dr.Item("SubDate") + vbCrLf
                        docstring = docstring + dr.Item("Name") + ", " + dr.Item("Location") + vbCrLf
                        docstring = docstring + dr.Item("Post") + vbCrLf + vbCrLf

                        If .CxProgressBar.FillValue < 90 Then
                            .CxProgressBar.FillValue += 10
                            .CxProgressBar.Refresh()
                        End If
                    End While
                    dr.Close()
                Catch ex As Exception
                    If Not dr Is Nothing Then dr.Close()
                    MSGserver_connectionerror()
                    Exit Sub
                End Try

                ' A locked topic gets the locked control and a disabled ViewPosts Control2.
                ' Otherwise the add-post control is set and Control2 is enabled.
                If .locked(.TouchListBoxMain.SelectedIndex + 1) = True Then
                    control2_viewpostslocked()
                    ViewPosts.CxButtonControl2.Enabled = False
                Else
                    control2_viewpostsaddpost()
                    ViewPosts.CxButtonControl2.Enabled = True
                End If

                dr.Close()

                ' ViewPosts receives the full text in docstring, sets itself up, and is shown in
                ' front.
                ViewPosts.Tag = "ViewPosts"
                viewposts_control1close()
                '' populate doc with words
                ViewPosts.docstring = docstring
                ViewPosts.setupscreen()
                ViewPosts.Show()
                ViewPosts.BringToFront()
                ' The screen timer passes from UIForm to ViewPosts, so only the form now in front
                ' keeps its timer running.
                .TimerScreen.Enabled = False
                ViewPosts.TimerScreen.Enabled = True
                .CxProgressBar.Visible = False
                .CxProgressBar.FillValue = 0
                .TouchListBoxMain.SelectedIndex = -1
            End If

            ' On the Account screen the rows are 0 download speed, 1 profile, 2 leaderboard and 3
            ' registered user count.
            If .Tag = "Account" Then

                '' downloadspeed
                If .TouchListBoxMain.SelectedIndex = 0 Then
                    ' When downloadspeed is already "pro" there is nothing to buy, so the row is
                    ' deselected and the list redrawn.
                    If downloadspeed = "pro" Then
                        .TouchListBoxMain.SelectedIndex = -1
                        .TouchListBoxMain.UpdateList()
                        Exit Sub
                    End If
                    ' The upgrade costs 1000. A balance below that shows the localized notice and
                    ' stops; exactly 1000 may go on to the confirmation.
                    If cxbalance < 1000 Then
                        Select Case ISOLangCode
                            Case "es"
                                MessageBox.Show("¿No tienes suficiente CX $ para obtener esta característica" & vbCr & "Haga clic en 'obtener CX $' para ver cómo llegar a CX más $", "Velocidad PRO : CX$1000", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            Case "fr"
                                MessageBox.Show("Vous n'avez pas suffisamment CX $ pour obtenir cette fonctionnalité" & vbCr & "Cliquez sur 'Obtenez CX $' pour savoir comment obtenir plus CX $", "Vitesse PRO : CX$1000", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            Case "de"
                                MessageBox.Show("Sie verfügen nicht genügend CX über $ um diese Funktion zu erhalten" & vbCr & "Klicken Sie auf 'erhalten von CX $' um festzustellen, wie Sie weitere CX erhalten $", "Geschwindigkeit PRO : CX$1000", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            Case "nl"
                                MessageBox.Show("U hebt geen voldoende CX $ om deze functie" & vbCr & "Klik op 'CX $ ophalen' om te zien hoe u meer CX $", "Snelheid PRO : CX$1000", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            Case "it"
                                MessageBox.Show("Non avete abbastanza CX $ per ottenere questa funzione" & vbCr & "fare clic su 'ottenere CX $' per vedere come ottenere ulteriori CX $", "Velocità PRO : CX$1000", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            Case "ru"
                                MessageBox.Show("Вы не имеете достаточно CX $ получить эту функцию" & vbCr & "Нажмите кнопку 'получить CX$' Чтобы узнать, как получить больше CX $", "скорость PRO : CX$1000", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            Case Else
                                MessageBox.Show("You do not have enough CX$ to get this feature" & vbCr & "Click 'Get CX$' to see how to get more CX$", "Speed PRO : CX$1000", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End Select
                        .TouchListBoxMain.SelectedIndex = -1
                        Exit Sub
                    Else
                        TouchControls.Dialogs.GlassDialog.Color = Color.White
                        TouchControls.Dialogs.GlassDialog.RemoveSkin()
                        TouchControls.Dialogs.GlassDialog.Font = New Font("Ariel", 8, FontStyle.Regular)
                        Dim response As Windows.Forms.DialogResult
                        Select Case ISOLangCode
                            Case "es"
                                response = TouchControls.Dialogs.GlassDialog.ShowDialog("¿obtener la velocidad de PRO?", "Obtener la navegación más rápida y la velocidad de descarga más rápida de 6x" & vbCr & "su saldo de se deducirá" & vbCr & "CX$1000", "Si", "No")
                            Case "fr"
                                response = TouchControls.Dialogs.GlassDialog.ShowDialog("obtenir la vitesse PRO ?", "Obtenez la navigation plus rapide et la vitesse de téléchargement plus rapide 6x" & vbCr & "votre solde du seront déduits" & vbCr & "CX$1000", "Oui", "Aucun")
                            Case "de"
                                response = TouchControls.Dialogs.GlassDialog.ShowDialog("erhalten Sie PRO Geschwindigkeit?", "Erhalten Sie schneller durchsuchen und 6x schnellere Download-Geschwindigkeit" & vbCr & "Ihre Kontostand wird abgezogen" & vbCr & "CX$1000", "Ja", "Nicht")
                            Case "nl"
                                response = TouchControls.Dialogs.GlassDialog.ShowDialog("PRO snelheid ophalen?", "Krijg sneller bladeren en 6x downloaden sneller" & vbCr & "uw saldo wordt afgeschreven" & vbCr & "CX$1000", "Ja", "Nee")
                            Case "it"
                                response = TouchControls.Dialogs.GlassDialog.ShowDialog("ottenere velocità PRO?", "Ottenere più veloce la navigazione e la velocità di download più veloce di 6x" & vbCr & "vostro saldo del saranno detratti" & vbCr & "CX$1000", "Si", "Non")
                            Case "ru"
                                response = TouchControls.Dialogs.GlassDialog.ShowDialog("получить PRO скорость?", "Получите быстрый просмотр и 6x скорость загрузки" & vbCr & "Ваш остаток на снимается" & vbCr & "CX$1000", "Да", "не")
                            Case Else
                                response = TouchControls.Dialogs.GlassDialog.ShowDialog("Get PRO speed ?", "Get faster browsing and 6x faster download speed" & vbCr & "your CX$ balance will be deducted" & vbCr & "CX$1000", "Yes", "No")
                        End Select
                        ' The balance is reduced before the UPDATE so the new value can be sent
                        ' with it, and it is added back if ExecuteNonQuery throws. With 1500 the
                        ' row is written with 500; on failure the local value returns to 1500.
                        If response = Windows.Forms.DialogResult.OK Then
                            Dim chgcmd As New SqlClient.SqlCommand
                            chgcmd.Connection = galnotixcon
                            Dim sql As String
                            cxbalance -= 1000
                            sql = "UPDATE Users SET DownloadSpeed=@DownloadSpeed, CXBalance=@CXBalance WHERE Username=@Username"
                            chgcmd.CommandText = sql
                            chgcmd.Parameters.AddWithValue("@DownloadSpeed", "pro")
                            chgcmd.Parameters.AddWithValue("@CXBalance", cxbalance)
                            ' The user's row is matched by Username, with download speed and
                            ' balance parameterised.
                            chgcmd.Parameters.AddWithValue("@Username", username)
                            Try
                                chgcmd.ExecuteNonQuery()
                                Select Case ISOLangCode
                                    Case "es"
                                        MessageBox.Show("Velocidad de PRO ahora activado", "Felicitaciones", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                        .TouchListBoxMain.Items(0).Text = "velocidad de descarga: PRO"
                                        .CxButtonOption1.Text = "Saldo de CX$" & cxbalance.ToString
                                    Case "fr"
                                        MessageBox.Show("Vitesse de PRO maintenant activé.", "Félicitations", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                        .TouchListBoxMain.Items(0).Text = "vitesse de téléchargement: PRO"
                                        .CxButtonOption1.Text = "Solde du CX$" & cxbalance.ToString
                                    Case "de"
                                        MessageBox.Show("PRO-Geschwindigkeit, die jetzt aktiviert", "Herzlichen Glückwunsch", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                        .TouchListBoxMain.Items(0).Text = "Downloadgeschwindigkeit: PRO"
                                        .CxButtonOption1.Text = "Kontostand CX$" & cxbalance.ToString
                                    Case "nl"
                                        MessageBox.Show("PRO snelheid nu geactiveerd", "Gefeliciteerd", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                        .TouchListBoxMain.Items(0).Text = "downloadsnelheid: PRO"
                                        .CxButtonOption1.Text = "Saldo CX$" & cxbalance.ToString
                                    Case "it"
                                        MessageBox.Show("Velocità PRO ora attivato", "Congratulazioni", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                        .TouchListBoxMain.Items(0).Text = "velocità: PRO"
                                        .CxButtonOption1.Text = "saldo del CX$" & cxbalance.ToString
                                    Case "ru"
                                        MessageBox.Show("PRO скорости теперь активации", "поздравления", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                        .TouchListBoxMain.Items(0).Text = "скорость загрузки: PRO"
                                        .CxButtonOption1.Text = "остаток на CX$" & cxbalance.ToString
                                    Case Else
                                        MessageBox.Show("PRO Speed now activated", "Congratulations", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                        .TouchListBoxMain.Items(0).Text = "Download Speed: PRO"
                                        .CxButtonOption1.Text = "Balance CX$" & cxbalance.ToString
                                End Select
                                ' downloadspeed becomes "pro" only after the database write has
                                ' succeeded. That also ends the 300 ms pause per row in the
                                ' wallpaper and topic lists.
                                .TouchListBoxMain.Items(0).SubText = ""
                                downloadspeed = "pro"
                                .CxButtonOption1.Refresh()
                                .TouchListBoxMain.UpdateList()
                            Catch ex As Exception
                                cxbalance += 1000
                                MSGserver_connectionerror()
                            End Try
                        Else

                        End If
                        .TouchListBoxMain.SelectedIndex = -1
                        Exit Sub
                    End If
                End If

                '' profile
                If .TouchListBoxMain.SelectedIndex = 1 Then
                    ' The Account form's fields are filled from the global user values and its
                    ' title is localized before it is shown modally. The row is deselected after
                    ' it closes.
                    Account.TextBoxUserName.Text = username
                    Account.TextBoxEmail.Text = userpword
                    Account.ComboBoxLocation.SelectedItem = userlocation
                    Select Case ISOLangCode
                        Case "es"
                            Account.Text = "Perfil"
                        Case "fr"
                            Account.Text = "Profil"
                        Case "de"
                            Account.Text = "Profil"
                        Case "nl"
                            Account.Text = "Profiel"
                        Case "it"
                            Account.Text = "Profilo"
                        Case "ru"
                            Account.Text = "профиль"
                        Case Else
                            Account.Text = "Profile"
                    End Select
                    Account.ShowDialog()
                    .TouchListBoxMain.SelectedIndex = -1
                    Exit Sub
                End If

                ' leaderboard ''
                If .TouchListBoxMain.SelectedIndex = 2 Then
                    Dim cmd As SqlClient.SqlCommand
                    Dim sql As String
                    Dim dataread As SqlClient.SqlDataReader
                    cmd = galnotixcon.CreateCommand()
                    Dim i As Integer = 1
                    ' Up to 100 users are read in descending CXDollars order. The "Admin" account
                    ' is skipped without using a rank number, so rows Alice, Admin, Bob list as
                    ' "1.Alice" and "2.Bob".
                    sql = "SELECT TOP 100 * FROM Users ORDER BY CXDollars DESC"
                    cmd.CommandText = sql
                    Account.ListBox1.Items.Clear()
                    Try
                        dataread = cmd.ExecuteReader()
                        While dataread.Read

                            If dataread.Item("Username") <> "Admin" Then
                                Account.ListBox1.Items.Add(i.ToString & "." & dataread.Item("Username").ToString & " = CX$" & dataread.Item("CXDollars").ToString)
                                i += 1
                            End If

                        End While
                        dataread.Close()
                    Catch ex As Exception
                        ' A failed read closes the reader if it exists, shows the connection
                        ' error, and leaves before the Account form opens.
                        If Not dataread Is Nothing Then dataread.Close()
                        MSGserver_connectionerror()
                        Exit Sub
                    End Try
                    Account.ListBox1.Visible = True
                    Account.ListBox1.BringToFront()
                    Select Case ISOLangCode
                        Case "es"
                            Account.Text = "C$ Ganó Clasificatorio"
                        Case "fr"
                            Account.Text = "C$ Gagné Classement"
                        Case "de"
                            Account.Text = "C$ Verdient Rangliste"
                        Case "nl"
                            Account.Text = "C$ Huidige marge Leaderboard"
                        Case "it"
                            Account.Text = "C$ guadagnato Leaderboard"
                        Case "ru"
                            Account.Text = "C$ заработал Leaderboard"
                        Case Else
                            Account.Text = "C$ Earned Leaderboard"
                    End Select
                    ' ListBox1 is stretched over the whole Account form and was brought to the
                    ' front, so the ranking covers the form's other controls while it is shown.
                    Account.ListBox1.Top = 0
                    Account.ListBox1.Left = 0
                    Account.ListBox1.Width = Account.Width
                    Account.ListBox1.Height = Account.Height
                    Account.ShowDialog()
                    .TouchListBoxMain.SelectedIndex = -1
                    Exit Sub
                End If

                ' A single COUNT(*) over Users gives the number shown as "n Registered Users". A
                ' failure shows the connection error instead and leaves the row selected.
                If .TouchListBoxMain.SelectedIndex = 3 Then
                    Dim sql As String
                    Dim dataread As SqlClient.SqlDataReader
                    Dim cmd As SqlClient.SqlCommand
                    cmd = galnotixcon.CreateCommand()
                    sql = "SELECT COUNT(*) FROM Users"
                    cmd.CommandText = sql
                    Dim i As Integer
                    Try
                        dataread = cmd.ExecuteReader()
                        dataread.Read()
                        ' The count read from column 0 is converted implicitly to an Integer.
                        i = dataread.Item(0)
                        dataread.Close()
                    Catch ex As Exception
                        If Not dataread Is Nothing Then dataread.Close()
                        MSGserver_connectionerror()
                        Exit Sub
                    End Try
                    MessageBox.Show(i.ToString & " Registered Users", "Stats", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    .TouchListBoxMain.SelectedIndex = -1
                End If

            End If

        End With
    End Sub

End Module
