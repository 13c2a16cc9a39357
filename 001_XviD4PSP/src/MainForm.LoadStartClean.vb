' Runs the main form's startup, starts or pauses the job queue, deletes temporary and pass-log
' files, applies localized captions, extracts audio and drives mencoder through one, two or three
' passes. MainForm_Load copies stored settings into the menus and combos, makes sure the temp
' folder exists, runs the Check form and then queues any files given on the command line.
' StartJobs moves JobListBindingSource onto a "Waiting" row before it launches the wrkJobs
' background worker. MakeMENC blocks by polling mencoder.IsBusy once a second and reads Stopped
' between passes. Most methods build their paths from the TempPath setting and share the Job, enc
' and mencoder objects.
#Region "Imports"
Imports System
Imports System.IO
Imports System.Text
Imports System.Diagnostics
Imports System.Threading
Imports System.Globalization
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "MainFormLoad"
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any exception in the load jumps to the single Catch at the end, so every later step in
        ' this method is skipped and only the message is logged.
        Try
            ' The menu item is hidden only when that exact executable is missing under the apps
            ' folder of the startup directory.
            If Not File.Exists(Application.StartupPath & "\apps\DVD Shrink\DVD Shrink 3.2.exe") Then
                Me.DVDShrinkToolStripMenuItem.Visible = False
            End If

            ' Tab 1 is shown at startup; StartJobs switches to tab 0 when the queue runs.
            Me.tabWindow.SelectTab(1)
            ' jobsDataTable is assigned before LoadData is called.
            jobsDataTable = Me.JobListDataSet.JobList

            LoadData()

            ' The temp folder must exist before brTemp.SelectFolder and the Directory.GetFiles
            ' calls in CleanAction use it.
            If Not My.Computer.FileSystem.DirectoryExists(Settings.GetString("TempPath")) Then
                My.Computer.FileSystem.CreateDirectory(Settings.GetString("TempPath"))
            End If

            Me.cbxLanguage.Text = Me.Settings.GetString("Language")
            Lang.Name = cbxLanguage.Text
            Me.cbxProcessPriority.Text = Me.Settings.GetString("ProcessPriority")

            ' The settings come back as strings, and VB converts "True" or "False" to Boolean on
            ' assignment; any other text throws and ends the load through the outer Catch.
            Me.mnEnablePopup.Checked = Me.Settings.GetString("EnablePopup")
            Me.mnAddJobInfo.Checked = Me.Settings.GetString("AddJobInfo")
            Me.mnAddFullAVS.Checked = Me.Settings.GetString("AddFullAVS")
            Me.mnDisableAVSCheck.Checked = Me.Settings.GetString("DisableAVSCheck")
            Me.mnAddInputInfo.Checked = Me.Settings.GetString("AddInputFileInfo")
            Me.mnAddAVSInfo.Checked = Me.Settings.GetString("AddAVSInfo")
            Me.mnDontDeleteindexFolders.Checked = Me.Settings.GetString("DontDeleteIndex")
            Me.AutoCalculateSARToolStripMenuItem.Checked = Me.Settings.GetString("AutoSAR")
            Me.AutoDetectInterlaceToolStripMenuItem.Checked = Me.Settings.GetString("AutoInterlace")
            Me.mnAutoAutocrop.Checked = Me.Settings.GetString("AutoAutocrop")

            'Для корректной работы в "неамериканских" ОС
            Settings.SetString("DecimalSeparator", CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)

            ' Kills every running DGindex process, including ones this program did not start.
            ' One that cannot be killed is logged, and the start goes on.
            For Each proc As Process In Process.GetProcessesByName("DGindex")
                ' Kill can fail, for example when the process has already exited or access is
                ' denied.
                Try : proc.Kill()
                Catch ex As Exception : AddIgnoredItem(ex.Message)
                End Try
            Next

            Dim checkform As New Check()
            ' CheckAll runs before the dialog, so the form is shown only when it returns True.
            Dim Check As Boolean = checkform.CheckAll

            ' The dialog appears only when CheckAll is True and the DontShowWarnings setting
            ' converts to False; VB's And evaluates both sides.
            If Check = True And Me.Settings.GetString("DontShowWarnings") = False Then
                checkform.ShowDialog()
                If checkform.ExitForm = True Then Application.Exit()
            End If

            ' The captions are filled only after Lang.Name has been set from the language combo
            ' above.
            SetLang()

            ' "Nothing" here is the text of a combo entry, not the VB keyword.
            Me.cbxShutdown.Text = "Nothing"

            If Me.Settings.GetString("ProcessPriority") = "" Then Me.cbxProcessPriority.Text = "Normal"

            ' The start, edit, delete and media info controls are enabled only when the grid holds
            ' at least one row.
            If DataGridView1.RowCount > 0 Then
                btnStart.Enabled = True
                cmnStart.Enabled = True
                cmnDelete.Enabled = True
                cmnMediaInfo.Enabled = True
                cmnEdit.Enabled = True
                mbtnEdit.Enabled = True
                mbtnDelete.Enabled = True
                mnStart.Enabled = True
                mnDelete.Enabled = True
            End If

            enc.SetDivxSetting()
            brOutput.Language = ExplorerControls.Language.English
            brTemp.Language = ExplorerControls.Language.English
            If Directory.Exists(Me.Settings.GetString("TempPath")) Then
                brTemp.SelectFolder(Me.Settings.GetString("TempPath"))
            End If

            If Directory.Exists(Me.Settings.GetString("SavePath")) Then
                brOutput.SelectFolder(Me.Settings.GetString("SavePath"))
            Else
                ' When the saved output folder no longer exists, SavePath is overwritten with the
                ' folder the output browser currently shows.
                Settings.SetString("SavePath", brOutput.SelectedComboItem.CShItem.Path)
            End If

            cbxShutdown.Width = 89
            cbxProcessPriority.Width = 115

            '==Добавление файлов переданных как аргумент командной строки==
            If My.Application.CommandLineArgs.Count > 0 Then
                ' Join is cleared and FilesGroup is rebuilt from all the arguments, in their
                ' order, before AddActionLevel1 is called.
                Join = False
                FilesGroup = New ArrayList
                For Each S As String In My.Application.CommandLineArgs
                    FilesGroup.Add(S)
                Next
                ' Buttons are disabled before the files are added and can no longer trigger the
                ' queue while files are being added.
                DisableButtons()
                AddActionLevel1()
            End If

        Catch ex As Exception
            ' Failures anywhere in the load are only logged; the form still opens.
            AddIgnoredItem(ex.Message)
        End Try
    End Sub
