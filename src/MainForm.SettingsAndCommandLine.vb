' Handles tile image picking, saving and loading settings, and startup from the command line. Each
' browse button swaps its background between two embedded images on mouse events. On click it
' opens a file dialog, puts the chosen path in a text box, and stores the chosen folder in
' TileImagesLastPath, which SaveSettings writes out at once. LoadSettings and SaveSettings share
' the color, tile folder and last path fields through a key=value file in ValleDorPath.
' CommandLineCheck reads the process arguments and then writes a debug report, shows help, starts
' a backup export or import, or fills the form from twelve positional arguments, and it records
' the outcome in _isCommandLine.
Imports System.IO

Partial Public Class MainForm
    Inherits Form

    Public Sub TinyTileImageBrowseMouseHover(sender As Object, e As System.EventArgs)

        Dim pic As Bitmap
        ' The image is read from the embedded resource and a new Bitmap is made on every hover, so
        ' each event replaces the button's background with a fresh object instead of reusing a
        ' cached one.
        Dim resourceStream As Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.BrowseHover.png")
        pic = New Bitmap(resourceStream)
        TinyTileImageBrowse.BackgroundImage = pic
    End Sub

    Public Sub TinyTileImageBrowseMouseLeave(sender As Object, e As System.EventArgs)

        Dim pic As Bitmap
        ' Restores the normal browse image when the pointer leaves, undoing the hover image set by
        ' the matching hover handler.
        Dim resourceStream As Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.BrowseNormale.png")
        pic = New Bitmap(resourceStream)
        TinyTileImageBrowse.BackgroundImage = pic
    End Sub

    Public Sub TinyTileImageBrowseClick(sender As Object, e As System.EventArgs)
        ' Flicker handling runs and pending window messages are processed before the modal dialog
        ' opens, so the form can repaint before the dialog blocks the UI thread.
        Fix_Flickering()
        Application.DoEvents()
        Dim openFileDialog1 As New OpenFileDialog()

        openFileDialog1.Title = "Choose image (Suggested 56 x 56)"
        ' Starts the dialog in the last folder an image was picked from, whichever of the three
        ' tile sizes it was picked for, because all three browse handlers share
        ' TileImagesLastPath.
        openFileDialog1.InitialDirectory = TileImagesLastPath
        ' Filter entries come in description and pattern pairs, so the first entry lists all four
        ' extensions together, and FilterIndex 1 (which is 1-based) selects it.
        openFileDialog1.Filter = "Image Files|*.jpg;*.bmp;*.png;*.jpeg|PNG|*.png|JPEG|*.jpeg|JPG|*.jpg|BMP|*.bmp"
        openFileDialog1.FilterIndex = 1
        ' RestoreDirectory puts the process current directory back after the dialog closes, so
        ' picking a file does not change later relative path lookups.
        openFileDialog1.RestoreDirectory = True

        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            Try
                ' GetDirectoryName drops the file name, so picking "D:\img\a.png" stores "D:\img".
                ' The settings file is rewritten right away rather than when the form closes.
                TileImagesLastPath = Path.GetDirectoryName(openFileDialog1.FileName)
                SaveSettings()

            Catch
            End Try
            ' The path goes into the text box even if saving the folder failed, because any error
            ' is caught and ignored just above.
            textBox7.Text = openFileDialog1.FileName
        End If

    End Sub

    Public Sub WideTileImageBrowseMouseEnter(sender As Object, e As System.EventArgs)

        Dim pic As Bitmap
        ' MouseEnter and MouseHover both set the same hover image, so the image shows as soon as
        ' the pointer enters and is set again when the hover delay ends.
        Dim resourceStream As Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.BrowseHover.png")
        pic = New Bitmap(resourceStream)
        WideTileImageBrowse.BackgroundImage = pic
    End Sub

    Public Sub WideTileImageBrowseMouseHover(sender As Object, e As System.EventArgs)

        Dim pic As Bitmap
        Dim resourceStream As Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.BrowseHover.png")
        pic = New Bitmap(resourceStream)
        WideTileImageBrowse.BackgroundImage = pic
    End Sub

    Public Sub WideTileImageBrowseMouseLeave(sender As Object, e As System.EventArgs)

        Dim pic As Bitmap
        Dim resourceStream As Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.BrowseNormale.png")
        pic = New Bitmap(resourceStream)
        WideTileImageBrowse.BackgroundImage = pic
    End Sub

    Public Sub WideTileImageBrowseClick(sender As Object, e As System.EventArgs)
        Fix_Flickering()
        Application.DoEvents()
        Dim openFileDialog1 As New OpenFileDialog()

        ' Same flow as the small tile browse, but only the title's size hint and the target text
        ' box differ.
        openFileDialog1.Title = "Choose image (Suggested 248 x 120)"
        openFileDialog1.InitialDirectory = TileImagesLastPath
        openFileDialog1.Filter = "Image Files|*.jpg;*.bmp;*.png;*.jpeg|PNG|*.png|JPEG|*.jpeg|JPG|*.jpg|BMP|*.bmp"
        openFileDialog1.FilterIndex = 1
        openFileDialog1.RestoreDirectory = True

        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            Try
                TileImagesLastPath = Path.GetDirectoryName(openFileDialog1.FileName)
                SaveSettings()

            Catch
            End Try
            ' The wide tile image path goes to textBox8, and the small and large tile handlers use
            ' textBox7 and textBox9.
            textBox8.Text = openFileDialog1.FileName
        End If

    End Sub

    Public Sub LargeTileImageBrowseMouseEnter(sender As Object, e As System.EventArgs)

        Dim pic As Bitmap
        Dim resourceStream As Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.BrowseHover.png")
        pic = New Bitmap(resourceStream)
        LargeTileImageBrowse.BackgroundImage = pic
    End Sub

    Public Sub LargeTileImageBrowseMouseHover(sender As Object, e As System.EventArgs)

        Dim pic As Bitmap
        Dim resourceStream As Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.BrowseHover.png")
        pic = New Bitmap(resourceStream)
        LargeTileImageBrowse.BackgroundImage = pic
    End Sub

    Public Sub LargeTileImageBrowseMouseLeave(sender As Object, e As System.EventArgs)

        Dim pic As Bitmap
        Dim resourceStream As Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.BrowseNormale.png")
        pic = New Bitmap(resourceStream)
        LargeTileImageBrowse.BackgroundImage = pic
    End Sub

    Public Sub LargeTileImageBrowseClick(sender As Object, e As System.EventArgs)

        Fix_Flickering()
        Application.DoEvents()
        Dim openFileDialog1 As New OpenFileDialog()

        ' Same flow as the other two browse handlers, with a square size hint in the title.
        openFileDialog1.Title = "Choose image (Suggested 248 x 248)"
        openFileDialog1.InitialDirectory = TileImagesLastPath
        openFileDialog1.Filter = "Image Files|*.jpg;*.bmp;*.png;*.jpeg|PNG|*.png|JPEG|*.jpeg|JPG|*.jpg|BMP|*.bmp"
        openFileDialog1.FilterIndex = 1
        openFileDialog1.RestoreDirectory = True

        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            Try
                TileImagesLastPath = Path.GetDirectoryName(openFileDialog1.FileName)
                SaveSettings()

            Catch
            End Try
            textBox9.Text = openFileDialog1.FileName
        End If
    End Sub

    Public Function GeneraDebug() As String
        ' The report starts with the form's title, so the diagnostic file names the window that
        ' produced it.
        Dim Debug As String = ("Debug file generated by " & Text) & vbCrLf & vbCrLf & "System Information" & vbCrLf
        Debug &= ("OS: " & GetWinVersion()) & vbCrLf
        Debug &= ("Language: " & GetThreadLocale()) & vbCrLf & vbCrLf & ("Registry Check" & vbCrLf)

        ' Check 1 passes when the current user has a chosen handler for http links.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\Shell\Associations\UrlAssociations\http\UserChoice", "ProgId", Nothing) Is Nothing Then
            Debug &= ("Check 1: Failed" & vbCrLf)
        Else
            Debug &= ("Check 1: Ok" & vbCrLf)
            ' Side effect: the report also stores the default browser's ProgId in
            ' BrowserPredefinito. When check 1 fails, that field keeps whatever value it had
            ' before.
            BrowserPredefinito = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\Shell\Associations\UrlAssociations\http\UserChoice", "ProgId", Nothing), String)
        End If

        ' Check 2 looks under the current user's Classes key for the ProgId found above, so it
        ' depends on check 1. If the field was never set, it looks up the Classes key itself.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Classes\" & BrowserPredefinito, "AppUserModelId", Nothing) Is Nothing Then
            Debug &= ("Check 2: Failed" & vbCrLf)
        Else
            Debug &= ("Check 2: Ok" & vbCrLf)
        End If

        ' Only the heading is written here. The update list itself is appended to the file later
        ' by the shell command in CommandLineCheck.
        Debug &= vbCrLf & ("List of KB Updates" & vbCrLf)
        Return Debug
    End Function

    Public Shared Sub RefreshExplorer()
        ' &H8000000 is SHCNE_ASSOCCHANGED, which tells the shell that file associations changed so
        ' it refreshes its cached icons and views. The remaining zero arguments pass no item data.
        SHChangeNotify(&H8000000, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Reads ValleDor.ini from ValleDorPath, which must end with a path separator because the file
    ''' name is appended directly. A missing or unreadable file is ignored and the field values stay
    ''' as they were.
    ''' </summary>
    Public Function LoadSettings()
        ' Holds the current line. Nothing marks the end of the file, so a Nothing value is what
        ' stops the loop.
        Dim Linea As String = ""

        ' Counts how many of the four mutually exclusive color mode flags were read as true. The
        ' fallback after the loop uses this count.
        Dim ConteggioClean As Integer = 0

        Try

            ' The reader sits inside the Try, so a missing file goes straight to the empty Catch
            ' and the fields keep their previous values.
            Dim objReader As New System.IO.StreamReader(ValleDorPath & "ValleDor.ini")

            Do

                Linea = objReader.ReadLine()
                If Linea Is Nothing Then Exit Do
                ' Keys are matched case-insensitively and anywhere in the line. Removing the key
                ' text then leaves only the value, so "AutoColor=True" becomes "true".
                If Linea.ToLower.Contains("autocolor=") Then
                    Dim Linea1 As String = Linea.ToLower
                    Linea1 = Linea1.Replace("autocolor=", "")
                    If Linea1 = "true" Then
                        AutoColor = "True"
                        ConteggioClean = ConteggioClean + 1
                    End If
                    If Linea1 = "false" Then
                        AutoColor = "False"
                    End If
                End If
                ' Contains("customcolor=") does not match "customcolor_value=" lines, because an
                ' underscore follows "customcolor" there. The same holds for lastusedcolor and its
                ' _value key below.
                If Linea.ToLower.Contains("customcolor=") Then
                    Dim Linea1 As String = Linea.ToLower
                    Linea1 = Linea1.Replace("customcolor=", "")
                    If Linea1 = "true" Then
                        CustomColor = "True"
                        ConteggioClean = ConteggioClean + 1
                    End If
                    If Linea1 = "false" Then
                        CustomColor = "False"
                    End If
                End If

                ' The value must be exactly six characters that FromHtml accepts as hex after a
                ' "#" prefix. "ff8800" is kept as "ff8800", while "ff88" or an unparsable
                ' six-character value falls back to "2D8AEF".
                If Linea.ToLower.Contains("customcolor_value=") Then
                    Dim Linea1 As String = Linea.ToLower
                    Linea1 = Linea1.Replace("customcolor_value=", "")
                    Try
                        Dim check As Boolean = True
                        If Linea1.Length > 6 Then
                            check = False
                            CustomColorValue = "2D8AEF"
                        End If
                        If Linea1.Length < 6 Then
                            check = False
                            CustomColorValue = "2D8AEF"
                        End If
                        If check = True Then
                            ' The parsed color is not kept. The call only serves as validation,
                            ' because a bad value throws and reaches the Catch.
                            Dim myColor As Color = ColorTranslator.FromHtml("#" & Linea1)
                            CustomColorValue = Linea1
                        End If
                    Catch
                        CustomColorValue = "2D8AEF"
                    End Try
                End If
                If Linea.ToLower.Contains("randomcolors=") Then
                    Dim Linea1 As String = Linea.ToLower
                    Linea1 = Linea1.Replace("randomcolors=", "")
                    If Linea1 = "true" Then
                        RandomColor = "True"
                        ConteggioClean = ConteggioClean + 1
                    End If
                    If Linea1 = "false" Then
                        RandomColor = "False"
                    End If
                End If
                If Linea.ToLower.Contains("lastusedcolor=") Then
                    Dim Linea1 As String = Linea.ToLower
                    Linea1 = Linea1.Replace("lastusedcolor=", "")
                    If Linea1 = "true" Then
                        LastColor = "True"
                        ConteggioClean = ConteggioClean + 1
                    End If
                    If Linea1 = "false" Then
                        LastColor = "False"
                    End If
                End If
                If Linea.ToLower.Contains("lastusedcolor_value=") Then
                    Dim Linea1 As String = Linea.ToLower
                    Linea1 = Linea1.Replace("lastusedcolor_value=", "")
                    Try
                        Dim check As Boolean = True
                        If Linea1.Length > 6 Then
                            check = False
                            LastColorValue = "2D8AEF"
                        End If
                        If Linea1.Length < 6 Then
                            check = False
                            LastColorValue = "2D8AEF"
                        End If
                        If check = True Then
                            Dim myColor As Color = ColorTranslator.FromHtml("#" & Linea1)
                            LastColorValue = Linea1
                        End If
                    Catch
                        LastColorValue = "2D8AEF"
                    End Try
                End If
                If Linea.ToLower.Contains("tilecreationfolder=") Then
                    Dim Linea1 As String = Linea.ToLower
                    Linea1 = Linea1.Replace("tilecreationfolder=", "")
                    ' Only the two known values change UserTileFolder. Any other text leaves the
                    ' previous setting in place.
                    If Linea1 = "currentuser" Then
                        UserTileFolder = "currentuser"
                    End If
                    If Linea1 = "allusers" Then
                        UserTileFolder = "allusers"
                    End If
                End If
                If Linea.ToLower.Contains("tileimageslastpath=") Then
                    Dim Linea1 As String = Linea.ToLower
                    Linea1 = Linea1.Replace("tileimageslastpath=", "")
                    ' The path is stored in lowercase because the whole line was lowercased before
                    ' the key was removed.
                    TileImagesLastPath = Linea1
                End If
                If Linea.ToLower.Contains("programlastpath=") Then
                    Dim Linea1 As String = Linea.ToLower
                    Linea1 = Linea1.Replace("programlastpath=", "")
                    ProgramLastPath = Linea1
                End If
            Loop Until Linea Is Nothing

            ' The reader is closed only on the normal path. If reading throws partway, control
            ' jumps to the Catch without this Close.
            objReader.Close()

        Catch
        End Try

        ' The four flags must end with exactly one true. When none or more than one was read as
        ' true, for example after AutoColor=true and RandomColors=true, all four reset to
        ' AutoColor only. A missing file also gives a count of zero, so it gets the same defaults.
        If ConteggioClean <> 1 Then
            AutoColor = "True"
            CustomColor = "False"
            RandomColor = "False"
            LastColor = "False"
        End If

    End Function

    Public Function SaveSettings()
        Try

            ' Overwrites the file on each save and writes UTF-16 text. Keys are written in mixed
            ' case, which LoadSettings accepts because it lowercases each line before matching.
            Dim objWriter As New System.IO.StreamWriter(ValleDorPath & "ValleDor.ini", False, System.Text.Encoding.Unicode)
            objWriter.WriteLine("AutoColor=" & AutoColor)
            objWriter.WriteLine("CustomColor=" & CustomColor)
            objWriter.WriteLine("CustomColor_Value=" & CustomColorValue)
            objWriter.WriteLine("RandomColors=" & RandomColor)
            objWriter.WriteLine("LastUsedColor=" & LastColor)
            objWriter.WriteLine("LastUsedColor_Value=" & LastColorValue)
            objWriter.WriteLine("TileCreationFolder=" & UserTileFolder)
            objWriter.WriteLine("TileImagesLastPath=" & TileImagesLastPath)
            objWriter.WriteLine("ProgramLastPath=" & ProgramLastPath)
            ' Any write error is swallowed by the empty Catch, so callers such as the browse
            ' handlers carry on without knowing whether the save happened.
            objWriter.Close()
        Catch
        End Try

    End Function

    Public Function CommandLineCheck()

        ' The arguments exclude the executable itself, so Count 0 means a plain start, and then
        ' the method changes nothing.
        Dim _args As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Application.CommandLineArgs

        If _args.Count > 0 Then

            If _args.Count = 1 Then

                If _args.Item(0).ToLower = "-debug" Then
                    Dim Debug As String = GeneraDebug()
                    ' The report overwrites any previous ValleDor_Debug.txt on the desktop and is
                    ' closed before the shell command below appends to it.
                    Dim File As New StreamWriter(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\ValleDor_Debug.txt", False, System.Text.Encoding.Unicode)
                    File.Write(Debug)
                    File.Close()
                    Dim drive As String
                    ' The system drive is used as the drive of the Windows folder, without its
                    ' colon, so "C:" gives "C".
                    drive = Environment.GetEnvironmentVariable("SystemDrive")
                    ' Removes the trailing character of the SystemDrive value to get the bare
                    ' drive letter used in the cmd path.
                    drive = drive.Substring(0, drive.Length - 1)
                    ' cmd appends the wmic update list to the same file using ">>". With Wait set
                    ' to False, Shell returns at once, so the message box can appear before the
                    ' list is written.
                    Shell(drive & ":\windows\system32\cmd.exe /c wmic qfe get >> """ & Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\ValleDor_Debug.txt""", AppWinStyle.Hide, False, -1)
                    MessageBox.Show("File ValleDor_Debug.txt has been created on your desktop", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Sets "close" on every early exit. The form reads _isCommandLine after this
                    ' method returns to decide what to do next.
                    _isCommandLine = "close"
                    Exit Function
                End If

                If _args.Item(0).ToLower = "/?" Then
                    CommandLineHelp.ShowDialog(Me)
                    _isCommandLine = "close"
                    Exit Function
                End If

            End If

            If _args.Count = 2 Then

                If _args.Item(0).ToLower = "-export" Then
                    BackupFunc = "CMDExport"
                    BackupFolder = _args.Item(1)
                    ' Removes every double quote from the folder argument, so a quoted path like
                    ' "\"D:\Backup\"" becomes D:\Backup.
                    BackupFolder = BackupFolder.Replace(ChrW(34), "")
                    BackUpDialog.ShowDialog(Me)
                    _isCommandLine = "close"
                    Exit Function
                End If

                If _args.Item(0).ToLower = "-import" Then
                    BackupFunc = "CMDImport"
                    BackupFolder = _args.Item(1)
                    BackupFolder = BackupFolder.Replace(ChrW(34), "")
                    BackUpDialog.ShowDialog(Me)
                    ' Import is the only backup path that leaves _isCommandLine as "import"
                    ' instead of "close".
                    _isCommandLine = "import"
                    Exit Function
                End If

            End If

            ' One or two arguments that are not a recognized switch end up here and are reported
            ' as the wrong count.
            If _args.Count < 12 Then
                MessageBox.Show("Invalid number of arguments: " & _args.Count & " of 12", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _isCommandLine = "close"
                Exit Function
            End If

            If _args.Count > 12 Then
                MessageBox.Show("Invalid number of arguments: " & _args.Count & " of 12", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _isCommandLine = "close"
                Exit Function
            End If

            ' The twelve positional arguments are read in order. They are the tile name, four text
            ' fields, two colors, show/hide, normal/admin, and three yes/no flags. The first
            ' invalid one stops the run with "close".
            If _args.Count = 12 Then
                Try
                    textBox2.Text = _args.Item(0)
                Catch
                    MessageBox.Show(_args.Item(0) & " contains characters that are not compatible with ValleDor.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End Try

                ' The length check runs after the name is already in textBox2, so a rejected name
                ' still leaves the text box filled.
                If _args.Item(0).Length > 20 Then
                    MessageBox.Show("The name you insert contains more than 20 characters, please type another name.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End If

                textBox3.Text = _args.Item(1)
                textBox6.Text = _args.Item(2)
                textBox4.Text = _args.Item(3)
                textBox5.Text = _args.Item(4)
                Try
                    ' A color must be exactly seven characters and contain "#", with the "#"
                    ' allowed at any position. "#2d8aef" passes and is shown uppercased as
                    ' "#2D8AEF". The digits themselves are not parsed here.
                    If _args.Item(5).Length > 7 Then
                        MessageBox.Show("Invalid Color: Color " & _args.Item(5).ToUpper & " is not valid.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _isCommandLine = "close"
                        Exit Function
                    End If
                    If _args.Item(5).Length < 7 Then
                        MessageBox.Show("Invalid Color: Color " & _args.Item(5).ToUpper & " is not valid.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _isCommandLine = "close"
                        Exit Function
                    End If
                    If Not _args.Item(5).Contains("#") Then
                        MessageBox.Show("Invalid Color: Color " & _args.Item(5).ToUpper & " is not valid.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _isCommandLine = "close"
                        Exit Function
                    End If
                    label9.Text = _args.Item(5).ToUpper
                Catch
                    MessageBox.Show("Invalid Color: Color " & _args.Item(5).ToUpper & " is not valid.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End Try
                Try
                    If _args.Item(6).Length > 7 Then
                        MessageBox.Show("Invalid Color: Color " & _args.Item(6).ToUpper & " is not valid.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _isCommandLine = "close"
                        Exit Function
                    End If
                    If _args.Item(6).Length < 7 Then
                        MessageBox.Show("Invalid Color: Color " & _args.Item(6).ToUpper & " is not valid.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _isCommandLine = "close"
                        Exit Function
                    End If
                    If Not _args.Item(6).Contains("#") Then
                        MessageBox.Show("Invalid Color: Color " & _args.Item(6).ToUpper & " is not valid.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _isCommandLine = "close"
                        Exit Function
                    End If
                    label14.Text = _args.Item(6).ToUpper
                Catch
                    MessageBox.Show("Invalid Color: Color " & _args.Item(6).ToUpper & " is not valid.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End Try

                Dim errore1 As String = "errore"
                ' Matching ignores case. "hide" checks checkBox1 and "show" clears it, so the box
                ' is checked for the hidden choice.
                If _args.Item(7).ToLower = "show" Then
                    errore1 = "ok"
                    checkBox1.Checked = False
                End If
                If _args.Item(7).ToLower = "hide" Then
                    errore1 = "ok"
                    checkBox1.Checked = True
                End If
                If errore1 = "errore" Then
                    MessageBox.Show("Invalid argument: " & _args.Item(7).ToLower, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End If
                Dim errore2 As String = "errore"
                ' "admin" checks checkBox2 and "normal" clears it. Any other word is rejected.
                If _args.Item(8).ToLower = "normal" Then
                    errore2 = "ok"
                    checkBox2.Checked = False
                End If
                If _args.Item(8).ToLower = "admin" Then
                    errore2 = "ok"
                    checkBox2.Checked = True
                End If
                If errore2 = "errore" Then
                    MessageBox.Show("Invalid argument: " & _args.Item(8).ToLower, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End If

                Dim errore3 As String = "errore"
                ' Arguments 9 to 11 each take only "yes" or "no", which map to checked and
                ' unchecked on checkBox3 to checkBox5.
                If _args.Item(9).ToLower = "no" Then
                    errore3 = "ok"
                    checkBox3.Checked = False
                End If
                If _args.Item(9).ToLower = "yes" Then
                    errore3 = "ok"
                    checkBox3.Checked = True
                End If
                If errore3 = "errore" Then
                    MessageBox.Show("Invalid argument: " & _args.Item(9).ToLower, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End If

                Dim errore4 As String = "errore"
                If _args.Item(10).ToLower = "no" Then
                    errore4 = "ok"
                    checkBox4.Checked = False
                End If
                If _args.Item(10).ToLower = "yes" Then
                    errore4 = "ok"
                    checkBox4.Checked = True
                End If
                If errore4 = "errore" Then
                    MessageBox.Show("Invalid argument: " & _args.Item(10).ToLower, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End If

                Dim errore5 As String = "errore"
                If _args.Item(11).ToLower = "no" Then
                    errore5 = "ok"
                    checkBox5.Checked = False
                End If
                If _args.Item(11).ToLower = "yes" Then
                    errore5 = "ok"
                    checkBox5.Checked = True
                End If
                If errore5 = "errore" Then
                    MessageBox.Show("Invalid argument: " & _args.Item(11).ToLower, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _isCommandLine = "close"
                    Exit Function
                End If

            End If

            ' This runs only after all twelve arguments have passed validation. It stops the Fade
            ' timer, hides the window from the taskbar, and marks the run as a command-line
            ' creation with "si".
            Fade.Enabled = False
            ShowInTaskbar = False
            _isCommandLine = "si"

        End If

    End Function

End Class
