' Fills the main touch list with apps when an entry of the category list is picked while the form
' is tagged "Cats". Three fixed entries (Latest Apps, Top Rated, Most Downloads) query MainApps
' straight into a shared "Temp" table of table_apps. Any other non-empty entry is treated as a
' category name and loaded through fill_apps into a table of that same name. Every branch then
' walks the loaded rows with the module-level cursor p_apps, records each row index in titlearray,
' and builds list items with title, download count, a downloaded icon and a star image. It
' finishes by retagging the form, calling UIsetupscreen and relabelling the navigation buttons,
' leaving tablename, p_apps and titlearray set as module state.
Imports System.Data.SqlClient
Imports mirabyte.Mobile.TouchControls
Imports System.Drawing.Imaging


Partial Module UIEngine

''' <summary>
''' Does nothing unless the form is in the "Cats" state and a non-empty entry is stored in
''' vars.listboxcats_selecteditem. Each branch reads the selected row of TouchListBoxCats for its
''' progress text, so SelectedIndex must still point at a valid row on entry; it is reset to -1 only
''' at the very end.
''' </summary>
Public Sub cats_pressed()
    Dim ui As UIForm = UIForm

    If UIForm.Tag = "Cats" Then
        ' The first three branches differ only in their SQL text and repeat the same
        ' load-and-build sequence. A change to one usually has to be copied to the other two and
        ' to the category branch.
        If vars.listboxcats_selecteditem = "Latest Apps" Then
            ui.CxProgressBar.Visible = True
            ui.CxProgressBar.BringToFront()
            ui.CxProgressBar.FillValue = 10
            ' The progress caption is the selected entry's text prefixed with a word chosen by
            ' APIS.ISOLangCode. Any code not listed, including an empty one, falls back to the
            ' English prefix.
            Select Case APIS.ISOLangCode
                Case "es"
                    ui.CxProgressBar.Text = "Carga " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case "fr"
                    ui.CxProgressBar.Text = "Chargement " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case "de"
                    ui.CxProgressBar.Text = "Laden " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case "nl"
                    ui.CxProgressBar.Text = "Laden " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case "it"
                    ui.CxProgressBar.Text = "Caricamento " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case "ru"
                    ui.CxProgressBar.Text = "Загрузка " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case Else
                    ui.CxProgressBar.Text = "Loading " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
            End Select
            ui.CxProgressBar.Refresh()

            ' Fill adds rows to an existing table instead of replacing them. Clearing "Temp" first
            ' keeps rows from an earlier pick out of this list and keeps row indexes starting at
            ' 0.
            If table_apps.Tables.Contains("Temp") Then
                table_apps.Tables("Temp").Clear()
            End If
            Dim Fillcom As String
            ' The licence filter only narrows the result for the exact values "DEMO" and "FREE".
            ' "FREE / DEMO" and any other value, including an empty string, run the same
            ' unfiltered query.
            If profile_license = "FREE / DEMO" Then
                Fillcom = "SELECT TOP (@top) * FROM MainApps WHERE Visible='1' ORDER by subdate DESC"
            ElseIf profile_license = "DEMO" Then
                Fillcom = "SELECT TOP (@top) * FROM MainApps WHERE  Visible='1' AND License='DEMO' ORDER by subdate DESC"
            ElseIf profile_license = "FREE" Then
                Fillcom = "SELECT TOP (@top) * FROM MainApps WHERE  Visible='1' AND License='FREE' ORDER by subdate DESC"
            Else
                Fillcom = "SELECT TOP (@top) * FROM MainApps WHERE Visible='1' ORDER by subdate DESC"
            End If
            ' The adapter opens and closes galnotixcon itself during Fill if the connection is not
            ' already open.
            Dim cmdapps As New SqlDataAdapter(Fillcom, galnotixcon)
            Try
                ' The row limit is passed as a typed parameter for TOP. CInt on vars.picksamnt
                ' throws for non-numeric text, and that throw lands in the same Catch as a server
                ' failure.
                cmdapps.SelectCommand.Parameters.Add("@top", SqlDbType.Int).Value = CInt(vars.picksamnt)
                cmdapps.Fill(table_apps, "Temp")
            Catch ex As Exception
                MSGserver_connectionerror()
                ui.CxProgressBar.Visible = False
                ui.CxProgressBar.FillValue = 0
                Return
            End Try
            ' Fixed progress milestones: 10 before the query, 20 once rows are in, and up to 95
            ' during the item loop.
            ui.CxProgressBar.FillValue = 20
            ui.CxProgressBar.Refresh()

            ' tablename and p_apps are module-level fields, not locals. After this method returns
            ' they still name the table and hold the position one past the last row shown.
            tablename = "Temp"
            p_apps = 0
            ' The list is emptied only after the query has succeeded.
            ui.TouchListBoxMain.Items.Clear()
            Dim Lcount As Integer


            Dim buffer As Bitmap
            Dim imagearray As Byte()
            Dim litem As mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem


            ' The loop runs a fixed vars.nooftitles times whether or not that many rows came back.
            ' Once rows run out, the If skips item creation, but the progress bar still advances
            ' on every pass.
            For Lcount = 1 To vars.nooftitles
                If table_apps.Tables(tablename).Rows.Count > p_apps Then
                    litem = New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                    ' titlearray is 1-based by list slot. Slot Lcount holds the table row index
                    ' shown there; for example, the first page maps slots 1, 2, 3 to rows 0, 1, 2.
                    titlearray(Lcount) = p_apps
                    ' Title and Version are joined with a space. SubText shows the raw Downloads
                    ' value followed by the word "Downloads".
                    litem.Text = table_apps.Tables(tablename).Rows(p_apps).Item("Title") + " " + table_apps.Tables(tablename).Rows(p_apps).Item("Version")
                    litem.SubText = table_apps.Tables(tablename).Rows(p_apps).Item("Downloads").ToString + " Downloads"
                    litem.ShowCategoryIcon = True
                    litem.ResourceAssembly = ui.GetType.Assembly
                    litem.ShowItemIcon = True

                    ' Each icon is fetched one at a time from urlhead plus the row's Pic value. It
                    ' is then converted to bytes and wrapped as an alpha image, so this loop waits
                    ' on the network once per item.
                    buffer = dataaccess.loadimagetolistbox(urlhead + table_apps.Tables(tablename).Rows(p_apps).Item("Pic"))
                    imagearray = APIS.bitmpatoarray(buffer)
                    litem.ItemIconAlpha = AlphaImageClass.GetAlphaImageFromBytes(imagearray)
                    ' The "Rating" column is used as the divisor and "Ratingamnt" as the dividend.
                    ' The average shown is Ratingamnt divided by Rating.
                    Dim Divider As Integer = CInt(table_apps.Tables(tablename).Rows(p_apps).Item("Rating"))
                    Dim Rating As Integer = CInt(table_apps.Tables(tablename).Rows(p_apps).Item("Ratingamnt"))
                    ' A zero or negative divisor yields zero stars instead of a division error.
                    If Divider > 0 Then
                        ' VB's "/" gives a Double, and storing it in an Integer rounds half to
                        ' even. For example, 14/4 = 3.5 becomes 4, 10/4 = 2.5 becomes 2, and 11/3
                        ' ≈ 3.67 becomes 4.
                        Rating = Rating / Divider
                    Else
                        Rating = 0
                    End If

                    ' Only averages 0 to 5 pick a star resource, named from vars.appname in the
                    ' form's own assembly. A value outside that range leaves CategoryIcon unset
                    ' even though ShowCategoryIcon is on.
                    If Rating = 0 Then litem.CategoryIcon = vars.appname + ".resources.zerostars"
                    If Rating = 1 Then litem.CategoryIcon = vars.appname + ".resources.onestar"
                    If Rating = 2 Then litem.CategoryIcon = vars.appname + ".resources.twostars"
                    If Rating = 3 Then litem.CategoryIcon = vars.appname + ".resources.threestars"
                    If Rating = 4 Then litem.CategoryIcon = vars.appname + ".resources.fourstars"
                    If Rating = 5 Then litem.CategoryIcon = vars.appname + ".resources.fivestars"

                    ' The cursor moves only when an item is actually built, so p_apps ends equal
                    ' to the number of items listed.
                    p_apps = p_apps + 1

                    ui.TouchListBoxMain.Items.Add(litem)
                    ' In "std" mode each item is followed by a 300 ms pause on the calling thread.
                    ' The UI does not repaint between items except through the explicit Refresh
                    ' calls.
                    If downloadspeed = "std" Then
                        System.Threading.Thread.Sleep(300)
                    End If

                End If
                ' Progress is 20 plus an equal share of 75 per pass, computed with nooftitles
                ' rather than vars.nooftitles. For example, with 8 titles, pass 3 gives 20 + 9.375
                ' × 3 = 48.125, which CInt rounds to 48. The last pass reaches 95.
                ui.cxprogressBar.FillValue = CInt((20 + (75 / nooftitles) * Lcount))
                ui.cxprogressBar.Refresh()
            Next
            ' The bar is hidden immediately after the loop, so the 95 value is the last one shown.
            ui.dispads = True
            ui.cxprogressBar.Visible = False
            ui.cxprogressBar.Refresh()

            ' The fixed lists tag the form "TopTitles", while categories use "Titles".
            ' UIsetupscreen runs after the tag change, so it sees the new state.
            ui.Tag = "TopTitles"
            UIsetupscreen()
            ui.TouchListBoxMain.UpdateList()
            ' Control button 2 becomes "<", button 3 becomes ">", and button 4 becomes Home with
            ' its image, in the same way in every branch.
            control1_close()
            ui.CxButtonControl2.Text = "<"
            ui.CxButtonControl2.textleft = False
            ui.CxButtonControl3.Text = ">"
            ui.CxButtonControl3.textleft = False
            ui.CxButtonControl4.Text = "Home"
            ui.CxButtonControl4.textleft = True
            ui.CxButtonControl4.appimage = My.Resources.images.home
            ui.CxButtonControl1.Refresh()
            ui.CxButtonControl2.Refresh()
            ui.CxButtonControl3.Refresh()
            ui.CxButtonControl4.Refresh()
            ' Clearing the selection removes the highlight from the category list, and it runs
            ' only after the item text has been read.
            ui.TouchListBoxCats.SelectedIndex = -1

        ElseIf vars.listboxcats_selecteditem = "Top Rated" Then
            ' Same sequence as the Latest Apps branch; only the queries below differ.
            ui.CxProgressBar.Visible = True
            ui.CxProgressBar.BringToFront()
            ui.CxProgressBar.FillValue = 10
            Select Case APIS.ISOLangCode
                Case "es"
                    ui.CxProgressBar.Text = "Carga " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case "fr"
                    ui.CxProgressBar.Text = "Chargement " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case "de"
                    ui.CxProgressBar.Text = "Laden " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case "nl"
                    ui.CxProgressBar.Text = "Laden " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case "it"
                    ui.CxProgressBar.Text = "Caricamento " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case "ru"
                    ui.CxProgressBar.Text = "Загрузка " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case Else
                    ui.CxProgressBar.Text = "Loading " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
            End Select
            ui.CxProgressBar.Refresh()

            If table_apps.Tables.Contains("Temp") Then
                table_apps.Tables("Temp").Clear()
            End If
            Dim Fillcom As String
            ' These queries add a filter on the Rating column, the same column used below as the
            ' star divisor. They sort by actualrating, which this method never reads.
            If profile_license = "FREE / DEMO" Then
                Fillcom = "SELECT TOP (@top) * FROM MainApps  WHERE Visible='1' AND Rating>'2' ORDER by actualrating DESC"
            ElseIf profile_license = "DEMO" Then
                Fillcom = "SELECT TOP (@top) * FROM MainApps  WHERE Visible='1' AND Rating>'2' AND License='DEMO' ORDER by actualrating DESC"
            ElseIf profile_license = "FREE" Then
                Fillcom = "SELECT TOP (@top) * FROM MainApps  WHERE Visible='1' AND Rating>'2' AND License='FREE' ORDER by actualrating DESC"
            Else
                Fillcom = "SELECT TOP (@top) * FROM MainApps  WHERE Visible='1' AND Rating>'2' ORDER by actualrating DESC"
            End If
            Dim cmdapps As New SqlDataAdapter(Fillcom, galnotixcon)
            Try
                cmdapps.SelectCommand.Parameters.Add("@top", SqlDbType.Int).Value = CInt(vars.picksamnt)
                cmdapps.Fill(table_apps, "Temp")
            Catch ex As Exception
                MSGserver_connectionerror()
                ui.CxProgressBar.Visible = False
                ui.CxProgressBar.FillValue = 0
                Return
            End Try
            ui.CxProgressBar.FillValue = 20
            ui.CxProgressBar.Refresh()

            tablename = "Temp"
            p_apps = 0
            ui.TouchListBoxMain.Items.Clear()
            Dim Lcount As Integer


            Dim buffer As Bitmap
            Dim imagearray As Byte()
            Dim litem As mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem


            For Lcount = 1 To vars.nooftitles
                If table_apps.Tables(tablename).Rows.Count > p_apps Then
                    litem = New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                    titlearray(Lcount) = p_apps
                    litem.Text = table_apps.Tables(tablename).Rows(p_apps).Item("Title") + " " + table_apps.Tables(tablename).Rows(p_apps).Item("Version")
                    litem.SubText = table_apps.Tables(tablename).Rows(p_apps).Item("Downloads").ToString + " Downloads"
                    litem.ShowCategoryIcon = True
                    litem.ResourceAssembly = ui.GetType.Assembly
                    litem.ShowItemIcon = True

                    buffer = dataaccess.loadimagetolistbox(urlhead + table_apps.Tables(tablename).Rows(p_apps).Item("Pic"))
                    imagearray = APIS.bitmpatoarray(buffer)
                    litem.ItemIconAlpha = AlphaImageClass.GetAlphaImageFromBytes(imagearray)
                    ' The star image is still computed from Ratingamnt divided by Rating. Its
                    ' order can therefore differ from the actualrating order the query sorted by.
                    Dim Divider As Integer = CInt(table_apps.Tables(tablename).Rows(p_apps).Item("Rating"))
                    Dim Rating As Integer = CInt(table_apps.Tables(tablename).Rows(p_apps).Item("Ratingamnt"))
                    If Divider > 0 Then
                        Rating = Rating / Divider
                    Else
                        Rating = 0
                    End If

                    If Rating = 0 Then litem.CategoryIcon = vars.appname + ".resources.zerostars"
                    If Rating = 1 Then litem.CategoryIcon = vars.appname + ".resources.onestar"
                    If Rating = 2 Then litem.CategoryIcon = vars.appname + ".resources.twostars"
                    If Rating = 3 Then litem.CategoryIcon = vars.appname + ".resources.threestars"
                    If Rating = 4 Then litem.CategoryIcon = vars.appname + ".resources.fourstars"
                    If Rating = 5 Then litem.CategoryIcon = vars.appname + ".resources.fivestars"

                    p_apps = p_apps + 1

                    ui.TouchListBoxMain.Items.Add(litem)
                    If downloadspeed = "std" Then
                        System.Threading.Thread.Sleep(300)
                    End If

                End If
                ui.cxprogressBar.FillValue = CInt((20 + (75 / nooftitles) * Lcount))
                ui.cxprogressBar.Refresh()
            Next
            ui.dispads = True
            ui.cxprogressBar.Visible = False
            ui.cxprogressBar.Refresh()

            ' The list order comes entirely from the SQL ORDER BY, because items are added in row
            ' order.
            ui.Tag = "TopTitles"
            UIsetupscreen()
            ui.TouchListBoxMain.UpdateList()
            control1_close()
            ui.CxButtonControl2.Text = "<"
            ui.CxButtonControl2.textleft = False
            ui.CxButtonControl3.Text = ">"
            ui.CxButtonControl3.textleft = False
            ui.CxButtonControl4.Text = "Home"
            ui.CxButtonControl4.textleft = True
            ui.CxButtonControl4.appimage = My.Resources.images.home
            ui.CxButtonControl1.Refresh()
            ui.CxButtonControl2.Refresh()
            ui.CxButtonControl3.Refresh()
            ui.CxButtonControl4.Refresh()
            ui.TouchListBoxCats.SelectedIndex = -1
        ElseIf vars.listboxcats_selecteditem = "Most Downloads" Then
            ui.CxProgressBar.Visible = True
            ui.CxProgressBar.BringToFront()
            ui.CxProgressBar.FillValue = 10
            Select Case APIS.ISOLangCode
                Case "es"
                    ui.CxProgressBar.Text = "Carga " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case "fr"
                    ui.CxProgressBar.Text = "Chargement " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case "de"
                    ui.CxProgressBar.Text = "Laden " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case "nl"
                    ui.CxProgressBar.Text = "Laden " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case "it"
                    ui.CxProgressBar.Text = "Caricamento " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case "ru"
                    ui.CxProgressBar.Text = "Загрузка " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
                Case Else
                    ui.CxProgressBar.Text = "Loading " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
            End Select
            ui.CxProgressBar.Refresh()

            If table_apps.Tables.Contains("Temp") Then
                table_apps.Tables("Temp").Clear()
            End If
            Dim Fillcom As String
            If profile_license = "FREE / DEMO" Then
                ' The licence choice follows the same rule as the other two fixed lists.
                Fillcom = "SELECT TOP (@top) * FROM MainApps  WHERE Visible='1' ORDER by downloads DESC"
            ElseIf profile_license = "DEMO" Then
                Fillcom = "SELECT TOP (@top) * FROM MainApps  WHERE Visible='1' AND License='DEMO' ORDER by downloads DESC"
            ElseIf profile_license = "FREE" Then
                Fillcom = "SELECT TOP (@top) * FROM MainApps  WHERE Visible='1' AND License='FREE' ORDER by downloads DESC"
            Else
                Fillcom = "SELECT TOP (@top) * FROM MainApps  WHERE Visible='1' ORDER by downloads DESC"
            End If
            Dim cmdapps As New SqlDataAdapter(Fillcom, galnotixcon)
            Try
                cmdapps.SelectCommand.Parameters.Add("@top", SqlDbType.Int).Value = CInt(vars.picksamnt)
                cmdapps.Fill(table_apps, "Temp")
            Catch ex As Exception
                MSGserver_connectionerror()
                ui.CxProgressBar.Visible = False
                ui.CxProgressBar.FillValue = 0
                Return
            End Try
            ui.CxProgressBar.FillValue = 20
            ui.CxProgressBar.Refresh()

            tablename = "Temp"
            p_apps = 0
            ui.TouchListBoxMain.Items.Clear()
            Dim Lcount As Integer


            Dim buffer As Bitmap
            Dim imagearray As Byte()
            Dim litem As mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem


            For Lcount = 1 To vars.nooftitles
                If table_apps.Tables(tablename).Rows.Count > p_apps Then
                    litem = New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                    titlearray(Lcount) = p_apps
                    litem.Text = table_apps.Tables(tablename).Rows(p_apps).Item("Title") + " " + table_apps.Tables(tablename).Rows(p_apps).Item("Version")
                    litem.SubText = table_apps.Tables(tablename).Rows(p_apps).Item("Downloads").ToString + " Downloads"
                    litem.ShowCategoryIcon = True
                    litem.ResourceAssembly = ui.GetType.Assembly
                    litem.ShowItemIcon = True

                    buffer = dataaccess.loadimagetolistbox(urlhead + table_apps.Tables(tablename).Rows(p_apps).Item("Pic"))
                    imagearray = APIS.bitmpatoarray(buffer)
                    litem.ItemIconAlpha = AlphaImageClass.GetAlphaImageFromBytes(imagearray)
                    Dim Divider As Integer = CInt(table_apps.Tables(tablename).Rows(p_apps).Item("Rating"))
                    Dim Rating As Integer = CInt(table_apps.Tables(tablename).Rows(p_apps).Item("Ratingamnt"))
                    If Divider > 0 Then
                        Rating = Rating / Divider
                    Else
                        Rating = 0
                    End If

                    If Rating = 0 Then litem.CategoryIcon = vars.appname + ".resources.zerostars"
                    If Rating = 1 Then litem.CategoryIcon = vars.appname + ".resources.onestar"
                    If Rating = 2 Then litem.CategoryIcon = vars.appname + ".resources.twostars"
                    If Rating = 3 Then litem.CategoryIcon = vars.appname + ".resources.threestars"
                    If Rating = 4 Then litem.CategoryIcon = vars.appname + ".resources.fourstars"
                    If Rating = 5 Then litem.CategoryIcon = vars.appname + ".resources.fivestars"

                    p_apps = p_apps + 1

                    ui.TouchListBoxMain.Items.Add(litem)
                    If downloadspeed = "std" Then
                        System.Threading.Thread.Sleep(300)
                    End If

                End If
                ui.cxprogressBar.FillValue = CInt((20 + (75 / nooftitles) * Lcount))
                ui.cxprogressBar.Refresh()
            Next
            ui.dispads = True
            ui.cxprogressBar.Visible = False
            ui.cxprogressBar.Refresh()

            ui.Tag = "TopTitles"
            UIsetupscreen()
            ui.TouchListBoxMain.UpdateList()
            control1_close()
            ui.CxButtonControl2.Text = "<"
            ui.CxButtonControl2.textleft = False
            ui.CxButtonControl3.Text = ">"
            ui.CxButtonControl3.textleft = False
            ui.CxButtonControl4.Text = "Home"
            ui.CxButtonControl4.textleft = True
            ui.CxButtonControl4.appimage = My.Resources.images.home
            ui.CxButtonControl1.Refresh()
            ui.CxButtonControl2.Refresh()
            ui.CxButtonControl3.Refresh()
            ui.CxButtonControl4.Refresh()
            ui.TouchListBoxCats.SelectedIndex = -1

        ElseIf vars.listboxcats_selecteditem <> "" Then
            ' Any other non-empty entry is treated as a category and loaded into a table named
            ' after it. An empty entry falls through every branch and changes nothing.
            ui.CxProgressBar.Visible = True
            ui.CxProgressBar.BringToFront()
            ui.CxProgressBar.FillValue = 10

            ' This caption is always English; unlike the fixed lists, it does not look at
            ' ISOLangCode.
            ui.CxProgressBar.Text = "Loading " + UIForm.TouchListBoxCats.Items(UIForm.TouchListBoxCats.SelectedIndex).Text
            ' The category text itself becomes the DataTable name, so each category keeps its own
            ' table in table_apps across picks.
            tablename = vars.listboxcats_selecteditem
            ' The category's own table is cleared rather than "Temp", so the indexes fill_apps
            ' produces start at 0 again.
            If table_apps.Tables.Contains(tablename) Then
                table_apps.Tables(tablename).Clear()
            End If

            Dim check As Boolean
            ' fill_apps loads the rows for this table name with the "Latest" argument. No licence
            ' filter or row limit is applied in this method.
            check = fill_apps(tablename, "Latest")

            ' On a False result the bar is hidden and the method returns before the list is
            ' touched. Any error message is left to fill_apps.
            If check = False Then
                ui.CxProgressBar.Visible = False
                ui.CxProgressBar.FillValue = 0
                Return
            End If


            ui.CxProgressBar.FillValue = 20
            ui.CxProgressBar.Refresh()

            ' From here the loop is the same as in the fixed-list branches, but reads from the
            ' category's table.
            p_apps = 0
            ui.TouchListBoxMain.Items.Clear()
            Dim Lcount As Integer


            Dim buffer As Bitmap
            Dim imagearray As Byte()
            Dim litem As mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem


            For Lcount = 1 To vars.nooftitles
                ' The row count is read again on every pass, which keeps the check correct even if
                ' the table holds fewer rows than vars.nooftitles.
                If table_apps.Tables(tablename).Rows.Count > p_apps Then
                    litem = New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                    titlearray(Lcount) = p_apps
                    litem.Text = table_apps.Tables(tablename).Rows(p_apps).Item("Title") + " " + table_apps.Tables(tablename).Rows(p_apps).Item("Version")
                    litem.SubText = table_apps.Tables(tablename).Rows(p_apps).Item("Downloads").ToString + " Downloads"
                    litem.ShowCategoryIcon = True
                    litem.ResourceAssembly = ui.GetType.Assembly
                    litem.ShowItemIcon = True

                    buffer = dataaccess.loadimagetolistbox(urlhead + table_apps.Tables(tablename).Rows(p_apps).Item("Pic"))
                    imagearray = APIS.bitmpatoarray(buffer)
                    litem.ItemIconAlpha = AlphaImageClass.GetAlphaImageFromBytes(imagearray)
                    Dim Divider As Integer = CInt(table_apps.Tables(tablename).Rows(p_apps).Item("Rating"))
                    Dim Rating As Integer = CInt(table_apps.Tables(tablename).Rows(p_apps).Item("Ratingamnt"))
                    If Divider > 0 Then
                        Rating = Rating / Divider
                    Else
                        Rating = 0
                    End If

                    If Rating = 0 Then litem.CategoryIcon = vars.appname + ".resources.zerostars"
                    If Rating = 1 Then litem.CategoryIcon = vars.appname + ".resources.onestar"
                    If Rating = 2 Then litem.CategoryIcon = vars.appname + ".resources.twostars"
                    If Rating = 3 Then litem.CategoryIcon = vars.appname + ".resources.threestars"
                    If Rating = 4 Then litem.CategoryIcon = vars.appname + ".resources.fourstars"
                    If Rating = 5 Then litem.CategoryIcon = vars.appname + ".resources.fivestars"

                    p_apps = p_apps + 1

                    ui.TouchListBoxMain.Items.Add(litem)
                    If downloadspeed = "std" Then
                        System.Threading.Thread.Sleep(300)
                    End If

                End If
                ui.cxprogressBar.FillValue = CInt((20 + (75 / nooftitles) * Lcount))
                ui.cxprogressBar.Refresh()
            Next
            ui.dispads = True
            ui.cxprogressBar.Visible = False
            ui.cxprogressBar.Refresh()
            ' "Titles" marks a category list, distinct from the "TopTitles" state used by the
            ' fixed lists.
            ui.Tag = "Titles"
            UIsetupscreen()
            ui.TouchListBoxMain.UpdateList()
            ' Only the category view sets up the four option buttons, called after UIsetupscreen
            ' so their setup is not overwritten by it.
            option1_latestapps()
            option2_earliestapps()
            option3_rated()
            option4_downloads()
            control1_close()
            ui.CxButtonControl2.Text = "<"
            ui.CxButtonControl2.textleft = False
            ui.CxButtonControl3.Text = ">"
            ui.CxButtonControl3.textleft = False
            ui.CxButtonControl4.Text = "Home"
            ui.CxButtonControl4.textleft = True
            ui.CxButtonControl4.appimage = My.Resources.images.home
            ' The option buttons are refreshed along with the control buttons because this branch
            ' changed both sets.
            ui.CxButtonOption1.Refresh()
            ui.CxButtonOption2.Refresh()
            ui.CxButtonOption3.Refresh()
            ui.CxButtonOption4.Refresh()
            ui.CxButtonControl1.Refresh()
            ui.CxButtonControl2.Refresh()
            ui.CxButtonControl3.Refresh()
            ui.CxButtonControl4.Refresh()

            ' As in the other branches, the category selection is cleared last, after every read
            ' of the selected item's text.
            ui.TouchListBoxCats.SelectedIndex = -1
        End If
    End If
End Sub

End Module
