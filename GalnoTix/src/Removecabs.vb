' Lets the user find .cab files on the device, then delete the checked ones or open a single one.
' The search button resets the shared cabfile array and filecounter, scans the root and then each
' subfolder recursively, and lists every found path by file name only. Rows are added in array
' order, so a row index is also a cabfile index, and the delete and install buttons rely on that.
' A timer re-runs the layout whenever the form width changes.
Imports System.Drawing

Public Class Removecabs

    ''' <summary>
    ''' Its upper bound is kept at least equal to filecounter, so the next path found always has a
    ''' slot.
    ''' </summary>
    Public cabfile(1) As String
    Public filecounter As Integer = 0
    Public screenwidth As Integer
#Region "Load Event"
    Private Sub RemoveCabs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        screenwidth = Me.Width
    End Sub
#End Region
#Region "Screen specific functions"
    Public Sub setupscreen()
        ' Each button is a quarter of the width so all four fit in one row along the bottom, and
        ' the row is an eighth of the height.
        CxButtonControl1.Width = Me.Width / 4
        CxButtonControl1.Height = Me.Height / 8
        CxButtonControl2.Size = CxButtonControl1.Size
        CxButtonControl3.Size = CxButtonControl1.Size
        CxButtonControl4.Size = CxButtonControl1.Size
        ListView1.Left = 0
        ListView1.Top = 0
        ListView1.Width = Me.Width
        ' The list fills everything above the button row.
        ListView1.Height = Me.Height - CxButtonControl1.Height
        ListView1.Columns(0).Width = ListView1.Width - 2
        CxButtonControl1.Left = 0
        CxButtonControl1.Top = ListView1.Top + ListView1.Height
        CxButtonControl2.Left = CxButtonControl1.Left + CxButtonControl1.Width
        CxButtonControl2.Top = CxButtonControl1.Top
        CxButtonControl3.Left = CxButtonControl2.Left + CxButtonControl2.Width
        CxButtonControl3.Top = CxButtonControl1.Top
        CxButtonControl4.Left = CxButtonControl3.Left + CxButtonControl3.Width
        CxButtonControl4.Top = CxButtonControl1.Top
    End Sub
#End Region
#Region "Scanning Functions"

    Public Function scanfiles(ByVal dirpath As String) As Boolean
        Dim cabfound As Boolean = False
        Dim file As String
        Dim files As String()
        ' Only this folder is matched here; DirSearch supplies the subfolders.
        files = System.IO.Directory.GetFiles(dirpath, "*.cab")
        For Each file In files
            cabfile(filecounter) = file
            filecounter = filecounter + 1
            cabfound = True
            ' Example: after two files, filecounter is 2 and the array is grown to bounds 0 to 2.
            ReDim Preserve cabfile(filecounter)
        Next file

        If cabfound = True Then
            Return True
        End If
        Return False
    End Function
    Private Sub DirSearch(ByVal startDir As String)
        Dim strDir As String
        Dim stDir As String()

        stDir = System.IO.Directory.GetDirectories(startDir)

        For Each strDir In stDir
            If strDir = "\windows" Or strDir = "\Windows" Then Continue For
            ' A folder equal to storagecard is skipped unless the SD card box is ticked.
            If strDir = storagecard And MyProfile.CheckBoxSDCard.Checked = False Then Continue For

            ' Each folder is scanned before descending into it, so paths are collected depth
            ' first.
            scanfiles(strDir)
            '**RECURSION ALERT**
            DirSearch(strDir)
        Next
    End Sub
#End Region
#Region "Menu Items"
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ListView1.Items.Clear()
        UIForm.Show()
        UIForm.BringToFront()
        Me.Hide()
        UIForm.TimerScreen.Enabled = True
    End Sub

