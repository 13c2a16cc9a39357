' Maps the current value of the class field lang to a fixed text in one of six languages, for the
' muxing form's messages and for comment lines in AviSynth scripts. Every function has the same
' shape: it compares lang with "English", "Spanish", "Russian", "French", "Portuguese" and
' "German" in that order and returns the text of the first match. Nothing is cached or shared
' apart from lang, so any function can be called at any time and reflects lang as it is at that
' moment. If lang matches none of the six names, every function returns an empty string rather
' than falling back to English.
Imports System.Text

Partial Public Class Language

#Region "Loc"
#Region "MuxForm"
    ''' <summary>
    ''' Each If is checked in turn. The first one whose name equals lang returns at once, so the
    ''' order only matters for speed, never for which text wins. The German branch returns the same
    ''' words as the English one, so editing one of them does not change the other.
    ''' </summary>
    Function AspectOut() As String
        If lang = "English" Then Return "Aspect out"
        If lang = "Spanish" Then Return "Aspecto de salida"
        If lang = "Russian" Then Return "Аспект out"
        If lang = "French" Then Return "Aspect de sortie"
        If lang = "Portuguese" Then Return "Aspecto de saída"
        If lang = "German" Then Return "Aspect out"
        ' An unmatched lang, including Nothing or a name spelled differently, ends here. Callers
        ' that concatenate this label then get only the surrounding text.
        Return ""
    End Function
    ''' <summary>
    ''' Worked case: with lang = "French", the English and Spanish tests fail, as does the Russian
    ''' one, and the fourth If returns "Copie des fichiers terminée!". The German and fallback lines
    ''' are never reached.
    ''' </summary>
    Function FileCopied() As String
        If lang = "English" Then Return "File copying done!"
        If lang = "Spanish" Then Return "¡Copiado de archivo terminado!"
        If lang = "Russian" Then Return "Файл скопирован!"
        If lang = "French" Then Return "Copie des fichiers terminée!"
        If lang = "Portuguese" Then Return "Copiar arquivos completado!"
        If lang = "German" Then Return "Kopieren der Datei fertiggestellt!"
        ' Same empty fallback as AspectOut. There is no English default, so a new language name
        ' must be added to every function here to get any text.
        Return ""
    End Function
    ''' <summary>
    ''' A separate message from FileCopied. Code choosing between copy and move must call the
    ''' matching function, because neither one takes a flag.
    ''' </summary>
    Function FileMoved() As String
        If lang = "English" Then Return "File moving done!"
        If lang = "Spanish" Then Return "¡Movimiento de archivo finalizado"
        If lang = "Russian" Then Return "Файл перемещён!"
        If lang = "French" Then Return "Deplacement des fichiers terminé!"
        If lang = "Portuguese" Then Return "Mover arquivos completado!"
        If lang = "German" Then Return "Verschieben der Datei fertiggestellt!"
        Return ""
    End Function
    ''' <summary>
    ''' The phrase ends on a bare word with no trailing space or colon. A new file name appended
    ''' directly would run into "to" unless the caller adds a separator.
    ''' </summary>
    Function FileRenamedTo() As String
        If lang = "English" Then Return "File renamed to"
        If lang = "Spanish" Then Return "Archivo renombrado a"
        If lang = "Russian" Then Return "Файл переименован на"
        If lang = "French" Then Return "Fichier renommé en"
        If lang = "Portuguese" Then Return "Arquivo renomeado para"
        If lang = "German" Then Return "Datei umbenannt zu"
        Return ""
    End Function
    ''' <summary>
    ''' This ends with a colon, so it reads as a label for a value that follows. The Portuguese
    ''' branch repeats the English text word for word.
    ''' </summary>
    Function OutputFileName() As String
        If lang = "English" Then Return "Output file name:"
        If lang = "Spanish" Then Return "Archivo de salida:"
        If lang = "Russian" Then Return "Имя конечного файла:"
        If lang = "French" Then Return "Nom du fichier de sortie:"
        If lang = "Portuguese" Then Return "Output file name:"
        If lang = "German" Then Return "Ausgabedateiname:"
        Return ""
    End Function
    ''' <summary>
    ''' Most variants begin in lowercase, while the German one is capitalized. No recasing happens
    ''' here, so text placed before it decides how the sentence reads.
    ''' </summary>
    Function SecondPass() As String
        If lang = "English" Then Return "second pass"
        If lang = "Spanish" Then Return "segunda pasada"
        If lang = "Russian" Then Return "второй проход"
        If lang = "French" Then Return "seconde passe"
        If lang = "Portuguese" Then Return "second pass"
        If lang = "German" Then Return "Zweiter Durchgang"
        Return ""
    End Function
    ''' <summary>
    ''' Like SecondPass, this is a lowercase fragment in most languages. The Portuguese branch
    ''' returns the English wording.
    ''' </summary>
    Function EncodingStarted() As String
        If lang = "English" Then Return "encoding begin!"
        If lang = "Spanish" Then Return "¡inicio de la codificación!"
        If lang = "Russian" Then Return "кодирование началось!"
        If lang = "French" Then Return "encodage démarré!"
        If lang = "Portuguese" Then Return "encoding begin!"
        If lang = "German" Then Return "Encoding gestartet!"
        Return ""
    End Function
    ''' <summary>
    ''' A heading-style label ending in a colon. Any job details that follow are not part of the
    ''' returned string.
    ''' </summary>
    Function FullJobInfo() As String
        If lang = "English" Then Return "Full job info:"
        If lang = "Spanish" Then Return "Informacion de las tareas:"
        If lang = "Russian" Then Return "Полная информация по заданию:"
        If lang = "French" Then Return "Information completes de la tâche:"
        If lang = "Portuguese" Then Return "Full job info:"
        If lang = "German" Then Return "Vollständige Aufgabeninfo:"
        Return ""
    End Function
    ''' <summary>
    ''' A label ending in a colon, naming the AviSynth script text that follows. The script content
    ''' itself is not produced here.
    ''' </summary>
    Function FullAVScontent() As String
        If lang = "English" Then Return "Full AviSynth script content:"
        If lang = "Spanish" Then Return "Contenido completo del script AviSynth:"
        If lang = "Russian" Then Return "Полное содержание AviSynth скрипта:"
        If lang = "French" Then Return "Contenu complet du script AviSynth:"
        If lang = "Portuguese" Then Return "Full AviSynth script content:"
        If lang = "German" Then Return "Vollständiger AviSynth script Inhalt:"
        Return ""
    End Function
