' Handles the third and fourth option buttons of UIForm by rebuilding TouchListBoxMain for the
' screen named in the form's Tag. The third button reloads one of three screens: apps through
' fill_apps with the "Top Rated" sort, forum topics through fill_topics with a post count queried
' for each topic, or wallpapers read straight from the database by download count. The fourth
' button reloads apps with the "Downloads" sort and does nothing on any other screen. Each path
' shows CxProgressBar with a caption chosen by APIS.ISOLangCode and clears the list only after its
' load succeeds. It then adds items row by row through the shared cursors p_apps, p_topics or
' p_wallpaper, hides the bar and calls UpdateList.
Imports System.Drawing
Imports System.Threading
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports System.Windows.Forms
Imports mirabyte.Mobile.TouchControls

Partial Module UIEngine
    ''' <summary>
    ''' Branches on UIForm.Tag with three separate If blocks. None of them changes Tag to another
    ''' screen's name, so at most one block runs per press, and a Tag that matches none leaves the
    ''' form untouched.
    ''' </summary>
    Public Sub cxbuttonoption3pressed()

        With UIForm
            If .Tag = "Titles" Then
                .CxProgressBar.Visible = True
                .CxProgressBar.BringToFront()
                ' The bar starts at 10 while the data loads, and the loop below moves it from 20
                ' towards 95.
                .CxProgressBar.FillValue = 10

                ' Only the six listed codes get a translated caption, and any other value falls
                ' through to English.
                Select Case APIS.ISOLangCode
                    Case "es"
                        .CxProgressBar.Text = "Clasificación más votados .."
                    Case "fr"
                        .CxProgressBar.Text = "Meilleur classé de tri .."
                    Case "de"
                        .CxProgressBar.Text = "Sortieren am besten bewertet .."
                    Case "nl"
                        .CxProgressBar.Text = "Bovenkant geclassificeerd sorteren .."
                    Case "it"
                        .CxProgressBar.Text = "Ordinamento più votati .."
                    Case "ru"
                        .CxProgressBar.Text = "Сортировка лучшие .."
                    Case Else
                        .CxProgressBar.Text = "Sorting top rated .."
                End Select

                ' Refresh repaints the bar at once, because this handler runs on the UI thread and
                ' the form gets no other chance to paint until it returns.
                .CxProgressBar.Refresh()

                ' Indexing a missing table by name yields Nothing, so the Contains check keeps
                ' Clear from failing on the first load. Rows from the previous sort are dropped
                ' before fill_apps runs.
                If table_apps.Tables.Contains(tablename) = True Then
                    table_apps.Tables(tablename).Clear()
                End If

                ' On a failed load the bar is hidden and reset, and the sub returns before the
                ' list is cleared, so the previous list stays on screen.
                If fill_apps(tablename, "Top Rated") = False Then
                    .CxProgressBar.Visible = False
                    .CxProgressBar.FillValue = 0
                    Exit Sub
                End If

                Dim currentrating As Integer
                Dim ratingamount As Integer

                ' p_apps is the shared row cursor into the apps table. It restarts at 0, so list
                ' slot i pairs with row i-1.
                p_apps = 0
                .TouchListBoxMain.Items.Clear()

                For i As Integer = 1 To nooftitles
                    ' Once the rows run out, each remaining slot is skipped but the loop keeps
                    ' going, so fewer than nooftitles items can appear.
                    If table_apps.Tables(tablename).Rows.Count > p_apps Then

                        Dim t1 As New TouchListBox.TouchListItem()

                        ' titlearray records which table row backs list slot i. Here that row is
                        ' always i-1, because both counters advance together until the rows run
                        ' out.
                        titlearray(i) = p_apps

                        t1.Text = table_apps.Tables(tablename).Rows(p_apps).Item("Title") + " " + table_apps.Tables(tablename).Rows(p_apps).Item("Version")
                        t1.SubText = table_apps.Tables(tablename).Rows(p_apps).Item("Downloads").ToString + " Downloads"

                        t1.ShowCategoryIcon = True
                        t1.ResourceAssembly = .GetType.Assembly()

                        t1.ShowItemIcon = True
                        ' The thumbnail address is urlhead joined to the row's Pic value. The
                        ' fetched bitmap is turned into bytes because the list icon is built from
                        ' a byte array.
                        Dim dish As Bitmap = loadimagetolistbox(urlhead + table_apps.Tables(tablename).Rows(p_apps).Item("Pic"))
                        Dim b As Byte() = bitmpatoarray(dish)

                        t1.ItemIconAlpha = AlphaImageClass.GetAlphaImageFromBytes(b)
                        ' Both columns go through CInt, so a null in either throws, and the
                        ' exception propagates out of this sub.
                        currentrating = CInt(table_apps.Tables(tablename).Rows(p_apps).Item("Rating"))
                        ratingamount = CInt(table_apps.Tables(tablename).Rows(p_apps).Item("Ratingamnt"))

                        ' The star count is Ratingamnt divided by Rating. The Double result is
                        ' rounded to the nearest integer when stored, with halves going to the
                        ' even number: 17 / 4 = 4.25 gives 4, 18 / 4 = 4.5 gives 4, and 14 / 4 =
                        ' 3.5 also gives 4. A Rating of 0 or less gives 0 without dividing.
                        If currentrating > 0 Then
                            ratingamount = ratingamount / currentrating
                        Else
                            ratingamount = 0
                        End If

                        ' Only results from 0 to 5 pick an icon, each named by appname plus a
                        ' resource path. Any other result leaves CategoryIcon unset.
                        If ratingamount = 0 Then
                            t1.CategoryIcon = appname & ".resources.zerostars"
                        End If

                        If ratingamount = 1 Then
                            t1.CategoryIcon = appname & ".resources.onestar"
                        End If

                        If ratingamount = 2 Then
                            t1.CategoryIcon = appname & ".resources.twostars"
                        End If

                        If ratingamount = 3 Then
                            t1.CategoryIcon = appname & ".resources.threestars"
                        End If

                        If ratingamount = 4 Then
                            t1.CategoryIcon = appname & ".resources.fourstars"
                        End If

                        If ratingamount = 5 Then
                            t1.CategoryIcon = appname & ".resources.fivestars"
                        End If

                        p_apps = p_apps + 1

                        .TouchListBoxMain.Items.Add(t1)

                        ' With downloadspeed set to "std", each item waits 300 ms on the UI
                        ' thread. Any other value adds no delay.
                        If downloadspeed = "std" Then
                            Thread.Sleep(300)
                        Else

                        End If

                    End If
                    ' The bar jumps from 10 to 20 on the first pass. With nooftitles = 10, i = 1
                    ' gives 27.5 and i = 10 gives 95. When nooftitles is 0 the body never runs,
                    ' so nothing divides by it.
                    .CxProgressBar.FillValue = 20 + ((75 / nooftitles) * i)
                    .CxProgressBar.Refresh()
                Next

                ' All items are added first, and the list is redrawn once through UpdateList after
                ' the bar is hidden.
                .CxProgressBar.Visible = False

                .TouchListBoxMain.UpdateList()

            End If

            If .Tag = "Forum" Then

                .CxProgressBar.Visible = True
                .CxProgressBar.BringToFront()
                .CxProgressBar.FillValue = 10

                Select Case APIS.ISOLangCode
                    Case "es"
                        .CxProgressBar.Text = "orden de tema de clasificación .."
                    Case "fr"
                        .CxProgressBar.Text = "Rubrique ordre de tri .."
                    Case "de"
                        .CxProgressBar.Text = "Thema-Sortierreihenfolge .."
                    Case "nl"
                        .CxProgressBar.Text = "Onderwerp sorteervolgorde .."
                    Case "it"
                        .CxProgressBar.Text = "Argomento di ordinamento .."
                    Case "ru"
                        .CxProgressBar.Text = "Тема порядок сортировки .."
                    Case Else
                        .CxProgressBar.Text = "Sorting topic order .."
                End Select


                .CxProgressBar.Refresh()


                ' Update paints any invalidated parts of the whole form before the topic load
                ' blocks the thread.
                .Update()

                ' A failed fill_topics hides the bar and returns with the old list still shown.
                If fill_topics("TopicOrder") = False Then
                    .CxProgressBar.Visible = False
                    .CxProgressBar.FillValue = 0
                    Exit Sub
                Else


                End If

                ' p_topics walks the Topics table in step with x, so list position x-1 shows row
                ' x-1.
                p_topics = 0
                .TouchListBoxMain.Items.Clear()

                For x As Integer = 1 To nooftopics
                    If table_topics.Tables("Topics").Rows.Count > p_topics Then

                        Dim t1 As New TouchListBox.TouchListItem()

                        t1.Text = table_topics.Tables("Topics").Rows(p_topics).Item("Topic")

                        ' This runs one query per topic on the shared galnotixcon, which must
                        ' already be open. The reader is closed before the next topic's command,
                        ' because SqlClient allows one open reader per connection unless MARS is
                        ' enabled.
                        Dim cmd As New SqlCommand

                        cmd.CommandText = "SELECT NoofPosts FROM ForumTopics WHERE TopicID=@TopicID"
                        cmd.Connection = galnotixcon
                        cmd.Parameters.AddWithValue("@TopicID", table_topics.Tables("Topics").Rows(p_topics).Item("TopicID"))

                        Dim datareader As SqlDataReader = Nothing
                        Try
                            datareader = cmd.ExecuteReader()
                            ' A topic with no matching ForumTopics row, or whose query fails, gets
                            ' no SubText. The exception is caught, and the topic is still listed.
                            If datareader.Read() = True Then
                                t1.SubText = "(" + datareader.Item(0).ToString() + " Posts)"
                            End If
                            datareader.Close()
                        Catch ex As Exception
                            If Not datareader Is Nothing Then datareader.Close()
                        End Try

                        .TouchListBoxMain.Items.Add(t1)
                        ' The form's arrays are filled at the 1-based index x, matching the list
                        ' item just added at position x-1.
                        .TopicID(x) = table_topics.Tables("Topics").Rows(p_topics).Item("TopicID")
                        .subdate(x) = table_topics.Tables("Topics").Rows(p_topics).Item("SubDate")
                        .username(x) = table_topics.Tables("Topics").Rows(p_topics).Item("Name")
                        .userlocation(x) = table_topics.Tables("Topics").Rows(p_topics).Item("Location")
                        .locked(x) = table_topics.Tables("Topics").Rows(p_topics).Item("Locked")
                        .adminlevel(x) = table_topics.Tables("Topics").Rows(p_topics).Item("AdminLevel")

                        p_topics = p_topics + 1

                        If downloadspeed = "std" Then
                            Thread.Sleep(300)
                        Else

                        End If

                        ' Unlike the titles loop, the bar moves only for topics actually listed.
                        ' With nooftopics = 10, x = 1 gives 18.5 and x = 10 gives 95.
                        .CxProgressBar.FillValue = 10 + ((85 / nooftopics) * x)
                        .CxProgressBar.Refresh()
                    End If
                Next

                .CxProgressBar.Visible = False
                ' The finished topic list slides in downward, while the wallpaper list below
                ' slides up.
                .TouchListBoxMain.UpdateList(SlideAnimator.SlideDirection.Down)
            End If

            If .Tag = "Wallpapers" Then
                .CxProgressBar.Visible = True
                .CxProgressBar.BringToFront()
                .CxProgressBar.FillValue = 10

                Select Case APIS.ISOLangCode
                    Case "es"
                        .CxProgressBar.Text = "Carga más populares"
                    Case "fr"
                        .CxProgressBar.Text = "Chargement des plus populaires .."
                    Case "de"
                        .CxProgressBar.Text = "Laden der beliebtesten .."
                    Case "nl"
                        .CxProgressBar.Text = "Meest populaire laden .."
                    Case "it"
                        .CxProgressBar.Text = "Caricamento più popolari .."
                    Case "ru"
                        .CxProgressBar.Text = "Загрузка самых популярных .."
                    Case Else
                        .CxProgressBar.Text = "Loading most popular .."
                End Select

                .CxProgressBar.Refresh()

                ' Dropping every table in wallpaper_table lets Fill create a fresh "wallpapers"
                ' table, so rows from an earlier load are not appended.
                wallpaper_table.Tables.Clear()
                ' The query returns every wallpaper sorted by Downloads, highest first, on the
                ' shared galnotixcon. Fill opens the connection itself if it is closed and leaves
                ' it in the state it found it.
                Dim data As New SqlDataAdapter("SELECT * FROM Wallpapers ORDER BY Downloads DESC", galnotixcon)
                Try
                    data.Fill(wallpaper_table, "wallpapers")

                Catch ex As Exception
                    ' Any fill error shows the connection message and hides the bar, and the list
                    ' is left unchanged.
                    MSGserver_connectionerror()
                    .CxProgressBar.Visible = False
                    .CxProgressBar.Refresh()
                    Exit Sub
                End Try

                ' The bar reaches 20 only after the wallpaper rows have arrived.
                .CxProgressBar.FillValue = 20
                .CxProgressBar.Refresh()

                p_wallpaper = 0
                .TouchListBoxMain.Items.Clear()

                ' Unlike the other loops, this one stops with Exit For at the first missing row,
                ' so the bar halts where the rows ran out.
                For u As Integer = 1 To noofwallpapers
                    If wallpaper_table.Tables("wallpapers").Rows.Count > p_wallpaper Then

                        Dim t As New TouchListBox.TouchListItem()
                        ' wallpaperarray(u) holds the row behind list slot u, which is always u-1.
                        wallpaperarray(u) = p_wallpaper
                        t.Text = wallpaper_table.Tables("wallpapers").Rows(p_wallpaper).Item("Description")
                        t.SubText = wallpaper_table.Tables("wallpapers").Rows(p_wallpaper).Item("Downloads").ToString + " Downloads"
                        t.ResourceAssembly = .GetType.Assembly()
                        t.ShowItemIcon = True

                        ' The thumbnail comes from the ImageThumb column rather than a full image
                        ' and goes through the same bitmap-to-bytes path as the app icons.
                        Dim dish As Bitmap = loadimagetolistbox(urlhead + wallpaper_table.Tables("wallpapers").Rows(p_wallpaper).Item("ImageThumb"))
                        Dim b As Byte() = bitmpatoarray(dish)

                        t.ItemIconAlpha = AlphaImageClass.GetAlphaImageFromBytes(b)

                        .TouchListBoxMain.Items.Add(t)

                        p_wallpaper = p_wallpaper + 1


                        If downloadspeed = "std" Then
                            Thread.Sleep(300)
                        Else

                        End If

                        ' With noofwallpapers = 10, u = 1 gives 27.5 and u = 10 gives 95.
                        .CxProgressBar.FillValue = 20 + ((75 / noofwallpapers) * u)
                        .CxProgressBar.Refresh()
                    Else
                        Exit For
                    End If
                Next

                .CxProgressBar.Visible = False
                .CxProgressBar.Refresh()
                ' Tag keeps the value "Wallpapers", so later presses land in this branch again.
                .Tag = "Wallpapers"
                .TouchListBoxMain.UpdateList(SlideAnimator.SlideDirection.Up)

            End If

        End With

    End Sub


    ''' <summary>
    ''' Sorts the apps screen by downloads, repeating the titles path of cxbuttonoption3pressed with
    ''' "Downloads" passed to fill_apps. Any Tag other than "Titles" makes the press do nothing.
    ''' </summary>
    Public Sub cxbuttonoption4pressed()
        With UIForm
            If .Tag = "Titles" Then
                .CxProgressBar.Visible = True
                .CxProgressBar.BringToFront()
                .CxProgressBar.FillValue = 10
                Select Case APIS.ISOLangCode
                    Case "es"
                        .CxProgressBar.Text = "Clasificación por descargas .."
                    Case "fr"
                        .CxProgressBar.Text = "Tri par téléchargements .."
                    Case "de"
                        .CxProgressBar.Text = "Sortieren nach downloads .."
                    Case "nl"
                        .CxProgressBar.Text = "Sorteren op downloads .."
                    Case "it"
                        .CxProgressBar.Text = "Ordinamento dai download .."
                    Case "ru"
                        .CxProgressBar.Text = "Сортировка по еженедельно .."
                    Case Else
                        .CxProgressBar.Text = "Sorting by downloads .."
                End Select

                .CxProgressBar.Refresh()

                ' The Contains check keeps the first load from clearing a table that does not
                ' exist yet.
                If table_apps.Tables.Contains(tablename) = True Then
                    table_apps.Tables(tablename).Clear()
                End If
                ' A failed load hides and resets the bar before the list is cleared, so the old
                ' list stays visible.
                If fill_apps(tablename, "Downloads") = False Then
                    .CxProgressBar.Visible = False
                    .CxProgressBar.FillValue = 0
                    Exit Sub
                End If
                Dim currentrating As Integer
                Dim ratingamount As Integer

                ' The cursor restarts at 0, so titlearray again maps slot i to row i-1.
                p_apps = 0
                .TouchListBoxMain.Items.Clear()

                For i As Integer = 1 To nooftitles
                    If table_apps.Tables(tablename).Rows.Count > p_apps Then


                        Dim t1 As New TouchListBox.TouchListItem()

                        ' titlearray is overwritten here, so it always describes the most recent
                        ' sort.
                        titlearray(i) = p_apps

                        t1.Text = table_apps.Tables(tablename).Rows(p_apps).Item("Title") + " " + table_apps.Tables(tablename).Rows(p_apps).Item("Version")
                        t1.SubText = table_apps.Tables(tablename).Rows(p_apps).Item("Downloads").ToString + " Downloads"

                        t1.ShowCategoryIcon = True
                        t1.ResourceAssembly = .GetType.Assembly()

                        t1.ShowItemIcon = True
                        Dim dish As Bitmap = loadimagetolistbox(urlhead + table_apps.Tables(tablename).Rows(p_apps).Item("Pic"))
                        Dim b As Byte() = bitmpatoarray(dish)

                        t1.ItemIconAlpha = AlphaImageClass.GetAlphaImageFromBytes(b)
                        currentrating = CInt(table_apps.Tables(tablename).Rows(p_apps).Item("Rating"))
                        ratingamount = CInt(table_apps.Tables(tablename).Rows(p_apps).Item("Ratingamnt"))

                        ' The same star rule applies: Ratingamnt / Rating is rounded half to even,
                        ' so 18 / 4 = 4.5 gives four stars. A Rating of 0 or less gives zero
                        ' stars.
                        If currentrating > 0 Then
                            ratingamount = ratingamount / currentrating
                        Else
                            ratingamount = 0
                        End If

                        If ratingamount = 0 Then
                            t1.CategoryIcon = appname & ".resources.zerostars"
                        End If

                        If ratingamount = 1 Then
                            t1.CategoryIcon = appname & ".resources.onestar"
                        End If

                        If ratingamount = 2 Then
                            t1.CategoryIcon = appname & ".resources.twostars"
                        End If

                        If ratingamount = 3 Then
                            t1.CategoryIcon = appname & ".resources.threestars"
                        End If

                        If ratingamount = 4 Then
                            t1.CategoryIcon = appname & ".resources.fourstars"
                        End If

                        If ratingamount = 5 Then
                            t1.CategoryIcon = appname & ".resources.fivestars"
                        End If

                        p_apps = p_apps + 1

                        .TouchListBoxMain.Items.Add(t1)


                        ' The 300 ms pause happens only when downloadspeed is "std".
                        If downloadspeed = "std" Then
                            Thread.Sleep(300)
                        Else

                        End If

                    End If
                    ' With nooftitles = 10, i = 10 gives 95. The bar advances even for skipped
                    ' slots.
                    .CxProgressBar.FillValue = 20 + ((75 / nooftitles) * i)
                    .CxProgressBar.Refresh()
                Next
                ' The bar is hidden before UpdateList redraws the list, which here uses no slide
                ' direction.
                .CxProgressBar.Visible = False
                .TouchListBoxMain.UpdateList()
            End If
        End With
    End Sub

End Module
