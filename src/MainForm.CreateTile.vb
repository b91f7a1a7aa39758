' Validates the tile form and, when every check passes, builds one tile: a numbered folder under
' ValleDorPath holding Launcher.vbs and resized images, plus a shortcut file in a Start menu
' folder whose bytes come from a hex template chosen by OsVersion. Template placeholders are
' replaced by the hex-encoded name, colours, folder number, path and size before the text is
' parsed into bytes. Failed checks set the shared flag Ricorda to "no" to skip creation, while
' command-line mode ("si") shows a box and closes the form instead. BackupFunc "Import" silences
' messages, and TaskAttuale picks the closing refresh and toast.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in three phases. First comes an optional size choice on Windows 8.1. Then validation
    ''' only records failure in Ricorda, except in command-line mode, which exits. Last is the
    ''' creation block, guarded by Ricorda = "ok". Creation writes the folder and images first and
    ''' the Start menu shortcut last, so a tile being edited is removed only after its replacement
    ''' folder exists.
    ''' </summary>
    Sub Button1Click(sender As Object, e As EventArgs) 'Create
        ' The size chooser runs only on Windows 8.1, outside command-line mode and outside import,
        ' so imported and command-line tiles keep whatever TileSize already holds.
        If OsVersion = "Windows 8.1" Then
            If _isCommandLine = "no" Then
                If BackupFunc <> "Import" Then
                    Fix_Flickering()
                    Application.DoEvents()
                    ' Resetting the flag first stops a True left over from an earlier click from
                    ' ending the wait loop below before a choice is made.
                    Tile_Choose = False
                    PelleraCM(2, False)
                    ' This blocks the handler while still pumping messages. It waits for
                    ' Tile_Choose to be set True elsewhere after PelleraCM(2, False). A negative
                    ' TileSize afterwards means nothing should be created.
                    Do Until Tile_Choose = True
                        ' The 10 ms sleep keeps the poll from spinning the CPU. DoEvents lets
                        ' other event handlers on this UI thread run, which is how Tile_Choose can
                        ' change while this loop waits.
                        Threading.Thread.Sleep(10)
                        Application.DoEvents()
                    Loop
                    If TileSize < 0 Then
                        ' Leaving here happens before any check or file write, so a cancelled
                        ' choice changes nothing, and Ricorda keeps its current value.
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' _isCommandLine is "si" or "no". Only "si" shows a MessageBox and closes the form.
        ' Otherwise the message goes through PelleraMSG, unless importing.
        If textBox2.Text = "" Then
            If _isCommandLine = "si" Then
                MessageBox.Show("Please insert the tile name.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
                Exit Sub
            End If
            ' Import still records the failure but stays silent, so a bad entry is skipped without
            ' a dialog interrupting the import.
            If BackupFunc = "Import" Then
                Ricorda = "no"
            Else
                PelleraMSG("Please insert the tile name.", "Ok")
                Ricorda = "no"
            End If
        End If

        ' Outside command-line mode the checks do not stop at the first failure. A form with both
        ' name and target empty shows two messages in turn, and only the final Ricorda value
        ' decides whether anything is created.
        If textBox3.Text = "" Then
            If _isCommandLine = "si" Then
                MessageBox.Show("Please choose a program/folder/website.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
                Exit Sub
            End If
            If BackupFunc = "Import" Then
                Ricorda = "no"
            Else
                PelleraMSG("Please choose a program/folder/website.", "Ok")
                Ricorda = "no"
            End If
        End If

        ' textBox4 is the main image and is required. The small, tiny, wide and large images
        ' further down are optional and fall back to it.
        If textBox4.Text = "" Then
            If _isCommandLine = "si" Then
                MessageBox.Show("Please choose the tile image.", "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
                Exit Sub
            End If
            If BackupFunc = "Import" Then
                Ricorda = "no"
            Else
                PelleraMSG("Please choose the tile image.", "Ok")
                Ricorda = "no"
            End If
        End If

        If textBox4.Text.Length > 0 Then
            ' The text is compared in lower case, so "Associated Icon" and "ASSOCIATED ICON" both
            ' take this branch, which turns the picture shown in pictureBox19 into a real PNG
            ' file.
            If textBox4.Text.ToLower = "associated icon" Then
                If Not IO.Directory.Exists(ValleDorPath & "\Temp") Then
                    IO.Directory.CreateDirectory(ValleDorPath & "\Temp")
                End If
                Dim TempFolder As New IO.DirectoryInfo(ValleDorPath & "\Temp")
                ' Old temporary images are cleared first. A file that cannot be deleted, for
                ' example one still held open, is left in place and skipped silently.
                Dim TempFiles As IO.FileInfo() = TempFolder.GetFiles("*.*")
                For Each TempFile As IO.FileInfo In TempFiles
                    Try
                        IO.File.Delete(TempFile.FullName)
                    Catch
                    End Try
                Next
                ' The index moves only past names that still exist, so after the clean-up it is
                ' usually 0. If "Associated Icon_Temp0.png" survived deletion, the next name tried
                ' is "Associated Icon_Temp1.png".
                Dim TempIndex As Int32 = 0
                Dim TempName As String = "Associated Icon_Temp" & TempIndex & ".png"
                Do While IO.File.Exists(ValleDorPath & "Temp\" & TempName)
                    TempIndex = TempIndex + 1
                    TempName = "Associated Icon_Temp" & TempIndex & ".png"
                Loop
                ' The path is passed with forward slashes. The loop above guarantees the chosen
                ' file name does not exist yet, so Save creates a new file.
                pictureBox19.BackgroundImage.Save((ValleDorPath & "Temp\" & TempName).Replace("\", "/"), System.Drawing.Imaging.ImageFormat.Png)
                ' From here on the main image is an ordinary file path, so the existence check
                ' below and the later copy or resize treat it like a file the user picked.
                textBox4.Text = ValleDorPath & "Temp\" & TempName
            End If
            ' A value starting with "ValleDor: " names an embedded resource, not a file. It is
            ' later loaded as "ValleDor." plus the rest of the text, so no file-existence check
            ' applies.
            If Not textBox4.Text.Contains("ValleDor: ") Then
                ' A missing file fails in every mode, but only command-line mode closes the form.
                ' Interactive mode shows the same critical MsgBox and goes on checking.
                If Not IO.File.Exists(textBox4.Text) Then
                    If _isCommandLine = "si" Then
                        MsgBox("Image " & textBox4.Text & " not found.", MsgBoxStyle.Critical, "ValleDor")
                        Me.Close()
                        Exit Sub
                    End If
                    If BackupFunc = "Import" Then
                        Ricorda = "no"
                    Else
                        MsgBox("Image " & textBox4.Text & " not found.", MsgBoxStyle.Critical, "ValleDor")
                        Ricorda = "no"
                    End If
                End If
            End If
        End If

        ' The small image is optional, so an empty textBox5 skips every check here and is later
        ' filled from the main image.
        If textBox5.Text.Length > 0 Then
            ' Unlike the main image, the Temp folder is not emptied here, so earlier small temp
            ' files stay and the index climbs past them.
            If textBox5.Text.ToLower = "associated icon" Then
                If Not IO.Directory.Exists(ValleDorPath & "\Temp") Then
                    IO.Directory.CreateDirectory(ValleDorPath & "\Temp")
                End If
                ' Example: with "Associated Icon Small_Temp0.png" and "Associated Icon
                ' Small_Temp1.png" present in Temp, the loop stops at index 2.
                Dim TempIndexSmall As Int32 = 0
                Dim TempNameSmall As String = "Associated Icon Small_Temp" & TempIndexSmall & ".png"
                Do While IO.File.Exists(ValleDorPath & "Temp\" & TempNameSmall)
                    TempIndexSmall = TempIndexSmall + 1
                    TempNameSmall = "Associated Icon Small_Temp" & TempIndexSmall & ".png"
                Loop
                ' pictureBox20 supplies the small picture, which is saved the same way as the main
                ' one, and textBox5 then names that file.
                pictureBox20.BackgroundImage.Save((ValleDorPath & "Temp\" & TempNameSmall).Replace("\", "/"), System.Drawing.Imaging.ImageFormat.Png)
                textBox5.Text = ValleDorPath & "Temp\" & TempNameSmall
            End If
            If Not textBox5.Text.Contains("ValleDor: ") Then
                If Not IO.File.Exists(textBox5.Text) Then
                    If _isCommandLine = "si" Then
                        MsgBox("Image " & textBox5.Text & " not found.", MsgBoxStyle.Critical, "ValleDor")
                        Me.Close()
                        Exit Sub
                    End If
                    If BackupFunc = "Import" Then
                        Ricorda = "no"
                    Else
                        MsgBox("Image " & textBox5.Text & " not found.", MsgBoxStyle.Critical, "ValleDor")
                        Ricorda = "no"
                    End If
                End If
            End If
        End If

        ' The tiny, wide and large images exist only on Windows 8.1. On other versions their text
        ' boxes are ignored here and in the creation block.
        If OsVersion = "Windows 8.1" Then
            If textBox7.Text.Length > 0 Then
                If Not textBox7.Text.Contains("ValleDor: ") Then
                    If Not IO.File.Exists(textBox7.Text) Then
                        If _isCommandLine = "si" Then
                            MsgBox("Image " & textBox7.Text & " not found.", MsgBoxStyle.Critical, "ValleDor")
                            Me.Close()
                            Exit Sub
                        End If
                        If BackupFunc = "Import" Then
                            Ricorda = "no"
                        Else
                            MsgBox("Image " & textBox7.Text & " not found.", MsgBoxStyle.Critical, "ValleDor")
                            Ricorda = "no"
                        End If
                    End If
                End If
            End If
        End If

        If OsVersion = "Windows 8.1" Then
            If textBox8.Text.Length > 0 Then
                If Not textBox8.Text.Contains("ValleDor: ") Then
                    If Not IO.File.Exists(textBox8.Text) Then
                        If _isCommandLine = "si" Then
                            MsgBox("Image " & textBox8.Text & " not found.", MsgBoxStyle.Critical, "ValleDor")
                            Me.Close()
                            Exit Sub
                        End If
                        If BackupFunc = "Import" Then
                            Ricorda = "no"
                        Else
                            MsgBox("Image " & textBox8.Text & " not found.", MsgBoxStyle.Critical, "ValleDor")
                            Ricorda = "no"
                        End If
                    End If
                End If
            End If
        End If

        If OsVersion = "Windows 8.1" Then
            If textBox9.Text.Length > 0 Then
                If Not textBox9.Text.Contains("ValleDor: ") Then
                    If Not IO.File.Exists(textBox9.Text) Then
                        If _isCommandLine = "si" Then
                            MsgBox("Image " & textBox9.Text & " not found.", MsgBoxStyle.Critical, "ValleDor")
                            Me.Close()
                            Exit Sub
                        End If
                        If BackupFunc = "Import" Then
                            Ricorda = "no"
                        Else
                            MsgBox("Image " & textBox9.Text & " not found.", MsgBoxStyle.Critical, "ValleDor")
                            Ricorda = "no"
                        End If
                    End If
                End If
            End If
        End If

        ' List entries hold fields joined by ".._ValleDor.._". Field 0 marks all-users tiles with
        ' " (All Users)", and editing those needs administrator rights.
        If TaskAttuale = "Modifica Tile" Then
            ' TileList.SelectedIndex must point at a selected item. With no selection the index is
            ' -1, and Items(-1) throws before the admin test is reached.
            Dim InfoDaModificare2 As Object = Split(TileList.Items(TileList.SelectedIndex).ToString, ".._ValleDor.._")
            ' VB's And evaluates both sides. The test fails only when the name carries the marker
            ' and the process is not elevated, so administrators and current-user tiles pass.
            If InfoDaModificare2(0).ToString.Contains(" (All Users)") And _isAdmin = False Then
                PelleraMSG("This task requires administrator privileges", "Ok")
                Ricorda = "no"
            End If
        End If

        ' A failed import entry is marked "continua" here so the import step counts as finished,
        ' while Ricorda "no" still keeps the creation block from running.
        If BackupFunc = "Import" And Ricorda = "no" Then
            BackupFunc = "continua"
        End If

        ' Importing an all-users tile without elevation is skipped silently: no message is shown,
        ' and only the two flags change.
        If BackupFunc = "Import" And UserTileFolder = "allusers" And _isAdmin = False Then
            Ricorda = "no"
            BackupFunc = "continua"
        End If

        ' Every check above only sets Ricorda, so this single test chooses between creating the
        ' tile and the final Else that puts Ricorda back to "ok".
        If Ricorda = "ok" Then 'tutto ok
            Clear_SearchInfos()
            Panel1.Visible = True
            Try
                ' The watchers are switched off before folders and shortcuts are written, so these
                ' writes do not trigger their handlers. An exception from any of them is
                ' swallowed.
                watchfolder.EnableRaisingEvents = False
                watchfolder2.EnableRaisingEvents = False
                watchfolder3.EnableRaisingEvents = False
            Catch
            End Try
            BrowserFixFunct()
            If BackupFunc <> "Import" Then
                RefreshExplorer()
                RefreshExplorer()
            End If
            ' Both base folders are created if missing, because the numbering loop and the
            ' GetFiles calls below expect them to exist.
            If Not IO.Directory.Exists(ValleDorPath) Then
                IO.Directory.CreateDirectory(ValleDorPath)
            End If
            If Not IO.Directory.Exists(PelleraStartMenu) Then
                IO.Directory.CreateDirectory(PelleraStartMenu)
            End If
            CheckProtocol()
            CheckProtocol()
            ' This takes the lowest unused number as the tile folder, zero-padded to eight digits
            ' by "D8": 0 gives "00000000", 12 gives "00000012". Numbers freed by deleted tiles are
            ' reused first. ValleDorPath must end with a backslash, because the number is appended
            ' directly.
            Dim CreateFolder As Int32 = 0
            Dim CreateFolderCheck As String = "no"
            Do While CreateFolderCheck <> "ok"
                ' Example: with 00000000 and 00000001 present and 00000002 free, the loop stops at
                ' 2 even if 00000003 exists.
                If IO.Directory.Exists(ValleDorPath & CreateFolder.ToString("D8")) Then
                    CreateFolder = CreateFolder + 1
                Else
                    CreateFolderCheck = "ok"
                    Exit Do
                End If
            Loop
            ' OblivionTeamID is shared state. It names the new folder, is written into the
            ' template twice, and is used again after an edit to point textBox4 at the new image.
            OblivionTeamID = CreateFolder.ToString("D8")

            ' TileFix is the shortcut template as text: hex byte pairs joined by dashes, later
            ' parsed into the shortcut's bytes. On an OsVersion other than these two it stays
            ' empty.
            Dim TileFix As String = ""
            If OsVersion = "Windows 8" Then
                TileFix = HardCodedTile
            End If
            If OsVersion = "Windows 8.1" Then
                TileFix = HardCodedTilev2
            End If

            Dim TileText As String = textBox2.Text

            If OsVersion = "Windows 8" Then
                ' Names shorter than the limit are padded with spaces so every short name fills
                ' the same number of characters: 20 here, so "Mail" gets 16 spaces. A name of
                ' exactly 20 gets none, and longer names are used as typed.
                If textBox2.Text.Length < 21 Then
                    Do Until TileText.Length = 20
                        TileText = TileText & " "
                        Application.DoEvents()
                    Loop
                End If
            End If

            If OsVersion = "Windows 8.1" Then
                ' On Windows 8.1 the fixed length is 50. A 12-character name gets 38 spaces, and a
                ' name of 51 characters or more is left unpadded.
                If textBox2.Text.Length < 51 Then
                    Do Until TileText.Length = 50
                        TileText = TileText & " "
                        Application.DoEvents()
                    Loop
                End If
            End If

            If OsVersion = "Windows 8" Then
                ' Each dash between hex pairs becomes "-00-", so a pair list such as 41-42 turns
                ' into 41-00-42, with a zero byte after every character except the last. With
                ' checkBox1 set, NomePrincipaleStandard gets NomeVuoto instead of the encoded
                ' name.
                If checkBox1.Checked = True Then
                    TileText = StringToHex(TileText).Replace("-", "-00-")
                    TileFix = TileFix.Replace(NomeStandard, TileText)
                    TileFix = TileFix.Replace(NomePrincipaleStandard, NomeVuoto)
                Else
                    ' Unchecked, both name placeholders receive the same encoded name.
                    TileText = StringToHex(TileText).Replace("-", "-00-")
                    TileFix = TileFix.Replace(NomeStandard, TileText)
                    TileFix = TileFix.Replace(NomePrincipaleStandard, TileText)
                End If
            End If

            If OsVersion = "Windows 8.1" Then
                ' When checked on Windows 8.1, one byte (E3 to 42) inside a fixed 16-byte run of
                ' the template changes before the name is inserted. Unchecked leaves that run as
                ' it is.
                If checkBox1.Checked = True Then
                    TileText = StringToHex(TileText).Replace("-", "-00-")
                    TileFix = TileFix.Replace("00-00-0E-00-00-00-00-13-00-00-00-E3-00-00-00-CD", "00-00-0E-00-00-00-00-13-00-00-00-42-00-00-00-CD")
                    TileFix = TileFix.Replace(NomeStandardv2, TileText)
                Else
                    TileText = StringToHex(TileText).Replace("-", "-00-")
                    TileFix = TileFix.Replace(NomeStandardv2, TileText)
                End If
            End If

            ' label9 holds a colour such as "#1E90FF", whose three pairs become
            ' "00-00-00-1E-90-FF", a four-byte value with a leading zero byte. At least six
            ' characters must follow "#", or Substring throws. label9's value replaces
            ' ColoreTileHex, and label14's below replaces ColoreTileTextHex.
            Dim MyColor = label9.Text.Replace("#", "")
            Dim TileTextColor = ""
            TileTextColor = MyColor.Substring(0, 2) & "-" & MyColor.Substring(2, 2) & "-" & MyColor.Substring(4, 2)
            TileTextColor = "00-00-00-" & TileTextColor
            TileFix = TileFix.Replace(ColoreTileHex, TileTextColor)

            ' This builds the same four-byte layout from label14, with the same six-character
            ' requirement.
            Dim TextColor = label14.Text.Replace("#", "")
            Dim TileColor = ""
            TileColor = TextColor.Substring(0, 2) & "-" & TextColor.Substring(2, 2) & "-" & TextColor.Substring(4, 2)
            TileColor = "00-00-00-" & TileColor
            TileFix = TileFix.Replace(ColoreTileTextHex, TileColor)

            If OsVersion = "Windows 8.1" Then
                ' A fresh random ID is encoded like the name and replaces the fixed run after its
                ' first six bytes, so each Windows 8.1 tile gets its own value there.
                Dim SmallTileID As String = StringToHex(GenerateRandomID).Replace("-", "-00-")
                TileFix = TileFix.Replace("4F-00-42-00-4C-00-30-00-30-00-30-00-30-00-30-00-30-00-30-00-31", "4F-00-42-00-4C-00-" & SmallTileID)
            End If

            ' The folder number goes into the template in two encodings: plain pairs at
            ' IDStandard, and pairs with zero bytes between them at IDStandardHex.
            Dim TeamIDHex = StringToHex(OblivionTeamID).Replace("-", "-00-")
            TileFix = TileFix.Replace(IDStandard, StringToHex(OblivionTeamID))
            TileFix = TileFix.Replace(IDStandardHex, TeamIDHex)
            ' The base path is inserted in two forms. PosizioneStandard gets it unchanged, and
            ' PosizioneStandardHex gets it with backslashes turned into forward slashes and zero
            ' bytes between characters.
            Dim LauncherPositionHex = StringToHex(ValleDorPath.Replace("\", "/")).Replace("-", "-00-")
            TileFix = TileFix.Replace(PosizioneStandard, StringToHex(ValleDorPath))
            TileFix = TileFix.Replace(PosizioneStandardHex, LauncherPositionHex)

            If OsVersion = "Windows 8.1" Then
                ' TileSize is joined as text between fixed bytes, so its text form must be one or
                ' two hex digits. It becomes a single byte when TileFix is parsed, and a value of
                ' 2 gives byte 02.
                TileFix = TileFix.Replace(SizeTileHex, "13-00-00-00-" & TileSize & "-00-00-00-15")
            End If

            ' The images subfolder must exist before any image below is copied or saved into it.
            IO.Directory.CreateDirectory(ValleDorPath & OblivionTeamID)
            IO.Directory.CreateDirectory(ValleDorPath & OblivionTeamID & "\images")

            If OsVersion = "Windows 8" Then
                Dim RisorseFile As String = "\resources.pri"
                ' On Windows 8, textBox1 holds dash-separated hex bytes. Each is parsed in base
                ' 16, and the array goes to ConvertBytesToImageFile with resources.pri in the new
                ' folder as its target.
                Dim arrrecord As String() = textBox1.Text.Split("-")
                Dim record As Byte() = New Byte(arrrecord.Length - 1) {}
                For i As Int32 = 0 To arrrecord.Length - 1
                    record(i) = Convert.ToByte(arrrecord(i), 16)
                Next
                ConvertBytesToImageFile(record, ValleDorPath & OblivionTeamID & RisorseFile)
            End If

            ' LauncherResources holds the VBScript template. Placeholders such as @PELLERA@ and
            ' markers such as #@#Run as Admin1#@# are filled or removed below before the text is
            ' written as Launcher.vbs.
            Dim Launcher As String = LauncherResources.Text

            Launcher = Launcher.Replace("@PELLERA@", textBox3.Text)
            ' Quotes are doubled, which is VBScript's escape inside a string literal, so "a b"
            ' becomes ""a b"". This rewrites textBox6 itself, so the box keeps the escaped text
            ' afterwards.
            textBox6.Text = textBox6.Text.Replace("""", """""")
            Launcher = Launcher.Replace("@ARGS@", textBox6.Text)

            If checkBox2.Checked = True Then 'run as admin
                ' Run as admin drops the line that sets the working directory and fills three
                ' markers from the RunAsAdmin text controls. When unchecked, each marker is
                ' removed together with the newline before it, so no empty lines remain.
                Launcher = Launcher.Replace(vbNewLine & "objShell.CurrentDirectory = strAppPath", "")
                Launcher = Launcher.Replace("#@#Run as Admin1#@#", RunAsAdmin1.Text)
                Launcher = Launcher.Replace("#@#Run as Admin2#@#", RunAsAdmin2.Text)
                Launcher = Launcher.Replace("#@#Run as Admin3#@#", RunAsAdmin3.Text)
            Else
                Launcher = Launcher.Replace(vbNewLine & "#@#Run as Admin1#@#", "")
                Launcher = Launcher.Replace(vbNewLine & "#@#Run as Admin2#@#", "")
                Launcher = Launcher.Replace(vbNewLine & "#@#Run as Admin3#@#", "")
            End If

            ' Single instance fills three markers and three placeholders. When unchecked, the
            ' markers are removed with their preceding newlines, as for run as admin.
            If checkBox3.Checked = True Then 'single instance
                Launcher = Launcher.Replace("#@#Single Instance1#@#", SingleInstance1.Text)
                Launcher = Launcher.Replace("#@#Single Instance2#@#", SingleInstance2.Text)
                Launcher = Launcher.Replace("#@#Single Instance3#@#", SingleInstance3.Text)

                'oblyexe name
                Dim ilastDash = textBox3.Text.LastIndexOfAny("\")
                ' Example: in "C:\Apps\tool.exe" the last backslash is at index 7, so the name
                ' starts at 8 and is "tool.exe". With no backslash, -1 + 1 = 0 keeps the whole
                ' text.
                ilastDash += 1
                Dim PelleraExe = textBox3.Text.Substring(ilastDash, (Len(textBox3.Text) - ilastDash))
                Launcher = Launcher.Replace("@OBLYEXE@", PelleraExe)

                ' The helper path is ValleDorPath plus a file name with no separator, so
                ' ValleDorPath must end with a backslash. The argument is the target's name
                ' without extension, "tool" in the example above.
                Launcher = Launcher.Replace("@OBLYSINGLEINSTANCE@", ValleDorPath & "PelleraSingleInstance.exe")
                Launcher = Launcher.Replace("@ARGSSINGLEINSTANCE@", System.IO.Path.GetFileNameWithoutExtension(textBox3.Text))
            Else
                Launcher = Launcher.Replace(vbNewLine & "#@#Single Instance1#@#", "")
                Launcher = Launcher.Replace(vbNewLine & "#@#Single Instance2#@#", "")
                Launcher = Launcher.Replace(vbNewLine & "#@#Single Instance3#@#", "")
            End If

            ' These two markers are replaced without removing a newline, so an unchecked option
            ' leaves an empty line in the script.
            If checkBox4.Checked = True Then 'Back To Start
                Launcher = Launcher.Replace("#@#Back To Start1#@#", BackToStart1.Text)
            Else
                Launcher = Launcher.Replace("#@#Back To Start1#@#", "")
            End If

            If checkBox5.Checked = True Then 'Hide Program1
                Launcher = Launcher.Replace("#@#Hide Program1#@#", HideProgram1.Text)
            Else
                Launcher = Launcher.Replace("#@#Hide Program1#@#", "")
            End If

            ' The file is overwritten rather than appended (False) and written as UTF-16 through
            ' Encoding.Unicode, which StreamWriter prefixes with a byte-order mark.
            Dim writer8 As IO.StreamWriter = New IO.StreamWriter(ValleDorPath & OblivionTeamID & "\Launcher.vbs", False, System.Text.Encoding.Unicode)
            writer8.Write(Launcher)
            writer8.Close()


            ' Resource images are saved at their own size, while file images below are resized or
            ' copied. Example: "ValleDor: Blue.png" loads the manifest resource
            ' "ValleDor.Blue.png". The saved file name depends on OsVersion.
            If textBox4.Text.Contains("ValleDor: ") Then
                Dim NomeRisorsa = textBox4.Text
                NomeRisorsa = NomeRisorsa.Replace("ValleDor: ", "")
                Dim _assemblyafile = Me.GetType().Assembly.GetManifestResourceStream("ValleDor." & NomeRisorsa)
                Dim TileContentImage = New Bitmap(_assemblyafile)
                If OsVersion = "Windows 8" Then
                    TileContentImage.Save((ValleDorPath & OblivionTeamID & "\images\00000000000000000000000000000000000.png").Replace("\", "/"), System.Drawing.Imaging.ImageFormat.Png)
                End If
                If OsVersion = "Windows 8.1" Then
                    TileContentImage.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000000SquareTile.png").Replace("\", "/"), System.Drawing.Imaging.ImageFormat.Png)
                End If
                TileContentImage.Dispose()
                _assemblyafile.Dispose()
            Else
                ' A 120×120 copy is always built, stretched without keeping the aspect ratio. It
                ' is used only when the source file is 204800 bytes or more, so a 150 KB file
                ' (153600 bytes) is copied unchanged. Any failure here, including an unreadable
                ' image, shows one error box and calls Me.Close.
                Try
                    Dim myFileInfo As System.IO.FileInfo
                    Dim myFileSize As Long 'FileSize
                    myFileInfo = New System.IO.FileInfo(textBox4.Text)
                    myFileSize = myFileInfo.Length

                    Dim MyOriginalImage = New Bitmap(textBox4.Text.Replace("\", "/"))

                    Dim newHeight As Int32 = 120
                    Dim newWidth = 120
                    Dim imageFileThumb = New Bitmap(newWidth, newHeight)
                    Dim imageGraphicThumb = Graphics.FromImage(imageFileThumb)
                    imageGraphicThumb.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    imageGraphicThumb.DrawImage(MyOriginalImage, New Rectangle(0, 0, newWidth, newHeight), New Rectangle(0, 0, MyOriginalImage.Width, MyOriginalImage.Height), GraphicsUnit.Pixel)
                    imageGraphicThumb.Dispose()
                    MyOriginalImage.Dispose()
                    If OsVersion = "Windows 8" Then
                        If myFileSize < 204800 Then 'Controllo KB < 200 (200x1024=204800)
                            ' File.Copy does not overwrite. The destination folder was created
                            ' moments ago, so it is normally empty.
                            IO.File.Copy(textBox4.Text, ValleDorPath & OblivionTeamID & "\images\00000000000000000000000000000000000.png")
                        Else
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\00000000000000000000000000000000000.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                        End If
                    End If
                    If OsVersion = "Windows 8.1" Then
                        If myFileSize < 204800 Then 'Controllo KB < 200 (200x1024=204800)
                            IO.File.Copy(textBox4.Text, ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000000SquareTile.png")
                        Else
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000000SquareTile.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                        End If
                    End If
                    imageFileThumb.Dispose()
                Catch
                    MessageBox.Show("Unable to copy the image file: " & textBox4.Text, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Close()
                End Try
            End If

            ' A chosen small file gets a 30×30 version, while a resource is saved at its own size.
            ' Windows 8 stores it under two names and Windows 8.1 under one. CreateTileIcon then
            ' receives the text box and folder number, and any error from it is ignored.
            If textBox5.Text.Length > 0 Then
                If textBox5.Text.Contains("ValleDor: ") Then
                    Dim NomeRisorsa = textBox5.Text
                    NomeRisorsa = NomeRisorsa.Replace("ValleDor: ", "")
                    Dim _assemblyafile = Me.GetType().Assembly.GetManifestResourceStream("ValleDor." & NomeRisorsa)
                    Dim TileContentImage = New Bitmap(_assemblyafile)
                    If OsVersion = "Windows 8" Then
                        TileContentImage.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa00000000000000000.png").Replace("\", "/"), System.Drawing.Imaging.ImageFormat.Png)
                        TileContentImage.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000.png").Replace("\", "/"), System.Drawing.Imaging.ImageFormat.Png)
                        Try
                            CreateTileIcon(textBox5, OblivionTeamID)
                        Catch
                        End Try
                    End If
                    If OsVersion = "Windows 8.1" Then
                        TileContentImage.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa00000000000000000SmallTile.png").Replace("\", "/"), System.Drawing.Imaging.ImageFormat.Png)
                        Try
                            CreateTileIcon(textBox5, OblivionTeamID)
                        Catch
                        End Try
                    End If
                    TileContentImage.Dispose()
                    _assemblyafile.Dispose()
                Else
                    Try

                        ' No interpolation mode is set for the 30×30 versions, so Graphics uses
                        ' its default, unlike the high-quality bicubic mode used for the larger
                        ' sizes.
                        Dim MyOriginalImage = New Bitmap(textBox5.Text.Replace("\", "/"))
                        Dim newHeight As Int32 = 30
                        Dim newWidth = 30
                        Dim imageFileThumb = New Bitmap(newWidth, newHeight)
                        Dim imageGraphicThumb = Graphics.FromImage(imageFileThumb)
                        imageGraphicThumb.DrawImage(MyOriginalImage, New Rectangle(0, 0, newWidth, newHeight), New Rectangle(0, 0, MyOriginalImage.Width, MyOriginalImage.Height), GraphicsUnit.Pixel)
                        imageGraphicThumb.Dispose()
                        MyOriginalImage.Dispose()
                        If OsVersion = "Windows 8" Then
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa00000000000000000.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                            Try
                                CreateTileIcon(textBox5, OblivionTeamID)
                            Catch
                            End Try
                        End If
                        If OsVersion = "Windows 8.1" Then
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa00000000000000000SmallTile.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                            Try
                                CreateTileIcon(textBox5, OblivionTeamID)
                            Catch
                            End Try
                        End If
                        imageFileThumb.Dispose()
                    Catch
                        MessageBox.Show("Unable to copy the image file: " & textBox5.Text, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.Close()
                    End Try
                End If
            End If

            ' Without a small image, the main image is shrunk to 30×30 and saved under the same
            ' names, and CreateTileIcon receives textBox4 instead of textBox5. Resource images are
            ' scaled here too, unlike in the branch above.
            If textBox5.Text = "" Then
                Try
                    If textBox4.Text.Contains("ValleDor: ") Then
                        Dim NomeRisorsa = textBox4.Text
                        NomeRisorsa = NomeRisorsa.Replace("ValleDor: ", "")
                        Dim _assemblyafile = Me.GetType().Assembly.GetManifestResourceStream("ValleDor." & NomeRisorsa)
                        Dim TileContentImage = New Bitmap(_assemblyafile)
                        Dim newHeight As Int32 = 30
                        Dim newWidth = 30
                        Dim imageFileThumb = New Bitmap(newWidth, newHeight)
                        Dim imageGraphicThumb = Graphics.FromImage(imageFileThumb)
                        imageGraphicThumb.DrawImage(TileContentImage, New Rectangle(0, 0, newWidth, newHeight), New Rectangle(0, 0, TileContentImage.Width, TileContentImage.Height), GraphicsUnit.Pixel)
                        imageGraphicThumb.Dispose()
                        TileContentImage.Dispose()
                        If OsVersion = "Windows 8" Then
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa00000000000000000.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                            Try
                                CreateTileIcon(textBox4, OblivionTeamID)
                            Catch
                            End Try
                        End If
                        If OsVersion = "Windows 8.1" Then
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa00000000000000000SmallTile.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                            Try
                                CreateTileIcon(textBox4, OblivionTeamID)
                            Catch
                            End Try
                        End If
                        imageFileThumb.Dispose()
                    Else
                        Dim MyOriginalImage = New Bitmap(textBox4.Text.Replace("\", "/"))
                        Dim newHeight As Int32 = 30
                        Dim newWidth = 30
                        Dim imageFileThumb = New Bitmap(newWidth, newHeight)
                        Dim imageGraphicThumb = Graphics.FromImage(imageFileThumb)
                        imageGraphicThumb.DrawImage(MyOriginalImage, New Rectangle(0, 0, newWidth, newHeight), New Rectangle(0, 0, MyOriginalImage.Width, MyOriginalImage.Height), GraphicsUnit.Pixel)
                        imageGraphicThumb.Dispose()
                        MyOriginalImage.Dispose()
                        If OsVersion = "Windows 8" Then
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa00000000000000000.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                            Try
                                CreateTileIcon(textBox4, OblivionTeamID)
                            Catch
                            End Try
                        End If
                        If OsVersion = "Windows 8.1" Then
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa00000000000000000SmallTile.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                            Try
                                CreateTileIcon(textBox4, OblivionTeamID)
                            Catch
                            End Try
                        End If
                        imageFileThumb.Dispose()
                    End If
                Catch
                    MessageBox.Show("Unable to copy the image file: " & textBox5.Text, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Close()
                End Try
            End If

            ' The tiny image (57×57) follows the main image's rule. A chosen file under 204800
            ' bytes is copied as is, and a larger one is stretched to 57×57.
            If OsVersion = "Windows 8.1" Then
                If textBox7.Text.Length > 0 Then
                    Try

                        Dim myFileInfo As System.IO.FileInfo
                        Dim myFileSize As Long 'FileSize
                        myFileInfo = New System.IO.FileInfo(textBox7.Text)
                        myFileSize = myFileInfo.Length

                        Dim MyOriginalImage = New Bitmap(textBox7.Text.Replace("\", "/"))
                        Dim newHeight As Int32 = 57
                        Dim newWidth = 57
                        Dim imageFileThumb = New Bitmap(newWidth, newHeight)
                        Dim imageGraphicThumb = Graphics.FromImage(imageFileThumb)
                        imageGraphicThumb.DrawImage(MyOriginalImage, New Rectangle(0, 0, newWidth, newHeight), New Rectangle(0, 0, MyOriginalImage.Width, MyOriginalImage.Height), GraphicsUnit.Pixel)
                        imageGraphicThumb.Dispose()
                        MyOriginalImage.Dispose()
                        If myFileSize < 204800 Then
                            IO.File.Copy(textBox7.Text, ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000000TinyTile.png")
                        Else
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000000TinyTile.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                        End If
                        imageFileThumb.Dispose()
                    Catch
                        MessageBox.Show("Unable to copy the image file: " & textBox7.Text, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.Close()
                    End Try
                End If

                ' With no tiny image, the main image, whether file or resource, is stretched to
                ' 57×57.
                If textBox7.Text = "" Then
                    Try
                        If textBox4.Text.Contains("ValleDor: ") Then
                            Dim NomeRisorsa = textBox4.Text
                            NomeRisorsa = NomeRisorsa.Replace("ValleDor: ", "")
                            Dim _assemblyafile = Me.GetType().Assembly.GetManifestResourceStream("ValleDor." & NomeRisorsa)
                            Dim TileContentImage = New Bitmap(_assemblyafile)
                            Dim newHeight As Int32 = 57
                            Dim newWidth = 57
                            Dim imageFileThumb = New Bitmap(newWidth, newHeight)
                            Dim imageGraphicThumb = Graphics.FromImage(imageFileThumb)
                            imageGraphicThumb.DrawImage(TileContentImage, New Rectangle(0, 0, newWidth, newHeight), New Rectangle(0, 0, TileContentImage.Width, TileContentImage.Height), GraphicsUnit.Pixel)
                            imageGraphicThumb.Dispose()
                            TileContentImage.Dispose()
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000000TinyTile.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                            imageFileThumb.Dispose()
                        Else
                            Dim MyOriginalImage = New Bitmap(textBox4.Text.Replace("\", "/"))
                            Dim newHeight As Int32 = 57
                            Dim newWidth = 57
                            Dim imageFileThumb = New Bitmap(newWidth, newHeight)
                            Dim imageGraphicThumb = Graphics.FromImage(imageFileThumb)
                            imageGraphicThumb.DrawImage(MyOriginalImage, New Rectangle(0, 0, newWidth, newHeight), New Rectangle(0, 0, MyOriginalImage.Width, MyOriginalImage.Height), GraphicsUnit.Pixel)
                            imageGraphicThumb.Dispose()
                            MyOriginalImage.Dispose()
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000000TinyTile.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                            imageFileThumb.Dispose()
                        End If

                    Catch
                        MessageBox.Show("Unable to copy the image file: " & textBox7.Text, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.Close()
                    End Try
                End If
            End If

            ' Wide images are 248×120, and a chosen file follows the same 204800-byte
            ' copy-or-resize rule.
            If OsVersion = "Windows 8.1" Then
                If textBox8.Text.Length > 0 Then
                    Try

                        Dim myFileInfo As System.IO.FileInfo
                        Dim myFileSize As Long 'FileSize
                        myFileInfo = New System.IO.FileInfo(textBox8.Text)
                        myFileSize = myFileInfo.Length

                        Dim MyOriginalImage = New Bitmap(textBox8.Text.Replace("\", "/"))
                        Dim newHeight As Int32 = 120
                        Dim newWidth = 248
                        Dim imageFileThumb = New Bitmap(newWidth, newHeight)
                        Dim imageGraphicThumb = Graphics.FromImage(imageFileThumb)
                        imageGraphicThumb.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        imageGraphicThumb.DrawImage(MyOriginalImage, New Rectangle(0, 0, newWidth, newHeight), New Rectangle(0, 0, MyOriginalImage.Width, MyOriginalImage.Height), GraphicsUnit.Pixel)
                        imageGraphicThumb.Dispose()
                        MyOriginalImage.Dispose()
                        If myFileSize < 204800 Then 'Controllo KB < 200 (200x1024=204800)
                            IO.File.Copy(textBox8.Text, ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000000WideTile.png")
                        Else
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000000WideTile.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                        End If
                        imageFileThumb.Dispose()
                    Catch
                        MessageBox.Show("Unable to copy the image file: " & textBox8.Text, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.Close()
                    End Try
                End If
                ' Without a wide image, the main image is drawn at 120×120 in the middle of the
                ' 248×120 canvas, with (248 - 120) / 2 = 64 as the x offset. The side strips keep
                ' the new bitmap's initial pixels.
                If textBox8.Text = "" Then
                    Try
                        If textBox4.Text.Contains("ValleDor: ") Then
                            Dim NomeRisorsa = textBox4.Text
                            NomeRisorsa = NomeRisorsa.Replace("ValleDor: ", "")
                            Dim _assemblyafile = Me.GetType().Assembly.GetManifestResourceStream("ValleDor." & NomeRisorsa)
                            Dim TileContentImage = New Bitmap(_assemblyafile)
                            Dim newHeight As Int32 = 120
                            Dim newWidth = 248
                            Dim imageFileThumb = New Bitmap(newWidth, newHeight)
                            Dim imageGraphicThumb = Graphics.FromImage(imageFileThumb)
                            imageGraphicThumb.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                            imageGraphicThumb.DrawImage(TileContentImage, New Rectangle(64, 0, 120, 120), New Rectangle(0, 0, TileContentImage.Width, TileContentImage.Height), GraphicsUnit.Pixel)
                            imageGraphicThumb.Dispose()
                            TileContentImage.Dispose()
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000000WideTile.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                            imageFileThumb.Dispose()
                        Else
                            Dim MyOriginalImage = New Bitmap(textBox4.Text.Replace("\", "/"))
                            Dim newHeight As Int32 = 120
                            Dim newWidth = 248
                            Dim imageFileThumb = New Bitmap(newWidth, newHeight)
                            Dim imageGraphicThumb = Graphics.FromImage(imageFileThumb)
                            imageGraphicThumb.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                            imageGraphicThumb.DrawImage(MyOriginalImage, New Rectangle(64, 0, 120, 120), New Rectangle(0, 0, MyOriginalImage.Width, MyOriginalImage.Height), GraphicsUnit.Pixel)
                            imageGraphicThumb.Dispose()
                            MyOriginalImage.Dispose()
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000000WideTile.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                            imageFileThumb.Dispose()
                        End If

                    Catch
                        MessageBox.Show("Unable to copy the image file: " & textBox8.Text, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.Close()
                    End Try
                End If
            End If

            ' Large images are 248×248 under the same size rule. When none is chosen, the main
            ' image is stretched to fill 248×248.
            If OsVersion = "Windows 8.1" Then
                If textBox9.Text.Length > 0 Then
                    Try
                        Dim myFileInfo As System.IO.FileInfo
                        Dim myFileSize As Long 'FileSize
                        myFileInfo = New System.IO.FileInfo(textBox9.Text)
                        myFileSize = myFileInfo.Length
                        Dim MyOriginalImage = New Bitmap(textBox9.Text.Replace("\", "/"))
                        Dim newHeight As Int32 = 248
                        Dim newWidth = 248
                        Dim imageFileThumb = New Bitmap(newWidth, newHeight)
                        Dim imageGraphicThumb = Graphics.FromImage(imageFileThumb)
                        imageGraphicThumb.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        imageGraphicThumb.DrawImage(MyOriginalImage, New Rectangle(0, 0, newWidth, newHeight), New Rectangle(0, 0, MyOriginalImage.Width, MyOriginalImage.Height), GraphicsUnit.Pixel)
                        imageGraphicThumb.Dispose()
                        MyOriginalImage.Dispose()
                        If myFileSize < 204800 Then 'Controllo KB < 200 (200x1024=204800)
                            IO.File.Copy(textBox9.Text, ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000000LargeTile.png")
                        Else
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000000LargeTile.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                        End If
                        imageFileThumb.Dispose()
                    Catch
                        MessageBox.Show("Unable to copy the image file: " & textBox9.Text, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.Close()
                    End Try

                End If
                If textBox9.Text = "" Then
                    Try
                        If textBox4.Text.Contains("ValleDor: ") Then
                            Dim NomeRisorsa = textBox4.Text
                            NomeRisorsa = NomeRisorsa.Replace("ValleDor: ", "")
                            Dim _assemblyafile = Me.GetType().Assembly.GetManifestResourceStream("ValleDor." & NomeRisorsa)
                            Dim TileContentImage = New Bitmap(_assemblyafile)
                            Dim newHeight As Int32 = 248
                            Dim newWidth = 248
                            Dim imageFileThumb = New Bitmap(newWidth, newHeight)
                            Dim imageGraphicThumb = Graphics.FromImage(imageFileThumb)
                            imageGraphicThumb.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                            imageGraphicThumb.DrawImage(TileContentImage, New Rectangle(0, 0, newWidth, newHeight), New Rectangle(0, 0, TileContentImage.Width, TileContentImage.Height), GraphicsUnit.Pixel)
                            imageGraphicThumb.Dispose()
                            TileContentImage.Dispose()
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000000LargeTile.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                            imageFileThumb.Dispose()
                        Else
                            Dim MyOriginalImage = New Bitmap(textBox4.Text.Replace("\", "/"))
                            Dim newHeight As Int32 = 248
                            Dim newWidth = 248
                            Dim imageFileThumb = New Bitmap(newWidth, newHeight)
                            Dim imageGraphicThumb = Graphics.FromImage(imageFileThumb)
                            imageGraphicThumb.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                            imageGraphicThumb.DrawImage(MyOriginalImage, New Rectangle(0, 0, newWidth, newHeight), New Rectangle(0, 0, MyOriginalImage.Width, MyOriginalImage.Height), GraphicsUnit.Pixel)
                            imageGraphicThumb.Dispose()
                            MyOriginalImage.Dispose()
                            imageFileThumb.Save((ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000000LargeTile.png").Replace("\", "/"), system.drawing.imaging.imageformat.png)
                            imageFileThumb.Dispose()
                        End If

                    Catch
                        MessageBox.Show("Unable to copy the image file: " & textBox9.Text, "ValleDor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.Close()
                    End Try
                End If
            End If

            ' Every dash-separated piece must be a hex pair, or Convert.ToByte throws here, after
            ' the folder and images were already written. Example: "0A-FF" gives the bytes 10 and
            ' 255.
            Dim arrrecord2 As String() = TileFix.Split("-")
            Dim record2 As Byte() = New Byte(arrrecord2.Length - 1) {}
            For i As Int32 = 0 To arrrecord2.Length - 1
                record2(i) = Convert.ToByte(arrrecord2(i), 16)
            Next

            ' Only "allusers" and "currentuser" write a shortcut. Any other UserTileFolder leaves
            ' the new folder without one.
            If UserTileFolder = "allusers" Then
                ' The system drive without its colon: "C:" gives "C", so the shortcut goes to
                ' C:\ProgramData\…\Start Menu.
                Dim ProgramDriveLetter As String = Environment.GetEnvironmentVariable("SystemDrive")
                ProgramDriveLetter = ProgramDriveLetter.Substring(0, ProgramDriveLetter.Length - 1)

                ' TileListTemp is read at TileList's selected index, so both lists must hold the
                ' same entries in the same order. Fields 3 and 8 of the old entry go to
                ' RemoveTile, and Wait_Cache runs before the new shortcut is written.
                If TaskAttuale = "Modifica Tile" Then
                    Dim InfoDaModificare2 As Object = Split(TileListTemp.Items(TileList.SelectedIndex).ToString, ".._ValleDor.._")
                    RemoveTile(InfoDaModificare2(3), InfoDaModificare2(8))
                    Wait_Cache()
                End If

                ' This picks the shortcut file name. " (ValleDor).lnk" is used when no "<name>
                ' (ValleDor)*.lnk" exists or when the plain name is free. Otherwise the first free
                ' " (ValleDor) (n).lnk" from n = 2 is used. Example: "Mail (ValleDor).lnk" and
                ' "Mail (ValleDor) (2).lnk" exist, so "(3)" is chosen.
                Dim filez2 As Object = IO.Directory.GetFiles(ProgramDriveLetter & ":\ProgramData\Microsoft\Windows\Start Menu\", textBox2.Text & " (ValleDor)*.lnk")

                ' filez2 starts as the array from GetFiles and is then reused as the chosen suffix
                ' string, which works through late binding because it is declared Object.
                If filez2.Length = 0 Then
                    filez2 = " (ValleDor).lnk"
                Else
                    Dim filez3 As Object = IO.Directory.GetFiles(ProgramDriveLetter & ":\ProgramData\Microsoft\Windows\Start Menu\", textBox2.Text & " (ValleDor).lnk")
                    If filez3.Length = 0 Then
                        filez2 = " (ValleDor).lnk"
                    Else
                        ' The search tries n from 2 up to the match count plus 3. With two
                        ' matching files it checks (2) to (5) and stops at the first free one.
                        For index As Int32 = 2 To filez2.length + 3
                            If Not My.Computer.FileSystem.FileExists(ProgramDriveLetter & ":\ProgramData\Microsoft\Windows\Start Menu\" & textBox2.Text & " (ValleDor) (" & index & ").lnk") Then
                                filez2 = " (ValleDor) (" & index & ").lnk"
                                Exit For
                            End If
                        Next
                    End If
                End If

                ' The parsed template bytes go to ConvertBytesToImageFile with the final shortcut
                ' path: the tile name followed by the chosen suffix.
                ConvertBytesToImageFile(record2, ProgramDriveLetter & ":\ProgramData\Microsoft\Windows\Start Menu\" & textBox2.Text & filez2)
            End If

            If UserTileFolder = "currentuser" Then
                If TaskAttuale = "Modifica Tile" Then
                    ' This removes the edited tile in the same way as the all-users branch,
                    ' reading TileListTemp at TileList's selected index.
                    Dim InfoDaModificare2 As Object = Split(TileListTemp.Items(TileList.SelectedIndex).ToString, ".._ValleDor.._")
                    RemoveTile(InfoDaModificare2(3), InfoDaModificare2(8))
                    Wait_Cache()
                End If

                ' This follows the same naming rule as the all-users branch, but in PelleraStartMenu.
                ' The code builds the path by direct concatenation, so PelleraStartMenu has to end
                ' with a backslash.
                Dim filez2 As Object = IO.Directory.GetFiles(PelleraStartMenu, textBox2.Text & " (ValleDor)*.lnk")

                If filez2.Length = 0 Then
                    filez2 = " (ValleDor).lnk"
                Else
                    Dim filez3 As Object = IO.Directory.GetFiles(PelleraStartMenu, textBox2.Text & " (ValleDor).lnk")
                    If filez3.Length = 0 Then
                        filez2 = " (ValleDor).lnk"
                    Else
                        For index As Int32 = 2 To filez2.length + 3
                            If Not My.Computer.FileSystem.FileExists(PelleraStartMenu & textBox2.Text & " (ValleDor) (" & index & ").lnk") Then
                                filez2 = " (ValleDor) (" & index & ").lnk"
                                Exit For
                            End If
                        Next
                    End If
                End If

                ' The shortcut goes into PelleraStartMenu under the same name pattern as in the
                ' all-users branch.
                ConvertBytesToImageFile(record2, PelleraStartMenu & textBox2.Text & filez2)
            End If

            ' Explorer is refreshed again after the shortcut is written, except during import.
            If BackupFunc <> "Import" Then
                RefreshExplorer()
                RefreshExplorer()
            End If

            ' Command-line runs stop here. CreaRisorse, the list refresh and the toast are
            ' skipped, and the watchers switched off above stay off.
            If _isCommandLine = "si" Then Exit Sub

            ' CreaRisorse runs when the target contains the WinAppsDefault.vbs path or single
            ' instance is on, and it runs twice when both hold.
            If textBox3.Text.Contains("ValleDor\WinAppsDefault.vbs") Then
                CreaRisorse()
            End If

            If checkBox3.Checked = True Then 'single instance
                CreaRisorse()
            End If

            ' Import also ends before the list refresh, with BackupFunc set to "continua" as in
            ' the failure path above.
            If BackupFunc = "Import" Then
                BackupFunc = "continua"
                Exit Sub
            End If

            ' Each closing branch switches the watchers off again, rebuilds the list with
            ' ManageTileList, shows a toast and clears the form with NuovaTileClean. DoEvents then
            ' lets pending UI work run before the watchers are switched back on.
            If TaskAttuale = "Nuova Tile" Then
                Try
                    watchfolder.EnableRaisingEvents = False
                    watchfolder2.EnableRaisingEvents = False
                    watchfolder3.EnableRaisingEvents = False
                Catch
                End Try
                Clear_SearchInfos()
                Panel1.Visible = True
                ManageTileList()
                PelleraToast("The Tile has been created")
                NuovaTileClean()
                Application.DoEvents()
                Try
                    watchfolder.EnableRaisingEvents = True
                    watchfolder2.EnableRaisingEvents = True
                    watchfolder3.EnableRaisingEvents = True
                Catch
                End Try
            End If

            If TaskAttuale = "Modifica Tile" Then
                Try
                    watchfolder.EnableRaisingEvents = False
                    watchfolder2.EnableRaisingEvents = False
                    watchfolder3.EnableRaisingEvents = False
                Catch
                End Try
                Clear_SearchInfos()
                Panel1.Visible = True
                ManageTileList()
                Try
                    If OsVersion = "Windows 8" Then
                        ' After an edit, textBox4 is pointed at the square image inside the new
                        ' folder, using the OblivionTeamID chosen above, before the form is
                        ' cleared.
                        textBox4.Text = ValleDorPath & OblivionTeamID & "\images\00000000000000000000000000000000000.png"
                    End If
                    If OsVersion = "Windows 8.1" Then
                        textBox4.Text = ValleDorPath & OblivionTeamID & "\images\EvnoZa0000000000000000000SquareTile.png"
                    End If
                Catch
                End Try
                PelleraToast("The Tile has been saved")
                NuovaTileClean()
                Application.DoEvents()
                Try
                    watchfolder.EnableRaisingEvents = True
                    watchfolder2.EnableRaisingEvents = True
                    watchfolder3.EnableRaisingEvents = True
                Catch
                End Try
            End If

            ' The two "Convert to Tile" branches differ only in whether the source shortcut is
            ' deleted. Their conditions exclude each other, so at most one runs.
            If TaskAttuale = "Convert to Tile" And DeleteCheckbox.Checked = False Then
                Try
                    watchfolder.EnableRaisingEvents = False
                    watchfolder2.EnableRaisingEvents = False
                    watchfolder3.EnableRaisingEvents = False
                Catch
                End Try
                Clear_SearchInfos()
                Panel1.Visible = True
                ManageTileList()
                PelleraToast("The Shortcut has been converted")
                NuovaTileClean()
                Application.DoEvents()
                Try
                    watchfolder.EnableRaisingEvents = True
                    watchfolder2.EnableRaisingEvents = True
                    watchfolder3.EnableRaisingEvents = True
                Catch
                End Try
            End If

            If TaskAttuale = "Convert to Tile" And DeleteCheckbox.Checked = True Then
                Try
                    watchfolder.EnableRaisingEvents = False
                    watchfolder2.EnableRaisingEvents = False
                    watchfolder3.EnableRaisingEvents = False
                Catch
                End Try
                Try
                    ' The file deleted is field 3 of the ShortcutListTemp entry at ShortcutList's
                    ' selected index. Any failure, such as no selection, is ignored, and the
                    ' conversion is still reported.
                    Dim InfoDaModificare2 As Object = Split(ShortcutListTemp.Items(ShortcutList.SelectedIndex).ToString, ".._ValleDor.._")
                    IO.File.Delete(InfoDaModificare2(3))
                Catch
                End Try
                Clear_SearchInfos()
                Panel1.Visible = True
                ManageTileList()
                PelleraToast("The Shortcut has been converted")
                NuovaTileClean()
                Application.DoEvents()
                Try
                    watchfolder.EnableRaisingEvents = True
                    watchfolder2.EnableRaisingEvents = True
                    watchfolder3.EnableRaisingEvents = True
                Catch
                End Try
            End If
        Else
            ' Puts the flag back after a failed attempt, so the next click starts from a passing
            ' state and is judged only by its own checks.
            Ricorda = "ok"
        End If
    End Sub

End Class
