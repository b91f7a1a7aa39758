''' <summary>
''' Covers the three sources a tile can come from: Start-menu shortcuts, the built-in quick list and
''' store apps. Shortcut writes a .lnk through the WScript.Shell COM object and is also used by
''' SearchTests. Each test selects an entry, checks the editor fields it fills, then queues the
''' Square menu reply before clicking button1, since conversion opens that menu, and reads the new
''' tile's fields from TileListTemp. Store apps can also become desktop and taskbar shortcuts.
''' </summary>
Public Class SourcesTests
    Inherits OnTheStandIn

    Shared Sub Shortcut(ByVal Link As String, ByVal Target As String, ByVal Arguments As String)
        ' Reset recreates only the Programs root, so nested folders such as Tools must be made
        ' here.
        Directory.CreateDirectory(Path.GetDirectoryName(Link))
        Dim Shell = CreateObject("WScript.Shell")
        Dim s = Shell.CreateShortcut(Link)
        s.TargetPath = Target
        s.Arguments = Arguments
        s.Save()
    End Sub

    <Fact>
    Sub StartMenuShortcutsAreListedAndConvertedToTiles()
        Reset()
        Dim Own As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/Microsoft/Windows/Start Menu/Programs/Tools/Lister.lnk"
        ' One per-user and one all-users shortcut: both must be listed.
        Dim Everyone As String = Drive & "/ProgramData/Microsoft/Windows/Start Menu/Programs/Shell.lnk"
        Shortcut(Own, "/bin/ls", "-la /tmp")
        Shortcut(Everyone, "/bin/sh", "")
        Dim f = Start()
        f.BConvShortClick(Nothing, EventArgs.Empty)
        Dim List As ListBox = Part(f, "ShortcutList")
        Assert.Equal({"Lister", "Shell"}, List.Items.Cast(Of String).OrderBy(Function(n) n))
        List.SelectedItem = "Lister"
        Assert.Equal({"Lister", "/bin/ls", "-la /tmp", "Associated Icon"}, {f.textBox2.Text, f.textBox3.Text, f.textBox6.Text, f.textBox4.Text})
        Assert.NotNull(f.pictureBox19.BackgroundImage)
        Assert.Equal("Convert to Tile", f.button1.Text)
        ' Checked so conversion deletes the source .lnk, as asserted below.
        Part(f, "DeleteCheckbox").Checked = True
        Reply("Square")
        f.button1.PerformClick()
        Assert.Equal("The Shortcut has been converted", f.ToastText)
        Assert.False(File.Exists(Own))
        ' TileListTemp entries join their fields with .._ValleDor.._; the first three are name,
        ' target and arguments.
        Assert.Equal({"Lister", "/bin/ls", "-la /tmp"}, Split(f.TileListTemp.Items(0).ToString, ".._ValleDor.._").Take(3))
        Assert.True(File.Exists(ValleDorFolder & "00000000/images/EvnoZa0000000000000000000SquareTile.png"))
        ' The converted shortcut drops out of the list, leaving only Shell.
        Assert.Equal({"Shell"}, List.Items.Cast(Of String))
        f.Close()
    End Sub

    <Fact>
    Sub EveryQuickListEntryFillsTheEditorAndOneBecomesATile()
        Reset()
        Dim f = Start()
        f.QuickListManagerClick(Nothing, EventArgs.Empty)
        Dim List As ListBox = Part(f, "SpecialItemsList")
        For i As Integer = 0 To List.Items.Count - 1
            List.SelectedIndex = i
            Assert.NotEqual("", f.textBox3.Text)
            Assert.StartsWith("ValleDor: ", f.textBox4.Text)
            ' The icon fields name embedded resources: swapping the ValleDor: prefix for ValleDor.
            ' gives the manifest resource name.
            Assert.NotNull(f.GetType().Assembly.GetManifestResourceStream(f.textBox4.Text.Replace("ValleDor: ", "ValleDor.")))
            Assert.NotNull(f.GetType().Assembly.GetManifestResourceStream(f.textBox5.Text.Replace("ValleDor: ", "ValleDor.")))
        Next
        List.SelectedItem = "Desktop"
        ' Separators are normalised on both sides since the paths may mix / and \.
        Assert.Equal(ValleDorFolder.Replace("/", "\") & "WinAppsDefault.vbs", f.textBox3.Text.Replace("/", "\"))
        Assert.Equal("", f.textBox6.Text)
        List.SelectedItem = "Regedit"
        Assert.Equal(Environment.GetEnvironmentVariable("windir") & "\regedit.exe", f.textBox3.Text)
        Reply("Square")
        f.button1.PerformClick()
        Assert.Equal("Regedit", Split(f.TileListTemp.Items(0).ToString, ".._ValleDor.._")(0))
        Assert.True(File.Exists(ValleDorFolder & "00000000/images/EvnoZa00000000000000000SmallTile.png"))
        f.Close()
    End Sub

    <Fact>
    Sub StoreAppsBecomeTilesDesktopShortcutsAndTaskbarPins()
        Reset()
        Dim f = Start()
        f.BottoneWinAppClick(Nothing, EventArgs.Empty)
        Dim List As ListBox = Part(f, "WindowsAppList")
        Assert.Equal({"Notes", "Weather"}, List.Items.Cast(Of String).OrderBy(Function(n) n))
        List.SelectedItem = "Weather"
        Assert.Equal("shell:AppsFolder\contoso.weather_8wekyb3d8bbwe!App", f.textBox6.Text)
        Assert.EndsWith("WinAppsDefault.vbs", f.textBox3.Text)
        f.textBox4.Text = CreateTests.Picture("square", 150, 150)
        Reply("Square")
        f.button1.PerformClick()
        Dim Tile As String() = Split(f.TileListTemp.Items(0).ToString, ".._ValleDor.._")
        ' Field 0 is the name and field 2 the arguments; the target is the launcher script, which
        ' must now exist in the program folder.
        Assert.Equal({"Weather", "shell:AppsFolder\contoso.weather_8wekyb3d8bbwe!App"}, {Tile(0), Tile(2)})
        Assert.True(File.Exists(ValleDorFolder & "WinAppsDefault.vbs"))
        List.SelectedItem = "Notes"
        ' One Ok for each message box, in the order the two clicks open them.
        Reply("Ok", "Ok")
        f.CreateShortcutWinAppClick(Nothing, EventArgs.Empty)
        f.CreateTaskBarAppClick(Nothing, EventArgs.Empty)
        Assert.Equal({"The shortcut ""Notes"" has been created on your desktop", "The shortcut ""Notes"" has been created on your taskbar"}, Messages)
        Dim Shell = CreateObject("WScript.Shell")
        Dim OnDesktop = Shell.CreateShortcut(Desktop & "/Notes.lnk")
        Assert.EndsWith("WinAppsDefault.vbs", OnDesktop.TargetPath)
        Assert.Equal("shell:AppsFolder\contoso.notes_8wekyb3d8bbwe!App", OnDesktop.Arguments)
        ' IconLocation is path,index; the file part must exist.
        Assert.True(File.Exists(OnDesktop.IconLocation.Split(","c)(0).Replace("\", "/")))
        ' The pinned shortcut carries a (ValleDor) suffix in its name.
        Dim Pinned As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/Microsoft/Internet Explorer/Quick Launch/User Pinned/TaskBar/Notes (ValleDor).lnk"
        Assert.Equal("shell:AppsFolder\contoso.notes_8wekyb3d8bbwe!App", Shell.CreateShortcut(Pinned).Arguments)
        f.Close()
    End Sub

End Class
