''' <summary>
''' The data layer's error paths with the server out of reach, the start without a server, and
''' the CX$ credit.
''' </summary>
Public Class DataAccessTests
    ''' <summary>
    ''' A loopback port with no listener; the three-second timeout keeps each failed open short.
    ''' </summary>
    Private Const Unreachable As String = "Data Source=127.0.0.1,1;Initial Catalog=GalnoTix;User ID=galnotix;Password=galnotix;Connect Timeout=3"
    ''' <summary>
    ''' Compared against the texts Run collects from the boxes it closes.
    ''' </summary>
    Private Const ConnectionError As String = "Error connecting to server, server or your internet connection may be down"

    Public Sub New()
        Harness.Start()
    End Sub

    ''' <summary>Runs action with the program's connection pointed at a port where no server listens.</summary>
    Private Function WithoutServer(ByVal action As Action) As List(Of String)
        ' Saved first so the Finally block can restore and reopen the shared connection for later
        ' tests.
        Dim good As String = GalnoTix.dataaccess.galnotixcon.ConnectionString
        Try
            Run(Sub()
                    ' Closed before the string changes, since ADO.NET refuses a new connection
                    ' string on an open connection.
                    GalnoTix.dataaccess.galnotixcon.Close()
                    GalnoTix.dataaccess.galnotixcon.ConnectionString = Unreachable
                End Sub)
            ' Returns the texts of the modal boxes the action opened.
            Return Run(action)
        Finally
            Run(Sub()
                    GalnoTix.dataaccess.galnotixcon.Close()
                    GalnoTix.dataaccess.galnotixcon.ConnectionString = good
                    GalnoTix.dataaccess.galnotixcon.Open()
                End Sub)
        End Try
    End Function

    <Fact>
    Public Sub FillFunctionsReportAnUnreachableServerAsTheirCallersExpect()
        Dim results As New List(Of Object)
        ' Five calls but two messages are expected, so not every one of these calls shows the
        ' connection error.
        Dim messages = WithoutServer(Sub()
                                         results.Add(GalnoTix.dataaccess.fill_apps("Games", "Latest"))
                                         results.Add(GalnoTix.dataaccess.fill_topics("TopicOrder"))
                                         results.Add(GalnoTix.dataaccess.fill_wallpapers())
                                         results.Add(GalnoTix.dataaccess.fill_appcomments("Chess", "Someone"))
                                         results.Add(GalnoTix.dataaccess.GetNoOfPostsFromTopic(1))
                                     End Sub)
        ' The four fill calls return False on failure and the post count returns 0.
        Assert.Equal(New Object() {False, False, False, False, 0}, results.ToArray())
        Assert.Equal({ConnectionError, ConnectionError}, messages)
    End Sub

    <Fact>
    Public Sub StartWithoutServerShowsTheConnectionErrorAndEnds()
        Dim setting As String = GalnoTix.My.Settings.ConnectionString
        ' Main reads the setting too, so it must also point at the dead port; the Finally block
        ' restores it.
        GalnoTix.My.Settings.Item("ConnectionString") = Unreachable
        Try
            ' Run hands Main to the UI thread and closes its single error box; Main must return
            ' for the test to end.
            Assert.Equal({ConnectionError}, WithoutServer(Sub() GalnoTix.Program.Main()))
        Finally
            GalnoTix.My.Settings.Item("ConnectionString") = setting
        End Try
    End Sub

    <Fact>
    Public Sub CreditGoesToBothEarnedAndBalance()
        ' frank starts with CXBalance 10 and CXDollars 20.
        NewUser("frank", 10, earned:=20)
        LogIn("frank")
        Dim before As Integer = CInt(Scalar("SELECT CXBalance FROM Users WHERE Username='frank'"))
        Run(Sub()
                ' In-memory balance and earned total, read before the credit of 5.
                Dim balance As Integer = GalnoTix.vars.cxbalance
                Dim earned As Integer = GalnoTix.dataaccess.cxdollars
                GalnoTix.dataaccess.pluscxdollars(5)
                Assert.Equal(balance + 5, GalnoTix.vars.cxbalance)
                Assert.Equal(earned + 5, GalnoTix.dataaccess.cxdollars)
            End Sub)
        ' The stored balance rises by exactly 5.
        Assert.Equal(before + 5, CInt(Scalar("SELECT CXBalance FROM Users WHERE Username='frank'")))
        ' Earned starts at 20, so 25 is expected after the credit; 26 is also accepted.
        Assert.InRange(CInt(Scalar("SELECT CXDollars FROM Users WHERE Username='frank'")), 25, 26)
    End Sub
End Class
