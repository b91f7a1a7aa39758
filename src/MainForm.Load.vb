Imports Microsoft.Win32
Imports System.Security
Imports System.IO.Path
Imports System.Math
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the command line and either runs a one-off mode (debug report, help, export, import)
    ''' or, with exactly 16 arguments, fills the tile editor controls so a tile can be made without
    ''' user input. The outcome reaches the caller only through _isCommandLine: "close" means quit,
    ''' "import" means keep the form open without fading in, and "si" means create the tile and
    ''' quit. With no arguments nothing is set.
    ''' </summary>
    Function CommandLineCheck8_1()
        'Check Command Line arguments
        Dim CommandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Application.CommandLineArgs

        ' With zero arguments the whole block is skipped, so _isCommandLine keeps whatever value
        ' it already had.
        If CommandLineArgs.Count > 0 Then
            If CommandLineArgs.Count = 1 Then
                ' Every switch comparison lower-cases the argument first, so "-DEBUG" and "-debug"
                ' behave the same.
                If CommandLineArgs(0).ToLower = "-debug" Then
                    Dim DebugContent As String = GeneraDebug()
                    ' Append is False and the encoding is UTF-16, so any older report with the
                    ' same name on the desktop is replaced rather than extended.
                    Dim NuovoFile2 As New System.IO.StreamWriter(System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\ValleDor_Debug.txt", False, System.Text.Encoding.Unicode)
                    NuovoFile2.Write(DebugContent)
                    NuovoFile2.Close()

                    ' SystemDrive is normally like "C:". Dropping the last character gives "C",
                    ' and the ":" is added back when the cmd.exe path is built.
                    Dim DriveProgramFiles As String = Environment.GetEnvironmentVariable("SystemDrive")
                    DriveProgramFiles = DriveProgramFiles.Substring(0, DriveProgramFiles.Length - 1)
                    ' Shell does not wait by default, so the message box below can appear before
                    ' wmic has finished appending (>>) its update list after the text written
                    ' above.
                    Shell(DriveProgramFiles & ":\windows\system32\cmd.exe /c wmic qfe get >> """ & System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\ValleDor_Debug.txt""", AppWinStyle.Hide)

                    MessageBox.Show("File ValleDor_Debug.txt has been created on your desktop", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    _isCommandLine = "close"
                    Exit Function
                End If
                ' "/?" is only recognised as the sole argument. With any other count it falls
                ' through to the count check below and is rejected.
                If CommandLineArgs(0).ToLower = "/?" Then
                    CommandLineHelp.ShowDialog(Me)
                    _isCommandLine = "close"
                    Exit Function
                End If
            End If
            ' BackupFunc and BackupFolder are shared fields read by BackUpDialog, so they must be
            ' set before ShowDialog. Quote characters are stripped so that a folder passed with
            ' embedded quotes still names the folder.
            If CommandLineArgs.Count = 2 Then
                If CommandLineArgs(0).ToLower = "-export" Then
                    BackupFunc = "CMDExport"
                    BackupFolder = CommandLineArgs(1)
                    BackupFolder = BackupFolder.Replace(ControlChars.Quote, "")
                    BackUpDialog.ShowDialog(Me)
                    _isCommandLine = "close"
                    Exit Function
                End If
                If CommandLineArgs(0).ToLower = "-import" Then
                    BackupFunc = "CMDImport"
                    BackupFolder = CommandLineArgs(1)
                    BackupFolder = BackupFolder.Replace(ControlChars.Quote, "")
                    BackUpDialog.ShowDialog(Me)
                    ' Unlike export, import leaves the program running. MainFormLoad sees "import"
                    ' and keeps Fade disabled instead of closing.
                    _isCommandLine = "import"
                    Exit Function
                End If
            End If

            ' Any count that no switch above handled ends here, including one- or two-argument
            ' calls with an unknown switch. For example, 3 arguments show "Invalid number of
            ' arguments: 3 of 16".
            If CommandLineArgs.Count < 16 Then
                MessageBox.Show("Invalid number of arguments: " & CommandLineArgs.Count & " of 16", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _isCommandLine = "close"
                Exit Function
            ElseIf CommandLineArgs.Count > 16 Then
                MessageBox.Show("Invalid number of arguments: " & CommandLineArgs.Count & " of 16", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _isCommandLine = "close"
                Exit Function
            ElseIf CommandLineArgs.Count = 16 Then

                ' If putting the name into textBox2 throws, the argument is reported as
                ' incompatible and the run ends.
                Try : textBox2.Text = CommandLineArgs(0) : Catch
                    MessageBox.Show(CommandLineArgs(0) & " contains characters that are not compatible with ValleDor.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End Try

                ' The length check runs after the assignment. MaxLength does not limit text set
                ' from code, so a 51-character name reaches this test and is rejected here.
                If CommandLineArgs(0).Length > 50 Then
                    MessageBox.Show("The name you insert contains more than 50 characters, please type another name.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End If


                ' Arguments 1 to 7 are copied without checks. The order of these assignments, not
                ' the box names, fixes what each position on the command line means.
                textBox3.Text = CommandLineArgs(1)

                textBox6.Text = CommandLineArgs(2)

                textBox4.Text = CommandLineArgs(3)

                textBox5.Text = CommandLineArgs(4)

                textBox7.Text = CommandLineArgs(5)

                textBox8.Text = CommandLineArgs(6)

                textBox9.Text = CommandLineArgs(7)

                ' The colour in argument 8 must be exactly 7 characters long and contain "#". For
                ' example, "#2D8AEF" passes, while "2D8AEF" (6 characters) and "#2D8AEFF" (8
                ' characters) fail; only length and the "#" are tested here.
                Try
                    If CommandLineArgs(8).Length > 7 Then
                        MessageBox.Show("Invalid Color: Color " & CommandLineArgs(8).ToUpper & " is not valid.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _isCommandLine = "close"
                        Exit Function
                    End If
                    If CommandLineArgs(8).Length < 7 Then
                        MessageBox.Show("Invalid Color: Color " & CommandLineArgs(8).ToUpper & " is not valid.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _isCommandLine = "close"
                        Exit Function
                    End If
                    If CommandLineArgs(8).Contains("#") = False Then
                        MessageBox.Show("Invalid Color: Color " & CommandLineArgs(8).ToUpper & " is not valid.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _isCommandLine = "close"
                        Exit Function
                    End If
                    ' The colour is stored upper-cased, so "#2d8aef" becomes "#2D8AEF". The Catch
                    ' reports any exception from these checks with the same message.
                    label9.Text = CommandLineArgs(8).ToUpper
                Catch
                    MessageBox.Show("Invalid Color: Color " & CommandLineArgs(8).ToUpper & " is not valid.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End Try

                ' Argument 9 follows the same 7-character "#" rule and ends up in label14 instead
                ' of label9.
                Try
                    If CommandLineArgs(9).Length > 7 Then
                        MessageBox.Show("Invalid Color: Color " & CommandLineArgs(9).ToUpper & " is not valid.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _isCommandLine = "close"
                        Exit Function
                    End If
                    If CommandLineArgs(9).Length < 7 Then
                        MessageBox.Show("Invalid Color: Color " & CommandLineArgs(9).ToUpper & " is not valid.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _isCommandLine = "close"
                        Exit Function
                    End If
                    If CommandLineArgs(9).Contains("#") = False Then
                        MessageBox.Show("Invalid Color: Color " & CommandLineArgs(9).ToUpper & " is not valid.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _isCommandLine = "close"
                        Exit Function
                    End If
                    label14.Text = CommandLineArgs(9).ToUpper
                Catch
                    MessageBox.Show("Invalid Color: Color " & CommandLineArgs(9).ToUpper & " is not valid.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End Try

                ' In a single-line If, every statement after Then joined by ":" is conditional, so
                ' checkBox1 only changes when the word matches. CheckHide stays "errore" for
                ' anything except "show" or "hide".
                Dim CheckHide As String = "errore" : If CommandLineArgs(10).ToLower = "show" Then CheckHide = "ok" : checkBox1.Checked = False
                If CommandLineArgs(10).ToLower = "hide" Then CheckHide = "ok" : checkBox1.Checked = True


                If CheckHide = "errore" Then
                    MessageBox.Show("Invalid argument: " & CommandLineArgs(10).ToLower, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End If

                Dim CheckUserPermission As String = "errore"

                ' "normal" clears checkBox2 and "admin" sets it; any other word leaves
                ' CheckUserPermission at "errore".
                If CommandLineArgs(11).ToLower = "normal" Then CheckUserPermission = "ok" : checkBox2.Checked = False
                If CommandLineArgs(11).ToLower = "admin" Then CheckUserPermission = "ok" : checkBox2.Checked = True

                If CheckUserPermission = "errore" Then
                    MessageBox.Show("Invalid argument: " & CommandLineArgs(11).ToLower, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End If

                Dim CheckAllUserPermission As String = "errore"

                ' Argument 12 maps "no" and "yes" to checkBox3 cleared or checked.
                If CommandLineArgs(12).ToLower = "no" Then CheckAllUserPermission = "ok" : checkBox3.Checked = False
                If CommandLineArgs(12).ToLower = "yes" Then CheckAllUserPermission = "ok" : checkBox3.Checked = True

                If CheckAllUserPermission = "errore" Then
                    MessageBox.Show("Invalid argument: " & CommandLineArgs(12).ToLower, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End If

                ' Arguments 13 and 14 use the same "no"/"yes" mapping, for checkBox4 and
                ' checkBox5.
                Dim CheckJumpMode As String = "errore" : If CommandLineArgs(13).ToLower = "no" Then CheckJumpMode = "ok" : checkBox4.Checked = False
                If CommandLineArgs(13).ToLower = "yes" Then CheckJumpMode = "ok" : checkBox4.Checked = True

                If CheckJumpMode = "errore" Then
                    MessageBox.Show("Invalid argument: " & CommandLineArgs(13).ToLower, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End If

                Dim CheckPinMode As String = "errore" : If CommandLineArgs(14).ToLower = "no" Then CheckPinMode = "ok" : checkBox5.Checked = False
                If CommandLineArgs(14).ToLower = "yes" Then CheckPinMode = "ok" : checkBox5.Checked = True

                If CheckPinMode = "errore" Then
                    MessageBox.Show("Invalid argument: " & CommandLineArgs(14).ToLower, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End If

                Dim CheckTileSize As String = "errore"
                ' The TileSize codes do not follow size order: tiny 3, square 0, wide 1, large 2.
                ' For example, "Wide" lower-cases to "wide" and sets 1.
                If CommandLineArgs(15).ToLower = "tiny" Then TileSize = 3 : CheckTileSize = "tiny"
                If CommandLineArgs(15).ToLower = "square" Then TileSize = 0 : CheckTileSize = "square"
                If CommandLineArgs(15).ToLower = "wide" Then TileSize = 1 : CheckTileSize = "wide"
                If CommandLineArgs(15).ToLower = "large" Then TileSize = 2 : CheckTileSize = "large"

                If CheckTileSize = "errore" Then
                    MessageBox.Show("Invalid argument: " & CommandLineArgs(15).ToLower, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close" : Exit Function
                End If

            End If

            ' Reached only after all 16 arguments pass. Disabling Fade and the taskbar button
            ' keeps the form from appearing before MainFormLoad clicks button1 and closes it.
            Fade.Enabled = False
            Me.ShowInTaskbar = False
            _isCommandLine = "si"

        End If

    End Function
    ''' <summary>
    ''' Order matters here: paths and admin status first, then the /permission and second-instance
    ''' exits, then the folder access check, images and colours, the OS check, saved settings, and
    ''' only then the command line, positioning and fade-in.
    ''' </summary>
    Sub MainFormLoad(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Builds "<drive>:\Program Files\" plus the program folder name. For example, SystemDrive
        ' "C:" gives a folder under "C:\Program Files\".
        ValleDorPath = Environment.GetEnvironmentVariable("SystemDrive")
        ValleDorPath = ValleDorPath.Substring(0, ValleDorPath.Length - 1)
        ValleDorPath = ValleDorPath & ":\Program Files\ValleDor\"

        ' Per-user shortcut folder under LocalAppData; it is created further down if it does not
        ' exist.
        PelleraStartMenu = System.Environment.GetEnvironmentVariable("LocalAppData")
        PelleraStartMenu = PelleraStartMenu & "\Microsoft\Windows\Application Shortcuts\ValleDor\"


        'Chiedo ulteriori permessi
        Dim identita As System.Security.Principal.WindowsIdentity
        Dim ruoloUtente As System.Security.Principal.WindowsPrincipal
        Dim isAdmin As Boolean

        ' IsInRole(Administrator) decides _isAdmin. A non-admin run later switches UserTileFolder
        ' to "currentuser".
        identita = System.Security.Principal.WindowsIdentity.GetCurrent()
        ruoloUtente = New System.Security.Principal.WindowsPrincipal(identita)
        isAdmin = ruoloUtente.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
        _isAdmin = isAdmin

        Dim CommandRequestPermission As Boolean = False

        Dim recupera8_1 As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Application.CommandLineArgs
        If recupera8_1.Count > 0 Then
            For i8_1 = 0 To recupera8_1.Count - 1
                If recupera8_1(i8_1).ToLower.Contains("/permission") = True Then
                    CommandRequestPermission = True
                    Try
                        System.IO.Directory.CreateDirectory(ValleDorPath)
                    Catch
                    End Try
                    GrantFullControlToUser(ValleDorPath, Mid(recupera8_1(i8_1), 13))
                    System.Environment.Exit(-1)
                End If
            Next
        End If

        Dim lastInstancearray() As Process
        lastInstancearray = System.Diagnostics.Process.GetProcessesByName(System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath))
        If lastInstancearray.Length > 1 Then
            Try
                System.IO.Directory.CreateDirectory(ValleDorPath)
            Catch
            End Try
            Try : GrantFullControlToUser(ValleDorPath, Environment.UserDomainName & "\" & Environment.UserName) : Catch : End Try
            System.Environment.Exit(-1)
        End If

        ' CheckPermission sets the shared Permission field. On "no", RichiediPermessi is called
        ' and the check is repeated; a second "no" ends the process with exit code -1.
        CheckPermission(ValleDorPath)
        If Permission = "no" Then
            If CommandRequestPermission = False Then
                RichiediPermessi()
            Else
                System.Environment.Exit(-1)
            End If
        End If

        CheckPermission(ValleDorPath)
        If Permission = "no" Then
            System.Environment.Exit(-1)
        End If

        FixDpi()

        'Carico le immagini
        Dim myStreamAdd As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.addnormale.png")
        Dim imageToDisplayAdd As New System.Drawing.Bitmap(myStreamAdd)
        BottoneNuovo.BackgroundImage = imageToDisplayAdd

        Dim myStreamRefresh As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.refreshnormale.png")
        Dim imageToDisplayRefresh As New System.Drawing.Bitmap(myStreamRefresh)
        BottoneRefresh.BackgroundImage = imageToDisplayRefresh

        Dim myStreamBackup As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.savenormale.png")
        Dim imageToDisplayBackup As New System.Drawing.Bitmap(myStreamBackup)
        BottoneBackUp.BackgroundImage = imageToDisplayBackup

        ' The same browse image is decoded once per button, so each control holds its own Bitmap
        ' instance.
        Dim myStreamTest7 As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.BrowseNormale.png")
        Dim imageToDisplayTest7 As New System.Drawing.Bitmap(myStreamTest7)
        BrowsePath.BackgroundImage = imageToDisplayTest7

        Dim myStreamTest8 As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.BrowseNormale.png")
        Dim imageToDisplayTest8 As New System.Drawing.Bitmap(myStreamTest8)
        TileImageBrowse.BackgroundImage = imageToDisplayTest8

        Dim myStreamTest9 As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.BrowseNormale.png")
        Dim imageToDisplayTest9 As New System.Drawing.Bitmap(myStreamTest9)
        SmallTileImageBrowse.BackgroundImage = imageToDisplayTest9

        Dim myStreamTest10 As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.BrowseNormale.png")
        Dim imageToDisplayTest10 As New System.Drawing.Bitmap(myStreamTest10)
        TinyTileImageBrowse.BackgroundImage = imageToDisplayTest10

        Dim myStreamTest11 As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.BrowseNormale.png")
        Dim imageToDisplayTest11 As New System.Drawing.Bitmap(myStreamTest11)
        WideTileImageBrowse.BackgroundImage = imageToDisplayTest11

        Dim myStreamTest12 As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.BrowseNormale.png")
        Dim imageToDisplayTest12 As New System.Drawing.Bitmap(myStreamTest12)
        LargeTileImageBrowse.BackgroundImage = imageToDisplayTest12

        Dim myStreamUno As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.ModificaHover.png")
        Dim imageToDisplayUno As New System.Drawing.Bitmap(myStreamUno)
        BEditTile.BackgroundImage = imageToDisplayUno

        Dim myStreamTre As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.ConvertiNormale.png")
        Dim imageToDisplayTre As New System.Drawing.Bitmap(myStreamTre)
        BConvShort.BackgroundImage = imageToDisplayTre

        Dim myStreamQuattro As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.EliminaNormale.png")
        Dim imageToDisplayQuattro As New System.Drawing.Bitmap(myStreamQuattro)
        BtnElimina.BackgroundImage = imageToDisplayQuattro

        Dim myStreamCinque As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.QuickListNormale.png")
        Dim imageToDisplayCinque As New System.Drawing.Bitmap(myStreamCinque)
        QuickListManager.BackgroundImage = imageToDisplayCinque

        Dim myStreamSei As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.PaypalNormale.png")
        Dim imageToDisplaySei As New System.Drawing.Bitmap(myStreamSei)
        DonateButton.BackgroundImage = imageToDisplaySei

        Dim myStreamSette As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.WinAppNormale.png")
        Dim imageToDisplaySette As New System.Drawing.Bitmap(myStreamSette)
        BottoneWinApp.BackgroundImage = imageToDisplaySette

        Dim myStreamOtto As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.SettingsNormale.png")
        Dim imageToDisplayOtto As New System.Drawing.Bitmap(myStreamOtto)
        BottoneSettings.BackgroundImage = imageToDisplayOtto

        'Imposto i colori di background delle listbox, textbox e dei panel.
        Me.BackColor = ColorTranslator.FromHtml("#222222")
        TileList.BackColor = ColorTranslator.FromHtml("#222222")
        ShortcutList.BackColor = ColorTranslator.FromHtml("#222222")
        panel1.BackColor = ColorTranslator.FromHtml("#222222")
        SpecialItemsList.BackColor = ColorTranslator.FromHtml("#222222")
        WindowsAppList.BackColor = ColorTranslator.FromHtml("#222222")
        Search_Listbox.BackColor = ColorTranslator.FromHtml("#222222")
        SquareTile_Preview.BackColor = ColorTranslator.FromHtml("#2D8AEF")
        TinyTile_Preview.BackColor = ColorTranslator.FromHtml("#2D8AEF")
        WideTile_Preview.BackColor = ColorTranslator.FromHtml("#2D8AEF")
        pictureBox4.BackColor = ColorTranslator.FromHtml("#2D8AEF")
        pictureBox1.BackColor = ColorTranslator.FromHtml("#2D8AEF")
        pictureBox21.BackColor = ColorTranslator.FromHtml("#2D8AEF")
        label9.Text = "#2D8AEF"
        label9.ForeColor = ColorTranslator.FromHtml(label9.Text)
        label14.ForeColor = ColorTranslator.FromHtml(label14.Text)

        'Controllo versione del Sistema Operativo
        Dim WindowsVersionCheck As String = "No"
        ' Only "Windows 8" and "Windows 8.1" set the check to "Yes". 8.1 also limits the name to
        ' 50 characters and enables the optional text fields and the tiny, wide and large image
        ' browse buttons.
        OsVersion = GetWinVersion()
        If OsVersion = "Windows 8" Then WindowsVersionCheck = "Yes"
        If OsVersion = "Windows 8.1" Then label1.Text = "[50 Characters]" : textBox2.MaxLength = 50 : label16.Text = "(Optional)" : label18.Text = "(Optional)" : label20.Text = "(Optional)" : _
            textBox7.Enabled = True : textBox8.Enabled = True : textBox9.Enabled = True : TinyTileImageBrowse.Enabled = True : WideTileImageBrowse.Enabled = True : LargeTileImageBrowse.Enabled = True : WindowsVersionCheck = "Yes"

        If WindowsVersionCheck = "No" Then
            PelleraMSG("The version of Windows that you are using is not supported by ValleDor.", "Ok")
            Me.Close()
        End If

        ' The architecture text is matched by substring: anything containing "x86" counts as x86;
        ' otherwise "arm" means ARM and adds " (Windows RT)" to the title; everything else is
        ' stored as "64".
        If GetArchitecture.ToString.ToLower.Contains("x86") = True Then
            Architecture = "x86"
        Else
            If GetArchitecture.ToString.ToLower.Contains("arm") = True Then
                Architecture = "ARM"
                Me.Text = Me.Text & " (Windows RT)"
            Else
                Architecture = "64"
            End If
        End If

        Check_Default_Script_Host()

        ' CreateDirectory does nothing when the folder already exists, and any failure here is
        ' ignored.
        Try
            System.IO.Directory.CreateDirectory(ValleDorPath)
        Catch : End Try

        If System.IO.Directory.Exists(PelleraStartMenu) = False Then
            System.IO.Directory.CreateDirectory(PelleraStartMenu)
        End If

        ' Settings are loaded only if the ini file exists; otherwise the defaults set above stay.
        If System.IO.File.Exists(ValleDorPath & "\ValleDor.ini") = False Then
        Else
            LoadSettings()
        End If
        ' The AfterLoad timer does nothing until the form has faded in; see AfterLoadTick.
        AfterLoad.Enabled = True

        ' When more than one colour flag is "True", the last assignment wins: LastColor beats
        ' RandomColor, which beats CustomColor. Saved values lack the "#", which is added here.
        If CustomColor = "True" Then
            label9.Text = "#" & CustomColorValue
        End If
        If RandomColor = "True" Then
            label9.Text = ColoriCasuali()
        End If
        If LastColor = "True" Then
            label9.Text = "#" & LastColorValue
        End If

        If _isAdmin = False Then
            UserTileFolder = "currentuser"
        End If

        'Command Line Checking
        If recupera8_1.Count > 0 Then
            If OsVersion = "Windows 8" Then
                CommandLineCheck()
            End If
            If OsVersion = "Windows 8.1" Then
                CommandLineCheck8_1()
            End If
        End If

        If _isCommandLine = "close" Then
            Me.Close()
        End If

        ' Centres the form on the primary screen's working area. For example, a width of 1920 and
        ' a form 800 wide gives Left = 560.
        Me.Left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2
        Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2

        ' "si" clicks button1 to build the tile from the filled-in controls and then closes.
        ' "import" keeps Fade off. Any other value shows the bottom form, with errors ignored, and
        ' starts the fade-in.
        If _isCommandLine = "si" Then
            button1.PerformClick()
            Me.Close()
        Else
            If _isCommandLine = "import" Then
                Fade.Enabled = False
            Else
                Try : PelleraBottom.Show() : Catch : End Try
                Fade.Enabled = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Does nothing until Opacity reaches 0.9, then loads the tile list, starts auto refresh and
    ''' turns itself off, so the rest runs once. Each TileListTemp item is split on the program's
    ''' separator string, and field 9 is used as a path prefix. On 8.1, each item whose file exists
    ''' is counted in _W8SmallTileFixReq. Items with fewer than 10 fields throw and are skipped by
    ''' the Catch.
    ''' </summary>
    Sub AfterLoadTick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.Opacity >= 0.9 Then
            ManageTileList()
            AutoRefreshManager()
            AfterLoad.Enabled = False
            If TileListTemp.Items.Count > 0 Then
                For x8_1 As Integer = 0 To TileListTemp.Items.Count - 1
                    Try
                        Dim split8_1 As Object = Split(TileListTemp.Items(x8_1).ToString, ".._ValleDor.._")
                        If OsVersion = "Windows 8.1" Then
                            If System.IO.File.Exists(split8_1(9) & "00000000000000000000000000000000000.png") Then
                                _W8SmallTileFixReq = _W8SmallTileFixReq + 1
                            End If
                        End If
                    Catch
                    End Try
                Next
                ' Show is modeless and returns at once, so the BackupFunc test sees the value
                ' right after the dialog opens. An empty value keeps the form at 0.9 opacity; any
                ' other value hides it with opacity 0.
                If _W8SmallTileFixReq > 0 Then
                    BackupFunc = "Fix W8 Small Tile"
                    BackUpDialog.Show(Me)
                    If BackupFunc = "" Then
                        Me.Opacity = 0.9
                    Else
                        Me.Opacity = 0
                    End If
                End If
            End If
        End If
    End Sub
End Class
