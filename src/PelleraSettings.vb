''' <summary>
''' The settings: the colour a new tile starts with (one of the four modes that LoadSettings and
''' SaveSettings keep in ValleDor.ini) and the Start Menu that new tiles go to.
''' </summary>
Public Class PelleraSettings
    Inherits Form

    ''' <summary>
    ''' The four colour buttons share one group box, so checking one clears the others. MaxLength 6
    ''' matches the six hex digits that SalvaClick requires.
    ''' </summary>
    Private AutoColorScelta As New RadioButton With {.Text = "Default color (#2D8AEF)", .Location = New Point(10, 20), .AutoSize = True}
    Private CustomColorScelta As New RadioButton With {.Text = "Custom color  #", .Location = New Point(10, 45), .AutoSize = True}
    Private CustomColorTesto As New TextBox With {.Location = New Point(140, 43), .Size = New Size(70, 20), .MaxLength = 6}
    Private RandomColorScelta As New RadioButton With {.Text = "Random colors", .Location = New Point(10, 70), .AutoSize = True}
    Private LastColorScelta As New RadioButton With {.Text = "Last used color", .Location = New Point(10, 95), .AutoSize = True}
    ''' <summary>
    ''' These two sit in a separate group box, so they form their own exclusive pair and do not
    ''' clear the colour choice.
    ''' </summary>
    Private UtenteScelta As New RadioButton With {.Text = "Current user", .Location = New Point(10, 20), .AutoSize = True}
    Private TuttiScelta As New RadioButton With {.Text = "All users", .Location = New Point(10, 45), .AutoSize = True}

    Public Sub New()
        Me.Text = "ValleDor - Settings"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(300, 250)
        Dim Colori As New GroupBox With {.Text = "New tile color", .Location = New Point(10, 5), .Size = New Size(280, 125)}
        Colori.Controls.AddRange({AutoColorScelta, CustomColorScelta, CustomColorTesto, RandomColorScelta, LastColorScelta})
        Dim Cartella As New GroupBox With {.Text = "Create tiles for", .Location = New Point(10, 135), .Size = New Size(280, 75)}
        Cartella.Controls.AddRange({UtenteScelta, TuttiScelta})
        Dim Salva As New Button With {.Text = "Save", .Location = New Point(210, 217), .Size = New Size(80, 26)}
        AddHandler Salva.Click, AddressOf SalvaClick
        Controls.AddRange({Colori, Cartella, Salva})
        AddHandler Load, AddressOf PelleraSettingsLoad
    End Sub

    Sub PelleraSettingsLoad(ByVal sender As Object, ByVal e As EventArgs)
        ' Each button is checked only when its setting is exactly "True". If none is, no colour
        ' button starts checked.
        AutoColorScelta.Checked = MainForm.AutoColor = "True"
        CustomColorScelta.Checked = MainForm.CustomColor = "True"
        CustomColorTesto.Text = MainForm.CustomColorValue
        RandomColorScelta.Checked = MainForm.RandomColor = "True"
        LastColorScelta.Checked = MainForm.LastColor = "True"
        ' Any folder value other than "allusers", including an empty one, selects Current user.
        UtenteScelta.Checked = MainForm.UserTileFolder <> "allusers"
        TuttiScelta.Checked = MainForm.UserTileFolder = "allusers"
    End Sub

    ''' <summary>
    ''' A custom colour must be six hex digits, as LoadSettings reads it back.
    ''' </summary>
    Sub SalvaClick(ByVal sender As Object, ByVal e As EventArgs)
        ' The check runs only for the custom mode. For example, "2d8aef" passes and is stored as
        ' "2D8AEF", while "#2D8AE" fails, so nothing is saved and the dialog stays open.
        If CustomColorScelta.Checked And Not System.Text.RegularExpressions.Regex.IsMatch(CustomColorTesto.Text, "^[0-9A-Fa-f]{6}$") Then
            MainForm.PelleraMSG("Please type the custom color as six hex digits, such as 2D8AEF.", "Ok")
            Exit Sub
        End If
        ' Boolean.ToString gives "True" or "False", which matches the string comparisons in
        ' PelleraSettingsLoad and in the colour selection in MainForm.
        MainForm.AutoColor = AutoColorScelta.Checked.ToString
        MainForm.CustomColor = CustomColorScelta.Checked.ToString
        ' When another mode is chosen, the old custom value is kept, so it reappears the next time
        ' the dialog opens.
        If CustomColorScelta.Checked Then MainForm.CustomColorValue = CustomColorTesto.Text.ToUpper
        MainForm.RandomColor = RandomColorScelta.Checked.ToString
        MainForm.LastColor = LastColorScelta.Checked.ToString
        MainForm.UserTileFolder = If(TuttiScelta.Checked, "allusers", "currentuser")
        MainForm.SaveSettings()
        ' The settings are saved first. The new colour is then applied only in new-tile mode, so
        ' edit and convert modes keep their current colour.
        If MainForm.TaskAttuale = "Nuova Tile" Then MainForm.ColoreNuovaTile()
        Close()
    End Sub

End Class
