''' <summary>
''' Holds program-wide shared state and a set of routines that put captions in the user's language
''' onto buttons, menu arrays and a message box. Every routine reads APIS.ISOLangCode and picks text
''' for "es", "fr", "de", "nl", "it" or "ru", falling back to English for any other code. The button
''' routines write to the objects UIForm, InputPosts or ViewPosts, set an image and the textleft
''' flag, and call Refresh last. Several routines write to the same button, so the routine that ran
''' most recently decides that button's caption and images. load_listboxvars has to run before the
''' menu arrays are read, because nothing else shown fills them.
''' </summary>
Module vars
    ''' <summary>
    ''' The executing assembly's simple name. It is computed once, when the module's fields are
    ''' first initialized, and only changes if other code assigns it.
    ''' </summary>
    Public appname As String = Reflection.Assembly.GetExecutingAssembly().GetName().Name
    ''' <summary>
    ''' Directory part of the executing assembly's CodeBase location. Like appname, it is evaluated
    ''' once at module initialization rather than on each read.
    ''' </summary>
    Public execpath As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase)
    ''' <summary>
    ''' Has no initializer, so it is Nothing until some code assigns a culture; readers must allow
    ''' for that.
    ''' </summary>
    Public appculture As System.Globalization.CultureInfo
    ''' <summary>
    ''' These three hold the selected text of each list and are shared by every form. They start as
    ''' Nothing, so code that reads them before a selection is stored gets Nothing and not an empty
    ''' string.
    ''' </summary>
    Public listboxmain_selecteditem As String
    Public listboxtitle_selecteditem As String
    Public listboxcats_selecteditem As String
    ''' <summary>
    ''' Starts at 0 because it has no initializer.
    ''' </summary>
    Public p_wallpaper As Integer
    ''' <summary>
    ''' The three counts each default to 10. picksamnt holds the same number as a string, but it is
    ''' a separate field, so changing one count does not update it.
    ''' </summary>
    Public nooftitles As Integer = 10
    Public noofwallpapers As Integer = 10
    Public nooftopics As Integer = 10
    Public picksamnt As String = "10"
    ''' <summary>
    ''' VB sizes arrays by upper bound, so each of these two arrays has 51 slots, indexed 0 through
    ''' 50. An index of 51 or more throws IndexOutOfRangeException.
    ''' </summary>
    Public titlearray(50) As Integer
    Public wallpaperarray(50) As Integer
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so comparisons and string methods work on it
    ''' before the first assignment.
    ''' </summary>
    Public lastscreentag As String = ""
    ''' <summary>
    ''' An upper bound of 10 gives slots 0 to 10 in both arrays. load_listboxvars fills only slots 1
    ''' to 7 of the menu array and 1 to 5 of the title array, so slot 0 and the higher slots stay
    ''' Nothing.
    ''' </summary>
    Public mainmenuoptions(10) As String
    Public titledisplayoptions(10) As String
    ''' <summary>
    ''' The default is the text "std", kept as a string and not as a number or enum.
    ''' </summary>
    Public downloadspeed As String = "std"
    ''' <summary>
    ''' Both cxbalance here and filecounter below start at zero.
    ''' </summary>
    Public cxbalance As Integer = 0
    ''' <summary>
    ''' Starts as a single backslash character.
    ''' </summary>
    Public storecabs As String = "\"
    ''' <summary>
    ''' An upper bound of 1 gives two slots, cabfile(0) and cabfile(1). Both start as Nothing.
    ''' </summary>
    Public cabfile(1) As String
    Public filecounter As Integer = 0
    ''' <summary>
    ''' Fills mainmenuoptions(1..7) and titledisplayoptions(1..5) with captions for the current
    ''' language code. The two Select blocks each read APIS.ISOLangCode on their own. Calling this
    ''' again after the code changes overwrites those same slots in place and leaves every other
    ''' slot untouched.
    ''' </summary>
    Public Sub load_listboxvars()
        Select Case APIS.ISOLangCode
            ' Each Case is an exact string match on the code. For example, "es" picks the Spanish
            ' block, while "en" or "pt" matches none of the six and goes to Case Else.
            Case "es"
                mainmenuoptions(1) = "Navegar software"
                mainmenuoptions(2) = "Temas"
                mainmenuoptions(3) = "Foro"
                mainmenuoptions(4) = "Desinstalación App"
                ' Slot 5 holds the same text in every language, so every branch produces an
                ' identical entry at this index.
                mainmenuoptions(5) = "CABS"
                mainmenuoptions(6) = "Memoria  / Almacenamiento"
                mainmenuoptions(7) = "Dispositivo de reinicio"
            Case "fr"
                mainmenuoptions(1) = "Parcourir les logiciels"
                mainmenuoptions(2) = "Thèmes"
                mainmenuoptions(3) = "Forum"
                mainmenuoptions(4) = "Désinstaller App"
                mainmenuoptions(5) = "CABS"
                mainmenuoptions(6) = "Mémoire / Stockage"
                mainmenuoptions(7) = "Dispositif de redémarrage"
            Case "de"
                mainmenuoptions(1) = "Software anzeigen"
                mainmenuoptions(2) = "Themen"
                mainmenuoptions(3) = "Forum"
                mainmenuoptions(4) = "Deinstallieren App"
                mainmenuoptions(5) = "CABS"
                mainmenuoptions(6) = "Arbeitsspeicher / Speicher"
                mainmenuoptions(7) = "Gerät neu starten"
            Case "nl"
                mainmenuoptions(1) = "Bladeren software"
                mainmenuoptions(2) = "Thema's"
                mainmenuoptions(3) = "Forum"
                mainmenuoptions(4) = "Unstallatie ongedaan maken"
                mainmenuoptions(5) = "CABS"
                mainmenuoptions(6) = "Geheugen / Opslag"
                mainmenuoptions(7) = "Apparaat opnieuw opstarten"
            Case "it"
                mainmenuoptions(1) = "Sfoglia il software"
                mainmenuoptions(2) = "Temi"
                mainmenuoptions(3) = "Forum"
                mainmenuoptions(4) = "Disinstallare app"
                mainmenuoptions(5) = "CABS"
                mainmenuoptions(6) = "Memoria / Archiviazione"
                mainmenuoptions(7) = "Riavviare il dispositivo"
            Case "ru"
                mainmenuoptions(1) = "программного обеспечения"
                mainmenuoptions(2) = "темы"
                mainmenuoptions(3) = "Форум"
                mainmenuoptions(4) = "удаление приложения"
                mainmenuoptions(5) = "CABS"
                mainmenuoptions(6) = "память / хранения"
                mainmenuoptions(7) = "перезагрузите устройство"
            ' English is the fallback for any code not listed above, including one that matches
            ' none of the six exactly.
            Case Else
                mainmenuoptions(1) = "Browse Software"
                mainmenuoptions(2) = "Themes"
                mainmenuoptions(3) = "Forum"
                mainmenuoptions(4) = "Uninstall App"
                mainmenuoptions(5) = "CABS"
                mainmenuoptions(6) = "Device Memory / Storage"
                mainmenuoptions(7) = "ReBoot Device"
        End Select
        ' The language code is read a second time here instead of reusing the result of the first
        ' Select.
        Select Case APIS.ISOLangCode
            Case "es"
                titledisplayoptions(1) = "Descripción de la aplicación"
                titledisplayoptions(2) = "Lo tasa de"
                titledisplayoptions(3) = "Comentarios"
                titledisplayoptions(4) = "Buscar aplicaciones en internet"
                titledisplayoptions(5) = "Informe de aplicación"
            Case "fr"
                titledisplayoptions(1) = "Description de l'application"
                titledisplayoptions(2) = "Noter"
                titledisplayoptions(3) = "Commentaires"
                titledisplayoptions(4) = "Chercher des applications sur internet"
                titledisplayoptions(5) = "Rapport d'application"
            Case "de"
                titledisplayoptions(1) = "App Beschreibung"
                titledisplayoptions(2) = "Sie bewerten"
                titledisplayoptions(3) = "Kommentare"
                titledisplayoptions(4) = "App Internet nachschlagen"
                titledisplayoptions(5) = "Bericht App"
            Case "nl"
                titledisplayoptions(1) = "Beschrijving van de toepassing"
                titledisplayoptions(2) = "Het Tarief"
                titledisplayoptions(3) = "Opmerkingen"
                titledisplayoptions(4) = "App op internet opzoeken"
                titledisplayoptions(5) = "Verslag-App"
            Case "it"
                titledisplayoptions(1) = "Descrizione App"
                titledisplayoptions(2) = "Votare"
                titledisplayoptions(3) = "Commenti"
                titledisplayoptions(4) = "Look up App su internet"
                titledisplayoptions(5) = "relazione App"
            Case "ru"
                titledisplayoptions(1) = "Описание приложения"
                titledisplayoptions(2) = "расклассифицируйте его"
                titledisplayoptions(3) = "Комментарии"
                titledisplayoptions(4) = "искать приложения в Интернете"
                titledisplayoptions(5) = "доклад приложения"
            ' Default English titles, used when the code matches none of the five other languages.
            Case Else
                titledisplayoptions(1) = "App Description"
                titledisplayoptions(2) = "Rate It"
                titledisplayoptions(3) = "Comments"
                titledisplayoptions(4) = "Look Up App on internet"
                titledisplayoptions(5) = "Report App"
        End Select
    End Sub
    ''' <summary>
    ''' Gives InputPosts' first button a close caption in the current language, plus the cross
    ''' image. viewposts_control1close and control1_close repeat the same caption table, so a
    ''' wording change has to be made in all three routines.
    ''' </summary>
    Public Sub inputposts_control1close()
        With InputPosts
            ' Exact match on the language code; any other value gets the Case Else caption.
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonControl1.Text = "Cerrar"
                Case "fr"
                    .CxButtonControl1.Text = "Fermer"
                Case "de"
                    .CxButtonControl1.Text = "Schließen"
                Case "nl"
                    .CxButtonControl1.Text = "Sluiten"
                Case "it"
                    .CxButtonControl1.Text = "Chiudere"
                Case "ru"
                    .CxButtonControl1.Text = "закрыть"
                Case Else
                    .CxButtonControl1.Text = "Close"
            End Select
            ' Setting the image and flag after the caption, with Refresh last, means any repaint
            ' Refresh asks for shows all three changes together.
            .CxButtonControl1.textleft = True
            .CxButtonControl1.appimage = My.Resources.images.cross
            .CxButtonControl1.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Sets InputPosts' second button to Submit with the tick image. inputposts_control2_preview
    ''' writes to the same CxButtonControl2, so whichever of the two ran last decides the button's
    ''' caption and textleft.
    ''' </summary>
    Public Sub inputposts_Control2Submit()
        With InputPosts
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonControl2.Text = "Enviar"
                Case "fr"
                    .CxButtonControl2.Text = "Envoyer"
                Case "de"
                    .CxButtonControl2.Text = "Senden"
                Case "nl"
                    .CxButtonControl2.Text = "Opslaan"
                Case "it"
                    .CxButtonControl2.Text = "Invia"
                Case "ru"
                    .CxButtonControl2.Text = "Отправить"
                Case Else
                    .CxButtonControl2.Text = "Submit"
            End Select
            ' textleft is True here but False in the preview routine, so switching between the two
            ' also flips this flag.
            .CxButtonControl2.textleft = True
            .CxButtonControl2.appimage = My.Resources.images.tick
            .CxButtonControl2.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Relabels the same second button as Preview but assigns no image. Whatever appimage was set
    ''' earlier, such as the tick from inputposts_Control2Submit, therefore stays on the button.
    ''' </summary>
    Public Sub inputposts_control2_preview()
        With InputPosts
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonControl2.Text = "Vista previa"
                Case "fr"
                    .CxButtonControl2.Text = "Aperçu"
                Case "de"
                    .CxButtonControl2.Text = "Vorschau"
                Case "nl"
                    .CxButtonControl2.Text = "Voorbeeld"
                Case "it"
                    .CxButtonControl2.Text = "Anteprima"
                Case "ru"
                    .CxButtonControl2.Text = "Предварительный просмотр"
                Case Else
                    .CxButtonControl2.Text = "Preview"
            End Select
            ' Only the caption and this flag change before Refresh; the image is left as it was.
            .CxButtonControl2.textleft = False
            .CxButtonControl2.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Uses the same Submit caption table as inputposts_Control2Submit but applies it to
    ''' InputPosts' third button, also with the tick image.
    ''' </summary>
    Public Sub inputposts_control3submit()
        With InputPosts
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonControl3.Text = "Enviar"
                Case "fr"
                    .CxButtonControl3.Text = "Envoyer"
                Case "de"
                    .CxButtonControl3.Text = "Senden"
                Case "nl"
                    .CxButtonControl3.Text = "Opslaan"
                Case "it"
                    .CxButtonControl3.Text = "Invia"
                Case "ru"
                    .CxButtonControl3.Text = "Отправить"
                Case Else
                    .CxButtonControl3.Text = "Submit"
            End Select
            .CxButtonControl3.textleft = True
            .CxButtonControl3.appimage = My.Resources.images.tick
            .CxButtonControl3.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Same caption table and cross image as inputposts_control1close, applied to ViewPosts' first
    ''' button instead.
    ''' </summary>
    Public Sub viewposts_control1close()
        With ViewPosts
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonControl1.Text = "Cerrar"
                Case "fr"
                    .CxButtonControl1.Text = "Fermer"
                Case "de"
                    .CxButtonControl1.Text = "Schließen"
                Case "nl"
                    .CxButtonControl1.Text = "Sluiten"
                Case "it"
                    .CxButtonControl1.Text = "Chiudere"
                Case "ru"
                    .CxButtonControl1.Text = "закрыть"
                Case Else
                    .CxButtonControl1.Text = "Close"
            End Select
            .CxButtonControl1.textleft = True
            .CxButtonControl1.appimage = My.Resources.images.cross
            .CxButtonControl1.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Sets ViewPosts' second button to Add Comment with the tick image. control2_viewpostslocked
    ''' and control2_viewpostsaddpost write to the same button, so its caption and image come from
    ''' whichever of the three ran last.
    ''' </summary>
    Public Sub viewposts_Control2AddComment()
        With ViewPosts
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonControl2.Text = "Añadir comentario"
                Case "fr"
                    .CxButtonControl2.Text = "Ajouter un commentaire"
                Case "de"
                    .CxButtonControl2.Text = "Kommentar hinzufügen"
                Case "nl"
                    .CxButtonControl2.Text = "Opmerking toevoegen"
                Case "it"
                    .CxButtonControl2.Text = "Aggiungi commento"
                Case "ru"
                    .CxButtonControl2.Text = "Добавить комментарий"
                Case Else
                    .CxButtonControl2.Text = "Add Comment"
            End Select
            .CxButtonControl2.textleft = True
            .CxButtonControl2.appimage = My.Resources.images.tick
            .CxButtonControl2.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Sets UIForm's first option button to the account caption, with an image and textleft True.
    ''' Unlike the other option1 routines, it assigns appimage and not pressedimage. A pressedimage
    ''' left by an earlier routine therefore stays on the button, and the reverse also holds.
    ''' </summary>
    Public Sub option1_accounts()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonOption1.Text = "Cuenta"
                Case "fr"
                    .CxButtonOption1.Text = "Compte"
                Case "de"
                    .CxButtonOption1.Text = "Konto"
                Case "nl"
                    .CxButtonOption1.Text = "Account"
                Case "it"
                    .CxButtonOption1.Text = "Account"
                Case "ru"
                    .CxButtonOption1.Text = "Учетная запись"
                Case Else
                    .CxButtonOption1.Text = "Account"
            End Select
            ' The account image goes into appimage; the pressed image keeps whatever value it had
            ' before.
            .CxButtonOption1.appimage = My.Resources.images.account
            .CxButtonOption1.textleft = True
            .CxButtonOption1.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Gives the first option button the categories caption with the option background as
    ''' pressedimage and textleft False. appimage is left untouched, so an image set by
    ''' option1_accounts remains assigned.
    ''' </summary>
    Public Sub option1_categories()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonOption1.Text = "Categorías"
                Case "fr"
                    .CxButtonOption1.Text = "Catégories"
                Case "de"
                    .CxButtonOption1.Text = "Kategorien"
                Case "nl"
                    .CxButtonOption1.Text = "categorieën"
                Case "it"
                    .CxButtonOption1.Text = "Categorie"
                Case "ru"
                    .CxButtonOption1.Text = "Категории"
                Case Else
                    .CxButtonOption1.Text = "Categories"
            End Select
            .CxButtonOption1.pressedimage = My.Resources.images.optionbackground
            .CxButtonOption1.textleft = False
            .CxButtonOption1.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Sets the same image and flag pair as option1_categories; only the caption differs. The two
    ''' routines set textleft and pressedimage in opposite order, which makes no difference because
    ''' Refresh runs after both.
    ''' </summary>
    Public Sub option1_selectapptouninstall()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonOption1.Text = "Seleccione App para desinstalar"
                Case "fr"
                    .CxButtonOption1.Text = "Sélectionnez App à désinstaller"
                Case "de"
                    .CxButtonOption1.Text = "Wählen Sie App deinstallieren"
                Case "nl"
                    .CxButtonOption1.Text = "Selecteer de App verwijderen"
                Case "it"
                    .CxButtonOption1.Text = "Selezionare App per disinstallare"
                Case "ru"
                    .CxButtonOption1.Text = "Выберите приложение для удаления"
                Case Else
                    .CxButtonOption1.Text = "Select App to uninstall"
            End Select
            .CxButtonOption1.textleft = False
            .CxButtonOption1.pressedimage = My.Resources.images.optionbackground
            .CxButtonOption1.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Pairs its caption with the galnotixbuttonselect pressed image rather than the option
    ''' background used by option1_categories, so the option1 routines give the button one of two
    ''' pressed images.
    ''' </summary>
    Public Sub option1_latestapps()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonOption1.Text = "Reciente"
                Case "fr"
                    .CxButtonOption1.Text = "Dernière"
                Case "de"
                    .CxButtonOption1.Text = "Neueste"
                Case "nl"
                    .CxButtonOption1.Text = "Recente"
                Case "it"
                    .CxButtonOption1.Text = "Recenti"
                Case "ru"
                    .CxButtonOption1.Text = "последние"
                Case Else
                    .CxButtonOption1.Text = "Latest"
            End Select
            .CxButtonOption1.textleft = False
            .CxButtonOption1.pressedimage = My.Resources.images.galnotixbuttonselect
            .CxButtonOption1.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Same button, flag and pressed image as option1_latestapps; only the caption table differs.
    ''' </summary>
    Public Sub option1_latestposts()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonOption1.Text = "Ultimos Posts"
                Case "fr"
                    .CxButtonOption1.Text = "Derniers Articles"
                Case "de"
                    .CxButtonOption1.Text = "Neueste Beiträge"
                Case "nl"
                    .CxButtonOption1.Text = "Recente Perichten"
                Case "it"
                    .CxButtonOption1.Text = "Ultimi Post"
                Case "ru"
                    .CxButtonOption1.Text = "последние сообщения"
                Case Else
                    .CxButtonOption1.Text = "Latest Posts"
            End Select
            .CxButtonOption1.textleft = False
            .CxButtonOption1.pressedimage = My.Resources.images.galnotixbuttonselect
            .CxButtonOption1.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Writes the second option button with textleft False and the galnotixbuttonselect pressed
    ''' image. It shares that button with option2_popularity and option2_settings.
    ''' </summary>
    Public Sub option2_earliestapps()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonOption2.Text = "Primeros"
                Case "fr"
                    .CxButtonOption2.Text = "Plus tôt"
                Case "de"
                    .CxButtonOption2.Text = "Früheste"
                Case "nl"
                    .CxButtonOption2.Text = "Vroegste"
                Case "it"
                    .CxButtonOption2.Text = "Più presto"
                Case "ru"
                    .CxButtonOption2.Text = "как можно скорее"
                Case Else
                    .CxButtonOption2.Text = "Earliest"
            End Select
            .CxButtonOption2.textleft = False
            .CxButtonOption2.pressedimage = My.Resources.images.galnotixbuttonselect
            .CxButtonOption2.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Identical in shape to option2_earliestapps, with a different caption table.
    ''' </summary>
    Public Sub option2_popularity()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonOption2.Text = "Popularidad"
                Case "fr"
                    .CxButtonOption2.Text = "Popularité"
                Case "de"
                    .CxButtonOption2.Text = "Popularität"
                Case "nl"
                    .CxButtonOption2.Text = "Populariteit"
                Case "it"
                    .CxButtonOption2.Text = "Popolarità"
                Case "ru"
                    .CxButtonOption2.Text = "популярность"
                Case Else
                    .CxButtonOption2.Text = "Popularity"
            End Select
            .CxButtonOption2.textleft = False
            .CxButtonOption2.pressedimage = My.Resources.images.galnotixbuttonselect
            .CxButtonOption2.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' The third option button is shared by option3_rated, option3_TopicOrder and
    ''' option3_downloads. All three set the same pressed image and textleft False, so only the
    ''' caption changes between them.
    ''' </summary>
    Public Sub option3_rated()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonOption3.Text = "Nominal"
                Case "fr"
                    .CxButtonOption3.Text = "Classé"
                Case "de"
                    .CxButtonOption3.Text = "Bewertet"
                Case "nl"
                    .CxButtonOption3.Text = "Nominaal"
                Case "it"
                    .CxButtonOption3.Text = "Votate"
                Case "ru"
                    .CxButtonOption3.Text = "Оценка"
                Case Else
                    .CxButtonOption3.Text = "Rated"
            End Select
            .CxButtonOption3.pressedimage = My.Resources.images.galnotixbuttonselect
            .CxButtonOption3.textleft = False
            .CxButtonOption3.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Sets the topic-order caption on the shared third option button, with the same pressed image
    ''' and flag as option3_rated.
    ''' </summary>
    Public Sub option3_TopicOrder()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonOption3.Text = "Orden de tema"
                Case "fr"
                    .CxButtonOption3.Text = "Ordre de rubrique"
                Case "de"
                    .CxButtonOption3.Text = "Thema-Reihenfolge"
                Case "nl"
                    .CxButtonOption3.Text = "Onderwerp Om"
                Case "it"
                    .CxButtonOption3.Text = "Per Argomento"
                Case "ru"
                    .CxButtonOption3.Text = "Тема заказа"
                Case Else
                    .CxButtonOption3.Text = "Topic Order"
            End Select
            .CxButtonOption3.pressedimage = My.Resources.images.galnotixbuttonselect
            .CxButtonOption3.textleft = False
            .CxButtonOption3.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Uses the same caption table as option3_downloads but targets the fourth option button, so a
    ''' wording change has to be made in both routines.
    ''' </summary>
    Public Sub option4_downloads()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonOption4.Text = "Descargas"
                Case "fr"
                    .CxButtonOption4.Text = "Téléchargements"
                Case "de"
                    .CxButtonOption4.Text = "Downloads"
                Case "nl"
                    .CxButtonOption4.Text = "Downloads"
                Case "it"
                    .CxButtonOption4.Text = "Download"
                Case "ru"
                    .CxButtonOption4.Text = "еженедельно"
                Case Else
                    .CxButtonOption4.Text = "Downloads"
            End Select
            .CxButtonOption4.pressedimage = My.Resources.images.galnotixbuttonselect
            .CxButtonOption4.textleft = False
            .CxButtonOption4.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Uses the downloads caption table on the third option button, which it shares with
    ''' option3_rated and option3_TopicOrder.
    ''' </summary>
    Public Sub option3_downloads()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonOption3.Text = "Descargas"
                Case "fr"
                    .CxButtonOption3.Text = "Téléchargements"
                Case "de"
                    .CxButtonOption3.Text = "Downloads"
                Case "nl"
                    .CxButtonOption3.Text = "Downloads"
                Case "it"
                    .CxButtonOption3.Text = "Download"
                Case "ru"
                    .CxButtonOption3.Text = "еженедельно"
                Case Else
                    .CxButtonOption3.Text = "Downloads"
            End Select
            .CxButtonOption3.pressedimage = My.Resources.images.galnotixbuttonselect
            .CxButtonOption3.textleft = False
            .CxButtonOption3.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Unlike option2_earliestapps and option2_popularity, this sets appimage with textleft True.
    ''' The pressedimage those routines assign stays on the button.
    ''' </summary>
    Public Sub option2_settings()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonOption2.Text = "Configuración"
                Case "fr"
                    .CxButtonOption2.Text = "Paramètres"
                Case "de"
                    .CxButtonOption2.Text = "Einstellungen"
                Case "nl"
                    .CxButtonOption2.Text = "Instellingen"
                Case "it"
                    .CxButtonOption2.Text = "Impostazioni"
                Case "ru"
                    .CxButtonOption2.Text = "Настройка"
                Case Else
                    .CxButtonOption2.Text = "Settings"
            End Select
            .CxButtonOption2.appimage = My.Resources.images.settings
            .CxButtonOption2.textleft = True
            .CxButtonOption2.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Sets UIForm's first control button to About with the about image. control1_close writes to
    ''' the same button.
    ''' </summary>
    Public Sub control1_about()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonControl1.Text = "Sobre"
                Case "fr"
                    .CxButtonControl1.Text = "À propos de"
                Case "de"
                    .CxButtonControl1.Text = "Über"
                Case "nl"
                    .CxButtonControl1.Text = "Over"
                Case "it"
                    .CxButtonControl1.Text = "Circa"
                Case "ru"
                    .CxButtonControl1.Text = "О"
                Case Else
                    .CxButtonControl1.Text = "About"
            End Select
            .CxButtonControl1.appimage = My.Resources.images.about
            .CxButtonControl1.textleft = True
            .CxButtonControl1.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Same caption table and cross image as the two other close routines, applied to UIForm's
    ''' first control button.
    ''' </summary>
    Public Sub control1_close()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonControl1.Text = "Cerrar"
                Case "fr"
                    .CxButtonControl1.Text = "Fermer"
                Case "de"
                    .CxButtonControl1.Text = "Schließen"
                Case "nl"
                    .CxButtonControl1.Text = "Sluiten"
                Case "it"
                    .CxButtonControl1.Text = "Chiudere"
                Case "ru"
                    .CxButtonControl1.Text = "закрыть"
                Case Else
                    .CxButtonControl1.Text = "Close"
            End Select
            .CxButtonControl1.textleft = True
            .CxButtonControl1.appimage = My.Resources.images.cross
            .CxButtonControl1.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' UIForm's second control button is written by control2_minimize, control2_install,
    ''' control2_search and control2_delete. Each sets a caption, an image and textleft True, so the
    ''' last one called defines the button.
    ''' </summary>
    Public Sub control2_minimize()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonControl2.Text = "Minimizar"
                Case "fr"
                    .CxButtonControl2.Text = "Minimiser"
                Case "de"
                    .CxButtonControl2.Text = "Minimieren"
                Case "nl"
                    .CxButtonControl2.Text = "Minimaliseren"
                Case "it"
                    .CxButtonControl2.Text = "Minimo"
                Case "ru"
                    .CxButtonControl2.Text = "Минимизировать"
                Case Else
                    .CxButtonControl2.Text = "Minimize"
            End Select
            .CxButtonControl2.appimage = My.Resources.images.minimize
            .CxButtonControl2.textleft = True
            .CxButtonControl2.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Uses the same Install caption table as control3_install, but for the second control button.
    ''' </summary>
    Public Sub control2_install()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonControl2.Text = "Instalar"
                Case "fr"
                    .CxButtonControl2.Text = "Installer"
                Case "de"
                    .CxButtonControl2.Text = "Installieren"
                Case "nl"
                    .CxButtonControl2.Text = "Installeren"
                Case "it"
                    .CxButtonControl2.Text = "Installare"
                Case "ru"
                    .CxButtonControl2.Text = "установить"
                Case Else
                    .CxButtonControl2.Text = "Install"
            End Select
            .CxButtonControl2.appimage = My.Resources.images.tick
            .CxButtonControl2.textleft = True
            .CxButtonControl2.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Despite sharing the control2_ prefix with the UIForm routines, this writes to ViewPosts'
    ''' second button and uses the lock image.
    ''' </summary>
    Public Sub control2_viewpostslocked()
        With ViewPosts
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonControl2.Text = "Bloqueado"
                Case "fr"
                    .CxButtonControl2.Text = "Verrouillé"
                Case "de"
                    .CxButtonControl2.Text = "Gesperrt"
                Case "nl"
                    .CxButtonControl2.Text = "Vergrendeld"
                Case "it"
                    .CxButtonControl2.Text = "bloccato"
                Case "ru"
                    .CxButtonControl2.Text = "заблокирован"
                Case Else
                    .CxButtonControl2.Text = "Locked"
            End Select
            .CxButtonControl2.appimage = My.Resources.images.lock
            .CxButtonControl2.textleft = True
            .CxButtonControl2.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Also writes ViewPosts' second button, with the tick image, replacing whatever
    ''' control2_viewpostslocked or viewposts_Control2AddComment last set.
    ''' </summary>
    Public Sub control2_viewpostsaddpost()
        With ViewPosts
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonControl2.Text = "Añadir Post"
                Case "fr"
                    .CxButtonControl2.Text = "Ajouter Post"
                Case "de"
                    .CxButtonControl2.Text = "Hinzufügen von post"
                Case "nl"
                    .CxButtonControl2.Text = "Post Toevoegen"
                Case "it"
                    .CxButtonControl2.Text = "Aggiungere Post"
                Case "ru"
                    .CxButtonControl2.Text = "Добавить пост"
                Case Else
                    .CxButtonControl2.Text = "Add Post"
            End Select
            .CxButtonControl2.appimage = My.Resources.images.tick
            .CxButtonControl2.textleft = True
            .CxButtonControl2.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Sets the search caption and image on UIForm's second control button.
    ''' </summary>
    Public Sub control2_search()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonControl2.Text = "Búsqueda"
                Case "fr"
                    .CxButtonControl2.Text = "Recherche"
                Case "de"
                    .CxButtonControl2.Text = "Suche"
                Case "nl"
                    .CxButtonControl2.Text = "Zoeken"
                Case "it"
                    .CxButtonControl2.Text = "Ricerca"
                Case "ru"
                    .CxButtonControl2.Text = "поиск"
                Case Else
                    .CxButtonControl2.Text = "Search"
            End Select
            .CxButtonControl2.appimage = My.Resources.images.search
            .CxButtonControl2.textleft = True
            .CxButtonControl2.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Sets textleft before the image, the reverse of most routines here. The order does not matter
    ''' because Refresh runs after both.
    ''' </summary>
    Public Sub control2_delete()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonControl2.Text = "Eliminar"
                Case "fr"
                    .CxButtonControl2.Text = "Supprimer"
                Case "de"
                    .CxButtonControl2.Text = "Löschen"
                Case "nl"
                    .CxButtonControl2.Text = "Verwijderen"
                Case "it"
                    .CxButtonControl2.Text = "Eliminare"
                Case "ru"
                    .CxButtonControl2.Text = "удалить"
                Case Else
                    .CxButtonControl2.Text = "Delete"
            End Select
            .CxButtonControl2.textleft = True
            .CxButtonControl2.appimage = My.Resources.images.minimize
            .CxButtonControl2.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' UIForm's third control button is shared by control3_exit and control3_install; the later
    ''' call replaces the caption and image.
    ''' </summary>
    Public Sub control3_exit()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonControl3.Text = "Salir"
                Case "fr"
                    .CxButtonControl3.Text = "Sortie"
                Case "de"
                    .CxButtonControl3.Text = "Ausfahrt"
                Case "nl"
                    .CxButtonControl3.Text = "Sluiten"
                Case "it"
                    .CxButtonControl3.Text = "Uscita"
                Case "ru"
                    .CxButtonControl3.Text = "Выйти"
                Case Else
                    .CxButtonControl3.Text = "Exit"
            End Select
            .CxButtonControl3.appimage = My.Resources.images.cross
            .CxButtonControl3.textleft = True
            .CxButtonControl3.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Uses the same caption table as control2_install, applied to the third control button with
    ''' the tick image.
    ''' </summary>
    Public Sub control3_install()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonControl3.Text = "Instalar"
                Case "fr"
                    .CxButtonControl3.Text = "Installer"
                Case "de"
                    .CxButtonControl3.Text = "Installieren"
                Case "nl"
                    .CxButtonControl3.Text = "Installeren"
                Case "it"
                    .CxButtonControl3.Text = "Installare"
                Case "ru"
                    .CxButtonControl3.Text = "установить"
                Case Else
                    .CxButtonControl3.Text = "Install"
            End Select
            .CxButtonControl3.textleft = True
            .CxButtonControl3.appimage = My.Resources.images.tick
            .CxButtonControl3.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' The only routine shown that writes CxButtonControl4. It sets the tick image and textleft
    ''' True.
    ''' </summary>
    Public Sub control4_New()
        With UIForm
            Select Case APIS.ISOLangCode
                Case "es"
                    .CxButtonControl4.Text = "Nuevo"
                Case "fr"
                    .CxButtonControl4.Text = "Nouveau"
                Case "de"
                    .CxButtonControl4.Text = "Neu"
                Case "nl"
                    .CxButtonControl4.Text = "Nieuw"
                Case "it"
                    .CxButtonControl4.Text = "Nuovo"
                Case "ru"
                    .CxButtonControl4.Text = "Новые функции"
                Case Else
                    .CxButtonControl4.Text = "New"
            End Select
            .CxButtonControl4.textleft = True
            .CxButtonControl4.appimage = My.Resources.images.tick
            .CxButtonControl4.Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Shows a modal warning in the current language with an empty title, one OK button and the
    ''' exclamation icon. The call blocks until the user dismisses it, and the returned DialogResult
    ''' is discarded. With no access modifier, a Sub in a Module is Public like the other routines.
    ''' </summary>
    Sub MSGserver_connectionerror()
        Select Case APIS.ISOLangCode
            Case "es"
                MessageBox.Show("Error de conexión al servidor, el servidor o tu conexión a internet puede ser hacia abajo", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Case "fr"
                MessageBox.Show("Erreur de connexion au serveur, serveur ou votre connexion internet est peut-être hors service", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Case "de"
                MessageBox.Show("Fehler beim Verbinden mit Server, Server oder Ihre Internetverbindung möglicherweise nach unten", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Case "nl"
                MessageBox.Show("Fout verbinding te maken met de server, server of uw internetverbinding kan worden naar beneden", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Case "it"
                MessageBox.Show("Errore di connessione al server, server o la tua connessione a internet può essere giù", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Case "ru"
                MessageBox.Show("Ошибка соединения с сервера, сервера или подключение к Интернету может быть вниз", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            ' English message for any language code other than the six handled above.
            Case Else
                MessageBox.Show("Error connecting to server, server or your internet connection may be down", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End Select
    End Sub
End Module
