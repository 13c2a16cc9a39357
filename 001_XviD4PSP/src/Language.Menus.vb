' Supplies menu captions, a notice and dialog prompts in one of six languages, picked by the
' language name held in lang. That name is read from saved settings when an instance is built and
' can be replaced through Name. Every text method compares it against the same six literal names
' and returns the matching string. A name that matches none of them makes every method return an
' empty string, so captions built from an unrecognized setting come out blank.
Partial Public Class Language
    ''' <summary>
    ''' Each Language instance builds its own Settings object; it must stay declared ahead of lang
    ''' because Visual Basic runs field initializers in textual order, and lang's initializer reads
    ''' through this field, so moving it below lang would leave it Nothing when that read happens.
    ''' </summary>
    Private Settings As New Settings
    ''' <summary>
    ''' Read once, when this object is built. A language saved later is not picked up by this
    ''' instance unless Name is assigned.
    ''' </summary>
    Private lang As String = Settings.GetString("Language")

    ''' <summary>
    ''' Assigning Name changes the result of every text method on this instance from the next call
    ''' on; it does not write the value back to Settings and does not check it, so a name outside
    ''' the six handled ones makes all methods return the empty string.
    ''' </summary>
    Public Property Name() As String
        Get
            ' Returns the name as read or last assigned, even when it matches none of the handled
            ' languages.
            Return lang
        End Get
        Set(ByVal Value As String)
            lang = Value
        End Set
    End Property

    ''' <summary>
    ''' Every text method here has the same shape: six independent If tests against fixed language
    ''' names, each overwriting text on a match. Because the six names are distinct, at most one
    ''' test succeeds, so their order does not matter; for example, lang = "German" fails five tests
    ''' and returns "Datei".
    ''' </summary>
    Public Function File() As String
        ' Starting from an empty string is what makes an unknown or empty lang return "" rather
        ' than Nothing.
        Dim text As String = ""

        If lang = "English" Then text = "File"
        If lang = "Spanish" Then text = "Archivo"
        If lang = "Russian" Then text = "Файл"
        If lang = "French" Then text = "Fichier"
        If lang = "Portuguese" Then text = "Arquivo"
        If lang = "German" Then text = "Datei"

        Return text
    End Function

    ''' <summary>
    ''' The same lookup gives the jobs caption; lang = "French" returns "Taches" and lang =
    ''' "Italian" returns "".
    ''' </summary>
    Public Function Jobs() As String
        Dim text As String = ""

        If lang = "English" Then text = "Jobs"
        If lang = "Spanish" Then text = "Tareas"
        If lang = "Russian" Then text = "Задания"
        If lang = "French" Then text = "Taches"
        If lang = "Portuguese" Then text = "Trabalhos"
        If lang = "German" Then text = "Aufgaben"

        Return text
    End Function

    ''' <summary>
    ''' English and German share the caption "Start", and Spanish and Portuguese share "Iniciar", so
    ''' the returned text alone does not reveal which language is active.
    ''' </summary>
    Public Function Start() As String
        Dim text As String = ""

        If lang = "English" Then text = "Start"
        If lang = "Spanish" Then text = "Iniciar"
        If lang = "Russian" Then text = "Старт"
        If lang = "French" Then text = "Démarrer"
        If lang = "Portuguese" Then text = "Iniciar"
        If lang = "German" Then text = "Start"

        Return text
    End Function

    ''' <summary>
    ''' Named StopMenu because Stop is a Visual Basic keyword and cannot be used as a plain method
    ''' name.
    ''' </summary>
    Public Function StopMenu() As String
        Dim text As String = ""

        If lang = "English" Then text = "Stop"
        If lang = "Spanish" Then text = "Detener"
        If lang = "Russian" Then text = "Стоп"
        If lang = "French" Then text = "Arréter"
        If lang = "Portuguese" Then text = "Parar"
        If lang = "German" Then text = "Stop"

        Return text
    End Function

    ''' <summary>
    ''' Portuguese gives "Apagar" here while Spanish gives the same word from Shutdown, so captions
    ''' are not unique across methods and languages and cannot serve to tell menu items apart.
    ''' </summary>
    Public Function Delete() As String
        Dim text As String = ""

        If lang = "English" Then text = "Delete"
        If lang = "Spanish" Then text = "Eliminar"
        If lang = "Russian" Then text = "Удалить"
        If lang = "French" Then text = "Supprimer"
        If lang = "Portuguese" Then text = "Apagar"
        If lang = "German" Then text = "Entfernen"

        Return text
    End Function

    ''' <summary>
    ''' The trailing underscore keeps this method apart from the Settings field declared above,
    ''' whose name it would otherwise clash with.
    ''' </summary>
    Public Function Settings_() As String
        Dim text As String = ""

        If lang = "English" Then text = "Settings"
        If lang = "Spanish" Then text = "Configuración"
        If lang = "Russian" Then text = "Настройки"
        If lang = "French" Then text = "Configuration"
        If lang = "Portuguese" Then text = "Configurações"
        If lang = "German" Then text = "Einstellungen"

        Return text
    End Function

    ''' <summary>
    ''' Returns the caption for the language menu in the current language, e.g. "Sprache" for
    ''' German, so it changes as soon as Name is reassigned.
    ''' </summary>
    Public Function Language_() As String
        Dim text As String = ""

        If lang = "English" Then text = "Language"
        If lang = "Spanish" Then text = "Idioma"
        If lang = "Russian" Then text = "Язык"
        If lang = "French" Then text = "Langues"
        If lang = "Portuguese" Then text = "Linguagem"
        If lang = "German" Then text = "Sprache"

        Return text
    End Function

    ''' <summary>
    ''' Caption length varies widely here: German returns 4 characters ("Info") while Russian
    ''' returns 21, so space sized for one language may not fit another.
    ''' </summary>
    Public Function InfoNames() As String
        Dim text As String = ""

        If lang = "English" Then text = "Info Names"
        If lang = "Spanish" Then text = "Información"
        If lang = "Russian" Then text = "Информация в названии"
        If lang = "French" Then text = "Informations"
        If lang = "Portuguese" Then text = "Informações"
        If lang = "German" Then text = "Info"

        Return text
    End Function

    ''' <summary>
    ''' French and English both return "Mode" and Spanish and Portuguese both return "Modo", yet
    ''' each language keeps its own test, so deleting one line drops only that language to "".
    ''' </summary>
    Public Function InfoMode() As String
        Dim text As String = ""

        If lang = "English" Then text = "Mode"
        If lang = "Spanish" Then text = "Modo"
        If lang = "Russian" Then text = "Режим"
        If lang = "French" Then text = "Mode"
        If lang = "Portuguese" Then text = "Modo"
        If lang = "German" Then text = "Modus"

        Return text
    End Function

    ''' <summary>
    ''' Five of the six languages return the same word and only Russian differs, but there is no
    ''' shared fallback, so a new language added without its own line here gets "".
    ''' </summary>
    Public Function InfoCodec() As String
        Dim text As String = ""

        If lang = "English" Then text = "Codec"
        If lang = "Spanish" Then text = "Codec"
        If lang = "Russian" Then text = "Кодек"
        If lang = "French" Then text = "Codec"
        If lang = "Portuguese" Then text = "Codec"
        If lang = "German" Then text = "Codec"

        Return text
    End Function

    ''' <summary>
    ''' As in every method, lang must equal a name exactly, so a stored value with a trailing space
    ''' such as "Spanish " matches nothing and yields "".
    ''' </summary>
    Public Function InfoPass() As String
        Dim text As String = ""

        If lang = "English" Then text = "Pass"
        If lang = "Spanish" Then text = "Pasada"
        If lang = "Russian" Then text = "Проходы"
        If lang = "French" Then text = "Passes"
        If lang = "Portuguese" Then text = "Passo"
        If lang = "German" Then text = "Schritt"

        Return text
    End Function

    ''' <summary>
    ''' Portuguese and German return the English word "DeNoise" unchanged.
    ''' </summary>
    Public Function InfoDeNoise() As String
        Dim text As String = ""

        If lang = "English" Then text = "DeNoise"
        If lang = "Spanish" Then text = "Anti-ruido"
        If lang = "Russian" Then text = "Шумоподавление"
        If lang = "French" Then text = "Anti-Bruit"
        If lang = "Portuguese" Then text = "DeNoise"
        If lang = "German" Then text = "DeNoise"

        Return text
    End Function

    ''' <summary>
    ''' German returns the English "DeInterlace" while the other four languages have their own word.
    ''' </summary>
    Public Function InfoDeInterlace() As String
        Dim text As String = ""

        If lang = "English" Then text = "DeInterlace"
        If lang = "Spanish" Then text = "Desentrelazar"
        If lang = "Russian" Then text = "Деинтерлейсинг"
        If lang = "French" Then text = "Desentrelacer"
        If lang = "Portuguese" Then text = "Desentrelaçar"
        If lang = "German" Then text = "DeInterlace"

        Return text
    End Function

    ''' <summary>
    ''' The six texts differ greatly in length, from "End Do" in English to "Appliquer à la fin" in
    ''' French.
    ''' </summary>
    Public Function EndDo() As String
        Dim text As String = ""

        If lang = "English" Then text = "End Do"
        If lang = "Spanish" Then text = "Al finalizar"
        If lang = "Russian" Then text = "По завершении"
        If lang = "French" Then text = "Appliquer à la fin"
        If lang = "Portuguese" Then text = "Ao finalizar"
        If lang = "German" Then text = "Nach Fertigstellung"

        Return text
    End Function

    ''' <summary>
    ''' Named NothingMenu because Nothing is a Visual Basic keyword.
    ''' </summary>
    Public Function NothingMenu() As String
        Dim text As String = ""

        If lang = "English" Then text = "Nothing"
        If lang = "Spanish" Then text = "Nada"
        If lang = "Russian" Then text = "Ничего"
        If lang = "French" Then text = "Rien"
        If lang = "Portuguese" Then text = "Nada"
        If lang = "German" Then text = "Nichts"

        Return text
    End Function

    ''' <summary>
    ''' Named ExitMenu because Exit is a Visual Basic keyword.
    ''' </summary>
    Public Function ExitMenu() As String
        Dim text As String = ""

        If lang = "English" Then text = "Exit"
        If lang = "Spanish" Then text = "Salir"
        If lang = "Russian" Then text = "Выход"
        If lang = "French" Then text = "Quitter"
        If lang = "Portuguese" Then text = "Sair"
        If lang = "German" Then text = "Schließen"

        Return text
    End Function

    ''' <summary>
    ''' English and German both return "Standby"; Russian returns a two-word phrase.
    ''' </summary>
    Public Function Standby() As String
        Dim text As String = ""

        If lang = "English" Then text = "Standby"
        If lang = "Spanish" Then text = "En espera"
        If lang = "Russian" Then text = "Ждущий режим"
        If lang = "French" Then text = "En attente"
        If lang = "Portuguese" Then text = "Em espera"
        If lang = "German" Then text = "Standby"

        Return text
    End Function

    ''' <summary>
    ''' For lang = "Russian" this returns "Спящий режим"; for German it returns "Ruhezustand".
    ''' </summary>
    Public Function Hibernate() As String
        Dim text As String = ""

        If lang = "English" Then text = "Hibernate"
        If lang = "Spanish" Then text = "Hibernar"
        If lang = "Russian" Then text = "Спящий режим"
        If lang = "French" Then text = "Mode veille"
        If lang = "Portuguese" Then text = "Hibernar"
        If lang = "German" Then text = "Ruhezustand"

        Return text
    End Function

    ''' <summary>
    ''' For lang = "Spanish" this returns "Apagar", the same text Portuguese gets from Delete.
    ''' </summary>
    Public Function Shutdown() As String
        Dim text As String = ""

        If lang = "English" Then text = "Shutdown"
        If lang = "Spanish" Then text = "Apagar"
        If lang = "Russian" Then text = "Выключение"
        If lang = "French" Then text = "Arrêt"
        If lang = "Portuguese" Then text = "Desligar"
        If lang = "German" Then text = "Herunterfahren"

        Return text
    End Function

    ''' <summary>
    ''' Each language has its own word here; Portuguese returns the short form "Etc".
    ''' </summary>
    Public Function Misc() As String
        Dim text As String = ""

        If lang = "English" Then text = "Misc"
        If lang = "Spanish" Then text = "Misceláneos"
        If lang = "Russian" Then text = "Разное"
        If lang = "French" Then text = "Divers"
        If lang = "Portuguese" Then text = "Etc"
        If lang = "German" Then text = "Erweitert"

        Return text
    End Function

    ''' <summary>
    ''' English and German both return "Fade Form"; Spanish, French and Portuguese return a word for
    ''' appearance instead.
    ''' </summary>
    Public Function Fade() As String
        Dim text As String = ""

        If lang = "English" Then text = "Fade Form"
        If lang = "Spanish" Then text = "Aspecto"
        If lang = "Russian" Then text = "Затухание"
        If lang = "French" Then text = "Aspect"
        If lang = "Portuguese" Then text = "Aspecto"
        If lang = "German" Then text = "Fade Form"

        Return text
    End Function

    ''' <summary>
    ''' For lang = "French" this returns "Désactiver".
    ''' </summary>
    Public Function Disable() As String
        Dim text As String = ""

        If lang = "English" Then text = "Disable"
        If lang = "Spanish" Then text = "Deshabilitar"
        If lang = "Russian" Then text = "Запретить"
        If lang = "French" Then text = "Désactiver"
        If lang = "Portuguese" Then text = "Desabilitar"
        If lang = "German" Then text = "Deaktivieren"

        Return text
    End Function

    ''' <summary>
    ''' For lang = "German" this returns "Vollständig".
    ''' </summary>
    Public Function Full() As String
        Dim text As String = ""

        If lang = "English" Then text = "Full"
        If lang = "Spanish" Then text = "Completo"
        If lang = "Russian" Then text = "Полное"
        If lang = "French" Then text = "Complet"
        If lang = "Portuguese" Then text = "Inteiro"
        If lang = "German" Then text = "Vollständig"

        Return text
    End Function

    ''' <summary>
    ''' English and German both return "Tools".
    ''' </summary>
    Public Function Tools() As String
        Dim text As String = ""

        If lang = "English" Then text = "Tools"
        If lang = "Spanish" Then text = "Herramientas"
        If lang = "Russian" Then text = "Инструменты"
        If lang = "French" Then text = "Outils"
        If lang = "Portuguese" Then text = "Ferramentas"
        If lang = "German" Then text = "Tools"

        Return text
    End Function

    ''' <summary>
    ''' Returns a full sentence rather than a short caption; for lang = "Portuguese" the result is
    ''' "Conecte seu PSP primeiro !".
    ''' </summary>
    Public Function ConnectPSP() As String
        Dim text As String = ""

        If lang = "English" Then text = "Please plug PSP first !"
        If lang = "Spanish" Then text = "Favor de conectar primero la PSP !"
        If lang = "Russian" Then text = "Вы забыли подключить PSP !"
        If lang = "French" Then text = "Connectez d'abord la PSP svp !"
        If lang = "Portuguese" Then text = "Conecte seu PSP primeiro !"
        If lang = "German" Then text = "Bitte PSP erst anschließen"

        Return text
    End Function

    ''' <summary>
    ''' The version numbers sit inside each of the six strings, so changing them means editing every
    ''' line of this method.
    ''' </summary>
    Public Function ConvertPMP() As String
        Dim text As String = ""

        If lang = "English" Then text = "Convert PMP 1.xx to 2.00"
        If lang = "Spanish" Then text = "Convertir PMP 1.xx a 2.00"
        If lang = "Russian" Then text = "Преобразовать PMP 1.xx в 2.00"
        If lang = "French" Then text = "Convertir les fichiers PMP 1.xx en 2.xx"
        If lang = "Portuguese" Then text = "Converter PMP 1.xx para 2.00"
        If lang = "German" Then text = "Konvertiere PMP 1.xx zu 2.00"

        Return text
    End Function

    ''' <summary>
    ''' For lang = "Spanish" this returns "Ayuda".
    ''' </summary>
    Public Function Help() As String
        Dim text As String = ""

        If lang = "English" Then text = "Help"
        If lang = "Spanish" Then text = "Ayuda"
        If lang = "Russian" Then text = "Помощь"
        If lang = "French" Then text = "Aide"
        If lang = "Portuguese" Then text = "Ajuda"
        If lang = "German" Then text = "Hilfe"

        Return text
    End Function

    ''' <summary>
    ''' German keeps the English "Home Page", and Spanish and Portuguese share "Página principal".
    ''' </summary>
    Public Function HomePage() As String
        Dim text As String = ""

        If lang = "English" Then text = "Home Page"
        If lang = "Spanish" Then text = "Página principal"
        If lang = "Russian" Then text = "Домашняя страница"
        If lang = "French" Then text = "Page d 'Acceuil"
        If lang = "Portuguese" Then text = "Página principal"
        If lang = "German" Then text = "Home Page"

        Return text
    End Function

    ''' <summary>
    ''' German keeps the English "About"; Russian returns a two-word phrase.
    ''' </summary>
    Public Function About() As String
        Dim text As String = ""

        If lang = "English" Then text = "About"
        If lang = "Spanish" Then text = "Acerca de"
        If lang = "Russian" Then text = "О программе"
        If lang = "French" Then text = "A propos"
        If lang = "Portuguese" Then text = "Sobre"
        If lang = "German" Then text = "About"

        Return text
    End Function

    ''' <summary>
    ''' For lang = "Portuguese" this returns "Previsão".
    ''' </summary>
    Public Function Preview() As String
        Dim text As String = ""

        If lang = "English" Then text = "Preview"
        If lang = "Spanish" Then text = "Vista previa"
        If lang = "Russian" Then text = "Превью"
        If lang = "French" Then text = "Aperçu"
        If lang = "Portuguese" Then text = "Previsão"
        If lang = "German" Then text = "Vorschau"

        Return text
    End Function

    ''' <summary>
    ''' Every language's text ends with a colon, so it reads as a prompt placed before whatever the
    ''' user picks or sees next.
    ''' </summary>
    Public Function SelectTempFolder() As String
        Dim text As String = ""

        If lang = "English" Then text = "Select temporary folder:"
        If lang = "Spanish" Then text = "Seleccionar una carpeta temporal:"
        If lang = "Russian" Then text = "Выберите временную папку:"
        If lang = "French" Then text = "Selectionnez un répertoire temporaire:"
        If lang = "Portuguese" Then text = "Selecione uma pasta temporária:"
        If lang = "German" Then text = "Temporären Ordner auswählen:"

        Return text
    End Function

    ''' <summary>
    ''' Like SelectTempFolder, each text ends with a colon; French omits the pmp mention found in
    ''' the other five languages.
    ''' </summary>
    Public Function SaveFolderDialog() As String
        Dim text As String = ""

        If lang = "English" Then text = "Select the target folder for pmp:"
        If lang = "Spanish" Then text = "Seleccione una carpeta de destino para el pmp:"
        If lang = "Russian" Then text = "Выберите папку для сохранения готовых pmp:"
        If lang = "French" Then text = "Selectionnez le repertoire cible:"
        If lang = "Portuguese" Then text = "Selecione a pasta de destino para o pmp:"
        If lang = "German" Then text = "Zielordner für PMP auswählen:"

        Return text
    End Function

End Class
