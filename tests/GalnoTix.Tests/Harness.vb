Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs the program as its Sub Main starts it, on one UI thread, against the SQL Server stand-in
''' on a fresh database and a loopback web server for pictures, CABs and themes. The handheld's
''' root is a new folder, the current directory.
''' </summary>
Friend Module Harness
    Public Root As String
    Public Repo As String
    ''' <summary>What the web server serves, by path under its root, and the paths asked for.</summary>
    Public ReadOnly WebFiles As New Dictionary(Of String, Byte())
    Public ReadOnly WebRequests As New List(Of String)
    Private marshal As Control
    Private uiThread As Thread
    Private ReadOnly mainEnded As New ManualResetEvent(False)
    Private ReadOnly mainAgain As New AutoResetEvent(False)
    Private mainCulture As Globalization.CultureInfo
    Private sqlServer As Process
    Private web As HttpListener
    Private connection As SqlConnection

    Public ReadOnly Property Forms As GalnoTix.My.MyProject.MyForms
        Get
            Return GalnoTix.My.MyProject.Forms
        End Get
    End Property

    Public ReadOnly Property UI As GalnoTix.UIForm
        Get
            Return Forms.UIForm
        End Get
    End Property

    Public Sub Start()
        If Root IsNot Nothing Then
            StartProgram()
            Return
        End If
        Repo = Path.GetDirectoryName(GetType(Harness).Assembly.Location)
        Do Until Directory.Exists(Path.Combine(Repo, "stubs"))
            Repo = Path.GetDirectoryName(Repo.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Root = Path.Combine(Path.GetTempPath(), "galnotix-tests-" & Process.GetCurrentProcess().Id)
        Directory.CreateDirectory(Path.Combine(Root, "windows"))
        Environment.CurrentDirectory = Root
        File.Copy(Path.Combine(Repo, "stubs", "iexplore", "bin", "Debug", "net48", "iexplore.exe"), Path.Combine(Root, "windows", "iexplore.exe"))

        Dim builder As New SqlConnectionStringBuilder(GalnoTix.My.Settings.ConnectionString)
        Dim port As String = FreePort().ToString
        builder.DataSource = "127.0.0.1," & port
        GalnoTix.My.Settings.Item("ConnectionString") = builder.ConnectionString
        GalnoTix.My.Settings.Item("urlhead") = "http://127.0.0.1:" & FreePort() & "/"
        sqlServer = Process.Start(New ProcessStartInfo("dotnet", String.Join(" ", {
            Path.Combine(Repo, "stubs", "SqlServerStandIn", "bin", "Debug", "net10.0", "SqlServerStandIn.dll"), port,
            Path.Combine(Root, "galnotix.db"), Path.Combine(Repo, "GalnoTix", "src", "Database", "schema.sql")})) With {.UseShellExecute = False})
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub(s, e) StopServers()
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub(s, e) StopServers()
        For tries As Integer = 1 To 100
            Try
                Using client As New TcpClient("127.0.0.1", CInt(port))
                End Using
                Exit For
            Catch ex As SocketException
                Thread.Sleep(200)
            End Try
        Next
        connection = New SqlConnection(GalnoTix.My.Settings.ConnectionString)
        connection.Open()

        web = New HttpListener
        web.Prefixes.Add(GalnoTix.My.Settings.urlhead)
        web.Start()
        Dim server As New Thread(AddressOf Serve) With {.IsBackground = True}
        server.Start()
        StartProgram()
    End Sub

    Private Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    Private Sub Serve()
        Do
            Dim context As HttpListenerContext = web.GetContext()
            Dim name As String = Uri.UnescapeDataString(context.Request.Url.AbsolutePath.TrimStart("/"c))
            SyncLock WebRequests
                WebRequests.Add(name)
            End SyncLock
            Dim body As Byte() = Nothing
            If WebFiles.TryGetValue(name, body) Then
                context.Response.OutputStream.Write(body, 0, body.Length)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        Loop
    End Sub

    Public Sub StopServers()
        Try
            If sqlServer IsNot Nothing AndAlso Not sqlServer.HasExited Then sqlServer.Kill()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Starts Sub Main on the UI thread unless it is running, and waits for the login form; a
    ''' culture given is the UI thread's while this run lasts. One UI thread serves every run:
    ''' Mono's Application.Exit posts its quit to the thread that first used Windows Forms.
    ''' </summary>
    Public Sub StartProgram(Optional ByVal culture As Globalization.CultureInfo = Nothing)
        If uiThread IsNot Nothing AndAlso Not mainEnded.WaitOne(0) Then Return
        ' A handheld restart drops the connection; Reboot leaves it open in this process.
        GalnoTix.dataaccess.galnotixcon.Close()
        mainCulture = culture
        mainEnded.Reset()
        If uiThread Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            uiThread = New Thread(Sub()
                                      Dim original As Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
                                      marshal = New Control
                                      marshal.CreateControl()
                                      ready.Set()
                                      Do
                                          Thread.CurrentThread.CurrentCulture = If(mainCulture, original)
                                          GalnoTix.Program.Main()
                                          mainEnded.Set()
                                          mainAgain.WaitOne()
                                      Loop
                                  End Sub)
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.IsBackground = True
            uiThread.Start()
            ready.WaitOne()
        Else
            mainAgain.Set()
        End If
        WaitFor(Function() GalnoTix.Program.fstartup IsNot Nothing AndAlso Not GalnoTix.Program.fstartup.IsDisposed AndAlso GalnoTix.Program.fstartup.Visible)
    End Sub

    ''' <summary>
    ''' Waits up to ten seconds for the program's message loop to end, as Application.Exit ends it;
    ''' whether it ended.
    ''' </summary>
    Public Function WaitForExit() As Boolean
        Return mainEnded.WaitOne(10000)
    End Function

    ''' <summary>
    ''' Polls the condition on the UI thread for up to ten seconds.
    ''' </summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean))
        For tries As Integer = 1 To 200
            Dim met As Boolean = False
            Run(Sub() met = condition())
            If met Then Return
            Thread.Sleep(50)
        Next
        Throw New TimeoutException("condition not met")
    End Sub

    ''' <summary>
    ''' Runs action on the UI thread. Every modal box it opens is handed to answer, or closed, and
    ''' the texts of all of them are returned, message boxes and glass dialogs alike.
    ''' </summary>
    Public Function Run(ByVal action As Action, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim failure As Exception = Nothing
        marshal.Invoke(New MethodInvoker(
            Sub()
                Dim seen As New List(Of Form)
                Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler timer.Tick,
                    Sub()
                        For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                            If box.Modal AndAlso box.Visible AndAlso Not seen.Contains(box) Then
                                seen.Add(box)
                                texts.Add(BoxText(box))
                                If answer IsNot Nothing Then answer(box) Else box.Close()
                            End If
                        Next
                    End Sub
                timer.Start()
                Try
                    action()
                Catch ex As Exception
                    failure = ex
                End Try
                timer.Dispose()
            End Sub))
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Return texts
    End Function

    Private Function BoxText(ByVal box As Form) As String
        Dim label As Control() = box.Controls.Find("text", True)
        If label.Length > 0 Then Return label(0).Text.Replace(vbCrLf, vbCr)
        Dim field As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If field IsNot Nothing Then Return CStr(field.GetValue(box))
        Return box.Text
    End Function

    ''' <summary>Answers a glass dialog with its first (OK) or second button.</summary>
    Public Function Press(ByVal button As String) As Action(Of Form)
        Return Sub(box) CType(box.Controls.Find(button, True)(0), Button).PerformClick()
    End Function

    ''' <summary>
    ''' A user in the database; e-mail is name@example.com.
    ''' </summary>
    Public Sub NewUser(ByVal name As String, Optional ByVal balance As Integer = 0, Optional ByVal speed As String = "pro", Optional ByVal earned As Integer = 0)
        Sql("INSERT INTO Users (Username, Location, Email, AdminLevel, LogCount, Age, Gender, CXDollars, DownloadSpeed, CXBalance) VALUES (@p0, 'Spain', @p1, 0, 0, '30', 'Female', @p2, @p3, @p4)", name, name & "@example.com", earned, speed, balance)
    End Sub

    ''' <summary>
    ''' Types name and e-mail into the login form, shown anew as Sub Main shows it if an earlier
    ''' login disposed it, and taps the login picture; returns the messages shown.
    ''' </summary>
    Public Function LogIn(ByVal name As String, Optional ByVal email As String = Nothing) As List(Of String)
        ShowLogin()
        Return Run(Sub()
                       GalnoTix.Program.fstartup.TextBoxUserName.Text = name
                       GalnoTix.Program.fstartup.TextBoxemail.Text = If(email, name & "@example.com")
                       Click(GalnoTix.Program.fstartup.PictureBox2)
                   End Sub)
    End Function

    ''' <summary>
    ''' Shows the login form anew, as Sub Main shows it, if an earlier login disposed it.
    ''' </summary>
    Public Sub ShowLogin()
        Run(Sub()
                If GalnoTix.Program.fstartup.IsDisposed Then
                    GalnoTix.Program.fstartup = New GalnoTix.startup
                    GalnoTix.Program.fstartup.Show()
                End If
            End Sub)
    End Sub

    ''' <summary>A click on a control, as the user's tap raises it.</summary>
    Public Sub Click(ByVal target As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>A tap on item index of a touch list scrolled to the top.</summary>
    Public Sub Pick(ByVal list As Control, ByVal index As Integer)
        Dim height As Integer = CInt(list.GetType().GetProperty("ItemHeight").GetValue(list, Nothing))
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, 10, index * height + height \ 2, 0)
        list.GetType().GetMethod("UpdateList", Type.EmptyTypes).Invoke(list, Nothing)
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(list, New Object() {e})
        GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(list, New Object() {e})
    End Sub

    ''' <summary>Runs SQL with @p0, @p1 … bound to values; returns the rows changed.</summary>
    Public Function Sql(ByVal text As String, ByVal ParamArray values() As Object) As Integer
        Return Command(text, values).ExecuteNonQuery()
    End Function

    Public Function Scalar(ByVal text As String, ByVal ParamArray values() As Object) As Object
        Return Command(text, values).ExecuteScalar()
    End Function

    Private Function Command(ByVal text As String, ByVal values() As Object) As SqlCommand
        Dim cmd As New SqlCommand(text, connection)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function
End Module
