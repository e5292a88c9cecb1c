Imports System.Drawing.Imaging
Imports TouchList = mirabyte.Mobile.TouchControls.TouchListBox

''' <summary>
''' Browse Software: the category list, a category's apps in four orders and pages, the three top
''' lists, search, and an app's detail screen with its jobs (description, rating, comments, look
''' up, report, download), and the ads shown on the list screens.
''' </summary>
Public Class BrowseTests
    ''' <summary>
    ''' All browse tests share this user. OpenCats creates it when it is missing, with CX$2500
    ''' earned, and reuses it after that.
    ''' </summary>
    Private Const User As String = "browser"

    Public Sub New()
        Harness.Start()
    End Sub

    ''' <summary>
    ''' Logs in as the browse user unless signed in, goes back to the main menu, sets the licence
    ''' filter, the page length and the ads on the Settings screen, and taps Browse Software. Ads are
    ''' off unless asked for: the ads are read once at start, and with none the ad timer fails.
    ''' </summary>
    Private Sub OpenCats(Optional ByVal license As String = "FREE / DEMO", Optional ByVal titles As String = "10", Optional ByVal ads As String = "OFF", Optional ByVal picks As String = "Top 10")
        ' The three shared forms are hidden first, so one left open by an earlier test does not
        ' cover the list screens.
        Dim shown As Boolean
        Run(Sub()
                shown = UI.Visible
                Forms.ViewPosts.Hide()
                Forms.InputPosts.Hide()
                Forms.ReportApp.Hide()
                ' At most four backward steps reach the main menu from the screens these tests
                ' visit. The loop stops early when Tag reads MainMenu or the form is not shown.
                For i As Integer = 1 To 4
                    If Not shown OrElse UI.Tag = "MainMenu" Then Exit For
                    ' On the detail screen with Close on CxButtonControl1, CxButtonControl2 (Home)
                    ' returns at once, and on Titles and TopTitles CxButtonControl4 is Home. On
                    ' other screens CxButtonControl1 steps back, which also un-zooms a screenshot
                    ' whose button reads Minimize.
                    If UI.Tag = "TitleDisplay" AndAlso UI.CxButtonControl1.Text = "Close" Then
                        Click(UI.CxButtonControl2)
                    ElseIf UI.Tag = "Titles" OrElse UI.Tag = "TopTitles" Then
                        Click(UI.CxButtonControl4)
                    Else
                        Click(UI.CxButtonControl1)
                    End If
                Next
            End Sub)
        ' A hidden form or another user's session means a fresh login. CX$2500 earned is more than
        ' the CX$2000 needed to switch ads off.
        If Not shown OrElse GalnoTix.dataaccess.username <> User Then
            If CInt(Scalar("SELECT COUNT(*) FROM Users WHERE Username=@p0", User)) = 0 Then NewUser(User, earned:=2500)
            LogIn(User)
        End If
        ' All four settings are set on every call, because earlier tests may leave other values:
        ' entry 0 is the licence, 5 titles per page, 3 ads and 4 the top-list length.
        Setting(0, license)
        Setting(5, titles)
        Setting(3, ads)
        Setting(4, picks)
        ' Browse Software is entry 0 of the main menu and leads to the Cats screen.
        Run(Sub()
                Assert.Equal("MainMenu", UI.Tag)
                Pick(UI.TouchListBoxMain, 0)
                Assert.Equal("Cats", UI.Tag)
            End Sub)
    End Sub

    ''' <summary>On the Settings screen, taps entry index until its value reads value, then goes back.</summary>
    Private Sub Setting(ByVal index As Integer, ByVal value As String)
        Run(Sub()
                Click(UI.CxButtonOption2)
                ' The longest list has five values, so reaching any value takes at most four taps
                ' and six is a safe bound. The Assert catches a value that is not in the entry's
                ' list.
                For i As Integer = 1 To 6
                    If UI.TouchListBoxMain.Items(index).SubText = value Then Exit For
                    Pick(UI.TouchListBoxMain, index)
                Next
                Assert.Equal(value, UI.TouchListBoxMain.Items(index).SubText)
                Click(UI.CxButtonControl1)
            End Sub)
    End Sub

    ''' <summary>Scrolls the category list down to the entry with this text, as far as it goes, and taps it.</summary>
    Private Sub TapCat(ByVal name As String)
        Run(Sub()
                Dim list As TouchList = UI.TouchListBoxCats
                ' The list is scrolled by one wheel notch of -120 per item, and the tap lands
                ' mid-item in the scrolled view, with scrolled clamped to the scroll range.
                ' Example: item height 40, 10 items, client height 200, index 7 gives scrolled =
                ' Min(280, Max(0, 400 - 200)) = 200 and a tap at Y = 280 - 200 + 20 = 100.
                Dim index As Integer = list.Items.FindIndex(Function(item) item.Text = name)
                Assert.True(index >= 0, name)
                Dim height As Integer = list.ItemHeight
                Dim scrolled As Integer = Math.Min(index * height, Math.Max(0, list.Items.Count * height - list.ClientSize.Height))
                list.UpdateList()
                ' Control's protected mouse handlers are called through reflection, so the list
                ' reacts as it would to a real wheel turn and tap.
                Dim hand As Reflection.MethodInfo() = {"OnMouseWheel", "OnMouseDown", "OnMouseUp"}.Select(Function(m) GetType(Control).GetMethod(m, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)).ToArray()
                If index > 0 Then hand(0).Invoke(list, {New MouseEventArgs(MouseButtons.None, 0, 0, 0, -120 * index)})
                Dim tap As New MouseEventArgs(MouseButtons.Left, 1, 10, index * height - scrolled + height \ 2, 0)
                hand(1).Invoke(list, {tap})
                hand(2).Invoke(list, {tap})
            End Sub)
    End Sub

    ''' <summary>Opens the category and taps its first app.</summary>
    Private Sub OpenApp(ByVal category As String)
        ' OpenCats runs with the defaults: both licences, pages of ten and ads off.
        OpenCats()
        TapCat(category)
        Run(Sub()
                ' The first app comes from the default order, and the detail screen's Tag is
                ' TitleDisplay.
                Pick(UI.TouchListBoxMain, 0)
                Assert.Equal("TitleDisplay", UI.Tag)
            End Sub)
    End Sub

    ''' <summary>Taps Search on the category screen and answers the search box with text; returns the messages.</summary>
    Private Function Search(ByVal text As String) As List(Of String)
        ' CxButtonControl2 on the Cats screen is Search. The searchcab box gets the text and OK,
        ' any other box is closed, and the messages shown are returned.
        Return Run(Sub() Click(UI.CxButtonControl2),
                   Sub(box)
                       If TypeOf box Is GalnoTix.searchcab Then
                           CType(box, GalnoTix.searchcab).TextBox1.Text = text
                           CType(box, GalnoTix.searchcab).ButtonOK.PerformClick()
                       Else
                           box.Close()
                       End If
                   End Sub)
    End Function

    ''' <summary>Waits for the browser stand-in to log url.</summary>
    Private Shared Sub Browsed(ByVal url As String)
        ' iexplore.log under Root\windows is polled every 100 ms, up to 100 times (about ten
        ' seconds), before the test fails.
        Dim log As String = Path.Combine(Root, "windows", "iexplore.log")
        For tries As Integer = 1 To 100
            If File.Exists(log) AndAlso File.ReadAllLines(log).Contains(url) Then Return
            Threading.Thread.Sleep(100)
        Next
        Assert.Fail("iexplore.exe was not asked for " & url)
    End Sub

    ''' <summary>
    ''' The result is a blank PNG of the given size. Tests check the image size to tell which
    ''' picture was loaded.
    ''' </summary>
    Private Shared Function Png(ByVal width As Integer, ByVal height As Integer) As Byte()
        Using picture As New Bitmap(width, height), stream As New MemoryStream
            picture.Save(stream, ImageFormat.Png)
            Return stream.ToArray()
        End Using
    End Function

    ''' <summary>A visible app by Ann Author; its icon and screenshot are served at pic/NAME.png, its CAB at cabs/NAME.cab (NAME = title, spaces as -).</summary>
    Private Shared Sub App(ByVal title As String, ByVal category As String, Optional ByVal license As String = "FREE",
                           Optional ByVal downloads As Integer = 0, Optional ByVal rating As Integer = 0, Optional ByVal ratingamnt As Integer = 0,
                           Optional ByVal actual As Double = 0, Optional ByVal subdate As String = "2020-01-01", Optional ByVal description As String = "",
                           Optional ByVal visible As Integer = 1)
        ' Spaces in the title become dashes in the served paths. Only the picture is served here,
        ' and tests that download set the CAB themselves.
        Dim name As String = title.Replace(" ", "-")
        WebFiles("pic/" & name & ".png") = Png(3, 2)
        ' @p0 to @p11 follow the arguments after the SQL text in order, and the version, author,
        ' size and platform are the same for every app.
        Sql("INSERT INTO MainApps (Title, Version, Description, Author, Pic, Cablink, Cabsize, Platform, License, Visible, Downloads, Rating, Ratingamnt, Actualrating, subdate, Category) " &
            "VALUES (@p0, '1.0', @p1, 'Ann Author', @p2, @p3, '120 KB', 'WM6', @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11)",
            title, description, "pic/" & name & ".png", "cabs/" & name & ".cab", license, visible, downloads, rating, ratingamnt, actual, subdate, category)
    End Sub

    Private Shared Function Texts(ByVal list As TouchList) As String()
        Return list.Items.Select(Function(item) item.Text).ToArray()
    End Function

    <Fact>
    Public Sub CategoryListHasTheFixedEntriesAndTheCategoriesOfVisibleAppsOnly()
        ' A hidden app's category must not appear. Visible categories follow the three fixed
        ' entries, each with its own name as SubText.
        App("Shown App", "Browse Shown")
        App("Hidden App", "Browse Hidden", visible:=0)
        OpenCats()
        Run(Sub()
                Dim names As String() = Texts(UI.TouchListBoxCats)
                Assert.Equal({"Latest Apps", "Top Rated", "Most Downloads"}, names.Take(3))
                Assert.Contains("Browse Shown", names)
                Assert.DoesNotContain("Browse Hidden", names)
                Assert.Equal("Browse Shown", UI.TouchListBoxCats.Items.Find(Function(item) item.Text = "Browse Shown").SubText)
                Assert.Equal("Search", UI.CxButtonControl2.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub CategoryListsItsAppsInFourOrdersAndPagesOfTen()
        ' Twelve apps: P01 oldest, fewest downloads, lowest rated; P12 the other way round.
        For i As Integer = 1 To 12
            ' P12 has 7 rating points over 2 votes and the others have 2 over 2, so only P12 gets
            ' a different star icon. Downloads and dates rise with i.
            App("P" & i.ToString("00"), "Browse Paging", downloads:=i * 10, rating:=2, ratingamnt:=If(i = 12, 7, 2), actual:=i / 4, subdate:="2020-01-" & i.ToString("00"))
        Next
        ' P00 is DEMO and the oldest, so the FREE filter must keep it out of every order and page.
        App("P00", "Browse Paging", license:="DEMO", subdate:="2019-01-01")
        OpenCats("FREE")
        TapCat("Browse Paging")
        Run(Sub()
                Dim list As TouchList = UI.TouchListBoxMain
                Assert.Equal("Titles", UI.Tag)
                Assert.Equal({"Latest", "Earliest", "Rated", "Downloads"}, {UI.CxButtonOption1.Text, UI.CxButtonOption2.Text, UI.CxButtonOption3.Text, UI.CxButtonOption4.Text})
                ' Pages hold ten titles, so the first page, newest first, runs from P12 down to
                ' P03.
                Assert.Equal(10, list.Items.Count)
                Assert.Equal("P12 1.0", list.Items(0).Text)
                Assert.Equal("120 Downloads", list.Items(0).SubText)
                Assert.Equal("GalnoTix.resources.fourstars", list.Items(0).CategoryIcon)
                Assert.Equal("GalnoTix.resources.onestar", list.Items(1).CategoryIcon)
                ' CxButtonControl3 moves to the next page, which holds the last two titles. A
                ' second tap keeps those two, as there is no further page.
                Click(UI.CxButtonControl3)
                Assert.Equal({"P02 1.0", "P01 1.0"}, Texts(list))
                Click(UI.CxButtonControl3)
                Assert.Equal(2, list.Items.Count)
                ' CxButtonControl2 goes back a page, and a second tap on the first page keeps it
                ' there.
                Click(UI.CxButtonControl2)
                Assert.Equal("P12 1.0", list.Items(0).Text)
                Assert.Equal(10, list.Items.Count)
                Click(UI.CxButtonControl2)
                Assert.Equal("P12 1.0", list.Items(0).Text)
                ' The option buttons reorder from the first page: Earliest starts with P01, while
                ' Downloads and Rated start with P12.
                Click(UI.CxButtonOption2)
                Assert.Equal("P01 1.0", list.Items(0).Text)
                Click(UI.CxButtonOption4)
                Assert.Equal("P12 1.0", list.Items(0).Text)
                Click(UI.CxButtonOption3)
                Assert.Equal("P12 1.0", list.Items(0).Text)
                ' Paging also works in the Rated order and ends on the two lowest rated, P02 and
                ' P01.
                Click(UI.CxButtonControl3)
                Assert.Equal({"P02 1.0", "P01 1.0"}, Texts(list))
                Click(UI.CxButtonOption1)
                Assert.Equal("P12 1.0", list.Items(0).Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub TopListsShowTheNewestBestRatedAndMostDownloadedVisibleApps()
        ' Far-future submit dates and download counts above a billion put these apps ahead of any
        ' other test's apps in the top lists.
        App("Top New", "Browse Top", downloads:=1000000001, rating:=3, ratingamnt:=12, actual:=4, subdate:="2150-02-01")
        App("Top Old", "Browse Top", downloads:=1000000003, rating:=9, ratingamnt:=45, actual:=5, subdate:="2150-01-01")
        App("Top Two Votes", "Browse Top", downloads:=1000000002, rating:=2, ratingamnt:=10, actual:=5, subdate:="2150-01-15")
        App("Top Hidden", "Browse Top", downloads:=1000000009, rating:=9, ratingamnt:=45, actual:=5, subdate:="2150-03-01", visible:=0)
        ' Apps from other tests may be listed too, so only the titles starting "Top " are
        ' compared.
        Dim mine As Func(Of String()) = Function() Texts(UI.TouchListBoxMain).Where(Function(t) t.StartsWith("Top ")).ToArray()
        OpenCats(titles:="30", picks:="Top 50")
        TapCat("Latest Apps")
        Run(Sub()
                Assert.Equal("TopTitles", UI.Tag)
                ' Latest Apps orders by submit date and leaves out the hidden app, though it is
                ' the newest.
                Assert.Equal({"Top New 1.0", "Top Two Votes 1.0", "Top Old 1.0"}, mine())
                Assert.Equal("Home", UI.CxButtonControl4.Text)
                ' At least half of the Home button lies within the form's width.
                Assert.InRange(UI.CxButtonControl4.Left, 0, UI.Width - UI.CxButtonControl4.Width \ 2)
                ' CxButtonControl1 goes back to the Cats screen.
                Click(UI.CxButtonControl1)
            End Sub)
        TapCat("Top Rated")
        Run(Sub()
                ' Top Rated leaves out Top Two Votes, though its average equals Top Old's. Its
                ' Rating column, the number of votes, is only 2.
                Assert.Equal({"Top Old 1.0", "Top New 1.0"}, mine())
                Assert.Equal("GalnoTix.resources.fivestars", UI.TouchListBoxMain.Items.Find(Function(item) item.Text = "Top Old 1.0").CategoryIcon)
                Click(UI.CxButtonControl1)
            End Sub)
        TapCat("Most Downloads")
        Run(Sub()
                Assert.Equal({"Top Old 1.0", "Top Two Votes 1.0", "Top New 1.0"}, Texts(UI.TouchListBoxMain).Take(3))
                ' Most Downloads gives the count as SubText.
                Assert.Equal("1000000003 Downloads", UI.TouchListBoxMain.Items(0).SubText)
            End Sub)
    End Sub

    <Fact>
    Public Sub TopListsKeepToTheLicenceFilterAndTheTopLimit()
        ' There are eleven free apps, one more than Top 10 allows, and a page length of 15 that
        ' would hold them all.
        For i As Integer = 1 To 11
            App("Pick" & i.ToString("00"), "Browse Picks", subdate:="2200-01-" & i.ToString("00"))
        Next
        App("Pick Demo", "Browse Picks", license:="DEMO", subdate:="2200-02-01")
        OpenCats("FREE", titles:="15", picks:="Top 10")
        TapCat("Latest Apps")
        Run(Sub()
                Assert.Equal({"Pick11 1.0", "Pick10 1.0"}, Texts(UI.TouchListBoxMain).Take(2))
                ' The top list stops at ten though a page holds fifteen, and the next-page button
                ' keeps the same list.
                Assert.Equal(10, UI.TouchListBoxMain.Items.Count)
                Click(UI.CxButtonControl3)
                Assert.Equal("Pick11 1.0", UI.TouchListBoxMain.Items(0).Text)
            End Sub)
        ' Under DEMO the newest DEMO app leads, and none of the free apps appear.
        OpenCats("DEMO")
        TapCat("Latest Apps")
        Run(Sub()
                Assert.Equal("Pick Demo 1.0", UI.TouchListBoxMain.Items(0).Text)
                Assert.DoesNotContain("Pick11 1.0", Texts(UI.TouchListBoxMain))
            End Sub)
    End Sub

    <Fact>
    Public Sub SearchFindsVisibleAppsByTitleOrDescriptionUnderTheLicenceFilter()
        App("Zebrafind Free", "Browse Search")
        ' Search Demo matches only through its lower-case description, while Zebrafind Free
        ' matches by its capitalised title.
        App("Search Demo", "Browse Search", license:="DEMO", description:="a zebrafind tool")
        App("Zebrafind Hidden", "Browse Search", visible:=0)
        OpenCats()
        Search("zebrafind")
        Run(Sub()
                Assert.Equal("TopTitles", UI.Tag)
                ' Results go to the TopTitles screen. The order is not checked, so the titles are
                ' sorted before comparing.
                Assert.Equal({"Search Demo 1.0", "Zebrafind Free 1.0"}, Texts(UI.TouchListBoxMain).OrderBy(Function(t) t))
            End Sub)
        OpenCats("FREE")
        Search("zebrafind")
        Run(Sub() Assert.Equal({"Zebrafind Free 1.0"}, Texts(UI.TouchListBoxMain)))
        OpenCats("DEMO")
        Search("zebrafind")
        Run(Sub() Assert.Equal({"Search Demo 1.0"}, Texts(UI.TouchListBoxMain)))
        OpenCats()
        ' A search with no results shows the message and stays on the Cats screen.
        Assert.Contains("No results for: nosuchapp", Search("nosuchapp"))
        Run(Sub() Assert.Equal("Cats", UI.Tag))
    End Sub

    <Fact>
    Public Sub TappingAnAppShowsItsDetailsAndZoomsTheScreenshot()
        App("Detail App", "Browse Detail", rating:=4, ratingamnt:=15, actual:=3.75)
        ' The picture is served again at 5x4 after App served 3x2, so a 5x4 screenshot shows the
        ' detail screen loaded the current file.
        WebFiles("pic/Detail-App.png") = Png(5, 4)
        Sql("INSERT INTO AppComments (Appname, Comment, Name, City, Author) VALUES ('Detail App', 'Fine', 'Bob', 'Oslo', 'Ann Author')")
        OpenApp("Browse Detail")
        Run(Sub()
                ' An average of 3.75 shows as "3.7/5". The Rating column, 4, is the number of
                ' votes cast, and the comment count comes from AppComments.
                Assert.Equal({"3.7/5", "4 ratings cast", "Detail App 1.0", "Ann Author", "FREE", "120 KB", "WM6"},
                             {UI.LabelRating.Text, UI.Labelratingamnt.Text, UI.LabelTitle.Text, UI.LinkLabelauthor.Text, UI.LabelLicense.Text, UI.Labelp5_2.Text, UI.LabelPlatform.Text})
                Assert.Equal({"App Description", "Rate It", "Comments (1)", "Look Up App on internet", "Report App"}, Texts(UI.TouchListBoxTitle))
                Assert.Equal({"Install", "Close", "Home"}, {UI.CxButtonOption1.Text, UI.CxButtonControl1.Text, UI.CxButtonControl2.Text})
                Assert.Equal(New Size(5, 4), UI.PictureBoxScr.Image.Size)
                Dim shown As Rectangle = UI.PictureBoxScr.Bounds
                ' Tapping the screenshot zooms it over the form above the button bar and turns
                ' CxButtonControl1 into Minimize. Minimize restores the old bounds, and the next
                ' tap, Close, returns to the list.
                Click(UI.PictureBoxScr)
                Assert.Equal("Minimize", UI.CxButtonControl1.Text)
                Assert.Equal(New Rectangle(0, 0, UI.Width, UI.Height - UI.CxButtonControl1.Height), UI.PictureBoxScr.Bounds)
                Click(UI.CxButtonControl1)
                Assert.Equal("Close", UI.CxButtonControl1.Text)
                Assert.Equal(shown, UI.PictureBoxScr.Bounds)
                Click(UI.CxButtonControl1)
                Assert.Equal("Titles", UI.Tag)
            End Sub)
    End Sub

    <Fact>
    Public Sub AppDescriptionShowsInTheViewer()
        App("Described App", "Browse Described", description:="Does useful things.")
        OpenApp("Browse Described")
        Run(Sub()
                ' Entry 0 of the detail list shows the description in the shared ViewPosts form,
                ' and its CxButtonControl1 hides the form.
                Pick(UI.TouchListBoxTitle, 0)
                Assert.True(Forms.ViewPosts.Visible)
                Assert.Equal("Does useful things.", Forms.ViewPosts.TextBox1.Text)
                Click(Forms.ViewPosts.CxButtonControl1)
                Assert.False(Forms.ViewPosts.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub RatingAnAppAddsTheVoteOnceOnly()
        ' Rated App is the newer of the two, so it is first in the Latest order and index 1 is the
        ' other app.
        App("Rated App", "Browse Rated", rating:=3, ratingamnt:=10, actual:=3.3, subdate:="2021-01-01")
        App("Other Rated App", "Browse Rated")
        OpenApp("Browse Rated")
        ' Another user's vote after the list was loaded is kept.
        Sql("UPDATE MainApps SET Rating=4, Ratingamnt=15 WHERE Title='Rated App'")
        Assert.Equal({"You have sucessfully posted your rating"}, Run(Sub()
                                                                         Pick(UI.TouchListBoxTitle, 1)
                                                                         Assert.True(UI.PanelRateApp.Visible)
                                                                         ' Button4 posts four stars: Rating becomes 4 + 1 = 5
                                                                         ' votes, Ratingamnt 15 + 4 = 19 points and
                                                                         ' Actualrating 19 / 5 = 3.8.
                                                                         Click(UI.Button4)
                                                                         Assert.False(UI.PanelRateApp.Visible)
                                                                     End Sub))
        Assert.Equal({5.0, 19.0, 3.8}, {"Rating", "Ratingamnt", "Actualrating"}.Select(Function(column) CDbl(Scalar("SELECT " & column & " FROM MainApps WHERE Title='Rated App'"))))
        ' A second try on the same app shows the message without opening the panel.
        Assert.Equal({"You have already rated this App"}, Run(Sub()
                                                                 Pick(UI.TouchListBoxTitle, 1)
                                                                 Assert.False(UI.PanelRateApp.Visible)
                                                             End Sub))
        ' After another app is rated, the first may be rated again: both its votes count.
        For Each app As Integer In {1, 0}
            Run(Sub()
                    Click(UI.CxButtonControl1)
                    Pick(UI.TouchListBoxMain, app)
                    Pick(UI.TouchListBoxTitle, 1)
                    Click(UI.Button5)
                End Sub)
        Next
        Assert.Equal({6.0, 24.0, 4.0}, {"Rating", "Ratingamnt", "Actualrating"}.Select(Function(column) CDbl(Scalar("SELECT " & column & " FROM MainApps WHERE Title='Rated App'"))))
    End Sub

    <Fact>
    Public Sub AppCommentsAreListedAndOneCanBeAdded()
        App("Talked App", "Browse Talked")
        Sql("INSERT INTO AppComments (Appname, Comment, Subdate, Name, City, Author) VALUES ('Talked App', 'Works well', '2024-05-06 07:08:09', 'Bob', 'Oslo', 'Ann Author')")
        OpenApp("Browse Talked")
        ' The two shared forms are read inside Run and used in later Run calls.
        Dim view As GalnoTix.ViewPosts = Nothing, input As GalnoTix.InputPosts = Nothing
        Run(Sub()
                view = Forms.ViewPosts
                input = Forms.InputPosts
                Pick(UI.TouchListBoxTitle, 2)
                Assert.True(view.Visible)
                ' Each comment shows the name and city, a line break, and then the text.
                Assert.Contains("Bob, Oslo" & vbCrLf & "Works well", view.TextBox1.Text)
                Assert.Equal("Add Comment", view.CxButtonControl2.Text)
                Click(view.CxButtonControl2)
                Assert.True(input.Visible)
                input.TextBoxInput.Text = "Meh"
            End Sub)
        ' "Meh" (three characters) is refused, and "Good" (four) is accepted.
        Assert.Equal({"Submit a comment > 4 chrs"}, Run(Sub() Click(input.CxButtonControl3)))
        Assert.Equal({"Your comment has been submitted"}, Run(Sub()
                                                                 input.TextBoxInput.Text = "Good"
                                                                 Click(input.CxButtonControl3)
                                                                 ' Submitting a comment hides both forms.
                                                                 Assert.False(view.Visible Or input.Visible)
                                                             End Sub))
        ' The new row carries the browse user's name, the city Spain and the app's author.
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM AppComments WHERE Appname='Talked App' AND Comment='Good' AND Name=@p0 AND City='Spain' AND Author='Ann Author'", User)))
    End Sub

    <Fact>
    Public Sub LookUpOpensTheAppSearchInTheBrowser()
        App("Look Up App", "Browse Look")
        OpenApp("Browse Look")
        Run(Sub() Pick(UI.TouchListBoxTitle, 3))
        ' The app's title goes into the search query with its spaces encoded as %20.
        Browsed("http://www.google.com/m?q=windows+mobile+Look%20Up%20App")
    End Sub

    <Fact>
    Public Sub ReportAppSendsTheTickedProblemsWithAnExplanation()
        App("Broken App", "Browse Broken")
        OpenApp("Browse Broken")
        Dim report As GalnoTix.ReportApp = Nothing
        ' With no box ticked the report is refused, whatever the explanation says.
        Assert.Equal({"You have not selected anything"}, Run(Sub()
                                                                report = Forms.ReportApp
                                                                Pick(UI.TouchListBoxTitle, 4)
                                                                Assert.True(report.Visible)
                                                                report.TextBoxExplain.Text = ""
                                                                report.MenuItem2.PerformClick()
                                                            End Sub))
        ' "too short" has nine characters, below the limit named in the message.
        Assert.Equal({"Post an explanation > 10 chrs"}, Run(Sub()
                                                               report.CheckBox1.Checked = True
                                                               report.CheckBox3.Checked = True
                                                               report.TextBoxExplain.Text = "too short"
                                                               report.MenuItem2.PerformClick()
                                                           End Sub))
        Assert.Equal({"Your report has been submitted, thankyou"}, Run(Sub()
                                                                          report.TextBoxExplain.Text = "stops at fifty percent"
                                                                          report.MenuItem2.PerformClick()
                                                                          Assert.False(report.Visible)
                                                                      End Sub))
        ' The stored comment lists the ticked problems, joined by ", ", then " - " and the
        ' explanation. CheckBox1 and CheckBox3 give the two problems shown.
        Assert.Equal("Download not working, App malicious - stops at fifty percent", Scalar("SELECT Comment FROM Brokenlink WHERE Title='Broken App' AND Author='Ann Author'"))
    End Sub

    <Fact>
    Public Sub InstallSavesTheServedCabInTheCabsFolderAndHandsItOn()
        App("Cab App", "Browse Cab")
        ' The 6000 bytes vary along the file, so a truncated or garbled copy cannot compare equal.
        Dim cab As Byte() = Enumerable.Range(0, 6000).Select(Function(i) CByte(i Mod 251)).ToArray()
        WebFiles("cabs/Cab-App.cab") = cab
        Dim folder As String = Path.Combine(Root, "browse cabs")
        Directory.CreateDirectory(folder)
        OpenCats()
        ' From Cats, CxButtonControl1 returns to the main menu and CxButtonOption2 opens Settings,
        ' where entry 1 sets the CABS folder.
        Run(Sub()
                Click(UI.CxButtonControl1)
                Click(UI.CxButtonOption2)
            End Sub)
        Run(Sub() Pick(UI.TouchListBoxMain, 1), Sub(box)
                                                    CType(box, GalnoTix.searchcab).TextBox1.Text = folder
                                                    CType(box, GalnoTix.searchcab).ButtonOK.PerformClick()
                                                End Sub)
        Run(Sub()
                Assert.Equal(folder, UI.TouchListBoxMain.Items(1).SubText)
                Click(UI.CxButtonControl1)
            End Sub)
        OpenApp("Browse Cab")
        ' After the CAB is saved, handing it on fails with an exception whose base is a
        ' Win32Exception. The test requires that failure and then checks the saved file.
        Dim failure As Exception = Assert.ThrowsAny(Of Exception)(Sub() Run(Sub() Click(UI.CxButtonOption1)))
        Assert.IsType(Of ComponentModel.Win32Exception)(failure.GetBaseException())
        ' The saved name keeps the title's spaces and ends in .CAB, unlike the dashed name it was
        ' served under.
        Assert.Equal(cab, File.ReadAllBytes(Path.Combine(folder, "Cab App.CAB")))
    End Sub

    <Fact>
    Public Sub AdsShowAnAdsRowOnTheListScreensAndATapOpensItsLink()
        WebFiles("ads/browse.png") = Png(6, 1)
        ' One ad is clickable and one is not, and both use the same 6x1 picture.
        Sql("INSERT INTO Ads (AdPicHead, AdLink, Clickable) VALUES ('ads/browse.png', 'http://ads.example/browse', 1)")
        Sql("INSERT INTO Ads (AdPicHead, AdLink, Clickable) VALUES ('ads/browse.png', 'http://ads.example/still', 0)")
        App("Advertised App", "Browse Ads")
        ' The ads are read when the program starts: exit from the main menu and start it again.
        OpenCats()
        ' CxButtonControl1 leaves Cats for the main menu, and CxButtonControl3 there ends the
        ' program.
        Run(Sub()
                Click(UI.CxButtonControl1)
                Click(UI.CxButtonControl3)
            End Sub)
        WaitForExit()
        Harness.Start()
        ' The new start reads both ads, and ads are switched on for this visit only.
        OpenCats(ads:="ON")
        TapCat("Browse Ads")
        ' The test waits until the ad timer has shown the clickable ad.
        WaitFor(Function() UI.adlink = "http://ads.example/browse")
        Run(Sub()
                Assert.Equal(New Size(6, 1), UI.PictureBoxAds.Image.Size)
                Assert.True(UI.PictureBoxAds.Height > 0)
                ' The ad that is not clickable opens nothing.
                Do Until UI.adlink = "http://ads.example/still"
                    UI.showad()
                Loop
                Click(UI.PictureBoxAds)
                UI.showad()
                Click(UI.PictureBoxAds)
            End Sub)
        ' The clickable ad's link must reach the log, and the other link must never appear there.
        Browsed("http://ads.example/browse")
        Assert.DoesNotContain("http://ads.example/still", File.ReadAllLines(Path.Combine(Root, "windows", "iexplore.log")))
    End Sub
End Class