#End Region

#Region "Avs Filters"
    ''' <summary>
    ''' From here on, every returned text starts with "#", the AviSynth comment marker. If one of
    ''' these strings is written as a script line, the interpreter skips it as a remark instead of
    ''' running it as a filter call.
    ''' </summary>
    Function LoadPlugins() As String
        If lang = "English" Then Return "#Load plugins"
        If lang = "Spanish" Then Return "#Cargar plugins"
        If lang = "Russian" Then Return "#Загружаем плагины"
        If lang = "French" Then Return "#Charger les plugins"
        If lang = "Portuguese" Then Return "#Load plugins"
        If lang = "German" Then Return "#Lade plugins"
        ' With no matching lang, the result is an empty string without "#". Written as its own
        ' script line, that leaves a blank line rather than a comment.
        Return ""
    End Function

    ''' <summary>
    ''' Keep the leading "#" in every translation. Dropping it would turn the text into a script
    ''' statement that AviSynth tries to parse.
    ''' </summary>
    Function LoadVideoAndAudio() As String
        If lang = "English" Then Return "#Load video and audio"
        If lang = "Spanish" Then Return "#Cargar video y audio"
        If lang = "Russian" Then Return "#Загружаем видео и аудио"
        If lang = "French" Then Return "#Charger la video et l'audio"
        If lang = "Portuguese" Then Return "#Load video and audio"
        If lang = "German" Then Return "#Lade video und audio"
        Return ""
    End Function

    ''' <summary>
    ''' The Russian, French and Spanish texts differ in wording from the English one, but each keeps
    ''' the single "#" prefix and sits on one line.
    ''' </summary>
    Function DetectAudioChannels() As String
        If lang = "English" Then Return "#Detect audio channels"
        If lang = "Spanish" Then Return "#Detectar canales de audio"
        If lang = "Russian" Then Return "#Определяем колличество каналов"
        If lang = "French" Then Return "#Detection des canaux audio"
        If lang = "Portuguese" Then Return "#Detect audio channels"
        If lang = "German" Then Return "#Erkenne audio channels"
        Return ""
    End Function

    ''' <summary>
    ''' A short marker with no object named. Whatever follows it in a script gives it its meaning.
    ''' </summary>
    Function TryApply() As String
        If lang = "English" Then Return "#Try apply"
        If lang = "Spanish" Then Return "#Intentar uso"
        If lang = "Russian" Then Return "#Пытаемся применить"
        If lang = "French" Then Return "#Essayer d'appliquer"
        If lang = "Portuguese" Then Return "#Try apply"
        If lang = "German" Then Return "#Versuche anzuwenden"
        Return ""
    End Function

    ''' <summary>
    ''' Translations vary in length, for example the French text is longer than the English one.
    ''' Nothing here limits or trims that length.
    ''' </summary>
    Function RemovePossibleLFE() As String
        If lang = "English" Then Return "#Remove possible LFE channel"
        If lang = "Spanish" Then Return "#Eliminar posible canal LFE"
        If lang = "Russian" Then Return "#Отсекаем возможный LFE канал"
        If lang = "French" Then Return "#Enlever le canal LFE si il y en a un"
        If lang = "Portuguese" Then Return "#Remove possible LFE channel"
        If lang = "German" Then Return "#Entferne mögliche LFE channel"
        Return ""
    End Function

    ''' <summary>
    ''' Same pattern: exact name match in fixed order, first match returns, empty text for anything
    ''' else.
    ''' </summary>
    Function CorrectDelay() As String
        If lang = "English" Then Return "#Correct audio delay"
        If lang = "Spanish" Then Return "#Corregir retardo del audio"
        If lang = "Russian" Then Return "#Правляем задержку звука"
        If lang = "French" Then Return "#Corriger le décalage audio"
        If lang = "Portuguese" Then Return "#Correct audio delay"
        If lang = "German" Then Return "#Korrigiere Audioverzögerung"
        Return ""
    End Function

    ''' <summary>
    ''' The Portuguese branch returns the English comment unchanged. So does the Portuguese branch
    ''' of most functions from LoadPlugins onward.
    ''' </summary>
    Function SampleOfCorrectResample() As String
        If lang = "English" Then Return "#Sample of correct resample"
        If lang = "Spanish" Then Return "#Muestra de resample correcto"
        If lang = "Russian" Then Return "#Пример правильной смены частоты"
        If lang = "French" Then Return "#Aperçu du resample"
        If lang = "Portuguese" Then Return "#Sample of correct resample"
        If lang = "German" Then Return "#Beispiel von richtigem Resample"
        Return ""
    End Function

    ''' <summary>
    ''' The same shape as SampleOfCorrectResample, differing only in the topic named in each
    ''' language.
    ''' </summary>
    Function SampleOfCorrectFrameRateChange() As String
        If lang = "English" Then Return "#Sample of correct framerate change"
        If lang = "Spanish" Then Return "#Muestra de cambio correcto de framerate"
        If lang = "Russian" Then Return "#Пример правильного применения смены фреймрейта"
        If lang = "French" Then Return "#Aperçu de la correction du framerate"
        If lang = "Portuguese" Then Return "#Sample of correct framerate change"
        If lang = "German" Then Return "#Beispiel von richtigem Frameratewechsel"
        Return ""
    End Function

    ''' <summary>
    ''' Each branch returns a literal. No formatting or placeholders are involved, so the text is
    ''' exactly what is written here.
    ''' </summary>
    Function RemoveInterlaceEffect() As String
        If lang = "English" Then Return "#Remove interlace effect"
        If lang = "Spanish" Then Return "#Eliminar efecto de entrelazado"
        If lang = "Russian" Then Return "#Удаляем гребёнку"
        If lang = "French" Then Return "#Enlever l'effet d'interlacement"
        If lang = "Portuguese" Then Return "#Remove interlace effect"
        If lang = "German" Then Return "#Entferne interlace effect"
        Return ""
    End Function

    ''' <summary>
    ''' Both the German and the Portuguese branch return the English comment.
    ''' </summary>
    Function EnhanceDVDcolors() As String
        If lang = "English" Then Return "#Enhance colors for DVD sources"
        If lang = "Spanish" Then Return "#Realzar colores del DVD fuente"
        If lang = "Russian" Then Return "#Улучшаем цветопередачу для DVD источников"
        If lang = "French" Then Return "#Améliorer les couleurs pour les DVD"
        If lang = "Portuguese" Then Return "#Enhance colors for DVD sources"
        If lang = "German" Then Return "#Enhance colors for DVD sources"
        Return ""
    End Function

    ''' <summary>
    ''' This is the longest comment line in this group. It still stays a single line, and it also
    ''' returns the English wording for German and Portuguese.
    ''' </summary>
    Function RemovePALSECAMTapeArtefacts() As String
        If lang = "English" Then Return "#Remove artefacts from tape and TV sources in PAL/SECAM systems"
        If lang = "Spanish" Then Return "#Eliminar artefactos de cinta y fuentes de TV en sistemas PAL/SECAM"
        If lang = "Russian" Then Return "#Удаляем помехи с ТВ и кассетных источников в системах PAL/SECAM"
        If lang = "French" Then Return "#Corriger les défauts visuels des cassetes vidéo et des TV dans les systemes PAL/SECAM"
        If lang = "Portuguese" Then Return "#Remove artefacts from tape and TV sources in PAL/SECAM systems"
        If lang = "German" Then Return "#Remove artefacts from tape and TV sources in PAL/SECAM systems"
        Return ""
    End Function

    ''' <summary>
    ''' A plain remark line, with the same fallback to an empty string for an unlisted lang.
    ''' </summary>
    Function RemoveNoise() As String
        If lang = "English" Then Return "#Remove noise"
        If lang = "Spanish" Then Return "#Eliminar ruido"
        If lang = "Russian" Then Return "#Удаляем шумы"
        If lang = "French" Then Return "#Corriger le bruit"
        If lang = "Portuguese" Then Return "#Remove noise"
        If lang = "German" Then Return "#Entferne noise"
        Return ""
    End Function

    ''' <summary>
    ''' German and Portuguese again return the English text, so only four languages have distinct
    ''' wording here.
    ''' </summary>
    Function SampleOfCorrectColorConversion() As String
        If lang = "English" Then Return "#Sample of correct color conversion"
        If lang = "Spanish" Then Return "#Muestra de la conversión de colores"
        If lang = "Russian" Then Return "#Пример правильной конверсии цвета"
        If lang = "French" Then Return "#Aperçu de la conversion des couleurs"
        If lang = "Portuguese" Then Return "#Sample of correct color conversion"
        If lang = "German" Then Return "#Sample of correct color conversion"
        Return ""
    End Function

    ''' <summary>
    ''' The same structure as the other enhancement comments, returning one line per language.
    ''' </summary>
    Function EnhanceSharpness() As String
        If lang = "English" Then Return "#Enhance sharpness"
        If lang = "Spanish" Then Return "#Realzar nitidez"
        If lang = "Russian" Then Return "#Повышаем резкость"
        If lang = "French" Then Return "#Améliorer la netteté"
        If lang = "Portuguese" Then Return "#Enhance sharpness"
        If lang = "German" Then Return "#Enhance sharpness"
        Return ""
    End Function

    ''' <summary>
    ''' A comment line with no resolution values in it. Any numbers come from code outside this
    ''' function.
    ''' </summary>
    Function ChangeMovieResolution() As String
        If lang = "English" Then Return "#Change movie resolution"
        If lang = "Spanish" Then Return "#Cambiar resolución de la película"
        If lang = "Russian" Then Return "#Меняем разрешение фильма"
        If lang = "French" Then Return "#Changer la résolution du film"
        If lang = "Portuguese" Then Return "#Change movie resolution"
        If lang = "German" Then Return "#Filmauflösung wechseln"
        Return ""
    End Function

    ''' <summary>
    ''' The English wording is returned for three of the six languages: English, Portuguese and
    ''' German.
    ''' </summary>
    Function EnhanceBrConSat() As String
        If lang = "English" Then Return "#Enhance brightness, contrass, saturation"
        If lang = "Spanish" Then Return "#Realzar brillo, contraste y saturación"
        If lang = "Russian" Then Return "#Вытягиваем яркость контрастность насыщенность"
        If lang = "French" Then Return "#Améliorer la luminosité, le contraste et la saturation"
        If lang = "Portuguese" Then Return "#Enhance brightness, contrass, saturation"
        If lang = "German" Then Return "#Enhance brightness, contrass, saturation"
        Return ""
    End Function

    ''' <summary>
    ''' Each of the six branches returns its own literal; none is built from another function's
    ''' result.
    ''' </summary>
    Function AddSubtitles() As String
        If lang = "English" Then Return "#Add subtitles"
        If lang = "Spanish" Then Return "#Agregar subtítulos"
        If lang = "Russian" Then Return "#Накладываем субтитры"
        If lang = "French" Then Return "#Ajouter des sous-titres"
        If lang = "Portuguese" Then Return "#Add subtitles"
        If lang = "German" Then Return "#Untertitel hinzufügen"
        Return ""
    End Function

    ''' <summary>
    ''' Only the comment text is returned. The function does not inspect audio or check channel
    ''' counts in any way.
    ''' </summary>
    Function MonoSoundCheck() As String
        If lang = "English" Then Return "#Mono sound check"
        If lang = "Spanish" Then Return "#Verificar audio mono"
        If lang = "Russian" Then Return "#Проверка на моно звук"
        If lang = "French" Then Return "#Verification du son mono"
        If lang = "Portuguese" Then Return "#Mono sound check"
        If lang = "German" Then Return "#Mono sound check"
        Return ""
    End Function

    ''' <summary>
    ''' The returned comment is fixed per language and carries no stream names.
    ''' </summary>
    Function MuxVideoAndAudio() As String
        If lang = "English" Then Return "#Mux video and audio"
        If lang = "Spanish" Then Return "#Unir video y audio"
        If lang = "Russian" Then Return "#Объединяем видео и аудио"
        If lang = "French" Then Return "#Joindre l'audio et la video"
        If lang = "Portuguese" Then Return "#Mux video and audio"
        If lang = "German" Then Return "#Mux video und audio"
        Return ""
    End Function

    ''' <summary>
    ''' German and Portuguese both return the English comment.
    ''' </summary>
    Function TrimMovieLength() As String
        If lang = "English" Then Return "#Trim movie length"
        If lang = "Spanish" Then Return "#Reducir la duración del video"
        If lang = "Russian" Then Return "#Обрезаем длительность"
        If lang = "French" Then Return "#Réduire la durée de la video"
        If lang = "Portuguese" Then Return "#Trim movie length"
        If lang = "German" Then Return "#Trim movie length"
        Return ""
    End Function

    ''' <summary>
    ''' The last of the script comment functions. Like the rest, it keeps "#" in front of the text
    ''' for all six known languages and returns an empty string otherwise.
    ''' </summary>
    Function SetVolumeGain() As String
        If lang = "English" Then Return "#Set volume gain"
        If lang = "Spanish" Then Return "#Fijar ganancia de volumen"
        If lang = "Russian" Then Return "#Прописываем уровень громкости"
        If lang = "French" Then Return "#Place le gain de volume"
        If lang = "Portuguese" Then Return "#Set volume gain"
        If lang = "German" Then Return "#Set volume gain"
        Return ""
    End Function
#End Region
#End Region
End Class
