Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Win32

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Each step sits in its own Try with an empty Catch, so a missing folder or locked file only
    ''' skips that step and the sweep goes on; no result or error is passed back through e.
    ''' </summary>
    Public Sub BackgroundWorker1DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)

        Dim dirInfo As Object
        Dim fi() As System.IO.FileInfo
        Dim dirInfo2 As Object
        ' fi22 is typed Object(), so the FileInfo array from GetFiles is stored in it as is, and
        ' ToString and Name on its items are late-bound calls.
        Dim fi22() As Object
        Dim dirInfo5 As Object
        Dim fi5() As System.IO.FileInfo
        Dim dirInfo3 As Object
        Dim fi2() As System.IO.FileInfo
        Dim ProgramDrive As String = Environment.GetEnvironmentVariable("SystemDrive")
        ' Keeps the system drive without its colon, so "C:" gives "C", which is used to build the
        ' ProgramData paths.
        ProgramDrive = ProgramDrive.Substring(0, ProgramDrive.Length - 1)

        Try
            dirInfo = New System.IO.DirectoryInfo(Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\Microsoft\Windows\Start Menu\Programs\")
            ' GetFiles throws when the folder is missing, and the empty Catch then leaves fi as
            ' Nothing; the loop over fi later throws on fi.Length and is skipped by its own outer
            ' Catch.
            fi = dirInfo.GetFiles("*.lnk", System.IO.SearchOption.AllDirectories)
        Catch

        End Try
        Try
            dirInfo2 = New System.IO.DirectoryInfo(ProgramDrive + ":\ProgramData\Microsoft\Windows\Start Menu\")
            ' Only shortcuts directly in the all-users Start Menu root are taken here; its
            ' Programs subtree is scanned separately into fi5.
            fi22 = dirInfo2.GetFiles("*.lnk", System.IO.SearchOption.TopDirectoryOnly)
        Catch

        End Try
        Try
            dirInfo5 = New System.IO.DirectoryInfo(ProgramDrive + ":\ProgramData\Microsoft\Windows\Start Menu\Programs\")
            fi5 = dirInfo5.GetFiles("*.lnk", System.IO.SearchOption.AllDirectories)
        Catch

        End Try


        Try
            dirInfo3 = New System.IO.DirectoryInfo(PelleraStartMenu)
            fi2 = dirInfo3.GetFiles("*.lnk", System.IO.SearchOption.TopDirectoryOnly)
        Catch

        End Try

        Dim i As Integer
        Dim j As Integer
        Dim z As Integer

        Try
            ' String.Contains is case-sensitive, so the marker must match exactly as written in
            ' both tests.
            For i = 0 To fi2.Length - 1

                ' Only shortcuts whose names carry "- ValleDor" or " (ValleDor)" are removed, and
                ' other shortcuts in the folder stay.
                If fi2(i).ToString.Contains("- ValleDor") Or fi2(i).ToString.Contains(" (ValleDor)") Then
                    Try
                        ' The path is formed by plain concatenation, so it names the found file
                        ' only when PelleraStartMenu ends with a backslash.
                        System.IO.File.Delete(PelleraStartMenu & fi2(i).Name)
                    Catch
                    End Try
                End If

            Next
        Catch

        End Try

        Try
            For i = 0 To fi.Length - 1

                If fi(i).ToString.Contains("- ValleDor") Or fi(i).ToString.Contains(" (ValleDor)") Then
                    Try
                        ' The scan takes subfolders too, so the shortcut is deleted where it was found.
                        System.IO.File.Delete(fi(i).FullName)
                    Catch
                    End Try
                End If

            Next
        Catch

        End Try

        Try
            For i = 0 To fi5.Length - 1

                If fi5(i).ToString.Contains("- ValleDor") Or fi5(i).ToString.Contains(" (ValleDor)") Then
                    Try
                        System.IO.File.Delete(fi5(i).FullName)
                    Catch
                    End Try
                End If

            Next
        Catch

        End Try

        Try
            ' Items are deleted by joining the all-users Start Menu root with the name, which
            ' matches where the TopDirectoryOnly scan found them.
            For i = 0 To fi22.Length - 1

                If fi22(i).ToString.Contains("- ValleDor") Or fi22(i).ToString.Contains(" (ValleDor)") Then
                    Try
                        System.IO.File.Delete(ProgramDrive + ":\ProgramData\Microsoft\Windows\Start Menu\" & fi22(i).Name)
                    Catch
                    End Try
                End If

            Next
        Catch

        End Try


        Try
            ' The True flag deletes the folder with all its contents; if the folder is already
            ' gone the call throws and the Catch absorbs it.
            System.IO.Directory.Delete(PelleraStartMenu, True)
        Catch

        End Try

        Try
            System.IO.Directory.Delete(ValleDorPath, True)
        Catch

        End Try

        Try
            ' The same two folders are deleted a second time, so a delete that failed on the first
            ' pass gets one more try; if the first pass succeeded, this one throws on the missing
            ' folder and is ignored.
            System.IO.Directory.Delete(PelleraStartMenu, True)
        Catch

        End Try

        Try
            System.IO.Directory.Delete(ValleDorPath, True)
        Catch

        End Try

        Dim name As String
        Dim dir As String
        ' ProfileList has one subkey per user profile on the machine, so the ValleDor folder is
        ' removed from every profile, not just the current user's. Folders that cannot be deleted
        ' are skipped silently.
        Dim rk As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileList")
        ' Loop through the subkeys
        For Each deviceKey As String In rk.GetSubKeyNames()
            Using dk As Microsoft.Win32.RegistryKey = rk.OpenSubKey(deviceKey)
                ' RegistryKey.GetValue expands REG_EXPAND_SZ values by default, so a profile path
                ' stored with an environment variable comes back as a full path.
                dir = dk.GetValue("ProfileImagePath")
                name = System.IO.Path.GetFileNameWithoutExtension(dir)
                Try
                    System.IO.Directory.Delete(dir & "\AppData\Local\Microsoft\Windows\Application Shortcuts\ValleDor", True)
                Catch
                End Try
                Try
                    System.IO.Directory.Delete(dir & "\AppData\Local\Microsoft\Windows\Application Shortcuts\ValleDor", True)
                Catch
                End Try
            End Using
        Next
        rk.Close()

        Dim dirInfo4 As Object
        Dim fi4() As System.IO.FileInfo
        Dim dl As Integer

        Try

            dirInfo4 = New System.IO.DirectoryInfo(Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory))
            fi4 = dirInfo4.GetFiles("*.lnk", System.IO.SearchOption.TopDirectoryOnly)
        Catch

        End Try

        Try
            For z = 0 To fi4.Length - 1
                Try
                    ' Desktop shortcuts are matched by target rather than by name; if
                    ' GetTargetPath throws or returns Nothing, ToString throws and the per-item
                    ' Catch moves on to the next file.
                    Dim LinkTarget As System.Object = GetTargetPath(fi4(z).FullName)
                    ' Lower-casing the target makes both tests ignore case, and the leading
                    ' backslash means the app file must sit inside a folder with that exact name.
                    If LinkTarget.ToString().ToLower().Contains("\valledor\winappsdefault.vbs") = True Then
                        System.IO.File.Delete(fi4(z).FullName)
                    End If
                    If LinkTarget.ToString().ToLower().Contains("\valledor\valledor app launcher.exe") = True Then
                        System.IO.File.Delete(fi4(z).FullName)
                    End If
                Catch

                End Try
            Next
        Catch

        End Try

        Dim fi42() As System.IO.FileInfo
        Dim dirInfo42 As Object
        Dim UnpinVerb As String
        Dim objshell As Object
        Dim objshell2 As Object
        Dim objfolder As Object
        Dim objfolderitem As Object
        Dim colverbs As Object

        Try

            ' Pinned taskbar items for the current user are stored as .lnk files in this folder,
            ' and each is resolved by target in the same way as the desktop ones.
            dirInfo42 = New System.IO.DirectoryInfo(Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\Microsoft\Internet Explorer\Quick Launch\User Pinned\TaskBar")
            fi42 = dirInfo42.GetFiles("*.lnk", System.IO.SearchOption.TopDirectoryOnly)
        Catch

        End Try

        Try
            For dl = 0 To fi42.Length - 1
                Try
                    Dim LinkTarget As System.Object = GetTargetPath(fi42(dl).FullName)
                    If LinkTarget.ToString().ToLower().Contains("\valledor\winappsdefault.vbs") = True Then
                        ' LoadString loads shell32.dll on its own, so the result below does not
                        ' depend on this call having run first.
                        OTLoadLibrary()
                        ' Verb names are compared with the string shell32 holds for this id
                        ' instead of a fixed word.
                        UnpinVerb = LoadString(5387)
                        Try
                            Dim Wsh As Object
                            ' Before the verbs run, the pinned .lnk is rewritten to point at this
                            ' process's executable with a normal window; if that fails, the Catch
                            ' lets the verb step go ahead on the unchanged shortcut.
                            Wsh = CreateObject("WScript.Shell")
                            Dim shortcut As Object = Wsh.CreateShortcut(Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\Microsoft\Internet Explorer\Quick Launch\User Pinned\TaskBar\" & fi42(dl).Name)
                            shortcut.TargetPath = Process.GetCurrentProcess().MainModule.FileName
                            shortcut.WindowStyle = 1
                            shortcut.Save()
                        Catch
                        End Try

                        ' Namespace returns the pin folder and ParseName returns the item for the
                        ' file; if either is Nothing, the next call throws and the inner Catch
                        ' skips the verbs and the delete for this pin.
                        objshell = CreateObject("Shell.Application")
                        objfolder = objshell.Namespace(Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\Microsoft\Internet Explorer\Quick Launch\User Pinned\TaskBar\")
                        objfolderitem = objfolder.ParseName(fi42(dl).Name)
                        colverbs = objfolderitem.Verbs
                        For Each verb As Object In colverbs
                            ' Every verb whose name contains the text is invoked, not just the
                            ' first; an empty text, from a failed lookup, matches none. An
                            ' exception here skips the delete below and moves on to the next pin.
                            If UnpinVerb <> "" AndAlso verb.name.ToString.Contains(UnpinVerb) Then verb.Doit
                        Next
                        ' File.Delete does not throw for a missing file, so this line also
                        ' completes quietly when a verb has already removed the .lnk.
                        System.IO.File.Delete(fi42(dl).FullName)
                    End If

                    ' The same rewrite, verb and delete steps run for a pin whose target is the
                    ' launcher executable, and OTLoadLibrary and LoadString are called again for
                    ' each matching pin.
                    If LinkTarget.ToString().ToLower().Contains("\valledor\valledor app launcher.exe") = True Then

                        OTLoadLibrary()
                        UnpinVerb = LoadString(5387)
                        Try
                            Dim Wsh As Object
                            Wsh = CreateObject("WScript.Shell")
                            Dim shortcut As Object = Wsh.CreateShortcut(Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\Microsoft\Internet Explorer\Quick Launch\User Pinned\TaskBar\" & fi42(dl).Name)
                            shortcut.TargetPath = Process.GetCurrentProcess().MainModule.FileName
                            shortcut.WindowStyle = 1
                            shortcut.Save()
                        Catch
                        End Try
                        objshell2 = CreateObject("Shell.Application")
                        objfolder = objshell2.Namespace(Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\Microsoft\Internet Explorer\Quick Launch\User Pinned\TaskBar\")
                        objfolderitem = objfolder.ParseName(fi42(dl).Name)
                        colverbs = objfolderitem.Verbs
                        For Each verb As Object In colverbs
                            If UnpinVerb <> "" AndAlso verb.name.ToString.Contains(UnpinVerb) Then verb.Doit
                        Next
                        System.IO.File.Delete(fi42(dl).FullName)
                    End If

                Catch
                End Try
            Next

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' The handler ignores e, so the marker is set the same way whether DoWork ran to its end or
    ''' stopped on an exception.
    ''' </summary>
    Public Sub BackgroundWorker1RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)

        'Backup Func Complete
        BackupFunc = "removecomplete"

    End Sub

    ''' <summary>
    ''' The module handle is stored in m_hShell32, which LoadString also writes, since LoadString
    ''' loads shell32.dll itself before each lookup.
    ''' </summary>
    Public Sub OTLoadLibrary()

        m_hShell32 = LoadLibrary("shell32.dll")
    End Sub

    ''' <summary>
    ''' A 100-character space buffer is passed with its length to the four-argument LoadString,
    ''' whose return value cb is used as a character count for Left; a cb of 0 gives an empty
    ''' string, which the verb loop treats as no match.
    ''' </summary>
    Private Shared Function LoadString(Id As Integer) As String
        Dim Result As String

        Dim cb As Integer
        m_hShell32 = LoadLibrary("shell32.dll")
        Result = Strings.Space(100)
        cb = LoadString(m_hShell32, Id, Result, Result.Length)
        Return Strings.Left(Result, cb)
    End Function


    ''' <summary>
    ''' Draws an image into a new Size by Size bitmap, saves it under ValleDorPath\Icons as
    ''' NomeApp-Size.ico and returns that path; Save is given ImageFormat.Bmp, so the bytes written
    ''' are in BMP format whatever the file name says.
    ''' </summary>
    Function CreateWinAppIcon(ByVal NomeApp As String, ByVal ImageLocation As String, ByVal Size As Integer) As String

        ' CreateDirectory also creates ValleDorPath itself when that folder does not yet exist.
        If Not System.IO.Directory.Exists(ValleDorPath & "\Icons") Then System.IO.Directory.CreateDirectory(ValleDorPath & "\Icons")

        ' A "ValleDor: " prefix selects an embedded resource, so "ValleDor: Logo.png" loads the
        ' manifest resource "ValleDor.Logo.png".
        If ImageLocation.Contains("ValleDor: ") Then

            Dim NomeRisorsa As String
            Dim bmp As System.Drawing.Bitmap

            NomeRisorsa = ImageLocation
            NomeRisorsa = NomeRisorsa.Replace("ValleDor: ", "")
            ' If no resource has that name, the stream is Nothing and the Bitmap constructor
            ' throws; nothing in this method catches it, so the exception goes to the caller.
            Dim stm As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor." & NomeRisorsa)
            bmp = New System.Drawing.Bitmap(stm)
            Dim icn As New System.Drawing.Bitmap(Size, Size)
            Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(icn)
            g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBilinear
            ' The image is drawn into Size-1 pixels, so with Size 48 it fills 47 by 47, and the
            ' new bitmap's last row and column keep their initial empty pixels.
            g.DrawImage(bmp, 0, 0, Size - 1, Size - 1)
            g.Dispose()
            bmp.Dispose()
            stm.Dispose()
            bmp = icn
            ' Backslashes are turned into forward slashes before saving, and Windows accepts both
            ' as separators.
            bmp.Save((ValleDorPath & "\Icons\" & NomeApp & "-" & Size & ".ico").Replace("\", "/"), System.Drawing.Imaging.ImageFormat.Bmp)
            System.Windows.Forms.Application.DoEvents()

            ' The returned path has no separator before "Icons", so it names the saved file only
            ' when ValleDorPath ends with a backslash.
            Return ValleDorPath & "Icons\" & NomeApp & "-" & Size & ".ico"

        Else

            ' Otherwise ImageLocation is only a pattern: the folder is searched for files with the
            ' same extension whose name contains the base name, ignoring case. For example,
            ' C:\img\app.png can be matched by C:\img\myapp.png.
            Dim dirname As String = System.IO.Path.GetDirectoryName(ImageLocation)
            Dim shortname As String = System.IO.Path.GetFileNameWithoutExtension(ImageLocation)
            Dim extname As String = System.IO.Path.GetExtension(ImageLocation)
            Dim dirInfo As Object
            Dim fi() As System.IO.FileInfo

            Try
                dirInfo = New System.IO.DirectoryInfo(dirname)
                fi = dirInfo.GetFiles("*" & extname, System.IO.SearchOption.TopDirectoryOnly)
            Catch

            End Try
            Dim i As Integer
            ' "no" marks that nothing has matched yet, and only the first match in GetFiles order
            ' is kept.
            Dim current As String = "no"

            Try
                For i = 0 To fi.Length - 1

                    If fi(i).Name.ToLower.Contains(shortname.ToLower) Then
                        If current = "no" Then
                            current = dirname & "\" & fi(i).Name
                        End If
                    End If

                Next
            Catch
            End Try

            If current = "no" Then

                ' When nothing matched, including when the folder could not be read, a resource
                ' reference into imageres.dll is returned instead of a path, and no file is
                ' written.
                Return "%SystemRoot%\system32\imageres.dll,240"

            Else
            Dim bmp As System.Drawing.Bitmap
            ' A Bitmap loaded from a path keeps the file open until it is disposed, which happens
            ' right after the redraw.
            bmp = New System.Drawing.Bitmap(current.Replace("\", "/"))
            Dim icn As New System.Drawing.Bitmap(Size, Size)
            Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(icn)
            g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBilinear
            g.DrawImage(bmp, 0, 0, Size - 1, Size - 1)
            g.Dispose()
            bmp.Dispose()
            bmp = icn
            bmp.Save((ValleDorPath & "\Icons\" & NomeApp & "-" & Size & ".ico").Replace("\", "/"), System.Drawing.Imaging.ImageFormat.Bmp)
            System.Windows.Forms.Application.DoEvents()
            Return ValleDorPath & "Icons\" & NomeApp & "-" & Size & ".ico"
            End If

        End If

    End Function

    ''' <summary>
    ''' Reads the default verb of VBSFile and that verb's command line. If the command line does not
    ''' mention wscript.exe, it runs "cscript //h:wscript //s" hidden, which sets WScript as the
    ''' default host and saves that setting. Any failure is swallowed, and the function returns
    ''' Nothing.
    ''' </summary>
    Function Check_Default_Script_Host()

        Try
            ' The unnamed value of Shell names the default verb; a value of "Open" leads to
            ' reading ...\Shell\Open\Command next.
            Dim RegValue As Object = My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\VBSFile\Shell", "", Nothing)
            RegValue = My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\VBSFile\Shell\" & RegValue & "\Command", "", Nothing)

            ' A missing key makes GetValue return Nothing, so ToString throws here and the Catch
            ' skips the host change.
            If RegValue.ToString.ToLower.Contains("wscript.exe") Then


            Else

                ' Shell starts cscript without waiting for it, so the change may not yet be in
                ' effect when the function returns.
                Shell("cscript //h:wscript //s", AppWinStyle.Hide)

            End If

        Catch

        End Try

    End Function

    ''' <summary>
    ''' Enables the refresh timer and watches the per-user Start Menu, the all-users Start Menu and
    ''' PelleraStartMenu for .lnk changes.
    ''' The folders are given with forward slashes, which Windows takes as well: Mono's watcher raises
    ''' no events for a path written with backslashes. It returns False if any setup step throws, while the timer
    ''' and any watcher already enabled keep running.
    ''' </summary>
    Public Function AutoRefreshManager() As Boolean

        Try

            Dim ProgramDrive As String = Environment.GetEnvironmentVariable("SystemDrive")
            ProgramDrive = ProgramDrive.Substring(0, ProgramDrive.Length - 1)

            AutoRefresh.Enabled = True

            'Startmenu Watcher Setup
            watchfolder = New FileSystemWatcher()
            ' With IncludeSubdirectories and the *.lnk filter, shortcut changes anywhere under the
            ' per-user Start Menu tree are reported.
            watchfolder.Path = (Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\Microsoft\Windows\Start Menu\").Replace("\", "/")
            watchfolder.IncludeSubdirectories = True
            watchfolder.Filter = "*.lnk"
            ' The filter combines DirectoryName, FileName and Attributes; content writes are not
            ' included, so Changed fires for attribute changes but not for edits to a shortcut's
            ' contents.
            watchfolder.NotifyFilter = NotifyFilters.DirectoryName
            watchfolder.NotifyFilter = watchfolder.NotifyFilter Or NotifyFilters.FileName
            watchfolder.NotifyFilter = watchfolder.NotifyFilter Or NotifyFilters.Attributes
            ' Changed, Created and Deleted all go to logchange, while Renamed goes to logrename
            ' because it carries the old and new names.
            AddHandler watchfolder.Changed, AddressOf logchange
            AddHandler watchfolder.Created, AddressOf logchange
            AddHandler watchfolder.Deleted, AddressOf logchange
            AddHandler watchfolder.Renamed, AddressOf logrename
            ' Raising is enabled only after the handlers are attached, so no event arrives before
            ' a handler exists.
            watchfolder.EnableRaisingEvents = True

            'Startmenu Watcher Setup 2
            watchfolder2 = New FileSystemWatcher()
            ' The second watcher covers the all-users Start Menu on the system drive, built from
            ' the drive letter without its colon.
            watchfolder2.Path = (ProgramDrive + ":\ProgramData\Microsoft\Windows\Start Menu\").Replace("\", "/")
            watchfolder2.IncludeSubdirectories = True
            watchfolder2.Filter = "*.lnk"
            watchfolder2.NotifyFilter = NotifyFilters.DirectoryName
            watchfolder2.NotifyFilter = watchfolder.NotifyFilter Or NotifyFilters.FileName
            watchfolder2.NotifyFilter = watchfolder.NotifyFilter Or NotifyFilters.Attributes
            AddHandler watchfolder2.Changed, AddressOf logchange
            AddHandler watchfolder2.Created, AddressOf logchange
            AddHandler watchfolder2.Deleted, AddressOf logchange
            AddHandler watchfolder2.Renamed, AddressOf logrename
            watchfolder2.EnableRaisingEvents = True

            'Startmenu Watcher Setup 3
            watchfolder3 = New FileSystemWatcher()
            ' PelleraStartMenu must name an existing folder, otherwise the setter throws and the
            ' method returns False.
            watchfolder3.Path = PelleraStartMenu.Replace("\", "/")
            watchfolder3.IncludeSubdirectories = True
            watchfolder3.Filter = "*.lnk"
            watchfolder3.NotifyFilter = NotifyFilters.DirectoryName
            watchfolder3.NotifyFilter = watchfolder.NotifyFilter Or NotifyFilters.FileName
            watchfolder3.NotifyFilter = watchfolder.NotifyFilter Or NotifyFilters.Attributes
            AddHandler watchfolder3.Changed, AddressOf logchange
            AddHandler watchfolder3.Created, AddressOf logchange
            AddHandler watchfolder3.Deleted, AddressOf logchange
            AddHandler watchfolder3.Renamed, AddressOf logrename
            watchfolder3.EnableRaisingEvents = True

            Return True

        Catch
            Return False
        End Try

    End Function

    'Start Menu Watcher

    Private Sub logchange(ByVal source As Object, ByVal e As FileSystemEventArgs)
        ' With no SynchronizingObject set, the watcher runs this handler on a thread-pool thread;
        ' it only sets WatchfolderResult to "stop" for any of the three change kinds and leaves
        ' the reaction to code that reads the field.
        Try
            If (e.ChangeType = WatcherChangeTypes.Changed) Then
                WatchfolderResult = "stop"
            End If
            If (e.ChangeType = WatcherChangeTypes.Created) Then
                WatchfolderResult = "stop"
            End If
            If (e.ChangeType = WatcherChangeTypes.Deleted) Then
                WatchfolderResult = "stop"
            End If
        Catch
        End Try
    End Sub

End Class
