''' <summary>
''' Checks the tile list shown in the window against what was created. Selecting a name fills the
''' editor, and saving an edited tile replaces it in a new folder. Deleting asks first and removes
''' links and folders, and a link copied into the shortcut folder appears after the automatic
''' refresh. Windows 8 tiles are converted to the five-image set once a newer build is seen and the
''' user agrees.
''' </summary>
Public Class ListTests
    Inherits OnTheStandIn

    ''' <summary>
    ''' Splits each TileListTemp item on ".._ValleDor.._" into its fields, in list order;
    ''' BackupTests uses it to compare tiles before and after an import.
    ''' </summary>
    Shared Function Records(ByVal f As ValleDor.MainForm) As List(Of String())
        Return f.TileListTemp.Items.Cast(Of Object).Select(Function(i) Split(i.ToString, ".._ValleDor.._")).ToList()
    End Function

    <Fact>
    Sub CreatedTilesAreListedAndSelectingOneFillsTheEditor()
        Reset()
        Dim f = Start()
        CreateTests.MakeTile(f, "First", "Square")
        CreateTests.MakeTile(f, "Second", "Square", False)
        ' The names are sorted first, so the order of TileList is not what is checked.
        Assert.Equal({"First", "Second"}, f.TileList.Items.Cast(Of String).OrderBy(Function(n) n))
        f.TileList.SelectedItem = "First"
        Assert.Equal("First", f.textBox2.Text)
        Assert.Equal("/usr/bin/tool.exe", f.textBox3.Text)
        Assert.Equal("--open ""my file""", f.textBox6.Text)
        Assert.Equal("#12AB34", f.label9.Text)
        Assert.Equal("#000000", f.label14.Text)
        Assert.True(f.checkBox3.Checked)
        ' The wide image box points at the tile folder's own copy, not at the picture that was
        ' given.
        Assert.EndsWith("/images/EvnoZa0000000000000000000WideTile.png", f.textBox8.Text)
        Assert.Equal("Save Tile", f.button1.Text)
        ' A tile still holding only the Windows 8 images shows none of the five-size set of the one before.
        File.Move(ValleDorFolder & "00000001/images/EvnoZa0000000000000000000SquareTile.png", ValleDorFolder & "00000001/images/00000000000000000000000000000000000.png")
        ' Clearing first makes the next selection a change, so the editor is filled again.
        f.TileList.ClearSelected()
        f.TileList.SelectedItem = "Second"
        Assert.EndsWith("00000001/images/00000000000000000000000000000000000.png", f.textBox4.Text.Replace("\", "/"))
        ' The tiny, wide and large boxes stay empty, so nothing carries over from First.
        Assert.Equal({"", "", ""}, {f.textBox7.Text, f.textBox8.Text, f.textBox9.Text})
        f.Close()
    End Sub

    <Fact>
    Sub SaveTileReplacesTheTileWithTheNewValues()
        Reset()
        Dim f = Start()
        CreateTests.MakeTile(f, "Old", "Square")
        f.TileList.SelectedItem = "Old"
        f.textBox2.Text = "New"
        f.label9.Text = "#654321"
        Reply("Square")
        f.button1.PerformClick()
        Dim Tile As String() = Records(f).Single()
        ' One record is left, with the new name and colour and the new folder 00000001; the old
        ' folder and the old link are gone.
        Assert.Equal({"New", "/usr/bin/tool.exe", "--open ""my file""", "00000001", "#654321"}, Tile.Take(5))
        Assert.False(File.Exists(TileShortcuts & "Old (ValleDor).lnk"))
        Assert.False(Directory.Exists(ValleDorFolder & "00000000"))
        Assert.True(File.Exists(ValleDorFolder & "00000001/images/EvnoZa0000000000000000000LargeTile.png"))
        Assert.Equal("The Tile has been saved", f.ToastText)
        f.Close()
    End Sub

    <Fact>
    Sub DeleteRemovesTheSelectedTilesAfterAskingAndSaysWhenNoneIsSelected()
        Reset()
        Dim f = Start()
        CreateTests.MakeTile(f, "One", "Square", False)
        CreateTests.MakeTile(f, "Two", "Square", False)
        CreateTests.MakeTile(f, "Three", "Square", False)
        f.TileList.ClearSelected()
        Reply("Ok")
        ' BtnElimina is clicked through its protected OnClick by reflection, which raises Click as
        ' a user's click would; once tiles are selected, the handler is called directly.
        Part(f, "BtnElimina").GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Part(f, "BtnElimina"), {EventArgs.Empty})
        Assert.Equal("Please select the tile(s) you want to delete.", Messages.Single())
        ' MultiExtended is set so that two items can be selected at once.
        f.TileList.SelectionMode = SelectionMode.MultiExtended
        f.TileList.SetSelected(f.TileList.Items.IndexOf("One"), True)
        f.TileList.SetSelected(f.TileList.Items.IndexOf("Three"), True)
        Reply("Yes")
        f.BtnEliminaClick(Nothing, EventArgs.Empty)
        Assert.Equal({"Two"}, f.TileList.Items.Cast(Of String))
        Assert.Equal({"Two (ValleDor).lnk"}, Directory.GetFiles(TileShortcuts).Select(Function(n) Path.GetFileName(n)))
        Assert.Equal(1, Directory.GetDirectories(ValleDorFolder).Length)
        f.Close()
    End Sub

    <Fact>
    Sub AShortcutCopiedIntoTheFolderAppearsAfterTheAutomaticRefresh()
        Reset()
        Dim f = Start()
        CreateTests.MakeTile(f, "Mine", "Square", False)
        File.Copy(TileShortcuts & "Mine (ValleDor).lnk", TileShortcuts & "Copied (ValleDor).lnk")
        ' Pump waits, with its default limit, until the refresh has picked up the copied link.
        Pump(Function() f.TileList.Items.Count = 2)
        Assert.Equal(2, f.TileList.Items.Count)
        f.Close()
    End Sub

    <Fact>
    Sub AWindows8TileIsFixedOnStartWhenTheUserAgrees()
        Reset("9200")
        Dim f = Start()
        CreateTests.MakeTile(f, "Old Eight", "Square", False)
        CreateTests.MakeTile(f, "No Small", "Square", False)
        ' The second tile loses this image before the upgrade, yet the fix must still give it all
        ' five images.
        File.Delete(ValleDorFolder & "00000001/images/EvnoZa00000000000000000.png")
        f.Close()
        ' Raising the build number to 9600 before the next Start makes the program see a newer
        ' Windows, and the Yes answers its offer to fix the tiles.
        Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "CurrentBuildNumber", "9600")
        Reply("Yes")
        f = Start()
        Dim Dialog As Form = Nothing
        ' Waits, with a limit of 10000, until the dialog reports Done.
        Pump(Function()
                 Dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(d) d.Name = "BackUpDialog")
                 Return Dialog IsNot Nothing AndAlso Dialog.Controls.OfType(Of Button).First().Text = "Done"
             End Function, 10000)
        Dim Images As String = ValleDorFolder & "00000000/images/"
        Assert.True(File.Exists(Images & "EvnoZa0000000000000000000SquareTile.png"))
        Assert.True(File.Exists(Images & "EvnoZa0000000000000000000WideTile.png"))
        ' After the fix the Windows 8 image is gone and the square and wide images are there in
        ' its place.
        Assert.False(File.Exists(Images & "00000000000000000000000000000000000.png"))
        For Each Image As String In {"SquareTile", "WideTile", "LargeTile", "TinyTile"}
            Assert.True(File.Exists(ValleDorFolder & "00000001/images/EvnoZa0000000000000000000" & Image & ".png"))
        Next
        Assert.True(File.Exists(ValleDorFolder & "00000001/images/EvnoZa00000000000000000SmallTile.png"))
        Dim Text As String = BitConverter.ToString(File.ReadAllBytes(TileShortcuts & "Old Eight (ValleDor).lnk"))
        ' The fixed link stores the name padded to 50 characters, as links made on Windows 8.1 do.
        Assert.Contains(BitConverter.ToString(System.Text.Encoding.Unicode.GetBytes("Old Eight".PadRight(50))), Text)
        f.Close()
    End Sub

End Class
