Imports System.Threading
Imports System.Data.SqlClient
Imports System.Net
Imports System.IO
Imports mirabyte.Mobile.TouchControls


Partial Module UIEngine


    
    Public Sub cxbuttonoption1pressed()
        Dim form As UIForm = uiform
        ' The Account tag is checked first, and the Sub returns right after the message. Pressing
        ' this button on the account screen therefore only shows a hint and changes no list or
        ' state. Any language code not listed, English included, falls to Case Else.
        If form.Tag = "Account" Then

            'Not a pro member
            Select Case ISOLangCode
                Case "es"
                    MessageBox.Show("Utilice su $ CX para obtener funciones dentro de GalnoTix", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Case "fr"
                    MessageBox.Show("Utilisez vos dollars CX pour obtenir des fonctions au sein de la GalnoTix", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Case "de"
                    MessageBox.Show("Verwenden Sie Ihre CX-$, um Funktionen in GalnoTix zu erhalten", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Case "nl"
                    MessageBox.Show("uw CX $ gebruiken om functies in GalnoTix", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Case "it"
                    MessageBox.Show("utilizzare il $ CX per ottenere funzionalità all'interno di GalnoTix", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Case "ru"
                    MessageBox.Show("Используйте ваш CX $ для получения характеристик в пределах GalnoTix", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Case Else
                    MessageBox.Show("Use your CX$ to get features within GalnoTix", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End Select

            Return
        ElseIf form.Tag = "Titles" Then
            
            ' The bar is shown at 10 before any data work starts. It goes over the list with
            ' BringToFront so it stays visible while the list below it is being rebuilt.
            form.CxProgressBar.Visible = True
            form.CxProgressBar.BringToFront()
            form.CxProgressBar.FillValue = 10


            Select Case ISOLangCode
                Case "es"
                    form.CxProgressBar.Text = "Clasificación por más reciente .."
                Case "fr"
                    form.CxProgressBar.Text = "Tri par plus tard .."
                Case "de"
                    form.CxProgressBar.Text = "Sortieren nach neuesten .."
                Case "nl"
                    form.CxProgressBar.Text = "Sorteren op laatste .."
                Case "it"
                    form.CxProgressBar.Text = "Ordinamento per più tardi .."
                Case "ru"
                    form.CxProgressBar.Text = "Сортировка по последним .."
                Case Else
                    form.CxProgressBar.Text = "Sorting by latest .."
            End Select

            ' Everything below runs on the UI thread without pumping messages. Without explicit
            ' Refresh calls, the new bar text and fill value would not be painted until the whole
            ' loop had finished.
            form.CxProgressBar.Refresh()

            ' Rows cached under tablename are removed first, so the list is built only from what
            ' fill_apps loads for "Latest". The Contains check covers the first run, when the
            ' table may not exist in table_apps yet.
            If table_apps.Tables.Contains(tablename) = True Then
                table_apps.Tables(tablename).Clear()
            End If

            'fill table
            
            If Not fill_apps(tablename, "Latest") Then
                ' On a failed fill the bar is hidden and reset before returning. TouchListBoxMain
                ' has not been cleared at this point, so the previous list stays on screen.
                form.CxProgressBar.Visible = False
                form.CxProgressBar.FillValue = 0

                Return
            End If

            ' p_apps is the row cursor into the apps table. After the loop it points one past the
            ' last row shown.
            p_apps = 0 'recno

            form.TouchListBoxMain.Items.Clear()
            Dim item As TouchListBox.TouchListItem
            Dim rating, ratings As Integer
            Dim thumb As Bitmap
            Dim buffer() As Byte

            ' The loop fills at most nooftitles slots. titlearray maps each 1-based slot number to
            ' its row index. When the table has fewer rows, the remaining iterations add nothing
            ' but still advance the progress bar.
            For no As Integer = 1 To nooftitles

                If table_apps.Tables.Item(tablename).Rows.Count > p_apps Then

                    item = New TouchListBox.TouchListItem

                    titlearray(no) = p_apps
                    item.Text = table_apps.Tables.Item(tablename).Rows(p_apps).Item("Title") + " " + table_apps.Tables.Item(tablename).Rows(p_apps).Item("Version")

                    item.SubText = table_apps.Tables.Item(tablename).Rows(p_apps).Item("Downloads").ToString & " Downloads"
                    item.ShowCategoryIcon = True
                    item.ResourceAssembly = form.GetType.Assembly
                    item.ShowItemIcon = True

                    ' The thumbnail path from the Pic column is appended to urlhead. The returned
                    ' Bitmap is turned into a byte array, and the list item takes its icon from
                    ' those bytes through the alpha-image helper.
                    thumb = loadimagetolistbox(urlhead + table_apps.Tables.Item(tablename).Rows(p_apps).Item("Pic"))

                    buffer = bitmpatoarray(thumb)
                    item.ItemIconAlpha = AlphaImageClass.GetAlphaImageFromBytes(buffer)

                    rating = table_apps.Tables.Item(tablename).Rows(p_apps).Item("Rating") 'get current rating

                    ' With a positive Rating, ratings becomes Ratingamnt divided by Rating. VB's /
                    ' gives a Double, and assigning it to an Integer rounds to the nearest even
                    ' number. For example, 12 / 4 = 3 gives three stars, while 14 / 4 = 3.5 rounds
                    ' to 4. A Rating of zero or less forces 0.
                    ratings = table_apps.Tables.Item(tablename).Rows(p_apps).Item("Ratingamnt")
                    If rating > 0 Then
                        ratings = ratings / rating
                    Else
                        ratings = 0
                    End If


                    ' Only the whole values 0 to 5 select a star icon, named by prefixing appname
                    ' to a resource name. Any other value leaves CategoryIcon as the item had it.
                    If ratings = 0 Then
                        item.CategoryIcon = appname & ".resources.zerostars"
                    End If

                    If ratings = 1 Then
                        item.CategoryIcon = appname & ".resources.onestar"
                    End If

                    If ratings = 2 Then
                        item.CategoryIcon = appname & ".resources.twostars"
                    End If

                    If ratings = 3 Then
                        item.CategoryIcon = appname & ".resources.threestars"
                    End If

                    If ratings = 4 Then
                        item.CategoryIcon = appname & ".resources.fourstars"
                    End If

                    If ratings = 5 Then
                        item.CategoryIcon = appname & ".resources.fivestars"
                    End If


                    ' The cursor advances only when a row was actually consumed, so the next slot
                    ' reads the next row.
                    p_apps = p_apps + 1

                    form.TouchListBoxMain.Items.Add(item)
                    ' When downloadspeed is exactly "std", each added item costs a 300 ms pause.
                    ' Any other value skips the pause.
                    If downloadspeed = "std" Then
                        Thread.Sleep(300)
                    End If


                End If

                ' The bar runs from 20 to 95 across the slots. For example, with nooftitles = 10
                ' and no = 4, it is 20 + 7.5 * 4 = 50.
                form.CxProgressBar.FillValue = 20 + (75 / nooftitles) * no
                form.CxProgressBar.Refresh()

            Next

            form.CxProgressBar.Visible = False
            ' UpdateList is called once, after all items are added, so the list redraws a single
            ' time rather than once per item.
            form.TouchListBoxMain.UpdateList()

        Else

            ' The Forum, Wallpapers and WallpaperDisplay checks are separate If blocks, not an
            ' ElseIf chain. A tag left at one of their values after an earlier block runs would
            ' let a later block run in the same call.
            If form.Tag = "Forum" Then

                form.CxProgressBar.Visible = True
                form.CxProgressBar.BringToFront()
                form.CxProgressBar.FillValue = 10


                Select Case ISOLangCode
                    Case "es"
                        form.CxProgressBar.Text = "Ultimos posts de clasificación"
                    Case "fr"
                        form.CxProgressBar.Text = "Derniers articles de tri."
                    Case "de"
                        form.CxProgressBar.Text = "Neueste Posts sortieren .."
                    Case "nl"
                        form.CxProgressBar.Text = "Meest recente berichten sorteren .."
                    Case "it"
                        form.CxProgressBar.Text = "Ultimi post di ordinamento .."
                    Case "ru"
                        form.CxProgressBar.Text = "Сортировка последние сообщения .."
                    Case Else
                        form.CxProgressBar.Text = "Sorting latest posts .."
                End Select

                form.CxProgressBar.Refresh()
                ' form.Update is called in addition to the bar refresh, so the whole form repaints
                ' before fill_topics starts its work.
                form.Update()
                ' The Then part is empty, so a successful fill falls through to the list build. A
                ' failed fill hides the bar and returns before the old list is cleared.
                If fill_topics("LatestPosts") Then
                Else
                    form.CxProgressBar.Visible = False
                    form.CxProgressBar.FillValue = 0

                    Return
                End If


                p_topics = 0 'recno

                form.TouchListBoxMain.Items.Clear()
                Dim item As TouchListBox.TouchListItem

                For no As Integer = 1 To nooftopics

                    ' Unlike the wallpaper loop, this one keeps iterating when rows run out. Later
                    ' slots just add nothing and leave the bar where it was.
                    If table_topics.Tables.Item("Topics").Rows.Count > p_topics Then

                        item = New TouchListBox.TouchListItem

                        item.Text = table_topics.Tables.Item("Topics").Rows(p_topics).Item("Topic")

                        ' The post count is fetched with one parameterized query per topic on
                        ' galnotixcon.
                        Dim command As SqlCommand = New SqlCommand
                        Dim strSQL As String = "SELECT NoofPosts FROM ForumTopics WHERE TopicID=@TopicID"
                        command.CommandText = strSQL
                        command.Connection = galnotixcon
                        command.Parameters.AddWithValue("@TopicID", table_topics.Tables.Item("Topics").Rows(p_topics).Item("TopicID"))
                        Dim dr As SqlDataReader = Nothing
                        Try
                            dr = command.ExecuteReader()
                            If dr.Read Then
                                ' SubText is set only when the query returns a row. With no row,
                                ' or on an exception (for example, when the connection is not
                                ' open), the item shows just its title.
                                item.SubText = "(" & dr(0).ToString & " Posts)"
                            End If
                            ' The reader is closed inside both the Try and the Catch. By default a
                            ' SqlConnection allows only one open reader, so leaving it open would
                            ' make the next topic's ExecuteReader throw.
                            dr.Close()
                        Catch ex As Exception
                            If Not dr Is Nothing Then dr.Close()
                        End Try

                        form.TouchListBoxMain.Items.Add(item)
                        ' These form arrays are parallel and indexed by the same 1-based slot
                        ' number as the list item. Slot no therefore holds the topic ID, date,
                        ' name, location, lock flag and admin level of the item added just above.
                        form.TopicID(no) = table_topics.Tables.Item("Topics").Rows(p_topics).Item("TopicID")
                        form.subdate(no) = table_topics.Tables.Item("Topics").Rows(p_topics).Item("SubDate")
                        form.username(no) = table_topics.Tables.Item("Topics").Rows(p_topics).Item("Name")
                        form.userlocation(no) = table_topics.Tables.Item("Topics").Rows(p_topics).Item("Location")
                        form.locked(no) = table_topics.Tables.Item("Topics").Rows(p_topics).Item("Locked")
                        form.adminlevel(no) = table_topics.Tables.Item("Topics").Rows(p_topics).Item("AdminLevel")

                        p_topics = p_topics + 1

                        If downloadspeed = "std" Then
                            Thread.Sleep(300)
                        End If

                        ' The forum bar runs from 10 to 95. For example, with nooftopics = 5 and
                        ' no = 5, it is 10 + 17 * 5 = 95. The update sits inside the row check, so
                        ' slots with no row do not move the bar.
                        form.CxProgressBar.FillValue = 10 + (85 / nooftopics) * no
                        form.CxProgressBar.Refresh()


                    End If
                    
                Next

                form.CxProgressBar.Visible = False
                
                form.TouchListBoxMain.UpdateList(SlideAnimator.SlideDirection.Down)

            End If

            If form.Tag = "Wallpapers" Then

                form.CxProgressBar.Visible = True
                form.CxProgressBar.BringToFront()
                form.CxProgressBar.FillValue = 10
                form.CxProgressBar.Text = "Loading latest ..."

                form.CxProgressBar.Refresh()

                ' Clearing every table in the DataSet lets Fill create the "wallpapers" table
                ' afresh, with the schema the query returns. The ORDER BY puts the highest PaperID
                ' first.
                wallpaper_table.Tables.Clear() 'just delete table

                Dim strSQL As String = "SELECT * FROM Wallpapers ORDER BY PaperID DESC"
                Dim sqlad As SqlDataAdapter = New SqlDataAdapter(strSQL, galnotixcon)

                
                Try
                    ' When galnotixcon is closed, SqlDataAdapter.Fill opens it for the call and
                    ' closes it again afterwards.
                    sqlad.Fill(wallpaper_table, "wallpapers")

                Catch ex As Exception
                    ' On a load error the bar is hidden and the Sub returns before the list is
                    ' cleared, so the previous items remain.
                    MSGserver_connectionerror()
                    form.CxProgressBar.Visible = False
                    form.CxProgressBar.Refresh()

                    Return
                End Try
                form.CxProgressBar.FillValue = 20
                form.CxProgressBar.Refresh()
                p_wallpaper = 0 'recno

                form.TouchListBoxMain.Items.Clear()
                Dim item As TouchListBox.TouchListItem
                Dim thumb As Bitmap
                Dim buffer() As Byte

                ' This loop stops at the first slot without a row, through Exit For, so the bar
                ' stops advancing when the rows run out. wallpaperarray maps each slot to the row
                ' it shows.
                For no As Integer = 1 To noofwallpapers

                    If wallpaper_table.Tables.Item("wallpapers").Rows.Count > p_wallpaper Then
                        item = New TouchListBox.TouchListItem

                        wallpaperarray(no) = p_wallpaper
                        item.Text = wallpaper_table.Tables.Item("wallpapers").Rows(p_wallpaper).Item("Description")
                        item.SubText = wallpaper_table.Tables.Item("wallpapers").Rows(p_wallpaper).Item("Downloads").ToString & " Downloads"
                        item.ResourceAssembly = form.GetType.Assembly
                        item.ShowItemIcon = True
                        thumb = loadimagetolistbox(urlhead + wallpaper_table.Tables.Item("wallpapers").Rows(p_wallpaper).Item("ImageThumb"))
                        buffer = bitmpatoarray(thumb)
                        item.ItemIconAlpha = AlphaImageClass.GetAlphaImageFromBytes(buffer)

                        form.TouchListBoxMain.Items.Add(item)

                        p_wallpaper = p_wallpaper + 1

                        If downloadspeed = "std" Then
                            Thread.Sleep(300)
                        End If

                    Else
                        Exit For
                    End If
                    ' For example, with noofwallpapers = 15 and no = 3, the fill is 20 + 5 * 3 =
                    ' 35. The last slot reaches 95.
                    form.CxProgressBar.FillValue = 20 + (75 / noofwallpapers) * no
                    form.CxProgressBar.Refresh()

                Next

                form.CxProgressBar.Visible = False

                form.CxProgressBar.Refresh()

                ' The tag is set back to "Wallpapers", the value it already has, before the list
                ' slides in upward.
                form.Tag = "Wallpapers"
                form.TouchListBoxMain.UpdateList(SlideAnimator.SlideDirection.Up)

            End If

            If form.Tag = "WallpaperDisplay" Then

                'DISPLAY WALLPAPER LINK
                Try
                    ' SelectedIndex is 0-based, while wallpaperarray slots start at 1, hence the +
                    ' 1 to find the row index. The lookup by "Wallpapers" finds the "wallpapers"
                    ' table because DataSet table names match case-insensitively when only one
                    ' table fits. Any error, including a start failure, shows the same message.
                    Process.Start("windows\iexplore.exe", wallpaper_table.Tables("Wallpapers").Rows(wallpaperarray(form.TouchListBoxMain.SelectedIndex + 1)).Item("Weblink"))
                Catch ex As Exception
                    MessageBox.Show("Error opening Internet Explorer")
                    
                End Try

            End If

            If form.Tag = "TitleDisplay" Then ' download title

                'INITIAL VALUES
                uiform.PanelRateApp.Visible = False
                ' These controls are disabled for the whole download. The loop calls
                ' Application.DoEvents, and while disabled they cannot start a second download or
                ' navigation mid-transfer.
                With UIform
                    .TouchListBoxTitle.Enabled = False 'Yes/No/Timeout
                    .CxButtonControl1.Enabled = False
                    .CxButtonOption1.Enabled = False
                    .LinkLabelauthor.Enabled = False
                    .PictureBoxScr.Enabled = False
                    .PictureBoxdevice1.Enabled = False
                End With


                Dim filename As String
                Dim destination As String
                Dim httpRequest As HttpWebRequest = Nothing
                Dim httpResponse As HttpWebResponse = Nothing
                Dim responseStream As Stream = Nothing

                ' cancel is polled once per chunk. Because the loop pumps messages, a UI handler
                ' that sets it to True can stop the transfer.
                uiform.cancel = False

                ' uiform.rowno selects the row whose Title names the file and whose Cablink gives
                ' the source.
                filename = table_apps.Tables.Item(tablename).Rows(uiform.rowno).Item("Title")
                destination = table_apps.Tables.Item(tablename).Rows(uiform.rowno).Item("Cablink")


                ' A Cablink starting with "h" or "w" is taken as a full address and used as it
                ' stands. Anything else is treated as relative, so "files/app.cab" becomes urlhead
                ' + "files/app.cab".
                If destination.Substring(0, 1) = "h" Or destination.Substring(0, 1) = "w" Then
                    destination = table_apps.Tables.Item(tablename).Rows(uiform.rowno).Item("Cablink")

                Else
                    destination = urlhead + table_apps.Tables.Item(tablename).Rows(uiform.rowno).Item("Cablink")

                End If

                'DOWNLOAD FILE
                Dim readCount As Int32 = 1
                ' In VB, buffer(5120) sets the upper bound, so the array holds 5121 bytes. Each
                ' Read asks for buffer.Length bytes.
                Dim buffer(5120) As Byte
                Dim fileLen As Int32
                Dim byteCount As Int32 = 0

                
                uiform.PanelDownload.Visible = True
                uiform.PanelDownload.BringToFront()
                uiform.CxProgressBarDownload.FillValue = 0
                uiform.CxProgressBarDownload.Text = "Downloading " & filename
                uiform.CxProgressBarDownload.Refresh()
                uiform.Update()
                Dim destinationfolder As String = ""
                ' A storecabs of exactly "\" leaves the folder prefix empty. Any other value gets
                ' a trailing backslash, so "\Storage Card" becomes "\Storage Card\".
                If storecabs <> "\" Then
                    destinationfolder = storecabs & "\"
                End If
                Dim cabname As String = filename
                ' Every character that is invalid in a file name is replaced with an underscore.
                ' For example, a title "Tool/Pro" is saved as "Tool_Pro.CAB".
                For Each invalidchar As Char In Path.GetInvalidFileNameChars()
                    cabname = cabname.Replace(invalidchar, "_"c)
                Next
                ' The target file is created, or truncated if it exists, before the request is
                ' sent. That is why both the cancel path and the Catch delete it when no complete
                ' download results.
                Dim FileStream As System.IO.Stream = File.Create(destinationfolder & cabname & ".CAB")


                Try
                    httpRequest = CType(WebRequest.Create(destination), HttpWebRequest)
                    httpResponse = CType(httpRequest.GetResponse(), HttpWebResponse)
                    responseStream = httpResponse.GetResponseStream()
                    fileLen = httpResponse.ContentLength

                    ' readCount starts at 1 only so the loop is entered. Read returns 0 at the end
                    ' of the stream, and the final Write of 0 bytes changes nothing.
                    Do While readCount > 0
                        If uiform.cancel = True Then
                            uiform.CxProgressBarDownload.Text = "Cancelling download .."
                            uiform.CxProgressBarDownload.Refresh()

                            Exit Do
                        End If

                        readCount = responseStream.Read(buffer, 0, buffer.Length)
                        FileStream.Write(buffer, 0, readCount)
                        byteCount = byteCount + readCount
                        ' This equals 100 * byteCount / fileLen. For example, fileLen = 20000 with
                        ' 5000 bytes read gives 100 / 4 = 25 percent.
                        uiform.CxProgressBarDownload.FillValue = (100 / (fileLen / byteCount)) 'incase file is huge
                        uiform.CxProgressBarDownload.Refresh()
                        If downloadspeed = "std" Then
                            Thread.Sleep(200)
                        End If

                        ' DoEvents repaints the bar and lets the cancel tap be handled between
                        ' chunks.
                        Application.DoEvents()
                    Loop

                    ' The file is closed before any delete, because an open file cannot be
                    ' removed. Only a cancelled download deletes it here.
                    If FileStream Is Nothing = False Then FileStream.Close()
                    If uiform.cancel = True Then
                        If System.IO.File.Exists(destinationfolder & cabname & ".CAB") Then
                            System.IO.File.Delete(destinationfolder & cabname & ".CAB")
                        End If

                    End If
                    If responseStream Is Nothing = False Then responseStream.Close()
                    If httpResponse Is Nothing = False Then httpResponse.Close()
                
                Catch ex As Exception
                    ' The full exception text is shown first, then a short message. Cleanup
                    ' mirrors the normal path but also deletes the file. It returns before the
                    ' launch and before the download count, so a failure is never counted.
                    MessageBox.Show(ex.ToString)
                    MessageBox.Show("Error downloading", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                    If FileStream Is Nothing = False Then FileStream.Close()
                    If responseStream Is Nothing = False Then responseStream.Close()
                    If httpResponse Is Nothing = False Then httpResponse.Close()

                    If System.IO.File.Exists(destinationfolder & cabname & ".CAB") Then
                        System.IO.File.Delete(destinationfolder & cabname & ".CAB")
                    End If

                    uiform.PanelDownload.Visible = False
                    uiform.CxProgressBarDownload.FillValue = 0
                    uiform.Update()

                    With UIform
                        .TouchListBoxTitle.Enabled = True 'Yes/No/Timeout
                        .CxButtonControl1.Enabled = True
                        .CxButtonOption1.Enabled = True
                        .LinkLabelauthor.Enabled = True
                        .PictureBoxScr.Enabled = True
                        .PictureBoxdevice1.Enabled = True
                    End With


                    form.TouchListBoxTitle.SelectedIndex = -1

                    Return
                End Try

                ' The normal path reaches this point both after a complete download and after a
                ' cancel.
                uiform.PanelDownload.Visible = False
                uiform.CxProgressBarDownload.FillValue = 0
                uiform.Update()

                ' On "std" speed, a prompt about faster downloads follows every download,
                ' cancelled or not.
                If downloadspeed = "std" Then
                    Select Case ISOLangCode
                        Case "es"
                            MessageBox.Show("obtener velocidad pro 6x descargas más rápidas" & vbCr & "ver cuenta")
                        Case "fr"
                            MessageBox.Show("obtenir la vitesse pro pour 6x Téléchargements plus rapides" & vbCr & "Consultez compte")
                        Case "de"
                            MessageBox.Show("Holen Sie sich pro Geschwindigkeit für 6x schnellere downloads" & vbCr & "finden Sie unter Kontostand")
                        Case "nl"
                            MessageBox.Show("pro snelheid voor 6x sneller downloads ophalen" & vbCr & "Zie account")
                        Case "it"
                            MessageBox.Show("ottenere velocità pro per 6x download più veloci" & vbCr & "vedere del conto")
                        Case "ru"
                            MessageBox.Show("получить про скорость для 6x быстрее еженедельно" & vbCr & "видеть аккаунт")
                        Case Else
                            MessageBox.Show("Get PRO speed for 6x faster downloads and faster browsing" & vbCr & "see Account")
                    End Select
                End If


                ' Starting the .CAB path hands the file to the shell, which opens it with its
                ' registered handler. This happens only for downloads that were not cancelled.
                If uiform.cancel = False Then Process.Start(destinationfolder & cabname & ".CAB", Nothing)


                'INITIAL VALUES

                With UIform
                    .TouchListBoxTitle.Enabled = True 'Yes/No/Timeout
                    .CxButtonControl1.Enabled = True
                    .CxButtonOption1.Enabled = True
                    .LinkLabelauthor.Enabled = True
                    .PictureBoxScr.Enabled = True
                    .PictureBoxdevice1.Enabled = True
                End With

                If uiform.cancel = False Then

                    'count download if cancel was not pressed

                    Dim command As SqlCommand = galnotixcon.CreateCommand()
                    Dim strSQL As String = "UPDATE MainApps SET Downloads=@Downloads WHERE Recno=@Recno"
                    command.CommandText = strSQL
                    ' The new Downloads value is whatever currentcount returns for this row's
                    ' Recno and cached Downloads, plus one. It is written back by Recno.
                    command.Parameters.AddWithValue("@Downloads", currentcount("SELECT Downloads FROM MainApps WHERE Recno=@ID", table_apps.Tables.Item(tablename).Rows(uiform.rowno).Item("Recno"), table_apps.Tables.Item(tablename).Rows(uiform.rowno).Item("Downloads")) + 1)
                    command.Parameters.AddWithValue("@Recno", table_apps.Tables.Item(tablename).Rows(uiform.rowno).Item("Recno"))

                    Try
                        ' A failed update is ignored without any message, so the download still
                        ' counts as done for the user.
                        command.ExecuteNonQuery()

                    Catch ex As Exception
                    End Try

                End If
                ' The title list selection is cleared on the normal path, as the Catch path does
                ' before it returns.
                form.TouchListBoxTitle.SelectedIndex = -1


            ElseIf form.Tag = "MainMenu" Then
                ' The main menu is rebuilt as the account list. The first entry depends on
                ' downloadspeed: an unlock offer on "std", and a PRO status line otherwise. It is
                ' followed by Profile, the leaderboard and the stats entries.
                form.TouchListBoxMain.Items.Clear()

                If downloadspeed = "std" Then

                    Dim item1 As New TouchListBox.TouchListItem
                    Select Case ISOLangCode
                        Case "es"
                            item1.SubText = "Velocidad CX: estándar"
                            item1.Text = "desbloquear PRO para CX$1000"
                        Case "fr"
                            item1.SubText = "Vitesse CX: standard"
                            item1.Text = "déverrouiller PRO pour CX$1000"
                        Case "de"
                            item1.SubText = "CX-Geschwindigkeit: standard"
                            item1.Text = "Aufheben der Sperrung von PRO für CX$1000"
                        Case "nl"
                            item1.SubText = "CX snelheid: standaard"
                            item1.Text = "PRO voor CX$1000 ontgrendelen"
                        Case "it"
                            item1.SubText = "CX velocità: standard"
                            item1.Text = "PRO per sbloccare CX$1000"
                        Case "ru"
                            item1.SubText = "CX скорость: стандартный"
                            item1.Text = "разблокировать PRO для CX$1000"
                        Case Else
                            item1.SubText = "CX Speed: Standard"
                            item1.Text = "Unlock PRO for CX$1000"
                    End Select


                    form.TouchListBoxMain.Items.Add(item1)
                Else

                    Dim item1 As New TouchListBox.TouchListItem
                    Select Case ISOLangCode
                        Case "es"
                            item1.Text = "velocidad de CX: PRO"
                        Case "fr"
                            item1.Text = "vitesse CX: PRO"
                        Case "de"
                            item1.Text = "CX-Geschwindigkeit: PRO"
                        Case "nl"
                            item1.Text = "CX snelheid: PRO"
                        Case "it"
                            item1.Text = "CX velocità: PRO"
                        Case "ru"
                            item1.Text = "CX скорость: PRO"
                        Case Else
                            item1.Text = "CX Speed: PRO"
                    End Select

                    form.TouchListBoxMain.Items.Add(item1)
                End If

                Dim item3 As New TouchListBox.TouchListItem
                Select Case ISOLangCode
                    Case "es"
                        item3.Text = "Perfil"
                    Case "fr"
                        item3.Text = "Profil"
                    Case "de"
                        item3.Text = "Profil"
                    Case "nl"
                        item3.Text = "Profiel"
                    Case "it"
                        item3.Text = "Profilo"
                    Case "ru"
                        item3.Text = "профиль"
                    Case Else
                        item3.Text = "Profile"
                End Select


                form.TouchListBoxMain.Items.Add(item3)


                Dim item4 As New TouchListBox.TouchListItem
                Select Case ISOLangCode
                    Case "es"
                        item4.Text = "Vista CX$ ganado clasificatorio"
                    Case "fr"
                        item4.Text = "Vue CX$ gagné leaderboard"
                    Case "de"
                        item4.Text = "Anzeigen von CX$ verdient Rangliste"
                    Case "nl"
                        item4.Text = "weergave CX$ verdiend leaderboard"
                    Case "it"
                        item4.Text = "Vista CX$ guadagnato leaderboard"
                    Case "ru"
                        item4.Text = "Просмотр CX$ заработал  leaderboard"
                    Case Else
                        item4.Text = "View CX$ earned leaderboard"
                End Select


                form.TouchListBoxMain.Items.Add(item4)


                Dim item5 As New TouchListBox.TouchListItem
                Select Case ISOLangCode
                    Case "es"
                        item5.Text = "Ver estadísticas GalnoTix"
                    Case "fr"
                        item5.Text = "Afficher les statistiques de GalnoTix"
                    Case "de"
                        item5.Text = "GalnoTix Statistiken anzeigen"
                    Case "nl"
                        item5.Text = "GalnoTix statistieken weer geven"
                    Case "it"
                        item5.Text = "Visualizzare le statistiche di GalnoTix"
                    Case "ru"
                        item5.Text = "Просмотреть статистику GalnoTix"
                    Case Else
                        item5.Text = "View GalnoTix Stats"
                End Select


                form.TouchListBoxMain.Items.Add(item5)

                ' The tag becomes "Account" before UIsetupscreen runs. The next press of this
                ' button then takes the first branch and only shows the CX$ hint.
                form.Tag = "Account"
                UIsetupscreen()

                ' The button labels are assigned after UIsetupscreen has run. Option1 shows
                ' cxbalance and Option2 shows cxdollars, both right-aligned, while Control2 gets
                ' left-aligned text and the account image.
                Select Case ISOLangCode
                    Case "es"
                        form.CxButtonOption1.Text = "Saldo=CX$" & cxbalance.ToString
                        form.CxButtonOption1.textleft = False
                        form.CxButtonOption2.Text = "Ganó=CX$" & cxdollars.ToString
                        form.CxButtonOption2.textleft = False
                        form.CxButtonControl2.textleft = True
                        form.CxButtonControl2.Text = "Obtener CX$"
                        form.CxButtonControl2.appimage = My.Resources.images.account
                    Case "fr"
                        form.CxButtonOption1.Text = "Solde=CX$" & cxbalance.ToString
                        form.CxButtonOption1.textleft = False
                        form.CxButtonOption2.Text = "Gagné=CX$" & cxdollars.ToString
                        form.CxButtonOption2.textleft = False
                        form.CxButtonControl2.textleft = True
                        form.CxButtonControl2.Text = "Obtenez CX$"
                        form.CxButtonControl2.appimage = My.Resources.images.account
                    Case "de"
                        form.CxButtonOption1.Text = "Kontostand=CX$" & cxbalance.ToString
                        form.CxButtonOption1.textleft = False
                        form.CxButtonOption2.Text = "Verdient=CX$" & cxdollars.ToString
                        form.CxButtonOption2.textleft = False
                        form.CxButtonControl2.textleft = True
                        form.CxButtonControl2.Text = "Erhalten von CX$"
                        form.CxButtonControl2.appimage = My.Resources.images.account
                    Case "nl"
                        form.CxButtonOption1.Text = "Saldo=CX$" & cxbalance.ToString
                        form.CxButtonOption1.textleft = False
                        form.CxButtonOption2.Text = "Verdiend=CX$" & cxdollars.ToString
                        form.CxButtonOption2.textleft = False
                        form.CxButtonControl2.textleft = True
                        form.CxButtonControl2.Text = "Ophalen CX$"
                        form.CxButtonControl2.appimage = My.Resources.images.account
                    Case "it"
                        form.CxButtonOption1.Text = "Saldo=CX$" & cxbalance.ToString
                        form.CxButtonOption1.textleft = False
                        form.CxButtonOption2.Text = "Guadagnato=CX$" & cxdollars.ToString
                        form.CxButtonOption2.textleft = False
                        form.CxButtonControl2.textleft = True
                        form.CxButtonControl2.Text = "Ottenere CX$"
                        form.CxButtonControl2.appimage = My.Resources.images.account
                    Case "ru"
                        form.CxButtonOption1.Text = "остаток на=CX$" & cxbalance.ToString
                        form.CxButtonOption1.textleft = False
                        form.CxButtonOption2.Text = "заработал=CX$" & cxdollars.ToString
                        form.CxButtonOption2.textleft = False
                        form.CxButtonControl2.textleft = True
                        form.CxButtonControl2.Text = "получить CX$"
                        form.CxButtonControl2.appimage = My.Resources.images.account
                    Case Else
                        form.CxButtonOption1.Text = "Balance=CX$" & cxbalance.ToString
                        form.CxButtonOption1.textleft = False
                        form.CxButtonOption2.Text = "Earned=CX$" & cxdollars.ToString
                        form.CxButtonOption2.textleft = False
                        form.CxButtonControl2.textleft = True
                        form.CxButtonControl2.Text = "Get CX$"
                        form.CxButtonControl2.appimage = My.Resources.images.account
                End Select

             
                control1_close()

                ' The three changed buttons are repainted explicitly, after control1_close, so
                ' their new text and image show at once.
                form.CxButtonOption1.Refresh()
                form.CxButtonOption2.Refresh()
                form.CxButtonControl2.Refresh()

            End If

        End If

    End Sub

   
End Module
