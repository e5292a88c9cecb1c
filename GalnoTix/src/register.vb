' Handles a registration form that checks the entered user name, e-mail, country, age and gender,
' then creates a Users row over the shared galnotixcon connection. The OK handler runs its checks
' in a fixed order and stops at the first failure. Most failures show a message chosen by
' ISOLangCode, but user-name problems only return focus to the name box. Before the INSERT, a
' lookup by user name guards against duplicates. On success the name and e-mail are saved once to
' a local file and handed to fstartup, which this form switches back to; the other menu item
' returns to fstartup without registering.
Imports System.IO

Public Class register
    ''' <summary>
    ''' Cancels registration by showing fstartup in front, repainting it and putting the cursor in
    ''' its user-name box before this form hides. Nothing typed here is copied over.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        fstartup.Show()
        fstartup.BringToFront()
        fstartup.Refresh()
        fstartup.TextBoxUserName.Focus()
        Me.Hide()
    End Sub


    ''' <summary>
    ''' Checks input in this order: name length, e-mail shape, country, age, gender and reserved
    ''' names. It then looks the name up in the database and inserts the new user. Each failing step
    ''' exits the Sub, so later checks and the database calls never run for bad input.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

        ' Names of three characters or fewer are refused with no message; only the focus moves
        ' back. For example "bob" (3) fails and "bobo" (4) passes.
        If TextBoxUserName.Text.Length < 4 Then
            TextBoxUserName.Focus()
            Exit Sub
        End If




        If TextBoxemail.Text.Length < 8 Or TextBoxemail.Text.IndexOf("@") < 0 Then
            Select Case ISOLangCode
                Case "es"
                    MessageBox.Show("Dirección de correo electrónico no válida forma", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "fr"
                    MessageBox.Show("Adresse e-mail non valide forma", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "de"
                    MessageBox.Show("Ungültige E-Mail-Adresse forma", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "nl"
                    MessageBox.Show("Ongeldig e-mailadres forma", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "it"
                    MessageBox.Show("Email non valida forma", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "ru"
                    MessageBox.Show("Неправильный электронный адрес", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case Else
                    MessageBox.Show("Invalid Email", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End Select
            Exit Sub
        End If


        ' SelectedIndex is -1 while nothing is picked, so this catches a country list the user
        ' never touched.
        If ComboBoxLocation.SelectedIndex < 0 Then
            Select Case ISOLangCode
                Case "es"
                    MessageBox.Show("Seleccione su país", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "fr"
                    MessageBox.Show("Sélectionnez votre pays", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "de"
                    MessageBox.Show("Wählen Sie Ihr Land", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "nl"
                    MessageBox.Show("Selecteer uw land", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "it"
                    MessageBox.Show("Seleziona il tuo Paese", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "ru"
                    MessageBox.Show("Выберите страну", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case Else
                    MessageBox.Show("Select your country", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End Select
            Exit Sub
        End If


        ' The same rule applies to age; the selected item itself, not its index, is what gets
        ' stored later.
        If ComboBoxAge.SelectedIndex < 0 Then
            Select Case ISOLangCode
                Case "es"
                    MessageBox.Show("Seleccione su edad", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "fr"
                    MessageBox.Show("Sélectionnez votre âge", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "de"
                    MessageBox.Show("Wählen Sie Ihr Alter", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "nl"
                    MessageBox.Show("Kies leeftijd", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "it"
                    MessageBox.Show("Seleziona la tua età", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "ru"
                    MessageBox.Show("Выберите возраст", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case Else
                    MessageBox.Show("Select your age", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End Select

            Exit Sub
        End If

        ' At least one button must be checked here, because the INSERT below stores "Male" for any
        ' state other than female being checked.
        If Radiobuttonfemale.Checked = False And RadioButtonMale.Checked = False Then
            Select Case ISOLangCode
                Case "es"
                    MessageBox.Show("Seleccione Hombre o Mujer", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "fr"
                    MessageBox.Show("Sélectionnez Homme ou Femme", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "de"
                    MessageBox.Show("Wählen Sie männlich oder weiblich", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "nl"
                    MessageBox.Show("Selecteer Man of Vrouw", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "it"
                    MessageBox.Show("Selezionare Maschio o Femmina", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "ru"
                    MessageBox.Show("Выберите мужчину или женщину", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case Else
                    MessageBox.Show("Select Male or Female", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End Select

            Exit Sub
        End If

        ' check if "admin" or "galnotix" name is used
        If TextBoxUserName.Text.ToLower = "admin" Or TextBoxUserName.Text.ToLower = "galnotix" Then
            ' The text is lowercased before comparing, so "Admin" or "GALNOTIX" is also refused,
            ' again silently. Because this runs after the form checks, a reserved name is only
            ' caught once every other field is valid.
            TextBoxUserName.Focus()
            Exit Sub
        End If


        ' Disabling OK stops a second click from starting another lookup and insert while this one
        ' runs. Every failure path below turns it back on.
        Me.MenuItem2.Enabled = False
        ' Centres the status label on the form. The division gives a Double that is rounded to an
        ' Integer position: a form width of 300 and a label width of 101 give 99.5, stored as 100.
        ' Refresh paints the label at once, because the database calls below block the UI thread.
        Labelstatus.Left = (Me.Width - Labelstatus.Width) / 2
        Labelstatus.Top = (Me.Height - Labelstatus.Height) / 2
        Labelstatus.Visible = True
        Labelstatus.Refresh()

        ' The command comes from the shared galnotixcon connection, and the same object is reused
        ' for the INSERT. The name goes in as a parameter rather than being pasted into the SQL
        ' text.
        Dim cmd As SqlClient.SqlCommand = galnotixcon.CreateCommand
        Dim sql As String = "SELECT * FROM Users WHERE Username=@tryUsername"
        cmd.CommandText = sql
        cmd.Parameters.AddWithValue("@tryUsername", TextBoxUserName.Text)
        Dim reader As SqlClient.SqlDataReader
        Try
            reader = cmd.ExecuteReader()
        Catch ex As Exception
            ' Any exception from the lookup, including a connection that is not open, is reported
            ' here. The label and OK button are then restored so the user can try again.
            MSGserver_connectionerror()
            Labelstatus.Visible = False
            Me.MenuItem2.Enabled = True
            Exit Sub
        End Try

        ' A returned row means the name is already registered. Whether "Bob" matches "bob" depends
        ' on the database collation, not on this code.
        If reader.Read Then
            'this name has already been used
            Select Case ISOLangCode
                Case "es"
                    MessageBox.Show("Este nombre de usuario ya se ha tomado, pruebe con otro.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "fr"
                    MessageBox.Show("Ce nom d'utilisateur a déjà été prise, essayez un autre.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "de"
                    MessageBox.Show("Dieser Benutzername ist bereits getan, versuchen Sie, eine andere.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "nl"
                    MessageBox.Show("Deze gebruikersnaam is al genomen, probeer dan een andere.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "it"
                    MessageBox.Show("Questo nome utente è già stata presa, provare con un altro.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case "ru"
                    MessageBox.Show("Это имя пользователя уже были приняты, попробуйте другой.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case Else
                    MessageBox.Show("This username has already been taken, try another.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End Select
            Labelstatus.Visible = False
            Me.MenuItem2.Enabled = True
            reader.Close()

            Exit Sub
        Else
            ' The reader is closed on both branches. Without that, the same connection could not
            ' run the INSERT while the reader stayed open.
            reader.Close()
        End If


        ' New accounts start with AdminLevel, LogCount, CXDollars and CXBalance set to "0" and
        ' DownloadSpeed set to "std". Location and Age take the selected list items.
        sql = _
            "INSERT INTO Users (Username, Location, Email,AdminLevel, LogCount, Age, Gender, CXDollars, DownloadSpeed,CXBalance) VALUES (@Username, @Location, @EMail,@AdminLevel, @LogCount, @Age, @Gender, @CXDollars,  @DownloadSpeed,@CXBalance)"
        cmd.CommandText = sql
        cmd.Connection = galnotixcon

        cmd.Parameters.AddWithValue("@Username", TextBoxUserName.Text)
        cmd.Parameters.AddWithValue("@Location", ComboBoxLocation.SelectedItem)
        cmd.Parameters.AddWithValue("@Email", TextBoxemail.Text)
        cmd.Parameters.AddWithValue("@AdminLevel", "0")
        cmd.Parameters.AddWithValue("@LogCount", "0")
        cmd.Parameters.AddWithValue("@Age", ComboBoxAge.SelectedItem)
        cmd.Parameters.AddWithValue("@CXDollars", "0")
        cmd.Parameters.AddWithValue("@DownloadSpeed", "std")
        cmd.Parameters.AddWithValue("@CXBalance", "0")

        ' The gender check above ensures one button is checked, so the Else branch means Male was
        ' chosen.
        If Radiobuttonfemale.Checked = True Then
            cmd.Parameters.AddWithValue("@Gender", "Female")
        Else
            cmd.Parameters.AddWithValue("@Gender", "Male")
        End If

        Try
            ' If the insert fails, a connection message is shown in the current language and the
            ' form is restored for another attempt.
            cmd.ExecuteNonQuery()
        Catch myex As Exception
            Select Case ISOLangCode
                Case "es"
                    MessageBox.Show("Error de conexión con el servidor, compruebe el Internet o inténtelo de nuevo más tarde")
                Case "fr"
                    MessageBox.Show("Problème de connexion avec le serveur, vérifiez votre connexion Internet ou réessayez plus tard")
                Case "de"
                    MessageBox.Show("Problem bei der Verbindung mit dem Server, überprüfen Sie Ihre Internetverbindung oder versuchen Sie es später noch einmal")
                Case "nl"
                    MessageBox.Show("Kan geen verbinding met de server, controleer uw internetverbinding of probeer het later opnieuw")
                Case "it"
                    MessageBox.Show("Un problema di connessione con il server, controllare la connessione Internet o riprova più tardi")
                Case "ru"
                    MessageBox.Show("Ошибка соединения с сервером, проверить ваш интернет или повторите попытку позже ..")
                Case Else
                    MessageBox.Show("Problem connecting with server, check your internet or try again later..")
            End Select
            Labelstatus.Visible = False
            Me.MenuItem2.Enabled = True
            Exit Sub
        End Try


        ' The path is relative to the working directory. The file is written only when it is
        ' missing, so it keeps the name and e-mail of the first successful registration on this
        ' machine, and later registrations leave it unchanged. A failure here neither undoes nor
        ' blocks the registration.
        If File.Exists(Path.Combine("windows", "cbregsys35.dat")) Then
            'no point to write it     
        Else

            Try
                ' False means overwrite rather than append. The first line holds the user name and
                ' the second holds the e-mail.
                Dim swriter As New StreamWriter("windows\cbregsys35.dat", False)
                swriter.WriteLine(TextBoxUserName.Text)
                swriter.WriteLine(TextBoxemail.Text)
                swriter.Close()
            Catch ex As Exception
                ' we want this to be silent/no error on catch
            End Try
        End If

        ' The status label is hidden before the success box so it does not stay over the form
        ' while the message waits.
        Labelstatus.Visible = False

        Select Case ISOLangCode
            Case "es"
                MessageBox.Show("Registro de éxito", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
            Case "fr"
                MessageBox.Show("Inscription réussie", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
            Case "de"
                MessageBox.Show("Registrierung erfolgreich", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
            Case "nl"
                MessageBox.Show("Registratie succesvol", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
            Case "it"
                MessageBox.Show("Registrazione di successo", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
            Case "ru"
                MessageBox.Show("Регистрация успешной", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
            Case Else
                MessageBox.Show("Registration sucessful", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End Select


        ' The new name and e-mail are copied to fstartup so they do not have to be typed again
        ' there. OK is left disabled because this form is hidden next.
        fstartup.TextBoxUserName.Text = TextBoxUserName.Text
        fstartup.TextBoxemail.Text = TextBoxemail.Text
        ' fstartup is shown and repainted with the copied values before this form hides. This is
        ' the same switch the cancel item makes, except that focus is not moved.
        fstartup.Show()
        fstartup.BringToFront()
        fstartup.Refresh()
        Me.Hide()

    End Sub
End Class
