' Builds x264 command-line arguments from the preview form's combo boxes and writes one argument
' string per encoding pass into up to three text boxes. Setx264CLI takes the rate mode from the
' preset name, then adds aspect, format, speed, matrix and thread options. It uses the shared Calc
' and Settings fields, which need to hold instances when it runs.
Imports System.Text

Partial Public Class Preview
    Inherits System.Windows.Forms.Form

    Dim Calc As Calculate
    Dim Settings As Settings

#Region "x264"
    Private Sub Setx264CLI()
        Dim sCLI As String
        Dim sFake1stPass As String
        ' Only the first six characters are kept, so a preset starting "2-pass" compares as
        ' "2-pass".
        Dim sPreset As String = cbxCodecPreset2.Text.Remove(6)
        sCLI = ""
        sFake1stPass = ""
        If sPreset = "Quanti" Then
            sCLI &= "--crf " & cbxVBitrate.Text
        Else
            sCLI &= "--bitrate " & cbxVBitrate.Text
        End If
        Dim AR As Decimal = Calc.ConvertToDecimal(cbxAspect.Text)
        Dim PARe As Decimal = Calc.GetW(cbxResolution.Text, "x") / Calc.GetH(cbxResolution.Text, "x")
        ' The frame ratio divides width by height. For example, a display aspect of 1.7778 with
        ' 640x480 (1.3333) gives a SAR of 1.3333.
        Dim SAR As Decimal = AR / PARe
        Dim sSAR As String = "1:1"
        ' Square pixels (1:1) are written unless aspect fixing is disabled and AutoSAR is on.
        If cbxAspectFix.Text = "Disabled" And Settings.GetString("AutoSAR") = True Then sSAR = Calc.GetSARString(SAR)
        sCLI &= " --sar " & sSAR & " -A all --aud"
        ' Each device format adds its own level, reference and B-frame limits. Unlisted formats
        ' add nothing here.
        Select Case cbxFormat.Text
            Case "MP4 iPod"
                sCLI &= " --level 1.3 --no-cabac"
            Case "MP4 iPod 640"
                sCLI &= " --level 3.0 --no-cabac"
            Case "MP4 PSP 3.03 OE"
                sCLI &= " --level 2.1 --ref 2 --mixed-refs --bframes 1 --direct auto"
            Case "MP4 PSP 3.30"
                sCLI &= " --level 3.0 --ref 2 --mixed-refs --bframes 3 --direct auto"
            Case "MP4 PS3"
                sCLI &= " --level 4.1 --ref 3 --mixed-refs --bframes 3 --direct auto"
            Case "PMP AVC"
                sCLI &= " --level 3.0 --ref 2 --mixed-refs --direct auto --pictiming"
            Case "MP4"
                sCLI &= " --ref 3 --mixed-refs --bframes 3 --direct auto"
        End Select
        ' The first-pass string takes the base options before any speed preset is added, so pass 1
        ' always runs with the fastest analysis.
        sFake1stPass = sCLI & " --analyse none --me dia --subme 1"
        ' These checks use Contains and are independent, so every matching keyword appends its
        ' options.
        If cbxCodecPreset2.Text.Contains("Turbo") Then
            sCLI &= " --analyse none --me dia --subme 1"
        End If
        If cbxCodecPreset2.Text.Contains("Ultra") Then
            sCLI &= " --analyse p8x8,b8x8,i4x4,p4x4 --subme 6 --me umh --b-rdo --bime --weightb --trellis 1"
        End If
        If cbxCodecPreset2.Text.Contains("Extreme") Then
            sCLI &= " --analyse p8x8,b8x8,i4x4,p4x4 --subme 7 --me umh --b-rdo --bime --weightb --trellis 1"
        End If
        Dim si As New SysInfo
        Dim sThreads As String = " --threads " & si.Get_Processors_Number
        If cbxMatrix.Text <> "" And cbxMatrix.Text <> "Default" Then
            Dim sMatrix As String = ""
            ' The matrix options go into both the real and the first-pass strings.
            sMatrix &= " --cqmfile """ & Application.StartupPath & "\apps\x264\cmatrix\" & cbxMatrix.Text & ".cfg"""
            sMatrix &= " --aq-strength 0.5 --aq-sensitivity 15.0"
            If cbxMatrix.Text = "M4G HighDetail V3.1" Then sMatrix &= " --deadzone-inter 6 --deadzone-intra 6"
            sCLI &= sMatrix
            sFake1stPass &= sMatrix
        End If
        If sPreset = "Quanti" Then
            tbxVideoCLI.Text = sCLI & sThreads
            tbxVideoCLI2.Text = ""
            tbxVideoCLI3.Text = ""
        End If
        If sPreset = "1-pass" Then
            tbxVideoCLI.Text = sCLI & sThreads
            tbxVideoCLI2.Text = ""
            tbxVideoCLI3.Text = ""
        End If
        If sPreset = "2-pass" Then
            tbxVideoCLI.Text = "--pass 1 --stats .stats " & sFake1stPass & sThreads
            tbxVideoCLI2.Text = "--pass 2 --stats .stats " & sCLI & sThreads
            tbxVideoCLI3.Text = ""
        End If
        ' All passes share one ".stats" file. Box 2 holds pass 3 and box 3 holds pass 2. Unmatched
        ' presets leave all boxes unchanged.
        If sPreset = "3-pass" Then
            tbxVideoCLI.Text = "--pass 1 --stats .stats " & sFake1stPass & sThreads
            tbxVideoCLI2.Text = "--pass 3 --stats .stats " & sCLI & sThreads
            tbxVideoCLI3.Text = "--pass 2 --stats .stats " & sCLI & sThreads
        End If
    End Sub
#End Region
End Class
