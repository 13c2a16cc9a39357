Imports System.Windows.Forms

''' <summary>
''' The main window's own parts through its menus and handlers: settings and language kept for the
''' next start, the log, the Help documents, the PSP copy and move, files dropped on the grid. Needs
''' an X display. The window's members are Friend or Private, so the tests reach them by name.
''' </summary>
Public Class MainFormTests
    ''' <summary>Runs the action while every other window the main one opens is closed; returns the
    ''' files the player got. (In InApp's child the command line holds the test's class and name,
    ''' which Load takes as files to add.)</summary>
    Private Shared Function DialogsClosed(ByVal action As Action) As List(Of String)
        Dim opened As New List(Of String)
        Using t As New Timer With {.Interval = 200, .Enabled = True}
            AddHandler t.Tick, Sub()
                                   For Each d As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If TypeOf d Is VideoPlayer Then opened.Add(CType(d, VideoPlayer).FilePath)
                                       If Not TypeOf d Is MainForm Then d.Close()
                                   Next
                               End Sub
            action()
        End Using
        Return opened
    End Function

    ''' <summary>A window through its Load, as at a start.</summary>
    Private Shared Function Started() As MainForm
        Dim f As New MainForm
        DialogsClosed(Sub() Invoke(f, "MainForm_Load", f, EventArgs.Empty))
        Return f
    End Function

    <Fact>
    Public Sub MenuChoicesAndLanguageAreKeptForTheNextStart()
        InApp.Run(GetType(MainFormTests), "MenuChoicesAndLanguage")
    End Sub

    Public Shared Sub MenuChoicesAndLanguage()
        ' Every stand-in program is there, so the start shows no warning.
        Assert.False(New Check().CheckAll())
        Settings.ResetAllSettings()
        Dim f As MainForm = Started()
        M(f, "mnEnablePopup").PerformClick()
        M(f, "AutoDetectInterlaceToolStripMenuItem").PerformClick()
        M(f, "cbxLanguage").Text = "German"
        ' Picked with the mouse: the box in the tool strip has no focus under Mono.
        M(f, "cbxProcessPriority").SelectedItem = "Idle"
        f = Started()
        Assert.Equal("False|True|German|Idle", M(f, "mnEnablePopup").Checked & "|" & M(f, "AutoDetectInterlaceToolStripMenuItem").Checked & "|" & M(f, "cbxLanguage").Text & "|" & M(f, "cbxProcessPriority").Text)
        Assert.Equal("Datei|Öffnen|Protokoll", M(f, "mnFile").Text & "|" & M(f, "btnAddFile").Text & "|" & M(f, "TabPage1").Text)
        M(f, "mnResetAllSettings").PerformClick()
        Assert.Equal("True|English", Settings.GetString("EnablePopup") & "|" & Settings.GetString("Language"))
    End Sub

    <Fact>
    Public Sub LogIsSavedAndHelpDocumentsReachTheOpener()
        InApp.Run(GetType(MainFormTests), "LogAndHelp")
    End Sub

    Public Shared Sub LogAndHelp()
        Dim f As New MainForm
        M(f, "rtbxLog").Text = "line one"
        ' No job has run, so the log is saved under the default name.
        Dim saved As String = Path.Combine(Application.StartupPath, "logs", "Default.txt")
        If File.Exists(saved) Then File.Delete(saved)
        M(f, "mnSave").PerformClick()
        Assert.Equal("line one", File.ReadAllText(saved, Text.Encoding.Unicode).Trim())
        Dim data As String = NewFolder()
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", data)
        M(f, "mnChangesEN").PerformClick()
        Dim log As String = Path.Combine(data, "XviD4PSP", "opener.log")
        WaitFor(Function() File.Exists(log), 5)
        ' The document's path arrives whole (Windows-style, as the program writes it).
        Dim doc As String = File.ReadAllText(log).Trim().Split(New Char() {" "c}, 3)(2)
        Assert.True(File.Exists(doc), doc)
    End Sub

    <Fact>
    Public Sub CopyAndMoveToPspLandInItsFolders()
        ' The PSP stand-in: a copy of stubs/PSP, bind-mounted as a drive (needs root).
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(root, "stubs", "PSP"))
            root = Path.GetDirectoryName(root.TrimEnd("/"c))
        Loop
        ' Kept beside the tests, not in a tmpfs /tmp: Mono lists no tmpfs mount as a drive.
        Dim stick As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PSP_" & Guid.NewGuid().ToString("N"))
        FileIO.FileSystem.CopyDirectory(Path.Combine(root, "stubs", "PSP"), stick)
        Dim drive As String = NewFolder()
        Sh("mount", "--bind """ & stick & """ """ & drive & """")
        Try
            Dim out As String = NewFolder()
            For Each n As String In {"clip.mp4", "clip.srt", "MAQ12345.MP4", "film.pmp"}
                File.WriteAllText(Path.Combine(out, n), n)
            Next
            Dim f As New MainForm
            M(f, "brOutput").SelectFolder(out)
            Send(f, "CopyToPSP_Click", False, "clip.mp4", "MAQ12345.MP4")
            ' A move asked for while the copy runs is not taken.
            Send(f, "cmnMoveToPSP_Click", True, "film.pmp")
            Assert.True(File.Exists(Path.Combine(out, "film.pmp")))
            Send(f, "cmnMoveToPSP_Click", True, "film.pmp")
            For Each n As String In {"VIDEO/clip.mp4", "VIDEO/clip.srt", "MP_ROOT/100ANV01/MAQ12345.MP4", "PSP/VIDEO/film.pmp"}
                Assert.True(File.Exists(Path.Combine(stick, n)), n)
            Next
            Assert.Equal(New String() {"MAQ12345.MP4", "clip.mp4", "clip.srt"}, Directory.GetFiles(out).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray())
        Finally
            Sh("umount", """" & drive & """")
            Directory.Delete(stick, True)
            Directory.Delete(drive)
        End Try
    End Sub

    ''' <summary>Selects the files in the output browser and runs the menu handler, to its end when wait.</summary>
    Private Shared Sub Send(ByVal f As MainForm, ByVal handler As String, ByVal wait As Boolean, ByVal ParamArray names() As String)
        Dim lv As ListView = CType(M(f, "brOutput"), Control).Controls.OfType(Of ListView)().First()
        ' The list keeps a selection only once it has its window.
        Dim created As IntPtr = lv.Handle
        For Each item As ListViewItem In lv.Items
            item.Selected = names.Contains(item.Text)
        Next
        Invoke(f, handler, f, EventArgs.Empty)
        If wait Then WaitFor(Function() Not M(f, "wrkCopyMove").IsBusy, 120)
    End Sub

    <Fact>
    Public Sub ClearingTheTempFolderDeletesItsFilesAndKeepsItsFolders()
        Dim f As New MainForm
        ' The worker logs each file through the window's handle.
        Dim created As IntPtr = f.Handle
        Dim kept As String = Settings.GetString("TempPath")
        Dim temp As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(temp, "sub"))
        File.WriteAllText(Path.Combine(temp, "sub", "a.avs"), "")
        Settings.SetString("TempPath", temp)
        Try
            ' A second click while the first clearing runs is no error.
            M(f, "cmnClearTempFolder").PerformClick()
            M(f, "cmnClearTempFolder").PerformClick()
            Assert.True(WaitFor(Function() Not M(f, "wrkCleaner").IsBusy, 30))
        Finally
            Settings.SetString("TempPath", kept)
        End Try
        Assert.Equal({Path.Combine(temp, "sub")}, Directory.GetFileSystemEntries(temp, "*", SearchOption.AllDirectories))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub DroppedVideoFilesReachThePlayer()
        Dim dir As String = NewFolder()
        Dim clip As String = Path.Combine(dir, "clip.mp4")
        Sh("ffmpeg", "-v error -f lavfi -i testsrc=d=1:s=320x240:r=25 """ & clip & """")
        Dim f As New MainForm
        ' The temp folder, where the player writes its script, is made by the start (Load), which this skips.
        Directory.CreateDirectory(Settings.GetString("TempPath"))
        Dim files As New DataObject(DataFormats.FileDrop, New String() {Path.Combine(dir, "notes.txt"), clip})
        Dim opened As List(Of String) = DialogsClosed(Sub() Invoke(f, "DataGridView1_DragDrop", f, New DragEventArgs(files, 0, 0, 0, DragDropEffects.All, DragDropEffects.All)))
        Assert.Equal(clip, opened.Distinct().Single())
    End Sub
End Class
