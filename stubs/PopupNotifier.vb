Imports System.ComponentModel

''' <summary>
''' Stands in for the PopupNotifier component (not served by any registry): Popup shows a small
''' notice with title and content near the bottom right of the screen and closes it after a few
''' seconds. Only the members that the program sets or calls.
''' </summary>
Public Class PopupNotifier
    Inherits Component

    ''' <summary>Raised when the user clicks the notice's close mark.</summary>
    Public Event Close()

    Public BodyColor As Color = SystemColors.Control
    Public HeaderColor As Color = SystemColors.ActiveCaption
    Public TitleColor As Color = SystemColors.ControlText
    Public ContentFont As Font = SystemFonts.DefaultFont
    Public TitleFont As Font = SystemFonts.DefaultFont
    Public TitleText As String
    Public ContentText As String
    Public Image As Image
    Public ImagePosition As Point
    Public ImageSize As Size
    Public OptionsMenu As ContextMenuStrip
    Public Size As New Size(260, 90)
    Public TextPadding As Padding

    Private WithEvents timer As New Timer With {.Interval = 5000}
    Private notice As Form

    Private Class NoticeForm
        Inherits Form
        Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
            Get
                Return True
            End Get
        End Property
    End Class

    Public Sub Popup()
        Hide()
        notice = New NoticeForm With {.FormBorderStyle = FormBorderStyle.None, .ShowInTaskbar = False, .TopMost = True,
            .StartPosition = FormStartPosition.Manual, .Size = Size, .BackColor = BodyColor, .ContextMenuStrip = OptionsMenu}
        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
        notice.Location = New Point(area.Right - Size.Width - 8, area.Bottom - Size.Height - 8)
        Dim content As New Label With {.Dock = DockStyle.Fill, .Font = ContentFont, .Padding = TextPadding, .Text = ContentText}
        Dim header As New Label With {.Dock = DockStyle.Top, .Height = 22, .BackColor = HeaderColor, .ForeColor = TitleColor,
            .Font = TitleFont, .Text = If(TitleText, Application.ProductName)}
        Dim closer As New Label With {.Dock = DockStyle.Right, .Width = 20, .Text = "x", .Cursor = Cursors.Hand}
        AddHandler closer.Click, Sub() RaiseEvent Close()
        header.Controls.Add(closer)
        If Image IsNot Nothing Then notice.Controls.Add(New PictureBox With {.Image = Image, .Location = ImagePosition, .Size = ImageSize, .SizeMode = PictureBoxSizeMode.Zoom})
        notice.Controls.Add(content)
        notice.Controls.Add(header)
        notice.Show()
        timer.Start()
    End Sub

    Public Sub Hide()
        timer.Stop()
        If notice IsNot Nothing Then notice.Dispose()
        notice = Nothing
    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        Hide()
    End Sub
End Class
