' Fills the tile editor's fields from list selections, swaps hover images on the donate and
' Windows Apps buttons, switches the form to the Windows Apps view, and creates desktop shortcuts
' for Windows Store apps. Each visible list is read together with a companion list that holds a
' ".._ValleDor.._"-separated record at the same index. Both selection handlers end by putting the
' editor into new-tile mode, setting TaskAttuale and the button caption together.
' PelleraMMenu.Text holds the active menu, and "4" makes the Windows Apps hover handlers leave
' that button's image alone. Shortcuts point at a launcher script under ValleDorPath and pass the
' app identifier as the argument.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    
''' <summary>
''' Each visible entry has a record at the same index in SpecialItemsListTemp, split on
''' ".._ValleDor.._" into name, path token, arguments, colour, image base name and a label value. Any
''' exception is swallowed, so a short record leaves the fields partly filled.
''' </summary>
Public Sub SpecialItemsListSelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
	' A missing selection compares equal to "" here, so the handler does nothing until a non-empty
	' item is picked.
	If SpecialItemsList.SelectedItem <> "" Then
		Try
			checkBox2.Checked = False
			checkBox1.Checked = False
			checkBox3.Checked = False
			checkBox4.Checked = False
			checkBox5.Checked = False
			Dim parts As Object = Split(SpecialItemsListTemp.Items(SpecialItemsList.SelectedIndex).ToString(), ".._ValleDor.._")
			textBox2.Text = parts(0)
			textBox3.Text = parts(1)
			' The path checks run in order, and each match overwrites textBox3, so a later match
			' wins. For example, "WIN\notepad.exe" becomes "\notepad.exe" and then
			' "C:\Windows\notepad.exe" when windir is "C:\Windows".
			If parts(1).contains("WIN\") Then
				Dim posizionecorretta As String
				Dim WindowsDrive As String
				posizionecorretta = parts(1)
				posizionecorretta = posizionecorretta.Replace("WIN\", "\")
				WindowsDrive = System.Environment.GetEnvironmentVariable("windir").ToString
				textBox3.Text = WindowsDrive & posizionecorretta
			End If
			If parts(1).contains("CURRPOSITION") Then
				Dim assemblyPath As String
				assemblyPath = System.Reflection.Assembly.GetExecutingAssembly().GetModules()(0).FullyQualifiedName
				textBox3.Text = assemblyPath
				checkBox1.Checked = True
			End If
			If parts(1).contains("Special:Sleep") Then
				textBox3.Text = "Sleep - Admin Only"
			End If
			If parts(1).contains("shell:") Then
				textBox3.Text = parts(1)
			End If
			If parts(1).contains("SYS32\") Then
				Dim posizionecorretta As String
				Dim SystemDrive As String
				posizionecorretta = parts(1)
				posizionecorretta = posizionecorretta.Replace("SYS32\", "\")
				SystemDrive = System.Environment.GetFolderPath(Environment.SpecialFolder.System).ToString
				textBox3.Text = SystemDrive & posizionecorretta
			End If
			textBox6.Text = parts(2)
			' For these records, parts(2) is treated as an app identifier that the launcher script
			' opens through the shell's AppsFolder.
			If parts(1).contains("OBLYAPPLAUNCHER") Then
				Dim ProgramDrive As String
				ProgramDrive = Environment.GetEnvironmentVariable("SystemDrive")
				' The system drive without its colon, so the path always ends in "\Program
				' Files\ValleDor" whichever folder ProgramFiles resolves to.
				ProgramDrive = ProgramDrive.Substring(0, ProgramDrive.Length - 1)
				textBox3.Text = ProgramDrive & ":\Program Files\ValleDor\WinAppsDefault.vbs"
				textBox6.Text = "shell:AppsFolder\" & parts(2)
			End If
			If parts(0) = "Desktop" Then
				textBox6.Text = ""
			End If
			If parts(0) = "Web Browser" Then
				Dim ProgramDrive As String
				ProgramDrive = Environment.GetEnvironmentVariable("SystemDrive")
				ProgramDrive = ProgramDrive.Substring(0, ProgramDrive.Length - 1)
				textBox3.Text = ProgramDrive & ":\Program Files\ValleDor\ValleDor App Launcher.exe"
				textBox6.Text = parts(2)
			End If
			' The four colour modes are checked in sequence, so if several flags are "True", the
			' last matching one sets label9.
			If AutoColor = "True" Then
				label9.Text = parts(3)
			End If
			If CustomColor = "True" Then
				Dim Colore As String
				Colore = "#" & CustomColorValue
				label9.Text = Colore
			End If
			If RandomColor = "True" Then
				label9.Text = parts(3)
			End If
			If LastColor = "True" Then
				Dim Colore As String
				Colore = "#" & LastColorValue
				label9.Text = Colore
			End If
			label14.Text = parts(5)
			' One base name gives both images, for example "Foo" gives "ValleDor: Foo.png" and
			' "ValleDor: Foo_Small.png".
			textBox4.Text = "ValleDor: " & parts(4) & ".png"
			textBox5.Text = "ValleDor: " & parts(4) & "_Small.png"
			textBox7.Text = ""
			textBox8.Text = ""
			textBox9.Text = ""
			button1.Text = "Create Tile"
			TaskAttuale = "Nuova Tile"
		Catch
			
		End Try
	End If
End Sub
	
Public Sub DonateButtonMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
	' Resource names depend on the root namespace "ValleDor". Each call builds a new Bitmap from
	' the stream.
	Dim assembly As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.PaypalHover.png")
	Dim myFile As New Bitmap(assembly)
	DonateButton.BackgroundImage = myFile
	HelpLabel.Text = "Donate to the developer"
	HelpLabel.Visible = True
End Sub
	
Public Sub DonateButtonMouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
	Dim assembly As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.PaypalHover.png")
	Dim myFile As New Bitmap(assembly)
	DonateButton.BackgroundImage = myFile
	HelpLabel.Text = "Donate to the developer"
	HelpLabel.Visible = True
End Sub
	
Public Sub DonateButtonMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
	Dim assembly As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.PaypalNormale.png")
	Dim myFile As New Bitmap(assembly)
	DonateButton.BackgroundImage = myFile
	HelpLabel.Visible = False
End Sub
	
''' <summary>
''' The target comes from the user's http ProgId and that ProgId's open command, with everything
''' after the first ".exe" dropped. For example, "\"C:\Program Files\B\b.exe\" -- %1" is lowercased
''' and cut to "\"c:\program files\b\b", and because it holds a quote, ".exe\"" is appended. Any
''' failure falls back to starting the URL directly.
''' </summary>
Public Sub DonateButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
	Try
		Dim Browser As Object, BrowserExe As Object
		Browser = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\Shell\Associations\UrlAssociations\http\UserChoice", "ProgId", Nothing)
		BrowserExe = My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\" & Browser & "\shell\open\command\", "", Nothing)
		BrowserExe = Split(BrowserExe.ToString.ToLower, ".exe")
		BrowserExe = BrowserExe(0)
		If BrowserExe.ToString.Contains(ControlChars.Quote) Then
			BrowserExe = BrowserExe & ".exe" & ControlChars.Quote
		Else
			BrowserExe = BrowserExe & ".exe"
		End If
		Dim processo As New ProcessStartInfo(BrowserExe, "https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID")
		Process.Start(processo)
	Catch
		Process.Start("https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID")
	End Try
End Sub
	
''' <summary>
''' The text between the first pair of double quotes in the HTTP open command is returned, so the
''' command is expected to begin with a quoted executable path.
''' </summary>
Public Function defaultbrowser() As String
	Dim BrowserPath As String
	BrowserPath = My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\HTTP\shell\open\command", "", "Not Found")
	Dim Tokens() As String = Nothing
	Tokens = Split(BrowserPath, """")
	BrowserPath = Tokens(1)
	Return BrowserPath
End Function
	
Public Sub BottoneWinAppMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
	HelpLabel.Text = "Create shortcuts for Windows Apps"
	HelpLabel.Visible = True
	' The help text still appears, but while menu "4" is active the button keeps its hover image
	' instead of being redrawn.
	If PelleraMMenu.Text = "4" Then Return
	Dim assembly As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.WinAppHover.png")
	Dim myFile As New Bitmap(assembly)
	BottoneWinApp.BackgroundImage = myFile
End Sub
	
Public Sub BottoneWinAppMouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
	If PelleraMMenu.Text = "4" Then Return
	Dim assembly As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.WinAppHover.png")
	Dim myFile As New Bitmap(assembly)
	BottoneWinApp.BackgroundImage = myFile
End Sub
	
Public Sub BottoneWinAppMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
	HelpLabel.Visible = False
	' The help label is hidden before the early return, so leaving the button always clears it
	' even when the image is kept.
	If PelleraMMenu.Text = "4" Then Return
	Dim assembly As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.WinAppNormale.png")
	Dim myFile As New Bitmap(assembly)
	BottoneWinApp.BackgroundImage = myFile
End Sub
	
Public Sub BottoneWinAppClick(ByVal sender As Object, ByVal e As System.EventArgs)
	' Setting the menu marker first stops the hover and leave handlers from replacing the image
	' set below.
	PelleraMMenu.Text = "4"
	Dim assembly As System.IO.Stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.WinAppHover.png")
	Dim myFile As New Bitmap(assembly)
	BottoneWinApp.BackgroundImage = myFile
	' The other lists and their controls are hidden, so only the Windows app list and its two
	' create buttons stay visible.
	Clear_SearchInfos()
	TileList.Visible = False
	BtnElimina.Visible = False
	ShortcutList.Visible = False
	DeleteCheckbox.Visible = False
	SpecialItemsList.Visible = False
	WindowsAppList.Visible = True
	CreateShortcutWinApp.Visible = True
	CreateTaskBarApp.Visible = True
	label22.Text = "Windows Store App List"
End Sub
	
''' <summary>
''' NuovaTileClean runs before the fields are filled, so values from the previous selection do not
''' carry over.
''' </summary>
Public Sub WindowsAppListSelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
	If WindowsAppList.SelectedItem <> "" Then
		Try
			NuovaTileClean()
			checkBox2.Checked = False
			checkBox1.Checked = False
			checkBox3.Checked = False
			checkBox4.Checked = False
			checkBox5.Checked = False
			Dim parts As Object = Split(WindowsAppListTemp.Items(WindowsAppList.SelectedIndex).ToString(), ".._ValleDor.._")
			' The name and argument use their own Try blocks, so a missing field leaves that box
			' unchanged. If parts(2) is missing, the Contains check throws and the outer Catch
			' skips the remaining steps.
			Try
				textBox2.Text = parts(0)
			Catch
			End Try
			Try
				textBox6.Text = parts(2)
			Catch
			End Try
			' An identifier that already contains ":" is passed to the script as it is. Otherwise
			' "shell:AppsFolder\" is added in front.
			If parts(2).contains(":") Then
                textBox3.Text = ValleDorPath & "WinAppsDefault.vbs"
			Else
                textBox3.Text = ValleDorPath & "WinAppsDefault.vbs"
				textBox6.Text = "shell:AppsFolder\" & textBox6.Text
			End If
			button1.Text = "Create Tile"
			TaskAttuale = "Nuova Tile"
		Catch
		End Try
	End If
End Sub
	
Public Sub CreateShortcutWinAppClick(ByVal sender As Object, ByVal e As System.EventArgs)
	If WindowsAppList.SelectedItem <> "" Then
		Try
			CreaRisorse()
			' Get a Windows Script Host Shell object (WshShell)
			Dim ShortcutWin As Object, Shortcut As Object, ShortcutName As String
			' The first field becomes the file name. Line breaks and the characters Windows
			' forbids in file names are removed, so "A/B: C" becomes "AB C".
			Dim Parti As Object = Split(WindowsAppListTemp.Items(WindowsAppList.SelectedIndex).ToString(), ".._ValleDor.._")
			ShortcutName = Parti(0).Replace(vbNewLine, "")
			ShortcutName = ShortcutName.Replace(":", "")
			ShortcutName = ShortcutName.Replace("\", "")
			ShortcutName = ShortcutName.Replace("/", "")
			ShortcutName = ShortcutName.Replace("*", "")
			ShortcutName = ShortcutName.Replace("?", "")
			ShortcutName = ShortcutName.Replace(ChrW(34), "")
			ShortcutName = ShortcutName.Replace("<", "")
            ShortcutName = ShortcutName.Replace(">", "")
			ShortcutName = ShortcutName.Replace("|", "")

			ShortcutWin = CreateObject("WScript.Shell")
			ShortcutWin = CreateObject("WScript.Shell")
			Dim Desktop As Object
			Desktop = ShortcutWin.SpecialFolders("Desktop")
			' Create the shortcut on the Desktop
			Shortcut = ShortcutWin.CreateShortcut(Desktop & ("\") & ShortcutName & ".lnk")
			' The same prefix rule as in the selection handler decides the shortcut's argument.
			If Parti(2).contains(":") Then
                Shortcut.TargetPath = ShortcutWin.ExpandEnvironmentStrings(ValleDorPath & "\WinAppsDefault.vbs")
				Shortcut.Arguments = Parti(2)
			Else
                Shortcut.TargetPath = ShortcutWin.ExpandEnvironmentStrings(ValleDorPath & "\WinAppsDefault.vbs")
				Shortcut.Arguments = "shell:AppsFolder\" & Parti(2)
			End If
            Shortcut.WorkingDirectory = ShortcutWin.ExpandEnvironmentStrings(ValleDorPath)
			' WindowStyle 7 tells the shell to start the target minimised.
			Shortcut.WindowStyle = 7
			Application.DoEvents()
            ' The icon location is the value that CreateWinAppIcon returns for the cleaned name,
            ' the record's second field and the value 48. DoEvents around the call lets the form
            ' process pending messages.
            Shortcut.IconLocation = CreateWinAppIcon(ShortcutName, Parti(1), 48)
			Application.DoEvents()
			Shortcut.Save()
			PelleraMSG("The shortcut """ & ShortcutName & """ has been created on your desktop", "Ok")
		Catch
			PelleraMSG("Error during the creation of the shortcut", "Ok")
		End Try
	End If
End Sub
End Class
