Public Partial Class Language


    ''' <summary>
    ''' Inside this class the unqualified name Path resolves to this function. Code here that needs
    ''' the file path helpers has to write IO.Path or System.IO.Path.
    ''' </summary>
    Public Function Path() As String
        ' Assigning to the function name sets the result used when none of the Return lines below
        ' runs. Without it an unmatched language would yield Nothing instead of an empty string.
        ' Every function in this class repeats this pattern, so the same holds for each of them.
        Path = ""
        ' Each check returns on its first match. The six names differ, so reordering these lines
        ' does not change any result.
        If lang = "English" Then Return "Path"
        ' Trace with lang set to "Spanish": the English test above is false, so this line returns
        ' "Ruta" and the four tests below are never evaluated. With "spanish" in lower case, or
        ' "Spanish " with a trailing space, no test matches under the default binary Option
        ' Compare, and the caller gets the empty string assigned above.
        If lang = "Spanish" Then Return "Ruta"
        ' lang is read afresh on every call and nothing is cached. If lang changes between two
        ' calls, the second call returns the text for the new language. A label fetched earlier
        ' keeps its old text until it is fetched again.
        If lang = "Russian" Then Return "Пути"
        If lang = "French" Then Return "Répértoire"
        If lang = "Portuguese" Then Return "Pasta"
        ' If lang is Nothing, Visual Basic string equality treats it as an empty string. Every
        ' test is then false, and the function returns the empty default instead of raising an
        ' error.
        If lang = "German" Then Return "Pfad"
    End Function

    ''' <summary>
    ''' Five of the six texts end in a colon and the German one does not, so the last character of
    ''' the result depends on the language. Code that adds or strips a colon after this caption has
    ''' to allow for both forms.
    ''' </summary>
    Public Function ProcessMonitor() As String
        ProcessMonitor = ""
        If lang = "English" Then Return "Process Monitor:"
        If lang = "Spanish" Then Return "Monitor de procesos:"
        If lang = "Russian" Then Return "Монитор процессов:"
        If lang = "French" Then Return "Moniteur des Processus:"
        If lang = "Portuguese" Then Return "Monitor de processos:"
        If lang = "German" Then Return "Fortschrittanzeige"
    End Function

    ''' <summary>
    ''' Portuguese and German return the English text "DeNoise", so only four distinct strings exist
    ''' for six languages. The result alone cannot tell which of those three languages is active.
    ''' </summary>
    Public Function DeNoise() As String
        DeNoise = ""
        If lang = "English" Then Return "DeNoise"
        If lang = "Spanish" Then Return "Anti-ruido"
        If lang = "Russian" Then Return "Шум"
        If lang = "French" Then Return "Anti-Bruit"
        If lang = "Portuguese" Then Return "DeNoise"
        If lang = "German" Then Return "DeNoise"
    End Function

    ''' <summary>
    ''' German returns the English word, so "Sharpen" comes back for both English and German.
    ''' </summary>
    Public Function Sharpen() As String
        Sharpen = ""
        If lang = "English" Then Return "Sharpen"
        If lang = "Spanish" Then Return "Nitidez"
        If lang = "Russian" Then Return "Чёткость"
        If lang = "French" Then Return "Netteté"
        If lang = "Portuguese" Then Return "Nitidez"
        If lang = "German" Then Return "Sharpen"
    End Function

    ''' <summary>
    ''' Five languages return the identical text "Codec" and only Russian differs. An unmatched lang
    ''' still yields the empty default, not "Codec", so the shared spelling is no fallback.
    ''' </summary>
    Public Function Codec() As String
        Codec = ""
        If lang = "English" Then Return "Codec"
        If lang = "Spanish" Then Return "Codec"
        If lang = "Russian" Then Return "Кодек"
        If lang = "French" Then Return "Codec"
        If lang = "Portuguese" Then Return "Codec"
        If lang = "German" Then Return "Codec"
    End Function

    ''' <summary>
    ''' The texts differ in grammatical number: Russian and French return plural words, while the
    ''' other four return singular ones. Code that puts a number next to this caption gets different
    ''' agreement per language.
    ''' </summary>
    Public Function Pass() As String
        Pass = ""
        If lang = "English" Then Return "Pass"
        If lang = "Spanish" Then Return "Pasada"
        If lang = "Russian" Then Return "Проходы"
        If lang = "French" Then Return "Passes"
        If lang = "Portuguese" Then Return "Passo"
        If lang = "German" Then Return "Schritt"
    End Function

    ''' <summary>
    ''' This caption carries no unit; the kbps unit is written only into ToolBitrateNum and
    ''' ToolBitrateAudio. Four of the six languages return the English word unchanged.
    ''' </summary>
    Public Function Bitrate() As String
        Bitrate = ""
        If lang = "English" Then Return "Bitrate"
        If lang = "Spanish" Then Return "Bitrado"
        If lang = "Russian" Then Return "Битрейт"
        If lang = "French" Then Return "Bitrate"
        If lang = "Portuguese" Then Return "Bitrate"
        If lang = "German" Then Return "Bitrate"
    End Function

    ''' <summary>
    ''' Like Path, this name hides any imported type called Size inside the class. Code here that
    ''' needs such a type must qualify it.
    ''' </summary>
    Public Function Size() As String
        ' No unit is part of this caption. The megabyte unit appears only in ToolSizeNum, so the
        ' two must be shown together for the value to be read correctly.
        Size = ""
        If lang = "English" Then Return "Size"
        If lang = "Spanish" Then Return "Tamaño"
        If lang = "Russian" Then Return "Размер"
        If lang = "French" Then Return "Taille"
        If lang = "Portuguese" Then Return "Tamanho"
        If lang = "German" Then Return "Größe"
    End Function

    ''' <summary>
    ''' Despite its name this returns the volume caption. It pairs with ToolNormalize, whose tooltip
    ''' describes a loudness increase given in percent.
    ''' </summary>
    Public Function Normalize() As String
        ' French and Portuguese return the same text as English, so "Volume" comes back for three
        ' languages.
        Normalize = ""
        If lang = "English" Then Return "Volume"
        If lang = "Spanish" Then Return "Volumen"
        If lang = "Russian" Then Return "Громкость"
        If lang = "French" Then Return "Volume"
        If lang = "Portuguese" Then Return "Volume"
        If lang = "German" Then Return "Lautstärke"
    End Function

    ''' <summary>
    ''' The German text begins with Größe, the same word that Size returns, followed by a second
    ''' word. Resize and Size therefore give related but different strings in German.
    ''' </summary>
    Public Function Resize() As String
        Resize = ""
        If lang = "English" Then Return "Resize"
        If lang = "Spanish" Then Return "Redimensionar"
        If lang = "Russian" Then Return "Размеры"
        If lang = "French" Then Return "Redimensionner"
        If lang = "Portuguese" Then Return "Redimensionar"
        If lang = "German" Then Return "Größe Anpassen"
    End Function

    ''' <summary>
    ''' Every language here has its own accented or translated form, and none returns the English
    ''' text. An empty result therefore means only that lang matched none of the six names.
    ''' </summary>
    Public Function Resolution() As String
        Resolution = ""
        If lang = "English" Then Return "Resolution"
        If lang = "Spanish" Then Return "Resolución"
        If lang = "Russian" Then Return "Разрешение"
        If lang = "French" Then Return "Résolution"
        If lang = "Portuguese" Then Return "Resolução"
        If lang = "German" Then Return "Auflösung"
    End Function

    ''' <summary>
    ''' English "Output" has 6 characters while Spanish "Formato de salida" has 17. The length of
    ''' the result changes almost threefold with the language, and any space it is shown in has to
    ''' fit the longest form.
    ''' </summary>
    Public Function Output() As String
        Output = ""
        If lang = "English" Then Return "Output"
        If lang = "Spanish" Then Return "Formato de salida"
        If lang = "Russian" Then Return "Формат"
        If lang = "French" Then Return "Format de sortie"
        If lang = "Portuguese" Then Return "Saída"
        If lang = "German" Then Return "Ausgabe Format"
    End Function

    ''' <summary>
    ''' German falls back to the English text, and Spanish, French and Portuguese each return their
    ''' own spelling. Two languages therefore share "DeInterlace".
    ''' </summary>
    Public Function DeInterlace() As String
        DeInterlace = ""
        If lang = "English" Then Return "DeInterlace"
        If lang = "Spanish" Then Return "Desentrelazar"
        If lang = "Russian" Then Return "ДеИнтерлейс"
        If lang = "French" Then Return "Desentrelacer"
        If lang = "Portuguese" Then Return "Desentrelaçar"
        If lang = "German" Then Return "DeInterlace"
    End Function

    ''' <summary>
    ''' From here on, the functions named Tool return descriptive phrases rather than short
    ''' captions. They still follow the same pattern of an empty default followed by six exact
    ''' matches.
    ''' </summary>
    Public Function ToolMode() As String
        ToolMode = ""
        If lang = "English" Then Return "Switching of encoding modes"
        If lang = "Spanish" Then Return "Cambio de modo de codificación"
        If lang = "Russian" Then Return "Переключение режимов кодирования"
        If lang = "French" Then Return "Changer le mode d'encodage"
        If lang = "Portuguese" Then Return "Mudar modo de encodificação"
        If lang = "German" Then Return "Encoding-Modus wechseln"
    End Function

    ''' <summary>
    ''' This phrase names the mode of encoding to a chosen bitrate and carries no unit. The number
    ''' and its kbps unit are described by ToolBitrateNum, and German returns the English phrase.
    ''' </summary>
    Public Function ToolBitrate() As String
        ToolBitrate = ""
        If lang = "English" Then Return "Bitrate encoding"
        If lang = "Spanish" Then Return "Bitrado de codificación"
        If lang = "Russian" Then Return "Кодирование с указанным битрейтом"
        If lang = "French" Then Return "Bitrate d'encodage"
        If lang = "Portuguese" Then Return "Encodificação de bitrate"
        If lang = "German" Then Return "Bitrate encoding"
    End Function

    ''' <summary>
    ''' The unit kbps is written into each of the six texts. If the value this tooltip describes
    ''' moves to another unit, all six lines must change together.
    ''' </summary>
    Public Function ToolBitrateNum() As String
        ToolBitrateNum = ""
        If lang = "English" Then Return "Bitrate in kbps"
        If lang = "Spanish" Then Return "Bitrado en kbps"
        If lang = "Russian" Then Return "Битрейт в kbps"
        If lang = "French" Then Return "Bitrate en kbps"
        If lang = "Portuguese" Then Return "Bitrate em kbps"
        If lang = "German" Then Return "Bitrate in kpbs"
    End Function

    ''' <summary>
    ''' This is the counterpart of ToolBitrate for the mode driven by a target file size. The size
    ''' value and its unit are described separately by ToolSizeNum.
    ''' </summary>
    Public Function ToolSize() As String
        ToolSize = ""
        If lang = "English" Then Return "Target size encoding"
        If lang = "Spanish" Then Return "Tamaño del archivo final"
        If lang = "Russian" Then Return "Кодирование под размер"
        If lang = "French" Then Return "Taille du fichier encodé"
        If lang = "Portuguese" Then Return "Tamanho-alvo"
        If lang = "German" Then Return "Zielgröße encoding"
    End Function

    ''' <summary>
    ''' The unit, megabytes, is part of every text. A change of unit has to be made in all six
    ''' lines.
    ''' </summary>
    Public Function ToolSizeNum() As String
        ' The unit abbreviation is itself translated: French writes Mo and Russian Мб, while the
        ' other four write MB. Searching the result for "MB" therefore fails for two languages.
        ToolSizeNum = ""
        If lang = "English" Then Return "Size in MB"
        If lang = "Spanish" Then Return "Tamaño en MB"
        If lang = "Russian" Then Return "Желаемый размер в Мб"
        If lang = "French" Then Return "Taille en Mo"
        If lang = "Portuguese" Then Return "Tamanho em MB"
        If lang = "German" Then Return "Größe in MB"
    End Function

    ''' <summary>
    ''' Every language has its own wording here, including the five that share the plain caption
    ''' "Codec". This phrase and Codec are separate lookups that do not draw on each other.
    ''' </summary>
    Public Function ToolCodec() As String
        ToolCodec = ""
        If lang = "English" Then Return "Сodec selection"
        If lang = "Spanish" Then Return "Selección de códec"
        If lang = "Russian" Then Return "Выбор кодека"
        If lang = "French" Then Return "Selection du codec"
        If lang = "Portuguese" Then Return "Seleção de codec"
        If lang = "German" Then Return "Codec Auswahl"
    End Function

    ''' <summary>
    ''' This is the audio counterpart of ToolBitrateNum and also states its unit, kbps, inside each
    ''' text. The two functions are kept apart, so editing one does not update the other.
    ''' </summary>
    Public Function ToolBitrateAudio() As String
        ToolBitrateAudio = ""
        If lang = "English" Then Return "Sound encoding bitrate in kbps"
        If lang = "Spanish" Then Return "Bitrado de codificación de audio en kbps"
        If lang = "Russian" Then Return "Битрейт для звука в kbps"
        If lang = "French" Then Return "Bitrate de l'encodage audio en kbps"
        If lang = "Portuguese" Then Return "Bitrate de áudio em kbps"
        If lang = "German" Then Return "Sound encoding bitrate in kpbs"
    End Function

    ''' <summary>
    ''' Each text ends with the percent sign, so a value shown with this tooltip is read as a
    ''' percentage increase. As with kbps and MB elsewhere, the unit is built into all six strings.
    ''' </summary>
    Public Function ToolNormalize() As String
        ToolNormalize = ""
        If lang = "English" Then Return "Increase level of sound loudness in %"
        If lang = "Spanish" Then Return "Incrementar el nivel del volumen en %"
        If lang = "Russian" Then Return "Повышение уровня громкости в %"
        If lang = "French" Then Return "Augmenter le volume sonore en %"
        If lang = "Portuguese" Then Return "Aumento do volume em %"
        If lang = "German" Then Return "Erhöhe die Lautstärke in %"
    End Function

    ''' <summary>
    ''' The device name PSP appears literally in all six texts. If the resize target changes, every
    ''' line has to be edited.
    ''' </summary>
    Public Function ToolResize() As String
        ToolResize = ""
        If lang = "English" Then Return "Resize method for PSP screen"
        If lang = "Spanish" Then Return "Método para redimensionar a la pantalla de la PSP"
        If lang = "Russian" Then Return "Метод изменения размеров под экран PSP"
        If lang = "French" Then Return "Méthode de redimentionnement à la taille de l'ecran PSP"
        If lang = "Portuguese" Then Return "Método de redimensionamento para a tela do PSP"
        If lang = "German" Then Return "Resizemethode für den PSP-Bildschirm"
    End Function

    ''' <summary>
    ''' This describes the format of the finished files, while Output returns the short caption for
    ''' the same choice. The two strings are kept in separate functions and are not derived from
    ''' each other.
    ''' </summary>
    Public Function ToolOutput() As String
        ToolOutput = ""
        If lang = "English" Then Return "Format of encoded files"
        If lang = "Spanish" Then Return "Formato de los archivos codificados"
        If lang = "Russian" Then Return "Формат готовых файлов"
        If lang = "French" Then Return "Format des fichiers à encoder"
        If lang = "Portuguese" Then Return "Formato dos arquivos encodificados"
        If lang = "German" Then Return "Format für die encodeten Dateien"
    End Function

    ''' <summary>
    ''' English and German keep the word "Encode", French uses a phrase about the number of passes,
    ''' and Russian speaks of the count of passes. The wording is free per language, and only the
    ''' subject is shared.
    ''' </summary>
    Public Function ToolPass() As String
        ToolPass = ""
        If lang = "English" Then Return "Encode passes"
        If lang = "Spanish" Then Return "Pasadas en la codificación"
        If lang = "Russian" Then Return "Количество проходов кодирования"
        If lang = "French" Then Return "Nombre de Passes"
        If lang = "Portuguese" Then Return "Passos da encodificação"
        If lang = "German" Then Return "Encode Schritte"
    End Function

    ''' <summary>
    ''' German mixes German words with the English nouns "video artefacts" and "noise". Texts in one
    ''' language are not guaranteed to be fully translated.
    ''' </summary>
    Public Function ToolDeNoise() As String
        ToolDeNoise = ""
        If lang = "English" Then Return "Removal of video artefacts and noise"
        If lang = "Spanish" Then Return "Eliminación de artefactos de video y ruido"
        If lang = "Russian" Then Return "Удаление видео артефактов и шума"
        If lang = "French" Then Return "Réduire les artefacts vidéos et le bruit"
        If lang = "Portuguese" Then Return "Remoção de artefatos e chuvisco do vídeo"
        If lang = "German" Then Return "Entfernung der video artefacts und noise"
    End Function

    ''' <summary>
    ''' Spanish and Portuguese render "preset" as a default configuration, and German uses a verb
    ''' form. Each language words the preset list differently.
    ''' </summary>
    Public Function ToolDeNoisePreset() As String
        ToolDeNoisePreset = ""
        If lang = "English" Then Return "DeNoise preset"
        If lang = "Spanish" Then Return "Configuración por defecto de Anti-Ruido"
        If lang = "Russian" Then Return "Профиль удаления шума"
        If lang = "French" Then Return "Préréglages de l'Antibruit"
        If lang = "Portuguese" Then Return "Configuração padrão de DeNoise"
        If lang = "German" Then Return "DeNoise voreinstellen"
    End Function

    Public Function ToolSharpen() As String
        ToolSharpen = ""
        If lang = "English" Then Return "Increase of sharpness"
        If lang = "Spanish" Then Return "Aumento de nitidez"
        If lang = "Russian" Then Return "Повышение чёткости"
        If lang = "French" Then Return "Augmenter la netteté"
        If lang = "Portuguese" Then Return "Aumento da nitidez"
        If lang = "German" Then Return "Erhöhung der Bildschärfe"
    End Function

    ''' <summary>
    ''' Spanish and Portuguese both return "Índice", so this result is the same for those two
    ''' languages. Like ToolStrength below, this returns a bare noun rather than a phrase.
    ''' </summary>
    Public Function ToolThreshold() As String
        ToolThreshold = ""
        If lang = "English" Then Return "Threshold"
        If lang = "Spanish" Then Return "Índice"
        If lang = "Russian" Then Return "Порог"
        If lang = "French" Then Return "Seuil"
        If lang = "Portuguese" Then Return "Índice"
        If lang = "German" Then Return "Grenzbereich"
    End Function

    ''' <summary>
    ''' A single noun per language, shown beside a filter setting much like ToolThreshold. Every
    ''' language has its own word, and none falls back to English.
    ''' </summary>
    Public Function ToolStrength() As String
        ToolStrength = ""
        If lang = "English" Then Return "Strength"
        If lang = "Spanish" Then Return "Fuerza"
        If lang = "Russian" Then Return "Интенсивность"
        If lang = "French" Then Return "Force"
        If lang = "Portuguese" Then Return "Força"
        If lang = "German" Then Return "Stärke"
    End Function

    ''' <summary>
    ''' The list of formats is literal text repeated in each language. It does not come from any
    ''' shared list, so a change to it has to be copied by hand into all six lines.
    ''' </summary>
    Public Function ToolAddFile() As String
        ' The French and Portuguese texts put a space before the colon, while the other four do
        ' not. The spacing before the format list is therefore part of each literal string.
        ToolAddFile = ""
        If lang = "English" Then Return "Add file: AVI, MPG, MOV, DVD, MP3, AC3, WAV, JPG"
        If lang = "Spanish" Then Return "Agregar archivo: AVI, MPG, MOV, DVD, MP3, AC3, WAV, JPG"
        If lang = "Russian" Then Return "Добавить файл: AVI, MPG, MOV, DVD, MP3, AC3, WAV, JPG"
        If lang = "French" Then Return "Ajouter un fichier : AVI, MPG, MOV, DVD, MP3, AC3, WAV, JPG"
        If lang = "Portuguese" Then Return "Adicionar arquivo : AVI, MPG, MOV, DVD, MP3, AC3, WAV, JPG"
        If lang = "German" Then Return "Datei hinzufügen: AVI, MPG, MOV, DVD, MP3, AC3, WAV, JPG"
    End Function

    Public Function ToolAddDisk() As String
        ToolAddDisk = ""
        ' Unlike ToolAddFile, the German text here names no drive. Texts per language need not say
        ' the same thing word for word.
        If lang = "English" Then Return "Add DVD disk from DVD-ROM"
        If lang = "Spanish" Then Return "Agregar disco DVD desde el lector"
        If lang = "Russian" Then Return "Добавить DVD диск из привода"
        If lang = "French" Then Return "Ajouter un DVD depuis le lecteur DVD-ROM"
        If lang = "Portuguese" Then Return "Adicionar disco de DVD do leitor"
        If lang = "German" Then Return "DVD hinzufügen"
    End Function

    ''' <summary>
    ''' Every language returns its own translated phrase with no trailing punctuation. Code that
    ''' joins this caption to a value must supply any separator itself.
    ''' </summary>
    Public Function ActionOnFinishEncoding() As String
        ActionOnFinishEncoding = ""
        If lang = "English" Then Return "Action after finish encoding"
        If lang = "Spanish" Then Return "Acción al terminar la codificación"
        If lang = "Russian" Then Return "Действие по окончании кодирования"
        If lang = "French" Then Return "Action à la fin de l'encodage"
        If lang = "Portuguese" Then Return "Ação ao terminar a codificação"
        If lang = "German" Then Return "Aktion nach Ende der Kodierung"
    End Function

    ''' <summary>
    ''' One word in every language, and each of the six differs from the others.
    ''' </summary>
    Public Function Apps() As String
        Apps = ""
        If lang = "English" Then Return "Apps"
        If lang = "Spanish" Then Return "Aplicaciones"
        If lang = "Russian" Then Return "Программы"
        If lang = "French" Then Return "Applications"
        If lang = "Portuguese" Then Return "Aplicativos"
        If lang = "German" Then Return "Programme"
    End Function

    ''' <summary>
    ''' Each language returns its own phrase; no language falls back to the English text.
    ''' </summary>
    Public Function AudioFiles() As String
        AudioFiles = ""
        If lang = "English" Then Return "Audio files"
        If lang = "Spanish" Then Return "Archivos de audio"
        If lang = "Russian" Then Return "Аудио файлы"
        If lang = "French" Then Return "Fichiers audio"
        If lang = "Portuguese" Then Return "Arquivos de áudio"
        If lang = "German" Then Return "Audiodateien"
    End Function

    ''' <summary>
    ''' English uses one compound word, while the other five use two words. The result can contain a
    ''' space depending on the language.
    ''' </summary>
    Public Function Autocrop() As String
        Autocrop = ""
        If lang = "English" Then Return "Autocrop"
        If lang = "Spanish" Then Return "Recorte automático"
        If lang = "Russian" Then Return "Автообрезка"
        If lang = "French" Then Return "Rognage automatique"
        If lang = "Portuguese" Then Return "Corte automático"
        If lang = "German" Then Return "Automatischer Zuschnitt"
    End Function

    ''' <summary>
    ''' The English text is "Clean", while ClearLog returns "Clear". Despite the names, the word
    ''' Clear comes from ClearLog, and Clear gives "Clean". Russian and Portuguese return the same
    ''' text from both functions.
    ''' </summary>
    Public Function Clear() As String
        Clear = ""
        If lang = "English" Then Return "Clean"
        If lang = "Spanish" Then Return "Limpiar"
        If lang = "Russian" Then Return "Очистить"
        If lang = "French" Then Return "Nettoyer"
        If lang = "Portuguese" Then Return "Limpar"
        If lang = "German" Then Return "Aufräumen"
    End Function

    ''' <summary>
    ''' This uses the same stem as the Clear caption in each language. The message therefore matches
    ''' whatever word Clear showed, for example Nettoyer and Nettoyage in French.
    ''' </summary>
    Public Function ClearFinished() As String
        ClearFinished = ""
        If lang = "English" Then Return "Cleaning finished"
        If lang = "Spanish" Then Return "Limpieza terminada"
        If lang = "Russian" Then Return "Очистка завершена"
        If lang = "French" Then Return "Nettoyage terminé"
        If lang = "Portuguese" Then Return "Limpeza concluída"
        If lang = "German" Then Return "Aufräumen beendet"
    End Function

    ''' <summary>
    ''' Russian returns "Очистить" and Portuguese returns "Limpar", both identical to Clear in those
    ''' languages. A caller cannot tell the two captions apart by text in either language.
    ''' </summary>
    Public Function ClearLog() As String
        ClearLog = ""
        If lang = "English" Then Return "Clear"
        If lang = "Spanish" Then Return "Borrar"
        If lang = "Russian" Then Return "Очистить"
        If lang = "French" Then Return "Effacer"
        If lang = "Portuguese" Then Return "Limpar"
        If lang = "German" Then Return "Leeren"
    End Function

    ''' <summary>
    ''' Copy and CopyAll are separate literals. In French the word order changes from "Copier" to
    ''' "Tout copier", so CopyAll cannot be built by appending a word to Copy.
    ''' </summary>
    Public Function Copy() As String
        Copy = ""
        If lang = "English" Then Return "Copy"
        If lang = "Spanish" Then Return "Copiar"
        If lang = "Russian" Then Return "Копировать"
        If lang = "French" Then Return "Copier"
        If lang = "Portuguese" Then Return "Copiar"
        If lang = "German" Then Return "Kopieren"
    End Function

    Public Function CopyAll() As String
        CopyAll = ""
        If lang = "English" Then Return "Copy All"
        If lang = "Spanish" Then Return "Copiar todo"
        If lang = "Russian" Then Return "Копировать всё"
        If lang = "French" Then Return "Tout copier"
        If lang = "Portuguese" Then Return "Copiar tudo"
        If lang = "German" Then Return "Alles kopieren"
    End Function

    ''' <summary>
    ''' All six texts begin in lower case and name a step in progress. Placed at the start of a
    ''' line, the result starts with a small letter.
    ''' </summary>
    Public Function CreateATDS_AAC() As String
        CreateATDS_AAC = ""
        If lang = "English" Then Return "creating ADTS AAC"
        If lang = "Spanish" Then Return "creando ADTS AAC"
        If lang = "Russian" Then Return "создаём ADTS AAC"
        If lang = "French" Then Return "création de l'ADTS AAC"
        If lang = "Portuguese" Then Return "criando ADTS AAC"
        If lang = "German" Then Return "erstelle ADTS AAC"
    End Function

    ''' <summary>
    ''' The folder suffix .index appears literally in all six texts. If that suffix changes, each
    ''' line has to be edited.
    ''' </summary>
    Public Function DontDeleteIndex() As String
        DontDeleteIndex = ""
        If lang = "English" Then Return "Don`t delete .index folders"
        If lang = "Spanish" Then Return "No borrar las carpetas .index"
        If lang = "Russian" Then Return "Не удалять папки .index"
        If lang = "French" Then Return "Ne pas supprimer les dossiers .index"
        If lang = "Portuguese" Then Return "Não apagar as pastas .index"
        If lang = "German" Then Return ".index-Ordner nicht löschen"
    End Function

    Public Function Edit() As String
        Edit = ""
        If lang = "English" Then Return "Edit"
        If lang = "Spanish" Then Return "Editar"
        If lang = "Russian" Then Return "Редактировать"
        If lang = "French" Then Return "Modifier"
        If lang = "Portuguese" Then Return "Editar"
        If lang = "German" Then Return "Bearbeiten"
    End Function

    ''' <summary>
    ''' In English, Spanish and Portuguese this is the Edit caption followed by AVS. French adds an
    ''' article and German puts AVS first, so EditAVS cannot be formed by appending to Edit.
    ''' </summary>
    Public Function EditAVS() As String
        EditAVS = ""
        If lang = "English" Then Return "Edit AVS"
        If lang = "Spanish" Then Return "Editar AVS"
        If lang = "Russian" Then Return "Редактировать AVS"
        If lang = "French" Then Return "Modifier l'AVS"
        If lang = "Portuguese" Then Return "Editar AVS"
        If lang = "German" Then Return "AVS bearbeiten"
    End Function

    ''' <summary>
    ''' English names a fader, while the other five speak of popup notices or messages. The
    ''' translations describe the feature rather than copying the English term.
    ''' </summary>
    Public Function EnablePopup() As String
        EnablePopup = ""
        If lang = "English" Then Return "Enable Popup Fader"
        If lang = "Spanish" Then Return "Activar avisos emergentes"
        If lang = "Russian" Then Return "Включить всплывающие уведомления"
        If lang = "French" Then Return "Activer les notifications"
        If lang = "Portuguese" Then Return "Ativar avisos pop-up"
        If lang = "German" Then Return "Popup-Meldungen aktivieren"
    End Function

    ''' <summary>
    ''' The Russian text uses a first person plural progress form, while the others use an
    ''' imperative or infinitive. The same caption therefore reads as an action in some languages
    ''' and a running step in others.
    ''' </summary>
    Public Function ExtractSubtitles() As String
        ExtractSubtitles = ""
        If lang = "English" Then Return "Extract subtitles"
        If lang = "Spanish" Then Return "Extraer subtítulos"
        If lang = "Russian" Then Return "Извлекаем субтитры"
        If lang = "French" Then Return "Extraire les sous-titres"
        If lang = "Portuguese" Then Return "Extrair legendas"
        If lang = "German" Then Return "Extrahiere Untertitel"
    End Function

    ''' <summary>
    ''' A complete statement in each language, with no trailing punctuation and no name of the
    ''' format in question.
    ''' </summary>
    Public Function FormatIsNotSupported() As String
        FormatIsNotSupported = ""
        If lang = "English" Then Return "Format is not supported"
        If lang = "Spanish" Then Return "Formato no soportado"
        If lang = "Russian" Then Return "Формат не поддерживается"
        If lang = "French" Then Return "Format non supporté"
        If lang = "Portuguese" Then Return "Formato não suportado"
        If lang = "German" Then Return "Format wird nicht unterstützt"
    End Function

    Public Function Indexing() As String
        Indexing = ""
        If lang = "English" Then Return "Indexing"
        If lang = "Spanish" Then Return "Indexando"
        If lang = "Russian" Then Return "Индексация"
        If lang = "French" Then Return "Indexation"
        If lang = "Portuguese" Then Return "Indexando"
        If lang = "German" Then Return "Indiziere"
    End Function

    ''' <summary>
    ''' Every text names the forbidden characters literally as "[ ]" and ends with a full stop. If
    ''' the set of rejected characters changes, all six messages must be edited, because nothing
    ''' here derives the list.
    ''' </summary>
    Public Function InvalidSymbols() As String
        InvalidSymbols = ""
        If lang = "English" Then Return "The file path contains invalid symbols ([ ])."
        If lang = "Spanish" Then Return "La ruta del archivo contiene símbolos no válidos ([ ])."
        If lang = "Russian" Then Return "Путь к файлу содержит недопустимые символы ([ ])."
        If lang = "French" Then Return "Le chemin du fichier contient des caractères non valides ([ ])."
        If lang = "Portuguese" Then Return "O caminho do arquivo contém símbolos inválidos ([ ])."
        If lang = "German" Then Return "Der Dateipfad enthält ungültige Zeichen ([ ])."
    End Function

    ''' <summary>
    ''' No text ends with an ellipsis or other trailing marks. Any progress decoration has to be
    ''' added by the caller.
    ''' </summary>
    Public Function Loading() As String
        Loading = ""
        If lang = "English" Then Return "Loading"
        If lang = "Spanish" Then Return "Cargando"
        If lang = "Russian" Then Return "Загрузка"
        If lang = "French" Then Return "Chargement"
        If lang = "Portuguese" Then Return "Carregando"
        If lang = "German" Then Return "Lade"
    End Function

    ''' <summary>
    ''' English, Spanish, French, Portuguese and German each use a different noun, and Russian
    ''' transliterates the English word.
    ''' </summary>
    Public Function Log() As String
        Log = ""
        If lang = "English" Then Return "Log"
        If lang = "Spanish" Then Return "Registro"
        If lang = "Russian" Then Return "Лог"
        If lang = "French" Then Return "Journal"
        If lang = "Portuguese" Then Return "Registro"
        If lang = "German" Then Return "Protokoll"
    End Function

    ''' <summary>
    ''' As with CreateATDS_AAC, all six texts start in lower case, and H.264 and AVI are kept
    ''' literally in each one.
    ''' </summary>
    Public Function Mux264toAVI() As String
        Mux264toAVI = ""
        If lang = "English" Then Return "muxing H.264 to AVI"
        If lang = "Spanish" Then Return "juntando H.264 en AVI"
        If lang = "Russian" Then Return "объединяем H.264 в AVI"
        If lang = "French" Then Return "mixage H.264 vers AVI"
        If lang = "Portuguese" Then Return "juntando H.264 em AVI"
        If lang = "German" Then Return "multiplexe H.264 in AVI"
    End Function

    ''' <summary>
    ''' English, French and German share the text "Pause", and Spanish and Portuguese share "Pausa".
    ''' The six languages give only three distinct strings.
    ''' </summary>
    Public Function Pause() As String
        Pause = ""
        If lang = "English" Then Return "Pause"
        If lang = "Spanish" Then Return "Pausa"
        If lang = "Russian" Then Return "Пауза"
        If lang = "French" Then Return "Pause"
        If lang = "Portuguese" Then Return "Pausa"
        If lang = "German" Then Return "Pause"
    End Function

    ''' <summary>
    ''' One phrase per language; none falls back to English.
    ''' </summary>
    Public Function ProcessProirity() As String
        ProcessProirity = ""
        If lang = "English" Then Return "Process priority"
        If lang = "Spanish" Then Return "Prioridad del proceso"
        If lang = "Russian" Then Return "Приоритет процесса"
        If lang = "French" Then Return "Priorité du processus"
        If lang = "Portuguese" Then Return "Prioridade do processo"
        If lang = "German" Then Return "Prozesspriorität"
    End Function

    ''' <summary>
    ''' Each text names all settings, but the function only returns the label and resets nothing
    ''' itself.
    ''' </summary>
    Public Function ResetAllSettings() As String
        ResetAllSettings = ""
        If lang = "English" Then Return "Reset all settings"
        If lang = "Spanish" Then Return "Restablecer todos los ajustes"
        If lang = "Russian" Then Return "Сбросить все настройки"
        If lang = "French" Then Return "Réinitialiser tous les paramètres"
        If lang = "Portuguese" Then Return "Redefinir todas as configurações"
        If lang = "German" Then Return "Alle Einstellungen zurücksetzen"
    End Function

    ''' <summary>
    ''' Resume is a reserved word in Visual Basic, so the function carries a trailing underscore to
    ''' be usable as a plain name. Spanish and Portuguese both return "Continuar".
    ''' </summary>
    Public Function Resume_() As String
        Resume_ = ""
        If lang = "English" Then Return "Resume"
        If lang = "Spanish" Then Return "Continuar"
        If lang = "Russian" Then Return "Продолжить"
        If lang = "French" Then Return "Reprendre"
        If lang = "Portuguese" Then Return "Continuar"
        If lang = "German" Then Return "Fortsetzen"
    End Function

    ''' <summary>
    ''' This caption is separate from Path, whose Portuguese text "Pasta" is also the first word of
    ''' this function's Portuguese text.
    ''' </summary>
    Public Function SaveFolder() As String
        SaveFolder = ""
        If lang = "English" Then Return "Output folder"
        If lang = "Spanish" Then Return "Carpeta de salida"
        If lang = "Russian" Then Return "Папка сохранения"
        If lang = "French" Then Return "Dossier de sortie"
        If lang = "Portuguese" Then Return "Pasta de saída"
        If lang = "German" Then Return "Ausgabeordner"
    End Function

    ''' <summary>
    ''' All six texts end with a colon, unlike ProcessMonitor, where the German text has none.
    ''' </summary>
    Public Function SelectAudioFile() As String
        SelectAudioFile = ""
        If lang = "English" Then Return "Select audio file:"
        If lang = "Spanish" Then Return "Seleccione archivo de audio:"
        If lang = "Russian" Then Return "Выберите аудио файл:"
        If lang = "French" Then Return "Selectionnez le fichier audio:"
        If lang = "Portuguese" Then Return "Selecione arquivo de áudio:"
        If lang = "German" Then Return "Audio Datei auswählen:"
    End Function

    ''' <summary>
    ''' Each language uses its own word for a single video frame, such as fotograma, image, quadro
    ''' or Bild.
    ''' </summary>
    Public Function SelectFrame() As String
        SelectFrame = ""
        If lang = "English" Then Return "Select frame"
        If lang = "Spanish" Then Return "Seleccione un fotograma"
        If lang = "Russian" Then Return "Выберите кадр"
        If lang = "French" Then Return "Choisissez une image"
        If lang = "Portuguese" Then Return "Selecione um quadro"
        If lang = "German" Then Return "Bild auswählen"
    End Function

    ''' <summary>
    ''' One phrase per language; none matches another language's text.
    ''' </summary>
    Public Function TempFolder() As String
        TempFolder = ""
        If lang = "English" Then Return "Temp folder"
        If lang = "Spanish" Then Return "Carpeta temporal"
        If lang = "Russian" Then Return "Временная папка"
        If lang = "French" Then Return "Dossier temporaire"
        If lang = "Portuguese" Then Return "Pasta temporária"
        If lang = "German" Then Return "Temporärer Ordner"
    End Function

    ''' <summary>
    ''' All six texts begin in lower case, like the other progress step messages in this class.
    ''' </summary>
    Public Function TitlesAndTrackDetection() As String
        TitlesAndTrackDetection = ""
        If lang = "English" Then Return "titles and tracks detection"
        If lang = "Spanish" Then Return "detectando títulos y pistas"
        If lang = "Russian" Then Return "определяем титлы и дорожки"
        If lang = "French" Then Return "détection des titres et des pistes"
        If lang = "Portuguese" Then Return "detectando títulos e faixas"
        If lang = "German" Then Return "erkenne Titel und Spuren"
    End Function

End Class
