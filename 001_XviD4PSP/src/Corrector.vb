''' <summary>Asks for the frame rate when the source gave none; the choice is read from cbxFPS.Text.</summary>
Public Class Corrector
    Inherits Form

    ''' <summary>
    ''' Public so the caller reads the chosen rate from Text after ShowDialog.
    ''' </summary>
    Public cbxFPS As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList}

    Public Sub New()
        Text = "Frame rate not found"
        Size = New Size(260, 120)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        cbxFPS.Items.AddRange(New String() {"15.000", "23.976", "24.000", "25.000", "29.970", "30.000", "50.000", "59.940"})
        ' In a DropDownList only an item's text can be set, so this selects "25.000" as the
        ' default.
        cbxFPS.Text = "25.000"
        Dim btnOK As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
        Controls.Add(cbxFPS)
        ' Added after the combo box, this Top-docked label is docked first and so sits above it.
        Controls.Add(New Label With {.Dock = DockStyle.Top, .Text = "Frame rate of the source:"})
        Controls.Add(btnOK)
        AcceptButton = btnOK
    End Sub
End Class
