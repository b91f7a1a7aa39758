Imports System.Text.RegularExpressions
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads the default http handler's ProgId, then writes an AppUserModelId under that ProgId in
    ''' the current-user, machine and merged class hives. It also writes an open command for that
    ''' browser under Microsoft.InternetExplorer.Default.
    ''' </summary>
    Sub BrowserFixFunct()
        Try

            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\Shell\Associations\UrlAssociations\http\UserChoice", "ProgId", Nothing) Is Nothing Then
                MsgBox("Error 1")
                Exit Sub
            Else : BrowserPredefinito = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\Shell\Associations\UrlAssociations\http\UserChoice", "ProgId", Nothing)
            End If

            My.Computer.Registry.CurrentUser.CreateSubKey("Software\Classes\" & BrowserPredefinito).Close()
            ' Each machine-wide write has its own Try, so a denied write there does not stop the
            ' current-user and class-root writes that follow.
            Try : My.Computer.Registry.LocalMachine.CreateSubKey("SOFTWARE\Classes\" & BrowserPredefinito).Close() : Catch : End Try
            My.Computer.Registry.ClassesRoot.CreateSubKey(BrowserPredefinito).Close()
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Classes\" & BrowserPredefinito, "AppUserModelId", "Microsoft.InternetExplorer.Default")
            Try : My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Classes\" & BrowserPredefinito, "AppUserModelId", "Microsoft.InternetExplorer.Default") : Catch : End Try
            My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\" & BrowserPredefinito, "AppUserModelId", "Microsoft.InternetExplorer.Default")
            Dim pr As Object = Nothing
            ' The browser's open command is cut at the first ".exe" and the suffix is put back,
            ' which drops all arguments. Example: "c:\program files\x\b.exe" -- "%1" gives
            ' "c:\program files\x\b.exe". The result is lowercased.
            Try : pr = My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\" & BrowserPredefinito & "\shell\open\command\", "", Nothing) : Catch : End Try
            Try
                pr = Split(pr.ToString.ToLower, ".exe")
                pr = pr(0)
                ' Once the string is cut, a leading quote has lost its partner, so the closing
                ' quote is restored after ".exe".
                If pr.ToString.Contains(ControlChars.Quote) Then
                    pr &= ".exe" & ControlChars.Quote
                Else
                    pr &= ".exe"
                End If

            Catch
            End Try

            Try : My.Computer.Registry.CurrentUser.CreateSubKey("Software\Classes\Microsoft.InternetExplorer.Default\.exe\shell\open\command\").Close() : Catch : End Try
            Try : My.Computer.Registry.CurrentUser.CreateSubKey("Software\Classes\Microsoft.InternetExplorer.Default\.exe\shell\opennewwindow\command\").Close() : Catch : End Try
            Try : My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Classes\Microsoft.InternetExplorer.Default\.exe\shell\open\command\", "", pr.ToString.Replace("""%1""", "")) : Catch : End Try
            Try : My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Classes\Microsoft.InternetExplorer.Default\.exe\shell\opennewwindow\command\", "", pr.ToString.Replace("""%1""", "")) : Catch : End Try
        Catch
        End Try
    End Sub




    ''' <summary>
    ''' Writes the helper files into ValleDorPath, which must be set first and must not end in a
    ''' backslash, because every file name starts with one. Each file is written in its own Try, so
    ''' one failure does not stop the rest.
    ''' </summary>
    Function CreaRisorse()
        Try
            Dim saveName As String
            Dim tempname As String
            Dim data() As String
            Dim buffer() As Byte

            saveName = "\ValleDor App Launcher.exe"

            ' The text box holds hex bytes separated by spaces or dashes. Spaces become dashes so
            ' that one Split handles both. Example: "0A 1F-FF" gives bytes 10, 31 and 255.
            tempname = textBox12.Text.Replace(" ", "-")
            ' Only an exact "ARM" selects the ARM launcher bytes.
            If Architecture = "ARM" Then
                tempname = ARM_LauncherRES.Text.Replace(" ", "-")
            Else
                tempname = textBox12.Text.Replace(" ", "-")
            End If

            data = tempname.Split("-")
            ReDim buffer(data.Length - 1)
            For i As Integer = 0 To data.Length - 1
                ' An empty or non-hex token throws here, and the Catch then skips writing this
                ' file.
                buffer(i) = Convert.ToByte(data(i), 16)
            Next
            ConvertBytesToImageFile(buffer, ValleDorPath & saveName)


        Catch
        End Try

        Try
            ' Encoding.Unicode writes UTF-16 with a byte-order mark, which Windows Script Host
            ' reads. False overwrites any existing script.
            Dim objWriter As New System.IO.StreamWriter(ValleDorPath & "\WinAppsDefault.vbs", False, System.Text.Encoding.Unicode)
            objWriter.Write(WinAppDefault.Text)
            objWriter.Close()
        Catch
        End Try

        Try
            Dim saveName As String
            Dim tempname As String
            Dim data() As String
            Dim buffer() As Byte

            saveName = "\PelleraSingleInstance.exe"

            tempname = PelleraSingleInstanceResources.Text.Replace(" ", "-")
            data = tempname.Split("-")
            ReDim buffer(data.Length - 1)
            For i As Integer = 0 To data.Length - 1
                buffer(i) = Convert.ToByte(data(i), 16)
            Next
            ConvertBytesToImageFile(buffer, ValleDorPath & saveName)

        Catch
        End Try
    End Function

    ''' <summary>
    ''' Normalises the target (textBox3) and arguments (textBox6) and sets the option boxes to match
    ''' the kind of target.
    ''' </summary>
    Function CheckProtocol()
        'se ci sono estensioni come .docx - .xlsx - etc... converto i link
        Dim ext As String = Nothing
        Try
            ' The extension is taken before variables are expanded and quotes removed. If the path
            ' has invalid characters, ext stays Nothing and no Office branch below applies.
            ext = System.IO.Path.GetExtension(textBox3.Text).ToLower
        Catch
        End Try

        Dim ArgsVariable As String
        Dim ArgsParts As Object

        Dim TargetVariable As String
        Dim TargetParts As Object

        ' Only the first %NAME% pair is expanded, since element 1 of the split is the text between
        ' the first two percent signs. An unknown variable leaves the text unchanged.
        If textBox3.Text.Contains("%") Then
            Try
                TargetParts = Split(textBox3.Text, "%")
                TargetVariable = Environment.GetEnvironmentVariable(TargetParts(1))
                If TargetVariable = "" Then
                Else
                    textBox3.Text = textBox3.Text.Replace("%" & TargetParts(1) & "%", TargetVariable)
                End If
            Catch
            End Try
        End If

        If textBox6.Text.Contains("%") Then
            Try
                ArgsParts = Split(textBox6.Text, "%")
                ArgsVariable = Environment.GetEnvironmentVariable(ArgsParts(1))
                If ArgsVariable = "" Then
                Else
                    textBox6.Text = textBox6.Text.Replace("%" & ArgsParts(1) & "%", ArgsVariable)
                End If
            Catch
            End Try
        End If

        If textBox3.Text.ToLower.Contains("\explorer.exe") Then
            Try
                checkBox2.Checked = False
                checkBox3.Checked = False
                checkBox4.Checked = False
                checkBox5.Checked = False
            Catch
            End Try
        End If

        ' Quote characters are removed from the target. The Office branches below add quotes again
        ' around paths that contain spaces.
        If textBox3.Text.Contains(Virgoletta.Text) Then
            Try
                textBox3.Text = textBox3.Text.Replace(Virgoletta.Text, "")
            Catch
            End Try
        End If

        ' Option 5 excludes options 3 and 4.
        If checkBox5.Checked Then
            Try
                checkBox3.Checked = False
                checkBox4.Checked = False
            Catch
            End Try
        End If

        ' The bundled script always runs with option 5 alone. This check comes after the one
        ' above, so it clears 3 and 4 itself.
        If textBox3.Text.ToLower.Contains("winappsdefault.vbs") Then
            Try
                checkBox2.Checked = False
                checkBox3.Checked = False
                checkBox4.Checked = False
                checkBox5.Checked = True
            Catch
            End Try
        End If

        If textBox3.Text.ToLower.Contains("shell:") Then
            Try
                ' Lowercases the whole target, not just the prefix.
                textBox3.Text = textBox3.Text.ToLower.Replace("shell:", "shell:")
                checkBox2.Checked = False
                checkBox3.Checked = False
                checkBox4.Checked = False
                checkBox5.Checked = False
            Catch
            End Try
        End If


        ' Web links and shell: targets clear all four options.
        If textBox3.Text.ToLower.Contains("www.") Then
            Try
                textBox3.Text = Regex.Replace(textBox3.Text, "www\.", "www.", RegexOptions.IgnoreCase)
                checkBox2.Checked = False
                checkBox3.Checked = False
                checkBox4.Checked = False
                checkBox5.Checked = False
            Catch
            End Try
        End If

        If textBox3.Text.ToLower.Contains("http:") Then
            Try
                textBox3.Text = Regex.Replace(textBox3.Text, "http:", "http:", RegexOptions.IgnoreCase)
                checkBox2.Checked = False
                checkBox3.Checked = False
                checkBox4.Checked = False
                checkBox5.Checked = False
            Catch
            End Try
        End If

        If textBox3.Text.ToLower.Contains("https:") Then
            Try
                textBox3.Text = Regex.Replace(textBox3.Text, "https:", "https:", RegexOptions.IgnoreCase)
                checkBox2.Checked = False
                checkBox3.Checked = False
                checkBox4.Checked = False
                checkBox5.Checked = False
            Catch
            End Try
        End If

        'ricerca applicazioni e protocolli

        If textBox3.Text.ToLower.Contains("steam://") Then
            Dim steamApp As String = Get_Protocol_Program_Path("steam")
            If steamApp = "" Then
            Else
                textBox6.Text = textBox3.Text
                textBox3.Text = steamApp
            End If
        End If
        ' A document is moved to the arguments and the target becomes the application registered
        ' for its extension. If the lookup returns an empty string, nothing changes. ext matches
        ' at most one of the four lists, so at most one rewrite happens.
        Try
            Select Case ext
                Case ".docx", ".docm", ".dotx", ".dotm", ".doc"
                    Dim wordApp As String = getApplicationForExtension(ext)
                    If wordApp = "" Then
                    Else
                        If textBox3.Text.Contains(" ") Then : textBox6.Text = Virgoletta.Text & textBox3.Text & Virgoletta.Text : Else : textBox6.Text = textBox3.Text : End If
                        textBox3.Text = wordApp
                    End If
            End Select
        Catch
        End Try

        Try
            Select Case ext
                Case ".xl", ".xlsx", ".xlsm", ".xlsb", ".xlam", ".xltx", ".xltm", ".xls", ".xlt", ".xla", ".xlm", ".xlw", ".odc", ".ods"
                    Dim excelApp As String = getApplicationForExtension(ext)
                    If excelApp = "" Then
                    Else
                        If textBox3.Text.Contains(" ") Then : textBox6.Text = Virgoletta.Text & textBox3.Text & Virgoletta.Text : Else : textBox6.Text = textBox3.Text : End If
                        textBox3.Text = excelApp
                    End If
            End Select
        Catch
        End Try

        Try
            Select Case ext
                Case ".accdb", ".mdb", ".adp", ".mda", ".accda", ".mde", ".accde", ".ade"
                    Dim accessApp As String = getApplicationForExtension(ext)
                    If accessApp = "" Then
                    Else
                        If textBox3.Text.Contains(" ") Then : textBox6.Text = Virgoletta.Text & textBox3.Text & Virgoletta.Text : Else : textBox6.Text = textBox3.Text : End If
                        textBox3.Text = accessApp
                    End If
            End Select
        Catch
        End Try

        Try
            Select Case ext
                Case ".pptx", ".ppt", ".pptm", ".ppsx", ".pps", ".ppsm", ".potx", ".pot", ".potm", ".odp"
                    Dim pptApp As String = getApplicationForExtension(ext)
                    If pptApp = "" Then
                    Else
                        If textBox3.Text.Contains(" ") Then : textBox6.Text = Virgoletta.Text & textBox3.Text & Virgoletta.Text : Else : textBox6.Text = textBox3.Text : End If
                        textBox3.Text = pptApp
                    End If
            End Select
        Catch
        End Try
    End Function

End Class
