' Reads system details from the registry and repairs browser registration entries. The lookup
' helpers for protocol handlers, extension handlers, Office paths, the Windows build and the
' processor identifier swallow every error, so a failed lookup returns Nothing. CheckPermission
' and RichiediPermessi deal with write access and elevation. The two restore routines share the
' form-level fields BrowserPredefinito and AppUserModelIdPredefinito. Restore_AppUserModelId
' writes to the current user's and the machine's classes, while Restore_AppUserModelId_AllUsers
' loads each other profile's classes hive under HKU\PelleraTemp, writes there and unloads it.
Imports Microsoft.Win32
Imports System.Text.RegularExpressions
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Probes write access by creating and removing a file whose name "Permission" is appended
    ''' straight to Folder, so Folder must end in a separator: "C:\Data\" probes
    ''' "C:\Data\Permission", but "C:\Data" probes "C:\DataPermission". The result goes into the
    ''' Permission field as "si" or "no", not into a return value.
    ''' </summary>
    Public Function CheckPermission(ByVal Folder As String)
        Try
            ' Removes any leftover probe first so the Create below tests a fresh creation; a
            ' failure here is ignored.
            File.Delete(Folder & "Permission")
        Catch
        End Try
        Try
            ' Dispose releases the handle at once, which the closing Delete needs in order to
            ' remove the file.
            File.Create(Folder & "Permission").Dispose()
            Permission = "si"
        Catch
            Permission = "no"
        End Try
        Try
            ' A failed cleanup leaves the file in place but does not change Permission.
            File.Delete(Folder & "Permission")
        Catch
        End Try
    End Function

    ''' <summary>
    ''' The runas verb needs UseShellExecute = True. The call blocks until the relaunched copy
    ''' exits. If the prompt is declined, Start throws and the error is ignored. The copy is told
    ''' which account asked, since it may run under the administrator who approved it.
    ''' </summary>
    Public Function RichiediPermessi()
        ' The first module of the executing assembly is the program file itself, which is
        ' relaunched with elevation.
        Dim AssemblyPath As String = Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName
        Dim PelleraSharePROCESS As System.Diagnostics.Process
        Try
            PelleraSharePROCESS = New System.Diagnostics.Process
            With PelleraSharePROCESS
                .StartInfo.UseShellExecute = True
                .StartInfo.FileName = AssemblyPath
                .StartInfo.Arguments = """/Permission:" & Environment.UserDomainName & "\" & Environment.UserName & """"
                .StartInfo.Verb = "runas"
                .StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                .Start()
                .WaitForExit()
                .Close()
            End With
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Returns the text between the first pair of double quotes in the protocol's open command: for
    ''' "C:\App\app.exe" "%1", Split on quotes gives "", C:\App\app.exe, ... and element 1 is the
    ''' path. If the value is missing or has no quotes, there is no element 1, the access throws and
    ''' the function returns Nothing.
    ''' </summary>
    Public Function Get_Protocol_Program_Path(ByVal Protocol As String)
        Try
            Protocol = My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\" + Protocol + "\shell\open\command", "", "Not Found")
            Dim SplittedPath As Object = Split(Protocol, """")
            SplittedPath = SplittedPath(1)
            Return SplittedPath
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Joins the words into one regex alternation and reports whether any of them matches anywhere
    ''' in input: In("report.docx", "docx", "xlsx") tests "docx|xlsx" and gives True. Words are used
    ''' as patterns, so "." matches any character. With no words the pattern is empty and matches
    ''' everything. A null input or an invalid pattern throws and yields False.
    ''' </summary>
    Public Shared Function [In](ByVal input As String, ByVal ParamArray words() As String) As Boolean
        Try
            Dim s As String = String.Join("|", words)
            Return Regex.IsMatch(input, s)
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Resolves an extension in two registry hops: the extension key's default value names a file
    ''' type, and that type's Shell\Open\Command default value holds the command line. Returns ""
    ''' when the extension key is missing or names no type, and Nothing when any read throws, such
    ''' as a missing command key or default value.
    ''' </summary>
    Public Shared Function getApplicationForExtension(ByVal ext As String) As String
        Try
            Dim key As Microsoft.Win32.RegistryKey = Registry.ClassesRoot
            Dim handler As String = ""
            ' Accepts both "txt" and ".txt".
            If Not ext.StartsWith(".") Then
                ext = "." & ext
            End If
            key = key.OpenSubKey(ext)
            If key IsNot Nothing Then
                Dim applicationType As String = key.GetValue("").ToString
                key.Close()
                If applicationType <> "" Then
                    key = Registry.ClassesRoot.OpenSubKey(applicationType & "\Shell\Open\Command")
                    handler = key.GetValue("").ToString
                    key.Close()
                    ' Group 0 is the whole first quoted run, quotes included. For
                    ' "C:\Tools\ed.exe" "%1" it is the quoted exe path, and the next line strips
                    ' the quotes. A command with no quotes gives "".
                    handler = Regex.Match(handler, "\""(.*?)\""").Groups(0).Value
                    handler = handler.Replace("""", "")
                End If
            End If
            Return handler
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Reads the Path value under App Paths for an executable name such as "winword.exe" and strips
    ''' quotes. A missing value returns the literal "Not Found". A missing key makes GetValue return
    ''' Nothing, so Replace throws and the result is Nothing.
    ''' </summary>
    Public Function GetOfficePath(ByVal officeproduct As String)
        Try
            officeproduct = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" + officeproduct, "Path", "Not Found")
            officeproduct = officeproduct.Replace("""", "")
            Return officeproduct
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Stores the text in ToastText, then closes and shows PelleraToastNotification again with this
    ''' form as owner, so a new call replaces the toast on screen. Each step has its own Try, so an
    ''' error in Close does not stop Show.
    ''' </summary>
    Public Function PelleraToast(ByVal _Text As String)
        Try
            ToastText = _Text
        Catch
        End Try
        Try
            PelleraToastNotification.Close()
        Catch
        End Try
        Try
            PelleraToastNotification.Show(Me)
        Catch
        End Try

    End Function

    ''' <summary>
    ''' Maps CurrentBuildNumber to a name: 9200–9599 give "Windows 8", and 9600 or higher give
    ''' "Windows 8.1". A missing value converts to 0, so it falls below both ranges and the function
    ''' returns Nothing, as it does for any lower build or a non-numeric value.
    ''' </summary>
    Public Function GetWinVersion()
        Try
            Dim WinVersion As Integer = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "CurrentBuildNumber", Nothing)
            If WinVersion >= 9200 And WinVersion < 9600 Then
                Return "Windows 8"
            ElseIf WinVersion >= 9600 Then
                Return "Windows 8.1"
            End If
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Reads the processor Identifier, falling back to the first processor's subkey "0". Returns
    ''' Nothing if a read throws.
    ''' </summary>
    Public Function GetArchitecture()
        Try
            Dim OSArch As Object = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Hardware\Description\System\CentralProcessor", "Identifier", Nothing)
            ' In this loose comparison Nothing equals "", so a missing value also triggers the
            ' fallback.
            If OSArch = "" Then OSArch = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Hardware\Description\System\CentralProcessor\0", "Identifier", Nothing)
            Return OSArch
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Moves selection and focus to the Virgoletta control; errors are ignored.
    ''' </summary>
    Public Function Fix_Flickering()
        Try
            Virgoletta.Select()
            Virgoletta.Focus()
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Scans both the native and Wow6432Node StartMenuInternet lists. For each client that declares
    ''' an http association, it reads the AppUserModelID under that ProgID's Application key and
    ''' copies it onto the ProgID in three hives, or deletes it there when none exists. IE.HTTP
    ''' ProgIDs are left unchanged. The shared fields keep the last client's values.
    ''' </summary>
    Public Function Restore_AppUserModelId()
        Dim Browsers = "SOFTWARE\Clients\StartMenuInternet,SOFTWARE\Wow6432Node\Clients\StartMenuInternet"
        Dim SplBrowsers As String() = Browsers.Split(",")

        Dim Browser, SubKey As String
        For Each Browser In SplBrowsers
            ' Each list root has its own Try, so a missing key skips only that list; OpenSubKey
            ' returns Nothing and the loop throws.
            Try
                Dim localKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(Browser)
                For Each SubKey In localKey.GetSubKeyNames
                    If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" + Browser + "\" + SubKey.ToString + "\Capabilities\URLAssociations", "http", Nothing) IsNot Nothing Then
                        BrowserPredefinito = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" + Browser + "\" + SubKey.ToString + "\Capabilities\URLAssociations", "http", Nothing)

                        ' "none" is the marker that selects the delete branch below.
                        If My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\" + BrowserPredefinito + "\Application", "AppUserModelID", Nothing) Is Nothing Then
                            AppUserModelIdPredefinito = "none"
                        Else
                            AppUserModelIdPredefinito = My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\" + BrowserPredefinito + "\Application", "AppUserModelID", Nothing)
                        End If
                        If BrowserPredefinito.ToString.Contains("IE.HTTP") Then
                        Else
                            If AppUserModelIdPredefinito = "none" Then
                                Try
                                    Dim DeleteCU As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Classes\" + BrowserPredefinito, True)
                                    ' DeleteValue with False does not throw when the value is
                                    ' absent. Each hive has its own Try, so a missing key or a
                                    ' denied write in one does not skip the others.
                                    DeleteCU.DeleteValue("AppUserModelId", False)
                                    DeleteCU.Close()
                                Catch
                                End Try
                                Try
                                    Dim DeleteCU As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Classes\" + BrowserPredefinito, True)
                                    DeleteCU.DeleteValue("AppUserModelId", False)
                                    DeleteCU.Close()
                                Catch
                                End Try
                                Try
                                    Dim DeleteCU As Microsoft.Win32.RegistryKey = My.Computer.Registry.ClassesRoot.OpenSubKey(BrowserPredefinito, True)
                                    DeleteCU.DeleteValue("AppUserModelId", False)
                                    DeleteCU.Close()
                                Catch
                                End Try

                            Else
                                Try
                                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Classes\" + BrowserPredefinito, "AppUserModelId", AppUserModelIdPredefinito)
                                Catch
                                End Try
                                Try
                                    My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Classes\" + BrowserPredefinito, "AppUserModelId", AppUserModelIdPredefinito)
                                Catch
                                End Try
                                Try
                                    My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\" + BrowserPredefinito, "AppUserModelId", AppUserModelIdPredefinito)
                                Catch
                                End Try
                                Try
                                    ' Also sets the current user's default IE .exe open commands
                                    ' to iexplore.exe under Program Files, with %* passing on the
                                    ' arguments. This runs in the write branch, once for each
                                    ' client that has an id.
                                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Classes\Microsoft.InternetExplorer.Default\.exe\shell\open\command\", "", ("""" + System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles) + "\Internet Explorer\iexplore.exe"" %*"))
                                Catch
                                End Try
                                Try
                                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Classes\Microsoft.InternetExplorer.Default\.exe\shell\opennewwindow\command\", "", ("""" + System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles) + "\Internet Explorer\iexplore.exe"" %*"))
                                Catch
                                End Try
                            End If

                        End If
                    End If
                Next
                localKey.Close()
            Catch
            End Try
        Next
    End Function

    Public Function Restore_AppUserModelId_AllUsers() As Boolean
        Try
            Dim SubKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileList")
            For Each Subkey_Name In SubKey.GetSubKeyNames
                Using SubKey2 As Microsoft.Win32.RegistryKey = SubKey.OpenSubKey(Subkey_Name)
                    Dim ProfileImagePath As String = SubKey2.GetValue("ProfileImagePath")
                    Dim UserName = Path.GetFileName(ProfileImagePath)
                    ' A profile without ProfileImagePath makes ToLower throw, and the outer Catch
                    ' then ends the scan of all remaining profiles.
                    If ProfileImagePath.ToLower.Contains("\users\") Then
                        If UserName <> Environment.UserName Then
                            ' Mounts this profile's classes hive under a fixed name. Shell waits
                            ' with no timeout, so the hive is loaded before the writes below. The
                            ' path is built from the profile's own folder.
                            Shell("reg load ""HKU\PelleraTemp"" """ + ProfileImagePath.Replace("""", "") + "\AppData\Local\Microsoft\Windows\UsrClass.dat""", AppWinStyle.Hide, True, -1)
                            Dim Browsers = "SOFTWARE\Clients\StartMenuInternet,SOFTWARE\Wow6432Node\Clients\StartMenuInternet"
                            Dim SplBrowsers As String() = Browsers.Split(",")

                            Dim Browser, SubKey3 As String
                            For Each Browser In SplBrowsers
                                Try
                                    Dim localKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(Browser)
                                    For Each SubKey3 In localKey.GetSubKeyNames
                                        If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" + Browser + "\" + SubKey3.ToString + "\Capabilities\URLAssociations", "http", Nothing) IsNot Nothing Then
                                            BrowserPredefinito = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" + Browser + "\" + SubKey3.ToString + "\Capabilities\URLAssociations", "http", Nothing)
                                            If My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\" + BrowserPredefinito + "\Application", "AppUserModelID", Nothing) Is Nothing Then
                                                AppUserModelIdPredefinito = "none"
                                            Else
                                                AppUserModelIdPredefinito = My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\" + BrowserPredefinito + "\Application", "AppUserModelID", Nothing)
                                            End If
                                            If BrowserPredefinito.ToString.Contains("IE.HTTP") Then
                                            Else
                                                If AppUserModelIdPredefinito = "none" Then
                                                    Try
                                                        ' In a loaded UsrClass.dat, ProgIDs sit at the hive
                                                        ' root, so this path matches
                                                        ' HKCU\Software\Classes\<ProgID>. Here a missing id
                                                        ' is written as an empty value rather than deleted.
                                                        My.Computer.Registry.SetValue("HKEY_USERS\PelleraTemp\" + BrowserPredefinito, "AppUserModelId", "")
                                                    Catch
                                                    End Try
                                                Else
                                                    Try
                                                        My.Computer.Registry.SetValue("HKEY_USERS\PelleraTemp\" + BrowserPredefinito, "AppUserModelId", AppUserModelIdPredefinito)
                                                    Catch
                                                    End Try
                                                End If
                                            End If
                                        End If
                                    Next
                                    localKey.Close()
                                Catch
                                End Try
                            Next
                            Try
                                ' The IE command values are written once per loaded profile,
                                ' whichever branch the browsers took.
                                My.Computer.Registry.SetValue("HKEY_USERS\PelleraTemp\Microsoft.InternetExplorer.Default\.exe\shell\open\command\", "", ("""" + System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles) + "\Internet Explorer\iexplore.exe"" %*"))
                            Catch
                            End Try
                            Try
                                My.Computer.Registry.SetValue("HKEY_USERS\PelleraTemp\Microsoft.InternetExplorer.Default\.exe\shell\opennewwindow\command\", "", ("""" + System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles) + "\Internet Explorer\iexplore.exe"" %*"))
                            Catch
                            End Try
                            ' Unloading frees the fixed name HKU\PelleraTemp, which the next
                            ' profile's load must reuse.
                            Shell("reg unload HKU\PelleraTemp", AppWinStyle.Hide, True, -1)
                            Shell("reg unload HKU\PelleraTemp", AppWinStyle.Hide, True, -1)
                            Shell("reg unload HKU\PelleraTemp", AppWinStyle.Hide, True, -1)
                        End If
                    End If
                End Using
            Next
            SubKey.Close()

        Catch
        End Try

        Return True

    End Function

End Class
