' Acts as the back or close action for the first control button, with UIForm.Tag serving as the
' name of the current screen. Most list screens return to the main menu: the list is refilled from
' mainmenuoptions entries 1 to 7, Tag becomes "MainMenu", UIsetupscreen runs, and the option and
' control helpers label the buttons. Title and wallpaper displays either shrink an enlarged
' picture back to its saved geometry or return to the list screen they came from. Every branch
' that changes Tag does so before calling UIsetupscreen.
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports GalnoTix.vars
Imports System.Web

Partial Module UIEngine


    ''' <summary>
    ''' Chooses its action by testing UIForm.Tag; a tag that matches no branch leaves the screen as
    ''' it is.
    ''' </summary>
    Public Sub cxbuttoncontrol1pressed()
        'close

        With UIForm
            ' The list is cleared first so the seven menu entries replace the current items
            ' instead of being appended to them; the loop starts at index 1, so entry 0 of
            ' mainmenuoptions is never shown and the array must reach at least index 7.
            If .Tag = "Account" Then
                .TouchListBoxMain.Items.Clear()
                For i As Integer = 1 To 7
                    Dim lstitem As New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                    lstitem.Text = mainmenuoptions(i)
                    .TouchListBoxMain.Items.Add(lstitem)
                Next
                .Tag = "MainMenu"
                UIsetupscreen()
                ' UpdateList runs after the items are added and the screen is set up, so the list
                ' redraws with the new menu.
                .TouchListBoxMain.UpdateList()
                Call option1_accounts()
                Call option2_settings()
                Call control1_about()
                Call control2_minimize()
                Call control3_exit()
            ' Categories go back to the main menu exactly as accounts do.
            ElseIf .Tag = "Cats" Then
                .TouchListBoxMain.Items.Clear()
                For i As Integer = 1 To 7
                    Dim lstitem As New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                    lstitem.Text = mainmenuoptions(i)
                    .TouchListBoxMain.Items.Add(lstitem)
                Next
                .Tag = "MainMenu"
                UIsetupscreen()
                .TouchListBoxMain.UpdateList()
                Call option1_accounts()
                Call option2_settings()
                Call control1_about()
                Call control2_minimize()
                Call control3_exit()
            ' On the main menu there is no screen to go back to, so the button opens a two-button
            ' dialog instead; only an answer of 1 opens the comment editor, and any other answer
            ' does nothing.
            ElseIf .Tag = "MainMenu" Then
                mirabyte.Mobile.TouchControls.Dialogs.GlassDialog.Font = New Font("Arial", 8, FontStyle.Regular)
                Dim answer As Integer = mirabyte.Mobile.TouchControls.Dialogs.GlassDialog.ShowDialog("GalnoTix 5.2 BETA", "Multi language support in construction" & vbCr & "any corrections in any language" & vbCr & "send comment or email" & vbCr & "support@helpdesk.example", "Comment", "Close")
                If answer = 1 Then
                    ' The limits are set before setupscreen and the label is built from maxchrs,
                    ' so with 300 the label reads "300 Chrs"; the input form's timer is switched
                    ' on and UIForm's is switched off, so only the visible screen's timer runs.
                    InputPosts.Tag = "Comment"
                    InputPosts.maxchrs = 300
                    InputPosts.maxlines = 300
                    InputPosts.LabelChrs.Text = InputPosts.maxchrs.ToString & " Chrs"
                    InputPosts.setupscreen()
                    InputPosts.Show()
                    InputPosts.BringToFront()
                    InputPosts.TimerScreen.Enabled = True
                    UIForm.TimerScreen.Enabled = False
                Else
                End If
            ' Both title lists go back to the category screen; the list items are not refilled
            ' here, only redrawn after setup.
            ElseIf .Tag = "Titles" Or .Tag = "TopTitles" Then
                .Tag = "Cats"
                UIsetupscreen()
                .TouchListBoxMain.UpdateList()
                Call option1_categories()
                Call control1_close()
                Call control2_search()
            ElseIf .Tag = "TitleDisplay" Then
                .PanelRateApp.Visible = False
                ' The button text doubles as a mode flag: "Minimize" means the picture is
                ' enlarged, so the saved imgwidth, imgheight, imgleft, imgtop and panheight values
                ' are restored and the text becomes "Close", sending the next press to the other
                ' path. Width / 2 yields a Double that is rounded when stored, so a width of 241
                ' gives 120.5, which becomes 120.
                If .CxButtonControl1.Text = "Minimize" Then
                    .CxButtonControl1.Width = .Width / 2
                    .PictureBoxScr.Width = .imgwidth
                    .PictureBoxScr.Height = .imgheight
                    .PictureBoxScr.Left = .imgleft
                    .PictureBoxScr.Top = .imgtop
                    .Paneltop.Height = .panheight
                    .PictureBoxScr.SizeMode = PictureBoxSizeMode.Zoom
                    .CxButtonControl1.Text = "Close"
                    .TimerScreen.Enabled = True
                Else
                    ' lastscreentag decides where to return: "Titles" brings back the four sort
                    ' options, and any other value falls to the top-titles screen, which has only
                    ' the close control.
                    UIForm.dispads = True
                    If lastscreentag = "Titles" Then
                        .Tag = "Titles"
                        UIsetupscreen()
                        Call option1_latestapps()
                        Call option2_earliestapps()
                        Call option3_rated()
                        Call option4_downloads()
                        Call control1_close()
                        ' Buttons 2 and 3 turn into paging arrows with centred text; Refresh
                        ' forces them to repaint with the new text.
                        .CxButtonControl2.Text = "<"
                        .CxButtonControl2.textleft = False
                        .CxButtonControl2.Refresh()
                        .CxButtonControl3.Text = ">"
                        .CxButtonControl3.textleft = False
                        .CxButtonControl3.Refresh()
                    Else
                        .Tag = "TopTitles"
                        UIsetupscreen()
                        Call control1_close()
                        .CxButtonControl2.Text = "<"
                        .CxButtonControl2.textleft = False
                        .CxButtonControl3.Text = ">"
                        .CxButtonControl3.textleft = False
                        .CxButtonControl2.Refresh()
                        .CxButtonControl3.Refresh()
                    End If
                End If
            ElseIf .Tag = "Forum" Then
                .TouchListBoxMain.Items.Clear()
                ' Only the forum branch resets the list font to Tahoma 9 before refilling the
                ' list; the other branches keep whatever font is already set.
                .TouchListBoxMain.Font = New Font("Tahoma", 9, FontStyle.Regular)
                For i As Integer = 1 To 7
                    Dim lstitem As New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                    lstitem.Text = mainmenuoptions(i)

                    .TouchListBoxMain.Items.Add(lstitem)
                Next
                .Tag = "MainMenu"
                UIsetupscreen()
                .TouchListBoxMain.UpdateList()
                Call option1_accounts()
                Call option2_settings()
                Call control1_about()
                Call control2_minimize()
                Call control3_exit()
            ElseIf .Tag = "Uninstall" Then
                .TouchListBoxMain.Items.Clear()
                For i As Integer = 1 To 7
                    Dim lstitem As New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                    lstitem.Text = mainmenuoptions(i)
                    .TouchListBoxMain.Items.Add(lstitem)
                Next
                .Tag = "MainMenu"
                UIsetupscreen()
                .TouchListBoxMain.UpdateList()
                Call option1_accounts()
                Call option2_settings()
                Call control1_about()
                Call control2_minimize()
                Call control3_exit()
            ElseIf .Tag = "Wallpapers" Then
                .TouchListBoxMain.Items.Clear()
                For i As Integer = 1 To 7
                    Dim lstitem As New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                    lstitem.Text = mainmenuoptions(i)
                    .TouchListBoxMain.Items.Add(lstitem)
                Next
                .Tag = "MainMenu"
                UIsetupscreen()
                .TouchListBoxMain.UpdateList()
                Call option1_accounts()
                Call option2_settings()
                Call control1_about()
                Call control2_minimize()
                Call control3_exit()
            Else
                ' This is a separate If rather than an ElseIf, so it is tested first; once it sets
                ' Tag to "Wallpapers", the Settings and CABS tests below match neither value, so
                ' only one path runs per press. The wallpaper box gets back the same saved img
                ' fields that the title display uses.
                If .Tag = "WallpaperDisplay" Then
                    .PictureBoxWallpaper.Left = .imgleft
                    .PictureBoxWallpaper.Top = .imgtop
                    .PictureBoxWallpaper.Width = .imgwidth
                    .PictureBoxWallpaper.Height = .imgheight
                    .Tag = "Wallpapers"
                    UIsetupscreen()
                    Call option1_latestapps()
                    Call option2_earliestapps()
                    Call option3_downloads()
                    Call control1_close()
                    .CxButtonControl2.Text = "<"
                    .CxButtonControl2.textleft = False
                    .CxButtonControl2.Refresh()
                    .CxButtonControl3.Text = ">"
                    .CxButtonControl3.textleft = False
                    .CxButtonControl3.Refresh()
                End If

                ' Here UpdateList runs before the tag change and setup, unlike the other branches;
                ' the selected-item background is assigned both before and after the setup and
                ' helper calls, so it ends as galnotixbuttonselect whatever those calls set.
                If .Tag = "Settings" Then
                    .TouchListBoxMain.Items.Clear()
                    For i As Integer = 1 To 7
                        Dim lstitem As New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                        lstitem.Text = mainmenuoptions(i)
                        .TouchListBoxMain.Items.Add(lstitem)
                    Next
                    .TouchListBoxMain.ItemBackgroundImageSelected = My.Resources.images.galnotixbuttonselect
                    .TouchListBoxMain.UpdateList()
                    .Tag = "MainMenu"
                    UIsetupscreen()
                    Call option1_accounts()
                    Call option2_settings()
                    Call control1_about()
                    Call control2_minimize()
                    Call control3_exit()
                    .TouchListBoxMain.ItemBackgroundImageSelected = My.Resources.images.galnotixbuttonselect
                ' The CABS screen returns to the main menu in the same way as accounts.
                ElseIf .Tag = "CABS" Then
                    .TouchListBoxMain.Items.Clear()
                    For i As Integer = 1 To 7
                        Dim lstitem As New mirabyte.Mobile.TouchControls.TouchListBox.TouchListItem
                        lstitem.Text = mainmenuoptions(i)
                        .TouchListBoxMain.Items.Add(lstitem)
                    Next
                    .Tag = "MainMenu"
                    UIsetupscreen()

                    .TouchListBoxMain.UpdateList()
                    Call option1_accounts()
                    Call option2_settings()
                    Call control1_about()
                    Call control2_minimize()
                    Call control3_exit()
                Else
                End If
            End If


        End With
    End Sub


End Module
