' Derives the aspect, resolution and aspect-correction settings for the preview form from the
' source properties in pv and the format chosen in cbxFormat. It also runs the button action that
' builds or uses the AviSynth script. SetAspect, SetResolutionList and SetResolution fill the
' aspect and resolution combo boxes, and SetAspectFix reads the chosen resolution and aspect back
' to write pv.Crop and the black-border spinners. AVS_action copies the combo choices into pv and
' starts at most one background job (DVD index, audio extraction or gain scan), returning early
' when it does. Otherwise it makes sure the script in TempPath exists, then previews, edits or
' saves it according to ButtonClick.
Imports System.IO
Imports System.Text

Partial Public Class Preview
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' AVS_action treats the value "0.0", together with GainDetected being False, as not yet
    ''' measured, and starts the gain worker in that state.
    ''' </summary>
    Public Gain As String 'Громкость для Normalize
    Private GainDetected As Boolean 'Проверка Gain на динамик
    ''' <summary>
    ''' AVS_action extracts audio from AVI sources using NicAC3Source only while this is False and
    ''' pv.Audio is empty.
    ''' </summary>
    Private SoundExtracted As Boolean 'Проверка экстракта звука
    Private GainSoundExtracted As Boolean 'Gain.wav is made for the current audio
    ''' <summary>
    ''' Selects what AVS_action does after its checks: "Preview", "EditAVS" or "SaveAVS". Any other
    ''' value runs only the checks and the script creation.
    ''' </summary>
    Private ButtonClick As String
    Private Enc As Encode
    Private avs As AviSynthFullWrapper.AviSynth

