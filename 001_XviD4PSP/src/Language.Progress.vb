Partial Public Class Language

    ''' <summary>
    ''' Each function returns one tooltip, stage name or message for the current value of lang. The
    ''' If lines are separate statements, not an ElseIf chain, so all six comparisons always run.
    ''' Because the six names differ, at most one of them can match. Adding a language means adding
    ''' a line to every function in this class. Any function that lacks the line returns empty text
    ''' for that language.
    ''' </summary>
    Public Function ToolStart() As String
        ' Starting from "" is what gives the empty result when no language name matches.
        Dim temp As String = ""
        ' The translations are string literals in the source. Their non-ASCII characters stay
        ' correct only if this file keeps an encoding the compiler reads as intended.
        If lang = "English" Then temp = "Start encoding tasks in job list"
        ' Nothing stops the later tests once one succeeds. If a second line for an existing name
        ' were added, its assignment would silently replace the earlier one, so each name should
        ' appear once per function.
        If lang = "Spanish" Then temp = "Iniciar codificación de la lista de trabajo"
        If lang = "Russian" Then temp = "Запустить список заданий"
        If lang = "French" Then temp = "Démarrer l'encodage"
        If lang = "Portuguese" Then temp = "Iniciar encodificação da lista de trabalhos"
        If lang = "German" Then temp = "Starte das Encoding von allen Aufgaben"
        ' With lang set to "French", only the French test succeeds and "Démarrer l'encodage" is
        ' returned. With lang set to "Italian", no test succeeds and temp keeps its starting
        ' value.
        Return temp
    End Function
    ''' <summary>
    ''' Like every function here, this reads lang on each call. Text fetched before lang changes
    ''' keeps the old language until it is fetched again.
    ''' </summary>
    Public Function ToolStop() As String
        Dim temp As String = ""
        ' Each result is a fixed literal with nothing formatted into it, so repeated calls with
        ' the same lang return identical text.
        If lang = "English" Then temp = "Force stop encoding"
        If lang = "Spanish" Then temp = "Detener la codificación"
        If lang = "Russian" Then temp = "Остановить выполнение заданий"
        If lang = "French" Then temp = "Stopper l'encodage"
        If lang = "Portuguese" Then temp = "Parar a encodificação"
        If lang = "German" Then temp = "Erzwinge das Stoppen des Encodings"
        Return temp
    End Function
    ''' <summary>
    ''' The AVI-only rule stated here is repeated in NoPreview. If the set of previewable formats
    ''' changes, both texts need the same edit in all six languages.
    ''' </summary>
    Public Function ToolPreview() As String
        Dim temp As String = ""
        ' Each language keeps the format name "AVI" untranslated. This keeps the tooltip's wording
        ' easy to line up with the NoPreview message.
        If lang = "English" Then temp = "Preview result (only for AVI)"
        If lang = "Spanish" Then temp = "Vista previa del resultado (solo para AVI)"
        If lang = "Russian" Then temp = "Посмотреть что должно получиться (только для AVI)"
        If lang = "French" Then temp = "Aperçu du resultat (seulement pour les AVI)"
        If lang = "Portuguese" Then temp = "Prever resultados (só para AVI)"
        If lang = "German" Then temp = "Ergebnisvorschau (nur für AVI-Datei)"
        Return temp
    End Function
    ''' <summary>
    ''' This tooltip promises two effects: emptying the job list and deleting temporary files. Its
    ''' wording in all six languages should follow any change to what the clear action does.
    ''' </summary>
    Public Function ToolClear() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "Clear job list and delete temporary files"
        If lang = "Spanish" Then temp = "Limpiar lista de trabajo y borrar archivos temporales"
        If lang = "Russian" Then temp = "Очистить список заданий и удалить временные файлы"
        ' The French text speaks of clearing actions and temporary files rather than a job list,
        ' so it is looser than the other five.
        If lang = "French" Then temp = "Effacer les actions et les fichiers temporaires"
        If lang = "Portuguese" Then temp = "Limpa a lista de trabalhos e arquivos temporários"
        If lang = "German" Then temp = "Aufgabenbereich leeren und temporäre Dateien löschen"
        Return temp
    End Function
    ''' <summary>
    ''' The thirty-second length is written into each string as literal text, not taken from a
    ''' variable. A different cut length means editing all six lines.
    ''' </summary>
    Public Function MemCut() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "cut 30 seconds"
        If lang = "Spanish" Then temp = "cortar 30 segundos"
        If lang = "Russian" Then temp = "вырезаем 30 секунд видео"
        If lang = "French" Then temp = "coupure de 30 secondes"
        If lang = "Portuguese" Then temp = "cortar 30 segundos"
        If lang = "German" Then temp = "30 Sekunden rausschneiden"
        Return temp
    End Function
    ''' <summary>
    ''' Stage names like this carry no closing punctuation, unlike the messages lower down that end
    ''' in "!". Text a caller appends follows the last letter directly.
    ''' </summary>
    Public Function MuxAV() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "muxing video and audio"
        If lang = "Spanish" Then temp = "juntando video y audio"
        If lang = "Russian" Then temp = "обьединяем видео и звук"
        If lang = "French" Then temp = "mixage vidéo et audio"
        If lang = "Portuguese" Then temp = "juntando vídeo e áudio"
        ' The German line reuses the English wording apart from "und". German users therefore get
        ' a mixed phrase rather than empty text.
        If lang = "German" Then temp = "muxing video und audio"
        Return temp
    End Function
    ''' <summary>
    ''' Most languages give a short label here. The Russian line is a whole instruction about
    ''' closing the player after viewing.
    ''' </summary>
    Public Function CloseWhenFin() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "close when finish"
        If lang = "Spanish" Then temp = "cerrar al finalizar"
        ' This Russian text is far longer than the others, so any place that shows it needs room
        ' for the extra width.
        If lang = "Russian" Then temp = "закройте плеер когда закончите просмотр"
        If lang = "French" Then temp = "fermer quand terminé"
        If lang = "Portuguese" Then temp = "fechar e terminar"
        If lang = "German" Then temp = "Schließen nach Fertigstellung"
        Return temp
    End Function
    Public Function ResizeImage() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "resize"
        If lang = "Spanish" Then temp = "redimensionar"
        If lang = "Russian" Then temp = "меняем разрешение"
        If lang = "French" Then temp = "Redimensionner"
        If lang = "Portuguese" Then temp = "redimensionar"
        ' German returns the English word unchanged. Because it is still a matching line, German
        ' gets non-empty text here.
        If lang = "German" Then temp = "resize"
        Return temp
    End Function
    ''' <summary>
    ''' French and German start with a capital letter while the other four are lowercase, so the
    ''' casing a user sees depends on lang.
    ''' </summary>
    Public Function SaveImage() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "save"
        If lang = "Spanish" Then temp = "guardar"
        If lang = "Russian" Then temp = "сохраняем"
        If lang = "French" Then temp = "sauvegarder"
        If lang = "Portuguese" Then temp = "salvar"
        If lang = "German" Then temp = "Speichern"
        Return temp
    End Function
    ''' <summary>
    ''' This text names the disc type and marks the start of the analysis. The plain Analize label
    ''' below carries no object at all.
    ''' </summary>
    Public Function AnalizeDVD() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "start DVD analysing"
        If lang = "Spanish" Then temp = "iniciar análisis de DVD"
        If lang = "Russian" Then temp = "начинаем анализ DVD диска"
        If lang = "French" Then temp = "démarrage de l'analyse du DVD"
        If lang = "Portuguese" Then temp = "começar análise do DVD"
        If lang = "German" Then temp = "starte DVD analyse"
        Return temp
    End Function
    Public Function Analize() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "analysing"
        If lang = "Spanish" Then temp = "analizando"
        If lang = "Russian" Then temp = "анализируем"
        If lang = "French" Then temp = "analyse"
        If lang = "Portuguese" Then temp = "analizar"
        If lang = "German" Then temp = "analysiere"
        Return temp
    End Function
    ''' <summary>
    ''' The file type D2V stays untranslated in every language. Only French writes it with a leading
    ''' dot, as an extension.
    ''' </summary>
    Public Function GenerateD2V() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "generating D2V file"
        If lang = "Spanish" Then temp = "generando archivo D2V"
        If lang = "Russian" Then temp = "создаём D2V файл"
        If lang = "French" Then temp = "génération du fichier .D2V"
        If lang = "Portuguese" Then temp = "gerando arquivo D2V"
        If lang = "German" Then temp = "genereriere D2V-Datei"
        Return temp
    End Function
    ''' <summary>
    ''' Unlike the stage names, every language writes a full sentence ending with a period, so the
    ''' text can stand alone as a message.
    ''' </summary>
    Public Function CantFindAudio() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "Sorry, can`t find audio track."
        If lang = "Spanish" Then temp = "Lo siento, imposible encontrar pista de audio."
        If lang = "Russian" Then temp = "Извините, не удалось извлечь звук."
        If lang = "French" Then temp = "La piste audio est introuvable."
        If lang = "Portuguese" Then temp = "Problema ao achar pista de áudio."
        If lang = "German" Then temp = "Audio-Track konnte nicht gefunden werden."
        Return temp
    End Function
    ''' <summary>
    ''' English, Spanish, Portuguese, French and German give a single word for joining. Russian
    ''' spells out extracting and joining sound, so it says more than the English.
    ''' </summary>
    Public Function JoinSound() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "joining"
        If lang = "Spanish" Then temp = "uniendo"
        If lang = "Russian" Then temp = "вытягиваем и обьединяем звук"
        If lang = "French" Then temp = "jointure"
        If lang = "Portuguese" Then temp = "juntando"
        If lang = "German" Then temp = "einfügen"
        Return temp
    End Function
    ''' <summary>
    ''' The German line equals the English one, as it does in VideoEncoding and DetectCrop. A German
    ''' translation would replace these lines, not add new ones.
    ''' </summary>
    Public Function AudioEncoding() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "audio encoding"
        If lang = "Spanish" Then temp = "codificando audio"
        If lang = "Russian" Then temp = "кодируем звук"
        If lang = "French" Then temp = "encodage audio"
        If lang = "Portuguese" Then temp = "encodificação de áudio"
        If lang = "German" Then temp = "audio encoding"
        Return temp
    End Function
    ''' <summary>
    ''' VideoEncoding mirrors AudioEncoding line for line. Editing one of the pair usually calls for
    ''' the matching edit in the other to keep the two stage names parallel.
    ''' </summary>
    Public Function VideoEncoding() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "video encoding"
        If lang = "Spanish" Then temp = "codificando video"
        If lang = "Russian" Then temp = "кодирование видео"
        If lang = "French" Then temp = "encodage vidéo"
        If lang = "Portuguese" Then temp = "encodificação de vídeo"
        If lang = "German" Then temp = "video encoding"
        Return temp
    End Function
    ''' <summary>
    ''' OnePass, FirstPass and LastPass only name passes. No text here carries a pass number, so any
    ''' count beyond two has to be added by the caller.
    ''' </summary>
    Public Function OnePass() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "one pass"
        If lang = "Spanish" Then temp = "una pasada"
        ' Russian uses an adjective meaning single-pass rather than a noun phrase, so it describes
        ' the mode instead of naming a pass.
        If lang = "Russian" Then temp = "однопроходное"
        If lang = "French" Then temp = "une passe"
        If lang = "Portuguese" Then temp = "um passo"
        If lang = "German" Then temp = "Ein Durchgang"
        Return temp
    End Function
    Public Function FirstPass() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "first pass"
        If lang = "Spanish" Then temp = "primera pasada"
        If lang = "Russian" Then temp = "первый проход"
        If lang = "French" Then temp = "première passe"
        If lang = "Portuguese" Then temp = "primeiro passo"
        If lang = "German" Then temp = "Erster Durchgang"
        Return temp
    End Function
    ''' <summary>
    ''' Spanish, French, Portuguese and German build this from the same noun as FirstPass, changing
    ''' only the adjective.
    ''' </summary>
    Public Function LastPass() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "last pass"
        If lang = "Spanish" Then temp = "última pasada"
        If lang = "Russian" Then temp = "последний проход"
        If lang = "French" Then temp = "dernière passe"
        If lang = "Portuguese" Then temp = "último passo"
        If lang = "German" Then temp = "Letzter Durchgang"
        Return temp
    End Function
    ''' <summary>
    ''' Russian speaks of finding black borders and Portuguese of borders, naming what crop
    ''' detection looks for. German keeps the English phrase.
    ''' </summary>
    Public Function DetectCrop() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "detecting crop"
        If lang = "Spanish" Then temp = "detectando cortes"
        If lang = "Russian" Then temp = "определяем чёрные поля"
        If lang = "French" Then temp = "détection du rognage"
        If lang = "Portuguese" Then temp = "detectando bordas"
        If lang = "German" Then temp = "detecting crop"
        Return temp
    End Function

    ''' <summary>
    ''' This text and PleaseStopPreview differ only in the action that is refused, converting versus
    ''' previewing. Keep their wording parallel when either one changes.
    ''' </summary>
    Public Function PleaseStop() As String
        Dim temp As String = ""
        ' Most languages put a space before the closing "!" while German does not. The spacing
        ' differs by language and is part of the literal.
        If lang = "English" Then temp = "Please stop encoding before start converting !"
        If lang = "Spanish" Then temp = "¡Favor de detener codificación antes de empezar a convertir !"
        If lang = "Russian" Then temp = "Идёт процесс кодирования, для преобразования необходимо остановить процесс !"
        ' The French text refuses any new action, not only converting, so its meaning is broader
        ' than the other five.
        If lang = "French" Then temp = "Arréter l'encodage avant toute nouvelle action !"
        If lang = "Portuguese" Then temp = "Pare a encodificação antes de converter !"
        If lang = "German" Then temp = "Bitte stoppe das Encoding bevor du konvertierst!"
        Return temp
    End Function
    ''' <summary>
    ''' English and Russian keep the word "Preview" in Latin letters, as NoPreview does. The two
    ''' texts name the feature the same way.
    ''' </summary>
    Public Function PleaseStopPreview() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "Please stop encoding before start Preview !"
        If lang = "Spanish" Then temp = "¡Favor de detener codificación antes de empezar la Vista Previa !"
        If lang = "Russian" Then temp = "Идёт процесс кодирования, для запуска Preview необходимо остановить процесс !"
        If lang = "French" Then temp = "Arréter l'encodage avant de démarrer l'aperçu !"
        If lang = "Portuguese" Then temp = "Pare a encodificação antes de prever !"
        If lang = "German" Then temp = "Bitte stoppe das Encoding bevor du die Vorschau aktivierst!"
        Return temp
    End Function
    ''' <summary>
    ''' The text has no count or name in it, so it reads the same however many jobs were expected.
    ''' </summary>
    Public Function AddJobFirst() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "Add job first!"
        If lang = "Spanish" Then temp = "¡Agregue un trabajo primero!"
        If lang = "Russian" Then temp = "Сперва добавьте задание!"
        If lang = "French" Then temp = "Ajouter d'abord une tache !"
        If lang = "Portuguese" Then temp = "Adicione um trabalho primeiro!"
        If lang = "German" Then temp = "Aufgabe als erstes hinzufügen!"
        Return temp
    End Function
    ''' <summary>
    ''' The format named in this message must match the one named in the ToolPreview tooltip.
    ''' Otherwise the tooltip and the refusal message would disagree.
    ''' </summary>
    Public Function NoPreview() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "Sorry, but Preview supported only for AVI !"
        If lang = "Spanish" Then temp = "Lo siento, la Vista Previa sólo es soportada para archivos AVI !"
        If lang = "Russian" Then temp = "Извините, но Preview можно сделать только для AVI !"
        If lang = "French" Then temp = "Désolé, mais l'aperçu n'est supporté que pour les fichiers AVI !"
        If lang = "Portuguese" Then temp = "Prever só é suportado para AVI !"
        If lang = "German" Then temp = "Vorschau ist nur für AVI-Datei verfügbar!"
        Return temp
    End Function
    ''' <summary>
    ''' In each language this uses the same word for a job as Tasks and AllJobsDone, such as
    ''' "trabajo" in Spanish and "tache" in French. Changing that word in one text means changing
    ''' all three.
    ''' </summary>
    Public Function SelectTask() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "Select task !"
        If lang = "Spanish" Then temp = "¡Seleccione un trabajo !"
        If lang = "Russian" Then temp = "Выберите задание !"
        If lang = "French" Then temp = "Selectionnez une tache !"
        If lang = "Portuguese" Then temp = "Selecione trabalho !"
        If lang = "German" Then temp = "Aufgabe wählen !"
        Return temp
    End Function
    ''' <summary>
    ''' This is one of two completion texts. It speaks of the whole job list, while ConversionFinish
    ''' speaks of a conversion.
    ''' </summary>
    Public Function AllJobsDone() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "All jobs done !"
        If lang = "Spanish" Then temp = "¡Todos los trabajos terminados !"
        If lang = "Russian" Then temp = "Все задания выполнены !"
        If lang = "French" Then temp = "Toutes les taches sont terminées !"
        If lang = "Portuguese" Then temp = "Trabalhos completados !"
        If lang = "German" Then temp = "Alle Aufgaben fertig!"
        Return temp
    End Function
    Public Function ConversionFinish() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "Convertion completed !"
        If lang = "Spanish" Then temp = "¡Conversión finalizada !"
        If lang = "Russian" Then temp = "Конвертация выполнена !"
        ' French uses the plural, conversions, while the other languages use the singular.
        If lang = "French" Then temp = "Conversions terminées !"
        If lang = "Portuguese" Then temp = "Conversão completa !"
        If lang = "German" Then temp = "Konvertierung fertig!"
        Return temp
    End Function
    ''' <summary>
    ''' Every language ends this label with a colon, so a count placed after it reads directly. The
    ''' Portuguese text alone also ends with a trailing space, so its length differs from the others
    ''' by one character.
    ''' </summary>
    Public Function Tasks() As String
        Dim temp As String = ""
        ' If a count of 3 is placed right after the label, Russian reads "Задания:3" with no gap,
        ' while Portuguese reads "Trabalhos: 3".
        If lang = "English" Then temp = "Jobs:"
        If lang = "Spanish" Then temp = "Trabajos:"
        If lang = "Russian" Then temp = "Задания:"
        If lang = "French" Then temp = "Taches:"
        If lang = "Portuguese" Then temp = "Trabalhos: "
        If lang = "German" Then temp = "Aufgaben:"
        Return temp
    End Function
    ''' <summary>
    ''' This is a bare heading with no colon, unlike Tasks. A caller that wants a colon after it has
    ''' to add one.
    ''' </summary>
    Public Function Filters() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "Filters"
        If lang = "Spanish" Then temp = "Filtros"
        If lang = "Russian" Then temp = "Фильтры"
        If lang = "French" Then temp = "Filtres"
        If lang = "Portuguese" Then temp = "Filtros"
        If lang = "German" Then temp = "Filter"
        Return temp
    End Function
    ''' <summary>
    ''' Only Russian adds the word for adding. The other five end on "after" with nothing following,
    ''' so their meaning rests on what is shown beside them.
    ''' </summary>
    Public Function ReadSettingsAfter() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "Read settings after"
        If lang = "Spanish" Then temp = "Leer configuración después"
        If lang = "Russian" Then temp = "Читать настройки после добавления"
        If lang = "French" Then temp = "Lire les réglages après"
        If lang = "Portuguese" Then temp = "Leia as configurações depois"
        If lang = "German" Then temp = "Lese Einstellungen danach"
        Return temp
    End Function
    ''' <summary>
    ''' Portuguese uses "Legendas" rather than a word shaped like "subtitles". A text search for a
    ''' shared stem will not find it.
    ''' </summary>
    Public Function Subtitles() As String
        Dim temp As String = ""
        If lang = "English" Then temp = "Subtitles"
        If lang = "Spanish" Then temp = "Subtítulos"
        If lang = "Russian" Then temp = "Субтитры"
        If lang = "French" Then temp = "Sous-titres"
        If lang = "Portuguese" Then temp = "Legendas"
        If lang = "German" Then temp = "Untertitel"
        Return temp
    End Function
End Class
