''' <summary>
''' The accent strip along the bottom edge of the borderless main window. MainForm fades it with
''' itself; BackUpDialog hides it while a task runs.
''' </summary>
Public Class PelleraBottom
    Inherits Form

    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        BackColor = ColorTranslator.FromHtml("#2D8AEF")
        Opacity = 0
        AddHandler Shown, AddressOf PelleraBottomShown
    End Sub

    Sub PelleraBottomShown(ByVal sender As Object, ByVal e As EventArgs)
        Bounds = New Rectangle(MainForm.Left, MainForm.Bottom, MainForm.Width, 4)
    End Sub

End Class
