<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MediaInfoGUI
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tbxInfo = New System.Windows.Forms.TextBox
        Me.btnOpen = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'tbxInfo
        '
        Me.tbxInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbxInfo.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.tbxInfo.Multiline = True
        Me.tbxInfo.Name = "tbxInfo"
        Me.tbxInfo.ReadOnly = True
        Me.tbxInfo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tbxInfo.TabIndex = 1
        Me.tbxInfo.WordWrap = False
        '
        'btnOpen
        '
        Me.btnOpen.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(560, 25)
        Me.btnOpen.TabIndex = 0
        Me.btnOpen.Text = "Open..."
        '
        'MediaInfoGUI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 480)
        Me.Controls.Add(Me.tbxInfo)
        Me.Controls.Add(Me.btnOpen)
        Me.Name = "MediaInfoGUI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MediaInfo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbxInfo As System.Windows.Forms.TextBox
    Friend WithEvents btnOpen As System.Windows.Forms.Button
End Class
