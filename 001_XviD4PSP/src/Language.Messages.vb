' Supplies user-facing message and label text in the current interface language, one parameterless
' function per message. Every function follows the same pattern: start from an empty string,
' compare the shared lang value against six fixed language names in a row of separate If
' statements, and return the text of the name that matched. Because the six names differ, at most
' one assignment takes effect, and a lang value outside the six leaves the result empty. No call
' order is needed, since each function reads lang afresh and keeps no state of its own. Portuguese
' and German entries often repeat the English wording word for word.
Partial Public Class Language

    Public Function AudioBitsCorrection() As String
        ' Starting from the empty string is what gives callers "" when lang equals none of the six
        ' names, for example an unsupported or differently spelled language name.
        Dim val As String = ""
        ' The checks are plain If lines rather than ElseIf, so all six comparisons run on every
        ' call; their order does not matter because lang can equal only one of the names.
        If lang = "English" Then val = "#Correct audio bits"
        If lang = "Spanish" Then val = "#Corregir bits de audio"
        ' The leading # is kept in every translation, so any caller that shows or matches this
        ' text sees the same prefix whatever the language.
        If lang = "Russian" Then val = "#Правим биты звука"
        If lang = "French" Then val = "#Correction du bits audio"
        If lang = "Portuguese" Then val = "#Correct audio bits"
        If lang = "German" Then val = "#Correct audio bits"
        Return val
    End Function

    Public Function CalcVolLevel() As String
        ' Same six-way lookup as the other functions; the text names a volume-level calculation
        ' step and carries no punctuation, so it can be placed inside a longer line.
        Dim val As String = ""
        If lang = "English" Then val = "calculate volume level"
        If lang = "Spanish" Then val = "calcular nivel de volumen"
        If lang = "Russian" Then val = "вычисляем уровень громкости"
        If lang = "French" Then val = "Calcul le niveau de volume"
        If lang = "Portuguese" Then val = "calculate volume level"
        If lang = "German" Then val = "calculate volume level"
        Return val
    End Function

    Public Function ProcessTakeTime() As String
        ' Each entry ends with a colon, the Russian one with a colon and a trailing space, so the
        ' text reads as a label ahead of whatever is written after it.
        Dim val As String = ""
        If lang = "English" Then val = "Process take:"
        If lang = "Spanish" Then val = "Estimación del proceso:"
        If lang = "Russian" Then val = "Процесс занял: "
        If lang = "French" Then val = "Estimation du processus:"
        If lang = "Portuguese" Then val = "Process take:"
        If lang = "German" Then val = "Prozessdauer:"
        Return val
    End Function

    Public Function OverallEncodingTime() As String
        ' Like ProcessTakeTime, every variant ends in a colon and works as a label for a following
        ' duration value.
        Dim val As String = ""
        If lang = "English" Then val = "Overall encoding time:"
        If lang = "Spanish" Then val = "Tiempo de codificación total:"
        If lang = "Russian" Then val = "Общее время кодирования:"
        If lang = "French" Then val = "Temps d’encodage global:"
        If lang = "Portuguese" Then val = "Overall encoding time:"
        If lang = "German" Then val = "Gesamte Encodingdauer:"
        Return val
    End Function

    Public Function SelectNameAndPath() As String
        ' A colon-terminated prompt; the Portuguese entry reuses the English text.
        Dim val As String = ""
        If lang = "English" Then val = "Select name and path:"
        If lang = "Spanish" Then val = "Seleccione nombre y ruta:"
        If lang = "Russian" Then val = "Укажите название и путь:"
        If lang = "French" Then val = "Sélectionner nom et destination:"
        If lang = "Portuguese" Then val = "Select name and path:"
        If lang = "German" Then val = "Wähle Dateiname und Speicherort:"
        Return val
    End Function

    Public Function LogFiles() As String
        ' A short label for log files; Portuguese and German both fall back to the English words.
        Dim val As String = ""
        If lang = "English" Then val = "Log files"
        If lang = "Spanish" Then val = "Archivos de log"
        If lang = "Russian" Then val = "Лог файлы"
        If lang = "French" Then val = "Fichier Log"
        If lang = "Portuguese" Then val = "Log files"
        If lang = "German" Then val = "Log files"
        Return val
    End Function

    Public Function TextFiles() As String
        ' A short label for text files, with the same English fallback for Portuguese and German
        ' as LogFiles.
        Dim val As String = ""
        If lang = "English" Then val = "Text files"
        If lang = "Spanish" Then val = "Archivos de texto"
        If lang = "Russian" Then val = "Текстовые файлы"
        If lang = "French" Then val = "Fichier Text"
        If lang = "Portuguese" Then val = "Text files"
        If lang = "German" Then val = "Text files"
        Return val
    End Function

    Public Function AddJobInfo() As String
        ' Label text for an option about writing job details into a log; the German and Portuguese
        ' entries are the English text.
        Dim val As String = ""
        If lang = "English" Then val = "Add job info to log"
        If lang = "Spanish" Then val = "Agregar la información del trabajo al log"
        If lang = "Russian" Then val = "Добавлять в лог информацию о задании"
        If lang = "French" Then val = "Ajoutez l'information de la tache au log"
        If lang = "Portuguese" Then val = "Add job info to log"
        If lang = "German" Then val = "Add job info to log"
        Return val
    End Function

    Public Function AddFullAVS() As String
        ' Label for an option about putting the complete AVS script into the log, as opposed to
        ' the summary named by AddAVSInfo.
        Dim val As String = ""
        If lang = "English" Then val = "Add full AVS to log"
        If lang = "Spanish" Then val = "Agregar AVS completo al log"
        If lang = "Russian" Then val = "Добавлять в лог полный текст AVS скрипта"
        If lang = "French" Then val = "Ajoutez tout le script AVS au log"
        If lang = "Portuguese" Then val = "Add full AVS to log"
        If lang = "German" Then val = "Add full AVS to log"
        Return val
    End Function

    Public Function XviDNotFound() As String
        ' The Windows folder is read first, outside the language checks, so it is expanded on
        ' every call even when lang matches nothing and the function returns "". If WinDir expands
        ' to C:\Windows, the English result begins "C:\Windows\System32\xvidcore.dll not found!".
        ' If the variable is undefined, ExpandEnvironmentVariables leaves "%WinDir%" unchanged and
        ' that literal ends up at the start of the message.
        Dim win As String = Environment.ExpandEnvironmentVariables("%WinDir%")
        Dim val As String = ""
        ' Each variant joins win directly to "\System32\...", so the expanded folder must not end
        ' in a backslash for the path to read with single separators.
        If lang = "English" Then val = win & "\System32\xvidcore.dll not found! Program will work incorrect without XviD installation!"
        If lang = "Spanish" Then val = win & "\System32\xvidcore.dll no encontrado! ¡El programa puede funcionar incorrectamente sin una instalación de XviD!"
        If lang = "Russian" Then val = win & "\System32\xvidcore.dll не найден! Программа будет некорректно работать без инсталяции XviD!"
        If lang = "French" Then val = win & "\System32\xvidcore.dll introuvable! Le programme peut mal fonctionner sans XviD d'installé!"
        If lang = "Portuguese" Then val = win & "\System32\xvidcore.dll não encontrado! Programa pode funcionar incorretamente sem a instalação do XviD!"
        If lang = "German" Then val = win & "\System32\xvidcore.dll konnte nicht gefunden werden! Programm kann inkorrekt funktionieren wenn XviD nicht installiert ist!"
        Return val
    End Function

    Public Function Donate() As String
        ' Plain one-word label; Portuguese and German use the English word.
        Dim val As String = ""
        If lang = "English" Then val = "Donate"
        If lang = "Spanish" Then val = "Donación"
        If lang = "Russian" Then val = "Пожертвовать"
        If lang = "French" Then val = "Donner"
        If lang = "Portuguese" Then val = "Donate"
        If lang = "German" Then val = "Donate"
        Return val
    End Function

    Public Function CheckUpdates() As String
        ' Label text for an update check; only Portuguese falls back to English here.
        Dim val As String = ""
        If lang = "English" Then val = "Check updates"
        If lang = "Spanish" Then val = "Comprobar actualizaciones"
        If lang = "Russian" Then val = "Проверить обновления"
        If lang = "French" Then val = "Rechercher mise a jour"
        If lang = "Portuguese" Then val = "Check updates"
        If lang = "German" Then val = "Suche nach Updates"
        Return val
    End Function

    Public Function SameName() As String
        ' Most variants keep the literal tokens InputPath and OutputPath; only Spanish and Russian
        ' describe the clash in words.
        Dim val As String = ""
        If lang = "English" Then val = "InputPath = OutputPath! Change OutputName or OutputPath."
        If lang = "Spanish" Then val = "Ruta de entrada = Ruta de salida! Cambie la ruta de uno de ellos."
        If lang = "Russian" Then val = "Путь исходного и финального файла совпадает! Измените имя или путь финального файла."
        If lang = "French" Then val = "InputPath = OutputPath! Changer Nom de sortie ou Chemin de destination."
        If lang = "Portuguese" Then val = "InputPath = OutputPath! Change OutputName or OutputPath."
        If lang = "German" Then val = "InputPath = OutputPath! Change OutputName or OutputPath."
        Return val
    End Function

    Public Function CheckScript() As String
        ' First of three script-check messages, alongside CheckScriptComplete and
        ' ScriptErrorsFound; this one names the check step itself.
        Dim val As String = ""
        If lang = "English" Then val = "Check errors in script"
        If lang = "Spanish" Then val = "Comprobando errores en el script"
        If lang = "Russian" Then val = "Проверяем скрипт на ошибки"
        If lang = "French" Then val = "Vérifie les erreurs du script"
        If lang = "Portuguese" Then val = "Check errors in script"
        If lang = "German" Then val = "Überprüfe Script auf Fehler"
        Return val
    End Function

    Public Function CheckScriptComplete() As String
        ' The text reports a check with no errors found, the counterpart of ScriptErrorsFound.
        Dim val As String = ""
        If lang = "English" Then val = "Script checked. No errors found."
        If lang = "Spanish" Then val = "Script comprobado. No se encontraron errores."
        If lang = "Russian" Then val = "Скрипт успешно проверен. Проблем не обнаружено."
        If lang = "French" Then val = "Script vérifié. Aucune erreur trouvée."
        If lang = "Portuguese" Then val = "Script checked. No errors found."
        If lang = "German" Then val = "Script überprüft. Keine Fehler gefunden."
        Return val
    End Function

    Public Function ScriptErrorsFound() As String
        ' The text reports errors found in the AVS script; it does not contain the errors
        ' themselves, so any detail has to be added by whoever shows it.
        Dim val As String = ""
        If lang = "English" Then val = "Found errors in AVS script."
        If lang = "Spanish" Then val = "Errores encontrados en el script AVS."
        If lang = "Russian" Then val = "В AVS скрипте были обнаружены ошибки."
        If lang = "French" Then val = "Erreurs trouvées dans le script AVS."
        If lang = "Portuguese" Then val = "Found errors in AVS script."
        If lang = "German" Then val = "Fehler im AVS Script entdeckt."
        Return val
    End Function

    Public Function CodecNotFound() As String
        ' Every variant begins with a space and has no subject, so it reads correctly only when
        ' appended straight after a name: "XviD" & CodecNotFound() gives "XviD not installed!
        ' Install codec or select Engine: Mencoder."
        Dim val As String = ""
        If lang = "English" Then val = " not installed! Install codec or select Engine: Mencoder."
        If lang = "Spanish" Then val = " no instalado! Instale el codec o seleccione el Motor: Mencoder."
        ' The engine name Mencoder stays untranslated in all six variants.
        If lang = "Russian" Then val = " не установлен! Установите кодек или выберите Engine: Mencoder."
        If lang = "French" Then val = " non installé ! Installez le codec ou choisissez le moteur: Mencoder."
        If lang = "Portuguese" Then val = " not installed! Install codec or select Engine: Mencoder."
        If lang = "German" Then val = " not installed! Install codec or select Engine: Mencoder."
        Return val
    End Function

    Public Function HeluxNotFound() As String
        ' Built the same way as XviDNotFound: WinDir is expanded before any language check and
        ' prefixed to "\System32\yv12vfw.dll", so the message shows the full path where the file
        ' was expected.
        Dim win As String = Environment.ExpandEnvironmentVariables("%WinDir%")
        Dim val As String = ""
        If lang = "English" Then val = win & "\System32\yv12vfw.dll not found! Program will work incorrect without Helux YUV installation!"
        If lang = "Spanish" Then val = win & "\System32\yv12vfw.dll no encontrado! ¡El programa puede funcionar incorrectamente sin una instalación de Helux YUV!"
        If lang = "Russian" Then val = win & "\System32\yv12vfw.dll не найден! Программа будет некорректно работать без инсталяции Helux YUV!"
        If lang = "French" Then val = win & "\System32\yv12vfw.dll introuvable! Le programme peut mal fonctionner sans Helux YUV d'installé!"
        If lang = "Portuguese" Then val = win & "\System32\yv12vfw.dll não encontrado! Programa pode funcionar incorretamente sem a instalação do Helux YUV!"
        If lang = "German" Then val = win & "\System32\yv12vfw.dll konnte nicht gefunden werden! Programm kann inkorrekt funktionieren wenn Helux YUV nicht installiert ist!"
        Return val
    End Function

    Public Function DisableAVSCheck() As String
        ' Label text for turning off the AVS check; every language has its own wording here.
        Dim val As String = ""
        If lang = "English" Then val = "Disable AVS check"
        If lang = "Spanish" Then val = "Desactivar comprobación de AVS"
        If lang = "Russian" Then val = "Запретить проверку AVS"
        If lang = "French" Then val = "Désactiver analyse AVS"
        If lang = "Portuguese" Then val = "Disable AVS check"
        If lang = "German" Then val = "AVS-Überprüfung ausschalten"
        Return val
    End Function

    Public Function GenRandomMAQ() As String
        ' MAQXXXXX is copied verbatim into every variant, so the placeholder looks the same
        ' whatever the interface language.
        Dim val As String = ""
        If lang = "English" Then val = "Generate random MAQXXXXX"
        If lang = "Spanish" Then val = "Generar MAQXXXXX aleatorío"
        If lang = "Russian" Then val = "Генерировать произвольный MAQXXXXX"
        If lang = "French" Then val = "Générer MAQXXXXX aléatoire"
        If lang = "Portuguese" Then val = "Generate random MAQXXXXX"
        If lang = "German" Then val = "Generiere zufälligen MAQXXXXX"
        Return val
    End Function

    Public Function AllFiles() As String
        ' Label for all files; Portuguese alone reuses the English words.
        Dim val As String = ""
        If lang = "English" Then val = "All files"
        If lang = "Spanish" Then val = "Todos los archivos"
        If lang = "Russian" Then val = "Все файлы"
        If lang = "French" Then val = "Tous les Fichiers"
        If lang = "Portuguese" Then val = "All files"
        If lang = "German" Then val = "Alle Dateien"
        Return val
    End Function

    Public Function AddInputFileInfo() As String
        ' Label for an option that adds details of the input file to the log, worded by each
        ' language separately except Portuguese.
        Dim val As String = ""
        If lang = "English" Then val = "Add input file info to log"
        If lang = "Spanish" Then val = "Agregar archivo de entrada al log"
        If lang = "Russian" Then val = "Добавлять в лог информацию о импортируемом файле"
        If lang = "French" Then val = "AAjoutez l'information du fichier d'entrée dans le log"
        If lang = "Portuguese" Then val = "Add input file info to log"
        If lang = "German" Then val = "Inputdatei zum Log hinzufügen"
        Return val
    End Function

    Public Function THMFileCreating() As String
        ' Progress text for the step that creates a THM file; paired with THMFileReady for the
        ' step that follows it.
        Dim val As String = ""
        If lang = "English" Then val = "THM file creating"
        If lang = "Spanish" Then val = "Creando archivo THM"
        If lang = "Russian" Then val = "Создаём THM файл"
        If lang = "French" Then val = "Création du fichier THM"
        If lang = "Portuguese" Then val = "THM file creating"
        If lang = "German" Then val = "THM-Datei wird erstellt"
        Return val
    End Function

    Public Function THMFileReady() As String
        ' Completion text for the THM step, ending in an exclamation mark in all six variants.
        Dim val As String = ""
        If lang = "English" Then val = "THM file created!"
        If lang = "Spanish" Then val = "Archivo THM creado!"
        If lang = "Russian" Then val = "THM создан!"
        If lang = "French" Then val = "Fichier THM crée!"
        If lang = "Portuguese" Then val = "THM file created!"
        If lang = "German" Then val = "THM-Datei erstellt!"
        Return val
    End Function

    Public Function InputFileInfo() As String
        ' Heading-style text with no trailing colon; German and Portuguese reuse the English
        ' words.
        Dim val As String = ""
        If lang = "English" Then val = "Input file info"
        If lang = "Spanish" Then val = "Info. del archivo de entrada"
        If lang = "Russian" Then val = "Информация о импортируемом файле"
        If lang = "French" Then val = "Informations du fichier d'entrée"
        If lang = "Portuguese" Then val = "Input file info"
        If lang = "German" Then val = "Input file info"
        Return val
    End Function

    Public Function AddAVSInfo() As String
        ' Label for adding AVS information to the log, separate from AddFullAVS, which names the
        ' full script text.
        Dim val As String = ""
        If lang = "English" Then val = "Add AVS info to log"
        If lang = "Spanish" Then val = "Agregar info. de AVS al log"
        If lang = "Russian" Then val = "Добавлять в лог информацию о AVS скрипте"
        If lang = "French" Then val = "Ajouter les informations AVS dans le log"
        If lang = "Portuguese" Then val = "Add AVS info to log"
        If lang = "German" Then val = "AVS Info zum Log hinzufügen"
        Return val
    End Function

    Public Function OutputAVSFileInfo() As String
        ' Heading text for details about the output AVS file, matching InputFileInfo for the input
        ' side.
        Dim val As String = ""
        If lang = "English" Then val = "Output AVS file info"
        If lang = "Spanish" Then val = "Info. del AVS de salida"
        If lang = "Russian" Then val = "Информация о финальном AVS"
        If lang = "French" Then val = "Information du fichier AVS de sortie"
        If lang = "Portuguese" Then val = "Output AVS file info"
        If lang = "German" Then val = "Ausgabe AVS Datei Info"
        Return val
    End Function

    Public Function CantFindAudioFile() As String
        Dim val As String = ""
        ' The English and Portuguese entries use a backtick in "Can`t" rather than an apostrophe,
        ' so text searches for "Can't" will not find them.
        If lang = "English" Then val = "Can`t find audio file"
        If lang = "Spanish" Then val = "No se puede encontrar el archivo de audio"
        If lang = "Russian" Then val = "Не могу найти audio файл"
        If lang = "French" Then val = "Ne peut pas trouver les fichiers audio"
        If lang = "Portuguese" Then val = "Can`t find audio file"
        If lang = "German" Then val = "Konnte Audiodatei nicht finden"
        Return val
    End Function

    Public Function StopJobBeforeThisAction() As String
        ' Warning text shown when jobs still running block an action; Portuguese and German keep
        ' the English sentence.
        Dim val As String = ""
        If lang = "English" Then val = "Stop or finish jobs before this action!"
        If lang = "Spanish" Then val = "Detener o espere a finalizar los trabajos antes de hacer esta acción!"
        If lang = "Russian" Then val = "Необходимо завершить или остановить задания перед тем как делать это действие!"
        If lang = "French" Then val = "Arrêtez ou finissez les taches avant cette action!"
        If lang = "Portuguese" Then val = "Stop or finish jobs before this action!"
        If lang = "German" Then val = "Stop or finish jobs before this action!"
        Return val
    End Function

End Class
