''' <summary>
''' The login form: start, log in, remember details, register and the terms.
''' </summary>
Public Class LoginTests
    Public Sub New()
        Harness.Start()
    End Sub

    <Fact>
    Public Sub LogInShowsTheMainMenuWithTheStoredBalanceAndSpeed()
        Sql("INSERT INTO Users (Username, Location, Email, AdminLevel, LogCount, Age, Gender, CXDollars, DownloadSpeed, CXBalance) VALUES ('alice', 'Spain', 'Alice@Example.com', 0, 3, '30', 'Female', 50, 'pro', 1200)")
        Assert.Empty(LogIn("ALICE", "alice@example.com"))
        Run(Sub()
                Assert.True(UI.Visible)
                Assert.Equal("MainMenu", UI.Tag)
                Assert.Equal(7, UI.TouchListBoxMain.Items.Count)
                Assert.Equal("Browse Software", UI.TouchListBoxMain.Items(0).Text)
                Assert.Equal("pro", GalnoTix.vars.downloadspeed)
                Assert.InRange(GalnoTix.vars.cxbalance, 1200, 1201)
            End Sub)
        Assert.Equal(4, CInt(Scalar("SELECT LogCount FROM Users WHERE Username='alice'")))
    End Sub
End Class