#End Region
#Region "CAB Control"
    Private Sub searchcabs()
        Dim x As Integer
        Dim i As Integer
        Dim ListItem As ListViewItem

        ListView1.Items.Clear()
        ReDim cabfile(1)
        filecounter = 0
        ListView1.Columns(0).Text = "Searching.."
        ' Update repaints the header before the search, which blocks the form until it finishes.
        ListView1.Update()
        scanfiles("\")
        DirSearch("\")
        ListView1.Columns(0).Text = "Cab Files"
        ListView1.Update()
        For x = 0 To filecounter - 1
            ListItem = New ListViewItem
            ListItem.Text = cabfile(x)
            ' Walks back from the end to the last backslash. Example: "\Temp\app.cab" stops at i =
            ' 5 and leaves "app.cab". A path without a backslash is shown whole.
            For i = ListItem.Text.Length - 1 To 0 Step -1
                If ListItem.Text.Substring(i).StartsWith("\") Then
                    ListItem.Text = ListItem.Text.Substring(i + 1)
                    Exit For
                End If
            Next i
            ListView1.Items.Add(ListItem)
        Next x
        ' When filecounter is 0 the loop body never runs and x stays 0. Otherwise x ends equal to
        ' filecounter.
        If x = 0 Then
            MessageBox.Show("No Cab files found")
        Else

        End If
    End Sub
#End Region
#Region "Button Control"
    Private Sub CxButtonControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CxButtonControl1.Click
        getstoragecard()
        searchcabs()
    End Sub

    Private Sub CxButtonControl4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CxButtonControl4.Click
        ListView1.Items.Clear()
        UIForm.Show()
        UIForm.BringToFront()
        Me.Hide()
        UIForm.TimerScreen.Enabled = True
        TimerScreen.Enabled = False
    End Sub

    Private Sub CxButtonControl2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CxButtonControl2.Click
        Dim i As Integer
        Dim fileerror As Boolean = False
        Dim cabsdeleted As Integer = 0
        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked = True Then
                Try
                    cabsdeleted = cabsdeleted + 1
                    ' Row i deletes cabfile(i), which depends on the list order matching the
                    ' array.
                    System.IO.File.Delete(cabfile(i))
                Catch ex As Exception
                    MessageBox.Show("Error cannot delete CAB file" & cabfile(i))
                    fileerror = True
                    ' The decrement undoes the count, so cabsdeleted counts only files actually
                    ' removed.
                    cabsdeleted = cabsdeleted - 1
                End Try
            End If
        Next i
        ' If every checked delete failed, fileerror is set, so this goes to the else branch, which
        ' reports 0 removed and rescans.
        If cabsdeleted = 0 And fileerror = False Then
            MessageBox.Show("You did not select any CABS to delete")
        Else
            MessageBox.Show(cabsdeleted.ToString() & " Cab files successfully removed from device")
            ListView1.Items.Clear()
            ReDim cabfile(1)
            filecounter = 0
            searchcabs()
        End If
    End Sub

    Private Sub CxButtonControl3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CxButtonControl3.Click
        Dim i As Integer
        Dim fileerror As Boolean = False
        Dim cabsdeleted As Integer = 0
        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked = True Then
                cabsdeleted = cabsdeleted + 1
            End If
        Next i
        ' When more than one row is checked, nothing is opened.
        If cabsdeleted > 1 Then
            MessageBox.Show("You can only select 1 CAB at a time to install", "", _
            MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
            MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        cabsdeleted = 0
        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked = True Then
                ' Here fileerror only records that a row was selected.
                fileerror = True
                cabsdeleted = cabsdeleted + 1
                ' Process.Start gives the path to the shell, which opens it with the program tied
                ' to .cab files.
                System.Diagnostics.Process.Start(cabfile(i), Nothing)
            End If
        Next i
        If cabsdeleted = 0 And fileerror = False Then
            MessageBox.Show("You did not select a CAB to install")
        Else
            ' The list and array are kept, but filecounter is reset to 0.
            filecounter = 0
        End If
    End Sub

    Private Sub TimerScreen_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerScreen.Tick
        ' The layout is redone only when the width differs from the last width seen.
        If Me.Width <> screenwidth Then
            setupscreen()
            screenwidth = Me.Width
        End If

    End Sub
#End Region

End Class
