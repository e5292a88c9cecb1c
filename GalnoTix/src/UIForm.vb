''' <summary>
''' A touch-screen form that passes button and list taps to handlers defined elsewhere. Most taps
''' reset an idle counter, and a timer exits the application once that counter passes a limit. A
''' second timer rotates ad images from the Ads table. A third timer watches the form width and
''' redoes the layout when it changes. Tapping the screenshot enlarges it to fill the form, and the
''' rating buttons pass a score of 1 to 5 to rateit.
''' </summary>
Public Class UIForm
    'Screen Width
    Public screenwidth As Integer
    'Main Variables
    Public dispads As Boolean = False
    ''' <summary>
    ''' Ticks left before the next ad is shown. TimerAds counts it down and reloads it from adtime
    ''' each time an ad is displayed.
    ''' </summary>
    Public countdown As Integer
    Public rated As String = ""
    Public rowno As Integer
    'Screenshot Variables
    Public scrshot As Bitmap
    ''' <summary>
    ''' These fields, together with panheight, record the picture box's bounds and the top panel's
    ''' height as they were just before the screenshot is enlarged.
    ''' </summary>
    Public imgleft As Integer
    Public imgtop As Integer
    Public imgwidth As Integer
    Public imgheight As Integer
    Public panheight As Integer
    'Download Cancel
    Public cancel As Boolean = False
    'Comments Variables
    Public TopicID(50) As Integer
    Public subdate(50) As Date
    Public username(50) As String
    Public userlocation(50) As String
    Public locked(50) As Boolean
    Public adminlevel(50) As Integer
    'Background Desktop Wallpaper
    Public wallpaperrowno As Integer
    'Timer1, Idle App close variable
    Public idledetect As Integer = 0
    'Ads - Uri|Clickable|total number of ads
    Public adlink As String
    Public adclickable As Boolean
    ''' <summary>
    ''' Ad numbers start at 1, so showad reads row adno - 1.
    ''' </summary>
    Public adno As Integer = 1

    Private Sub UIForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        screenwidth = Me.Width
        ' Paneltop becomes the parent first, so the centring below is measured in Paneltop's
        ' coordinates. Integer assignment rounds half values to even. For example, (100 - 35) / 2
        ' = 32.5 gives 32.
        PanelDownload.Parent = Paneltop
        PanelDownload.Top = (Paneltop.Height - PanelDownload.Height) / 2
        PanelDownload.Left = (Paneltop.Width - PanelDownload.Width) / 2
        ' Started after screenwidth is captured, so the first tick compares against the width the
        ' form had at load.
        TimerScreen.Enabled = True
        Me.Show()
        Me.Refresh()
        ' The startup, register and license forms are disposed only after this form has been shown
        ' and painted, so a window stays on screen throughout.
        fstartup.Dispose()
        register.Dispose()
        license.Dispose()
    End Sub
    Private Sub CxButtonOption1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CxButtonOption1.Click
        idledetect = 0
        cxbuttonoption1pressed()
    End Sub

    Private Sub CxButtonOption2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CxButtonOption2.Click
        idledetect = 0
        cxbuttonoption2pressed()
    End Sub

    Private Sub CxButtonOption3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CxButtonOption3.Click
        idledetect = 0
        cxbuttonoption3pressed()
    End Sub

    Private Sub CxButtonOption4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CxButtonOption4.Click
        idledetect = 0
        cxbuttonoption4pressed()
    End Sub
    Private Sub CxButtonControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CxButtonControl1.Click
        idledetect = 0
        cxbuttoncontrol1pressed()
    End Sub
    Private Sub CxButtonControl2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CxButtonControl2.Click
        idledetect = 0
        cxbuttoncontrol2pressed()
    End Sub
    Private Sub CxButtonControl3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CxButtonControl3.Click
        idledetect = 0
        cxbuttoncontrol3pressed()
    End Sub
    Private Sub CxButtonControl4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CxButtonControl4.Click
        idledetect = 0
        cxbuttoncontrol4pressed()
    End Sub
    'Idle app checker
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        idledetect += 1
        ' The app closes on the 121st tick in a row with no tap to reset the counter.
        If idledetect > 120 Then
            Application.Exit()
        End If
    End Sub
    'Ads display
    Private Sub TimerAds_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerAds.Tick
        ' While dispads is False, countdown stays at 0, so this check repeats on every tick and an
        ' ad appears on the first tick after ads are enabled.
        If countdown = 0 Then
            If dispads = CBool("TRUE") Then
                showad()
                countdown = adtime
            End If
        Else
            countdown = countdown - 1
        End If
    End Sub
    Public Sub showad()
        ' The image address is urlhead followed by the row's AdPicHead value.
        PictureBoxAds.Image = loadimage(urlhead + table_ads.Tables("Ads").Rows(adno - 1).Item("AdPicHead"))
        adlink = table_ads.Tables("Ads").Rows(adno - 1).Item("AdLink")
        adclickable = table_ads.Tables("Ads").Rows(adno - 1).Item("Clickable")
        adno = adno + 1
        ' With totalads = 3, rows 0, 1 and 2 are shown in turn, and then the cycle returns to row
        ' 0.
        If (adno > totalads) Then adno = 1
    End Sub
    Private Sub PictureBoxScr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxScr.Click
        ' "Close" marks the normal view. Changing the caption to "Minimize" below makes a second
        ' tap skip this block.
        If CxButtonControl1.Text = "Close" Then
            TimerScreen.Enabled = False
            imgleft = PictureBoxScr.Left
            imgtop = PictureBoxScr.Top
            imgwidth = PictureBoxScr.Width
            imgheight = PictureBoxScr.Height
            panheight = Paneltop.Height
            CxButtonControl1.Text = "Minimize"
            CxButtonControl1.Width = Me.Width
            CxButtonControl1.BringToFront()
            ' The panel and the picture box leave CxButtonControl1's height free, so the button
            ' stays visible under the enlarged image.
            Paneltop.Height = Me.Height - CxButtonControl1.Height
            Paneltop.BringToFront()
            PictureBoxScr.Left = 0
            PictureBoxScr.Top = 0
            PictureBoxScr.Height = Me.Height - CxButtonControl1.Height
            PictureBoxScr.Width = Me.Width
            ' Images larger than the picture box are shrunk to fit. Smaller ones are centred at
            ' their own size.
            If scrshot.Width > PictureBoxScr.Width Or scrshot.Height > PictureBoxScr.Height Then 'Set size mode of image
                PictureBoxScr.SizeMode = PictureBoxSizeMode.StretchImage
            Else
                PictureBoxScr.SizeMode = PictureBoxSizeMode.CenterImage
            End If
            PictureBoxScr.Image = scrshot
            PictureBoxScr.BringToFront()
            CxButtonControl1.Refresh()
        End If
    End Sub

    Private Sub PictureBoxdevice1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxdevice1.Click
        ' Tapping the device picture behaves exactly like tapping the screenshot. The handler does
        ' not use its arguments, so Nothing is passed.
        PictureBoxScr_Click(Nothing, Nothing)
    End Sub

    Private Sub LinkLabelauthor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabelauthor.Click

        Try
            ' rowno selects the current app's row in the tablename table. Any failure to start the
            ' browser is caught and reported in a message box.
            Process.Start("windows\iexplore.exe", table_apps.Tables(tablename).Rows(rowno).Item("Weblink"))
        Catch ex As Exception
            MessageBox.Show("Error opening Internet Explorer")
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The rating buttons do not reset idledetect.
        rateit(1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        rateit(2)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        rateit(3)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        rateit(4)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        rateit(5)
    End Sub

    Private Sub PictureBoxAds_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxAds.Click
        idledetect = 0
        Try
            ' A tap counts as activity even when the ad is not clickable.
            If adclickable Then Process.Start("windows\iexplore.exe", adlink)
        Catch ex As Exception
            MessageBox.Show("Error opening Internet Explorer")
        End Try
    End Sub

    Private Sub ButtonCancelDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancelDownload.Click
        ' Only raises the flag. This form does not act on it itself.
        cancel = True
    End Sub

    Private Sub TouchListBoxMain_ItemClick(ByVal sender As Object, ByVal SelectedIndex As Integer) Handles TouchListBoxMain.ItemClick
        idledetect = 0
        ' The shared variable is set before the call, so it already holds this tap's text when
        ' listboxmain_pressed runs.
        listboxmain_selecteditem = TouchListBoxMain.Items(SelectedIndex).Text
        listboxmain_pressed()
    End Sub

    Private Sub TouchListBoxTitle_ItemClick(ByVal sender As Object, ByVal SelectedIndex As Integer) Handles TouchListBoxTitle.ItemClick
        idledetect = 0
        listboxtitle_selecteditem = TouchListBoxTitle.Items(SelectedIndex).Text
        listboxtitle_pressed()
    End Sub

    Private Sub TouchListBoxCats_ItemClick(ByVal sender As Object, ByVal SelectedIndex As Integer) Handles TouchListBoxCats.ItemClick
        idledetect = 0
        ' The category list passes the item's SubText, unlike the other lists, which pass Text.
        listboxcats_selecteditem = TouchListBoxCats.Items(SelectedIndex).SubText
        cats_pressed()
    End Sub
    'Screen Resolution detect portrait/landscape change
    Private Sub TimerScreen_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerScreen.Tick
        ' Only width is compared, so a change in height alone is not detected. screenwidth is
        ' updated after the layout, so each width change triggers UIsetupscreen once.
        If Me.Width <> screenwidth Then
            UIsetupscreen()
            screenwidth = Me.Width
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Hides the rating panel without submitting a score.
        PanelRateApp.Visible = False
    End Sub

End Class
