''' <summary>
''' The login form: start, log in, remember details, register and the terms.
''' </summary>
Public Class LoginTests
    Private ReadOnly windows As String

    Public Sub New()
        Harness.Start()
        ' Path.Combine puts the folder under Harness.Root, which is only read after Harness.Start
        ' has run in the line above. The remember and register tests look for their data files in
        ' this folder.
        windows = Path.Combine(Harness.Root, "windows")
    End Sub

    <Fact>
    Public Sub LogInShowsTheMainMenuAndCountsTheLogin()
        ' The stored name is lower case and the email mixed case, but the login below sends an
        ' upper-case name and a lower-case email. So both look-ups are expected to ignore case.
        ' LogCount starts at 3, so one successful login must leave 4, as checked at the end.
        Sql("INSERT INTO Users (Username, Location, Email, AdminLevel, LogCount, Age, Gender, CXDollars, DownloadSpeed, CXBalance) VALUES ('alice', 'Spain', 'Alice@Example.com', 0, 3, '30', 'Female', 50, 'std', 1200)")
        Assert.Empty(LogIn("ALICE", "alice@example.com"))
        Run(Sub()
                Assert.True(UI.Visible)
                Assert.Equal("MainMenu", UI.Tag)
                ' The main menu is expected to hold seven entries, with Browse Software first.
                Assert.Equal(7, UI.TouchListBoxMain.Items.Count)
                Assert.Equal("Browse Software", UI.TouchListBoxMain.Items(0).Text)
                Assert.Equal("Account", UI.CxButtonOption1.Text)
            End Sub)
        Assert.Equal(4, CInt(Scalar("SELECT LogCount FROM Users WHERE Username='alice'")))
    End Sub

    <Fact>
    Public Sub LogInRefusesAnUnknownNameAndAWrongEmail()
        NewUser("carol")
        ' With only a name given, an unknown name fails with its own message. A known name with
        ' the wrong email fails with "Email not found". After both failures the startup form is
        ' still showing.
        Assert.Equal({"Username not found"}, LogIn("nobody"))
        Assert.Equal({"Email not found"}, LogIn("carol", "carol@elsewhere.com"))
        Run(Sub() Assert.True(GalnoTix.Program.fstartup.Visible))
    End Sub

    <Fact>
    Public Sub RememberedDetailsFillTheLoginFormAtStart()
        ' This file holds the remembered name and email, one per line with the name first, as the
        ' assert below reads it back.
        Dim remembered As String = Path.Combine(windows, "cbloginsys35.dat")
        ShowLogin()
        Run(Sub()
                GalnoTix.Program.fstartup.TextBoxUserName.Text = "dave"
                GalnoTix.Program.fstartup.TextBoxemail.Text = "dave@example.com"
                Click(GalnoTix.Program.fstartup.CheckBoxremember)
            End Sub)
        Assert.Equal({"dave", "dave@example.com"}, File.ReadAllLines(remembered))
        Run(Sub()
                ' A fresh startup form acts as a restart: on Show it must refill both boxes from
                ' the file and tick the remember box.
                Dim restarted As New GalnoTix.startup
                restarted.Show()
                Assert.Equal("dave", restarted.TextBoxUserName.Text)
                Assert.Equal("dave@example.com", restarted.TextBoxemail.Text)
                Assert.True(restarted.CheckBoxremember.Checked)
                ' Editing a restored field is expected to untick the box and delete the file, so
                ' changed details are never restored later.
                restarted.TextBoxemail.Text = "other@example.com"
                Assert.False(restarted.CheckBoxremember.Checked)
                Assert.False(File.Exists(remembered))
                restarted.Dispose()
            End Sub)
    End Sub

    <Fact>
    Public Sub RegisterAddsTheUserAndFillsTheLoginForm()
        ' The file is deleted first, so the register menu opens the form rather than the
        ' already-registered reply seen at the end of this test.
        File.Delete(Path.Combine(windows, "cbregsys35.dat"))
        ShowLogin()
        ' The existing user "taken" is what the duplicate-name check compares against.
        NewUser("taken")
        Dim form As GalnoTix.register = Nothing
        Run(Sub()
                GalnoTix.Program.fstartup.MenuItem2.PerformClick()
                form = Forms.register
                Assert.True(form.Visible)
            End Sub)
        ' submit fills name and email, then presses the form's MenuItem2. It returns what Run
        ' collects, which the asserts compare with message texts.
        Dim submit = Function(name As String, email As String) Run(Sub()
                                                                        form.TextBoxUserName.Text = name
                                                                        form.TextBoxemail.Text = email
                                                                        form.MenuItem2.PerformClick()
                                                                    End Sub)
        ' "eve" with no country, age or gender gives no message at all. "evelyn" below then meets
        ' the checks in order: email, country, age, gender.
        Assert.Empty(submit("eve", "eve@example.com"))
        Assert.Equal({"Invalid Email"}, submit("evelyn", "eve.example.com"))
        Assert.Equal({"Select your country"}, submit("evelyn", "eve@example.com"))
        ' The country item keeps its trailing spaces, and they are stored as they are (see the row
        ' check further down).
        Run(Sub() form.ComboBoxLocation.SelectedItem = "OMAN   ")
        Assert.Equal({"Select your age"}, submit("evelyn", "eve@example.com"))
        Run(Sub() form.ComboBoxAge.SelectedItem = "30")
        Assert.Equal({"Select Male or Female"}, submit("evelyn", "eve@example.com"))
        Run(Sub() form.Radiobuttonfemale.Checked = True)
        Assert.Empty(submit("Admin", "eve@example.com"))
        ' "TAKEN" clashes with "taken", so the duplicate check ignores case.
        Assert.Equal({"This username has already been taken, try another."}, submit("TAKEN", "eve@example.com"))
        ' Without the server the look-up fails: the message shows and OK can be tapped again.
        Run(Sub() GalnoTix.dataaccess.galnotixcon.Close())
        Assert.Equal({"Error connecting to server, server or your internet connection may be down"}, submit("evelyn", "eve@example.com"))
        Run(Sub()
                Assert.True(form.MenuItem2.Enabled)
                Assert.False(form.Labelstatus.Visible)
                ' The connection is reopened so the final submit can succeed.
                GalnoTix.dataaccess.galnotixcon.Open()
            End Sub)
        Assert.Equal({"Registration sucessful"}, submit("evelyn", "eve@example.com"))
        ' The five columns are joined with || so one comparison checks them all. The values 'std'
        ' and 0 come from registration, since the form never sets them.
        Assert.Equal("OMAN   |30|Female|std|0", Scalar("SELECT Location || '|' || Age || '|' || Gender || '|' || DownloadSpeed || '|' || CXBalance FROM Users WHERE Username='evelyn'"))
        Run(Sub()
                Assert.Equal("evelyn", GalnoTix.Program.fstartup.TextBoxUserName.Text)
                Assert.Equal("eve@example.com", GalnoTix.Program.fstartup.TextBoxemail.Text)
            End Sub)
        ' Once registered, the startup form's MenuItem2 answers with a message naming the email,
        ' which begins after a vbCr.
        Dim again = Run(Sub() GalnoTix.Program.fstartup.MenuItem2.PerformClick())
        Assert.StartsWith("You have already registered with" & vbCr & "Email 'eve@example.com'", again.Single())
    End Sub

    <Fact>
    Public Sub TermsOpenFromTheLoginForm()
        ShowLogin()
        Run(Sub()
                ' Button1 opens the licence form, which is hidden again so it is not left on
                ' screen.
                Click(GalnoTix.Program.fstartup.Button1)
                Assert.True(Forms.license.Visible)
                Forms.license.Hide()
            End Sub)
    End Sub
End Class
