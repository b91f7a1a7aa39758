' Runs the tile import, export, removal and small-tile repair jobs behind a progress dialog,
' choosing the job by the mode string in MainForm.BackupFunc. The Load handler reads that mode,
' sets the title and target labels, and for the interactive modes starts the Fade timer. FadeTick
' raises the opacity and, once the dialog is opaque, calls the matching worker. The workers
' recover their folder from label7's text, read tile entries from MainForm.TileListTemp split on a
' fixed separator, advance progressBar1 and finish by enabling button1 as "Done". MainForm
' supplies shared state (BackupFunc, BackupFolder, OsVersion, ValleDorPath and its tile lists), so
' it must be set up before this dialog loads.
Imports System
Imports System.IO
Imports System.Collections.Generic
Imports System.Text
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Imports System.Reflection.MethodBase

Partial Public Class BackUpDialog

    Public Sub New()
        Me.InitializeComponent()
        ' Set here rather than in Load: on Mono the change rebuilds the window and raises Load again.
        Me.ShowInTaskbar = True
    End Sub

    #Region "DPI SETTINGS"
		
	''' <summary>
	''' Filled by FixDpi from the form's Graphics. Because it is declared Object, the comparison
	''' with 96 and the font division below use late binding.
	''' </summary>
	Public Pellera_DpiX As Object
	Public Pellera_DpiY As Object

    ''' <summary>
    ''' Scales each control's font size by 96 divided by the screen DPI. For example, at 120 DPI a
    ''' 10 point font becomes 10 / 120 * 96 = 8 points. Only direct children in Me.Controls are
    ''' visited, so fonts of nested controls keep their size.
    ''' </summary>
    Private Sub FixDpi()

        ' The Graphics object exists only to read the DPI and is disposed straight after.
        Dim g As Graphics = Me.CreateGraphics
        Pellera_DpiX = g.DpiX
        Pellera_DpiY = g.DpiY

        g.Dispose()

        ' At exactly 96 DPI the factor would be 1, so no font is rebuilt.
        If Pellera_DpiX = 96 Then Exit Sub

        For Each ctrl As Control In Me.Controls
            Try
                ' When the size's text uses a comma as the decimal separator, only the part before
                ' the comma is kept. At 120 DPI a size of "9,75" is first cut to 9 and then scaled
                ' to 9 / 120 * 96 = 7.2.
                If ctrl.Font.Size.ToString.Contains(",") Then
                    Dim x

                    x = ctrl.Font.Size
                    x = Split(x, ",")
                    x = x(0)
                    ' Only the font name and the new size go into the new Font, so other style
                    ' settings of the old font are not carried over.
                    ctrl.Font = New System.Drawing.Font(ctrl.Font.Name, x / Pellera_DpiX * 96)
                Else
                    ctrl.Font = New System.Drawing.Font(ctrl.Font.Name, ctrl.Font.Size / Pellera_DpiX * 96)
                End If

            Catch
            End Try
        Next

    End Sub
	''' <summary>
	''' Reads two hex digits at a time and appends Chr of each byte, so "4142" gives "AB". The loop
	''' stops at Length - 2, which drops a trailing odd digit. Empty input returns "".
	''' </summary>
	Function HexToString(ByVal hex As String) As String
			' create a new StringBuilder object
			Dim newString As New Text.StringBuilder(hex.Length \ 2)
			' loop through the string, two characters at a time
			For i As Integer = 0 To hex.Length - 2 Step 2
					' convert each two characters into a character
					' and add the character to the StringBuilder object
					newString.Append(Chr(Convert.ToByte(hex.Substring(i, 2), 16)))
			Next
			' return the converted string
			Return newString.ToString
	End Function
    ''' <summary>
    ''' Encodes str with the system default encoding and joins the bytes as uppercase hex separated
    ''' by "-", so "AB" gives "41-42". ToString("x") does not pad, so a byte below 16 produces a
    ''' single digit. Empty input returns "" because the loop never runs. The trim and the removal
    ''' of the trailing dash are repeated on every pass, but only the last pass counts.
    ''' </summary>
    Function StringToHex(str As String) As String
            Dim bytes As Byte()
            Dim hexNum As String = ""
      Dim hexString As String = ""
			bytes = System.Text.Encoding.Default.GetBytes(str)
			For Each b As Byte In bytes
					hexNum += b.ToString("x").ToUpper + "-"
					hexString = hexNum.Trim
					hexString = hexString.Remove(hexString.Length - 1)
			Next
			Return hexString
    End Function
    #End Region


    ''' <summary>
    ''' Dispatches on MainForm.BackupFunc. The picker and confirmation modes only set the labels and
    ''' start Fade, and FadeTick runs the work. CMDImport and CMDExport do their work here and then
    ''' close the dialog and MainForm, which ends the program. Every cancel path sets MainForm
    ''' opacity to 0.91 and PelleraBottom opacity back to 1, clears BackupFunc and closes.
    ''' </summary>
    Sub BackUpDialogLoad(ByVal sender As Object, ByVal e As EventArgs)
        ' FixDpi runs before any label text is set, so it scales the fonts the designer gave.
        FixDpi()
        label1.Text = ""
        label7.Text = ""

        ' PelleraBottom stays hidden while the dialog is up; BackUpDialogFormClosing shows it
        ' again.
        PelleraBottom.Hide()

        Me.Icon = MainForm.Icon


        ' Obsolete
			If MainForm.BackupFunc = "CMDImport"
				label1.Text = "Import Tiles"
				label7.Text = "Import tiles from: " & MainForm.BackupFolder
            
				Dim folder
				Dim files As FileInfo()
				
				' If the folder cannot be read, files stays Nothing. files.Length then throws in
				' the next Try, which shows the same not-found message as an empty folder.
				Try
						folder = New DirectoryInfo(MainForm.BackupFolder)
						files = folder.GetFiles("*.xml", SearchOption.TopDirectoryOnly)
				Catch
				End Try
        
        Try
            ' The check here counts every top-level *.xml file, while ImportTiles reads only files
            ' matching "*-ValleDor-*.xml".
            If files.Length = 0 Then
                MainForm.PelleraMSG("Tiles data not found, please select another folder.", "Ok")
						Me.Close()
						MainForm.Close	
            else
                ImportTiles()
							Me.Close()
							MainForm.close
            End If
        Catch
            MainForm.PelleraMSG("Tiles data not found, please select another folder.", "Ok")
					Me.Close()
					MainForm.Close
        End Try
			End If
        ' Obsolete 	


        If MainForm.BackupFunc = "Import" Then
            ' The picker opens at the Desktop with the new-folder button turned off, because an
            ' import reads from a folder that already exists.
            Dim backup As New FolderBrowserDialog()
            backup.RootFolder = Environment.SpecialFolder.DesktopDirectory
            backup.ShowNewFolderButton = False
            backup.Description = "Select the folder that contains the tiles you want to import"
            If backup.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                label1.Text = "Import Tiles"
                label7.Text = "Import tiles from: " & backup.SelectedPath
                ' The chosen path is stored only in label7's text. ImportTiles strips the "Import
                ' tiles from: " prefix to get it back, so the prefix must match in both places.
                Fade.Enabled = True
            Else
                MainForm.Opacity = 0.91
                Try
                    PelleraBottom.Opacity = 1
                Catch
                End Try
                MainForm.BackupFunc = ""
                Me.Close()
            End If
        End If



        ' ManageTileList rebuilds TileListTemp before it is counted, so the count reflects the
        ' current tiles.
        If MainForm.BackupFunc = "CMDExport"
				MainForm.ManageTileList
            If MainForm.TileListTemp.Items.Count = 0 then
					MainForm.PelleraMSG("You need to create at least 1 tile in order to use this function", "Ok")
                Me.Close()
                MainForm.Close()
            End If

            ' Picks the export subfolder name. The plain name is used when no folder starts with
            ' it, or when the exact plain name is free. Otherwise the first free "(n)" suffix from
            ' 2 upward is used. For example, if the plain folder and "(2)" exist, GetDirectories
            ' returns 2 entries and i runs from 2 to 5; "(2)" exists and "(3)" is free, so dir_
            ' becomes "\ValleDor exported tiles (3)\".
            Dim dir_
            dir_ = Directory.GetDirectories(MainForm.BackupFolder, "ValleDor exported tiles*")
            If dir_.Length = 0 Then
                dir_ = "\ValleDor exported tiles\"
            Else
                Dim dir2
                dir2 = Directory.GetDirectories(MainForm.BackupFolder, "ValleDor exported tiles")
                If dir2.Length = 0 Then
                    dir_ = "\ValleDor exported tiles\"
                Else
                    For i As Integer = 2 To dir_.length + 3
                        If Not Directory.Exists(MainForm.BackupFolder & "\ValleDor exported tiles (" & i & ")") Then
                            dir_ = "\ValleDor exported tiles (" & i & ")\"
                            Exit For
                        End If
                    Next
                End If
            End If

            ' label7 carries the full target path, ending in a backslash, to ExportTiles and
            ' Advanced_Export, which strip the "Export tiles to: " prefix.
            label1.Text = "Export Tiles"
            label7.Text = "Export tiles to: " & MainForm.BackupFolder & dir_
            Try
                ' This creates only the plain-named folder. A numbered folder is created later by
                ' the export worker from label7's path.
                If Not Directory.Exists(MainForm.BackupFolder & "\ValleDor exported tiles\") Then
                    Directory.CreateDirectory(MainForm.BackupFolder & "\ValleDor exported tiles\")
                End If
            Catch
					MainForm.PelleraMSG("The folder " & MainForm.BackupFolder & " can not be used, please select another folder.", "")
                    Me.Close()
                    MainForm.Close()
					
            End Try
            ' Only these two OsVersion values trigger an export. On "Windows 8.1", Advanced_Export
            ' is tried first and ExportTiles runs only when it returns False.
            If MainForm.OsVersion = "Windows 8" Then
                ExportTiles()
            End If
            If MainForm.OsVersion = "Windows 8.1" Then
                If Advanced_Export() = False then ExportTiles()
            End If
            Me.Close()
            MainForm.Close()
        End If



			
        ' Uses the same folder naming as the command-line export, but under the picked path. The
        ' export itself is deferred to FadeTick.
        If MainForm.BackupFunc = "Export" Then
            Dim backup As New FolderBrowserDialog()
            backup.RootFolder = Environment.SpecialFolder.DesktopDirectory
            backup.ShowNewFolderButton = False
            backup.Description = "Select the folder where you want to export the tiles"
            If backup.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                Dim dir_
                dir_ = Directory.GetDirectories(backup.SelectedPath, "ValleDor exported tiles*")
                If dir_.Length = 0 Then
                    dir_ = "\ValleDor exported tiles\"
                Else
                    Dim dir2
                    dir2 = Directory.GetDirectories(backup.SelectedPath, "ValleDor exported tiles")
                    If dir2.Length = 0 Then
                        dir_ = "\ValleDor exported tiles\"
                    Else
                        For i As Integer = 2 To dir_.length + 3
                            If Not Directory.Exists(backup.SelectedPath & "\ValleDor exported tiles (" & i & ")") Then
                                dir_ = "\ValleDor exported tiles (" & i & ")\"
                                Exit For
                            End If
                        Next
                    End If
                End If
							label1.Text = "Export Tiles"
                label7.Text = "Export tiles to: " & backup.SelectedPath & dir_
                Fade.Enabled = True
            Else
                MainForm.Opacity = 0.91
                Try
                    PelleraBottom.Opacity = 1
                Catch
                End Try
                MainForm.BackupFunc = ""
                Me.Close()
            End If
        End If


       
        ' The confirmation is asked before anything is removed. RemoveTiles starts only after Fade
        ' brings the dialog to full opacity.
        If MainForm.BackupFunc = "Remove" Then
            label1.Text = "Remove tiles"
            label7.Text = "Please Wait..."
            If MainForm.PelleraMSG("Are you sure you want to delete ValleDor files?" & vbCrLf & "Note: This function will delete tiles (made with ValleDor) of all accounts on this computer", "YesNo") Then
               Fade.Enabled = True
            Else
                MainForm.Opacity = 0.91
                Try
                    PelleraBottom.Opacity = 1
                Catch
                End Try
                MainForm.BackupFunc = ""
                Me.Close()
            End If
        End If

        ' On Yes, PelleraBottom is made fully transparent before the fade starts FixW8SmallTile.
        If MainForm.BackupFunc = "Fix W8 Small Tile" Then
            label1.Text = "Fix - Small Tile issue"
            label7.Text = "Please Wait..."
            If MainForm.PelleraMSG("It appears that one or more of your tiles need to be fixed." & vbCrLf & "Do you want ValleDor to fix your tiles now?" & vbCrLf & "IMPORTANT: Make sure you have a backup of your tiles before proceeding.", "YesNo") Then
                Try
                    PelleraBottom.Opacity = 0
                Catch
                End Try
                Fade.Enabled = True
            Else
                MainForm.Opacity = 0.91
                Try
                    PelleraBottom.Opacity = 1
                Catch
                End Try
                MainForm.BackupFunc = ""
                Me.Close()
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' "removecomplete" is left in place by RemoveTiles, so after removal the button exits the
    ''' whole application instead of returning to MainForm.
    ''' </summary>
    Sub Button1Click(ByVal sender As Object, ByVal e As EventArgs)
        If MainForm.BackupFunc = "removecomplete" Then
            System.Windows.Forms.Application.Exit()
        Else
            MainForm.Opacity = 0.91
            Try
                PelleraBottom.Opacity = 1
            Catch
            End Try
            MainForm.BackupFunc = ""
            Me.Close()
        End If
    End Sub
	
	''' <summary>
	''' Each tick adds 0.055 to the opacity until it reaches at least 0.99, then runs the worker for
	''' the current BackupFunc. The worker runs inside this tick handler, so the UI updates only
	''' through the workers' own DoEvents calls.
	''' </summary>
	Sub FadeTick(ByVal sender As Object, ByVal e As EventArgs)
	If Me.Opacity < 0.99 Then
		Me.Opacity = Me.Opacity + 0.055
	Else
                ' The timer is disabled before the worker starts. The workers call DoEvents, and a
                ' live timer would deliver another tick that starts the same job again.
                Fade.Enabled = False
		If MainForm.BackupFunc = "Import" Then ImportTiles()
		If MainForm.BackupFunc = "Export" Then
                If MainForm.OsVersion = "Windows 8" then ExportTiles
                If MainForm.OsVersion = "Windows 8.1" then
                    If Advanced_Export() = False then ExportTiles()
                End If
         End If
			If MainForm.BackupFunc = "Remove" Then RemoveTiles
        If MainForm.BackupFunc = "Fix W8 Small Tile" Then FixW8SmallTile()
	End If
	End Sub
	


	''' <summary>
	''' Writes one UTF-16 XML file per tile, with one tag per field, and copies the tile's images
	''' into "Tile Images" under the target folder. The folder is recovered from label7's text and
	''' already ends with a backslash, so file names are appended to it directly.
	''' </summary>
	Function ExportTiles
		Dim FolderDir As String
		FolderDir = label7.Text.Replace("Export tiles to: ", "")
		
		' Errors while creating the folders are ignored; if a folder is missing, each tile's write
		' fails and that tile is skipped.
		Try
			If Not Directory.Exists(FolderDir) Then    
			Directory.CreateDirectory(FolderDir)
			End If
		Catch
		End Try
		Try
			If Not Directory.Exists(FolderDir & "Tile Images") Then    
			Directory.CreateDirectory(FolderDir & "Tile Images")
			End If
		Catch
		End Try
		
		
		Dim stringa_1 As String
		
		Try
		progressBar1.Maximum = MainForm.TileListTemp.Items.Count
		' A failed Advanced_Export has already moved the bar.
		progressBar1.Value = 0
		Catch
		End Try   
		
		' Fields of a TileListTemp entry split on ".._ValleDor.._" are: 0 name, 1 program path, 2
		' arguments, 3 tile folder under ValleDorPath, 4 tile color, 5 run as administrator, 6
		' show name, 7 single instance, 10 text color, 11 back to start, 12 hide program. An entry
		' with fewer than 13 fields throws and is skipped, but it still advances the bar.
		For i As Integer = 0 To MainForm.TileListTemp.Items.Count - 1
		
		Dim path3
        Dim check
		Dim data
			Try
			path3 = Split(MainForm.TileListTemp.Items(i).ToString(),".._ValleDor.._")
			' The All Users flag comes from TileList at the same index i as TileListTemp, so both
			' lists must hold the tiles in the same order. The flag is "Yes" when the first field
			' contains " (All Users)".
			check = Split(MainForm.TileList.Items(i).ToString(),".._ValleDor.._")
			If check(0).contains(" (All Users)") then check = "Yes" else check = "No"
			
			
			stringa_1 ="<ValleDor>" & vbCrLf 
			stringa_1 = stringa_1 & "     <Tile Name>" & path3(0) & "</Tile Name>" & vbCrLf 
			stringa_1 = stringa_1 & "     <Show Tile Name>" & path3(6) & "</Show Tile Name>" & vbCrLf 
            stringa_1 = stringa_1 & "     <Program Path>" & path3(1) & "</Program Path>" & vbCrLf 
            stringa_1 = stringa_1 & "     <Program Arguments>" & path3(2) & "</Program Arguments>" & vbCrLf 
			' The Square and Small tags are always written, even if the matching image copy below
			' fails. The 8.1-only Tiny, Wide and Large tags are added only after their copy
			' succeeds.
			stringa_1 = stringa_1 & "     <Tile Square Image>" & path3(0) & "-ValleDor-" & path3(3) & ".png" & "</Tile Square Image>" & vbCrLf 
			stringa_1 = stringa_1 & "     <Tile Small Image>" & path3(0) & "-ValleDor-Small-" & path3(3) & ".png" & "</Tile Small Image>" & vbCrLf 
				If MainForm.OsVersion = "Windows 8.1" then
                    Try
						' windows 8 tiny image
                        data = MainForm.ValleDorPath & path3(3) & "\images\" & "EvnoZa0000000000000000000TinyTile.png"
                        System.IO.File.Copy(data,FolderDir & "Tile Images\" & path3(0) & "-ValleDor-Tiny-" & path3(3) & ".png", True)
						stringa_1 = stringa_1 & "     <Tile Tiny Image>" & path3(0) & "-ValleDor-Tiny-" & path3(3) & ".png" & "</Tile Tiny Image>" & vbCrLf 
                    Catch
                    End Try
					Try
						' windows 8 Wide image
                        data = MainForm.ValleDorPath & path3(3) & "\images\" & "EvnoZa0000000000000000000WideTile.png"
                        System.IO.File.Copy(data,FolderDir & "Tile Images\" & path3(0) & "-ValleDor-Wide-" & path3(3) & ".png", True)
						stringa_1 = stringa_1 & "     <Tile Wide Image>" & path3(0) & "-ValleDor-Wide-" & path3(3) & ".png" & "</Tile Wide Image>" & vbCrLf
                    Catch
                    End Try
					Try
						' windows 8 Large image
                        data = MainForm.ValleDorPath & path3(3) & "\images\" & "EvnoZa0000000000000000000LargeTile.png"
                        System.IO.File.Copy(data,FolderDir & "Tile Images\" & path3(0) & "-ValleDor-Large-" & path3(3) & ".png", True)
						stringa_1 = stringa_1 & "     <Tile Large Image>" & path3(0) & "-ValleDor-Large-" & path3(3) & ".png" & "</Tile Large Image>" & vbCrLf
                    Catch
                    End Try
				End If
            stringa_1 = stringa_1 & "     <Tile Color>" & path3(4) & "</Tile Color>" & vbCrLf 
            stringa_1 = stringa_1 & "     <Tile Text Color>" & path3(10) & "</Tile Text Color>" & vbCrLf 
			stringa_1 = stringa_1 & "     <Run as administrator>" & path3(5) & "</Run as administrator>" & vbCrLf 
			stringa_1 = stringa_1 & "     <Single Instance>" & path3(7) & "</Single Instance>" & vbCrLf 
			stringa_1 = stringa_1 & "     <Back to Start>" & path3(11) & "</Back to Start>" & vbCrLf 
			stringa_1 = stringa_1 & "     <Hide program>" & path3(12) & "</Hide program>" & vbCrLf 
            stringa_1 = stringa_1 & "     <All Users>" & check & "</All Users>" & vbCrLf 
			
			stringa_1 = stringa_1 & "</ValleDor>"
				' The older-named square and small images are copied first. On 8.1 the newer-named
				' images are copied to the same destination names with overwrite on, so the newer
				' image wins when both exist.
				Try
                    data = MainForm.ValleDorPath & path3(3) & "\images\" & "00000000000000000000000000000000000.png"
                    System.IO.File.Copy(data,FolderDir & "Tile Images\" & path3(0) & "-ValleDor-" & path3(3) & ".png", True)
				Catch
                End Try
            Try
                    data = MainForm.ValleDorPath & path3(3) & "\images\" & "EvnoZa00000000000000000.png"
                    System.IO.File.Copy(data,FolderDir & "Tile Images\" & path3(0) & "-ValleDor-Small-" & path3(3) & ".png", True)
				Catch
                End Try
				If MainForm.OsVersion = "Windows 8.1" then
                    Dim data2
					Try
						' windows 8 Square image
                        data2 = MainForm.ValleDorPath & path3(3) & "\images\" & "EvnoZa0000000000000000000SquareTile.png"
                        System.IO.File.Copy(data2,FolderDir & "Tile Images\" & path3(0) & "-ValleDor-" & path3(3) & ".png", True)
                    Catch
                    End Try 
					Try
						' windows 8 small image
                        data2 = MainForm.ValleDorPath & path3(3) & "\images\" & "EvnoZa00000000000000000SmallTile.png"
                        System.IO.File.Copy(data2,FolderDir & "Tile Images\" & path3(0) & "-ValleDor-Small-" & path3(3) & ".png", True)
                    Catch
                    End Try
                End If

				
		Dim sw As StreamWriter
                ' Written as UTF-16 with overwrite, one file per tile, named
                ' "name-ValleDor-id.xml".
                sw = New StreamWriter(FolderDir & path3(0) & "-ValleDor-" & path3(3) & ".xml", False, System.Text.Encoding.Unicode)
				sw.Write(stringa_1)
				sw.Close()
			' DoEvents lets the progress bar repaint between tiles.
			Application.DoEvents
			progressBar1.Value = progressBar1.Value + 1
            Catch
			' A failed tile still advances the bar, so Value reaches Maximum once every entry has
			' been visited.
			Application.DoEvents
			progressBar1.Value = progressBar1.Value + 1
            End Try
		Next
			button1.Text = "Done"
			button1.Enabled = True
	End Function

    ''' <summary>
    ''' Reads each "*-ValleDor-*.xml" that ExportTiles or Advanced_Export wrote in the folder that label7
    ''' names, with its images in "Tile Images", and creates each tile through MainForm with BackupFunc
    ''' "Import". A tile that cannot be made is skipped; the list is read again once at the end.
    ''' </summary>
    Function ImportTiles()
        ' Files are listed once at the start, and their count becomes the progress maximum.
        Dim FolderDir As String = label7.Text.Replace("Import tiles from: ", "")
        Dim Files As String() = Directory.GetFiles(FolderDir, "*-ValleDor-*.xml")
        ' UserTileFolder is saved here because each tile overwrites it from its All Users tag; it
        ' is restored after the loop.
        Dim Cartella As String = MainForm.UserTileFolder
        Try
            progressBar1.Maximum = Files.Length
        Catch
        End Try
        For Each Dati As String In Files
            Try
                Dim Xml As String = File.ReadAllText(Dati)
                ' Returns the text between the first "<Tag>" and the next "</Tag>", or "" when the
                ' opening tag is absent. For "<Tile Color>#FF0000</Tile Color>", Inizio moves past
                ' the 10-character tag plus 2 brackets and "#FF0000" is returned. A missing
                ' closing tag makes Substring throw, which skips the whole file.
                Dim Leggi = Function(Tag As String) As String
                                Dim Inizio As Integer = Xml.IndexOf("<" & Tag & ">")
                                If Inizio < 0 Then Return ""
                                Inizio += Tag.Length + 2
                                Return Xml.Substring(Inizio, Xml.IndexOf("</" & Tag & ">", Inizio) - Inizio)
                            End Function
                ' Gives the full path under "Tile Images" only when the tag is non-empty and that
                ' file exists; otherwise it gives "", so a missing image leaves the box empty.
                Dim Immagine = Function(Tag As String) As String
                                   Dim Percorso As String = Path.Combine(FolderDir, "Tile Images", Leggi(Tag))
                                   Return If(Leggi(Tag) <> "" AndAlso File.Exists(Percorso), Percorso, "")
                               End Function
                ' The tile form is cleared before each tile, so no field is carried over from the
                ' previous file.
                MainForm.NuovaTileClean()
                MainForm.textBox2.Text = Leggi("Tile Name")
                MainForm.textBox3.Text = Leggi("Program Path")
                MainForm.textBox6.Text = Leggi("Program Arguments")
                MainForm.textBox4.Text = Immagine("Tile Square Image")
                MainForm.textBox5.Text = Immagine("Tile Small Image")
                MainForm.textBox7.Text = Immagine("Tile Tiny Image")
                MainForm.textBox8.Text = Immagine("Tile Wide Image")
                MainForm.textBox9.Text = Immagine("Tile Large Image")
                MainForm.label9.Text = Leggi("Tile Color")
                MainForm.label14.Text = Leggi("Tile Text Color")
                ' checkBox1 is inverted: it is checked when Show Tile Name is anything other than
                ' "Yes".
                MainForm.checkBox1.Checked = Leggi("Show Tile Name") <> "Yes"
                MainForm.checkBox2.Checked = Leggi("Run as administrator") = "Yes"
                MainForm.checkBox3.Checked = Leggi("Single Instance") = "Yes"
                MainForm.checkBox4.Checked = Leggi("Back to Start") = "Yes"
                MainForm.checkBox5.Checked = Leggi("Hide program") = "Yes"
                MainForm.UserTileFolder = If(Leggi("All Users") = "Yes", "allusers", "currentuser")
                ' Pinned Size maps Square to 0, Wide to 1, Large to 2 and Tiny to 3. A missing or
                ' unknown value gives IndexOf -1, which Math.Max turns into 0. Files written by
                ' ExportTiles have no Pinned Size tag, so they import as 0.
                MainForm.TileSize = Math.Max(0, Array.IndexOf({"Square", "Wide", "Large", "Tiny"}, Leggi("Pinned Size")))
                ' Button1Click sets "continua" when it is done with this tile, made or skipped.
                MainForm.BackupFunc = "Import"
                MainForm.Button1Click(Me, EventArgs.Empty)
            Catch
            End Try
            ' The bar moves once per file, whether or not the tile was made.
            Application.DoEvents()
            Try
                progressBar1.Value = progressBar1.Value + 1
            Catch
            End Try
        Next
        MainForm.UserTileFolder = Cartella
        MainForm.panel1.Visible = True
        ' The tile list is rebuilt once, after all files, instead of once per tile.
        MainForm.ManageTileList()
        MainForm.NuovaTileClean()
        label7.Text = "Your tiles have been imported"
        button1.Text = "Done"
        button1.Enabled = True
    End Function

    ''' <summary>
    ''' Uses a three-step bar: the background removal, restoring the model IDs, and finishing.
    ''' </summary>
    Function RemoveTiles
        Try
            progressBar1.Maximum = 3
        Catch
        End Try
        label1.Text = "Removing ValleDor"
        label7.Text = "Removing ValleDor files, please wait..."
        progressBar1.Value = 1
			' Starts MainForm.backgroundWorker1 and pumps messages until BackupFunc equals
			' "removecomplete". That value is left in place, so Button1Click then exits the
			' application.
			MainForm.backgroundWorker1.RunWorkerAsync()
        While MainForm.BackupFunc <> "removecomplete"
            Application.DoEvents()
        End While
		progressBar1.Value = 2
        Try
            ' Each restore has its own Try, so a failure in the first still lets the all-users
            ' restore run.
            MainForm.Restore_AppUserModelId()
        Catch
        End Try
        Try
            MainForm.Restore_AppUserModelId_AllUsers()
        Catch
        End Try
        MainForm.RefreshExplorer()
        MainForm.RefreshExplorer()


        progressBar1.Value = 3
        label1.Text = "Removing ValleDor"
        label7.Text = "ValleDor files removed successfully."
        button1.Text = "Done"
        button1.Enabled = True
    End Function
    ''' <summary>
    ''' For each tile whose folder (field 9) still holds the older square image name, this renames
    ''' or derives the newer set of images. It then rebuilds the tile's data from
    ''' MainForm.HardCodedTilev2 by replacing hex text and writes it through ConvertBytesToImageFile
    ''' to field 8.
    ''' </summary>
    Function FixW8SmallTile
        Try
            ' The maximum is _W8SmallTileFixReq, but the bar advances for every list entry. Once
            ' Value would pass Maximum, the setter throws and the surrounding Try ignores it.
            progressBar1.Maximum = MainForm._W8SmallTileFixReq
        Catch
        End Try
        For i As Integer = 0 To MainForm.TileListTemp.Items.Count - 1
            Try
                Dim path5
                path5 = Split(MainForm.TileListTemp.Items(i).ToString(),".._ValleDor.._")
                ' Field 9 is used as a folder prefix, so it has to end with a path separator.
                If IO.File.Exists(path5(9) & "00000000000000000000000000000000000.png") Then

                    ' Renaming W8 tiles to W8.1
                    My.Computer.FileSystem.RenameFile(path5(9) & "00000000000000000000000000000000000.png", "EvnoZa0000000000000000000SquareTile.png")
                    Try
                        My.Computer.FileSystem.RenameFile(path5(9) & "EvnoZa00000000000000000.png", "EvnoZa00000000000000000SmallTile.png")
                    Catch
                        ' No old small image: the square image, renamed above, stands in for it.
                        My.Computer.FileSystem.CopyFile(path5(9) & "EvnoZa0000000000000000000SquareTile.png", path5(9) & "EvnoZa00000000000000000SmallTile.png")
                    End Try

                    ' Creating small tile image for w8 tile
                    My.Computer.FileSystem.CopyFile(path5(9) & "EvnoZa0000000000000000000SquareTile.png", path5(9) & "EvnoZa0000000000000000000TinyTile.png")

                    ' The wide image is a 248x120 transparent canvas with the square image scaled
                    ' to 120x120 at x = 64, which centres it because (248 - 120) / 2 = 64.
                    Dim SquareImage As String = path5(9) & "EvnoZa0000000000000000000SquareTile.png"
					Dim originalImage As New Bitmap(SquareImage)
                    Dim imagewidth = 248
                    Dim imageheight = 120
					Dim resizedImage As New Bitmap(imagewidth, imageheight)
					Dim g As Graphics = Graphics.FromImage(resizedImage)
					g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
					g.DrawImage(originalImage, New Rectangle(64, 0, 120, 120),New Rectangle(0, 0, originalImage.Width, originalImage.Height), GraphicsUnit.Pixel)
					g.Dispose
					originalImage.Dispose	
					resizedImage.Save(path5(9) & "EvnoZa0000000000000000000WideTile.png", System.Drawing.Imaging.ImageFormat.Png)
					resizedImage.Dispose
					
					
					' The large image is the square image scaled to fill 248x248. It is reloaded
					' from disk because the first bitmap was already disposed.
					Dim originalImage2 As New Bitmap(SquareImage)
                    imagewidth = 248
                    imageheight = 248
					Dim resizedImage2 As New Bitmap(imagewidth, imageheight)
					Dim g2 As Graphics = Graphics.FromImage(resizedImage2)
					g2.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
					g2.DrawImage(originalImage2, New Rectangle(0, 0, 248, 248),New Rectangle(0, 0, originalImage2.Width, originalImage2.Height), GraphicsUnit.Pixel)
					g2.Dispose
					originalImage2.Dispose	
					resizedImage2.Save(path5(9) & "EvnoZa0000000000000000000LargeTile.png", System.Drawing.Imaging.ImageFormat.Png)
					resizedImage2.Dispose


                    ' TileFix is hex text with "-" between bytes. Each placeholder from MainForm
                    ' is swapped by plain string replacement, so the placeholders must appear
                    ' exactly as written in the template.
                    Dim TileFix = ""
                    TileFix = MainForm.HardCodedTilev2
					Dim nome As String
					nome = path5(0)
                    Dim BigCheck = path5(6)
                    ' Pads the name with spaces to 50 characters, so it has a fixed length in the
                    ' template. A longer name is left as it is.
                    Do Until nome.Length >= 50
                        nome = nome & " "
                        Application.DoEvents()
                    Loop
                    ' Both branches hex-encode the padded name and put "00" after each byte except
                    ' the last, so "A " becomes "41-00-20". Only when field 6 is not "Yes" is one
                    ' fixed byte run in the template changed from E3 to 42 before the name goes
                    ' in.
                    If BigCheck = "Yes" Then
                        nome = StringToHex(nome).Replace("-", "-00-")
                        TileFix = TileFix.Replace(MainForm.NomeStandardv2, nome)

                    Else
                        nome = StringToHex(nome).Replace("-", "-00-")
                        TileFix = TileFix.Replace("00-00-0E-00-00-00-00-13-00-00-00-E3-00-00-00-CD", "00-00-0E-00-00-00-00-13-00-00-00-42-00-00-00-CD")
                        TileFix = TileFix.Replace(MainForm.NomeStandardv2, nome)
                    End If

                    ' Field 4 is a "#"-prefixed colour. After the "#" is removed, the first six
                    ' hex digits are grouped in pairs, so "#1E90FF" becomes "00-00-00-1E-90-FF". A
                    ' colour shorter than six digits makes Substring throw, which skips this tile.
                    Dim splittare = path5(4)

                    Dim colore1
                    colore1 = splittare.Replace("#", "")
                    Dim row1 As String = ""

                    row1 = colore1.Substring(0, 2) & "-" & colore1.Substring(2, 2) & "-" & colore1.Substring(4, 2)
                    row1 = "00-00-00-" & row1

                    ' Change background color of the tile
                    TileFix = TileFix.Replace(MainForm.ColoreTileHex, row1)

                    Dim splittare2 = path5(10)
                    Dim colore2
                    colore2 = splittare2.Replace("#", "")
                    Dim row2 As String = ""

                    ' Change foreground text color
                    row2 = colore2.Substring(0, 2) & "-" & colore2.Substring(2, 2) & "-" & colore2.Substring(4, 2)
                    row2 = "00-00-00-" & row2
                    TileFix = TileFix.Replace(MainForm.ColoreTileTextHex, row2)


                    ' The tile id is inserted twice: in plain hex for IDStandard and with
                    ' interleaved "00" bytes for IDStandardHex.
                    Dim TeamIDHex As String = StringToHex(path5(3)).Replace("-", "-00-")
                    TileFix = TileFix.Replace(MainForm.IDStandard, StringToHex(path5(3)))
                    TileFix = TileFix.Replace(MainForm.IDStandardHex, TeamIDHex)
    
                    ' The interleaved form of ValleDorPath uses forward slashes, while the plain
                    ' form keeps the backslashes.
                    Dim LauncherPositionHex As String = StringToHex(MainForm.ValleDorPath.Replace("\", "/")).Replace("-", "-00-")
					TileFix = TileFix.Replace(MainForm.PosizioneStandard, StringToHex(MainForm.ValleDorPath))
					TileFix = TileFix.Replace(MainForm.PosizioneStandardHex, LauncherPositionHex)
                    Dim temp() As String = TileFix.Split("-") ' effettua lo split dell' HEX string
                    Dim resbytes(temp.Length - 1) As Byte

                    ' Every token has to be valid hex, or Convert.ToByte throws and the tile is
                    ' skipped after its images have already been renamed.
                    For idx As Integer = 0 To temp.Length - 1
                        resbytes(idx) = Convert.ToByte(temp(idx), 16)
                    Next

                    'Codice di conversione
                    MainForm.ConvertBytesToImageFile(resbytes, path5(8))
                End If
            Catch
            End Try

            Try
                progressBar1.Value = progressBar1.Value + 1
            Catch
            End Try
        Next
        Application.DoEvents()

        MainForm.RefreshExplorer()
        MainForm.RefreshExplorer()
        Application.DoEvents()

        ' The three folder watchers are switched off while the list is rebuilt and switched back
        ' on afterwards; each step is in a Try in case a watcher is unavailable.
        Try
					MainForm.watchfolder.EnableRaisingEvents=False
					MainForm.watchfolder2.EnableRaisingEvents=False
					MainForm.watchfolder3.EnableRaisingEvents=False
        Catch
        End Try

		MainForm.panel1.Visible = True		
        MainForm.ManageTileList()
        MainForm.NuovaTileClean()
        Application.DoEvents()
        Try
					MainForm.watchfolder.EnableRaisingEvents=True
					MainForm.watchfolder2.EnableRaisingEvents=True
					MainForm.watchfolder3.EnableRaisingEvents=True
        Catch
        End Try

		label7.Text="Your tiles have been fixed"			
		button1.Text = "Done"
       button1.Enabled = True
    End Function

    ''' <summary>
    ''' Pairs with PelleraBottom.Hide in BackUpDialogLoad and runs on every close path.
    ''' </summary>
    Sub BackUpDialogFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        PelleraBottom.Show()
    End Sub
    ''' <summary>
    ''' Alt+F4 is marked as handled in this key handler; other keys pass through untouched.
    ''' </summary>
    Sub BackUpDialogKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.Alt And e.KeyCode = Keys.F4 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Exports like ExportTiles but also records each tile's pinned size. It reads the Start layout
    ''' data file under LocalAppData, matches pieces of it against field 13 of each tile, and writes
    ''' files numbered "01 - ", "02 - " and so on in match order. It returns True on success. Any
    ''' exception, such as a missing layout file, returns False, and the caller falls back to
    ''' ExportTiles.
    ''' </summary>
    Function Advanced_Export

        Dim FolderDir As String
		FolderDir = label7.Text.Replace("Export tiles to: ", "")
		Dim numero As Integer
        numero = 1
		Try
			If Not Directory.Exists(FolderDir) Then    
			Directory.CreateDirectory(FolderDir)
			End If
		Catch
		End Try
		Try
			If Not Directory.Exists(FolderDir & "Tile Images") Then    
			Directory.CreateDirectory(FolderDir & "Tile Images")
			End If
		Catch
		End Try
		
        Try
            progressBar1.Maximum = MainForm.TileListTemp.Items.Count
        Catch
        End Try

        Try
            Dim sb As StringBuilder = New StringBuilder
            ' Each byte becomes two uppercase hex digits, with a single space between bytes, so
            ' the bytes 0x4F and 0x00 give "4F 00".
            Using fs As FileStream = File.OpenRead(Environment.GetEnvironmentVariable("LocalAppData") & "\Microsoft\Windows\appsFolder.itemdata-ms")
                Dim streamLength As Long = fs.Length
                While fs.Position <> streamLength
                    If fs.Position > 0 Then
                        sb.Append(" "c)
                    End If
                    sb.Append(fs.ReadByte().ToString("X2"))
                End While
            End Using
            ' Each piece after the first begins just after an occurrence of the separator bytes,
            ' and the piece before it ends just before that occurrence.
            Dim asplit() As String = Split(sb.ToString, "4F 00 42 00 4C 00 ")


            For uu As Integer = 1 To asplit.Length - 1
            For i As Integer = 0 To MainForm.TileListTemp.Items.Count - 1
        Dim path3
            Dim check
            Dim TileSize As String
            TileSize = "Square"
        Dim data
            path3 = Split(MainForm.TileListTemp.Items(i).ToString(),".._ValleDor.._")
            ' Field 13 is compared with the separator followed by the next 44 characters, which is
            ' 15 bytes written as 15 * 2 digits plus 14 spaces. A piece shorter than 44 characters
            ' throws, which aborts the whole export with False.
            If path3(13) = "4F 00 42 00 4C 00 " & asplit(uu).Substring(0,44) Then
                    ' The two hex digits starting 249 characters before the end of the previous
                    ' piece pick the size. The values 00 to 03 map to Square, Wide, Large and
                    ' Tiny; any other value leaves "Square".
                    If asplit(uu-1).Substring(asplit(uu-1).Length - 249, 2) = "00" Then
                        TileSize = "Square"
                    End If
                    If asplit(uu-1).Substring(asplit(uu-1).Length - 249, 2) = "01" Then
                        TileSize = "Wide"
                    End If
                    If asplit(uu-1).Substring(asplit(uu-1).Length - 249, 2) = "02" Then
                        TileSize = "Large"
                    End If
                    If asplit(uu-1).Substring(asplit(uu-1).Length - 249, 2) = "03" Then
                        TileSize = "Tiny"
                    End If


				    check = Split(MainForm.TileList.Items(i).ToString(),".._ValleDor.._")
				    If check(0).contains(" (All Users)") then check = "Yes" else check = "No"

				
				    Dim stringa_1 ="<ValleDor>" & vbCrLf 
				    stringa_1 = stringa_1 & "     <Tile Name>" & path3(0) & "</Tile Name>" & vbCrLf 
				    stringa_1 = stringa_1 & "     <Show Tile Name>" & path3(6) & "</Show Tile Name>" & vbCrLf 
                    stringa_1 = stringa_1 & "     <Program Path>" & path3(1) & "</Program Path>" & vbCrLf 
                    stringa_1 = stringa_1 & "     <Program Arguments>" & path3(2) & "</Program Arguments>" & vbCrLf 
				    stringa_1 = stringa_1 & "     <Tile Square Image>" & path3(0) & "-ValleDor-" & path3(3) & ".png" & "</Tile Square Image>" & vbCrLf 
				    stringa_1 = stringa_1 & "     <Tile Small Image>" & path3(0) & "-ValleDor-Small-" & path3(3) & ".png" & "</Tile Small Image>" & vbCrLf 
						Try
							' windows 8 tiny image
							data = MainForm.ValleDorPath & path3(3) & "\images\" & "EvnoZa0000000000000000000TinyTile.png"
                            System.IO.File.Copy(data, FolderDir & "Tile Images\" & path3(0) & "-ValleDor-Tiny-" & path3(3) & ".png", True)
							stringa_1 = stringa_1 & "     <Tile Tiny Image>" & path3(0) & "-ValleDor-Tiny-" & path3(3) & ".png" & "</Tile Tiny Image>" & vbCrLf 
						Catch
						End Try
						
						Try
							' windows 8 Wide image
                            data = MainForm.ValleDorPath & path3(3) & "\images\" & "EvnoZa0000000000000000000WideTile.png"
                            System.IO.File.Copy(data, FolderDir & "Tile Images\" & path3(0) & "-ValleDor-Wide-" & path3(3) & ".png", True)
							stringa_1 = stringa_1 & "     <Tile Wide Image>" & path3(0) & "-ValleDor-Wide-" & path3(3) & ".png" & "</Tile Wide Image>" & vbCrLf

                        Catch
                        End Try
                        Try
                            ' windows 8 Large image
                            data = MainForm.ValleDorPath & path3(3) & "\images\" & "EvnoZa0000000000000000000LargeTile.png"
                            System.IO.File.Copy(data, FolderDir & "Tile Images\" & path3(0) & "-ValleDor-Large-" & path3(3) & ".png", True)
                            stringa_1 = stringa_1 & "     <Tile Large Image>" & path3(0) & "-ValleDor-Large-" & path3(3) & ".png" & "</Tile Large Image>" & vbCrLf
                        Catch
                        End Try
                    stringa_1 = stringa_1 & "     <Tile Color>" & path3(4) & "</Tile Color>" & vbCrLf 
                    stringa_1 = stringa_1 & "     <Tile Text Color>" & path3(10) & "</Tile Text Color>" & vbCrLf 
				    stringa_1 = stringa_1 & "     <Run as administrator>" & path3(5) & "</Run as administrator>" & vbCrLf 
				    stringa_1 = stringa_1 & "     <Single Instance>" & path3(7) & "</Single Instance>" & vbCrLf 
				    stringa_1 = stringa_1 & "     <Back to Start>" & path3(11) & "</Back to Start>" & vbCrLf 
				    stringa_1 = stringa_1 & "     <Hide program>" & path3(12) & "</Hide program>" & vbCrLf 
                    stringa_1 = stringa_1 & "     <All Users>" & check & "</All Users>" & vbCrLf
            stringa_1 = stringa_1 & "     <Pinned Size>" & TileSize & "</Pinned Size>" & vbCrLf
					
			    stringa_1 = stringa_1 & "</ValleDor>"
						Try
                            data = MainForm.ValleDorPath & path3(3) & "\images\" & "00000000000000000000000000000000000.png"
							System.IO.File.Copy(data,FolderDir & "Tile Images\" & path3(0) & "-ValleDor-" & path3(3) & ".png", True)
						Catch
						End Try
                    Try
                        data = MainForm.ValleDorPath & path3(3) & "\images\" & "EvnoZa00000000000000000.png"
                        System.IO.File.Copy(data, FolderDir & "Tile Images\" & path3(0) & "-ValleDor-Small-" & path3(3) & ".png", True)
                    Catch
                    End Try
                    Try
                        data = MainForm.ValleDorPath & path3(3) & "\images\" & "EvnoZa0000000000000000000SquareTile.png"
                        System.IO.File.Copy(data, FolderDir & "Tile Images\" & path3(0) & "-ValleDor-" & path3(3) & ".png", True)
                    Catch
                    End Try
                    Try
                        data = MainForm.ValleDorPath & path3(3) & "\images\" & "EvnoZa00000000000000000SmallTile.png"
                        System.IO.File.Copy(data, FolderDir & "Tile Images\" & path3(0) & "-ValleDor-Small-" & path3(3) & ".png", True)
                    Catch
                    End Try

                    Dim sw As StreamWriter
				    ' A tile that matches several pieces gets one numbered file per match, and a
				    ' tile with no match gets no file at all.
				    sw = New StreamWriter(FolderDir & numero.ToString("D2") & " - " & path3(0) & "-ValleDor-" & path3(3) & ".xml", False, System.Text.Encoding.Unicode)
				    sw.Write(stringa_1)
				    sw.Close()
                    Application.DoEvents()
                    progressBar1.Value = progressBar1.Value + 1
                    numero = numero + 1
            End If
            Next
            Next

            button1.Text = "Done"
            button1.Enabled = True
            Advanced_Export = True
            Exit Function
        Catch
            Application.DoEvents()
            progressBar1.Value = progressBar1.Value + 1
            Advanced_Export = False
            Exit Function
        End Try


    End Function
End Class
