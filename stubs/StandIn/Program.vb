' Stand-in for the Windows programs that ValleDor starts, written for the stand-in host. The start
' script copies this one exe under the names it plays:
'   cmd.exe      "/c wmic qfe get >> file" appends the installed updates (from the seeded registry,
'                HKLM\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Hotfix) to the file.
'   browser.exe  keeps each address it is given in addresses.txt beside itself.
Module Program

    Function Main(ByVal Args As String()) As Integer
        ' The program may start it by a path written with backslashes.
        Dim Sede As String = Reflection.Assembly.GetEntryAssembly().Location.Replace("\", "/")
        If Path.GetFileNameWithoutExtension(Sede).ToLower() = "browser" Then
            File.AppendAllText(Path.Combine(Path.GetDirectoryName(Sede), "addresses.txt"), String.Join(" ", Args.Where(Function(a) a <> "--")) & vbLf)
            Return 0
        End If
        ' cmd.exe: Mono hands the command line on split at spaces, so it is joined again.
        Dim Riga As String = String.Join(" ", Args)
        If Not Riga.ToLower().StartsWith("/c ") Then Return 1
        Riga = Riga.Substring(3)
        Dim Destinazione As String = ""
        If Riga.Contains(">>") Then
            Destinazione = Riga.Substring(Riga.IndexOf(">>") + 2).Trim().Trim(""""c)
            Riga = Riga.Substring(0, Riga.IndexOf(">>")).Trim()
        End If
        If Riga.ToLower() <> "wmic qfe get" Then Return 1
        Dim Elenco As New Text.StringBuilder("HotFixID    Description      InstalledOn" & vbCrLf)
        Dim Hotfix As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Hotfix")
        If Hotfix IsNot Nothing Then
            For Each KB As String In Hotfix.GetSubKeyNames()
                Dim Chiave As Microsoft.Win32.RegistryKey = Hotfix.OpenSubKey(KB)
                Elenco.AppendLine(KB.ToUpper().PadRight(12) & CStr(Chiave.GetValue("Description", "")).PadRight(17) & CStr(Chiave.GetValue("InstalledOn", "")))
            Next
        End If
        If Destinazione = "" Then
            Console.Write(Elenco.ToString())
        Else
            File.AppendAllText(Destinazione.Replace("\", "/"), Elenco.ToString(), Text.Encoding.Unicode)
        End If
        Return 0
    End Function

End Module
