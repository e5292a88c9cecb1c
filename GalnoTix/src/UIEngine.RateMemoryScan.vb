' Posts a user's rating for the selected app, reads physical memory figures and collects .cab file
' paths, all through module-level state. rateit reads the app's vote count and score total with
' currentcount, adds one vote and the new score, and writes count, total and average to MainApps.
' It then copies those values into the cached table_apps row so the grid matches the database
' without a reload. calc_mem fills the shared mem_perc, mem_total and mem_avail fields. scanfiles
' appends to the shared cabfile array at filecounter, so repeated calls add to earlier results.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.IO

Partial Module UIEngine


    Function rateit(ByVal rateno As Integer) As Boolean
        With UIForm
            Dim oldrates As Integer
            Dim Ratingamnt As Integer
            ' Rating is the number of votes and Ratingamnt the sum of scores. For example, 4 votes
            ' totalling 14 plus a rateno of 5 become 5 votes totalling 19.
            oldrates = currentcount("SELECT Rating FROM MainApps WHERE Recno=@ID", table_apps.Tables(tablename).Rows(.rowno).Item("Recno"), table_apps.Tables(tablename).Rows(.rowno).Item("Rating"))
            Ratingamnt = currentcount("SELECT Ratingamnt FROM MainApps WHERE Recno=@ID", table_apps.Tables(tablename).Rows(.rowno).Item("Recno"), table_apps.Tables(tablename).Rows(.rowno).Item("Ratingamnt"))
            oldrates = oldrates + 1
            Ratingamnt = Ratingamnt + rateno

            Dim sqlrating As System.Data.SqlClient.SqlCommand = galnotixcon.CreateCommand
            Dim sqlquery As String = "UPDATE MainApps SET Rating=@Rating,Ratingamnt=@Ratingamnt,Actualrating=@Actualrating WHERE Recno=@Recno "
            sqlrating.CommandText = sqlquery
            sqlrating.Parameters.AddWithValue("@Rating", oldrates.ToString)
            sqlrating.Parameters.AddWithValue("@Ratingamnt", Ratingamnt.ToString)
            ' VB's "/" gives a Double, so the average keeps its fraction: 19 / 5 stores 3.8.
            sqlrating.Parameters.AddWithValue("@Actualrating", (Ratingamnt) / (oldrates))
            sqlrating.Parameters.AddWithValue("@Recno", table_apps.Tables(tablename).Rows(.rowno).Item("Recno"))
            Try

                sqlrating.ExecuteNonQuery()
            Catch ex As Exception
                MSGserver_connectionerror()
                .PanelRateApp.Visible = False
                Return False
            End Try
            table_apps.Tables(tablename).Rows(.rowno).Item("Rating") = oldrates
            table_apps.Tables(tablename).Rows(.rowno).Item("Ratingamnt") = Ratingamnt
            table_apps.Tables(tablename).Rows(.rowno).Item("Actualrating") = Ratingamnt / oldrates

            ' Any language code not listed falls through to the English message.
            Select Case ISOLangCode
                Case "es"
                    MessageBox.Show(("Tienes correctamente publicado su calificación"), "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Case "fr"
                    MessageBox.Show(("vous avez validé votre évaluation correcte de"), "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Case "de"
                    MessageBox.Show(("Sie haben erfolgreich gebucht Ihre Bewertung"), "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Case "nl"
                    MessageBox.Show(("U hebt geboekt je score gebruikersnaam"), "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Case "it"
                    MessageBox.Show(("Hai sucessfully inviato il rating"), "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Case "ru"
                    MessageBox.Show(("у вас есть успешно размещен ваш рейтинг"), "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Case Else
                    MessageBox.Show(("You have sucessfully posted your rating"), "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End Select


            .rated = table_apps.Tables(tablename).Rows(.rowno).Item("Title")
            .PanelRateApp.Visible = False
        End With

        Randomize()
        Dim earncx As Int16
        ' Int(Rnd() * 3) + 1 yields 1, 2 or 3 with equal chance, so about one rating in three
        ' earns a reward.
        earncx = CType(Int(Rnd() * 3) + 1, Int16)
        If earncx = 3 Then pluscxdollars(1)


        Return True
    End Function

    Sub calc_mem()

        Dim ms As New APIS.mem_st  'a variable using the struct to calcute use the proper fucntions
        ms.dwLength = Marshal.SizeOf(ms)

        APIS.GlobalMemoryStatus(ms)
        ' Dividing by 1,000,000 gives decimal megabytes: 8,000,000,000 bytes shows as "8000.0 MB".
        Dim maxk As Decimal = ms.dwTotalPhys / 1000000
        Dim avalk As Decimal = ms.dwAvailPhys / 1000000

        mem_perc = ms.dwMemoryLoad
        mem_total = Format(maxk, "####.0") & " MB"
        mem_avail = Format(avalk, "####.0") & " MB"


    End Sub

    Function scanfiles(ByVal dirpath As String) As Boolean
        Dim i As Short = 0
        Dim fls As String
        ' GetFiles without a search option looks only in dirpath itself, not in its subfolders.
        For Each fls In System.IO.Directory.GetFiles(dirpath, "*.cab")
            cabfile(filecounter) = fls
            filecounter = filecounter + 1
            i = 1
            ' The array grows after each store so cabfile(filecounter) always has a free slot for
            ' the next file. This leaves one empty slot at the end.
            ReDim Preserve cabfile(filecounter)
        Next
        ' Returns True only if this call found at least one file, whatever earlier calls added.
        If i = 1 Then Return True Else Return False
    End Function

End Module
