Imports Microsoft.Win32

''' <summary>
''' Program settings, kept in the user's registry hive so that they persist between runs and every
''' instance sees the same values. A key that was never written reads as its default.
''' </summary>
Public Class Settings
    Private Const KeyPath As String = "Software\XviD4PSP"

    Private Shared ReadOnly Property Defaults() As Dictionary(Of String, String)
        Get
            Dim d As New Dictionary(Of String, String)
            d("TempPath") = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "XviD4PSP" & IO.Path.DirectorySeparatorChar & "temp")
            d("SavePath") = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            d("Language") = "English"
            d("ProcessPriority") = "Normal"
            For Each k As String In New String() {"EnablePopup", "AutoSAR", "AutoAutocrop", "NormalizeOnPreview"}
                d(k) = "True"
            Next
            For Each k As String In New String() {"AddJobInfo", "AddFullAVS", "AddAVSInfo", "AddInputFileInfo", "DisableAVSCheck", _
                                                  "DontDeleteIndex", "AutoInterlace", "DontShowWarnings", "AutoLoadSubs"}
                d(k) = "False"
            Next
            Return d
        End Get
    End Property

    Public Shared Function GetString(ByVal Key As String) As String
        ' OpenSubKey opens the key read-only and gives Nothing when nothing has been saved yet,
        ' which leads to the defaults below.
        Using rk As RegistryKey = Registry.CurrentUser.OpenSubKey(KeyPath)
            If rk IsNot Nothing Then
                Dim v As Object = rk.GetValue(Key)
                If v IsNot Nothing Then Return CStr(v)
            End If
        End Using
        ' Defaults builds a new dictionary on each read, so callers cannot change it. A key it
        ' lacks, such as "Foo", gives "".
        Dim d As Dictionary(Of String, String) = Defaults
        If d.ContainsKey(Key) Then Return d(Key)
        Return ""
    End Function

    Public Shared Sub SetString(ByVal Key As String, ByVal Value As String)
        ' CreateSubKey opens the key or creates it, so the first write on a fresh profile works.
        Using rk As RegistryKey = Registry.CurrentUser.CreateSubKey(KeyPath)
            rk.SetValue(Key, Value)
        End Using
    End Sub

    Public Shared Sub ResetAllSettings()
        ' With False, a missing key raises nothing. Afterwards every GetString returns its
        ' default.
        Registry.CurrentUser.DeleteSubKeyTree(KeyPath, False)
        ' TempPath now reads its default folder, so that folder is created. CreateDirectory does
        ' nothing when it already exists.
        IO.Directory.CreateDirectory(GetString("TempPath"))
    End Sub
End Class