#Region "SetAspect"
    ''' <summary>
    ''' The source aspect is rounded to three decimals with a dot separator so it can be compared as
    ''' text with the combo entries; e.g. 1.3333 becomes "1.333" and is shown as "1.333 (4:3)". DV
    ''' formats always get 4:3, and MPEG-2 takes 16:9 above 1.6 and 4:3 otherwise.
    ''' </summary>
    Private Sub SetAspect()
        Dim aspect As String = Format(pv.InputAspect, "0.000").Replace(",", ".")
        Select Case cbxFormat.Text
            Case "AVI DV PAL", "AVI DV NTSC"
                cbxAspect.Text = "1.333 (4:3)"
            Case "MPEG-2 PAL", "MPEG-2 NTSC"
                If pv.InputAspect > 1.6 Then
                    cbxAspect.Text = "1.765 (16:9)"
                Else
                    cbxAspect.Text = "1.333 (4:3)"
                End If
            Case Else
                Select Case aspect
                    Case "1.333"
                        cbxAspect.Text = "1.333 (4:3)"
                    Case "1.765"
                        cbxAspect.Text = "1.765 (16:9)"
                    Case Else
                        cbxAspect.Text = aspect
                End Select
        End Select
    End Sub
#End Region

#Region "SetAspectFix"
    ''' <summary>
    ''' Does nothing until a resolution is chosen, because the target size is read from
    ''' cbxResolution. Here input_r holds the chosen output size and output_r the source size from
    ''' pv.InputResolution. The four crop fields come from pv.CropOld, which this method never
    ''' writes, so each call starts from the same crop.
    ''' </summary>
    Private Sub SetAspectFix()

        If cbxResolution.Text <> "" Then

            Dim ext As String = Calc.GetExtension(inFile)

            Dim crop_h As Integer
            Dim crop_w As Integer

            Dim input_r As Size
            Dim output_r As Size

            Dim black_w As Integer
            Dim black_h As Integer

            Dim crop_h_out As Integer
            Dim crop_w_out As Integer
            Dim input_a As Decimal
            Dim output_a As Decimal

            input_r.Width = Calc.GetW(cbxResolution.Text, "x")
            input_r.Height = Calc.GetH(cbxResolution.Text, "x")

            output_r.Width = Calc.GetW(pv.InputResolution, "x")
            output_r.Height = Calc.GetH(pv.InputResolution, "x")

            crop_w = Calc.GetW(pv.CropOld, "x")
            crop_h = Calc.GetH(pv.CropOld, "x")

            black_w = Calc.GetBW(pv.CropOld, "x")
            black_h = Calc.GetBH(pv.CropOld, "x")

            output_a = Calc.ConvertToDecimal(cbxAspect.Text)


            'Задание входной герометрии для MPEG-2
            If cbxFormat.Text = "MPEG-2 PAL" Or cbxFormat.Text = "MPEG-2 NTSC" Then
                ' For 16:9 MPEG-2 the target height is rebuilt from the width; e.g. 720 / 1.765 is
                ' about 407.9, stored as 408 in the Integer height.
                If cbxAspect.Text = "1.765 (16:9)" Then
                    output_a = 1.765
                    input_r.Height = input_r.Width / output_a
                    pv.InputAspectString = "16:9"
                End If
            End If

            input_a = pv.InputAspect

            'Disabled
            If cbxAspectFix.Text = "Disabled" Then
                pv.Crop = pv.CropOld
                numBlackW.Value = 0
                numBlackH.Value = 0
            End If

            If cbxAspectFix.Text = "Crop" Then
                ' When the source is narrower than the target, the excess height is cropped. E.g.
                ' a 720x576 source with aspect 1.333 and target 1.765 gives 576 - 720/1.765 ≈
                ' 168.07, stored as 168, so 84 is added to the last two crop fields before
                ' Calc.GetValid2.
                If input_a < output_a Then 'more height
                    crop_h_out = output_r.Height - (output_r.Width / output_a)

                    pv.Crop = CStr(crop_w) & "x" & CStr(crop_h) & "x" & Calc.GetValid2((crop_h_out / 2) + black_w) & "x" & Calc.GetValid2((crop_h_out / 2) + black_h)

                    numBlackW.Value = 0
                    numBlackH.Value = 0
                Else
                    'more width

                    crop_w_out = output_r.Width - (output_r.Height * output_a)
                    ' When the source is wider than the target, the width excess (width minus
                    ' height times the target aspect) is halved and added to the first two crop
                    ' fields, and the last two are kept as read.
                    pv.Crop = Calc.GetValid2((crop_w_out / 2) + crop_w) & "x" & Calc.GetValid2((crop_w_out / 2) + crop_h) & "x" & black_w & "x" & black_h

                    numBlackW.Value = 0
                    numBlackH.Value = 0
                End If
            End If

            If cbxAspectFix.Text = "Black" Then

                If input_a < output_a Then 'more height
                    ' Borders are added in the target frame instead of cropping. E.g. target width
                    ' 720, target aspect 1.765 and source aspect 1.333 give 720/1.765 × 1.333 ≈
                    ' 543.8, so black_w is 176 and 88 goes through Calc.GetValid2 into numBlackW.
                    black_w = input_r.Width - ((input_r.Width / output_a) * input_a)
                    pv.Crop = pv.CropOld
                    numBlackW.Value = Calc.GetValid2(black_w / 2)
                    numBlackH.Value = 0
                Else
                    'more width
                    black_h = (input_r.Width / output_a) - ((input_r.Width / input_a))
                    pv.Crop = pv.CropOld
                    numBlackW.Value = 0
                    numBlackH.Value = Calc.GetValid2(black_h / 2)
                End If

            End If

            ' Runs after the mode branches so that equal aspects always end with the old crop and
            ' no borders, whatever cbxAspectFix says.
            If input_a = output_a Then
                pv.Crop = pv.CropOld
                numBlackW.Value = 0
                numBlackH.Value = 0
            End If
        End If
    End Sub
#End Region

#Region "SetResolution"
    ''' <summary>
    ''' The source size from pv.InputResolution passes through Calc.GetValid16 before any rule uses
    ''' it. For the generic formats, common widths map to fixed presets whatever the aspect (a
    ''' 720-wide source gives 720x576). Other widths keep their width, with the height taken from
    ''' the chosen aspect.
    ''' </summary>
    Private Sub SetResolution()
        Dim r As New Size
        Dim aspect As Decimal = Calc.ConvertToDecimal(cbxAspect.Text)

        r.Height = Calc.GetValid16(Calc.GetH(pv.InputResolution, "x"))
        r.Width = Calc.GetValid16(Calc.GetW(pv.InputResolution, "x"))

        Select Case cbxFormat.Text
            Case "MPG", "AVI", "MP4", "FLV", "MP4 PS3"
                Dim h As Integer = Calc.GetValid16(r.Width / aspect)

                Select Case r.Width
                    Case 720
                        cbxResolution.Text = "720x576"
                    Case 1280
                        cbxResolution.Text = "1280x720"
                    Case 1440
                        cbxResolution.Text = "1440x1080"
                    Case 1920
                        cbxResolution.Text = "1920x1080"
                    Case Else
                        cbxResolution.Text = CStr(r.Width) + "x" + CStr(h)
                End Select

            Case "MPEG-2 PAL", "AVI DV PAL"
                cbxResolution.Text = "720x576"

            Case "MPEG-2 NTSC", "AVI DV NTSC"
                cbxResolution.Text = "720x480"

            Case "PMP AVC", "MP4 PSP 3.30", "MP4 PSP 3.03 OE"
                Dim w1 As Integer = r.Width
                Dim h1 As Integer = Calc.GetValid16(w1 / aspect)
                ' Width steps down by 16 and the height is recomputed until both fit 480x272. E.g.
                ' at aspect 1.333 a 720-wide source must fall to 480 to pass the width test, and
                ' its height of about 360 still fails, so the loop continues.
                Do Until w1 <= 480 And h1 <= 272
                    w1 -= 16
                    ' The quotient is rounded into the Integer first, then passed through
                    ' Calc.GetValid16.
                    h1 = w1 / aspect
                    h1 = Calc.GetValid16(h1)
                Loop
                cbxResolution.Text = CStr(w1) + "x" + CStr(h1)

            Case "MP4 BlackBerry 8100"
                Dim w1 As Integer = r.Width
                Dim h1 As Integer = Calc.GetValid16(w1 / aspect)
                ' Same step-down, with a 240x180 box.
                Do Until w1 <= 240 And h1 <= 180
                    w1 -= 16
                    h1 = w1 / aspect
                    h1 = Calc.GetValid16(h1)
                Loop
                cbxResolution.Text = CStr(w1) + "x" + CStr(h1)

            Case "MP4 BlackBerry 8800"
                Dim w1 As Integer = r.Width
                Dim h1 As Integer = Calc.GetValid16(w1 / aspect)
                ' Same step-down, with a 320x180 box.
                Do Until w1 <= 320 And h1 <= 180
                    w1 -= 16
                    h1 = w1 / aspect
                    h1 = Calc.GetValid16(h1)
                Loop
                cbxResolution.Text = CStr(w1) + "x" + CStr(h1)

            Case "MP4 iPod"
                Dim w1 As Integer = r.Width
                Dim h1 As Integer = Calc.GetValid16(w1 / aspect)
                ' As for the PSP: width steps down by 16 until both width and height fit the iPod box.
                Do Until w1 <= 320 And h1 <= 240
                    w1 -= 16
                    h1 = w1 / aspect
                    h1 = Calc.GetValid16(h1)
                Loop
                cbxResolution.Text = CStr(w1) + "x" + CStr(h1)

            Case "MP4 iPod 640"
                Dim w1 As Integer = r.Width
                Dim h1 As Integer = Calc.GetValid16(w1 / aspect)
                ' Same step-down, with a 640x480 box.
                Do Until w1 <= 640 And h1 <= 480
                    w1 -= 16
                    h1 = w1 / aspect
                    h1 = Calc.GetValid16(h1)
                Loop
                cbxResolution.Text = CStr(w1) + "x" + CStr(h1)

        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the resolution choices from scratch for the current aspect and format, so cbxAspect
    ''' must already hold the wanted aspect. Widths rise in steps of 16 from 160; for the generic
    ''' formats that gives 111 entries up to 1920.
    ''' </summary>
    Private Sub SetResolutionList()
        cbxResolution.Items.Clear()
        Dim aspect As Decimal = Calc.ConvertToDecimal(cbxAspect.Text)
        Select Case cbxFormat.Text
            Case "MPG", "AVI", "MP4", "FLV", "MP4 PS3"
                Dim w As Integer = 160
                Dim h As Integer
                Do While w <= 1920
                    h = w / aspect
                    h = Calc.GetValid16(h)
                    cbxResolution.Items.Add(CStr(w) + "x" + CStr(h))
                    w += 16
                Loop
                ' These presets are appended after the loop without a Contains check, unlike in
                ' the PSP 3.30 case.
                cbxResolution.Items.Add("720x576")
                cbxResolution.Items.Add("1280x720")
                cbxResolution.Items.Add("1440x1080")
                cbxResolution.Items.Add("1920x1080")

            Case "PMP AVC", "MP4 PSP 3.03 OE"
                Dim w As Integer = 160
                Dim h As Integer
                Do While w <= 480
                    h = w / aspect
                    h = Calc.GetValid16(h)
                    ' Height only grows with width, so the first height over 272 ends the list.
                    If h > 272 Then Exit Do
                    cbxResolution.Items.Add(CStr(w) + "x" + CStr(h))
                    w += 16
                Loop

            Case "MP4 BlackBerry 8100"
                Dim w As Integer = 160
                Dim h As Integer
                Do While w <= 240
                    h = w / aspect
                    h = Calc.GetValid16(h)
                    If h > 180 Then Exit Do
                    cbxResolution.Items.Add(CStr(w) + "x" + CStr(h))
                    w += 16
                Loop

            Case "MP4 BlackBerry 8800"
                Dim w As Integer = 160
                Dim h As Integer
                Do While w <= 320
                    h = w / aspect
                    h = Calc.GetValid16(h)
                    If h > 180 Then Exit Do
                    cbxResolution.Items.Add(CStr(w) + "x" + CStr(h))
                    w += 16
                Loop

            Case "MP4 PSP 3.30"
                Dim w As Integer = 160
                Dim h As Integer
                Do While w <= 480
                    h = w / aspect
                    h = Calc.GetValid16(h)
                    If h > 272 Then Exit Do
                    cbxResolution.Items.Add(CStr(w) + "x" + CStr(h))
                    w += 16
                Loop
                ' 480x272 is added only if the loop did not produce it; the two fixed sizes after
                ' it are added regardless of aspect.
                If Not cbxResolution.Items.Contains("480x272") Then cbxResolution.Items.Add("480x272")
                cbxResolution.Items.Add("352x480")
                cbxResolution.Items.Add("720x480")

            Case "MP4 iPod"
                Dim w As Integer = 160
                Dim h As Integer
                Do While w <= 320
                    h = w / aspect
                    h = Calc.GetValid16(h)
                    If h > 240 Then Exit Do
                    cbxResolution.Items.Add(CStr(w) + "x" + CStr(h))
                    w += 16
                Loop

            Case "MP4 iPod 640"
                Dim w As Integer = 160
                Dim h As Integer
                Do While w <= 640
                    h = w / aspect
                    h = Calc.GetValid16(h)
                    If h > 480 Then Exit Do
                    cbxResolution.Items.Add(CStr(w) + "x" + CStr(h))
                    w += 16
                Loop

            ' DV and MPEG-2 offer only fixed frame sizes, independent of the aspect.
            Case "MPEG-2 PAL", "AVI DV PAL"
                cbxResolution.Items.Add("720x576")
                cbxResolution.Items.Add("768x576")

            Case "MPEG-2 NTSC", "AVI DV NTSC"
                cbxResolution.Items.Add("720x480")

        End Select
    End Sub
#End Region

#Region "AVS_action"
    Private Sub AVS_action()
        Try
            Dim ext As String = Calc.GetExtension(inFile)
            ' Every pv setting is refreshed from the controls before any check, so the workers and
            ' GenAVS see the current choices.
            pv.Volume = cbxNormalize.Text
            pv.VDecoder = cbxVDecode.Text
            pv.OutputFormat = cbxFormat.Text
            pv.ADecoder = cbxADecode.Text
            pv.Audio = tbxAudioPath.Text

            'DVD индекс не создан - создаём
            If cbxVDecode.Text = "MPEG2Source" And ext <> "D2V" Then
                ' With MPEG2Source on a non-D2V input the DVD index must exist first. If it does
                ' not, the index worker starts and this call ends without running the action.
                If Not dvd.IndexExists(inFile, pv.DVDName) Then
                    DisableButtons()
                    wrkGenD2V.RunWorkerAsync()
                    Exit Sub
                Else
                    'обновляем путь к звуку, если функция не обновила при загрузке
                    tbxAudioPath.Text = dvd.GetIndexAudio(pv.index, pv.AudioTrack)
                    If tbxAudioPath.Text = "" Then tbxAudioPath.Text = dvd.GetRealTrack(pv.index)
                    pv.Audio = tbxAudioPath.Text
                End If
            End If

            ' These branches are exclusive, so at most one background job starts per call, and
            ' each returns before the script is touched. Audio is extracted for AVI with
            ' NicAC3Source when none is set. Otherwise the gain is measured once when
            ' normalization is on, a sample rate is known and the normalized preview is off.
            If ext = "AVI" And cbxADecode.Text = "NicAC3Source" And Not SoundExtracted And pv.Audio = "" Then
                DisableButtons()
                wrkExtractSound.RunWorkerAsync()
                Exit Sub
            ElseIf (Not chbxNormPreview.Checked) And (Gain = "0.0") And (Not GainDetected) And (pv.InputSampleRate <> "") And (cbxNormalize.Text <> "Disabled") Then
                DisableButtons()
                wrkGain.RunWorkerAsync()
                Exit Sub
            End If

            ' An existing script with the save name in TempPath is reused as it is; GenAVS runs
            ' only when that file is missing.
            If Not File.Exists(Settings.GetString("TempPath") & "\" & Calc.GetName(tbxSavePath.Text) & ".avs") Then
                GenAVS(tbxAudioPath.Text)
            End If

            If ButtonClick = "Preview" Then

                ' Preview.avs in TempPath is regenerated from the main script, with normalization
                ' set by chbxNormPreview, and shown in a modal player. Exit Sub then skips the
                ' final audio path write-back.
                Enc.RegenPreviewAVS(Settings.GetString("TempPath") & "\" & Calc.GetName(tbxSavePath.Text) & ".avs", chbxNormPreview.Checked)

                Dim playpv As New PreviewPlayer()
                playpv.aspect = Calc.ConvertToDecimal(cbxAspect.Text)
                playpv.res = cbxResolution.Text
                playpv.OpenFile(Settings.GetString("TempPath") & "\Preview.avs")
                playpv.ShowDialog()
                playpv.Close()
                playpv.Dispose()
                Exit Sub

            ElseIf ButtonClick = "EditAVS" Then
                Dim aProcMon As New Process()
                ' Opens the script in the bundled notepad under the application folder. The path
                ' is quoted so spaces survive, and Close only releases the handle while the editor
                ' keeps running.
                aProcMon.StartInfo.FileName = Application.StartupPath & "\apps\notepad\notepad.exe"
                aProcMon.StartInfo.Arguments = """" & Settings.GetString("TempPath") & "\" & Calc.GetName(tbxSavePath.Text) & ".avs"""
                aProcMon.Start()
                aProcMon.Close()
                aProcMon.Dispose()
            ElseIf ButtonClick = "SaveAVS" Then

                Dim s As New SaveFileDialog
                With s
                    .Filter = "AviSynth script|*.avs"
                    .Title = "Select script name:"
                    ' The suggested name places the script name in the folder of the last saved
                    ' script.
                    If Not Settings.GetString("AVSPath") = "" Then .FileName = (Calc.GetPath(Settings.GetString("AVSPath")) & "\" & Calc.GetName(tbxSavePath.Text) & ".avs")

                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' The chosen path is remembered before Enc.MoveAVS is called with it.
                        Settings.SetString("AVSPath", .FileName)
                        Enc.MoveAVS(tbxSavePath.Text, .FileName)
                    End If
                End With
            End If

            ' Writes pv.Audio back to the text box on every path that reaches here; Preview
            ' returns before this line.
            tbxAudioPath.Text = pv.Audio
        Catch ex As Exception
            ' Any exception is shown in a warning box titled with the form caption, and the action
            ' stops.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Text)
            Exit Sub
        End Try
    End Sub
#End Region

End Class
