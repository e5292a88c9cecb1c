Imports System.Drawing.Imaging
Imports TouchList = mirabyte.Mobile.TouchControls.TouchListBox

''' <summary>
''' Browse Software: the category list, a category's apps in four orders and pages, the three top
''' lists, search, and an app's detail screen with its jobs (description, rating, comments, look
''' up, report, download), and the ads shown on the list screens.
''' </summary>
Public Class BrowseTests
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
        Dim shown As Boolean
        Run(Sub()
                shown = UI.Visible
                Forms.ViewPosts.Hide()
                Forms.InputPosts.Hide()
                Forms.ReportApp.Hide()
                For i As Integer = 1 To 4
                    If Not shown OrElse UI.Tag = "MainMenu" Then Exit For
                    If UI.Tag = "TitleDisplay" AndAlso UI.CxButtonControl1.Text = "Close" Then
                        Click(UI.CxButtonControl2)
                    ElseIf UI.Tag = "Titles" OrElse UI.Tag = "TopTitles" Then
                        Click(UI.CxButtonControl4)
                    Else
                        Click(UI.CxButtonControl1)
                    End If
                Next
            End Sub)
        If Not shown OrElse GalnoTix.dataaccess.username <> User Then
            If CInt(Scalar("SELECT COUNT(*) FROM Users WHERE Username=@p0", User)) = 0 Then NewUser(User, earned:=2500)
            LogIn(User)
        End If
        Setting(0, license)
        Setting(5, titles)
        Setting(3, ads)
        Setting(4, picks)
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
                For i As Integer = 1 To 6
                    If UI.TouchListBoxMain.Items(index).SubText = value Then Exit For
                    Pick(UI.TouchListBoxMain, index)
                Next
                Assert.Equal(value, UI.TouchListBoxMain.Items(index).SubText)
                Click(UI.CxButtonControl1)
            End Sub)
    End Sub

    ''' <summary>Taps the entry with this text in the category list.</summary>
    Private Sub TapCat(ByVal name As String)
        Run(Sub() Pick(UI.TouchListBoxCats, UI.TouchListBoxCats.Items.FindIndex(Function(item) item.Text = name)))
    End Sub

    ''' <summary>Taps Search on the category screen and answers the search box with text; returns the messages.</summary>
    Private Function Search(ByVal text As String) As List(Of String)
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

    Private Shared Function Png(ByVal width As Integer, ByVal height As Integer) As Byte()
        Using picture As New Bitmap(width, height), stream As New MemoryStream
            picture.Save(stream, ImageFormat.Png)
            Return stream.ToArray()
        End Using
    End Function

    ''' <summary>A visible app; its icon and screenshot are served at pic/title.png.</summary>
    Private Shared Sub App(ByVal title As String, ByVal category As String, Optional ByVal license As String = "FREE",
                           Optional ByVal downloads As Integer = 0, Optional ByVal rating As Integer = 0, Optional ByVal ratingamnt As Integer = 0,
                           Optional ByVal actual As Double = 0, Optional ByVal subdate As String = "2020-01-01", Optional ByVal description As String = "",
                           Optional ByVal visible As Integer = 1)
        WebFiles("pic/" & title & ".png") = Png(3, 2)
        Sql("INSERT INTO MainApps (Title, Version, Description, Author, Pic, Cablink, Cabsize, Platform, License, Visible, Downloads, Rating, Ratingamnt, Actualrating, subdate, Category) " &
            "VALUES (@p0, '1.0', @p1, 'Ann Author', @p2, @p3, '120 KB', 'WM6', @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11)",
            title, description, "pic/" & title & ".png", "cabs/" & title & ".cab", license, visible, downloads, rating, ratingamnt, actual, subdate, category)
    End Sub

    Private Shared Function Texts(ByVal list As TouchList) As String()
        Return list.Items.Select(Function(item) item.Text).ToArray()
    End Function

    <Fact>
    Public Sub CategoryListHasTheFixedEntriesAndTheCategoriesOfVisibleAppsOnly()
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
            App("P" & i.ToString("00"), "Browse Paging", downloads:=i * 10, rating:=2, ratingamnt:=If(i = 12, 7, 2), actual:=i / 4, subdate:="2020-01-" & i.ToString("00"))
        Next
        App("P00", "Browse Paging", license:="DEMO", subdate:="2019-01-01")
        OpenCats("FREE")
        TapCat("Browse Paging")
        Run(Sub()
                Dim list As TouchList = UI.TouchListBoxMain
                Assert.Equal("Titles", UI.Tag)
                Assert.Equal({"Latest", "Earliest", "Rated", "Downloads"}, {UI.CxButtonOption1.Text, UI.CxButtonOption2.Text, UI.CxButtonOption3.Text, UI.CxButtonOption4.Text})
                Assert.Equal(10, list.Items.Count)
                Assert.Equal("P12 1.0", list.Items(0).Text)
                Assert.Equal("120 Downloads", list.Items(0).SubText)
                Assert.Equal("GalnoTix.resources.fourstars", list.Items(0).CategoryIcon)
                Assert.Equal("GalnoTix.resources.onestar", list.Items(1).CategoryIcon)
                Click(UI.CxButtonControl3)
                Assert.Equal({"P02 1.0", "P01 1.0"}, Texts(list))
                Click(UI.CxButtonControl3)
                Assert.Equal(2, list.Items.Count)
                Click(UI.CxButtonControl2)
                Assert.Equal("P12 1.0", list.Items(0).Text)
                Assert.Equal(10, list.Items.Count)
                Click(UI.CxButtonControl2)
                Assert.Equal("P12 1.0", list.Items(0).Text)
                Click(UI.CxButtonOption2)
                Assert.Equal("P01 1.0", list.Items(0).Text)
                Click(UI.CxButtonOption4)
                Assert.Equal("P12 1.0", list.Items(0).Text)
                Click(UI.CxButtonOption3)
                Assert.Equal("P12 1.0", list.Items(0).Text)
                Click(UI.CxButtonControl3)
                Assert.Equal({"P02 1.0", "P01 1.0"}, Texts(list))
                Click(UI.CxButtonOption1)
                Assert.Equal("P12 1.0", list.Items(0).Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub TopListsShowTheNewestBestRatedAndMostDownloadedVisibleApps()
        App("Top New", "Browse Top", downloads:=1000000001, rating:=3, ratingamnt:=12, actual:=4, subdate:="2150-02-01")
        App("Top Old", "Browse Top", downloads:=1000000003, rating:=9, ratingamnt:=45, actual:=5, subdate:="2150-01-01")
        App("Top Two Votes", "Browse Top", downloads:=1000000002, rating:=2, ratingamnt:=10, actual:=5, subdate:="2150-01-15")
        App("Top Hidden", "Browse Top", downloads:=1000000009, rating:=9, ratingamnt:=45, actual:=5, subdate:="2150-03-01", visible:=0)
        Dim mine As Func(Of String()) = Function() Texts(UI.TouchListBoxMain).Where(Function(t) t.StartsWith("Top ")).ToArray()
        OpenCats(titles:="30", picks:="Top 50")
        TapCat("Latest Apps")
        Run(Sub()
                Assert.Equal("TopTitles", UI.Tag)
                Assert.Equal({"Top New 1.0", "Top Two Votes 1.0", "Top Old 1.0"}, mine())
                Assert.Equal("Home", UI.CxButtonControl4.Text)
                Click(UI.CxButtonControl1)
            End Sub)
        TapCat("Top Rated")
        Run(Sub()
                Assert.Equal({"Top Old 1.0", "Top New 1.0"}, mine())
                Assert.Equal("GalnoTix.resources.fivestars", UI.TouchListBoxMain.Items.Find(Function(item) item.Text = "Top Old 1.0").CategoryIcon)
                Click(UI.CxButtonControl1)
            End Sub)
        TapCat("Most Downloads")
        Run(Sub()
                Assert.Equal({"Top Old 1.0", "Top Two Votes 1.0", "Top New 1.0"}, Texts(UI.TouchListBoxMain).Take(3))
                Assert.Equal("1000000003 Downloads", UI.TouchListBoxMain.Items(0).SubText)
            End Sub)
    End Sub

    <Fact>
    Public Sub TopListsKeepToTheLicenceFilterAndTheTopLimit()
        For i As Integer = 1 To 11
            App("Pick" & i.ToString("00"), "Browse Picks", subdate:="2200-01-" & i.ToString("00"))
        Next
        App("Pick Demo", "Browse Picks", license:="DEMO", subdate:="2200-02-01")
        OpenCats("FREE", titles:="15", picks:="Top 10")
        TapCat("Latest Apps")
        Run(Sub()
                Assert.Equal({"Pick11 1.0", "Pick10 1.0"}, Texts(UI.TouchListBoxMain).Take(2))
                Assert.Equal(10, UI.TouchListBoxMain.Items.Count)
                Click(UI.CxButtonControl3)
                Assert.Equal("Pick11 1.0", UI.TouchListBoxMain.Items(0).Text)
            End Sub)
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
        App("Search Demo", "Browse Search", license:="DEMO", description:="a zebrafind tool")
        App("Zebrafind Hidden", "Browse Search", visible:=0)
        OpenCats()
        Search("zebrafind")
        Run(Sub()
                Assert.Equal("TopTitles", UI.Tag)
                Assert.Equal({"Search Demo 1.0", "Zebrafind Free 1.0"}, Texts(UI.TouchListBoxMain).OrderBy(Function(t) t))
            End Sub)
        OpenCats("FREE")
        Search("zebrafind")
        Run(Sub() Assert.Equal({"Zebrafind Free 1.0"}, Texts(UI.TouchListBoxMain)))
        OpenCats("DEMO")
        Search("zebrafind")
        Run(Sub() Assert.Equal({"Search Demo 1.0"}, Texts(UI.TouchListBoxMain)))
        OpenCats()
        Assert.Contains("No results for: nosuchapp", Search("nosuchapp"))
        Run(Sub() Assert.Equal("Cats", UI.Tag))
    End Sub
End Class
