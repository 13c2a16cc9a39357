Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Helpers for paths, sizes, times and lists. Paths arrive joined with "\" or "/", so both count as
''' separators.
''' </summary>
Public Class Calculate
    ''' <summary>
    ''' Both separators count, so a mixed path such as "C:\dvd/VIDEO_TS\a.vob" splits at whichever
    ''' comes last.
    ''' </summary>
    Private Shared ReadOnly Separators As Char() = New Char() {"\"c, "/"c}

    ''' <summary>
    ''' Takes the extension from the name part only, so a dot in a folder name is ignored:
    ''' "a.tar.gz" gives "GZ", and "film" or "film." gives "".
    ''' </summary>
    Public Shared Function GetExtension(ByVal FilePath As String) As String
        Dim name As String = GetFullName(FilePath)
        Dim i As Integer = name.LastIndexOf("."c)
        If i < 0 Then Return ""
        Return name.Substring(i + 1).ToUpperInvariant()
    End Function

    ''' <summary>
    ''' With no separator, LastIndexOfAny gives -1, so the whole string comes back; "C:\v\a.avi"
    ''' gives "a.avi".
    ''' </summary>
    Public Shared Function GetFullName(ByVal FilePath As String) As String
        Return FilePath.Substring(FilePath.LastIndexOfAny(Separators) + 1)
    End Function

    ''' <summary>
    ''' Strips only the last extension: "a.b.avi" gives "a.b", and ".avi" gives an empty name.
    ''' </summary>
    Public Shared Function GetName(ByVal FilePath As String) As String
        Dim name As String = GetFullName(FilePath)
        Dim i As Integer = name.LastIndexOf("."c)
        If i < 0 Then Return name
        Return name.Substring(0, i)
    End Function

    ''' <summary>
    ''' Gives the folder without a trailing separator: "C:\v\a.avi" gives "C:\v" and "C:\a.avi"
    ''' gives "C:". A separator at index 0 gives just that separator, and a bare name gives "".
    ''' </summary>
    Public Shared Function GetPath(ByVal FilePath As String) As String
        Dim i As Integer = FilePath.LastIndexOfAny(Separators)
        If i < 0 Then Return ""
        If i = 0 Then Return FilePath.Substring(0, 1)
        Return FilePath.Substring(0, i)
    End Function

    Public Shared Function RemoveExtention(ByVal FilePath As String) As String
        Dim ext As String = GetExtension(FilePath)
        ' A path ending in "." or with no extension only loses its trailing dots. Otherwise the
        ' extension's length plus one for the dot is cut, so "a.avi" (ext "AVI") gives "a"
        ' whatever the case of the extension.
        If FilePath.EndsWith(".") OrElse ext = "" Then Return FilePath.TrimEnd("."c)
        Return FilePath.Substring(0, FilePath.Length - ext.Length - 1)
    End Function

    Public Shared Function GetDrive(ByVal FilePath As String) As String
        Dim i As Integer = FilePath.IndexOf(":"c)
        ' Needs a colon after at least one character: "C:\x" gives "C:", while ":x" or a path with
        ' no colon gives "".
        If i > 0 Then Return FilePath.Substring(0, i + 1)
        Return ""
    End Function

    ''' <summary>The root of a mounted drive that holds a PSP folder, with a trailing separator, or "".</summary>
    Public Shared Function GetPSPDrive() As String
        For Each d As DriveInfo In DriveInfo.GetDrives()
            Dim root As String = d.RootDirectory.FullName
            ' The trailing separator lets root & "PSP" form a valid folder path.
            If Not root.EndsWith(Path.DirectorySeparatorChar) Then root &= Path.DirectorySeparatorChar
            ' A root that is only the separator is skipped. The first drive in GetDrives order
            ' that holds PSP wins, and Directory.Exists gives False rather than throwing for a
            ' drive that is not ready.
            If root <> Path.DirectorySeparatorChar AndAlso Directory.Exists(root & "PSP") Then Return root
        Next
        Return ""
    End Function

    Public Shared Function IsReadOnlyDir(ByVal Dir As String) As Boolean
        Try
            ' A fresh GUID name keeps the probe from overwriting an existing file; any failure,
            ' including a missing or invalid folder, counts as read-only.
            Dim test As String = Path.Combine(Dir, Guid.NewGuid().ToString() & ".tmp")
            File.WriteAllText(test, "")
            File.Delete(test)
            Return False
        Catch
            Return True
        End Try
    End Function

    Private Shared Function Field(ByVal Text As String, ByVal Separator As String, ByVal Index As Integer) As Integer
        ' Splits on the whole separator string and keeps empty parts, so indexes stay fixed:
        ' "720x576" with "x" gives 720 at index 0 and 576 at index 1. A missing or blank part
        ' gives 0.
        Dim parts As String() = Text.Split(New String() {Separator}, StringSplitOptions.None)
        If Index >= parts.Length OrElse parts(Index).Trim() = "" Then Return 0
        ' CInt rounds half to even, so a part of "720.5" gives 720 and "721.5" gives 722.
        Return CInt(ConvertToDecimal(parts(Index)))
    End Function

    Public Shared Function GetW(ByVal Text As String, ByVal Separator As String) As Integer
        Return Field(Text, Separator, 0)
    End Function

    Public Shared Function GetH(ByVal Text As String, ByVal Separator As String) As Integer
        Return Field(Text, Separator, 1)
    End Function

    Public Shared Function GetBW(ByVal Text As String, ByVal Separator As String) As Integer
        Return Field(Text, Separator, 2)
    End Function

    Public Shared Function GetBH(ByVal Text As String, ByVal Separator As String) As Integer
        Return Field(Text, Separator, 3)
    End Function

    Public Shared Function GetValid2(ByVal Value As Double) As Integer
        ' Rounds to the nearest multiple with halves going away from zero: 719 / 2 = 359.5, which
        ' rounds to 360 and gives 720. GetValid8 and GetValid16 work the same way.
        Return CInt(Math.Round(Value / 2, MidpointRounding.AwayFromZero)) * 2
    End Function

    Public Shared Function GetValid8(ByVal Value As Double) As Integer
        ' 100 / 8 = 12.5 rounds to 13, giving 104.
        Return CInt(Math.Round(Value / 8, MidpointRounding.AwayFromZero)) * 8
    End Function

    Public Shared Function GetValid16(ByVal Value As Double) As Integer
        Return CInt(Math.Round(Value / 16, MidpointRounding.AwayFromZero)) * 16
    End Function

    Public Shared Function IsValid8(ByVal Value As Integer) As Boolean
        ' Zero and negative multiples of 8 also pass, because Mod leaves 0 for them.
        Return Value Mod 8 = 0
    End Function

    ''' <summary>The leading number of the text, with "." or "," as the decimal mark: "1.765 (16:9)" gives 1.765.</summary>
    Public Shared Function ConvertToDecimal(ByVal Text As String) As Decimal
        ' Takes the first number anywhere in the text, not only at the start, and knows no
        ' thousands separator: "1,234.5" reads as 1.234. Text without digits gives 0.
        Dim m As Match = Regex.Match(Text, "-?\d+([.,]\d+)?")
        If Not m.Success Then Return 0
        Return Decimal.Parse(m.Value.Replace(",", "."), CultureInfo.InvariantCulture)
    End Function

    Public Shared Function SecondsToTime(ByVal Seconds As Double) As String
        ' Drops fractions of a second, and hours come from TotalHours so they go past 24: 90061
        ' seconds give "25:01:01".
        Dim t As TimeSpan = TimeSpan.FromSeconds(Math.Floor(Seconds))
        Return String.Format("{0:00}:{1:00}:{2:00}", Math.Floor(t.TotalHours), t.Minutes, t.Seconds)
    End Function

    Public Shared Function SecondsToTimeLine(ByVal Seconds As Double) As String
        ' Rounds to whole milliseconds first: 61.5 seconds give "00:01:01.500".
        Dim t As TimeSpan = TimeSpan.FromMilliseconds(Math.Round(Seconds * 1000))
        Return String.Format("{0:00}:{1:00}:{2:00}.{3:000}", Math.Floor(t.TotalHours), t.Minutes, t.Seconds, t.Milliseconds)
    End Function

    Public Shared Function GetTimeString() As String
        ' The invariant culture keeps the ":" separators that CalcTime parses back.
        Return DateTime.Now.ToString("HH:mm:ss", CultureInfo.InvariantCulture)
    End Function

    Public Shared Function CalcTime(ByVal StartTime As String, ByVal EndTime As String) As String
        Dim span As TimeSpan = TimeSpan.Parse(EndTime, CultureInfo.InvariantCulture) - TimeSpan.Parse(StartTime, CultureInfo.InvariantCulture)
        ' A negative span means the end fell after midnight, so one day is added: "23:50:00" to
        ' "00:10:00" gives "00:20:00".
        If span.Ticks < 0 Then span = span.Add(TimeSpan.FromDays(1))
        Return SecondsToTime(span.TotalSeconds)
    End Function

    ''' <summary>The delay in milliseconds that a demuxer wrote into an audio file name ("... DELAY -40ms.ac3").</summary>
    Public Shared Function GetDelay(ByVal AudioPath As String) As Integer
        ' Looks only at the file name, ignores case and takes the first match: "a DELAY -40ms.ac3"
        ' gives -40, and no match gives 0.
        Dim m As Match = Regex.Match(GetFullName(AudioPath), "DELAY\s*(-?\d+)\s*ms", RegexOptions.IgnoreCase)
        If Not m.Success Then Return 0
        Return CInt(m.Groups(1).Value)
    End Function

    ''' <summary>Joins a file list: "end" gives the stored form, any other separator a display name.</summary>
    Public Shared Function ArrayToList(ByVal List As ArrayList, ByVal Separator As String) As String
        Dim parts As New List(Of String)
        For Each item As Object In List
            ' The stored form keeps full paths; a display name keeps only the file names.
            If Separator = "end" Then parts.Add(CStr(item)) Else parts.Add(GetFullName(CStr(item)))
        Next
        ' Joined with "|", which ListToArray splits back.
        If Separator = "end" Then Return String.Join("|", parts.ToArray())
        ' An empty separator joins with "+": "C:\a.vob" and "C:\b.vob" with "" give "a.vob+b.vob".
        Return String.Join(If(Separator = "", "+", Separator), parts.ToArray())
    End Function

    Public Shared Function ListToArray(ByVal Text As String, ByVal FilePath As String) As ArrayList
        Dim list As New ArrayList
        For Each item As String In Text.Split("|"c)
            ' Empty items are dropped, so "a||b|" gives two items.
            If item <> "" Then list.Add(item)
        Next
        ' An empty list falls back to the single FilePath, so the result always holds at least one
        ' item.
        If list.Count = 0 Then list.Add(FilePath)
        Return list
    End Function

    Public Shared Function ValidateVOBName(ByVal FilePath As String) As Boolean
        ' Tests the file name only, whatever the folder: "VTS_01_1.VOB" passes and "VTS_1_1.VOB"
        ' does not.
        Return Regex.IsMatch(GetFullName(FilePath), "^VTS_\d\d_\d\.VOB$", RegexOptions.IgnoreCase)
    End Function

    Public Shared Function GetIfoPathFromVobPath(ByVal VobPath As String) As String
        ' Keeps the first seven characters of the name, so "VTS_01_1.VOB" gives "VTS_01_0.IFO" in
        ' the same folder. The name must be at least seven characters long, as every name that
        ' passes ValidateVOBName is.
        Return GetPath(VobPath) & "\" & GetName(VobPath).Substring(0, 7) & "0.IFO"
    End Function

    ''' <summary>The size in Mb at the end of a title line such as "02. 01:23:45 1234Mb".</summary>
    Public Shared Function GetSizeFromTitleString(ByVal Title As String) As Integer
        ' The number must sit at the very end and be followed by "Mb" in that case: "02. 01:23:45
        ' 1234Mb" gives 1234, and any other text gives 0.
        Dim m As Match = Regex.Match(Title, "(\d+)\s*Mb\s*$")
        If Not m.Success Then Return 0
        Return CInt(m.Groups(1).Value)
    End Function

    ''' <summary>The sample aspect ratio as the smallest "n:d" pair.</summary>
    Public Shared Function GetSARString(ByVal SAR As Decimal) As String
        Dim best As Integer = 1
        ' These starting values are replaced at d = 1, whose error is always below
        ' Decimal.MaxValue less the margin.
        Dim bestNum As Integer = CInt(SAR)
        Dim bestErr As Decimal = Decimal.MaxValue
        For d As Integer = 1 To 255
            Dim n As Integer = CInt(Math.Round(SAR * d))
            Dim err As Decimal = Math.Abs(SAR - CDec(n) / d)
            ' A later denominator wins only when it cuts the error by more than 0.0005, so the
            ' smallest good pair stays. For 1.0667 the error falls step by step until d = 15 gives
            ' n = 16 with almost no error; d = 30 cannot beat that, so the result is "16:15".
            If err < bestErr - 0.0005D Then
                best = d : bestNum = n : bestErr = err
            End If
        Next
        Return bestNum & ":" & best
    End Function
End Class
