''' <summary>The program's name and version.</summary>
Public Class About
    Inherits Form

    Public Sub New()
        Text = "About"
        Size = New Size(300, 140)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        Dim btnOK As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
        ' Added before the Bottom-docked button, the Fill label keeps z-order index 0. It is
        ' docked last, fills only the space the button leaves, and takes its text from the
        ' assembly info.
        Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
            .Text = My.Application.Info.ProductName & " " & My.Application.Info.Version.ToString()})
        Controls.Add(btnOK)
        ' Enter presses OK, whose DialogResult closes the dialog.
        AcceptButton = btnOK
    End Sub
End Class
