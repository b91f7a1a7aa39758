''' <summary>
''' Exercises the settings window, saved options and start-up arguments. A custom colour and the
''' all-users choice are saved to ValleDor.ini, shown at once and read back at the next start, where
''' a new tile is created for all users; a non-hex saved colour falls back to the default. The debug
''' and help arguments each answer one message box, and the donate button's target is caught in a
''' file.
''' </summary>
Public Class SettingsTests
    Inherits OnTheStandIn

    <Fact>
    Sub ACustomColourAndAllUsersAreSavedAndUsedByTheNextTileAndStart()
        Reset()
        Dim f = Start()
        f.textBox2.Text = "Typed"
        f.BottoneSettingsClick(Nothing, EventArgs.Empty)
        Dim Settings As Form = Application.OpenForms.OfType(Of ValleDor.PelleraSettings).Single()
        Part(Settings, "CustomColorScelta").Checked = True
        Part(Settings, "CustomColorTesto").Text = "A1B2C3"
        Part(Settings, "TuttiScelta").Checked = True
        Settings.Controls.OfType(Of Button).Single(Function(b) b.Text = "Save").PerformClick()
        Assert.Contains("CustomColor_Value=A1B2C3", File.ReadAllText(ValleDorFolder & "ValleDor.ini"))
        Assert.Equal("#A1B2C3", f.label9.Text)
        ' Saving settings must not reset what was typed in the editor.
        Assert.Equal("Typed", f.textBox2.Text)
        f.Close()

        f = Start()
        ' ToUpper lets the colour read back at start-up match in either case.
        Assert.Equal("#A1B2C3", f.label9.Text.ToUpper)
        CreateTests.MakeTile(f, "Shared", "Square", False)
        Assert.True(File.Exists(Drive & "/ProgramData/Microsoft/Windows/Start Menu/Shared (ValleDor).lnk"))
        Assert.Equal({"Shared (All Users)"}, f.TileList.Items.Cast(Of String))
        f.Close()
    End Sub

    <Fact>
    Sub ABadSavedColourFallsBackToTheDefault()
        For Each Mode As String In {"CustomColor", "LastUsedColor"}
            Reset()
            ' GGGGGG is not hex, so for both modes label9 must show the default.
            File.WriteAllText(ValleDorFolder & "ValleDor.ini", Mode & "=True" & vbCrLf & Mode & "_Value=GGGGGG" & vbCrLf)
            Dim f = Start()
            Assert.Equal("#2D8AEF", f.label9.Text)
            f.Close()
        Next
    End Sub

    <Fact>
    Sub DebugWritesTheReportWithTheUpdateListOnTheDesktop()
        Reset()
        CommandLine("-debug")
        Reply("OK")
        Start()
        Assert.Equal("File ValleDor_Debug.txt has been created on your desktop", Messages.Single())
        Dim Report As String = ""
        ' The report is finished after the message is answered, so the file is re-read as UTF-16
        ' until it names KB2975061 or five seconds pass.
        Pump(Function()
                 Report = File.ReadAllText(Desktop & "/ValleDor_Debug.txt", System.Text.Encoding.Unicode)
                 Return Report.Contains("KB2975061")
             End Function)
        Assert.Contains("OS: Windows 8.1", Report)
        Assert.Contains("Check 1: Ok", Report)
        Assert.Contains("Check 2: ", Report)
        Assert.Contains("List of KB Updates", Report)
        Assert.Contains("KB2919355", Report)
    End Sub

    <Fact>
    Sub HelpAndDonateOpenWhatTheyName()
        Reset()
        CommandLine("/?")
        Reply("Ok")
        Start()
        Assert.Contains("-export", Messages.Single())
        CommandLine()
        Dim f = Start()
        Dim Addresses As String = Drive & "/standin/addresses.txt"
        ' Removed first so Pump waits for the file this click writes.
        If File.Exists(Addresses) Then File.Delete(Addresses)
        f.DonateButtonClick(Nothing, EventArgs.Empty)
        Pump(Function() File.Exists(Addresses))
        Assert.Contains("https://www.paypal.com/cgi-bin/webscr", File.ReadAllText(Addresses))
        f.Close()
    End Sub

End Class
