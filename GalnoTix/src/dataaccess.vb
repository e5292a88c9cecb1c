Imports System.Data.SqlClient
Imports System.IO
Imports System.Net

''' <summary>
''' The connection to the catalogue server, the tables the screens list from, and the signed-in
''' user. Like vars, one copy for the whole application.
''' </summary>
Module dataaccess
    ''' <summary>
    ''' Opened once at start from the ConnectionString setting; every command uses it.
    ''' </summary>
    Public galnotixcon As New SqlConnection
    ''' <summary>
    ''' Base URL of the web server; relative Pic, ImageThumb, Image, TSKFile, AdPicHead and Cablink
    ''' values are appended to it as they are.
    ''' </summary>
    Public urlhead As String = ""
    ''' <summary>
    ''' Apps: "Temp" for the three fixed lists, "searchresults", and one table per category.
    ''' tablename is the one listed now, p_apps its next row to list.
    ''' </summary>
    Public table_apps As New DataSet
    Public tablename As String = ""
    Public p_apps As Integer
    Public table_topics As New DataSet
    Public p_topics As Integer
    Public wallpaper_table As New DataSet
    Public table_appcomments As New DataSet
    ''' <summary>
    ''' The "Ads" rows, their count, and the ticks of TimerAds between two ads.
    ''' </summary>
    Public table_ads As New DataSet
    Public totalads As Integer
    Public adtime As Integer = 4
    Public profile_license As String = "FREE / DEMO"
    Public profile_MaxScreen As Boolean = False
    Public profile_ShowADS As Boolean = True
    ''' <summary>
    ''' The signed-in user; userpword holds the e-mail, which serves as the password.
    ''' </summary>
    Public username As String = ""
    Public userlocation As String = ""
    Public adminlevel As Integer
    Public userpword As String = ""
    Public accountID As Integer
    Public cxdollars As Integer
    ''' <summary>
    ''' The storage card's folder as Directory.GetDirectories("\") names it, or "".
    ''' </summary>
    Public storagecard As String = ""

    ''' <summary>
    ''' Fills table_apps.Tables(name) with the visible apps of category name, under the licence
    ''' filter, in the order "Latest", "Earliest", "Top Rated" or "Downloads". On failure it
    ''' shows the connection error itself and returns False.
    ''' </summary>
    Public Function fill_apps(ByVal name As String, ByVal order As String) As Boolean
        Dim sql As String = "SELECT * FROM MainApps WHERE Category=@Category AND Visible='1'"
        If profile_license = "DEMO" Or profile_license = "FREE" Then sql &= " AND License=@License"
        Select Case order
            Case "Earliest" : sql &= " ORDER BY subdate ASC"
            Case "Top Rated" : sql &= " ORDER BY actualrating DESC"
            Case "Downloads" : sql &= " ORDER BY downloads DESC"
            Case Else : sql &= " ORDER BY subdate DESC"
        End Select
        Dim adapter As New SqlDataAdapter(sql, galnotixcon)
        adapter.SelectCommand.Parameters.AddWithValue("@Category", name)
        adapter.SelectCommand.Parameters.AddWithValue("@License", profile_license)
        Return filltable(adapter, table_apps, name, True)
    End Function

    ''' <summary>
    ''' Lists the three fixed lists, then each category of the visible apps; cats_pressed reads
    ''' the item's SubText.
    ''' </summary>
    Public Sub fill_cats()
        Dim names As New List(Of String)(New String() {"Latest Apps", "Top Rated", "Most Downloads"})
        Try
            Dim reader As SqlDataReader = New SqlCommand("SELECT DISTINCT Category FROM MainApps WHERE Visible='1' ORDER BY Category", galnotixcon).ExecuteReader()
            Do While reader.Read()
                names.Add(reader.Item("Category"))
            Loop
            reader.Close()
        Catch ex As Exception
            MSGserver_connectionerror()
        End Try
        UIForm.TouchListBoxCats.Items.Clear()
        For Each name As String In names
            Dim item As New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
            item.Text = name
            item.SubText = name
            UIForm.TouchListBoxCats.Items.Add(item)
        Next
        UIForm.TouchListBoxCats.UpdateList()
    End Sub

    ''' <summary>
    ''' Replaces the "Topics" rows: "LatestPosts" by last post, "Popular" by number of posts,
    ''' "TopicOrder" by priority, then newest topic. Shows the connection error itself.
    ''' </summary>
    Public Function fill_topics(ByVal order As String) As Boolean
        Dim sql As String = "SELECT * FROM ForumTopics ORDER BY "
        Select Case order
            Case "LatestPosts" : sql &= "LastPostDate DESC"
            Case "Popular" : sql &= "NoofPosts DESC"
            Case Else : sql &= "Prioty DESC, TopicID DESC"
        End Select
        Return filltable(New SqlDataAdapter(sql, galnotixcon), table_topics, "Topics", True)
    End Function

    ''' <summary>
    ''' Fills "wallpapers", newest first; the caller shows any error.
    ''' </summary>
    Public Function fill_wallpapers() As Boolean
        Return filltable(New SqlDataAdapter("SELECT * FROM Wallpapers ORDER BY PaperID DESC", galnotixcon), wallpaper_table, "wallpapers", False)
    End Function

    ''' <summary>
    ''' Replaces the "AppComments" rows with those of one app, oldest first; the caller shows any
    ''' error.
    ''' </summary>
    Public Function fill_appcomments(ByVal title As String, ByVal author As String) As Boolean
        Dim adapter As New SqlDataAdapter("SELECT * FROM AppComments WHERE Appname=@Appname AND Author=@Author ORDER BY Subdate", galnotixcon)
        adapter.SelectCommand.Parameters.AddWithValue("@Appname", title)
        adapter.SelectCommand.Parameters.AddWithValue("@Author", author)
        Return filltable(adapter, table_appcomments, "AppComments", False)
    End Function

    ''' <summary>
    ''' Replaces the rows of data's table name with what adapter reads; on failure shows the
    ''' connection error if showerror, and returns False.
    ''' </summary>
    Private Function filltable(ByVal adapter As SqlDataAdapter, ByVal data As DataSet, ByVal name As String, ByVal showerror As Boolean) As Boolean
        Try
            If data.Tables.Contains(name) Then data.Tables(name).Clear()
            adapter.Fill(data, name)
        Catch ex As Exception
            If showerror Then MSGserver_connectionerror()
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' The number of posts the topic has with the one about to be added; 0 on error.
    ''' </summary>
    Public Function GetNoOfPostsFromTopic(ByVal topicID As Integer) As Integer
        Dim cmd As New SqlCommand("SELECT COUNT(*) FROM ForumPosts WHERE TopicID=@TopicID", galnotixcon)
        cmd.Parameters.AddWithValue("@TopicID", topicID)
        Try
            Return CInt(cmd.ExecuteScalar()) + 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The count that sql, one int column of the row whose key is @ID, reads on the server now,
    ''' or cached when the server does not answer: a count is raised from this, not from the row
    ''' cached when the list was loaded, so that what others added since is kept.
    ''' </summary>
    Public Function currentcount(ByVal sql As String, ByVal id As Object, ByVal cached As Integer) As Integer
        Dim cmd As New SqlCommand(sql, galnotixcon)
        cmd.Parameters.AddWithValue("@ID", id)
        Try
            Return CInt(cmd.ExecuteScalar())
        Catch ex As Exception
            Return cached
        End Try
    End Function

    ''' <summary>
    ''' The server's date and time, so that posts sort the same for every user.
    ''' </summary>
    Public Function getservertime() As DateTime
        Dim cmd As New SqlCommand("SELECT GETDATE()", galnotixcon)
        Try
            Return CDate(cmd.ExecuteScalar())
        Catch ex As Exception
            Return Now
        End Try
    End Function

    ''' <summary>
    ''' Credits amount CX$ to the signed-in user, both earned and balance.
    ''' </summary>
    Public Sub pluscxdollars(ByVal amount As Integer)
        Dim cmd As New SqlCommand("UPDATE Users SET CXDollars=CXDollars+@Amount, CXBalance=CXBalance+@Amount WHERE UserID=@UserID", galnotixcon)
        cmd.Parameters.AddWithValue("@Amount", amount)
        cmd.Parameters.AddWithValue("@UserID", accountID)
        Try
            cmd.ExecuteNonQuery()
            cxdollars += amount
            cxbalance += amount
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The picture at url, or the errorimage resource when it cannot be had.
    ''' </summary>
    Public Function loadimage(ByVal url As String) As Bitmap
        Return fetchimage(url, My.Resources.images.errorimage)
    End Function

    ''' <summary>
    ''' A list icon from url, or the noicon resource when it cannot be had.
    ''' </summary>
    Public Function loadimagetolistbox(ByVal url As String) As Bitmap
        Return fetchimage(url, My.Resources.images.noicon)
    End Function

    Private Function fetchimage(ByVal url As String, ByVal fallback As Bitmap) As Bitmap
        Try
            Using response As WebResponse = WebRequest.Create(url).GetResponse(), stream As Stream = response.GetResponseStream(), picture As Image = Image.FromStream(stream)
                Return New Bitmap(picture)
            End Using
        Catch ex As Exception
            Return fallback
        End Try
    End Function

    ''' <summary>
    ''' Sets storagecard to the first root folder whose name contains "Storage Card", or "": "\"
    ''' and the folder's name, as the handheld names it (Mono joins listed paths with /).
    ''' </summary>
    Public Sub getstoragecard()
        storagecard = ""
        For Each folder As String In Directory.GetDirectories("\")
            If folder.ToLower.Contains("storage card") Then
                storagecard = "\" & Path.GetFileName(folder)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Closes the connection before the program ends.
    ''' </summary>
    Public Sub close_galnotix()
        galnotixcon.Close()
    End Sub
End Module
