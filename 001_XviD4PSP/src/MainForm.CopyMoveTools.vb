' Copies or moves queued files to the drive that Calc.GetPSPDrive reports, and runs several helper
' actions from the main form. A background worker picks a target folder for each file in
' FilesGroup from its extension and name, transfers it, then carries along same-named companion
' files such as thumbnails and subtitles. The shared CopyMoveString field carries the requested
' action into the worker and is rewritten to "noPSP" or "failed" when the run cannot finish. The
' completion handler turns that value into a popup or a log entry. Other handlers build thumbnails
' through a temporary AviSynth script, clear the temp folder on a second worker, and save menu
' check states to Settings.
Imports System.IO
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Text

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Переменные"
#End Region

    ''' <summary>
    ''' Transfers the file that shares the video's base name but has extension ext, for example
    ''' "clip.srt" next to "clip.mp4", into SavePath, overwriting any existing target. The copy or
    ''' move choice is read from the shared CopyMoveString field. If that field holds neither
    ''' "CopyToPSP" nor "MoveToPSP", or the companion file is absent, nothing happens.
    ''' </summary>
    Private Sub CopyMoveSubFile(ByVal FilePath As String, ByVal SavePath As String, ByVal CopyMove As String, ByVal ext As String)
        Dim SrcFileName As String = Calc.GetFullName(FilePath)
        If File.Exists(Calc.RemoveExtention(FilePath) & "." & ext) Then
            If CopyMoveString = "CopyToPSP" Then My.Computer.FileSystem.CopyFile(Calc.RemoveExtention(FilePath) & "." & ext, SavePath & "\" & Calc.GetName(SrcFileName) & "." & ext, True)
            If CopyMoveString = "MoveToPSP" Then My.Computer.FileSystem.MoveFile(Calc.RemoveExtention(FilePath) & "." & ext, SavePath & "\" & Calc.GetName(SrcFileName) & "." & ext, True)
        End If
    End Sub

    Private Sub wrkCopyMove_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles wrkCopyMove.DoWork
        Try
            ' An empty result means no drive was found. The worker then skips every file and
            ' reports "noPSP" to the completion handler.
            Dim MPDrive As String = Calc.GetPSPDrive()
            If MPDrive <> "" Then
                Dim outStr As String
                ' The loop below walks this separate list instead of FilesGroup itself, so changes
                ' to FilesGroup during the run do not alter the iteration.
                Dim fa As New ArrayList
                For Each outStr In FilesGroup
                    fa.Add(outStr)
                Next

                For Each outStr In fa
                    Dim outExt As String = Calc.GetExtension(outStr)
                    Dim outFileName As String = Calc.GetFullName(outStr)

                    Dim NameStart As String = Microsoft.VisualBasic.Left(Calc.GetName(outStr), 3)
                    Dim NameLength As Integer = Calc.GetName(outStr).Length
                    Dim DirStr As String = ""
                    ' Picks the target folder. Folder names are appended directly to the drive
                    ' string. An MP4 whose name is MAQ plus five more characters, for example
                    ' MAQ00001, goes to MP_ROOT\100ANV01. Any other MP4 goes to VIDEO. A PMP is
                    ' sent to PSP\VIDEO by the next check, whatever its name.
                    If (NameStart = "MAQ") And (NameLength = 8) And outExt = "MP4" Then
                        DirStr = MPDrive & "MP_ROOT\100ANV01"
                        If My.Computer.FileSystem.DirectoryExists(MPDrive & "MP_ROOT") = False Then
                            My.Computer.FileSystem.CreateDirectory(MPDrive & "MP_ROOT")
                        End If
                    Else
                        DirStr = MPDrive & "VIDEO"
                    End If
                    If outExt = "PMP" Then
                        DirStr = MPDrive & "PSP\VIDEO"
                        If My.Computer.FileSystem.DirectoryExists(MPDrive & "PSP") = False Then
                            My.Computer.FileSystem.CreateDirectory(MPDrive & "PSP")
                        End If
                    End If
                    ' Makes sure the final target folder exists before the transfer writes into
                    ' it.
                    If My.Computer.FileSystem.DirectoryExists(DirStr) = False Then
                        My.Computer.FileSystem.CreateDirectory(DirStr)
                    End If

                    ' AllDialogs shows the shell progress and overwrite prompts. If the user
                    ' cancels, an exception is thrown and caught below, so every remaining file in
                    ' the batch is skipped.
                    ' FileIO.FileSystem: Mono's My.Computer.FileSystem.CopyFile with a UIOption copies a folder.
                    If CopyMoveString = "CopyToPSP" Then FileIO.FileSystem.CopyFile(outStr, DirStr & "\" & outFileName, Microsoft.VisualBasic.FileIO.UIOption.AllDialogs)
                    ' The video goes first, then the companion files. A cancelled or failed video
                    ' transfer therefore throws before its thumbnails and subtitles are touched.
                    If CopyMoveString = "MoveToPSP" Then My.Computer.FileSystem.MoveFile(outStr, DirStr & "\" & outFileName, Microsoft.VisualBasic.FileIO.UIOption.AllDialogs)

                    ' Extensions are tried one by one. Each missing companion is simply skipped,
                    ' so any mix of thumbnails, images and subtitle formats beside the video is
                    ' carried along.
                    CopyMoveSubFile(outStr, DirStr, CopyMoveString, "THM")
                    CopyMoveSubFile(outStr, DirStr, CopyMoveString, "jpg")
                    CopyMoveSubFile(outStr, DirStr, CopyMoveString, "png")
                    CopyMoveSubFile(outStr, DirStr, CopyMoveString, "srt")
                    CopyMoveSubFile(outStr, DirStr, CopyMoveString, "sub")
                    CopyMoveSubFile(outStr, DirStr, CopyMoveString, "idx")
                    CopyMoveSubFile(outStr, DirStr, CopyMoveString, "ssa")
                    CopyMoveSubFile(outStr, DirStr, CopyMoveString, "ass")
                    CopyMoveSubFile(outStr, DirStr, CopyMoveString, "psb")
                    CopyMoveSubFile(outStr, DirStr, CopyMoveString, "smi")
                Next
            Else
                ' Rewriting the shared field is how the completion handler learns that no drive
                ' was found.
                CopyMoveString = "noPSP"
            End If
        Catch ex As Exception
            AddIgnoredItem(ex.Message)
            ' A failed or cancelled transfer is only logged; the completion handler reports no success.
            CopyMoveString = "failed"
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the worker ends. The output browser is refreshed on every outcome, even a failed
    ''' one, so it shows whatever was moved before an error.
    ''' </summary>
    Private Sub wrkCopyMove_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles wrkCopyMove.RunWorkerCompleted
        brOutput.RefreshBrowser()
        If CopyMoveString = "failed" Then Exit Sub
        If CopyMoveString = "noPSP" Then
            PopupNotifier1.ContentText = Lang.ConnectPSP
            ' When popups are disabled in Settings, the message goes to the ignored-items log
            ' instead.
            If Settings.GetString("EnablePopup") = True Then PopupNotifier1.Popup() Else AddIgnoredItem(PopupNotifier1.ContentText)
            Exit Sub
        End If
        ' Only the two transfer actions get a success text. Any other value leaves ContentText as
        ' it was before the popup or log call below.
        If CopyMoveString = "MoveToPSP" Then PopupNotifier1.ContentText = Lang.FileMoved()
        If CopyMoveString = "CopyToPSP" Then PopupNotifier1.ContentText = Lang.FileCopied()
        If Settings.GetString("EnablePopup") = True Then PopupNotifier1.Popup() Else AddIgnoredItem(PopupNotifier1.ContentText)
    End Sub

    ''' <summary>
    ''' This handler and the similar menu handlers below store the item's new check state under a
    ''' fixed Settings key.
    ''' </summary>
    Private Sub mnAddInputInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAddInputInfo.Click
        Settings.SetString("AddInputFileInfo", mnAddInputInfo.Checked)
    End Sub

    Private Sub mnAddAVSInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAddAVSInfo.Click
        Settings.SetString("AddAVSInfo", mnAddAVSInfo.Checked)
    End Sub

    Private Sub mnCPUTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnCPUTest.Click
        Dim CPUTestForm As New CPUTester
        CPUTestForm.Show()
    End Sub

    Private Sub mnTHMCreator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnTHMCreator.Click
        Dim open As New OpenFileDialog
        Try
            With open
                ' Only MP4 and PMP are offered, since CreateTHMaction produces output for those
                ' two extensions only.
                .Filter = "MP4, PMP " & Lang.files & "|*.mp4;*.pmp"
                .Multiselect = True
                .Title = Lang.SelectVideoFiles
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    CreateTHMaction(.FileNames)
                End If
            End With
        Catch ex As Exception
            AddIgnoredItem(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles each chosen video in turn. An error in one file is logged and the loop moves on to
    ''' the next.
    ''' </summary>
    Private Sub CreateTHMaction(ByVal FileList() As String)
        For Each FilePath As String In FileList
            Dim f As New THMCreator
            Try
                ' All files share the same THM.avs path in the temp folder. Append is False, so
                ' each file's script replaces the previous one. It is written in the system
                ' default ANSI encoding.
                Dim sw As New StreamWriter(Settings.GetString("TempPath") & "\THM.avs", False, System.Text.Encoding.Default)
                sw.WriteLine("DirectShowSource(""" & FilePath & """, convertfps=true)")
                sw.Close()

                f.FilePath = FilePath
                ' The dialog shows the video through FilePath and returns the user's choice in
                ' Accept and the chosen frame in Frame.
                f.ShowDialog()

                If f.Accept Then
                    If Calc.GetExtension(FilePath) = "MP4" Then
                        Dim NameStart As String = Microsoft.VisualBasic.Left(Calc.GetName(FilePath), 3)
                        Dim NameLength As Integer = Calc.GetName(FilePath).Length
                        ' The same name rule as the transfer worker applies here. A MAQ plus
                        ' five-character MP4 gets a .THM beside it, any other MP4 gets a .JPG, and
                        ' a PMP gets a .png.
                        If (NameStart = "MAQ") And (NameLength = 8) Then
                            CreateTHM(Settings.GetString("TempPath") & "\THM.avs", Calc.RemoveExtention(FilePath) & ".THM", f.Frame)
                        Else
                            CreateTHM(Settings.GetString("TempPath") & "\THM.avs", Calc.RemoveExtention(FilePath) & ".JPG", f.Frame)
                        End If
                    End If

                    If Calc.GetExtension(FilePath) = "PMP" Then
                        CreatePNG(Settings.GetString("TempPath") & "\THM.avs", Calc.RemoveExtention(FilePath) & ".png", f.Frame)
                    End If

                    ' The script is removed only after an accepted dialog. When the user declines,
                    ' it stays in the temp folder until the next file overwrites it.
                    enc.DeleteFile(Settings.GetString("TempPath") & "\THM.avs")

                    SetTimeStampInfo(Lang.THMFileReady)
                End If
                f.Dispose()
            Catch ex As Exception
                AddIgnoredItem(ex.Message)
                ' The dialog is disposed on both the success and the error path.
                f.Dispose()
            End Try
        Next

    End Sub

    Private Sub mnResetAllSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnResetAllSettings.Click
        Try
            Settings.ResetAllSettings()
        Catch ex As Exception
            AddIgnoredItem(ex.Message)
        End Try
    End Sub
    Private Sub cmnDeleteAllFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnClearTempFolder.Click
        ' A click while the folder is still being cleared is ignored.
        If Not wrkCleaner.IsBusy Then wrkCleaner.RunWorkerAsync()
    End Sub

    Private Sub wrkCleaner_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles wrkCleaner.DoWork
        Try
            Dim TempPath As String = Settings.GetString("TempPath")
            Dim FileName As String = ""
            ' Collects files from the temp folder and all its subfolders. Folders themselves are
            ' left in place.
            Dim files() As String = Directory.GetFiles(TempPath, "*", SearchOption.AllDirectories)
            For Each FileName In files
                ' Each delete has its own handler, so a locked file is logged and the rest are
                ' still removed.
                Try
                    My.Computer.FileSystem.DeleteFile(FileName)
                Catch ex As Exception
                    AddIgnoredItem(ex.Message)
                End Try
                AddIgnoredItem("deleted: " & FileName)
            Next
        Catch ex As Exception
            AddIgnoredItem(ex.Message)
        End Try
    End Sub

    Private Sub wrkCleaner_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles wrkCleaner.RunWorkerCompleted
        brTemp.RefreshBrowser()
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        ' A double click on an empty grid, or one with no selected row, opens the add-file flow. A
        ' double click on a selected row does nothing here.
        Dim rowv As DataRowView = CType(JobListBindingSource.Current, DataRowView)
        If rowv Is Nothing Or DataGridView1.SelectedRows.Count = 0 Then
            AddFile()
        End If
    End Sub

    Private Sub mnAVIMuxerGUI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAVIMuxerGUI.Click
        ' Starts the muxer from the apps folder under the program's startup path.
        Process.Start(Application.StartupPath & "\apps\AVIMux_GUI\AVIMux_GUI.exe")
    End Sub

    Private Sub mnDontDeleteindexFolders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnDontDeleteindexFolders.Click
        Settings.SetString("DontDeleteIndex", mnDontDeleteindexFolders.Checked)
    End Sub

    Private Sub AutoCalculateSARToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoCalculateSARToolStripMenuItem.Click
        Settings.SetString("AutoSAR", AutoCalculateSARToolStripMenuItem.Checked)
    End Sub

    Private Sub AutoDetectInterlaceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoDetectInterlaceToolStripMenuItem.Click
        Settings.SetString("AutoInterlace", AutoDetectInterlaceToolStripMenuItem.Checked)
    End Sub

    Private Sub mnAutoAutocrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAutoAutocrop.Click
        Settings.SetString("AutoAutocrop", mnAutoAutocrop.Checked)
    End Sub

End Class
