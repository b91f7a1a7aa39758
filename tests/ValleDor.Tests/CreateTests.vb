''' <summary>
''' Creates tiles as a user does, through the editor fields and the create button or through
''' command-line arguments, and checks what lands on disk: the numbered tile folder with its
''' launcher script and images, the bytes of the link file, and the record added to TileListTemp. It
''' also covers duplicate names, the messages for missing input, a missing default browser and the
''' Windows 8 layout. MakeTile and Picture are shared with the backup and list tests.
''' </summary>
Public Class CreateTests
    Inherits OnTheStandIn

    Shared Function Picture(ByVal Name As String, ByVal Width As Integer, ByVal Height As Integer) As String
        ' Calls with the same Name overwrite the same file in the temp folder.
        Dim File As String = Path.Combine(Path.GetTempPath(), Name & ".png")
        Using b As New Bitmap(Width, Height)
            Graphics.FromImage(b).Clear(Color.Orange)
            b.Save(File)
        End Using
        Return File
    End Function

    ''' <summary>Fills the editor and creates the tile in the chosen size, as a user does.</summary>
    Shared Sub MakeTile(ByVal f As ValleDor.MainForm, ByVal Name As String, ByVal Size As String, Optional ByVal Images As Boolean = True)
        f.textBox2.Text = Name
        f.textBox3.Text = "/usr/bin/tool.exe"
        f.textBox6.Text = "--open ""my file"""
        ' The square image is always given; the four others only when Images is True.
        f.textBox4.Text = Picture("square", 150, 150)
        If Images Then
            f.textBox5.Text = Picture("small", 30, 30)
            f.textBox7.Text = Picture("tiny", 70, 70)
            f.textBox8.Text = Picture("wide", 310, 150)
            f.textBox9.Text = Picture("large", 310, 310)
        End If
        f.label9.Text = "#12AB34"
        f.label14.Text = "#000000"
        f.checkBox3.Checked = True
        ' The Size answer is queued only when OsVersion is "Windows 8.1", and it must be queued
        ' before the click that asks for it.
        If f.OsVersion = "Windows 8.1" Then Reply(Size)
        f.button1.PerformClick()
    End Sub

    <Fact>
    Sub CreateTileMakesTheFolderTheLauncherTheImagesAndTheShortcut()
        Reset()
        Dim f = Start()
        MakeTile(f, "Tool", "Wide")
        ' The first tile after Reset gets folder 00000000, and later ones count up, as the
        ' duplicate test shows with 00000001.
        Dim Folder As String = ValleDorFolder & "00000000/"
        Dim Launcher As String = File.ReadAllText(Folder & "Launcher.vbs")
        Assert.Contains("strApp = ""/usr/bin/tool.exe""", Launcher)
        ' Quotes in the arguments are doubled for VBScript: --open "my file" is written as strArgs
        ' = "--open ""my file""".
        Assert.Contains("strArgs = ""--open """"my file""""""", Launcher)
        Assert.Contains("Win32_Process", Launcher)
        Assert.Equal({"EvnoZa0000000000000000000LargeTile.png", "EvnoZa0000000000000000000SquareTile.png", "EvnoZa0000000000000000000TinyTile.png",
                      "EvnoZa0000000000000000000WideTile.png", "EvnoZa00000000000000000SmallTile.png"},
                     Directory.GetFiles(Folder & "images", "*.png").Select(Function(i) Path.GetFileName(i)).OrderBy(Function(i) i, StringComparer.Ordinal))
        Dim Lnk As Byte() = File.ReadAllBytes(TileShortcuts & "Tool (ValleDor).lnk")
        Assert.Equal(&H4C, Lnk(0))
        Dim Text As String = BitConverter.ToString(Lnk)
        ' On Windows 8.1 the tile name is stored in the link as UTF-16 padded with spaces to 50
        ' characters; the Windows 8 test expects 20.
        Assert.Contains(BitConverter.ToString(System.Text.Encoding.Unicode.GetBytes("Tool".PadRight(50))), Text)
        ' The chosen background colour #12AB34 must show up in the link bytes after three zero
        ' bytes, and the #000000 one likewise.
        Assert.Contains("00-00-00-12-AB-34", Text)
        Assert.Contains("00-00-00-00-00-00", Text)
        Assert.Contains("13-00-00-00-01-00-00-00-15", Text)
        ' The stored target is the launcher inside the tile folder, written from the folder name
        ' down.
        Assert.Contains(BitConverter.ToString(System.Text.Encoding.Unicode.GetBytes("\00000000\Launcher.vbs")), Text)
        Assert.Equal("The Tile has been created", f.ToastText)
        ' TileListTemp items are fields joined by ".._ValleDor.._": name, program, arguments and
        ' folder, then the background colour.
        Dim Record As String() = Split(Part(f, "TileListTemp").Items(0).ToString, ".._ValleDor.._")
        Assert.Equal({"Tool", "/usr/bin/tool.exe", "--open ""my file""", "00000000", "#12AB34", "No", "Yes", "Yes"}, Record.Take(8))
        f.Close()
    End Sub

    <Fact>
    Sub CreateTileKeepsNamesApartAndRefusesAnEmptyNameOrAMissingImage()
        Reset()
        Dim f = Start()
        MakeTile(f, "Tool", "Square", False)
        MakeTile(f, "Tool", "Square", False)
        ' Making the same name twice gives the second link a " (2)" suffix and the next folder
        ' number.
        Assert.True(File.Exists(TileShortcuts & "Tool (ValleDor) (2).lnk"))
        Assert.True(File.Exists(ValleDorFolder & "00000001/Launcher.vbs"))
        ' A tile made without a wide image still gets a wide tile image file.
        Assert.True(File.Exists(ValleDorFolder & "00000001/images/EvnoZa0000000000000000000WideTile.png"))
        Reply("Square", "Ok", "Ok", "Ok")
        f.textBox2.Text = ""
        f.button1.PerformClick()
        ' One click with an empty name gives these three messages, in this order.
        Assert.Equal({"Please insert the tile name.", "Please choose a program/folder/website.", "Please choose the tile image."}, Messages)
        f.textBox2.Text = "Other"
        f.textBox3.Text = "/usr/bin/other"
        f.textBox4.Text = "/nothing/here.png"
        Reply("Square", "OK")
        f.button1.PerformClick()
        ' Messages keeps growing across clicks, so the fourth entry is the missing-image message,
        ' and nothing is created for that tile.
        Assert.Equal("Image /nothing/here.png not found.", Messages(3))
        Assert.False(Directory.Exists(ValleDorFolder & "00000002"))
        Assert.Equal(2, Directory.GetFiles(TileShortcuts).Length)
        ' With no default browser left, the browser fix says so and writes nothing for the browser it saw before.
        Dim Choice As String = "Software\Microsoft\Windows\Shell\Associations\UrlAssociations\http\UserChoice"
        ' Removing the UserChoice ProgId leaves no default browser, and removing the browser
        ' class's AppUserModelId lets the test check that nothing is written back to it.
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Choice, True).DeleteValue("ProgId")
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Classes\StandInBrowserURL", True).DeleteValue("AppUserModelId")
        Try
            f.textBox2.Text = "Third"
            f.textBox4.Text = Picture("square", 150, 150)
            Reply("Square", "OK")
            f.button1.PerformClick()
        Finally
            ' Only the ProgId is put back, in Finally so that a failed click still restores it;
            ' the AppUserModelId stays removed for the assert below.
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Choice, True).SetValue("ProgId", "StandInBrowserURL")
        End Try
        Assert.Equal("Error 1", Messages(4))
        ' The tile is still created after the "Error 1" message.
        Assert.True(File.Exists(TileShortcuts & "Third (ValleDor).lnk"))
        Assert.Null(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Classes\StandInBrowserURL", "AppUserModelId", Nothing))
        f.Close()
    End Sub

    <Fact>
    Sub TheCommandLineCreatesATileWithoutTheWindow()
        Reset()
        ' There are sixteen positional arguments, and with "hide" in the eleventh place the
        ' launcher is expected to hold "^{ESCAPE}".
        CommandLine("Cmd Tile", "/usr/bin/tool.exe", "-x", CreateTests.Picture("square", 150, 150), "", "", "", "", "#ABCDEF", "#FFFFFF", "hide", "normal", "no", "yes", "no", "large")
        Dim f = Start()
        ' Given arguments, the program creates the tile and closes, so the form comes back
        ' disposed.
        Assert.True(f.IsDisposed)
        Dim Text As String = BitConverter.ToString(File.ReadAllBytes(TileShortcuts & "Cmd Tile (ValleDor).lnk"))
        Assert.Contains("00-00-00-AB-CD-EF", Text)
        Assert.Contains("13-00-00-00-02-00-00-00-15", Text)
        Assert.Contains("0E-00-00-00-00-13-00-00-00-42", Text)
        Assert.Contains("^{ESCAPE}", File.ReadAllText(ValleDorFolder & "00000000/Launcher.vbs"))
        Reset()
        ' The same place holding "sideways" must give an Invalid argument message, answered OK,
        ' and leave no link behind.
        CommandLine("Bad", "/usr/bin/tool.exe", "", "", "", "", "", "", "#ABCDEF", "#FFFFFF", "sideways", "normal", "no", "no", "no", "large")
        Reply("OK")
        Start()
        Assert.Contains("Invalid argument: sideways", Messages.Single())
        Assert.Empty(Directory.GetFiles(TileShortcuts))
    End Sub

    <Fact>
    Sub CreateTileOnWindows8()
        ' Build 9200 makes OsVersion report Windows 8, so the older layout is written: one image
        ' with an all-zero name and a resources.pri file.
        Reset("9200")
        Dim f = Start()
        Assert.Equal("Windows 8", f.OsVersion)
        MakeTile(f, "Eight", "Square", False)
        Dim Text As String = BitConverter.ToString(File.ReadAllBytes(TileShortcuts & "Eight (ValleDor).lnk"))
        Assert.Contains(BitConverter.ToString(System.Text.Encoding.Unicode.GetBytes("Eight".PadRight(20))), Text)
        Assert.True(File.Exists(ValleDorFolder & "00000000/images/00000000000000000000000000000000000.png"))
        Assert.True(File.Exists(ValleDorFolder & "00000000/resources.pri"))
        Assert.Equal("Eight", Split(Part(f, "TileListTemp").Items(0).ToString, ".._ValleDor.._")(0))
        f.Close()
    End Sub

End Class
