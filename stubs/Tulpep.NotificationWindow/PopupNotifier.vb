' Stand-in for Tulpep.NotificationWindow's PopupNotifier (not served by NuGet): a small window with a title, a text
' and a close button that shows in the screen's lower right corner and closes after AnimationDuration.
Namespace Tulpep.NotificationWindow

    Public Class PopupNotifier
        Public Property TitleText As String = ""
        Public Property ContentText As String = ""
        Public Property IsRightToLeft As Boolean
        Public Property ShowCloseButton As Boolean = True
        Public Property ContentColor As Color = SystemColors.ControlText
        Public Property BodyColor As Color = SystemColors.Control
        Public Property ButtonBorderColor As Color = SystemColors.WindowFrame
        Public Property ButtonHoverColor As Color = SystemColors.Highlight
        Public Property AnimationDuration As Integer = 1000
        Public Property Delay As Integer = 3000

        Private _janela As Form

        Public Sub Popup()
            _janela = New Form With {.FormBorderStyle = FormBorderStyle.None, .ShowInTaskbar = False, .TopMost = True,
                .StartPosition = FormStartPosition.Manual, .Size = New Size(320, 110), .BackColor = BodyColor,
                .RightToLeft = If(IsRightToLeft, RightToLeft.Yes, RightToLeft.No)}
            Dim área As Rectangle = Screen.PrimaryScreen.WorkingArea
            _janela.Location = New Point(área.Right - _janela.Width - 8, área.Bottom - _janela.Height - 8)
            _janela.Controls.Add(New Label With {.Text = ContentText, .ForeColor = ContentColor, .Dock = DockStyle.Fill, .Padding = New Padding(8)})
            _janela.Controls.Add(New Label With {.Text = TitleText, .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold), .Dock = DockStyle.Top, .Height = 24, .Padding = New Padding(8, 6, 24, 0)})
            If ShowCloseButton Then
                Dim fechar As New Button With {.Text = "x", .FlatStyle = FlatStyle.Flat, .Size = New Size(22, 22), .Location = New Point(_janela.Width - 26, 4)}
                fechar.FlatAppearance.BorderColor = ButtonBorderColor
                fechar.FlatAppearance.MouseOverBackColor = ButtonHoverColor
                AddHandler fechar.Click, Sub() _janela.Close()
                _janela.Controls.Add(fechar)
                fechar.BringToFront()
            End If
            ' The window appears and vanishes at once, and it closes after Delay plus
            ' AnimationDuration milliseconds. Tulpep's notifier animates the window in and out
            ' over AnimationDuration.
            Dim tempo As New Timer With {.Interval = Math.Max(1, Delay + AnimationDuration)}
            AddHandler tempo.Tick, Sub()
                                       tempo.Stop()
                                       _janela.Close()
                                   End Sub
            _janela.Show()
            tempo.Start()
        End Sub

        Public Sub Hide()
            If _janela IsNot Nothing Then _janela.Close()
        End Sub
    End Class

End Namespace
