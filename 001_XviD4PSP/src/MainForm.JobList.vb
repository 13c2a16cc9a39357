' Keeps the encoding job list in a typed dataset that a binding source shows in a grid, and runs
' the right-click actions of the temp and output file browsers. New rows are filled from PtoJ when
' the table raises TableNewRow. GetJob copies the current row back into Job for a run or into JobP
' for editing, turning the text columns back into numbers and booleans. SaveData and LoadData go
' through the table adapter and share the IsUpdating flag, so a save asked for while Fill or
' Update runs does nothing. SetJobStatus changes the row whose Код equals Job.Key, and the change
' reaches storage only at the next SaveData. The browser handlers delete, play, inspect or
' copy/move the selected items, and store the folders the user picks in Settings.
Imports System.IO
Imports System.ComponentModel


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds "CopyToPSP" or "MoveToPSP", set by the menu command that starts wrkCopyMove, just
    ''' before RunWorkerAsync.
    ''' </summary>
    Private CopyMoveString As String
    ''' <summary>
    ''' True only while the adapter's Fill or Update runs. Both data methods clear it in Finally, so
    ''' a failed call can't leave it set and block later saves.
    ''' </summary>
    Private IsUpdating As Boolean

#Region "Joblist"
    Private Sub cbxLanguage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxLanguage.SelectedIndexChanged
        ' Only a change to another language is stored and applied to Lang. Setting the box to the
        ' current language (as Load does) only refreshes the texts. (A box in a menu under Mono
        ' never has the focus, so Focused can't tell the user's choice.)
        If cbxLanguage.Text <> Lang.Name Then
            Settings.SetString("Language", cbxLanguage.Text)
            Lang.Name = cbxLanguage.Text
            SetLang()
        End If
        ' Runs on every selection, so the texts are rebuilt even when the language stays the same.
        SetLang()
    End Sub

    Private Sub mnAddJobInfo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAddJobInfo.CheckedChanged
        ' The checked state is stored as the text CStr gives for a Boolean, "True" or "False".
        Settings.SetString("AddJobInfo", CStr(mnAddJobInfo.Checked))
    End Sub
    Private Sub mnAddFullAVS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAddFullAVS.CheckedChanged
        Settings.SetString("AddFullAVS", CStr(mnAddFullAVS.Checked))
    End Sub

    ''' <summary>
    ''' Returns the number of rows the adapter wrote. It returns 0 when another load or save is
    ''' running, when the dataset has no changes, or when Update fails. A failure is shown in a
    ''' message box and logged, not rethrown.
    ''' </summary>
    Friend Function SaveData() As Integer
        If IsUpdating Then
            Return 0
        Else
            SaveData = 0
            Try
                ' When nothing has changed the adapter is not called at all, so IsUpdating is
                ' never set on this path.
                If Me.JobListDataSet.HasChanges Then
                    IsUpdating = True
                    SaveData = JobListTableAdapter.Update(Me.JobListDataSet.JobList)
                End If
            Catch ex As Exception
                MsgBox(String.Format("There was a problem saving data: {0}", ex.Message))
                My.Application.Log.WriteException(ex)
            Finally
                IsUpdating = False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Returns the number of rows Fill put in the JobList table, or 0 on failure. Unlike SaveData
    ''' it does not check IsUpdating first.
    ''' </summary>
    Friend Function LoadData() As Integer
        LoadData = 0
        Try
            ' Set before Fill, so a SaveData call that arrives while the table is being filled
            ' returns 0 and writes nothing.
            Me.IsUpdating = True
            LoadData = JobListTableAdapter.Fill(Me.JobListDataSet.JobList)
        Catch ex As Exception
            MsgBox(String.Format("There was a problem loading data: {0}", ex.Message))
            My.Application.Log.WriteException(ex)
        Finally
            IsUpdating = False
        End Try
    End Function

    ''' <summary>
    ''' Fires when the table creates a new row, before the row is added, so a row made through the
    ''' binding source's AddNew already holds every setting from PtoJ. Non-text values are stored as
    ''' text with CStr. GetJob turns them back with CBool, CInt and CDec, so these columns must keep
    ''' text those conversions accept.
    ''' </summary>
    Private Sub jobsDataTable_TableNewRow(ByVal sender As Object, ByVal e As System.Data.DataTableNewRowEventArgs) Handles jobsDataTable.TableNewRow
        Dim row As JobListDataSet.JobListRow

        ' TryCast leaves rows of any other type untouched.
        row = TryCast(e.Row, JobListDataSet.JobListRow)
        If row IsNot Nothing Then
            ' A fresh GUID string per row. GetJob copies it into Job.Key, and SetJobStatus uses it
            ' to find the row again.
            row.Код = System.Guid.NewGuid().ToString()
            row.FilePath = PtoJ.FilePath
            row.FileName = PtoJ.FileName
            row.SubTitles = PtoJ.SubTitles
            row.Codec = PtoJ.OutputVCodec
            row.FileOut = PtoJ.SavePath
            row.VBitrate = PtoJ.VBitrate
            row.ABitrate = PtoJ.ABitrate
            row.Volume = PtoJ.Volume
            row.DenoiseChecked = CStr(PtoJ.DeNoiseChecked)
            row.DenoiseType = PtoJ.DeNoiseType
            row.DenoiseNumT = PtoJ.DeNoiseNumT
            row.DenoiseNumS = PtoJ.DeNoiseNumS
            row.DenoiseString = PtoJ.DeNoiseString
            row.SharpenChecked = CStr(PtoJ.SharpenChecked)
            row.SharpenType = PtoJ.SharpenType
            row.SharpenNumT = PtoJ.SharpenNumT
            row.SharpenNumS = PtoJ.SharpenNumS
            row.SharpenString = PtoJ.SharpenString
            row.DeInterlaceChecked = CStr(PtoJ.DeInterlaceChecked)
            row.DeInterlaceType = PtoJ.DeInterlaceType
            row.OutputFormat = PtoJ.OutputFormat
            row.InputAspect = CStr(PtoJ.InputAspect)
            row.OutputAspect = PtoJ.OutputAspect
            ' CInt rounds a fractional Seconds before it becomes display time. For example 90.6
            ' becomes 91. The unrounded value is kept in the Seconds column below.
            row.Time = Calc.SecondsToTime(CInt(PtoJ.Seconds))
            row.Resolution = PtoJ.OutputResolution
            row.Decode = PtoJ.DecodeEngine
            row.Crop = PtoJ.Crop
            row.CropOld = PtoJ.CropOld
            row.Black = PtoJ.Black
            row.FrameRate = PtoJ.InputFrameRate
            row.Frames = CStr(PtoJ.Frames)
            ' The file array is packed into one text column with "end" passed to ArrayToList.
            ' GetJob unpacks it with Calc.ListToArray.
            row.FilesList = Calc.ArrayToList(PtoJ.FilesList, "end")
            row.AudioTrack = CStr(PtoJ.AudioTrack)
            row.InputResolution = PtoJ.InputResolution
            row.OutFps = PtoJ.OutputFrameRate
            row.Trim = PtoJ.Trim
            row.InputACodec = PtoJ.InputACodec
            row.ColorMatrix = CStr(PtoJ.ColorMatrix)
            row.EnhancePAL = CStr(PtoJ.EnhancePAL)
            row.Seconds = PtoJ.Seconds
            row.AChannels = CStr(PtoJ.AChannels)
            row.InputSRate = PtoJ.InputSRate
            row.OutputSRate = PtoJ.OutputSRate
            row.ACodec = PtoJ.OutputACodec
            row.Brightness = PtoJ.Brightness
            row.Contrast = PtoJ.Contrast
            row.Saturation = PtoJ.Saturation
            row.FilterResize = PtoJ.ResizeFilter
            row.CodecPreset = PtoJ.CodecPreset
            row.Info = PtoJ.Info
            row.ForceAspect = PtoJ.AspectFix
            row.Gain = PtoJ.Gain
            row.Delay = CStr(PtoJ.Delay)
            ' Every new job starts as "Waiting". SetJobStatus changes this text later.
            row.Status = "Waiting"
            row.ForceFilm = CStr(PtoJ.ForceFilm)
            row.ADecoder = PtoJ.ADecoder
            row.audio = PtoJ.audio
            row.VideoCLI = PtoJ.VideoCLI
            row.VideoCLI2 = PtoJ.VideoCLI2
            row.VideoCLI3 = PtoJ.VideoCLI3
            row.InputAspectString = PtoJ.InputAspectString
            row.index = PtoJ.index
            row.Matrix = PtoJ.Matrix
            row.Interlace = PtoJ.Interlace

        End If
    End Sub

    ''' <summary>
    ''' Removing through the binding source deletes the underlying DataRow. A row that was already
    ''' stored is only marked Deleted until SaveData sends the delete. This is why SetJobStatus
    ''' skips rows in that state. Nothing happens when the list is empty or has no current row.
    ''' </summary>
    Friend Sub DeleteCurrent()
        If Me.JobListBindingSource.Count > 0 AndAlso JobListBindingSource.Current IsNot Nothing Then
            Dim row As JobListDataSet.JobListRow
            Dim rowview As System.Data.DataRowView = _
            CType(JobListBindingSource.Current, System.Data.DataRowView)
            row = CType(rowview.Row, JobListDataSet.JobListRow)
            Me.JobListBindingSource.RemoveCurrent()
            ' Under Mono the grid moves its current row before the removal reaches it, and so sets the
            ' position one row too far: the binding source is put back on the row the grid shows.
            If DataGridView1.CurrentRow IsNot Nothing Then JobListBindingSource.Position = DataGridView1.CurrentRow.Index
            ' If the removal left rows but none selected, the last row is selected. When the grid
            ' is empty no row is selected.
            If DataGridView1.SelectedRows.Count = 0 And DataGridView1.Rows.Count > 0 Then DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True 'Костыль для анселекта
        End If
    End Sub

    ''' <summary>
    ''' Mode "start" builds a fresh Job from the current row, for running. Mode "add-edit" builds a
    ''' fresh JobP, for editing. Any other text does nothing. Any exception, such as a column whose
    ''' text CInt or CBool rejects, goes to AddIgnoredItem. In that case the new Job or JobP stays
    ''' only partly filled.
    ''' </summary>
    Public Sub GetJob(ByVal Mode As String)
        Try
            '*****************************************
            Dim row As JobListDataSet.JobListRow
            Dim rowview As System.Data.DataRowView
            Dim NewFrames As Integer
            Dim w As Integer
            Dim h As Integer
            ' Commits a pending grid edit to the row first, so the values read below are the ones
            ' on screen.
            JobListBindingSource.EndEdit()
            If JobListBindingSource.Count > 0 AndAlso JobListBindingSource.Current IsNot Nothing Then
                rowview = CType(JobListBindingSource.Current, System.Data.DataRowView)
                row = CType(rowview.Row, JobListDataSet.JobListRow)
                '*****************************************
                If Mode = "start" Then
                    Job = New Job 'Создаем новый екземпляр, чтоб без ошибок рестартовать
                    'Заполняем Job
                    Job.InputAspect = CDec(row.InputAspect)
                    Job.OutputAspect = row.OutputAspect
                    Job.ABitrate = row.ABitrate
                    Job.VBitrate = row.VBitrate
                    Job.OutputVCodec = row.Codec
                    Job.DeInterlaceChecked = CBool(row.DeInterlaceChecked)
                    Job.DeInterlaceType = row.DeInterlaceType
                    Job.DeNoiseChecked = CBool(row.DenoiseChecked)
                    Job.DeNoiseNumS = row.DenoiseNumS
                    Job.DeNoiseNumT = row.DenoiseNumT
                    Job.DeNoiseString = row.DenoiseString
                    Job.DeNoiseType = row.DenoiseType
                    Job.AudioTrack = CInt(row.AudioTrack)
                    Job.FileName = row.FileName
                    Job.FileOut = row.FileOut
                    Job.FilePath = row.FilePath
                    Job.OutputFormat = row.OutputFormat
                    Job.OutputResolution = row.Resolution
                    Job.SharpenChecked = CBool(row.SharpenChecked)
                    Job.SharpenString = row.SharpenString
                    Job.SharpenNumS = row.SharpenNumS
                    Job.SharpenNumT = row.SharpenNumT
                    Job.SharpenType = row.SharpenType
                    Job.SubTitles = row.SubTitles
                    Job.Volume = row.Volume
                    Job.Decode = row.Decode
                    Job.Crop = row.Crop
                    Job.CropOld = row.CropOld
                    Job.Black = row.Black
                    Job.InputFrameRate = row.FrameRate
                    Job.Frames = CInt(row.Frames)
                    Job.InputResolution = row.InputResolution
                    Job.OutputFrameRate = row.OutFps
                    Job.Trim = row.Trim
                    Job.InputACodec = row.InputACodec
                    Job.EnhancePAL = CBool(row.EnhancePAL)
                    Job.ColorMatrix = CBool(row.ColorMatrix)
                    Job.Seconds = row.Seconds
                    Job.AChannels = CInt(row.AChannels)
                    Job.InputSRate = row.InputSRate
                    Job.OutputSRate = row.OutputSRate
                    Job.OutputACodec = row.ACodec
                    Job.Saturation = row.Saturation
                    Job.Brightness = row.Brightness
                    Job.Contrast = row.Contrast
                    Job.FilterResize = row.FilterResize
                    Job.CodecPreset = row.CodecPreset
                    Job.Info = row.Info
                    Job.AspectFix = row.ForceAspect
                    Job.Gain = row.Gain
                    Job.Delay = CInt(row.Delay)
                    Job.ForceFilm = CBool(row.ForceFilm)
                    Job.ADecoder = row.ADecoder
                    Job.audio = row.audio
                    Job.VideoCLI = row.VideoCLI
                    Job.VideoCLI2 = row.VideoCLI2
                    Job.VideoCLI3 = row.VideoCLI3
                    Job.InputAspectString = row.InputAspectString
                    Job.index = row.index
                    Job.Matrix = row.Matrix
                    Job.Interlace = row.Interlace
                    ' Ties the running job to its row, so SetJobStatus can find it even if the
                    ' current row changes meanwhile.
                    Job.Key = row.Код
                    ' NewFrames is h minus w, the two values Calc reads from Trim around ":". For
                    ' example w 100 and h 1100 give 1000. With an empty Trim, NewFrames is not
                    ' assigned and keeps the value a new Job starts with.
                    If Job.Trim <> "" Then
                        w = Calc.GetW(Job.Trim, ":")
                        h = Calc.GetH(Job.Trim, ":")
                        NewFrames = h - w
                        Job.NewFrames = NewFrames
                    End If
                    ' FilePath is passed in with the packed list so ListToArray can rebuild the
                    ' file array.
                    Job.FilesList = Calc.ListToArray(row.FilesList, row.FilePath)
                    '*****************************************
                ElseIf Mode = "add-edit" Then
                    ' JobP receives the same columns under some other names (InputFrames,
                    ' InputSampleRate, ResizeFilter, OutputFrames). It also receives Time and a
                    ' Seconds rounded by CInt, but no Key, so an edit is not linked to a row
                    ' through Код.
                    JobP = New JobP
                    JobP.InputAspect = CDec(row.InputAspect)
                    JobP.OutputAspect = row.OutputAspect
                    JobP.ABitrate = row.ABitrate
                    JobP.VBitrate = row.VBitrate
                    JobP.OutputVCodec = row.Codec
                    JobP.DeInterlaceChecked = CBool(row.DeInterlaceChecked)
                    JobP.DeInterlaceType = row.DeInterlaceType
                    JobP.DeNoiseChecked = CBool(row.DenoiseChecked)
                    JobP.DeNoiseNumS = row.DenoiseNumS
                    JobP.DeNoiseNumT = row.DenoiseNumT
                    JobP.DeNoiseString = row.DenoiseString
                    JobP.DeNoiseType = row.DenoiseType
                    JobP.AudioTrack = CInt(row.AudioTrack)
                    JobP.FileName = row.FileName
                    JobP.FileOut = row.FileOut
                    JobP.FilePath = row.FilePath
                    JobP.OutputFormat = row.OutputFormat
                    JobP.OutputResolution = row.Resolution
                    JobP.SharpenChecked = CBool(row.SharpenChecked)
                    JobP.SharpenString = row.SharpenString
                    JobP.SharpenNumS = row.SharpenNumS
                    JobP.SharpenNumT = row.SharpenNumT
                    JobP.SharpenType = row.SharpenType
                    JobP.SubTitles = row.SubTitles
                    JobP.Time = row.Time
                    JobP.Volume = row.Volume
                    JobP.Decode = row.Decode
                    JobP.CropOld = row.CropOld
                    JobP.Crop = row.Crop
                    JobP.Black = row.Black
                    JobP.InputFrameRate = row.FrameRate
                    JobP.InputFrames = CInt(row.Frames)
                    JobP.InputResolution = row.InputResolution
                    JobP.OutputFrameRate = row.OutFps
                    JobP.Trim = row.Trim
                    JobP.InputACodec = row.InputACodec
                    JobP.EnhancePAL = CBool(row.EnhancePAL)
                    JobP.ColorMatrix = CBool(row.ColorMatrix)
                    JobP.Seconds = CInt(row.Seconds)
                    JobP.AChannels = CInt(row.AChannels)
                    JobP.InputSampleRate = row.InputSRate
                    JobP.OutputSRate = row.OutputSRate
                    JobP.OutputACodec = row.ACodec
                    JobP.Saturation = row.Saturation
                    JobP.Brightness = row.Brightness
                    JobP.Contrast = row.Contrast
                    JobP.ResizeFilter = row.FilterResize
                    JobP.CodecPreset = row.CodecPreset
                    JobP.Info = row.Info
                    JobP.AspectFix = row.ForceAspect
                    JobP.Gain = row.Gain
                    JobP.Delay = CInt(row.Delay)
                    JobP.ForceFilm = CBool(row.ForceFilm)
                    JobP.ADecoder = row.ADecoder
                    JobP.audio = row.audio
                    JobP.VideoCLI = row.VideoCLI
                    JobP.VideoCLI2 = row.VideoCLI2
                    JobP.VideoCLI3 = row.VideoCLI3
                    JobP.InputAspectString = row.InputAspectString
                    JobP.index = row.index
                    JobP.Matrix = row.Matrix
                    JobP.Interlace = row.Interlace
                    If JobP.Trim <> "" Then
                        w = Calc.GetW(JobP.Trim, ":")
                        h = Calc.GetH(JobP.Trim, ":")
                        NewFrames = h - w
                        JobP.OutputFrames = NewFrames
                    End If
                    JobP.FilesList = Calc.ListToArray(row.FilesList, row.FilePath)
                End If
            End If
        Catch ex As Exception
            ' Only the message is kept. The caller gets no sign that the copy failed.
            AddIgnoredItem(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Changes the row of the job in Job (found by its key), and only in memory until SaveData.
    ''' Nothing happens when that row is gone.
    ''' </summary>
    Sub SetJobStatus(ByVal Text As String)
        For Each row As JobListDataSet.JobListRow In JobListDataSet.JobList.Rows
            ' Columns of a Deleted row can't be read, so the state is checked before Код. Every
            ' live row with a matching key is changed.
            If row.RowState <> DataRowState.Deleted AndAlso row.Код = Job.Key Then row.Status = Text
        Next
    End Sub

#End Region

#Region "Explorers"

#Region "Delete files from Explorer"

    ''' <summary>
    ''' Each selected item is handled on its own. A failure, including cancelling the recycle
    ''' dialog, which makes DeleteFile throw, is reported through AddIgnoredItem and the loop goes
    ''' on with the next item. The browser is refreshed after each item, not once at the end.
    ''' </summary>
    Private Sub DeleteFromExplorerTemp()
        For Each LI As ExplorerControls.ExpListItem In brTemp.SelectedListItems
            Try
                ' Folders are not recycled: they are removed for good, with all their contents.
                ' FileIO.FileSystem: Mono's My.Computer.FileSystem.DeleteFile with options deletes a folder.
                If Not LI.CShItem.IsFolder Then FileIO.FileSystem.DeleteFile(LI.CShItem.Path, FileIO.UIOption.AllDialogs, FileIO.RecycleOption.SendToRecycleBin) _
                Else My.Computer.FileSystem.DeleteDirectory(LI.CShItem.Path, FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception
                AddIgnoredItem(ex.Message)
            End Try
            brTemp.RefreshBrowser()
        Next
    End Sub

    ''' <summary>
    ''' Works like the temp version. In addition, after a file is recycled, files with the same base
    ''' name and the listed side extensions (thumbnails, images, subtitles) are recycled too. If the
    ''' main deletion throws, the side files are left in place.
    ''' </summary>
    Private Sub DeleteFromExplorerOut()
        For Each LI As ExplorerControls.ExpListItem In brOutput.SelectedListItems
            Try
                If Not LI.CShItem.IsFolder Then
                    FileIO.FileSystem.DeleteFile(LI.CShItem.Path, FileIO.UIOption.AllDialogs, FileIO.RecycleOption.SendToRecycleBin)

                    DeleteSubFile(LI.CShItem.Path, "THM")
                    DeleteSubFile(LI.CShItem.Path, "jpg")
                    DeleteSubFile(LI.CShItem.Path, "png")
                    DeleteSubFile(LI.CShItem.Path, "srt")
                    DeleteSubFile(LI.CShItem.Path, "sub")
                    DeleteSubFile(LI.CShItem.Path, "idx")
                    DeleteSubFile(LI.CShItem.Path, "ssa")
                    DeleteSubFile(LI.CShItem.Path, "ass")
                    DeleteSubFile(LI.CShItem.Path, "psb")
                    DeleteSubFile(LI.CShItem.Path, "smi")
                Else
                    My.Computer.FileSystem.DeleteDirectory(LI.CShItem.Path, FileIO.DeleteDirectoryOption.DeleteAllContents)
                End If
            Catch ex As Exception
                AddIgnoredItem(ex.Message)
            End Try
            brOutput.RefreshBrowser()
        Next
    End Sub

    ''' <summary>
    ''' Builds the side file's name from Calc.RemoveExtention(FilePath), a dot and ext. A missing
    ''' side file is skipped. OnlyErrorDialogs means no confirmation is asked for these, unlike the
    ''' main file.
    ''' </summary>
    Private Sub DeleteSubFile(ByVal FilePath As String, ByVal ext As String)
            If File.Exists(Calc.RemoveExtention(FilePath) & "." & ext) Then FileIO.FileSystem.DeleteFile(Calc.RemoveExtention(FilePath) & "." & ext, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
    End Sub

#End Region

    ''' <summary>
    ''' Only the first selected file is opened, in a new PreviewPlayer window. Selected folders are
    ''' passed over. If only folders are selected, nothing opens.
    ''' </summary>
    Private Sub PlayFromExplorerOut()
        For Each LI As ExplorerControls.ExpListItem In brOutput.SelectedListItems
            If Not LI.CShItem.IsFolder Then
                Dim PVideo As New PreviewPlayer
                PVideo.OpenFile(LI.CShItem.Path)
                PVideo.Show()
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Unlike playback, every selected file gets its own MediaInfoGUI window. Folders are skipped.
    ''' </summary>
    Private Sub MediaInfoFromOut()
        For Each LI As ExplorerControls.ExpListItem In brOutput.SelectedListItems
            If Not LI.CShItem.IsFolder Then
                Dim MInfoGUI As New MediaInfoGUI
                MInfoGUI.GetMediaInfo(LI.CShItem.Path)
                MInfoGUI.Show()
            End If
        Next
    End Sub

#Region "Actions on selected Folder|File"

    Private Sub brOutput_SelectedFolderChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles brOutput.SelectedFolderChanged
        ' Events that come before the browser is created change no setting.
        If brOutput.Created Then
            If My.Computer.FileSystem.DirectoryExists(brOutput.SelectedComboItem.CShItem.Path) = True Then
                Dim Path As String = brOutput.SelectedComboItem.CShItem.Path
                ' A drive root keeps its backslash only at length 3. For example "D:\" is stored
                ' as "D:", while "D:\Video" is stored unchanged.
                If Path.Length = 3 Then Path = Strings.Left(Path, 2)
                Settings.SetString("SavePath", Path)
            End If
        End If
    End Sub

    Private Sub brTemp_SelectedFolderChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles brTemp.SelectedFolderChanged
        If brTemp.Created Then
            ' Stored only when the folder exists. The temp path is saved as given, with no
            ' trimming of a drive root.
            If My.Computer.FileSystem.DirectoryExists(brTemp.SelectedComboItem.CShItem.Path) = True Then Settings.SetString("TempPath", brTemp.SelectedComboItem.CShItem.Path)
        End If
    End Sub

    Private Sub cmnRefreshTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnRefreshTemp.Click
        brTemp.RefreshBrowser()
    End Sub
    Private Sub cmnDeleteTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnDeleteTemp.Click
        DeleteFromExplorerTemp()
    End Sub

    Private Sub cmnPlayOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnPlayOut.Click
        PlayFromExplorerOut()
    End Sub
    Private Sub cmnMediaInfoOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnMediaInfoOut.Click
        MediaInfoFromOut()
    End Sub
    Private Sub cmnDeleteOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnDeleteOut.Click
        DeleteFromExplorerOut()
    End Sub
    Private Sub cmnRefreshOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnRefreshOut.Click
        brOutput.RefreshBrowser()
    End Sub

    Private Sub CopyToPSP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToPSP.Click 'Copy/Move to PSP
        ' Folders in the selection are skipped. If only folders are selected, the worker still
        ' starts, with an empty FilesGroup. A click while a copy or move still runs is ignored.
        If brOutput.SelectedListItems.Count > 0 And Not wrkCopyMove.IsBusy Then
            ' A new list for every command, so files from an earlier copy or move are not carried
            ' over.
            FilesGroup = New ArrayList
            For Each LI As ExplorerControls.ExpListItem In brOutput.SelectedListItems
                If Not LI.CShItem.IsFolder Then FilesGroup.Add(LI.CShItem.Path)
            Next
            CopyMoveString = "CopyToPSP"
            ' The IsBusy check above matters because RunWorkerAsync throws
            ' InvalidOperationException while the worker still runs.
            wrkCopyMove.RunWorkerAsync()

        End If
    End Sub
    ''' <summary>
    ''' Same steps as the copy command. The only difference is that it sets CopyMoveString to
    ''' "MoveToPSP". Folders are skipped, and a click during a running copy or move is ignored.
    ''' </summary>
    Private Sub cmnMoveToPSP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnMoveToPSP.Click 'Copy/Move to PSP
        If brOutput.SelectedListItems.Count > 0 And Not wrkCopyMove.IsBusy Then
            FilesGroup = New ArrayList
            For Each LI As ExplorerControls.ExpListItem In brOutput.SelectedListItems
                If Not LI.CShItem.IsFolder Then FilesGroup.Add(LI.CShItem.Path)
            Next
            CopyMoveString = "MoveToPSP"
            wrkCopyMove.RunWorkerAsync()

        End If
    End Sub

#End Region

#End Region

End Class