#End Region

#Region "Start/Stop"
    ''' <summary>
    ''' Works as a toggle. While wrkJobs is busy, a call pauses the queue and returns. Otherwise the
    ''' queue starts from the first row when StartFrom is "first", and from the current row for any
    ''' other value.
    ''' </summary>
    Sub StartJobs(ByVal StartFrom As String)
        If wrkJobs.IsBusy = True Then 'Работа в процессе
            PauseJobs()
            Exit Sub
        Else
            ' When EndLessLoop returns True, no job starts and the error text is either shown in a
            ' popup or only logged, depending on EnablePopup.
            If EndLessLoop() Then
                PopupNotifier1.ContentText = Lang.Errors()
                If Me.Settings.GetString("EnablePopup") = True Then
                    PopupNotifier1.Popup()
                Else
                    AddIgnoredItem(PopupNotifier1.ContentText)
                End If
                Exit Sub
            End If
            If StartFrom = "first" Then JobListBindingSource.MoveFirst()
            Me.tabWindow.SelectTab(0)
            btnClear.Enabled = False
            Me.btnStop.Enabled = True
            Me.mnStop.Enabled = True
            ' The start captions become Pause, so the next call through the same buttons reaches
            ' PauseJobs.
            Me.btnStart.Text = Lang.Pause()
            Me.cmnStart.Text = Lang.Pause()
            Me.mnStart.Text = Lang.Pause()
            ' EndEdit commits any pending grid edit, so the Status values read below are current.
            Me.JobListBindingSource.EndEdit()
            Dim row As JobListDataSet.JobListRow = CType(JobListBindingSource.Current, System.Data.DataRowView).Row
            ' Advances to the first "Waiting" row at or after the current position, and such a row
            ' must exist there. Example: for rows Done, Waiting, Waiting and StartFrom "first",
            ' one MoveNext stops on the second row.
            Do Until row.Status = "Waiting"
                JobListBindingSource.MoveNext()
                row = CType(JobListBindingSource.Current, System.Data.DataRowView).Row
            Loop
            ' The worker starts only after the binding source is positioned, and wh is created
            ' after it has started.
            wrkJobs.RunWorkerAsync()
            wh = New WindowHandle
        End If
    End Sub
#End Region

#Region "Clear"
    ''' <summary>
    ''' Clears the log, removes fixed-name temp files and pass logs, then deletes files by pattern
    ''' in TempPath. The first deletion that throws, for example on a locked file, skips all the
    ''' remaining patterns, and the finish notice still follows.
    ''' </summary>
    Private Sub CleanAction()
        'Очистка лога
        rtbxLog.Clear()

        Try
            DeleteTempFiles()
            ClearPassLogs()

            Dim files As String() = Directory.GetFiles(Me.Settings.GetString("TempPath"), "*.d2v")
            For Each fileName As String In files
                File.Delete(fileName)
            Next

            ' The pattern matches any file whose name ends in fix.txt.
            files = Directory.GetFiles(Me.Settings.GetString("TempPath"), "*fix.txt")
            For Each fileName As String In files
                File.Delete(fileName)
            Next

            files = Directory.GetFiles(Me.Settings.GetString("TempPath"), "*.mpa")
            For Each fileName As String In files
                File.Delete(fileName)
            Next

            files = Directory.GetFiles(Me.Settings.GetString("TempPath"), "*.wav")
            For Each fileName As String In files
                File.Delete(fileName)
            Next

            files = Directory.GetFiles(Me.Settings.GetString("TempPath"), "*.ac3")
            For Each fileName As String In files
                File.Delete(fileName)
            Next

            ' Directory.GetFiles searches only the top level of TempPath, so files in subfolders
            ' are left in place.
            files = Directory.GetFiles(Me.Settings.GetString("TempPath"), "*.bad")
            For Each fileName As String In files
                File.Delete(fileName)
            Next

            files = Directory.GetFiles(Me.Settings.GetString("TempPath"), "*.d2v")
            For Each fileName As String In files
                File.Delete(fileName)
            Next

            files = Directory.GetFiles(Me.Settings.GetString("TempPath"), "*.avs")
            For Each fileName As String In files
                File.Delete(fileName)
            Next

        Catch ex As Exception
            AddIgnoredItem(ex.Message)
        End Try
        ' The finish message is always logged; the popup is added when EnablePopup is True.
        PopupNotifier1.ContentText = Lang.ClearFinished
        If Me.Settings.GetString("EnablePopup") = True Then
            AddIgnoredItem(PopupNotifier1.ContentText)
            PopupNotifier1.Popup()
        Else
            AddIgnoredItem(PopupNotifier1.ContentText)
        End If
        ' Refreshes the temp browser so the deleted files disappear from view.
        Me.brTemp.RefreshBrowser()
    End Sub

    ''' <summary>
    ''' Deletes the fixed set of intermediate file names in TempPath, then the file named by
    ''' Calc.GetFullName applied to Job.audio.
    ''' </summary>
    Private Sub DeleteTempFiles()
        Dim Path As String = Me.Settings.GetString("TempPath")
        enc.DeleteFile(Path & "\Video.avs")           'Удаляем созданные временные файлы
        enc.DeleteFile(Path & "\Preview.avs")
        enc.DeleteFile(Path & "\autocrop.avs")
        enc.DeleteFile(Path & "\AutoCrop.log")
        enc.DeleteFile(Me.Settings.GetString("TempPath") & "\video.264.txt")
        enc.DeleteFile(Path & "\Gain.avs")
        enc.DeleteFile(Path & "\Gain.wav")
        enc.DeleteFile(Path & "\video.avi")
        enc.DeleteFile(Path & "\video.264")
        enc.DeleteFile(Path & "\video.m2v")
        enc.DeleteFile(Path & "\video.flv")
        enc.DeleteFile(Path & "\audio.mp3")
        enc.DeleteFile(Path & "\audio.dts")
        enc.DeleteFile(Path & "\audio.mp2")
        enc.DeleteFile(Path & "\audio.ac3")
        enc.DeleteFile(Path & "\audio.wav")
        enc.DeleteFile(Path & "\audio.m4a")
        enc.DeleteFile(Path & "\audio.aac")
        enc.DeleteFile(Path & "\script.txt")
        enc.DeleteFile(Path & "\Settings.vcf")
        enc.DeleteFile(Path & "\THM.avs")
        enc.DeleteFile(Path & "\info.avs")
        enc.DeleteFile(Path & "\preview.avs")
        enc.DeleteFile(Path & "\fake.wav")
        enc.DeleteFile(Path & "\" & Calc.GetFullName(Job.audio))
    End Sub

    ''' <summary>
    ''' Removes two-pass statistics and log files in the startup folder, in the encoder subfolders,
    ''' in TempPath and at the drive returned by Calc.GetDrive for TempPath.
    ''' </summary>
    Private Sub ClearPassLogs()
        Dim Path As String = Me.Settings.GetString("TempPath")
        enc.DeleteFile(Application.StartupPath + "\.stats")
        enc.DeleteFile(Application.StartupPath + "\pass.log")           'Удаляем созданные временные файлы
        enc.DeleteFile(Application.StartupPath + "\.stats.temp")
        enc.DeleteFile(Application.StartupPath + "\apps\x264\.stats.temp")
        enc.DeleteFile(Application.StartupPath + "\apps\x264_pmp\.stats.temp")
        enc.DeleteFile(Application.StartupPath + "\apps\x264\.stats")
        enc.DeleteFile(Application.StartupPath + "\apps\x264_pmp\.stats")
        enc.DeleteFile(Application.StartupPath + "\apps\ffmpeg\ffmpeg2pass-0.log")
        enc.DeleteFile(Application.StartupPath + "\apps\mencoder\divx2pass.log")
        enc.DeleteFile(Path + "\pass.log")
        enc.DeleteFile(Path + "\pass.log.temp")
        enc.DeleteFile(Calc.GetDrive(Path) & "\Temppass.log")
        ' Every .log file directly in the startup folder is deleted as well, not only the pass
        ' logs named above.
        For Each logfile As String In Directory.GetFiles(Application.StartupPath, "*.log")
            enc.DeleteFile(logfile)
        Next
    End Sub

    ''' <summary>
    ''' Per-job cleanup: runs the shared temp and pass-log removal, then deletes files derived from
    ''' the output path.
    ''' </summary>
    Private Sub ClearTempFiles(ByVal FileInPath As String, ByVal FileOutPath As String)
        Dim Path As String = Me.Settings.GetString("TempPath")
        Dim Extension As String = Calc.GetExtension(FileInPath)
        DeleteTempFiles()
        ClearPassLogs()
        ' The suffix is appended to the full output name, so "C:\out\movie.avi" gives
        ' "C:\out\movie.avi.log".
        enc.DeleteFile(FileOutPath + ".log")
        ' These names come from Calc.GetName of the output path and sit in TempPath, matching the
        ' script name that MakeMENC reads for non-AVS input.
        enc.DeleteFile(Path & "\" & Calc.GetName(FileOutPath) & ".avs")
        enc.DeleteFile(Path & "\" & Calc.GetName(FileOutPath) & ".ac3")
        enc.DeleteFile(Path & "\" & Calc.GetName(FileOutPath) & ".dts")

        ' The index is cleared only when Job.index is not empty and the "don't delete index
        ' folders" menu item is unchecked.
        If Job.index <> "" And mnDontDeleteindexFolders.Checked = False Then
            dvd.ClearIndex(Job.index)
        End If
    End Sub

#End Region

#Region "Language"
    ''' <summary>
    ''' Copies each caption from the Lang object into the menus, buttons, tool tips and tab pages.
    ''' StartJobs later swaps the Start captions for Pause.
    ''' </summary>
    Sub SetLang()
        Me.mnFile.Text = Lang.File()
        Me.mnJobs.Text = Lang.Jobs()
        Me.mnExit.Text = Lang.ExitMenu()
        Me.mnTools.Text = Lang.Tools()
        Me.mnHelp.Text = Lang.Help()
        Me.mnHelpRead.Text = Lang.Help()
        Me.mnAbout.Text = Lang.About()
        Me.mnSupport.Text = Lang.Support()
        Me.mnCheckUpdates.Text = Lang.CheckUpdates()
        Me.mnDonate.Text = Lang.Donate()
        Me.mnStart.Text = Lang.Start()
        Me.mnStop.Text = Lang.StopMenu()
        Me.mnDelete.Text = Lang.Delete()
        Me.mnSettings.Text = Lang.Settings_()
        Me.mnLanguage.Text = Lang.Language_()
        Me.mnAddFile.Text = Lang.Open()
        mnHomePage.Text = Lang.HomePage()
        mnJoin.Text = Lang.Join()
        Me.mnApps.Text = Lang.Apps()
        Me.mnEnablePopup.Text = Lang.EnablePopup()
        Me.mnDisableAVSCheck.Text = Lang.DisableAVSCheck()
        Me.mnAddJobInfo.Text = Lang.AddJobInfo()
        Me.mnAddFullAVS.Text = Lang.AddFullAVS()
        Me.mnAddInputInfo.Text = Lang.AddInputFileInfo()
        Me.mnAddAVSInfo.Text = Lang.AddAVSInfo()
        Me.mnResetAllSettings.Text = Lang.ResetAllSettings()
        Me.mnDontDeleteindexFolders.Text = Lang.DontDeleteIndex()
        Me.cmnStart.Text = Lang.Start()
        Me.cmnEdit.Text = Lang.Edit()
        Me.cmnDelete.Text = Lang.Delete()
        Me.mnClearLog.Text = Lang.ClearLog()
        Me.mnCopyLog.Text = Lang.Copy()
        Me.mnCopyAllLog.Text = Lang.CopyAll()
        Me.mnSaveAs.Text = Lang.SaveAs()
        Me.mnSave.Text = Lang.Save_()
        Me.btnAddFile.Text = Lang.Open()
        Me.btnStart.Text = Lang.Start()
        Me.btnStop.Text = Lang.StopMenu()
        Me.btnExit.Text = Lang.ExitMenu()
        Me.btnJoin.Text = Lang.Join()

        btnClear.Text = Lang.Clear()

        Me.cbxShutdown.ToolTipText = Lang.ActionOnFinishEncoding()
        Me.cbxProcessPriority.ToolTipText = Lang.ProcessProirity()

        Me.mbtnDelete.Text = Lang.Delete()
        Me.mbtnEdit.Text = Lang.Edit()

        Me.TabPage1.Text = Lang.Log()
        Me.TabPage3.Text = Lang.SaveFolder()
        Me.TabPage4.Text = Lang.TempFolder()
    End Sub
#End Region

#Region "ExtractSound"
    ''' <summary>
    ''' Only the six codec names listed get an output file in TempPath. The file extension follows
    ''' the codec, so PCM goes to audio.wav and AAC to audio.m4a.
    ''' </summary>
    Private Sub ExtractSound()
        SetProcessText("")
        SetTimeStampInfo(Lang.ExtractSound())
        Dim OutFile As String = ""

        Select Case Job.InputACodec
            Case "AC3"
                OutFile = Me.Settings.GetString("TempPath") & "\audio.ac3"
            Case "OGG"
                OutFile = Me.Settings.GetString("TempPath") & "\audio.ogg"
            Case "PCM"
                OutFile = Me.Settings.GetString("TempPath") & "\audio.wav"
            Case "MP3"
                OutFile = Me.Settings.GetString("TempPath") & "\audio.mp3"
            Case "DTS"
                OutFile = Me.Settings.GetString("TempPath") & "\audio.dts"
            Case "AAC"
                OutFile = Me.Settings.GetString("TempPath") & "\audio.m4a"
        End Select

        enc.ExtractSound(Job.FilePath, Job.FilesList, OutFile, Job.AudioTrack)

        ' Job.audio is pointed at the extracted file only when the output audio codec is COPY.
        If Job.OutputACodec = "COPY" Then Job.audio = OutFile
    End Sub
#End Region

#Region "MENCODER"
    ''' <summary>
    ''' The input is the job's own file when it is an AVS script; otherwise it is the script in
    ''' TempPath named after the output file.
    ''' </summary>
    Private Sub MakeMENC()
        Dim Options As String = ""
        SetProcessText("")

        Dim InputfileExt As String = Calc.GetExtension(Job.FilePath)
        Dim Infile As String
        If InputfileExt = "AVS" Then
            Infile = Job.FilePath
        Else
            Infile = Me.Settings.GetString("TempPath") & "\" & Calc.GetName(Job.FileOut) & ".avs"
        End If

        Dim OutFile As String = GetSaveName()

        ' An existing output file is deleted first. If it still exists afterwards, for example in
        ' a write-protected folder, the job is marked Errors and nothing is encoded.
        If IO.File.Exists(OutFile) Then
            Try
                My.Computer.FileSystem.DeleteFile(OutFile)
            Catch ex As Exception
                AddIgnoredItem(ex.Message)
            End Try

            'Дополнительная проверка, если в папке не было доступа (защита от записи)
            If IO.File.Exists(OutFile) Then
                SetJobStatus("Errors")
                Exit Sub
            End If
        End If

        ' Remove(6) keeps the first six characters, so a preset starting with "3-pass" gives Type
        ' "3-pass". A preset shorter than six characters throws ArgumentOutOfRangeException.
        Dim Type As String = Job.CodecPreset.Remove(6)

        ' Single-pass and Quanti presets write the final file on this first run. For a Type
        ' matching none of the branches, mencoder.OutFile keeps whatever it already held.
        If Type = "1-pass" Or Type = "Quanti" Then
            SetTimeStampInfo(Lang.OnePass() & " " & Lang.VideoEncoding())
            mencoder.OutFile = OutFile
        End If

        If Type = "2-pass" Or Type = "3-pass" Then
            SetTimeStampInfo(Lang.VideoEncoding() & ", " & Lang.FirstPass())
            ' The first pass of a multi-pass preset writes no output file.
            mencoder.OutFile = ""
        End If

        mencoder.TotalFrames = CStr(Job.NewFrames)
        mencoder.InFile = Infile
        mencoder.InFiles = Nothing
        mencoder.Options = Job.VideoCLI
        AddIgnoredItem("CLI: " & mencoder.Options)

        mencoder.Start()

        ' Polls once a second until mencoder finishes, blocking the calling thread.
        Do While mencoder.IsBusy
            System.Threading.Thread.Sleep(1000)
        Loop
        SetProcessText("")

        ' Stopped is checked after each pass, so a stop ends the job before the next pass starts.
        If Stopped Then Exit Sub
        ' For "2-pass", this second run uses VideoCLI2 and writes the output. For "3-pass", it is
        ' a middle pass with no output file, and the third run below writes it with VideoCLI3.
        If Type = "2-pass" Or Type = "3-pass" Then

            If Type = "2-pass" Then
                SetTimeStampInfo(Lang.VideoEncoding() & ", " & Lang.LastPass())
                mencoder.OutFile = OutFile
            Else
                SetTimeStampInfo(Lang.VideoEncoding() & ", " & Lang.SecondPass())
                mencoder.OutFile = ""
            End If

            mencoder.TotalFrames = CStr(Job.NewFrames)
            mencoder.InFile = Infile
            mencoder.InFiles = Nothing
            mencoder.Options = Job.VideoCLI2
            AddIgnoredItem("CLI: " & mencoder.Options)
            mencoder.Start()
            Do While mencoder.IsBusy
                System.Threading.Thread.Sleep(1000)
            Loop
            SetProcessText("")
        End If

        If Stopped = True Then Exit Sub

        If Type = "3-pass" Then

            SetTimeStampInfo(Lang.VideoEncoding() & ", " & Lang.LastPass())
            mencoder.TotalFrames = CStr(Job.NewFrames)
            mencoder.InFile = Infile
            mencoder.InFiles = Nothing
            mencoder.OutFile = OutFile
            mencoder.Options = Job.VideoCLI3
            AddIgnoredItem("CLI: " & mencoder.Options)
            mencoder.Start()
            Do While mencoder.IsBusy
                System.Threading.Thread.Sleep(1000)
            Loop
            SetProcessText("")
        End If
    End Sub
#End Region

End Class 'MainForm
