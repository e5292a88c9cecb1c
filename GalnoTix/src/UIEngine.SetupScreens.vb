' Lays out the controls of UIForm for the screen named by its Tag, sizing each element as a
' fraction of the form's current width and height. UIsetupscreen first applies the maximized or
' normal window state from dataaccess.profile_MaxScreen, then runs the branch whose Tag string
' matches; a Tag that matches none leaves the controls where they are. Each branch works in the
' same order: size the button rows, give the list or picture area the height left between the top
' and bottom rows, chain the bottom row and the progress bar from the list's lower edge, then set
' the z-order with BringToFront. On the title screens the ad strip's height and TimerAds both
' follow dataaccess.profile_ShowADS.
Imports GalnoTix.UIEngine

Partial Module UIEngine

#Region "setup screens"
    ''' <summary>
    ''' Every size below comes from the form's size at the moment of the call, so the layout holds
    ''' only until the form is resized or its Tag changes; a new call recomputes everything from
    ''' scratch.
    ''' </summary>
    Public Sub UIsetupscreen()
        ' The window state is applied before any Width or Height is read, because every dimension
        ' below is a fraction of the form's size; changing the state afterwards would leave a
        ' layout computed from the old size.
        If dataaccess.profile_MaxScreen = True Then
            UIForm.WindowState = FormWindowState.Maximized
        Else
            UIForm.WindowState = FormWindowState.Normal
        End If
        ' The Account check stands alone instead of heading the If/Else chain below; for an
        ' Account tag it runs, then the MainMenu test and every nested test fail, so no second
        ' layout is applied.
        If UIForm.Tag = "Account" Then
            With UIForm
                ' The / operator yields a Double, and the assignment rounds it to a whole pixel
                ' half-to-even, so a 481-pixel-wide form gives 240.5, which is stored as 240.
                .CxButtonOption1.Width = .Width / 2
                .CxButtonOption1.Height = .Height / 10
                ' Copying Size makes the second button match the first, so using
                ' CxButtonOption1.Width as the next Left places the two edge to edge.
                .CxButtonOption2.Size = .CxButtonOption1.Size
                .CxButtonOption1.Left = 0
                .CxButtonOption2.Left = .CxButtonOption1.Width
                .CxButtonOption1.Top = 0
                .CxButtonOption2.Top = 0
                .CxButtonControl1.Width = .Width / 2
                .CxButtonControl1.Height = .Height / 10
                .CxButtonControl2.Size = .CxButtonControl1.Size
                .TouchListBoxMain.Width = .Width
                .TouchListBoxMain.Left = 0
                ' The list takes the height left between the top and bottom rows; on a 480x800
                ' form each row is 80 high, so the list is 640 high and starts at Top 80.
                .TouchListBoxMain.Height = .Height - (.CxButtonOption1.Height + .CxButtonControl1.Height)
                .TouchListBoxMain.Top = .CxButtonOption1.Height
                .CxProgressBar.Width = .Width
                .CxProgressBar.Height = .Height / 20
                .CxProgressBar.Left = 0
                ' The progress bar overlaps the bottom strip of the list instead of sitting below
                ' it: in the 800-high example its height is 40 and its Top is 80 + 640 - 40 = 680.
                .CxProgressBar.Top = .TouchListBoxMain.Top + .TouchListBoxMain.Height - .CxProgressBar.Height
                ' The bottom row starts exactly at the list's lower edge, 720 in the example, so
                ' the top row, the list and the bottom row together fill the full form height.
                .CxButtonControl1.Top = .TouchListBoxMain.Top + .TouchListBoxMain.Height
                .CxButtonControl2.Top = .CxButtonControl1.Top
                .CxButtonControl1.Left = 0
                .CxButtonControl2.Left = .CxButtonControl1.Width

                ' Each BringToFront moves a control to the top of the z-order, so the last call
                ' ends uppermost; the progress bar is not raised here, so the list is drawn over
                ' the strip they share.
                .TouchListBoxMain.BringToFront()
                .CxButtonOption1.BringToFront()
                .CxButtonOption2.BringToFront()
                .CxButtonControl1.BringToFront()
                .CxButtonControl2.BringToFront()
            End With
        End If

        ' MainMenu heads the If/Else chain: when it matches, no later tag test runs, and when it
        ' fails control falls through to the Cats test.
        If UIForm.Tag = "MainMenu" Then
            With UIForm
                .CxButtonOption1.Width = .Width / 2
                .CxButtonOption1.Height = .Height / 10
                .CxButtonOption2.Size = .CxButtonOption1.Size
                .CxButtonOption1.Left = 0
                .CxButtonOption2.Left = .CxButtonOption1.Width
                .CxButtonOption1.Top = 0
                .CxButtonOption2.Top = 0
                ' Three bottom buttons share the width, a third each; on a 480-wide form that is
                ' 160 pixels, placing them at Left 0, 160 and 320.
                .CxButtonControl1.Width = .Width / 3
                .CxButtonControl1.Height = .Height / 10
                .CxButtonControl2.Size = .CxButtonControl1.Size
                .CxButtonControl3.Size = .CxButtonControl1.Size
                .TouchListBoxMain.Width = .Width
                .TouchListBoxMain.Left = 0
                .TouchListBoxMain.Height = .Height - (.CxButtonOption1.Height + .CxButtonControl1.Height)
                .TouchListBoxMain.Top = .CxButtonOption1.Height
                .CxProgressBar.Width = .Width
                .CxProgressBar.Height = .Height / 20
                .CxProgressBar.Left = 0
                .CxProgressBar.Top = .TouchListBoxMain.Top + .TouchListBoxMain.Height - .CxProgressBar.Height
                .CxButtonControl1.Top = .TouchListBoxMain.Top + .TouchListBoxMain.Height
                .CxButtonControl2.Top = .CxButtonControl1.Top
                .CxButtonControl3.Top = .CxButtonControl1.Top
                .CxButtonControl1.Left = 0
                .CxButtonControl2.Left = .CxButtonControl1.Width
                ' The third button's Left is chained from the second's Left plus Width, so it
                ' follows any change in the size of the buttons before it.
                .CxButtonControl3.Left = .CxButtonControl2.Left + .CxButtonControl2.Width

                .TouchListBoxMain.BringToFront()
                .CxButtonOption1.BringToFront()
                .CxButtonOption2.BringToFront()
                .CxButtonControl1.BringToFront()
                .CxButtonControl2.BringToFront()
                .CxButtonControl3.BringToFront()

            End With
        Else
            ' Cats is the only branch that lays out TouchListBoxCats instead of TouchListBoxMain,
            ' and its single option button spans the whole width.
            If UIForm.Tag = "Cats" Then
                With UIForm
                    .CxButtonOption1.Top = 0
                    .CxButtonOption1.Width = .Width
                    .CxButtonOption1.Height = .Height / 10
                    .CxButtonControl1.Width = .Width / 2
                    .CxButtonControl1.Height = .Height / 10
                    .CxButtonControl2.Size = .CxButtonControl1.Size
                    .TouchListBoxCats.Width = .Width
                    .TouchListBoxCats.Left = 0
                    .TouchListBoxCats.Height = .Height - (.CxButtonControl1.Height + .CxButtonOption1.Height)
                    .TouchListBoxCats.Top = .CxButtonOption1.Height
                    .CxButtonControl1.Top = .TouchListBoxCats.Top + .TouchListBoxCats.Height
                    .CxButtonControl2.Top = .CxButtonControl1.Top
                    .CxButtonControl1.Left = 0
                    .CxButtonControl2.Left = .CxButtonControl1.Width
                    .CxProgressBar.Width = .Width
                    .CxProgressBar.Height = .Height / 20
                    .CxProgressBar.Left = 0
                    ' The same overlap rule as elsewhere: the bar's Top is the list's lower edge
                    ' minus the bar's own height.
                    .CxProgressBar.Top = .TouchListBoxCats.Top + .TouchListBoxCats.Height - .CxProgressBar.Height

                    .TouchListBoxCats.BringToFront()
                    .CxButtonOption1.BringToFront()
                    .CxButtonControl1.BringToFront()
                    .CxButtonControl2.BringToFront()
                End With
            Else

                ' From here the tag tests are separate If blocks inside the Cats Else, so each
                ' makes its own comparison, and only the block whose string matches changes
                ' anything.
                If UIForm.Tag = "Forum" Then
                    With UIForm
                        ' Forum uses four bottom buttons at a quarter of the width and three top
                        ' buttons at a third, which gives 120-pixel and 160-pixel buttons on a
                        ' 480-wide form.
                        .CxButtonControl1.Width = .Width / 4
                        .CxButtonControl1.Height = .Height / 10
                        .CxButtonControl2.Size = .CxButtonControl1.Size
                        .CxButtonControl3.Size = .CxButtonControl1.Size
                        .CxButtonControl4.Size = .CxButtonControl1.Size

                        .CxButtonOption1.Width = .Width / 3
                        .CxButtonOption1.Height = .Height / 10
                        .CxButtonOption2.Size = .CxButtonOption1.Size
                        .CxButtonOption3.Size = .CxButtonOption1.Size

                        .CxButtonOption1.Left = 0
                        .CxButtonOption1.Top = 0
                        .CxButtonOption2.Top = .CxButtonOption1.Top
                        ' Each option button's Left is the previous button's Left plus its Width,
                        ' which gives a row without gaps: 0, 160 and 320 on a 480-wide form.
                        .CxButtonOption2.Left = .CxButtonOption1.Left + .CxButtonOption1.Width
                        .CxButtonOption3.Top = .CxButtonOption1.Top
                        .CxButtonOption3.Left = .CxButtonOption2.Left + .CxButtonOption2.Width

                        .TouchListBoxMain.Width = .Width
                        ' The list height subtracts one bottom row and one top row, each a tenth
                        ' of the form height, so the list fills 80 percent of it.
                        .TouchListBoxMain.Height = .Height - (.CxButtonControl1.Height + .CxButtonOption1.Height)
                        .TouchListBoxMain.Top = .CxButtonOption1.Height
                        .CxButtonControl1.Left = 0
                        .CxButtonControl1.Top = .TouchListBoxMain.Top + .TouchListBoxMain.Height
                        .CxButtonControl2.Top = .CxButtonControl1.Top
                        .CxButtonControl2.Left = .CxButtonControl1.Left + .CxButtonControl1.Width
                        .CxButtonControl3.Top = .CxButtonControl2.Top
                        .CxButtonControl3.Left = .CxButtonControl2.Left + .CxButtonControl2.Width
                        .CxButtonControl4.Top = .CxButtonControl2.Top
                        .CxButtonControl4.Left = .CxButtonControl3.Left + .CxButtonControl3.Width
                        .CxProgressBar.Width = .Width
                        .CxProgressBar.Height = .Height / 20
                        .CxProgressBar.Left = 0
                        .CxProgressBar.Top = .TouchListBoxMain.Top + .TouchListBoxMain.Height - .CxProgressBar.Height

                        .TouchListBoxMain.BringToFront()
                        ' Forum alone forces a repaint of the list with Refresh right after
                        ' raising it, before the buttons are raised over it.
                        .TouchListBoxMain.Refresh()
                        .CxButtonControl1.BringToFront()
                        .CxButtonControl2.BringToFront()
                        .CxButtonControl3.BringToFront()
                        .CxButtonControl4.BringToFront()
                        .CxButtonOption1.BringToFront()
                        .CxButtonOption2.BringToFront()
                        .CxButtonOption3.BringToFront()
                    End With
                End If

                ' Titles stacks, from the top down, an ad strip, a row of four option buttons, the
                ' list and a row of four control buttons; the ad strip's height decides every Top
                ' below it.
                If UIForm.Tag = "Titles" Then
                    With UIForm

                        .CxButtonControl1.Width = .Width / 4
                        .CxButtonControl1.Height = .Height / 10
                        .CxButtonControl2.Size = .CxButtonControl1.Size
                        .CxButtonControl3.Size = .CxButtonControl1.Size
                        .CxButtonControl4.Size = .CxButtonControl1.Size

                        .CxButtonOption1.Width = .Width / 4
                        .CxButtonOption1.Height = .Height / 10
                        .CxButtonOption2.Size = .CxButtonOption1.Size
                        .CxButtonOption3.Size = .CxButtonOption1.Size
                        .CxButtonOption4.Size = .CxButtonOption1.Size

                        ' picture box

                        .PictureBoxAds.Left = 0
                        ' The ad picture box is pinned to the top-left corner and spans the full
                        ' width; only its height depends on the profile setting.
                        .PictureBoxAds.Top = 0
                        .PictureBoxAds.Width = .Width

                        ' can have 0 height for the ads

                        If dataaccess.profile_ShowADS = False Then
                            ' With ads off the strip collapses to zero height and TimerAds is
                            ' disabled, so the option row moves up to Top 0 and the list gains the
                            ' freed space.
                            .PictureBoxAds.Height = 0
                            .TimerAds.Enabled = False
                        Else
                            ' With ads on the strip takes an eighth of the form height, which is
                            ' 100 pixels on an 800-high form.
                            .PictureBoxAds.Height = .Height / 8
                            .TimerAds.Enabled = True
                        End If

                        .CxButtonOption1.Left = 0
                        ' The option buttons sit directly under the ad strip, at Top 100 with ads
                        ' on or at 0 with ads off.
                        .CxButtonOption1.Top = 0 + .PictureBoxAds.Height
                        .CxButtonOption2.Top = .CxButtonOption1.Top
                        .CxButtonOption2.Left = .CxButtonOption1.Left + .CxButtonOption1.Width
                        .CxButtonOption3.Top = .CxButtonOption1.Top
                        .CxButtonOption3.Left = .CxButtonOption2.Left + .CxButtonOption2.Width
                        .CxButtonOption4.Top = .CxButtonOption1.Top
                        .CxButtonOption4.Left = .CxButtonOption3.Left + .CxButtonOption3.Width

                        .TouchListBoxMain.Width = .Width
                        ' With ads on, an 800-high form gives a list 800 - (100 + 80 + 80) = 540
                        ' high starting at 100 + 80 = 180; with ads off the list is 640 high and
                        ' starts at 80.
                        .TouchListBoxMain.Height = .Height - (.PictureBoxAds.Height + .CxButtonControl1.Height + .CxButtonOption2.Height)
                        .TouchListBoxMain.Top = .PictureBoxAds.Height + .CxButtonOption2.Height

                        .CxButtonControl1.Left = 0
                        .CxButtonControl1.Top = .TouchListBoxMain.Top + .TouchListBoxMain.Height
                        .CxButtonControl2.Top = .CxButtonControl1.Top
                        .CxButtonControl2.Left = .CxButtonControl1.Left + .CxButtonControl1.Width
                        .CxButtonControl3.Top = .CxButtonControl2.Top
                        .CxButtonControl3.Left = .CxButtonControl2.Left + .CxButtonControl2.Width
                        .CxButtonControl4.Top = .CxButtonControl3.Top
                        .CxButtonControl4.Left = .CxButtonControl3.Left + .CxButtonControl3.Width
                        .CxProgressBar.Width = .Width
                        .CxProgressBar.Height = .Height / 20
                        .CxProgressBar.Left = 0
                        ' The progress bar again overlaps the bottom of the list: its Top is 180 +
                        ' 540 - 40 = 680 with ads on.
                        .CxProgressBar.Top = .TouchListBoxMain.Top + .TouchListBoxMain.Height - .CxProgressBar.Height

                        .TouchListBoxMain.BringToFront()
                        .CxButtonControl1.BringToFront()
                        .CxButtonControl2.BringToFront()
                        .CxButtonControl3.BringToFront()
                        .CxButtonOption1.BringToFront()
                        .CxButtonOption2.BringToFront()
                        .CxButtonOption3.BringToFront()
                        .CxButtonOption4.BringToFront()
                        ' The ad strip is raised last, so it is drawn above the controls raised
                        ' before it.
                        .PictureBoxAds.BringToFront()

                    End With
                End If

                ' TopTitles has no option row: the list starts directly under the ad strip, and
                ' only the strip and the bottom row are subtracted from its height.
                If UIForm.Tag = "TopTitles" Then
                    With UIForm

                        .CxButtonControl1.Width = .Width / 4
                        .CxButtonControl1.Height = .Height / 10
                        .CxButtonControl2.Size = .CxButtonControl1.Size
                        .CxButtonControl3.Size = .CxButtonControl1.Size
                        .CxButtonControl4.Size = .CxButtonControl3.Size

                        ' picture box

                        .PictureBoxAds.Left = 0
                        ' As on Titles, the ad strip is anchored at the top, and its height is the
                        ' only part that depends on the profile.
                        .PictureBoxAds.Top = 0
                        .PictureBoxAds.Width = .Width

                        ' can have 0 height for the ads

                        If dataaccess.profile_ShowADS = False Then
                            ' With ads off the strip collapses and TimerAds stops, so the list
                            ' begins at Top 0.
                            .PictureBoxAds.Height = 0
                            .TimerAds.Enabled = False
                        Else
                            .PictureBoxAds.Height = .Height / 8
                            .TimerAds.Enabled = True
                        End If

                        ' main list box

                        .TouchListBoxMain.Width = .Width
                        ' On an 800-high form with ads on, the list is 800 - (100 + 80) = 620 high
                        ' and starts at 100, so the bottom row then starts at 720.
                        .TouchListBoxMain.Height = .Height - (.PictureBoxAds.Height + .CxButtonControl1.Height)
                        .TouchListBoxMain.Top = .PictureBoxAds.Height

                        ' buttons on last line
                        .CxButtonControl1.Left = 0
                        .CxButtonControl1.Top = .TouchListBoxMain.Top + .TouchListBoxMain.Height
                        .CxButtonControl2.Top = .CxButtonControl1.Top
                        .CxButtonControl2.Left = .CxButtonControl1.Left + .CxButtonControl1.Width
                        .CxButtonControl3.Top = .CxButtonControl2.Top
                        .CxButtonControl3.Left = .CxButtonControl2.Left + .CxButtonControl2.Width
                        .CxButtonControl4.Top = .CxButtonControl3.Top
                        .CxButtonControl4.Left = .CxButtonControl3.Left + .CxButtonControl3.Width

                        ' progress bar under list box (shadowed)
                        .CxProgressBar.Width = .Width
                        ' In that example the bar's Top is 100 + 620 - 40 = 680, inside the list's
                        ' area; the list is raised afterwards and covers it.
                        .CxProgressBar.Height = .Height / 20
                        .CxProgressBar.Left = 0
                        .CxProgressBar.Top = .TouchListBoxMain.Top + .TouchListBoxMain.Height - .CxProgressBar.Height


                        .TouchListBoxMain.BringToFront()
                        .CxButtonControl1.BringToFront()
                        .CxButtonControl2.BringToFront()
                        .CxButtonControl3.BringToFront()
                        .PictureBoxAds.BringToFront()

                    End With
                End If

                ' TitleDisplay stacks Paneltop, a full-width option button, TouchListBoxTitle and
                ' two bottom buttons; Paneltop's height is not set here, so the panel's existing
                ' height decides where everything below it starts.
                If UIForm.Tag = "TitleDisplay" Then
                    With UIForm

                        .Paneltop.Left = 0
                        .Paneltop.Top = 0
                        .Paneltop.Width = .Width

                        .CxButtonControl1.Width = .Width / 2
                        .CxButtonControl1.Height = .Height / 10
                        .CxButtonControl2.Size = .CxButtonControl1.Size

                        .CxButtonOption1.Width = .Width
                        .CxButtonOption1.Left = 0
                        .CxButtonOption1.Top = .Paneltop.Height
                        .CxButtonOption1.Height = .Height / 10

                        ' ItemHeight is an eighth of the form height, so each list row is 100
                        ' pixels on an 800-high form whatever the list's own height.
                        .TouchListBoxTitle.ItemHeight = .Height / 8
                        .TouchListBoxTitle.Left = 0
                        .TouchListBoxTitle.Width = .Width
                        .TouchListBoxTitle.Top = .CxButtonOption1.Top + .CxButtonOption1.Height
                        ' The list height subtracts the panel, the bottom row and the option
                        ' button: with a 60-high panel on an 800-high form it is 800 - (60 + 80 +
                        ' 80) = 580, starting at 60 + 80 = 140.
                        .TouchListBoxTitle.Height = .Height - (.Paneltop.Height + .CxButtonControl1.Height + .CxButtonOption1.Height)

                        ' PanelRateApp keeps its own size and is only centred: a 300x200 panel on
                        ' a 480x800 form goes to Left 90 and Top 300.
                        .PanelRateApp.Left = (.Width - .PanelRateApp.Width) / 2
                        .PanelRateApp.Top = (.Height - .PanelRateApp.Height) / 2

                        ' The bottom buttons start at the list's lower edge, 140 + 580 = 720 in
                        ' the example, so they end at the form height.
                        .CxButtonControl1.Top = .TouchListBoxTitle.Top + .TouchListBoxTitle.Height
                        .CxButtonControl2.Top = .CxButtonControl1.Top
                        .CxButtonControl1.Left = 0
                        .CxButtonControl2.Left = .CxButtonControl1.Width

                        ' The option button is raised last, so it ends up above the list and the
                        ' top panel where they meet.
                        .Paneltop.BringToFront()
                        .CxButtonControl1.BringToFront()
                        .CxButtonControl2.BringToFront()
                        .TouchListBoxTitle.BringToFront()
                        .CxButtonOption1.BringToFront()

                    End With
                End If

                ' Uninstall is tested inside the Cats Else, after the four separate blocks above;
                ' its own Else holds the remaining tags, which are tested only when the tag is not
                ' Uninstall.
                If UIForm.Tag = "Uninstall" Then
                    With UIForm
                        ' One full-width bottom button and one full-width top button frame the
                        ' list, which gets the remaining 80 percent of the height.
                        .CxButtonControl1.Width = .Width
                        .CxButtonControl1.Height = .Height / 10
                        .CxButtonOption1.Width = .Width
                        .CxButtonOption1.Height = .Height / 10
                        .CxButtonOption1.Top = 0
                        .TouchListBoxMain.Width = .Width
                        .TouchListBoxMain.Left = 0
                        .TouchListBoxMain.Height = .Height - (.CxButtonControl1.Height + .CxButtonOption1.Height)
                        .TouchListBoxMain.Top = .CxButtonOption1.Height
                        .CxButtonControl1.Top = .TouchListBoxMain.Top + .TouchListBoxMain.Height
                        .CxButtonControl1.Left = 0


                        .CxButtonControl1.BringToFront()
                        .TouchListBoxMain.BringToFront()

                        .CxButtonOption1.BringToFront()
                    End With
                Else
                    ' Wallpapers uses top and bottom rows of three equal buttons, a third of the
                    ' width each; on a 480-wide form they are 160 wide at Left 0, 160 and 320.
                    If UIForm.Tag = "Wallpapers" Then
                        With UIForm

                            .CxButtonControl1.Width = .Width / 3
                            .CxButtonControl1.Height = .Height / 10
                            .CxButtonControl2.Size = .CxButtonControl1.Size
                            .CxButtonControl3.Size = .CxButtonControl1.Size
                            .CxButtonOption1.Width = .Width / 3
                            .CxButtonOption1.Height = .Height / 10
                            .CxButtonOption2.Size = .CxButtonOption1.Size
                            .CxButtonOption3.Size = .CxButtonOption1.Size
                            .CxButtonOption1.Left = 0
                            .CxButtonOption1.Top = 0
                            .CxButtonOption2.Top = .CxButtonOption1.Top
                            .CxButtonOption2.Left = .CxButtonOption1.Left + .CxButtonOption1.Width
                            .CxButtonOption3.Top = .CxButtonOption1.Top
                            .CxButtonOption3.Left = .CxButtonOption2.Left + .CxButtonOption2.Width
                            .TouchListBoxMain.Width = .Width
                            ' The list height deducts one bottom row and one top row, so on an
                            ' 800-high form the list runs from Top 80 to 720.
                            .TouchListBoxMain.Height = .Height - (.CxButtonControl1.Height + .CxButtonOption2.Height)
                            .TouchListBoxMain.Top = .CxButtonOption2.Height

                            .CxButtonControl1.Left = 0
                            .CxButtonControl1.Top = .TouchListBoxMain.Top + .TouchListBoxMain.Height
                            .CxButtonControl2.Top = .CxButtonControl1.Top
                            .CxButtonControl2.Left = .CxButtonControl1.Left + .CxButtonControl1.Width
                            .CxButtonControl3.Top = .CxButtonControl2.Top
                            .CxButtonControl3.Left = .CxButtonControl2.Left + .CxButtonControl2.Width
                            .CxProgressBar.Width = .Width
                            .CxProgressBar.Height = .Height / 20
                            .CxProgressBar.Left = 0
                            .CxProgressBar.Top = .TouchListBoxMain.Top + .TouchListBoxMain.Height - .CxProgressBar.Height

                            .CxButtonOption1.BringToFront()
                            .CxButtonOption2.BringToFront()
                            .CxButtonOption3.BringToFront()
                            .CxButtonControl1.BringToFront()
                            .CxButtonControl2.BringToFront()
                            .CxButtonControl3.BringToFront()
                            ' Here the list is raised after all the buttons, so it is the
                            ' uppermost of the controls this branch raises.
                            .TouchListBoxMain.BringToFront()
                        End With
                    End If


                    ' WallpaperDisplay has no list: the bottom buttons are anchored directly to
                    ' the form's bottom edge, and the picture box fills the space between the two
                    ' rows.
                    If UIForm.Tag = "WallpaperDisplay" Then
                        With UIForm
                            .CxButtonOption1.Top = 0
                            .CxButtonOption1.Width = .Width
                            .CxButtonOption1.Height = .Height / 10
                            .CxButtonControl1.Width = .Width / 2
                            .CxButtonControl1.Height = .Height / 10
                            .CxButtonControl2.Size = .CxButtonControl1.Size

                            ' Top is the form height minus the button height, 720 on an 800-high
                            ' form, instead of being chained from a list's lower edge.
                            .CxButtonControl1.Top = .Height - .CxButtonControl1.Height
                            .CxButtonControl2.Top = .CxButtonControl1.Top
                            .CxButtonControl1.Left = 0
                            .CxButtonControl2.Left = .CxButtonControl1.Width

                            ' the picture box

                            .PictureBoxWallpaper.Height = .Height - (.CxButtonOption1.Height + .CxButtonControl1.Height)
                            ' PictureBoxWallpaper gets the height left between the rows, 800 - (80
                            ' + 80) = 640, and this branch also sets it Visible.
                            .PictureBoxWallpaper.Width = .Width
                            .PictureBoxWallpaper.Left = 0
                            .PictureBoxWallpaper.Top = .CxButtonOption1.Height
                            .PictureBoxWallpaper.Visible = True

                            .PictureBoxWallpaper.BringToFront()
                            .CxButtonControl1.BringToFront()
                            .CxButtonControl2.BringToFront()
                            .CxButtonOption1.BringToFront()

                        End With
                    End If

                    ' Settings is tested inside the Uninstall Else, and its own Else holds the
                    ' CABS test, so CABS is checked only when the tag is neither Uninstall nor
                    ' Settings.
                    If UIForm.Tag = "Settings" Then
                        With UIForm
                            .CxButtonOption1.Width = .Width
                            .CxButtonOption1.Height = .Height / 10
                            .CxButtonControl1.Width = .Width / 2
                            .CxButtonControl1.Height = .Height / 10
                            .CxButtonControl2.Size = .CxButtonControl1.Size
                            .TouchListBoxMain.Width = .Width
                            .TouchListBoxMain.Left = 0
                            ' The list fills what remains between the full-width top button and
                            ' the half-width bottom pair: 640 pixels starting at 80 on an 800-high
                            ' form.
                            .TouchListBoxMain.Height = .Height - (.CxButtonOption1.Height + .CxButtonControl1.Height)
                            .TouchListBoxMain.Top = .CxButtonOption1.Height
                            .CxButtonControl1.Top = .TouchListBoxMain.Top + .TouchListBoxMain.Height
                            .CxButtonControl2.Top = .CxButtonControl1.Top
                            .CxButtonControl1.Left = 0
                            .CxButtonControl2.Left = .CxButtonControl1.Width

                            .CxButtonOption1.BringToFront()
                            .CxButtonControl1.BringToFront()
                            .CxButtonControl2.BringToFront()
                            .TouchListBoxMain.BringToFront()

                        End With
                    Else
                        ' CABS frames the list with a full-width top button and a bottom row of
                        ' three buttons, each a third of the width.
                        If UIForm.Tag = "CABS" Then
                            With UIForm
                                .CxButtonControl1.Width = .Width / 3
                                .CxButtonControl1.Height = .Height / 10
                                .CxButtonOption1.Width = .Width
                                .CxButtonOption1.Height = .Height / 10
                                .CxButtonOption1.Top = 0
                                .CxButtonOption1.Left = 0
                                .TouchListBoxMain.Width = .Width
                                .TouchListBoxMain.Left = 0
                                .TouchListBoxMain.Height = .Height - (.CxButtonControl1.Height + .CxButtonOption1.Height)
                                .TouchListBoxMain.Top = .CxButtonOption1.Height
                                ' The second and third bottom buttons copy the first one's size
                                ' only here, after the list height has already been derived from
                                ' CxButtonControl1 alone.
                                .CxButtonControl2.Size = .CxButtonControl1.Size
                                .CxButtonControl3.Size = .CxButtonControl1.Size
                                .CxButtonControl1.Top = .TouchListBoxMain.Top + .TouchListBoxMain.Height

                                .CxButtonControl1.Left = 0
                                .CxButtonControl2.Left = .CxButtonControl1.Width
                                ' The third button's Left is chained from the second's Left plus
                                ' Width, which gives 0, 160 and 320 on a 480-wide form.
                                .CxButtonControl3.Left = .CxButtonControl2.Left + .CxButtonControl2.Width

                                .CxButtonControl1.BringToFront()
                                .TouchListBoxMain.BringToFront()
                                .CxButtonOption1.BringToFront()

                            End With
                        End If
                    End If
                End If
            End If
        End If
    End Sub
#End Region


End Module
