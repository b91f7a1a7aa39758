''' <summary>
''' A short notice in the corner of the screen: it shows MainForm.ToastText, then closes itself.
''' </summary>
Public Class PelleraToastNotification
    Inherits Form

    ''' <summary>
    ''' The toast stays on screen for one 2500 ms tick, about 2.5 seconds.
    ''' </summary>
    Private WithEvents Chiusura As New Timer With {.Interval = 2500}

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        ShowInTaskbar = False
        TopMost = True
        StartPosition = FormStartPosition.Manual
        BackColor = ColorTranslator.FromHtml("#2D8AEF")
        Size = New Size(300, 60)
        ' The text is read once, here, so MainForm.ToastText must be set before the toast is
        ' created.
        Controls.Add(New Label With {.Dock = DockStyle.Fill, .ForeColor = Color.White, .TextAlign = ContentAlignment.MiddleCenter,
            .Font = New Font("Arial", 11), .Text = MainForm.ToastText})
        ' With a working area whose right edge is at 1920 and bottom at 1040, the toast is placed
        ' at (1600, 960).
        Location = New Point(Screen.PrimaryScreen.WorkingArea.Right - Width - 20, Screen.PrimaryScreen.WorkingArea.Bottom - Height - 20)
        Chiusura.Start()
    End Sub

    Sub ChiusuraTick(ByVal sender As Object, ByVal e As EventArgs) Handles Chiusura.Tick
        Chiusura.Stop()
        Close()
    End Sub

End Class
