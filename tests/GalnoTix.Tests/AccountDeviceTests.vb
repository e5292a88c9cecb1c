Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' The main menu's account, settings and device jobs: PRO speed, profile, leaderboard, stats,
''' settings and their file, uninstall, CABS, memory, reboot, minimize, exit and the language.
''' </summary>
Public Class AccountDeviceTests
    ''' <summary>
    ''' The constructor calls Harness.Start for each test, and the reboot and exit tests, which end
    ''' the program, call it again before they return.
    ''' </summary>
    Public Sub New()
        Harness.Start()
    End Sub

    ''' <summary>
    ''' Logs name in at the login form, the program started anew first (in the culture given) if
    ''' a culture is given or a user is in, as a login follows a start: the main menu after a start.
    ''' </summary>
    Private Sub Open(ByVal name As String, Optional ByVal culture As CultureInfo = Nothing)
        ' Any open GalnoTix.UIForm means a session is in progress, so a new login needs a restart.
        ' A culture reaches the program only through StartProgram. Either case therefore exits and
        ' starts again before LogIn.
        Dim loggedIn As Boolean
        Run(Sub() loggedIn = Application.OpenForms.OfType(Of GalnoTix.UIForm)().Any())
        If loggedIn OrElse culture IsNot Nothing Then
            Run(Sub() Application.Exit())
            Assert.True(WaitForExit())
            StartProgram(culture)
        End If
        ' LogIn returns the messages it showed, and a clean login shows none, so any text here
        ' fails the test.
        Assert.Empty(LogIn(name))
    End Sub

    ''' <summary>
    ''' Opens the Account dialog (Profile) from the account screen and hands it to drive with a
    ''' tap that returns the messages the tap shows; then closes it as its Close menu does.
    ''' </summary>
    Private Sub Profile(ByVal drive As Action(Of GalnoTix.Account, Func(Of Control, List(Of String))))
        ' CxButtonOption1 opens the account list, and its entry 1 shows the "Profile" message and
        ' then the Account box, which the handler drives while the box is open.
        Run(Sub() Click(UI.CxButtonOption1))
        Assert.Equal({"Profile"}, Run(Sub() Pick(UI.TouchListBoxMain, 1),
            Sub(box)
                Dim account As GalnoTix.Account = CType(box, GalnoTix.Account)
                ' Each tap clicks inside a nested Run whose handler closes any other box that pops
                ' up but leaves the Account box open. It also drops the "Profile" text, so drive
                ' sees only the messages its own click caused.
                drive(account, Function(button) Run(Sub() Click(button), Sub(b) If b IsNot account Then b.Close()).Where(Function(t) t <> "Profile").ToList())
                ' Closing through MenuItem1 ends the visit, and the outer Assert then checks that
                ' "Profile" was the only message of the whole visit.
                account.MenuItem1.PerformClick()
            End Sub))
    End Sub

    ''' <summary>Picks a folder in the Settings screen's folder dialog.</summary>
    Private Function ChooseFolder(ByVal folder As String) As Action(Of Form)
        ' The handler casts the box to searchcab, so any other box that opens at this point ends
        ' the run with an InvalidCastException.
        Return Sub(box)
                   Dim dialog As GalnoTix.searchcab = CType(box, GalnoTix.searchcab)
                   dialog.TextBox1.Text = folder
                   Click(dialog.ButtonOK)
               End Sub
    End Function

    ''' <summary>The titles of the glass dialogs answered by Yes or No.</summary>
    Private ReadOnly titles As New List(Of String)

    ''' <summary>Answers a glass dialog with button (button1 Yes / OK, button2 No) and closes any other box.</summary>
    Private Function Answer(ByVal button As String) As Action(Of Form)
        ' Only a box named GlassDialog is answered. Any other box is closed unanswered, so it
        ' cannot block the run, and it adds no title.
        Return Sub(box)
                   If box.Name <> "GlassDialog" Then
                       box.Close()
                       Return
                   End If
                   ' The title is recorded before the press. Tests clear titles first and then
                   ' compare the whole list, which also counts how many glass dialogs were
                   ' answered.
                   titles.Add(box.Controls.Find("title", True)(0).Text)
                   Press(button)(box)
               End Sub
    End Function

    ''' <summary>
    ''' Each read builds a new handler, but all of them add to the same titles list.
    ''' </summary>
    Private ReadOnly Property Yes As Action(Of Form)
        Get
            Return Answer("button1")
        End Get
    End Property

    Private Function Items() As String()
        Dim texts As String() = Nothing
        ' The texts are copied into an array inside Run, so the caller can assert on them after
        ' the call.
        Run(Sub() texts = UI.TouchListBoxMain.Items.Select(Function(i) i.Text).ToArray())
        Return texts
    End Function

    ''' <summary>Taps a Settings entry once per value and checks it steps to the next value each time.</summary>
    Private Sub Cycle(ByVal entry As Integer, ByVal ParamArray values() As String)
        ' There is one tap per value, so a full pass brings the entry back to its starting value.
        ' Example: with values OFF, ON and the entry at ON, at = 1, so the tap must give values((1
        ' + 1) Mod 2) = OFF, and the second tap gives ON again.
        For Each value As String In values
            Run(Sub()
                    ' The current value is read from the list rather than assumed, so the check
                    ' works from any starting value; a value outside the list fails at once.
                    Dim at As Integer = Array.IndexOf(values, UI.TouchListBoxMain.Items(entry).SubText)
                    Assert.NotEqual(-1, at)
                    Pick(UI.TouchListBoxMain, entry)
                    Assert.Equal(values((at + 1) Mod values.Length), UI.TouchListBoxMain.Items(entry).SubText)
                End Sub)
        Next
    End Sub

    ''' <summary>The settings in force, in the order of windows\CX50Settings.dat.</summary>
    Private Function Settings() As String()
        Dim values As String() = Nothing
        ' The array order must match the lines of windows\CX50Settings.dat, because
        ' SavedSettingsAreInForceAtTheNextLogIn compares this array with the file line by line.
        ' Booleans and counts are turned to text with ToString for that comparison.
        Run(Sub() values = {GalnoTix.dataaccess.profile_license, GalnoTix.vars.storecabs, GalnoTix.dataaccess.profile_MaxScreen.ToString, GalnoTix.dataaccess.profile_ShowADS.ToString,
                            GalnoTix.vars.picksamnt, GalnoTix.vars.nooftitles.ToString, GalnoTix.vars.nooftopics.ToString, GalnoTix.vars.noofwallpapers.ToString})
        Return values
    End Function

    ''' <summary>Sets the CABS folder through the Settings screen and goes back to the main menu.</summary>
    Private Sub SetCabsFolder(ByVal folder As String)
        ' CxButtonOption2 opens Settings, entry 1 there is the CABS folder, and CxButtonControl1
        ' leaves Settings for the main menu.
        Run(Sub() Click(UI.CxButtonOption2))
        Run(Sub() Pick(UI.TouchListBoxMain, 1), ChooseFolder(folder))
        Run(Sub() Click(UI.CxButtonControl1))
    End Sub

    ''' <summary>A folder under Root holding the files named.</summary>
    Private Function CabFolder(ByVal name As String, ByVal ParamArray files() As String) As String
        ' Each file gets a single byte, which is enough for it to exist. Tests pass different
        ' names, so they do not share a folder under Root.
        Dim folder As String = Path.Combine(Root, name)
        Directory.CreateDirectory(folder)
        For Each file As String In files
            IO.File.WriteAllBytes(Path.Combine(folder, file), {1})
        Next
        Return folder
    End Function

    <Fact>
    Public Sub ProSpeedIsBoughtForCX1000()
        ' The user starts with CX$1500 and std speed. After the purchase, both the globals and the
        ' Users row must show pro and CX$500.
        NewUser("dvpro", 1500, "std")
        Open("dvpro")
        Run(Sub() Click(UI.CxButtonOption1))
        ' Entry 0 of the account screen offers the upgrade while the speed is std, and after the
        ' purchase the same entry reads "Download Speed: PRO".
        Assert.Equal("Unlock PRO for CX$1000", Items()(0))
        Assert.Equal({"Get faster browsing and 6x faster download speed" & vbCr & "your CX$ balance will be deducted" & vbCr & "CX$1000", "PRO Speed now activated"},
                     Run(Sub() Pick(UI.TouchListBoxMain, 0), Yes))
        Run(Sub()
                Assert.Equal("pro", GalnoTix.vars.downloadspeed)
                ' The balance may read one CX$ above the expected value, as
                ' LogInLoadsTheBalanceAndSpeed also allows.
                Assert.InRange(GalnoTix.vars.cxbalance, 500, 501)
                Assert.Equal("Download Speed: PRO", UI.TouchListBoxMain.Items(0).Text)
            End Sub)
        Assert.Equal("pro", Scalar("SELECT DownloadSpeed FROM Users WHERE Username='dvpro'"))
        Assert.InRange(CInt(Scalar("SELECT CXBalance FROM Users WHERE Username='dvpro'")), 500, 501)
    End Sub

    <Fact>
    Public Sub ProSpeedIsRefusedBelowCX1000()
        ' CX$900 is below the CX$1000 price, so only the refusal message appears, with no confirm
        ' box, and neither the global nor the stored speed changes.
        NewUser("dvpoor", 900, "std")
        Open("dvpoor")
        Run(Sub() Click(UI.CxButtonOption1))
        Assert.Equal({"You do not have enough CX$ to get this feature" & vbCr & "Click 'Get CX$' to see how to get more CX$"},
                     Run(Sub() Pick(UI.TouchListBoxMain, 0)))
        Run(Sub() Assert.Equal("std", GalnoTix.vars.downloadspeed))
        Assert.Equal("std", Scalar("SELECT DownloadSpeed FROM Users WHERE Username='dvpoor'"))
    End Sub

    <Fact>
    Public Sub LogInLoadsTheBalanceAndSpeed()
        NewUser("dvstd", 1500, "std")
        NewUser("dvfast", 3000, "pro")
        ' Each row holds a name, a balance and a speed as text. The balance is parsed back with
        ' CInt and may read one higher.
        For Each user As String() In {({"dvstd", "1500", "std"}), ({"dvfast", "3000", "pro"})}
            Open(user(0))
            Run(Sub()
                    Assert.InRange(GalnoTix.vars.cxbalance, CInt(user(1)), CInt(user(1)) + 1)
                    Assert.Equal(user(2), GalnoTix.vars.downloadspeed)
                End Sub)
        Next
    End Sub

    <Fact>
    Public Sub UsernameIsChanged()
        NewUser("dvname")
        Open("dvname")
        ' The UserID is read before the change, so the renamed row is found by id rather than by
        ' either name.
        Dim id As Integer = CInt(Scalar("SELECT UserID FROM Users WHERE Username='dvname'"))
        Profile(Sub(box, tap)
                    ' The first Button1 tap shows nothing. Only the second tap, after the new name
                    ' is typed, reports the change.
                    Assert.Empty(tap(box.Button1))
                    box.TextBoxUserName.Text = "dvrenamed"
                    Assert.Equal({"Username has been changed"}, tap(box.Button1))
                End Sub)
        Assert.Equal("dvrenamed", Scalar("SELECT Username FROM Users WHERE UserID=@p0", id))
        ' The rename must reach dataaccess.username in the running program as well as the
        ' database.
        Run(Sub() Assert.Equal("dvrenamed", GalnoTix.dataaccess.username))
    End Sub

    <Fact>
    Public Sub UsernameMustBeFreeAndFourLong()
        NewUser("dvtaken")
        NewUser("dvkeep")
        Open("dvkeep")
        Profile(Sub(box, tap)
                    ' As in UsernameIsChanged, the first tap comes before any name is typed, and
                    ' its messages are not checked here.
                    tap(box.Button1)
                    ' The name of another user and the user's own current name are both refused as
                    ' taken.
                    For Each name As String In {"dvtaken", "dvkeep"}
                        box.TextBoxUserName.Text = name
                        Assert.Equal({"This username has already been taken, try another."}, tap(box.Button1))
                    Next
                    ' Three characters is below the four-character minimum given in the message.
                    box.TextBoxUserName.Text = "dvk"
                    Assert.Equal({"Enter a username between 4 and 15 characters in length"}, tap(box.Button1))
                    ' Without the server the look-up fails with a message, and Submit stays.
                    box.TextBoxUserName.Text = "dvfree"
                    ' Closing the shared connection makes the look-up fail with the database
                    ' message. The connection is reopened before the next check so the rest of the
                    ' test and later tests can use it.
                    GalnoTix.dataaccess.galnotixcon.Close()
                    Assert.Equal({"Error updating database, username not changed"}, tap(box.Button1))
                    GalnoTix.dataaccess.galnotixcon.Open()
                    ' After the failure Button1 still reads Submit, so another try needs no extra
                    ' first tap.
                    Assert.Equal("Submit", box.Button1.Text)
                End Sub)
        ' Exactly two rows with these names shows that no attempt created, duplicated or renamed a
        ' row.
        Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM Users WHERE Username IN ('dvtaken', 'dvkeep')")))
        Run(Sub() Assert.Equal("dvkeep", GalnoTix.dataaccess.username))
    End Sub

    <Fact>
    Public Sub EmailIsChangedAndRegistrationFileRewritten()
        NewUser("dvmail")
        Open("dvmail")
        Profile(Sub(box, tap)
                    ' The first Button2 tap is not checked, as with the username button.
                    tap(box.Button2)
                    ' Both values are refused; the second has no @ at all.
                    For Each wrong As String In {"x@y.com", "new.mail.example"}
                        box.TextBoxEmail.Text = wrong
                        Assert.Equal({"Invalid Email address format"}, tap(box.Button2))
                    Next
                    box.TextBoxEmail.Text = "new@mail.example"
                    Assert.Equal({"Email has been changed"}, tap(box.Button2))
                End Sub)
        Assert.Equal("new@mail.example", Scalar("SELECT Email FROM Users WHERE Username='dvmail'"))
        ' cbregsys35.dat under Root\windows is rewritten as two lines: the username, then the new
        ' email.
        Assert.Equal({"dvmail", "new@mail.example"}, File.ReadAllLines(Path.Combine(Root, "windows", "cbregsys35.dat")))
        ' In the running program the new address is held in dataaccess.userpword.
        Run(Sub() Assert.Equal("new@mail.example", GalnoTix.dataaccess.userpword))
    End Sub

    <Fact>
    Public Sub CountryIsChanged()
        NewUser("dvland")
        Open("dvland")
        Profile(Sub(box, tap)
                    ' Button3 is tapped once before the country is picked, the same pattern as for
                    ' the other profile buttons.
                    tap(box.Button3)
                    ' The selection only takes if SelectedItem matches an item of the combo box.
                    box.ComboBoxLocation.SelectedItem = "FRANCE"
                    Assert.Equal({"Country has been changed"}, tap(box.Button3))
                End Sub)
        Assert.Equal("FRANCE", Scalar("SELECT Location FROM Users WHERE Username='dvland'"))
        Run(Sub() Assert.Equal("FRANCE", GalnoTix.dataaccess.userlocation))
    End Sub

    <Fact>
    Public Sub LeaderboardRanksByEarnedAndSkipsAdmin()
        ' Earned values far above those of other test users put these users at the top, with Admin
        ' between the two.
        NewUser("dvlead1", earned:=9000003)
        NewUser("Admin", earned:=9000002)
        NewUser("dvlead2", earned:=9000001)
        NewUser("dvlead3")
        Open("dvlead3")
        Run(Sub() Click(UI.CxButtonOption1))
        Dim lines As String() = Nothing
        ' Entry 2 of the account screen opens the Account box with the board in ListBox1. The
        ' board is copied and the box is closed through MenuItem1 in the same handler.
        Run(Sub() Pick(UI.TouchListBoxMain, 2),
            Sub(box)
                lines = CType(box, GalnoTix.Account).ListBox1.Items.Cast(Of String)().ToArray()
                CType(box, GalnoTix.Account).MenuItem1.PerformClick()
            End Sub)
        ' Each line reads rank, dot, name, " = CX$" and the amount earned. The rank is worked out
        ' from dvlead1's position: at index 0 the line must read "1.dvlead1". dvlead2 must follow
        ' at the next rank, so Admin, though it earned more than dvlead2, holds no place between
        ' them.
        Dim first As Integer = Array.FindIndex(lines, Function(l) l.EndsWith(".dvlead1 = CX$9000003"))
        Assert.Equal((first + 1) & ".dvlead1 = CX$9000003", lines(first))
        Assert.Equal((first + 2) & ".dvlead2 = CX$9000001", lines(first + 1))
        ' The name Admin must not appear on any line of the board.
        Assert.DoesNotContain(lines, Function(l) l.Contains(".Admin ="))
    End Sub

    <Fact>
    Public Sub StatsCountRegisteredUsers()
        NewUser("dvstats")
        Open("dvstats")
        Run(Sub() Click(UI.CxButtonOption1))
        ' The count is read from the database at the moment of the check, and entry 3 must show it
        ' as "<n> Registered Users".
        Assert.Equal({Scalar("SELECT COUNT(*) FROM Users") & " Registered Users"}, Run(Sub() Pick(UI.TouchListBoxMain, 3)))
    End Sub

    <Fact>
    Public Sub SettingsEntriesStepThroughTheirValues()
        ' CX$2000 earned is enough to toggle the ads entry, which AdsSettingNeedsCX2000Earned
        ' refuses at CX$1990.
        NewUser("dvset", earned:=2000)
        Open("dvset")
        Run(Sub() Click(UI.CxButtonOption2))
        ' Entries 0, 2, 3, 4 and 5 to 7 each cycle through their own values. Entry 1 is a folder
        ' and goes through the dialog instead.
        Cycle(0, "FREE / DEMO", "FREE", "DEMO")
        Cycle(2, "OFF", "ON")
        Cycle(3, "OFF", "ON")
        Cycle(4, "Top 10", "Top 20", "Top 30", "Top 40", "Top 50")
        For entry As Integer = 5 To 7
            Cycle(entry, "10", "15", "20", "25", "30")
        Next
        ' The CABS folder in force is kept so the dialog can set it back at the end.
        Dim folder As String = Settings()(1)
        Run(Sub() Pick(UI.TouchListBoxMain, 1), ChooseFolder("\Storage Card\CABS"))
        Run(Sub() Assert.Equal("\Storage Card\CABS", UI.TouchListBoxMain.Items(1).SubText))
        ' The chosen folder is in force at once in vars.storecabs, not only on screen.
        Assert.Equal("\Storage Card\CABS", Settings()(1))
        Run(Sub() Pick(UI.TouchListBoxMain, 1), ChooseFolder(folder))
    End Sub

    <Fact>
    Public Sub AdsSettingNeedsCX2000Earned()
        ' CX$1990 earned is refused, and all eight settings stay as they were.
        NewUser("dvads", earned:=1990)
        Open("dvads")
        Run(Sub() Click(UI.CxButtonOption2))
        Dim before As String() = Settings()
        Assert.Equal({"CX$ Earned must be greater than CX$2000 to disable Ads"}, Run(Sub() Pick(UI.TouchListBoxMain, 3)))
        Assert.Equal(before, Settings())
    End Sub

    <Fact>
    Public Sub SavedSettingsAreInForceAtTheNextLogIn()
        Dim file As String = Path.Combine(Root, "windows", "CX50Settings.dat")
        ' The settings file may already exist. Its bytes are kept so Finally can put it back
        ' exactly, or delete it if there was none.
        Dim kept As Byte() = If(IO.File.Exists(file), IO.File.ReadAllBytes(file), Nothing)
        NewUser("dvsave", earned:=2000)
        Open("dvsave")
        Dim original As String() = Settings()
        Try
            Run(Sub() Click(UI.CxButtonOption2))
            ' Every entry except the folder is tapped once. Each has at least two values, so every
            ' setting changes.
            Dim tapAll As Action = Sub()
                                       Run(Sub()
                                               For Each entry As Integer In {0, 2, 3, 4, 5, 6, 7}
                                                   Pick(UI.TouchListBoxMain, entry)
                                               Next
                                           End Sub)
                                   End Sub
            tapAll()
            ' The folder is set separately, because entry 1 opens a dialog.
            Run(Sub() Pick(UI.TouchListBoxMain, 1), ChooseFolder("\Storage Card\CABS"))
            Dim saved As String() = Settings()
            ' CxButtonControl2 on Settings saves and reports it, and the file must then hold the
            ' eight values in Settings() order.
            Assert.Equal({"Settings saved"}, Run(Sub() Click(UI.CxButtonControl2)))
            Assert.Equal(saved, IO.File.ReadAllLines(file))
            ' A second round of taps and the old folder make the values in force differ from the
            ' saved ones before the restart.
            tapAll()
            Run(Sub() Pick(UI.TouchListBoxMain, 1), ChooseFolder(original(1)))
            Assert.NotEqual(saved, Settings())
            ' Open restarts the program because a user is logged in, and the values in force after
            ' the new start must be the saved ones.
            Open("dvsave")
            Assert.Equal(saved, Settings())
        Finally
            If kept Is Nothing Then IO.File.Delete(file) Else IO.File.WriteAllBytes(file, kept)
            ' The shared globals hold the saved values after the restart, so they are set back to
            ' what the test found for later tests.
            Run(Sub()
                    GalnoTix.dataaccess.profile_license = original(0)
                    GalnoTix.vars.storecabs = original(1)
                    GalnoTix.dataaccess.profile_MaxScreen = CBool(original(2))
                    GalnoTix.dataaccess.profile_ShowADS = CBool(original(3))
                    GalnoTix.vars.picksamnt = original(4)
                    GalnoTix.vars.nooftitles = CInt(original(5))
                    GalnoTix.vars.nooftopics = CInt(original(6))
                    GalnoTix.vars.noofwallpapers = CInt(original(7))
                End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub UninstallRemovesTheApp()
        ' InstalledApps.txt under Root\windows holds one app per line, and main menu entry 3 lists
        ' the apps in quotes.
        Dim apps As String = Path.Combine(Root, "windows", "InstalledApps.txt")
        File.WriteAllLines(apps, {"Tetris Mobile", "Notes"})
        NewUser("dvapps")
        Open("dvapps")
        Run(Sub() Pick(UI.TouchListBoxMain, 3))
        Assert.Equal({"""Tetris Mobile""", """Notes"""}, Items())
        titles.Clear()
        ' Entry 1 is Notes. The confirm box shows "Uninstall" and the quoted name, Yes answers it,
        ' and a second message reports the removal.
        Assert.Equal({"Uninstall" & vbCr & """Notes""", """Notes"" uninstalled"}, Run(Sub() Pick(UI.TouchListBoxMain, 1), Yes))
        ' Answer records the confirm box's title, "Are you sure ?".
        Assert.Equal({"Are you sure ?"}, titles)
        Assert.Equal({"""Tetris Mobile"""}, Items())
        ' The line is removed from the file as well as from the list.
        Assert.Equal({"Tetris Mobile"}, File.ReadAllLines(apps))
    End Sub

    <Fact>
    Public Sub CabsAreListedAndDeleted()
        ' The folder holds two .cab files and one other file, and only the .cab files may be
        ' listed.
        Dim folder As String = CabFolder("cabs1", "a.cab", "b.cab", "c.txt")
        NewUser("dvcabs")
        Open("dvcabs")
        ' SetCabsFolder changes vars.storecabs, so the old value is kept and set back in Finally.
        Dim original As String = Settings()(1)
        Try
            SetCabsFolder(folder)
            ' Main menu entry 4 opens the CABS screen without a message, and CxButtonOption1 then
            ' shows the folder.
            Assert.Empty(Run(Sub() Pick(UI.TouchListBoxMain, 4)))
            Run(Sub() Assert.Equal("CABS : " & folder, UI.CxButtonOption1.Text))
            Dim cabs As String() = Items()
            ' The test does not fix the list order, so the names are compared sorted, and later
            ' steps use the order shown.
            Assert.Equal({"a.cab", "b.cab"}, cabs.OrderBy(Function(c) c))
            ' Nothing is tapped in the new list: Delete does nothing.
            Assert.Empty(Run(Sub() Click(UI.CxButtonControl2)))
            Assert.Equal(cabs, Items())
            ' Picking entry 0 selects the first cab shown. After that cab is deleted, Delete again
            ' does nothing, because the selection does not pass to the remaining cab.
            Run(Sub() Pick(UI.TouchListBoxMain, 0))
            Assert.Equal({cabs(0) & " has been deleted"}, Run(Sub() Click(UI.CxButtonControl2)))
            Assert.Empty(Run(Sub() Click(UI.CxButtonControl2)))
            Assert.Equal({cabs(1)}, Items())
            ' On disk only the selected cab is gone, and c.txt, never listed, is untouched.
            Assert.Equal({cabs(1), "c.txt"}, Directory.GetFiles(Path.Combine(Root, "cabs1")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        Finally
            Run(Sub() GalnoTix.vars.storecabs = original)
        End Try
    End Sub

    <Fact>
    Public Sub FailedCabDeleteNamesTheCabAndMissingFolderStops()
        Dim folder As String = CabFolder("cabs2", "a.cab", "b.cab")
        NewUser("dvcabs2")
        Open("dvcabs2")
        Dim original As String = Settings()(1)
        Try
            SetCabsFolder(folder)
            ' The CABS screen opens, and entry 1 is selected before the file behind it is swapped.
            Run(Sub() Pick(UI.TouchListBoxMain, 4))
            Run(Sub() Pick(UI.TouchListBoxMain, 1))
            Dim cab As String = Items()(1)
            ' A folder in the CAB's place: the delete fails as for a CAB in use.
            Dim file As String = Path.Combine(Root, "cabs2", cab)
            ' With a directory at the cab's path, deleting it as a file fails, and the message
            ' must name the cab.
            IO.File.Delete(file)
            Directory.CreateDirectory(file)
            Assert.Equal({"Error coult not remove " & cab}, Run(Sub() Click(UI.CxButtonControl2)))
            ' Removing the whole folder and going back to the main menu makes the next open of the
            ' CABS screen show "Cannot find directory" while the main menu stays.
            Directory.Delete(Path.Combine(Root, "cabs2"), True)
            Run(Sub() Click(UI.CxButtonControl1))
            Assert.Equal({"Cannot find directory"}, Run(Sub() Pick(UI.TouchListBoxMain, 4)))
            Run(Sub() Assert.Equal("MainMenu", UI.Tag))
        Finally
            Run(Sub() GalnoTix.vars.storecabs = original)
        End Try
    End Sub

    ''' <summary>The size in bytes of the disk that holds folder, as df gives it.</summary>
    Private Function DiskSize(ByVal folder As String) As Long
        ' df prints a header line and then the size in bytes (-B1) of the file system that holds
        ' folder, and the split on line feeds takes the second line. The quotes keep a path with
        ' spaces, such as /Storage Card, as one argument.
        Using df As Process = Process.Start(New ProcessStartInfo("df", "-B1 --output=size """ & folder & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return CLng(df.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)(1))
        End Using
    End Function

    <Fact>
    Public Sub MemoryAndStorageShowThisMachinesFigures()
        NewUser("dvmem")
        Open("dvmem")
        ' MemTotal in /proc/meminfo is given in kibibytes, so it is multiplied by 1024 to get
        ' bytes.
        Dim memory As Long = CLng(File.ReadAllLines("/proc/meminfo").First(Function(l) l.StartsWith("MemTotal:")).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1)) * 1024
        Dim disk As Long = DiskSize(Root)
        Dim shown As List(Of String) = Run(Sub() Pick(UI.TouchListBoxMain, 5))
        Assert.Single(shown)
        ' Sizes are shown in megabytes, bytes / 1,000,000 in the ####.0 format, so 8,192,000,000
        ' bytes shows as "8192.0". Free amounts change while the test runs, so only their shape is
        ' matched. The memory percent has a space before %, the storage percent does not.
        Assert.Matches("^Memory\rAvailable " & Regex.Escape(Format(CDec(memory / 1000000), "####.0")) & " MB\rFree [\d.,]+ MB \(\d+ %\)\r\r" &
                       "Device Storage\rAvailable " & Regex.Escape(Format(CDec(disk / 1000000), "####.0")) & " MB\rFree [\d.,]+ MB \(\d+%\)\r\r$", shown(0))
        ' A storage card is a folder at the root, "\Storage Card" on the handheld.
        Directory.CreateDirectory("/Storage Card")
        Try
            ' The card's file system size is expected in a third block, which must end the text.
            Dim card As Long = DiskSize("/Storage Card")
            shown = Run(Sub() Pick(UI.TouchListBoxMain, 5))
            Assert.Single(shown)
            Assert.Matches("\r\rStorage Card\rAvailable " & Regex.Escape(Format(CDec(card / 1000000), "####.0")) & " MB\rFree [\d.,]+ MB \(\d+%\)$", shown(0))
        Finally
            ' The card folder is removed even when a check fails, so other tests find no storage
            ' card.
            Directory.Delete("/Storage Card")
        End Try
    End Sub

    <Fact>
    Public Sub RebootAsksAndResetsTheDevice()
        NewUser("dvboot")
        Open("dvboot")
        Dim log As String = Path.Combine(Root, "windows", "reset.log")
        ' The number of lines in reset.log under Root\windows is recorded first, with a missing
        ' file counting as zero.
        Dim before As Integer = If(File.Exists(log), File.ReadAllLines(log).Length, 0)
        titles.Clear()
        ' Answering No (button2) leaves the form visible and the log unchanged, and the box's
        ' message is "Are you sure ?".
        Assert.Equal({"Are you sure ?"}, Run(Sub() Pick(UI.TouchListBoxMain, 6), Answer("button2")))
        Run(Sub() Assert.True(UI.Visible))
        Assert.Equal(before, If(File.Exists(log), File.ReadAllLines(log).Length, 0))
        Assert.Equal({"Are you sure ?"}, Run(Sub() Pick(UI.TouchListBoxMain, 6), Yes))
        ' titles was cleared before the No answer, so it holds the title of both confirm boxes.
        Assert.Equal({"ReBoot Device !", "ReBoot Device !"}, titles)
        ' After Yes the program ends and the log has exactly one more line. Harness.Start then
        ' brings the program back.
        Assert.True(WaitForExit())
        Assert.Equal(before + 1, File.ReadAllLines(log).Length)
        Harness.Start()
    End Sub

    <Fact>
    Public Sub MinimizeMinimizesTheMainForm()
        NewUser("dvmin")
        Open("dvmin")
        ' Mono reads WindowState back from the window manager, and Xvfb has none: the state the
        ' form was set to is Mono's window_state field.
        Dim requested As Reflection.FieldInfo = GetType(Form).GetField("window_state", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' The state before the click is set back afterwards, so later tests find the form as it
        ' was.
        Run(Sub()
                Dim state As FormWindowState = UI.WindowState
                Click(UI.CxButtonControl2)
                Assert.Equal(FormWindowState.Minimized, requested.GetValue(UI))
                UI.WindowState = state
            End Sub)
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgram()
        NewUser("dvexit")
        Open("dvexit")
        ' CxButtonControl3 on the main menu ends the program, and after the exit the shared
        ' connection must be Closed.
        Run(Sub() Click(UI.CxButtonControl3))
        Assert.True(WaitForExit())
        Assert.Equal(ConnectionState.Closed, GalnoTix.dataaccess.galnotixcon.State)
        Harness.Start()
    End Sub

    <Fact>
    Public Sub MenuSpeaksTheLanguageOfTheCulture()
        ' The language code in force is kept so the end of the test can check that it comes back.
        Dim language As String = GalnoTix.APIS.ISOLangCode
        NewUser("dvlang")
        Try
            ' Open restarts in de-DE before logging in, and the first main menu entry must then be
            ' in German.
            Open("dvlang", New CultureInfo("de-DE"))
            Run(Sub() Assert.Equal("de", GalnoTix.APIS.ISOLangCode))
            Assert.Equal("Software anzeigen", Items()(0))
        Finally
            ' Restarting with the current culture in Finally brings the language back even when an
            ' assertion above fails.
            Open("dvlang", CultureInfo.CurrentCulture)
        End Try
        Run(Sub() Assert.Equal(language, GalnoTix.APIS.ISOLangCode))
        Assert.Equal("Browse Software", Items()(0))
    End Sub
End Class
