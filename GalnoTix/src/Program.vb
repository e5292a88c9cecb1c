''' <summary>
''' The start: splash, language, menu texts, connection and ads, then the login form. No form
''' owns the message loop, since UIForm disposes the login form; Application.Exit ends it.
''' </summary>
Module Program
    ''' <summary>
    ''' The login form.
    ''' </summary>
    Public fstartup As startup

    Public Sub Main()
        SplashScreenform.Show()
        SplashScreenform.Refresh()
        Application.DoEvents()
        APIS.ISOLangCode = Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName
        vars.load_listboxvars()
        urlhead = My.Settings.urlhead
        Try
            galnotixcon.ConnectionString = My.Settings.ConnectionString
            galnotixcon.Open()
            Dim adapter As New SqlClient.SqlDataAdapter("SELECT * FROM Ads", galnotixcon)
            adapter.Fill(table_ads, "Ads")
            totalads = table_ads.Tables("Ads").Rows.Count
        Catch ex As Exception
            SplashScreenform.Close()
            MSGserver_connectionerror()
            Return
        End Try
        fstartup = New startup
        fstartup.Show()
        Application.Run()
    End Sub
End Module
