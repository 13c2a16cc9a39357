' Supplies the user-visible text for dialog captions, prompts, buttons and status messages in six
' languages. Each method starts from an empty string and runs six separate If tests of the lang
' value against the exact names English, Spanish, Russian, French, Portuguese and German, then
' returns the text set by the one that matched. The six names all differ, so at most one test
' assigns, and the order of the tests does not change the result. When lang matches none of them,
' including when it is Nothing (which VB compares as an empty string), every method here returns
' an empty string and does not fall back to English. Adding a language means adding one If line to
' every method.
Partial Public Class Language

    ''' <summary>
    ''' Returns the caption for the automatic join option. For example, with lang set to "Russian"
    ''' the first two tests fail, the third assigns the Russian text, and the last three leave it
    ''' unchanged.
    ''' </summary>
    Public Function AutoJoin() As String
        ' This empty default is what the caller gets for any language not listed, so a label set
        ' from it would show nothing.
        Dim autojoin_str As String = ""

        If lang = "English" Then autojoin_str = "Auto Join"
        If lang = "Spanish" Then autojoin_str = "Unir automáticamente"
        If lang = "Russian" Then autojoin_str = "Автоматизация"
        If lang = "French" Then autojoin_str = "Collage automatique"
        If lang = "Portuguese" Then autojoin_str = "Juntar automaticamente"
        If lang = "German" Then autojoin_str = "Autoeinfügen"

        Return autojoin_str
    End Function

    ''' <summary>
    ''' Caption for joining video parts. All six comparisons run on every call, even after one
    ''' matches, because they are separate If statements and not an ElseIf chain; the result is the
    ''' same either way.
    ''' </summary>
    Public Function JoinVideoParts() As String
        Dim joinvideoparts_str As String = ""

        If lang = "English" Then joinvideoparts_str = "Join Video Parts"
        If lang = "Spanish" Then joinvideoparts_str = "Unir partes del video"
        If lang = "Russian" Then joinvideoparts_str = "Обьединять части"
        If lang = "French" Then joinvideoparts_str = "Collage des parties vidéos"
        If lang = "Portuguese" Then joinvideoparts_str = "Juntar partes de vídeos"
        If lang = "German" Then joinvideoparts_str = "Videoteile einfügen"

        Return joinvideoparts_str
    End Function

    ''' <summary>
    ''' Caption for joining subtitles. Matching depends on the exact spelling and, under VB's
    ''' default binary string comparison, the casing of the language name, so a value such as
    ''' "german" yields an empty string.
    ''' </summary>
    Public Function JoinSubtitles() As String
        Dim joinsub_str As String = ""

        If lang = "English" Then joinsub_str = "Join Subtitles"
        If lang = "Spanish" Then joinsub_str = "Unir subtítulos"
        If lang = "Russian" Then joinsub_str = "Накладывать субтитры"
        If lang = "French" Then joinsub_str = "Collage des sous-titres"
        If lang = "Portuguese" Then joinsub_str = "Juntar legendas"
        If lang = "German" Then joinsub_str = "Untertitel einfügen"

        Return joinsub_str
    End Function

    ''' <summary>
    ''' Short action label. Every language has a non-empty entry, so an empty result only means lang
    ''' is not one of the six names.
    ''' </summary>
    Public Function Add() As String
        Dim add_str As String = ""

        If lang = "English" Then add_str = "Add"
        If lang = "Spanish" Then add_str = "Agregar"
        If lang = "Russian" Then add_str = "Добавить"
        If lang = "French" Then add_str = "Ajouter"
        If lang = "Portuguese" Then add_str = "Adicionar"
        If lang = "German" Then add_str = "Hinzufügen"

        Return add_str
    End Function

    ''' <summary>
    ''' Cancel label. Spanish and Portuguese share the same text, but each has its own line, so
    ''' either can change without affecting the other.
    ''' </summary>
    Public Function Cancel() As String
        Dim cancel_str As String = ""

        If lang = "English" Then cancel_str = "Cancel"
        If lang = "Spanish" Then cancel_str = "Cancelar"
        If lang = "Russian" Then cancel_str = "Отмена"
        If lang = "French" Then cancel_str = "Annuler"
        If lang = "Portuguese" Then cancel_str = "Cancelar"
        If lang = "German" Then cancel_str = "Abbrechen"

        Return cancel_str
    End Function

    ''' <summary>
    ''' Plain noun phrase with no trailing colon, unlike the Select... prompts that follow, so it
    ''' reads as a category name rather than a prompt.
    ''' </summary>
    Public Function VideoFiles() As String
        Dim vfiles_str As String = ""

        If lang = "English" Then vfiles_str = "Video files"
        If lang = "Spanish" Then vfiles_str = "Archivos de video"
        If lang = "Russian" Then vfiles_str = "Видео файлы"
        If lang = "French" Then vfiles_str = "Fichiers video"
        If lang = "Portuguese" Then vfiles_str = "Arquivos de vídeo"
        If lang = "German" Then vfiles_str = "Video Dateien"

        Return vfiles_str
    End Function

    ''' <summary>
    ''' Prompt that ends in a colon in every language, so it reads as a label placed before a list
    ''' or field of video files.
    ''' </summary>
    Public Function SelectVideoFiles() As String
        Dim selectvideofiles_str As String = ""

        If lang = "English" Then selectvideofiles_str = "Select Video files:"
        If lang = "Spanish" Then selectvideofiles_str = "Seleccione archivos de video:"
        If lang = "Russian" Then selectvideofiles_str = "Выберите видео файлы:"
        If lang = "French" Then selectvideofiles_str = "Choisissez les fichiers video:"
        If lang = "Portuguese" Then selectvideofiles_str = "Selecione arquivos de vídeo:"
        If lang = "German" Then selectvideofiles_str = "Video Datei auswählen:"

        Return selectvideofiles_str
    End Function

    ''' <summary>
    ''' Same pattern as the video prompt, but for a single subtitle file. The colon is part of the
    ''' returned text, so a caller that appends its own would show two.
    ''' </summary>
    Public Function SelectSubtitleFile() As String
        Dim selectsubtitlefile_str As String = ""

        If lang = "English" Then selectsubtitlefile_str = "Select subtitle file:"
        If lang = "Spanish" Then selectsubtitlefile_str = "Seleccione archivo de subtítulos:"
        If lang = "Russian" Then selectsubtitlefile_str = "Выберите файл субтитров:"
        If lang = "French" Then selectsubtitlefile_str = "Selectionnez le fichier de sous-titres:"
        If lang = "Portuguese" Then selectsubtitlefile_str = "Selecione arquivo de legenda:"
        If lang = "German" Then selectsubtitlefile_str = "Untertitel Datei auswählen:"

        Return selectsubtitlefile_str
    End Function

    ''' <summary>
    ''' Prompt for choosing the files to join. The French and German texts are much longer than the
    ''' English, so any fixed-width label that shows this needs room for the longest one.
    ''' </summary>
    Public Function SelectVideoFilesJoin() As String
        Dim SelectVideoFilesJoin_str As String = ""

        If lang = "English" Then SelectVideoFilesJoin_str = "Select Video files for join:"
        If lang = "Spanish" Then SelectVideoFilesJoin_str = "Seleccione videos a unir:"
        If lang = "Russian" Then SelectVideoFilesJoin_str = "Выберите файлы для склейки:"
        If lang = "French" Then SelectVideoFilesJoin_str = "Selectionnez les fichiers video à joindre:"
        If lang = "Portuguese" Then SelectVideoFilesJoin_str = "Selecione os arquivos de vídeo para juntar:"
        If lang = "German" Then SelectVideoFilesJoin_str = "Video Datei auswählen die hinzugefügt werden soll:"

        Return SelectVideoFilesJoin_str
    End Function

    ''' <summary>
    ''' Status phrase that starts in lower case in every language except German, so it reads as a
    ''' fragment rather than a full sentence.
    ''' </summary>
    Public Function DetectFileProperty() As String
        Dim detectfileproperty_str As String = ""

        If lang = "English" Then detectfileproperty_str = "detecting file property"
        If lang = "Spanish" Then detectfileproperty_str = "detectando propiedades del archivo"
        If lang = "Russian" Then detectfileproperty_str = "получаем параметры файла"
        If lang = "French" Then detectfileproperty_str = "detection des informations du fichier"
        If lang = "Portuguese" Then detectfileproperty_str = "detectando propriedade do arquivo"
        If lang = "German" Then detectfileproperty_str = "Erkenne Datei Priorität"

        Return detectfileproperty_str
    End Function

    ''' <summary>
    ''' Instruction naming the Open button. The button word inside each sentence matches what Open
    ''' returns for the same language, for example "Ouvrir" in French and "Öffnen" in German, so
    ''' changing one means changing the other to keep them consistent.
    ''' </summary>
    Public Function PressOpen() As String
        Dim pressopenstr As String = ""

        If lang = "English" Then pressopenstr = "Press Open to begin."
        If lang = "Spanish" Then pressopenstr = "Presione en Abrir para comenzar."
        If lang = "Russian" Then pressopenstr = "Нажмите Открыть чтобы начать."
        If lang = "French" Then pressopenstr = "Appuyez sur Ouvrir pour commencer."
        If lang = "Portuguese" Then pressopenstr = "Aperte Abrir para começar."
        If lang = "German" Then pressopenstr = "Drücke Öffnen um zu beginnen."

        Return pressopenstr
    End Function

    ''' <summary>
    ''' Instruction naming a Start button. Unlike PressOpen, this file has no caption method whose
    ''' text the button word here must stay in step with.
    ''' </summary>
    Public Function PressStart() As String
        Dim pressstartstr As String = ""

        If lang = "English" Then pressstartstr = "Press Start to begin encoding."
        If lang = "Spanish" Then pressstartstr = "Presione en Iniciar para comenzar a codificar."
        If lang = "Russian" Then pressstartstr = "Нажмите Старт чтобы начать."
        If lang = "French" Then pressstartstr = "Appuyez sur Démarrer pour commencer l'encodage."
        If lang = "Portuguese" Then pressstartstr = "Aperte Iniciar para encodificar."
        If lang = "German" Then pressstartstr = "Drücke auf Start um mit der Konvertierung zu beginnen."

        Return pressstartstr
    End Function

    ''' <summary>
    ''' Error text about missing encoded audio. The English and Russian texts end on the word for
    ''' "file" with no punctuation, so they read as the opening of a longer message, while the
    ''' Portuguese text ends with a full stop.
    ''' </summary>
    Public Function SorryCantFindAudio() As String
        Dim cantfindaudiostr As String = ""

        If lang = "English" Then cantfindaudiostr = "Sorry. Can`t find encoded audio for file"
        If lang = "Spanish" Then cantfindaudiostr = "Lo siento. Imposible encontrar el archivo codificado de audio"
        If lang = "Russian" Then cantfindaudiostr = "Извините. Не могу найти готовый звук для файла"
        If lang = "French" Then cantfindaudiostr = "Désolé, impossible de trouver l'audio de ce fichier"
        If lang = "Portuguese" Then cantfindaudiostr = "Impossível achar audio encodificado para o arquivo."
        If lang = "German" Then cantfindaudiostr = "Es konnte keine konvertierte Audiodatei gefunden werden"

        Return cantfindaudiostr
    End Function

    ''' <summary>
    ''' Video counterpart of the audio message. Here too the English and Russian texts end on the
    ''' word for "file" without punctuation, and the French text is a complete sentence about "this
    ''' file".
    ''' </summary>
    Public Function SorryCantFindVideo() As String
        Dim cantfindvideostr As String = ""

        If lang = "English" Then cantfindvideostr = "Sorry. Can`t find encoded video for file"
        If lang = "Spanish" Then cantfindvideostr = "Lo siento. Imposible encontrar archivo codificado de video"
        If lang = "Russian" Then cantfindvideostr = "Извините. Не могу найти готовое видео для файла"
        If lang = "French" Then cantfindvideostr = "Désolé, impossible de trouver la video de ce fichier"
        If lang = "Portuguese" Then cantfindvideostr = "Impossível achar vídeo encodificado para o arquivo"
        If lang = "German" Then cantfindvideostr = "Es konnte keine konvertierte Videodatei gefunden werden"

        Return cantfindvideostr
    End Function

    ''' <summary>
    ''' Generic error heading. Its length ranges from one word in German to a full sentence in
    ''' French, so the result may or may not end with punctuation.
    ''' </summary>
    Public Function Errors() As String
        Dim errorsstr As String = ""

        If lang = "English" Then errorsstr = "Sorry. Errors"
        If lang = "Spanish" Then errorsstr = "Lo siento, hubo errores"
        If lang = "Russian" Then errorsstr = "Извините. Ошибки"
        If lang = "French" Then errorsstr = "Désolé, des erreurs sont survenues."
        If lang = "Portuguese" Then errorsstr = "Desculpe. Erros"
        If lang = "German" Then errorsstr = "Fehler"

        Return errorsstr
    End Function

    ''' <summary>
    ''' Completion word. It is lower case in every language except German, always ends with an
    ''' exclamation mark, and in French has a space before that mark.
    ''' </summary>
    Public Function Done() As String
        Dim donestr As String = ""

        If lang = "English" Then donestr = "done!"
        If lang = "Spanish" Then donestr = "hecho!"
        If lang = "Russian" Then donestr = "готов!"
        If lang = "French" Then donestr = "fini !"
        If lang = "Portuguese" Then donestr = "pronto!"
        If lang = "German" Then donestr = "Fertig!"

        Return donestr
    End Function

    ''' <summary>
    ''' Prompt for the input frame rate. The English word "framerate" appears unchanged in the
    ''' Spanish, French, Portuguese and German texts. The Russian entry is the only one without a
    ''' trailing colon.
    ''' </summary>
    Public Function SelectInputFramerate() As String
        Dim selectinputfr_str As String = ""

        If lang = "English" Then selectinputfr_str = "Select input framerate:"
        If lang = "Spanish" Then selectinputfr_str = "Seleccione framerate de entrada:"
        If lang = "Russian" Then selectinputfr_str = "Укажите входной фреймрейт"
        If lang = "French" Then selectinputfr_str = "Selectionnez le framerate d'entrée:"
        If lang = "Portuguese" Then selectinputfr_str = "Selecione framerate da fonte:"
        If lang = "German" Then selectinputfr_str = "Eingabe Framerate:"

        Return selectinputfr_str
    End Function

    ''' <summary>
    ''' Single-word caption, matching the button named in the PressOpen sentences for each language.
    ''' </summary>
    Public Function Open() As String
        Dim open_str As String = ""

        If lang = "English" Then open_str = "Open"
        If lang = "Spanish" Then open_str = "Abrir"
        If lang = "Russian" Then open_str = "Открыть"
        If lang = "French" Then open_str = "Ouvrir"
        If lang = "Portuguese" Then open_str = "Abrir"
        If lang = "German" Then open_str = "Öffnen"

        Return open_str
    End Function

    ''' <summary>
    ''' Label for the audio extraction step. As with the other methods, an unknown language leaves
    ''' it empty, so any status line built from it would have no label.
    ''' </summary>
    Public Function ExtractSound() As String
        Dim extractsound_str As String = ""

        If lang = "English" Then extractsound_str = "Extraсt sound"
        If lang = "Spanish" Then extractsound_str = "Extraer sonido"
        If lang = "Russian" Then extractsound_str = "Извлекаем звук"
        If lang = "French" Then extractsound_str = "Extraire le son"
        If lang = "Portuguese" Then extractsound_str = "Extrair som"
        If lang = "German" Then extractsound_str = "Extrahiere sound"

        Return extractsound_str
    End Function

    ''' <summary>
    ''' Message for a job that was stopped manually. Every language has a full phrase, so the text
    ''' can stand on its own as a status line.
    ''' </summary>
    Public Function Stopped() As String
        Dim stopped_str As String = ""

        If lang = "English" Then stopped_str = "Job stopped by hands"
        If lang = "Spanish" Then stopped_str = "Trabajo detenido manualmente"
        If lang = "Russian" Then stopped_str = "Задание принудительно остановлено"
        If lang = "French" Then stopped_str = "Tâche arretée manuellement"
        If lang = "Portuguese" Then stopped_str = "Trabalho parado voluntariamente"
        If lang = "German" Then stopped_str = "Aufgabe wurde manuell beendet"

        Return stopped_str
    End Function

    ''' <summary>
    ''' Label for an engine entry. The English and German texts are identical, but they are kept as
    ''' separate lines so either can be changed on its own.
    ''' </summary>
    Public Function InfoEngine() As String
        Dim infoengine_str As String = ""

        If lang = "English" Then infoengine_str = "Engine"
        If lang = "Spanish" Then infoengine_str = "Motor"
        If lang = "Russian" Then infoengine_str = "Движок"
        If lang = "French" Then infoengine_str = "Moteur"
        If lang = "Portuguese" Then infoengine_str = "Engrenagem"
        If lang = "German" Then infoengine_str = "Engine"

        Return infoengine_str
    End Function

    ''' <summary>
    ''' Support label. English, French and German all return the same word, while Spanish, Russian
    ''' and Portuguese each have their own.
    ''' </summary>
    Public Function Support() As String
        Dim infosupport_str As String = ""

        If lang = "English" Then infosupport_str = "Support"
        If lang = "Spanish" Then infosupport_str = "Soporte"
        If lang = "Russian" Then infosupport_str = "Техподдержка"
        If lang = "French" Then infosupport_str = "Support"
        If lang = "Portuguese" Then infosupport_str = "Ajuda"
        If lang = "German" Then infosupport_str = "Support"

        Return infosupport_str
    End Function

    ''' <summary>
    ''' Message for a failed mux of video and audio. The English and Spanish texts contain two
    ''' sentences each, beginning with an apology.
    ''' </summary>
    Public Function SorryCantMux() As String
        Dim cantmux_str As String = ""

        If lang = "English" Then cantmux_str = "Sorry. Can`t mux video and audio"
        If lang = "Spanish" Then cantmux_str = "Lo siento. Imposible juntar video y audio"
        If lang = "Russian" Then cantmux_str = "Извените. Не получилось обьединить видео и звук"
        If lang = "French" Then cantmux_str = "Désolé, impossible de joindre l'audio et la video"
        If lang = "Portuguese" Then cantmux_str = "Impossível juntar vídeo e áudio"
        If lang = "German" Then cantmux_str = "Video und Audio konnten nicht gemuxt werden"

        Return cantmux_str
    End Function

    ''' <summary>
    ''' Lower-case plural noun that reads as a word to follow a count or another phrase. VB
    ''' identifiers are case-insensitive, so a member named Files in this class would clash with
    ''' this one.
    ''' </summary>
    Public Function files() As String
        Dim files_str As String = ""

        If lang = "English" Then files_str = "files"
        If lang = "Spanish" Then files_str = "archivos"
        If lang = "Russian" Then files_str = "файлы"
        If lang = "French" Then files_str = "fichiers"
        If lang = "Portuguese" Then files_str = "arquivos"
        If lang = "German" Then files_str = "Dateien"

        Return files_str
    End Function

    ''' <summary>
    ''' Prompt for choosing VOB files. The term VOB is kept in Latin letters in every language
    ''' except Russian.
    ''' </summary>
    Public Function SelectVOBSFiles() As String
        Dim selectvobstracks_str As String = ""

        If lang = "English" Then selectvobstracks_str = "Select VOBs:"
        If lang = "Spanish" Then selectvobstracks_str = "Seleccione VOBs:"
        If lang = "Russian" Then selectvobstracks_str = "Выберите вобы:"
        If lang = "French" Then selectvobstracks_str = "Selectionnez les fichiers VOBs:"
        If lang = "Portuguese" Then selectvobstracks_str = "Selecione VOBs:"
        If lang = "German" Then selectvobstracks_str = "VOBs auswählen:"

        Return selectvobstracks_str
    End Function

    ''' <summary>
    ''' Prompt for choosing a title and a track together. Every language ends it with a colon, like
    ''' the other Select prompts.
    ''' </summary>
    Public Function SelectTitleTrack() As String
        Dim selecttitletrack_str As String = ""

        If lang = "English" Then selecttitletrack_str = "Select title and track:"
        If lang = "Spanish" Then selecttitletrack_str = "Seleccione título y pista:"
        If lang = "Russian" Then selecttitletrack_str = "Выберите титл и трек:"
        If lang = "French" Then selecttitletrack_str = "Choisissez le titre et la piste:"
        If lang = "Portuguese" Then selecttitletrack_str = "Selecione título e pista:"
        If lang = "German" Then selecttitletrack_str = "Titel und Tracks auswählen:"

        Return selecttitletrack_str
    End Function

    ''' <summary>
    ''' Bare verb caption for a join action, separate from JoinVideoParts and JoinSubtitles, which
    ''' also name what is being joined.
    ''' </summary>
    Public Function Join() As String
        Dim join_str As String = ""

        If lang = "English" Then join_str = "Join"
        If lang = "Spanish" Then join_str = "Unir"
        If lang = "Russian" Then join_str = "Объединить"
        If lang = "French" Then join_str = "Joindre"
        If lang = "Portuguese" Then join_str = "Juntar"
        If lang = "German" Then join_str = "Hinzufügen"

        Return join_str
    End Function

    ''' <summary>
    ''' Confirmation caption. Its casing differs between German ("OK") and the others, so the
    ''' returned text varies by language and is not a stable value to compare against.
    ''' </summary>
    Public Function Ok() As String
        Dim ok_str As String = ""

        If lang = "English" Then ok_str = "Ok"
        If lang = "Spanish" Then ok_str = "Ok"
        If lang = "Russian" Then ok_str = "Ок"
        If lang = "French" Then ok_str = "Ok"
        If lang = "Portuguese" Then ok_str = "Ok"
        If lang = "German" Then ok_str = "OK"

        Return ok_str
    End Function

    ''' <summary>
    ''' Caption for saving under a new name. Each language has its own phrase, and French uses its
    ''' usual "save under" form.
    ''' </summary>
    Public Function SaveAs() As String
        Dim saveas_str As String = ""

        If lang = "English" Then saveas_str = "Save as"
        If lang = "Spanish" Then saveas_str = "Guardar como"
        If lang = "Russian" Then saveas_str = "Сохранить как"
        If lang = "French" Then saveas_str = "Enregistrer sous"
        If lang = "Portuguese" Then saveas_str = "Salvar como"
        If lang = "German" Then saveas_str = "Speichern als"

        Return saveas_str
    End Function

    ''' <summary>
    ''' Plain save caption. The method name is Save_, with a trailing underscore, and callers must
    ''' use that exact name.
    ''' </summary>
    Public Function Save_() As String
        Dim save_str As String = ""

        If lang = "English" Then save_str = "Save"
        If lang = "Spanish" Then save_str = "Guardar"
        If lang = "Russian" Then save_str = "Сохранить"
        If lang = "French" Then save_str = "Enregistrer"
        If lang = "Portuguese" Then save_str = "Salvar"
        If lang = "German" Then save_str = "Speichern"

        Return save_str
    End Function

    ''' <summary>
    ''' Caption for saving an AVS script. Most languages keep "AVS" as a bare suffix, while the
    ''' French text names "le fichier AVS" in full.
    ''' </summary>
    Public Function SaveAVS() As String
        Dim savescript_str As String = ""

        If lang = "English" Then savescript_str = "Save AVS"
        If lang = "Spanish" Then savescript_str = "Guardar AVS"
        If lang = "Russian" Then savescript_str = "Сохранить AVS"
        If lang = "French" Then savescript_str = "Enregistrer le fichier AVS"
        If lang = "Portuguese" Then savescript_str = "Salvar AVS"
        If lang = "German" Then savescript_str = "AVS Speichern"

        ' Returns the empty default if no language matched, as every method in this class does.
        Return savescript_str
    End Function
End Class
