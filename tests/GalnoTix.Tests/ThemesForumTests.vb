Imports System.ComponentModel
Imports System.Drawing.Imaging

''' <summary>
''' Themes (list, orders, pages, preview, author link, install), the forum (topics, orders,
''' pages, reading, new topic, reply) and the feedback comment from About.
''' </summary>
Public Class ThemesForumTests
    Public Sub New()
        Harness.Start()
    End Sub

    Private Shared Function NewTag() As String
        ' Eight hex characters from a new GUID make each test's names unique. Tests that share the
        ' database can then find their own rows by text.
        Return Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    Private Shared Function Png(ByVal width As Integer, ByVal height As Integer) As Byte()
        Using picture As New Bitmap(width, height), stream As New MemoryStream()
            ' A blank bitmap of the given size is encoded as PNG bytes. Distinct sizes (2×2
            ' thumbs, 3×5 full image) show which picture was loaded.
            picture.Save(stream, ImageFormat.Png)
            Return stream.ToArray()
        End Using
    End Function

    ''' <summary>Logs a new user in and taps main menu item index (1 Themes, 2 Forum).</summary>
    Private Shared Function Open(ByVal index As Integer) As String
        ' The returned name lets callers check who is recorded as the author of a saved topic or
        ' post.
        Dim name As String = "fo" & NewTag()
        NewUser(name)
        Assert.Empty(LogIn(name))
        Assert.Empty(Run(Sub() Pick(UI.TouchListBoxMain, index)))
        Return name
    End Function

    Private Shared Function Texts() As List(Of String)
        ' Texts takes a snapshot of the row captions, so IndexOf on it finds a row's position by
        ' its text.
        Return UI.TouchListBoxMain.Items.Select(Function(item) item.Text).ToList()
    End Function

    Private Shared Sub AddTheme(ByVal description As String, Optional ByVal downloads As Integer = 0, Optional ByVal image As String = "", Optional ByVal tsk As String = "", Optional ByVal author As String = "", Optional ByVal link As String = "")
        ' Each theme gets its own thumbnail at a path built from its description. The list test
        ' checks that this path was requested.
        WebFiles("thumbs/" & description & ".png") = Png(2, 2)
        Sql("INSERT INTO Wallpapers (Description, Downloads, ImageThumb, Image, TSKFile, Author, Weblink) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)",
            description, downloads, "thumbs/" & description & ".png", image, tsk, author, link)
    End Sub

    Private Shared Function AddTopic(ByVal topic As String, Optional ByVal posts As Integer = 0, Optional ByVal locked As Boolean = False, Optional ByVal lastPost As Date = #1/1/2000#) As Integer
        Sql("INSERT INTO ForumTopics (Topic, Name, Location, Locked, NoofPosts, LastPostDate) VALUES (@p0, 'bob', 'Spain', @p1, @p2, @p3)", topic, locked, posts, lastPost)
        ' MAX(TopicID), read straight after the insert, is taken as the new topic's id.
        Return CInt(Scalar("SELECT MAX(TopicID) FROM ForumTopics"))
    End Function

    <Fact>
    Public Sub ThemesListNewestFirstInThreeOrdersAndPages()
        Dim tag As String = NewTag(), n As Integer
        ' The page size is read on the UI thread. Inserting n + 1 themes puts T1 last on page one
        ' and T0 alone on the next page.
        Run(Sub() n = GalnoTix.vars.noofwallpapers)
        For k As Integer = 0 To n
            ' T0 gets 900000000 downloads so it tops the by-downloads order, while every other
            ' theme Tk has k downloads.
            AddTheme("T" & k & tag, If(k = 0, 900000000, k))
        Next
        ' Other tests add rows to the same table, so the oldest theme overall is looked up rather
        ' than assumed to be one of these.
        Dim earliest As String = CStr(Scalar("SELECT TOP 1 Description FROM Wallpapers ORDER BY PaperID"))
        Open(1)
        Run(Sub()
                Assert.Equal("Wallpapers", UI.Tag)
                Assert.Equal(n, UI.TouchListBoxMain.Items.Count)
                Assert.Equal("T" & n & tag, Texts()(0))
                Assert.Equal(n & " Downloads", UI.TouchListBoxMain.Items(0).SubText)
                Assert.Equal("T1" & tag, Texts()(n - 1))
                ' CxButtonControl3 moves to the next page, where T0 is first. CxButtonControl2
                ' goes back, and a second press on page one stays on page one.
                Click(UI.CxButtonControl3)
                Assert.Equal("T0" & tag, Texts()(0))
                Click(UI.CxButtonControl2)
                Assert.Equal("T" & n & tag, Texts()(0))
                Click(UI.CxButtonControl2)
                Assert.Equal("T" & n & tag, Texts()(0))
                ' Option3 sorts by downloads (T0 first), Option2 oldest first, and Option1 returns
                ' to newest first.
                Click(UI.CxButtonOption3)
                Assert.Equal("T0" & tag, Texts()(0))
                Assert.Equal("900000000 Downloads", UI.TouchListBoxMain.Items(0).SubText)
                Click(UI.CxButtonOption2)
                Assert.Equal(earliest, Texts()(0))
                Click(UI.CxButtonOption1)
                Assert.Equal("T" & n & tag, Texts()(0))
            End Sub)
        ' WebRequests is filled as thumbnails are fetched, so it is locked while being read.
        SyncLock WebRequests
            Assert.Contains("thumbs/T" & n & tag & ".png", WebRequests)
        End SyncLock
    End Sub

    <Fact>
    Public Sub TappingAThemeShowsItsPictureAndAuthor()
        Dim tag As String = NewTag()
        WebFiles("big/" & tag & ".png") = Png(3, 5)
        AddTheme("P" & tag, image:="big/" & tag & ".png", author:="Painter " & tag)
        AddTheme("Q" & tag)
        Open(1)
        Run(Sub()
                Pick(UI.TouchListBoxMain, Texts().IndexOf("P" & tag))
                Assert.Equal("WallpaperDisplay", UI.Tag)
                ' A 3×5 picture proves the full image was loaded, not the 2×2 thumbnail, and
                ' Option1 takes the author's name as its caption.
                Assert.Equal(New Size(3, 5), UI.PictureBoxWallpaper.Image.Size)
                Assert.Equal("Painter " & tag, UI.CxButtonOption1.Text)
                Click(UI.CxButtonControl1)
                Pick(UI.TouchListBoxMain, Texts().IndexOf("Q" & tag))
                ' Q has no image path, so the preview is expected to fall back to the errorimage
                ' resource.
                Assert.Equal(GalnoTix.My.Resources.images.errorimage.Size, UI.PictureBoxWallpaper.Image.Size)
            End Sub)
    End Sub

    <Fact>
    Public Sub AuthorButtonOpensThePreviewedThemesLink()
        Dim tag As String = NewTag()
        AddTheme("A" & tag, link:="http://a.example/" & tag)
        ' Two themes with different links: after previewing A, the author button must open only
        ' A's link.
        AddTheme("B" & tag, link:="http://b.example/" & tag)
        Open(1)
        Run(Sub()
                Pick(UI.TouchListBoxMain, Texts().IndexOf("A" & tag))
                Click(UI.CxButtonOption1)
            End Sub)
        Dim log As String = Path.Combine(Root, "windows", "iexplore.log")
        ' The link may reach iexplore.log only after the click returns. The loop checks up to 100
        ' times, 100 ms apart, about ten seconds in all, before asserting.
        For tries As Integer = 1 To 100
            If File.Exists(log) AndAlso File.ReadAllText(log).Contains(tag) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Contains("http://a.example/" & tag, File.ReadAllText(log))
        Assert.DoesNotContain("http://b.example/" & tag, File.ReadAllText(log))
    End Sub

    <Fact>
    Public Sub InstallSavesTheThemeCountsItAndHandsItToTheShell()
        Dim tag As String = NewTag()
        Dim body As Byte() = {1, 2, 3}
        WebFiles("themes/" & tag & ".tsk") = body
        AddTheme("I" & tag, downloads:=4, tsk:="themes/" & tag & ".tsk")
        Open(1)
        Run(Sub() Pick(UI.TouchListBoxMain, Texts().IndexOf("I" & tag)))
        ' Handing the file to the shell throws, with a Win32Exception at the base. By then the
        ' file is already saved and Downloads has gone from 4 to 5, so both steps come before the
        ' launch.
        Dim failure As Exception = Assert.ThrowsAny(Of Exception)(Sub() Run(Sub() Click(UI.CxButtonControl2)))
        Assert.IsType(Of Win32Exception)(failure.GetBaseException())
        Assert.Equal(body, File.ReadAllBytes(Path.Combine(Root, "windows", tag & ".tsk")))
        Assert.Equal(5, CInt(Scalar("SELECT Downloads FROM Wallpapers WHERE Description=@p0", "I" & tag)))
        ' M's file is not in WebFiles, so its download fails.
        AddTheme("M" & tag, downloads:=4, tsk:="themes/missing" & tag & ".tsk")
        Run(Sub()
                ' M was added after the list loaded. Going back and re-sorting newest first
                ' reloads the list so M can be picked.
                Click(UI.CxButtonControl1)
                Click(UI.CxButtonOption1)
                Pick(UI.TouchListBoxMain, Texts().IndexOf("M" & tag))
            End Sub)
        ' A failed download shows the connection message, leaves Downloads at 4 and writes no
        ' file.
        Assert.Equal({"Error connecting to server, server or your internet connection may be down"}, Run(Sub() Click(UI.CxButtonControl2)))
        Assert.Equal(4, CInt(Scalar("SELECT Downloads FROM Wallpapers WHERE Description=@p0", "M" & tag)))
        Assert.False(File.Exists(Path.Combine(Root, "windows", "missing" & tag & ".tsk")))
    End Sub

    <Fact>
    Public Sub ForumListsTopicsInThreeOrdersAndPages()
        Dim tag As String = NewTag(), n As Integer
        Run(Sub() n = GalnoTix.vars.nooftopics)
        For k As Integer = 0 To n
            ' Posts are 900000000 - k, so F0 has the most. Only F2 is dated 2101, so it has the
            ' latest post of all.
            AddTopic("F" & k & tag, 900000000 - k, lastPost:=If(k = 2, #1/1/2101#, #1/1/2100#))
        Next
        Open(2)
        Run(Sub()
                Assert.Equal("Forum", UI.Tag)
                Assert.Equal(n, UI.TouchListBoxMain.Items.Count)
                Assert.Equal("F" & n & tag, Texts()(0))
                Assert.Equal("(" & (900000000 - n) & " Posts)", UI.TouchListBoxMain.Items(0).SubText)
                ' The pages work as with themes. Option1 sorts by last post date (F2), Option2 by
                ' post count (F0), and Option3 newest first (F_n).
                Click(UI.CxButtonControl3)
                Assert.Equal("F0" & tag, Texts()(0))
                Click(UI.CxButtonControl2)
                Assert.Equal("F" & n & tag, Texts()(0))
                Click(UI.CxButtonControl2)
                Assert.Equal("F" & n & tag, Texts()(0))
                Click(UI.CxButtonOption1)
                Assert.Equal("F2" & tag, Texts()(0))
                Click(UI.CxButtonOption2)
                Assert.Equal("F0" & tag, Texts()(0))
                Click(UI.CxButtonOption3)
                Assert.Equal("F" & n & tag, Texts()(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub TappingATopicShowsItsPostsAndLockedTopicsRefuseReplies()
        Dim tag As String = NewTag()
        Dim shown As Integer = AddTopic("Open " & tag, 2)
        Sql("INSERT INTO ForumPosts (Post, Name, Location, TopicID) VALUES ('first post', 'ann', 'Peru', @p0), ('second post', 'cy', 'Chad', @p0)", shown)
        AddTopic("Shut " & tag, locked:=True)
        Open(2)
        Run(Sub()
                Pick(UI.TouchListBoxMain, Texts().IndexOf("Open " & tag))
                ' The thread text starts with the topic as "name, location" over its text,
                ' followed by each post the same way in order.
                Dim thread As String = Forms.ViewPosts.TextBox1.Text
                Assert.True(Forms.ViewPosts.Visible)
                Assert.Contains("bob, Spain" & vbCrLf & "Open " & tag, thread)
                Assert.Matches("(?s)ann, Peru\r\nfirst post.*cy, Chad\r\nsecond post", thread)
                ' CxButtonControl2 is the reply button. It is enabled on an open topic, and on a
                ' locked one it reads "Locked" and is disabled.
                Assert.True(Forms.ViewPosts.CxButtonControl2.Enabled)
                Click(Forms.ViewPosts.CxButtonControl1)
                Pick(UI.TouchListBoxMain, Texts().IndexOf("Shut " & tag))
                Assert.Equal("Locked", Forms.ViewPosts.CxButtonControl2.Text)
                Assert.False(Forms.ViewPosts.CxButtonControl2.Enabled)
                Click(Forms.ViewPosts.CxButtonControl1)
            End Sub)
    End Sub

    <Fact>
    Public Sub NewTopicIsSavedAndListedOnlyWhenLongEnough()
        Dim tag As String = NewTag()
        Dim name As String = Open(2)
        Run(Sub()
                Click(UI.CxButtonControl4)
                Assert.True(Forms.InputPosts.Visible)
                ' "Short" plus five characters is exactly 10, and the rule needs more than 10.
                Forms.InputPosts.TextBoxInput.Text = "Short" & tag.Substring(0, 5)
            End Sub)
        Assert.Equal({"Enter a topic length > 10 chrs"}, Run(Sub() Click(Forms.InputPosts.CxButtonControl2)))
        ' Two lines are allowed: a third is refused and the text goes back to the two.
        Run(Sub() Forms.InputPosts.TextBoxInput.Text = "Topic " & tag & vbCrLf & "two")
        ' Appending a third line is refused with a message, and the text is cut back to its two
        ' lines.
        Assert.Equal({"Only 2 lines permitted"}, Run(Sub() Forms.InputPosts.TextBoxInput.AppendText(vbCrLf)))
        Assert.Equal({"Topic posted sucessfully"}, Run(Sub() Click(Forms.InputPosts.CxButtonControl2)))
        Assert.Equal(name, CStr(Scalar("SELECT Name FROM ForumTopics WHERE Topic=@p0", "Topic " & tag & vbCrLf & "two")))
        ' The refused short topic was never stored.
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM ForumTopics WHERE Topic=@p0", "Short" & tag.Substring(0, 5))))
        Run(Sub()
                Assert.False(Forms.InputPosts.Visible)
                ' The new topic appears in the refreshed list with no posts.
                Assert.Equal("(0 Posts)", UI.TouchListBoxMain.Items(Texts().IndexOf("Topic " & tag & vbCrLf & "two")).SubText)
            End Sub)
    End Sub

    <Fact>
    Public Sub ReplyIsSavedCountedAndShownOnlyWhenLongEnough()
        Dim tag As String = NewTag()
        Dim topic As Integer = AddTopic("Reply " & tag, 1)
        Sql("INSERT INTO ForumPosts (Post, Name, Location, TopicID) VALUES ('first post', 'ann', 'Peru', @p0)", topic)
        Dim name As String = Open(2)
        Run(Sub()
                Pick(UI.TouchListBoxMain, Texts().IndexOf("Reply " & tag))
                ' A reply is sent with CxButtonControl3, while a new topic is sent with
                ' CxButtonControl2.
                Click(Forms.ViewPosts.CxButtonControl2)
                Assert.True(Forms.InputPosts.Visible)
                ' "too short" has 9 characters, so it fails the more-than-10 rule.
                Forms.InputPosts.TextBoxInput.Text = "too short"
            End Sub)
        Assert.Equal({"Submit a comment > 10 chrs"}, Run(Sub() Click(Forms.InputPosts.CxButtonControl3)))
        Run(Sub() Forms.InputPosts.TextBoxInput.Text = "my answer " & tag)
        ' A good reply gives no message. It is stored under the user's name, NoofPosts goes from 1
        ' to 2, and the open thread shows it after the first post.
        Assert.Empty(Run(Sub() Click(Forms.InputPosts.CxButtonControl3)))
        Assert.Equal(name, CStr(Scalar("SELECT Name FROM ForumPosts WHERE TopicID=@p0 AND Post=@p1", topic, "my answer " & tag)))
        Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM ForumPosts WHERE TopicID=@p0", topic)))
        Assert.Equal(2, CInt(Scalar("SELECT NoofPosts FROM ForumTopics WHERE TopicID=@p0", topic)))
        Run(Sub()
                Assert.False(Forms.InputPosts.Visible)
                Assert.Matches("(?s)first post.*" & name & ", Spain\r\nmy answer " & tag, Forms.ViewPosts.TextBox1.Text)
                Click(Forms.ViewPosts.CxButtonControl1)
            End Sub)
    End Sub

    <Fact>
    Public Sub FeedbackFromAboutIsSavedWithTheUsersEmailOnlyWhenLongEnough()
        Dim name As String = "fo" & NewTag()
        NewUser(name)
        LogIn(name)
        Dim title As String = Nothing
        ' The second delegate handles the message box About shows: it records the title and
        ' presses button1. That press opens the input form in Comment mode.
        Run(Sub() Click(UI.CxButtonControl1), Sub(box)
                                                    title = box.Text
                                                    Press("button1")(box)
                                                End Sub)
        Assert.Equal("GalnoTix 5.2 BETA", title)
        Run(Sub()
                Assert.True(Forms.InputPosts.Visible)
                Assert.Equal("Comment", Forms.InputPosts.Tag)
                ' "ten chars!" is exactly 10 characters, so it is refused.
                Forms.InputPosts.TextBoxInput.Text = "ten chars!"
            End Sub)
        Assert.Equal({"Submit a comment > 10 chrs"}, Run(Sub() Click(Forms.InputPosts.CxButtonControl2)))
        Run(Sub() Forms.InputPosts.TextBoxInput.Text = "Nice app, " & name)
        Assert.Equal({"Your comment has been submitted"}, Run(Sub() Click(Forms.InputPosts.CxButtonControl2)))
        ' The comment is stored with the logged-in user's email, which the assert expects to be
        ' the name at example.com.
        Assert.Equal(name & "@example.com", CStr(Scalar("SELECT Email FROM Comments WHERE Comment=@p0", "Nice app, " & name)))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM Comments WHERE Comment='ten chars!'")))
        Run(Sub() Assert.False(Forms.InputPosts.Visible))
    End Sub
End Class
