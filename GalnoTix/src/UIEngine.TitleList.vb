Partial Module UIEngine

    ''' <summary>
    ''' Handles a tap on the title touch list. The selected index picks one of five actions for the
    ''' app at row UIForm.rowno of table_apps.Tables(tablename): 0 shows the description, 1 opens
    ''' rating, 2 shows comments, 3 starts a web search and 4 opens the report form. Each branch
    ''' that completes sets the selection back to -1 so the same entry can be tapped again. If that
    ''' reset raises this handler again, no branch matches -1 and nothing runs.
    ''' </summary>
    Public Sub listboxtitle_pressed()
        ' Used only as the row counter when the comment text is built.
        Dim j As Integer
        With UIForm
            If .TouchListBoxTitle.SelectedIndex = 0 Then
                UIForm.PanelRateApp.Visible = False
                ' The description text and the "AppInfo" tag are both assigned before
                ' setupscreen() runs, so the viewer is set up with this app's text and mode.
                ViewPosts.docstring = table_apps.Tables(tablename).Rows(UIForm.rowno).Item("Description")
                ' The main form's screen timer is stopped while the viewer's own timer is started
                ' below, so only the front screen's timer runs.
                UIForm.TimerScreen.Enabled = False
                ViewPosts.Tag = "AppInfo"
                ViewPosts.setupscreen()
                ViewPosts.Show()
                ViewPosts.BringToFront()
                ViewPosts.TimerScreen.Enabled = True
                UIForm.TimerScreen.Enabled = False
                .TouchListBoxTitle.selectedindex = -1

            ElseIf .TouchListBoxTitle.selectedindex = 1 Then
                ' UIForm.rated is compared only with this row's Title. A match refuses a second
                ' rating with a message in the current language.
                If UIForm.rated = table_apps.Tables(tablename).Rows(UIForm.rowno).Item("Title") Then
                    ' The message language comes from APIS.ISOLangCode, and any code not listed
                    ' falls to the English text.
                    Select Case APIS.ISOLangCode
                        Case "es"
                            MessageBox.Show("Ya se ha evaluado esta aplicación", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Case "fr"
                            MessageBox.Show("Vous avez déjà noté cette application", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Case "de"
                            MessageBox.Show("Sie haben bereits diese app bewertet.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Case "nl"
                            MessageBox.Show("U hebt al deze toepassing geclassificeerd", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Case "it"
                            MessageBox.Show("Si ha già votato questo App", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Case "ru"
                            MessageBox.Show("Вы уже оценили это приложение", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Case Else
                            MessageBox.Show("You have already rated this App", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    End Select
                    .TouchListBoxTitle.selectedindex = -1
                    ' Leaving here skips the rating panel, so it opens only for a title that
                    ' differs from UIForm.rated.
                    Exit Sub
                End If
                ' When the title has not been rated, the rating panel is shown above the list.
                UIForm.PanelRateApp.Show()
                UIForm.PanelRateApp.BringToFront()
                .TouchListBoxTitle.selectedindex = -1

            ElseIf .TouchListBoxTitle.selectedindex = 2 Then
                ' The rating panel is hidden first so it does not stay over the comment viewer.
                UIForm.PanelRateApp.Visible = False

                ' fill_appcomments is keyed by both Title and Author and fills table_appcomments.
                ' A False result is reported as a server connection error, and on that path the
                ' list selection is not reset.
                If fill_appcomments(table_apps.Tables(tablename).Rows(UIForm.rowno).Item("Title"), table_apps.Tables(tablename).Rows(UIForm.rowno).Item("Author")) = False Then
                    MSGserver_connectionerror()
                Else
                    Dim z As String = ""
                    ' Each comment becomes four lines: date, "Name, City", the comment text and a
                    ' blank separator. For example, two rows give eight lines. With no rows the
                    ' loop body never runs and the viewer receives no comment text.
                    For j = 0 To table_appcomments.Tables("AppComments").Rows.Count - 1
                        z += table_appcomments.Tables("AppComments").Rows(j).Item("Subdate") + vbNewLine
                        z += table_appcomments.Tables("AppComments").Rows(j).Item("Name") + ", " + table_appcomments.Tables("AppComments").Rows(j).Item("City") + vbNewLine
                        z += table_appcomments.Tables("AppComments").Rows(j).Item("Comment") + vbNewLine + vbNewLine
                    Next

                    ViewPosts.docstring = z
                    UIForm.TimerScreen.Enabled = False
                    ' The "AppComments" tag is set before the two viewer helper calls and
                    ' setupscreen(), the same order the description branch uses for "AppInfo".
                    ViewPosts.Tag = "AppComments"
                    viewposts_control1close()
                    viewposts_Control2AddComment()
                    ViewPosts.setupscreen()
                    ViewPosts.Show()

                    ViewPosts.BringToFront()
                    ViewPosts.TimerScreen.Enabled = True
                    .TouchListBoxTitle.selectedindex = -1
                End If

            ElseIf .TouchListBoxTitle.selectedindex = 3 Then 'Find App	
                UIForm.PanelRateApp.Visible = False

                ' The Title is converted to a string and passed through Uri.EscapeDataString, so
                ' spaces and reserved characters are percent-encoded in the search query; for
                ' example, "My App" becomes "My%20App". The device browser executable is then
                ' started with that query.
                Try
                    System.Diagnostics.Process.Start("windows\iexplore.exe", "http://www.google.com/m?q=windows+mobile+" + Uri.EscapeDataString(Convert.ToString(table_apps.Tables(tablename).Rows(UIForm.rowno).Item("Title"))))
                Catch ex As Exception
                    MessageBox.Show("Error attempting to open opening internet explorer")
                    .TouchListBoxTitle.selectedindex = -1
                End Try
                .TouchListBoxTitle.selectedindex = -1

            ElseIf .TouchListBoxTitle.selectedindex = 4 Then 'Report App	
                UIForm.PanelRateApp.Visible = False
                ' The three report checkboxes are cleared each time, so a report opened for one
                ' app does not carry over ticks from an earlier one on the same ReportApp form.
                ReportApp.CheckBox1.Checked = False
                ReportApp.CheckBox2.Checked = False
                ReportApp.CheckBox3.Checked = False
                ' The main screen timer is stopped before the report form is shown, as in the
                ' other branches that open a second form.
                UIForm.TimerScreen.Enabled = False
                ' profile_MaxScreen decides whether the report form opens maximized or in a normal
                ' window.
                If profile_MaxScreen = True Then
                    ReportApp.WindowState = FormWindowState.Maximized
                Else
                    ReportApp.WindowState = FormWindowState.Normal
                End If
                ' The label, checkbox and menu texts are rewritten on every open to match
                ' APIS.ISOLangCode. The "it" case and any unlisted code both receive the English
                ' texts.
                Select Case APIS.ISOLangCode
                    Case "es"
                        ReportApp.Label1.Text = "Comprobar cualquiera de los siguientes que se aplican"
                        ReportApp.CheckBox1.Text = "Descargar no funciona"
                        ReportApp.CheckBox2.Text = "licencia incorrecta por ejemplo de aplicación no libre"
                        ReportApp.CheckBox3.Text = "App malintencionado"
                        ReportApp.MenuItem1.Text = "X Cerrar"
                        ReportApp.MenuItem2.Text = "Enviar"
                    Case "fr"
                        ReportApp.Label1.Text = "Vérifiez les éléments suivants qui s'appliquent"
                        ReportApp.CheckBox1.Text = "Téléchargez ne pas travailler."
                        ReportApp.CheckBox2.Text = "licence incorrect application par exemple pas libre"
                        ReportApp.CheckBox3.Text = "Application malveillante"
                        ReportApp.MenuItem1.Text = "X Fermer"
                        ReportApp.MenuItem2.Text = "Envoyer"
                    Case "de"
                        ReportApp.Label1.Text = "Überprüfen Sie die folgenden, die gelten"
                        ReportApp.CheckBox1.Text = "Download funktioniert nicht"
                        ReportApp.CheckBox2.Text = "falsche Lizenz z.B. app nicht frei"
                        ReportApp.CheckBox3.Text = "App bösartigen"
                        ReportApp.MenuItem1.Text = "X Schließen"
                        ReportApp.MenuItem2.Text = "Senden"
                    Case "nl"
                        ReportApp.Label1.Text = "Controleer de volgende die van toepassing zijn"
                        ReportApp.CheckBox1.Text = "Download werkt niet"
                        ReportApp.CheckBox2.Text = "onjuiste licentie bv. app niet gratis"
                        ReportApp.CheckBox3.Text = "App schadelijke"
                        ReportApp.MenuItem1.Text = "X Sluiten"
                        ReportApp.MenuItem2.Text = "Opslaan"
                    Case "ru"
                        ReportApp.Label1.Text = "проверить любую из следующих, которые применяются"
                        ReportApp.CheckBox1.Text = "Загрузка не работает"
                        ReportApp.CheckBox2.Text = "неправильные лицензии например приложения не бесплатно"
                        ReportApp.CheckBox3.Text = "Вредоносные приложения"
                        ReportApp.MenuItem1.Text = "X Закрыть"
                        ReportApp.MenuItem2.Text = "Отправить"
                    Case "it"
                        ReportApp.Label1.Text = "Check any of the following that apply"
                        ReportApp.CheckBox1.Text = "Download not working"
                        ReportApp.CheckBox2.Text = "Incorrect license eg App not free"
                        ReportApp.CheckBox3.Text = "App malicious"
                        ReportApp.MenuItem1.Text = "X Close"
                        ReportApp.MenuItem2.Text = "Submit"
                    Case Else
                        ReportApp.Label1.Text = "Check any of the following that apply"
                        ReportApp.CheckBox1.Text = "Download not working"
                        ReportApp.CheckBox2.Text = "Incorrect license eg App not free"
                        ReportApp.CheckBox3.Text = "App malicious"
                        ReportApp.MenuItem1.Text = "X Close"
                        ReportApp.MenuItem2.Text = "Submit"
                End Select
                ' The form is shown and then raised above the main form, after all of its texts
                ' and checkbox states have been set.
                ReportApp.Show()
                ReportApp.BringToFront()
                .TouchListBoxTitle.selectedindex = -1
            End If
        End With 'UIform
    End Sub

End Module
