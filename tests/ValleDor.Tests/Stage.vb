' Runs the program's own MainForm (its default instance, as the program and BackUpDialog use it) on
' the Windows stand-in that tests/run.sh lays out, and answers its message boxes and menus.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Each test class runs on the stand-in and leaves no form behind.</summary>
Public MustInherit Class OnTheStandIn
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

End Class

Module Stage

    Public ReadOnly Drive As String = Environment.GetEnvironmentVariable("SystemDrive")
    Public ReadOnly ValleDorFolder As String = Drive & "/Program Files/ValleDor/"
    Public ReadOnly TileShortcuts As String = Environment.GetEnvironmentVariable("LocalAppData") & "/Microsoft/Windows/Application Shortcuts/ValleDor/"
    Public ReadOnly Desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)

    ''' <summary>The texts of the messages that were answered, in order.</summary>
    Public Messages As New List(Of String)
    Private Replies As New Queue(Of String)
    Private WithEvents Clicker As New Timer With {.Interval = 20}

    ''' <summary>
    ''' A clean stand-in: no tiles, no settings, Windows 8.1 (or the given build).
    ''' </summary>
    Sub Reset(Optional ByVal Build As String = "9600")
        CommandLine()
        CloseAll()
        For Each d As String In {ValleDorFolder, TileShortcuts, Desktop, Drive & "/ProgramData/Microsoft/Windows/Start Menu/",
                                 Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/Microsoft/Windows/Start Menu/Programs"}
            If Directory.Exists(d) Then Directory.Delete(d, True)
            Directory.CreateDirectory(d)
        Next
        Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "CurrentBuildNumber", Build)
        Messages.Clear()
        Replies.Clear()
    End Sub

    ''' <summary>Disposes every form here, on the test's thread: left to the finalizer, Mono's forms fail on GDI+.</summary>
    Sub CloseAll()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        With ValleDor.My.MyProject.Forms
            .MainForm = Nothing
            .BackUpDialog = Nothing
            .PelleraBottom = Nothing
            .PelleraSettings = Nothing
            .PelleraToastNotification = Nothing
            .CommandLineHelp = Nothing
        End With
    End Sub

    ''' <summary>Shows the main window as the program starts it, and waits until its lists are read.</summary>
    Function Start() As ValleDor.MainForm
        Dim f As ValleDor.MainForm = ValleDor.My.MyProject.Forms.MainForm
        f.Show()
        Pump(Function() f.IsDisposed OrElse (Not f.panel1.Visible And Not Part(f, "Fade").Enabled), 20000)
        Return f
    End Function

    '''<summary>The arguments that the program reads from My.Application, as if it were started with them.</summary>
    Sub CommandLine(ParamArray Args As String())
        GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .SetValue(ValleDor.My.MyProject.Application, New ObjectModel.ReadOnlyCollection(Of String)(Args))
    End Sub

    '''<summary>A control or value that MainForm keeps private.</summary>
    Function Part(ByVal f As Object, ByVal Name As String) As Object
        Return f.GetType().GetField(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
    End Function

    Sub Pump(ByVal Done As Func(Of Boolean), Optional ByVal Milliseconds As Integer = 5000)
        Dim Clock As Stopwatch = Stopwatch.StartNew()
        Do Until Done() OrElse Clock.ElapsedMilliseconds > Milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>
    ''' Queues the buttons (or menu entries) to click, one for each message box or menu that opens.
    ''' </summary>
    Sub Reply(ParamArray Buttons As String())
        For Each b As String In Buttons
            Replies.Enqueue(b)
        Next
        Clicker.Start()
    End Sub

    Private Sub ClickerTick(sender As Object, e As EventArgs) Handles Clicker.Tick
        If Replies.Count = 0 Then Clicker.Stop() : Exit Sub
        Dim Menu As ContextMenuStrip = ValleDor.My.MyProject.Forms.MainForm.PelleraMenu
        If Menu IsNot Nothing AndAlso Menu.Visible Then
            Dim Item As ToolStripItem = Menu.Items.Cast(Of ToolStripItem).FirstOrDefault(Function(i) i.Text = Replies.Peek())
            If Item IsNot Nothing Then
                Replies.Dequeue()
                ' Clicked after this tick, so that a dialog it opens gets its own ticks.
                Menu.BeginInvoke(New MethodInvoker(Sub()
                                                       Item.PerformClick()
                                                       Menu.Close()
                                                   End Sub))
                Exit Sub
            End If
        End If
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' "Close" closes the backup dialog, whose button stays disabled when there is nothing to do.
            If Replies.Peek() = "Close" And f.Name = "BackUpDialog" Then
                Replies.Dequeue()
                f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                Exit Sub
            End If
            Dim Button As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = Replies.Peek() And f.Modal)
            If Button IsNot Nothing Then
                ' Mono's folder dialog gives no folder until one is clicked in its tree: its first folder is taken.
                For Each Tree As TreeView In f.Controls.OfType(Of TreeView)
                    If Tree.SelectedNode Is Nothing AndAlso Tree.Nodes.Count > 0 Then Tree.SelectedNode = Tree.Nodes(0)
                Next
                ' Mono's own message box draws its text itself.
                Dim Text As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Messages.Add(If(Text IsNot Nothing, Text.GetValue(f), String.Join(" ", f.Controls.OfType(Of Control).Where(Function(c) TypeOf c Is Label Or TypeOf c Is TextBox).Select(Function(l) l.Text))))
                Replies.Dequeue()
                f.BeginInvoke(New MethodInvoker(AddressOf Button.PerformClick))
                Exit Sub
            End If
        Next
    End Sub

End Module
