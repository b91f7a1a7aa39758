''' <summary>
''' Checks the main window's search: three tiles and one Start-menu shortcut are made, text is
''' submitted by Enter or the search button, and the match list must hold only the matching names of
''' the list on show, sit inside the form and hide when nothing matches. Picking a match loads the
''' tile into the editor, or the shortcut's target.
''' </summary>
Public Class SearchTests
    Inherits OnTheStandIn

    <Fact>
    Sub EnterListsTheMatchesOfTheShownListAndChoosingOneSelectsIt()
        Reset()
        ' Made before Start, so the shortcut list read at start-up holds it.
        SourcesTests.Shortcut(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/Microsoft/Windows/Start Menu/Programs/Calendar.lnk", "/bin/date", "")
        Dim f = Start()
        For Each Name As String In {"Mail Client", "Music", "Calculator"}
            CreateTests.MakeTile(f, Name, "Square", False)
        Next
        Dim Box As TextBox = Part(f, "Search_TBox")
        Dim Matches As ListBox = Part(f, "Search_Listbox")
        Box.Text = "m"
        f.Search_TBoxKeyDown(Box, New KeyEventArgs(Keys.Enter))
        Assert.Equal({"Mail Client", "Music"}, Matches.Items.Cast(Of String).OrderBy(Function(n) n))
        Assert.True(Matches.Visible)
        Assert.True(f.ClientRectangle.Contains(Matches.Bounds))
        Matches.SelectedItem = "Music"
        Assert.Equal("Music", f.TileList.SelectedItem)
        Assert.Equal("Music", f.textBox2.Text)
        Assert.Equal("Save Tile", f.button1.Text)

        Box.Text = "zzz"
        f.Search_ButtonClick(Nothing, EventArgs.Empty)
        Assert.False(Matches.Visible)

        Box.Text = "cal"
        f.BConvShortClick(Nothing, EventArgs.Empty)
        Assert.Equal("", Box.Text)
        Box.Text = "cal"
        f.Search_ButtonClick(Nothing, EventArgs.Empty)
        Assert.Equal({"Calendar"}, Matches.Items.Cast(Of String))
        Matches.SelectedIndex = 0
        Assert.Equal("/bin/date", f.textBox3.Text)
        f.Close()
    End Sub

End Class
