''' <summary>
''' Lets the user report a problem with the app currently selected on UIForm and then returns to
''' that form. Submit checks the input, joins the checked problem labels and the explanation into
''' one comment, and inserts it with the app's Title and Author into the Brokenlink table through
''' the shared dataaccess connection. After a successful insert, or on Close, UIForm is shown again,
''' its TimerScreen is re-enabled and this form hides itself. User messages follow APIS.ISOLangCode.
''' </summary>
Public Class ReportApp

#Region "MenuItem2 - Submit"


    ''' <summary>
    ''' The length rule applies only when at least one box is checked. With no box checked, the
    ''' empty-label check further down stops the submit instead.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

        ' Under 11 means ten characters or fewer fail, so a 9-character explanation such as "too
        ' short" is rejected.
        If TextBoxExplain.Text.Length < 11 Then
            If CheckBox2.Checked = True Or CheckBox3.Checked = True Or CheckBox1.Checked = True Then
                ' Language codes not listed here fall through to the English message.
                Select Case APIS.ISOLangCode
                    Case "es" : MessageBox.Show("Escriba un chrs > 10 de explicación", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Case "fr" : MessageBox.Show("Tapez un chrs de 10 > explication", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Case "de" : MessageBox.Show("Geben Sie eine Erklärung > 10 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Case "nl" : MessageBox.Show("Typ een uitleg > 10 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Case "it" : MessageBox.Show("digitare una spiegazione > 10 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Case "ru" : MessageBox.Show("введите объяснение > 10 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Case Else : MessageBox.Show("Post an explanation > 10 chrs", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End Select
                Exit Sub
            End If
        End If

        Dim oCmd As SqlClient.SqlCommand
        Dim ProblemText As String = ""


        ' The insert uses parameters, so the row values and the user's text are bound rather than
        ' spliced into the SQL.
        oCmd = dataaccess.galnotixcon.CreateCommand
        Dim sInsert As String = "INSERT INTO Brokenlink (Title,Author,Comment) VALUES (@Title,@Author,@Comment)"
        oCmd.CommandText = sInsert
        ' Title and Author are read from row UIForm.rowno of the table named by
        ' dataaccess.tablename, so that index must still point at the app being reported.
        oCmd.Parameters.AddWithValue("@Title", dataaccess.table_apps.Tables(dataaccess.tablename).Rows(UIForm.rowno).Item("Title"))
        oCmd.Parameters.AddWithValue("@Author", dataaccess.table_apps.Tables(dataaccess.tablename).Rows(UIForm.rowno).Item("Author"))

        ' Labels are appended in a fixed order. Boxes 1 and 3 give "Download not working, App
        ' malicious".
        If CheckBox1.Checked = True Then ProblemText = ProblemText & "Download not working"
        If CheckBox2.Checked = True Then ProblemText = ProblemText & ", Incorrect License"
        If CheckBox3.Checked = True Then ProblemText = ProblemText & ", App malicious"
        ' An empty string means no box is checked, and the sub returns before anything is
        ' executed.
        If ProblemText = "" Then
            MessageBox.Show("You have not selected anything", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If


        oCmd.Parameters.AddWithValue("@Comment", ProblemText & " - " & TextBoxExplain.Text)

        ' If the insert throws, the connection-error message is shown and the user stays on this
        ' form.
        Try
            oCmd.ExecuteNonQuery()
        Catch ex As Exception
            vars.MSGserver_connectionerror()
            Exit Sub
        End Try


        Select Case APIS.ISOLangCode
            Case "es" : MessageBox.Show("Ha presentado su informe, agradecer", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Case "fr" : MessageBox.Show("Votre rapport a été soumis, merci", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Case "de" : MessageBox.Show("Ihr Bericht vorgelegt wurden, vielen", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Case "nl" : MessageBox.Show("Uw verslag is ingediend, thankyou", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Case "it" : MessageBox.Show("La relazione è stata presentata, thankyou", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Case "ru" : MessageBox.Show("отчет был представлен, thankyou", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Case Else : MessageBox.Show("Your report has been submitted, thankyou", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
        End Select

        ' Reached only after a successful insert.
        UIForm.Show()
        UIForm.BringToFront()
        Me.Hide()

        'Timer control
        UIForm.TimerScreen.Enabled = True

        ' Int(Rnd() * 3) + 1 gives 1, 2 or 3 with about equal odds. Only 3 calls pluscxdollars(2),
        ' so about one submit in three does.
        Dim chance As Short
        Randomize()
        chance = CShort(Int(Rnd() * 3) + 1)
        If chance = 3 Then dataaccess.pluscxdollars(2)


    End Sub
#End Region

#Region "MenuItem1 - Close"


    ''' <summary>
    ''' Returns to UIForm without saving, doing the same steps as the end of a successful submit.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click

        UIForm.Show()
        UIForm.BringToFront()

        'Timer control
        UIForm.TimerScreen.Enabled = True

        Me.Hide()
    End Sub
#End Region


End Class
