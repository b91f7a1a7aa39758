''' <summary>
''' The command forms that CommandLineCheck (Windows 8) and CommandLineCheck8_1 parse, shown for "/?".
''' </summary>
Public Class CommandLineHelp
    Inherits Form

    ''' <summary>
    ''' Builds the whole dialog in code with absolute coordinates, so the sizes below depend on each
    ''' other.
    ''' </summary>
    Public Sub New()
        Me.Text = "ValleDor - Command line"
        ' A fixed border with no maximise or minimise box keeps the 640×360 client area the layout
        ' is computed for.
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(640, 360)
        ' Setting DialogResult lets the button close the dialog when it is shown modally. Its
        ' right edge is 548 + 80 = 628, which lines up with the text box at 12 + 616.
        Dim Chiudi As New Button With {.Text = "Ok", .DialogResult = DialogResult.OK, .Location = New Point(548, 324), .Size = New Size(80, 26)}
        Controls.Add(Chiudi)
        ' Makes Enter press Ok.
        AcceptButton = Chiudi
        ' The monospaced font keeps the usage columns aligned. The lines are joined with vbCrLf
        ' because a multiline TextBox breaks lines on CR-LF. The box ends at y = 312, above the
        ' button at 324.
        Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Location = New Point(12, 12),
            .Size = New Size(616, 300), .Font = New Font(FontFamily.GenericMonospace, 9), .Text = String.Join(vbCrLf, {
            "Create a tile on Windows 8.1 (16 arguments):",
            "  ValleDor.exe ""Name"" ""Program"" ""Arguments"" ""Tile image"" ""Small image"" ""Tiny image""",
            "    ""Wide image"" ""Large image"" #TileColor #TextColor show|hide normal|admin",
            "    SingleInstance(no|yes) BackToStart(no|yes) HideProgram(no|yes) square|wide|large|tiny",
            "  The name has at most 50 characters; images, arguments and tiny, wide and large images may be """".",
            "",
            "Create a tile on Windows 8 (12 arguments):",
            "  ValleDor.exe ""Name"" ""Program"" ""Arguments"" ""Tile image"" ""Small image"" #TileColor #TextColor",
            "    show|hide normal|admin SingleInstance(no|yes) BackToStart(no|yes) HideProgram(no|yes)",
            "  The name has at most 20 characters.",
            "",
            "Colours are written as #RRGGBB.",
            "",
            "  ValleDor.exe -export ""Folder""   exports every tile to Folder",
            "  ValleDor.exe -import ""Folder""   imports the tiles exported in Folder",
            "  ValleDor.exe -debug             writes ValleDor_Debug.txt on the desktop",
            "  ValleDor.exe /?                 shows this help"})})
    End Sub

End Class
