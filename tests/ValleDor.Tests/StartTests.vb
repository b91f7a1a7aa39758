''' <summary>
''' Checks start-up: on Windows 8.1 the form fades in with its lists filled, while an older build
''' closes it after one message.
''' </summary>
Public Class StartTests
    Inherits OnTheStandIn

    <Fact>
    Sub StartsFadedInWithTheListsFilled()
        Reset()
        Dim f = Start()
        Assert.False(f.IsDisposed)
        Assert.True(f.Opacity >= 0.9)
        Assert.Equal("Windows 8.1", f.OsVersion)
        Assert.True(Directory.Exists(ValleDorFolder))
        Assert.Equal(2, Part(f, "WindowsAppList").Items.Count)
        Assert.NotNull(f.BottoneNuovo.BackgroundImage)
        f.Close()
    End Sub

    <Fact>
    Sub ClosesOnAWindowsOlderThan8()
        ' Build 7601 is older than 8; Start returns once the form is disposed.
        Reset("7601")
        Reply("Ok")
        Dim f = Start()
        Assert.True(f.IsDisposed)
        Assert.Contains("not supported", Messages.Single())
    End Sub

End Class
