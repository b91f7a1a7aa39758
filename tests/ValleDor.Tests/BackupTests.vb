''' <summary>
''' Covers the backup dialog and the -export and -import command lines. Tiles exported from the
''' window and from the command line are imported after a Reset and must come back with the same
''' record fields and images. An import pointed at the wrong folder must report it. Remove must
''' delete the tiles, their folders and the links made for them, then close the window on Done.
''' </summary>
Public Class BackupTests
    Inherits OnTheStandIn

    ''' <summary>
    ''' Finds the dialog by its form name; the tests poll it through Pump because its first button
    ''' reads "Done" only once the job ends.
    ''' </summary>
    Shared Function Dialog() As Form
        Return Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(d) d.Name = "BackUpDialog")
    End Function

    <Fact>
    Sub ExportedTilesAreImportedOnAFreshMachine()
        Reset()
        Dim f = Start()
        CreateTests.MakeTile(f, "Alpha", "Square")
        f.label9.Text = "#ABCDEF"
        CreateTests.MakeTile(f, "Beta", "Square", False)
        Dim Before As List(Of String()) = ListTests.Records(f)
        ' From the window: Export into the folder that the folder dialog offers, the desktop.
        Reply("Export", "OK")
        f.BottoneDebugClick(Nothing, EventArgs.Empty)
        Pump(Function() Dialog() IsNot Nothing AndAlso Dialog().Controls.OfType(Of Button).First().Text = "Done", 15000)
        Assert.Equal("Done", Dialog().Controls.OfType(Of Button).First().Text)
        Assert.Equal(2, Directory.GetFiles(Desktop & "/ValleDor exported tiles", "*.xml").Length)
        Dialog().Controls.OfType(Of Button).First().PerformClick()
        f.Close()
        ' A new, uniquely named temp folder, so a run never finds files left by an earlier one.
        Dim Backup As String = Path.Combine(Path.GetTempPath(), "valledor-backup-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Backup)
        CommandLine("-export", Backup)
        ' With -export on the command line the program does its work and closes, so Start hands
        ' back an already disposed form.
        Assert.True(Start().IsDisposed)
        Dim Exported As String = Backup & "/ValleDor exported tiles/"
        Assert.Equal(2, Directory.GetFiles(Exported, "*.xml").Length)
        ' Ten files means five images for each of the two tiles, Beta included, though it was made
        ' without its own extra images.
        Assert.Equal(10, Directory.GetFiles(Exported & "Tile Images").Length)

        ' Reset before the import, so the tiles can only come back from the exported files.
        Reset()
        CommandLine("-import", Exported)
        Assert.True(Start().IsDisposed)
        CommandLine()
        f = Start()
        Dim After As List(Of String()) = ListTests.Records(f)
        Assert.Equal(2, After.Count)
        For Each Tile As String() In Before
            Dim Again As String() = After.Single(Function(t) t(0) = Tile(0))
            ' Tiles are paired by field 0, the name; field 3, the folder name, is used only to
            ' find the images, and only the listed fields must match.
            For Each Field As Integer In {1, 2, 4, 5, 6, 7, 10, 11, 12}
                Assert.Equal(Tile(Field), Again(Field))
            Next
            Assert.Equal(5, Directory.GetFiles(ValleDorFolder & Again(3) & "/images", "EvnoZa*.png").Length)
        Next
        f.Close()

        Reset()
        ' Backup holds the export one folder down, inside "ValleDor exported tiles", so importing
        ' Backup itself must fail with the message below.
        CommandLine("-import", Backup)
        ' "Close" only ends a dialog that stayed open after the message.
        Reply("Ok", "Close")
        Assert.True(Start().IsDisposed)
        Assert.Equal("Tiles data not found, please select another folder.", Messages(0))
    End Sub

    <Fact>
    Sub RemoveDeletesTilesFoldersAndLinksAndEndsOnDone()
        Reset()
        Dim f = Start()
        CreateTests.MakeTile(f, "Gone", "Square", False)
        f.BottoneWinAppClick(Nothing, EventArgs.Empty)
        Part(f, "WindowsAppList").SelectedItem = "Notes"
        ' Both Ok answers are for the desktop shortcut and the taskbar pin made for Notes, which
        ' Remove must clear as well.
        Reply("Ok", "Ok")
        f.CreateShortcutWinAppClick(Nothing, EventArgs.Empty)
        f.CreateTaskBarAppClick(Nothing, EventArgs.Empty)
        Dim Pins As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/Microsoft/Internet Explorer/Quick Launch/User Pinned/TaskBar"
        Assert.Single(Directory.GetFiles(Pins))
        Assert.Single(Directory.GetFiles(Desktop))
        ' Copies of the tile's link go into a Start Menu subfolder for the user and one for all
        ' users, so Remove must look below the top level.
        Dim Nested As String() = {Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/Microsoft/Windows/Start Menu/Programs/Tools/Mine (ValleDor).lnk",
                                  Drive & "/ProgramData/Microsoft/Windows/Start Menu/Programs/Tools/Shared (ValleDor).lnk"}
        For Each Link As String In Nested
            Directory.CreateDirectory(Path.GetDirectoryName(Link))
            File.Copy(TileShortcuts & "Gone (ValleDor).lnk", Link)
        Next
        Reply("Remove", "Yes")
        f.BottoneDebugClick(Nothing, EventArgs.Empty)
        Pump(Function() Dialog() IsNot Nothing AndAlso Dialog().Controls.OfType(Of Button).First().Text = "Done", 15000)
        Assert.False(Directory.Exists(ValleDorFolder))
        Assert.False(Directory.Exists(TileShortcuts))
        Assert.Empty(Directory.GetFiles(Desktop))
        Assert.Empty(Directory.GetFiles(Pins))
        Assert.False(Nested.Any(Function(l) File.Exists(l)))
        ' Clicking Done also closes the main window.
        Dialog().Controls.OfType(Of Button).First().PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

End Class
