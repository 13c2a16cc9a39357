Imports System.IO
''' <summary>
''' Works out DVD title numbers, VOB part lists and display names, and finds where the .d2v index
''' for a title lives: beside the source, or under the TempPath folder from Settings when the source
''' folder is read-only.
''' </summary>
Public Class DVD
    Private Settings As New Settings
    Private Calc As New Calculate
    Function CountTitles(ByVal DVDPath As String)
        ' The pattern matches one file per title set, the part whose name ends in "1.VOB" (for
        ' example VTS_01_1.VOB and VTS_02_1.VOB), so the count returned equals files.Length.
        Dim files() As String = Directory.GetFiles(DVDPath, "VTS_*1.VOB")
        Dim item As String
        Dim Titles As Integer
        For Each item In files
            Titles += 1
        Next
        Return Titles
    End Function
    Function GetVOBlist(ByVal DVDPath As String, ByVal Title As Integer)
        Dim VOBfile As New ArrayList
        Dim i As Integer
        ' Tries parts 1 to 9 for the title, for example Title 3 gives VTS_03_1.VOB up to
        ' VTS_03_9.VOB, and adds only those that exist, in order. Gaps are skipped rather than
        ' ending the list, and part 0 is never checked.
        For i = 1 To 9
            If File.Exists(DVDPath & "\VTS_" & Format(Title, "00") & "_" & CStr(i) & ".VOB") Then
                VOBfile.Add(DVDPath & "\VTS_" & Format(Title, "00") & "_" & CStr(i) & ".VOB")
            End If
        Next
        Return VOBfile
    End Function
    Function GetTitleNum(ByVal TitlePath As String)
        Dim Calc As New Calculate
        Dim title As String
        title = Calc.GetName(TitlePath)
        ' Takes characters 5 and 6 of the name, so "VTS_03_1" becomes "VTS_03" and then "03". The
        ' result is returned as a string with its leading zero kept.
        title = Left(title, 6)
        title = Right(title, 2)
        Return title
    End Function
    Function ConvertAtoS_d2v(ByVal InputArray As ArrayList, ByVal DVDpath As String)
        Dim tmp1, tmp2 As String
        tmp1 = ""
        Dim i As Integer
        ' Builds one comma-separated string, rebuilding each entry under DVDpath from the name
        ' Calc.GetFullName returns. Two parts give
        ' "<DVDpath>\VTS_01_1.VOB,<DVDpath>\VTS_01_2.VOB", and an empty list gives "".
        For Each tmp2 In InputArray
            i += 1
            If i = 1 Then
                tmp1 = DVDpath & "\" & Calc.GetFullName(tmp2)
            Else
                tmp1 = tmp1 & "," & DVDpath & "\" & Calc.GetFullName(tmp2)
            End If
        Next
        Return tmp1
    End Function
    Function GetDVDName(ByVal FilePath As String)
        Dim ext, name, dir, Drive As String
        ext = Calc.GetExtension(FilePath)
        If ext = "VOB" And Calc.ValidateVOBName(FilePath) = True Then
            name = Directory.GetParent(FilePath).Name
            dir = Calc.GetPath(FilePath)
            ' On a disc the VOBs sit in VIDEO_TS, so the folder above it names the DVD.
            If name = "VIDEO_TS" Then
                name = Directory.GetParent(dir).Name
            End If
            Drive = Left(FilePath, 3)
            ' A VIDEO_TS at a drive root makes the name equal to the root, such as "D:\". The
            ' label of a ready CD-ROM drive holding VTS_01_1.VOB is then used, and if several
            ' match, the last one wins.
            If name = Drive Then
                For Each d As DriveInfo In My.Computer.FileSystem.Drives
                    If d.DriveType = DriveType.CDRom And d.IsReady = True And File.Exists(d.Name & "VIDEO_TS\VTS_01_1.VOB") Then
                        name = d.VolumeLabel
                    End If
                Next
            End If
            If name = "" Then
                name = "DVD"
            End If
            Return name
        End If
        ' Files that are not valid VOB names keep their own name from Calc.GetName.
        Return Calc.GetName(FilePath)
    End Function
    Function IndexExists(ByVal FilePath As String, ByVal DVDName As String) As Boolean
        Dim ext As String = Calc.GetExtension(FilePath)
        Dim Title As String = ""
        Dim index1, index2 As String
        If ext = "VOB" And Calc.ValidateVOBName(FilePath) = True Then
            Title = GetTitleNum(FilePath)
            If Title <> "" Then
                Title = "_T" & Title
            End If
        End If
        ' The index file is "<DVDName>.index\<DVDName>_T<NN>.d2v" in the source folder or in
        ' TempPath. A VOB from title 03 gives "Movie.index\Movie_T03.d2v", and non-VOB files get
        ' no "_T" suffix.
        index1 = Calc.GetPath(FilePath) & "\" & DVDName & ".index\" & DVDName & Title & ".d2v"
        index2 = Settings.GetString("TempPath") & "\" & DVDName & ".index\" & DVDName & Title & ".d2v"
        If File.Exists(index1) Or File.Exists(index2) Then
            Return True
        End If
        Return False
    End Function
    Function GetIndex(ByVal FilePath As String, ByVal DVDName As String) As String
        Dim ext As String = Calc.GetExtension(FilePath)
        Dim Title As String = ""
        Dim index1, index2 As String
        If ext = "VOB" And Calc.ValidateVOBName(FilePath) = True Then
            Title = GetTitleNum(FilePath)
            If Title <> "" Then
                Title = "_T" & Title
            End If
        End If
        index1 = Calc.GetPath(FilePath) & "\" & DVDName & ".index\" & DVDName & Title & ".d2v"
        index2 = Settings.GetString("TempPath") & "\" & DVDName & ".index\" & DVDName & Title & ".d2v"
        ' The copy beside the source takes priority over the one in TempPath. "" means neither
        ' exists.
        If File.Exists(index1) Then
            Return index1
        End If
        If File.Exists(index2) Then
            Return index2
        End If
        Return ""
    End Function
    Function GetBestIndex(ByVal FilePath As String, ByVal DVDName As String) As String
        Dim ext As String = Calc.GetExtension(FilePath)
        Dim Title As String = ""
        Dim index1, index2 As String
        If ext = "VOB" And Calc.ValidateVOBName(FilePath) = True Then
            Title = GetTitleNum(FilePath)
            If Title <> "" Then
                Title = "_T" & Title
            End If
        End If
        ' Returns a base path without the .d2v extension for new indexing output, and creates its
        ' .index folder first. The source folder is used unless it is read-only (for example a
        ' disc), in which case TempPath is used.
        index1 = Calc.GetPath(FilePath) & "\" & DVDName & ".index\" & DVDName & Title
        If Not Calc.IsReadOnlyDir(Calc.GetPath(FilePath)) Then
            If Not Directory.Exists(Calc.GetPath(index1)) Then
                Directory.CreateDirectory(Calc.GetPath(index1))
            End If
            Return index1
        End If
        index2 = Settings.GetString("TempPath") & "\" & DVDName & ".index\" & DVDName & Title
        If Not Directory.Exists(Calc.GetPath(index2)) Then
            Directory.CreateDirectory(Calc.GetPath(index2))
        End If
        Return index2
    End Function
    Function GetMainVOB(ByVal VOBlist As ArrayList)
        Dim tmp1, tmp2 As String
        tmp1 = ""
        ' Returns the first entry only, or "" for an empty list.
        For Each tmp2 In VOBlist
            tmp1 = tmp2
            Exit For
        Next
        Return tmp1
    End Function
    Function ConvertAudioName(ByVal InputName As String)
        Dim tmp1(), tmp2, tmp3, tmp4 As String
        ' Requires at least three space-separated words, or the indexing throws. "T01 ac3 English"
        ' becomes "T01 AC3 eng": the last three letters of word two in upper case, then the first
        ' three of word three in lower case.
        tmp1 = InputName.Split(" ")
        tmp2 = tmp1(0)
        tmp4 = Right(tmp1(1).ToUpper, 3)
        tmp3 = Left(tmp1(2).ToLower, 3)
        Return tmp2 & " " & tmp4 & " " & tmp3
    End Function
    Function GetTrackNum(ByVal InputName As String)
        Dim tmp As String = InputName
        ' Returns the second character, so "A1 AC3" gives "1".
        tmp = Left(tmp.ToLower, 2)
        tmp = Right(tmp.ToLower, 1)
        Return tmp
    End Function
    'Очищение индексов
    Sub ClearIndex(ByVal index As String)
        Try
            ' Deletes the whole .index folder with all its contents. Failures are shown in a
            ' message box and not raised again.
            Dim path As String = Calc.GetPath(index)
            If Directory.Exists(path) Then Directory.Delete(path, True)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    'Получение необходимого аудиопотока из индексов
    Function GetIndexAudio(ByVal index As String, ByVal AudioTrack As Integer) As Object
        Dim tmp As String = ""
        Dim files() As String = Directory.GetFiles(Calc.GetPath(index), "*")
        For Each file As String In files
            ' Given an index base such as "Movie_T03", matches files containing "Movie_T03 T02"
            ' for track 2, skipping the .d2v itself. If several match, the last one in the listing
            ' wins, and "" means none was found.
            If file.Contains(Path.GetFileName(index) & " T" & Format(AudioTrack, "00")) And Path.GetExtension(file) <> ".d2v" Then
                tmp = file 'и так сойдёт
            End If
        Next
        Return tmp
    End Function
    'Поиск в индексах записанных треков. DVDx II иногда справедливо лажает...
    Function GetRealTrack(ByVal index As String)
        Dim tmp As String = ""
        ' Checks track numbers 1 to 9 in turn and stops at the first number with any matching
        ' file. It returns the last file found for that number, or "" if none match.
        For i As Integer = 1 To 9
            Dim files() As String = Directory.GetFiles(Calc.GetPath(index), Calc.GetName(index) & " T" & Format(i, "00") & "*")
            For Each file As String In files
                tmp = file
            Next
            If tmp <> "" Then
                Exit For
            End If
        Next
        Return tmp
    End Function
End Class
