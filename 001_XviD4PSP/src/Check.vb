Imports System.IO

''' <summary>
''' The start-up check: lists the programs under apps\ that the jobs run and that are missing.
''' The user goes on or quits (ExitForm).
''' </summary>
Public Class Check
    Inherits Form

    Public ExitForm As Boolean
    Private lbxMissing As New ListBox With {.Dock = DockStyle.Fill}

    Private Shared ReadOnly Programs() As String = {"x264\x264.exe", "mencoder\mencoder.exe", "MP4Box\MP4Box.exe",
        "lame\lame.exe", "neroAacEnc\neroAacEnc.exe", "DGMPGDec\DGIndex.exe"}

    Public Sub New()
        Text = "Missing programs"
        Size = New Size(420, 260)
        StartPosition = FormStartPosition.CenterScreen
        Dim btnContinue As New Button With {.Text = "Continue", .Dock = DockStyle.Bottom}
        Dim btnExit As New Button With {.Text = "Exit", .Dock = DockStyle.Bottom}
        AddHandler btnContinue.Click, Sub() Close()
        AddHandler btnExit.Click, Sub()
                                      ExitForm = True
                                      Close()
                                  End Sub
        Controls.AddRange(New Control() {lbxMissing, btnContinue, btnExit})
    End Sub

    ''' <summary>True when a program is missing; the list then holds their paths.</summary>
    Public Function CheckAll() As Boolean
        lbxMissing.Items.Clear()
        For Each p As String In Programs
            If Not File.Exists(Application.StartupPath & "\apps\" & p) Then lbxMissing.Items.Add("apps\" & p)
        Next
        Return lbxMissing.Items.Count > 0
    End Function
End Class
