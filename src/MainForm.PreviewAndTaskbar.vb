Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Principal

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

''' <summary>
''' Pins the selected Windows app to the taskbar in two steps. A temporary .lnk in the temp folder
''' is pinned through its shell verb, then a second .lnk aimed at WinAppsDefault.vbs is written
''' straight into the User Pinned\TaskBar folder, and the temporary one is deleted.
''' WindowsAppListTemp holds, at the same index as the list, field 0 title, field 1 icon source and
''' field 2 app id or path.
''' </summary>
Public Sub CreateTaskBarAppClick(sender As Object, e As EventArgs)
	' With nothing selected, SelectedItem is Nothing, which VB compares as equal to "", so nothing
	' happens.
	If WindowsAppList.SelectedItem <> "" Then
		Try
			CreaRisorse
			Dim TempSplit As Object = Split(WindowsAppListTemp.Items(WindowsAppList.SelectedIndex).ToString, ".._ValleDor.._", -1, 0)
			Dim ShortcutTitle As String = TempSplit(0).replace(VBNewLine, "")
	
			' Removes the characters Windows does not allow in file names. For example, "Maps:
			' Travel" becomes "Maps Travel".
			ShortcutTitle = ShortcutTitle.Replace(":","")
			ShortcutTitle = ShortcutTitle.Replace("\","")
			ShortcutTitle = ShortcutTitle.Replace("/","")
			ShortcutTitle = ShortcutTitle.Replace("*","")
			ShortcutTitle = ShortcutTitle.Replace("?","")
			ShortcutTitle = ShortcutTitle.Replace("""","")
			ShortcutTitle = ShortcutTitle.Replace("<","")
			ShortcutTitle = ShortcutTitle.Replace(">","")
			ShortcutTitle = ShortcutTitle.Replace("|","")
			
			Dim WshShell = CreateObject("WScript.Shell")
			Dim Shortcut as Object
			WshShell = createobject("wscript.shell")
			dim DesktopDir as object = WshShell.SpecialFolders("Desktop")
			Shortcut = WshShell.CreateShortcut(System.IO.Path.GetTempPath() & "\" & ShortcutTitle & " (ValleDor).lnk")
			
			' A field 2 containing ":" (such as a path) is passed as is. Otherwise it is treated
			' as an app id and prefixed with "shell:AppsFolder\" so the shell can launch it.
			If TempSplit(2).contains(":") Then
				Shortcut.TargetPath = WshShell.ExpandEnvironmentStrings(ValleDorPath & "\ValleDor App Launcher.exe")
				Shortcut.Arguments = TempSplit(2)
			Else
				Shortcut.TargetPath = WshShell.ExpandEnvironmentStrings(ValleDorPath & "\ValleDor App Launcher.exe")
				Shortcut.Arguments = "shell:AppsFolder\" & TempSplit(2)
			End If

			
			Shortcut.WorkingDirectory = WshShell.ExpandEnvironmentStrings(ValleDorPath)
			' Window style 7 starts the target minimized.
			Shortcut.WindowStyle = 7
			Application.DoEvents
			' The icon is generated at size 32 from field 1 and its path is stored in the
			' shortcut; DoEvents keeps the UI painting during the work.
			Shortcut.IconLocation = CreateWinAppIcon(ShortcutTitle, TempSplit(1), 32)
			
			Application.DoEvents
			
			Shortcut.Save
			
			
			' The pin verb's display text is loaded as a string after OTLoadLibrary. Every verb of
			' the temporary shortcut whose name contains that text is invoked; if the text is
			' empty, nothing is pinned.
			OTLoadLibrary()
			Dim PinAction As String = LoadString(5386)
			Dim objShell = CreateObject("Shell.Application")
			Dim folder  = objShell.Namespace(System.IO.Path.GetTempPath())
			Dim folderItem = folder.ParseName(ShortcutTitle.Replace(VBNewLine,"")   & " (ValleDor).lnk")
			Dim verbs = folderItem.Verbs
			For Each verb in verbs
				If PinAction <> "" AndAlso verb.name.ToString().Contains(PinAction) Then verb.Doit()
			Next
			

			WshShell = CreateObject("WScript.Shell")
			DesktopDir = WshShell.SpecialFolders("Desktop")
			' The second shortcut has the same name and icon but targets WinAppsDefault.vbs, and
			' is saved directly into the roaming AppData taskbar pin folder.
			Shortcut = WshShell.CreateShortcut(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Internet Explorer\Quick Launch\User Pinned\TaskBar\" & ShortcutTitle & " (ValleDor).lnk")
			If TempSplit(2).contains(":") Then
				Shortcut.TargetPath = WshShell.ExpandEnvironmentStrings(ValleDorPath & "\WinAppsDefault.vbs")
				Shortcut.Arguments = TempSplit(2)
			Else
				Shortcut.TargetPath = WshShell.ExpandEnvironmentStrings(ValleDorPath & "\WinAppsDefault.vbs")
				Shortcut.Arguments = "shell:AppsFolder\" & TempSplit(2)
			End If
			Shortcut.WorkingDirectory = WshShell.ExpandEnvironmentStrings(ValleDorPath)
			Shortcut.WindowStyle = 7
			Application.DoEvents
			Shortcut.IconLocation = CreateWinAppIcon(ShortcutTitle, TempSplit(1), 32)
			Application.DoEvents
			Shortcut.Save
			
			' The temporary shortcut is deleted only after both saves succeed. Any exception along
			' the way skips the delete and shows the generic error instead.
			File.Delete(System.IO.Path.GetTempPath() & "\" & ShortcutTitle & " (ValleDor).lnk")
			
			Dim tempMsg As String = "The shortcut """ & ShortcutTitle & """ has been created on your taskbar"
			PelleraMSG(tempMsg, "Ok")
		Catch
			Dim tempMsg As String = "Error during the creation of the shortcut"
			PelleraMSG(tempMsg, "Ok")
		End Try
	End If
End Sub
    ''' <summary>
    ''' Every editor change re-renders the tile preview through TilePreview.TileUpdatePreview.
    ''' </summary>
    Public Sub CheckBox1CheckedChanged(sender As Object, e As EventArgs)
		TilePreview.TileUpdatePreview
    End Sub
    Public Sub TextBox4TextChanged(sender As Object, e As EventArgs)
		TilePreview.TileUpdatePreview
    End Sub
    Public Sub TextBox3TextChanged(sender As Object, e As EventArgs)
		TilePreview.TileUpdatePreview
    End Sub
    Public Sub TextBox5TextChanged(sender As Object, e As EventArgs)
		TilePreview.TileUpdatePreview
    End Sub
    Public Sub TextBox7TextChanged(sender As Object, e As EventArgs)
		TilePreview.TileUpdatePreview
    End Sub
    Public Sub TextBox8TextChanged(sender As Object, e As EventArgs)
		TilePreview.TileUpdatePreview
    End Sub
    Public Sub TextBox9TextChanged(sender As Object, e As EventArgs)
		TilePreview.TileUpdatePreview
    End Sub
    ''' <summary>
    ''' Hover shows the tile's name in HelpLabel and hides the caption. On leave, the caption
    ''' returns only when checkBox1 is unchecked and textbox2 is not empty.
    ''' </summary>
    Public Sub SquareTile_PreviewMouseEnter(sender As Object, e As EventArgs)
		HelpLabel.text = "Square Tile (Click to pick a color)"
		HelpLabel.Visible = true
        SquareTileLabel.Visible = false
    End Sub
    Public Sub SquareTile_PreviewMouseLeave(sender As Object, e As EventArgs)
		HelpLabel.Visible = false
		If checkBox1.checked = false And textbox2.text.length > 0 then SquareTileLabel.Visible = true
    End Sub
    Public Sub TinyTile_PreviewMouseEnter(sender As Object, e As EventArgs)
		HelpLabel.text = "Tiny Tile (Click to pick a color)"
		HelpLabel.Visible = true
    End Sub
    Public Sub TinyTile_PreviewMouseLeave(sender As Object, e As EventArgs)
		HelpLabel.Visible = false
    End Sub
    Public Sub PictureBox1MouseEnter(sender As Object, e As EventArgs)
		HelpLabel.text = "Small Tile (Click to pick a color)"
		HelpLabel.Visible = true
    End Sub
    Public Sub PictureBox1MouseLeave(sender As Object, e As EventArgs)
		HelpLabel.Visible = false
    End Sub
    Public Sub WideTile_PreviewMouseEnter(sender As Object, e As EventArgs)
		HelpLabel.text = "Wide Tile (Click to pick a color)"
		HelpLabel.Visible = true
		' On 8.1 the wide and large previews also hide their caption on hover and restore it on
		' leave by the same rule.
		If OsVersion = "Windows 8.1" Then WideTileLabel.Visible = false
    End Sub
    Public Sub WideTile_PreviewMouseLeave(sender As Object, e As EventArgs)
		HelpLabel.Visible = false
		If OsVersion = "Windows 8.1" Then 
			If checkBox1.checked = false And textbox2.text.length > 0 Then WideTileLabel.Visible = true
		End If
    End Sub
    Public Sub PictureBox21MouseEnter(sender As Object, e As EventArgs)
		HelpLabel.text = "Large Tile (Click to pick a color)"
		HelpLabel.Visible = true
		If OsVersion = "Windows 8.1" Then LargeTileLabel.Visible = false		
    End Sub
    Public Sub PictureBox21MouseLeave(sender As Object, e As EventArgs)
		HelpLabel.Visible = false
		If OsVersion = "Windows 8.1" Then 
			If checkBox1.checked = false And textbox2.text.length > 0 Then LargeTileLabel.Visible = true
		End If
    End Sub
    ''' <summary>
    ''' Each paint handler overlays an embedded border image at a fixed size (square 100x100, small
    ''' 40x40, tiny 48x48, wide 207x100, large 207x207) and disposes the bitmap after every paint.
    ''' </summary>
    Public Sub SquareTile_PreviewPaint(sender As Object, e As PaintEventArgs)
		Dim stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.SquareBorder.png")
		Dim bitmap = New Bitmap(stream)
		e.Graphics.DrawImage(bitmap, 0, 0, 100, 100)
		bitmap.Dispose
    End Sub
    Public Sub PictureBox4Paint(sender As Object, e As PaintEventArgs)
		Dim stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.SmallBorder.png")
		Dim bitmap = New Bitmap(stream)
		e.Graphics.DrawImage(bitmap, 0, 0, 40, 40)
		bitmap.Dispose
    End Sub
    Public Sub TinyTile_PreviewPaint(sender As Object, e As PaintEventArgs)
		Dim stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.TinyBorder.png")
		Dim bitmap = New Bitmap(stream)
		e.Graphics.DrawImage(bitmap, 0, 0, 48, 48)
		bitmap.Dispose
    End Sub
    Public Sub WideTile_PreviewPaint(sender As Object, e As PaintEventArgs)
		Dim stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.WideBorder.png")
		Dim bitmap = New Bitmap(stream)
		e.Graphics.DrawImage(bitmap, 0, 0, 207, 100)
		bitmap.Dispose
    End Sub
    Public Sub PictureBox21Paint(sender As Object, e As PaintEventArgs)
		Dim stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.LargeBorder.png")
		Dim bitmap = New Bitmap(stream)
		e.Graphics.DrawImage(bitmap, 0, 0, 207, 207)
		bitmap.Dispose
    End Sub
    ''' <summary>
    ''' Picks the colour of the pixel under the cursor from the preview's Image, using the mouse
    ''' position in control coordinates. An empty image or a point outside the bitmap throws, and
    ''' the click is then ignored.
    ''' </summary>
    Public Sub SquareTile_PreviewMouseUp(sender As Object, e As MouseEventArgs)
		 dim buffer As Bitmap
		Try
			buffer = CType(SquareTile_Preview.Image, Bitmap)
			label9.Text = ConvertRGBToHTMLColor(buffer.GetPixel(e.X, e.Y).R, buffer.GetPixel(e.X, e.Y).G, buffer.GetPixel(e.X, e.Y).B)
			SquareTileLabel.visible = false
			
			' The saved LastColorValue drops the "#", matching MainFormLoad, which adds it back
			' when it restores the last colour.
			If LastColor = "True" Then
				LastColorValue = ConvertRGBToHTMLColor(buffer.GetPixel(e.X, e.Y).R, buffer.GetPixel(e.X, e.Y).G, buffer.GetPixel(e.X, e.Y).B).Replace("#", "")
				SaveSettings()
			End If

		Catch
		End Try
    End Sub
    Public Sub WideTile_PreviewMouseUp(sender As Object, e As MouseEventArgs)
		dim buffer as bitmap
		Try
			buffer = ctype(WideTile_Preview.image, Bitmap)
			label9.Text = ConvertRGBToHTMLColor(buffer.GetPixel(e.X, e.Y).R, buffer.GetPixel(e.X, e.Y).G, buffer.GetPixel(e.X, e.Y).B)
			WideTileLabel.visible = false
			
			
			If LastColor = "True" Then
				LastColorValue = ConvertRGBToHTMLColor(buffer.GetPixel(e.X, e.Y).R, buffer.GetPixel(e.X, e.Y).G, buffer.GetPixel(e.X, e.Y).B).Replace("#", "")
				SaveSettings()
			End If
		Catch
		End Try
    End Sub
    Public Sub PictureBox21MouseUp(sender As Object, e As MouseEventArgs)
		dim buffer as bitmap
		Try
			buffer = ctype(PictureBox21.image, Bitmap)
			label9.Text = ConvertRGBToHTMLColor(buffer.GetPixel(e.X, e.Y).R, buffer.GetPixel(e.X, e.Y).G, buffer.GetPixel(e.X, e.Y).B)
			LargeTileLabel.visible = false
			If LastColor = "True" Then
				LastColorValue = ConvertRGBToHTMLColor(buffer.GetPixel(e.X, e.Y).R, buffer.GetPixel(e.X, e.Y).G, buffer.GetPixel(e.X, e.Y).B).Replace("#", "")
				SaveSettings()
			End If
		Catch
		End Try
    End Sub
    ''' <summary>
    ''' The tiny and small previews set the colour the same way but leave their caption labels
    ''' alone.
    ''' </summary>
    Public Sub TinyTile_PreviewMouseUp(sender As Object, e As MouseEventArgs)
		dim buffer as bitmap
		Try
			buffer = ctype(TinyTile_Preview.image, Bitmap)
			label9.Text = ConvertRGBToHTMLColor(buffer.GetPixel(e.X, e.Y).R, buffer.GetPixel(e.X, e.Y).G, buffer.GetPixel(e.X, e.Y).B)
			If LastColor = "True" Then
				LastColorValue = ConvertRGBToHTMLColor(buffer.GetPixel(e.X, e.Y).R, buffer.GetPixel(e.X, e.Y).G, buffer.GetPixel(e.X, e.Y).B).Replace("#", "")
				SaveSettings()
			End If
		Catch
		End Try
    End Sub
    Public Sub PictureBox1MouseUp(sender As Object, e As MouseEventArgs)
		dim buffer as bitmap
		Try
			buffer = ctype(PictureBox1.image, Bitmap)
			label9.Text = ConvertRGBToHTMLColor(buffer.GetPixel(e.X, e.Y).R, buffer.GetPixel(e.X, e.Y).G, buffer.GetPixel(e.X, e.Y).B)
			If LastColor = "True" Then
				LastColorValue = ConvertRGBToHTMLColor(buffer.GetPixel(e.X, e.Y).R, buffer.GetPixel(e.X, e.Y).G, buffer.GetPixel(e.X, e.Y).B).Replace("#", "")
				SaveSettings()
			End If
		Catch
		End Try
    End Sub
    ''' <summary>
    ''' MouseEnter swaps in the hover image and shows "Settings". MouseHover repeats the swap
    ''' without changing visibility, and MouseLeave restores the normal image and hides the label.
    ''' </summary>
    Public Sub BottoneSettingsMouseEnter(sender As Object, e As EventArgs)
		dim stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.SettingsHover.png")
		dim BottoneSettingsMouseOver = New Bitmap(stream)
        BottoneSettings.BackgroundImage = BottoneSettingsMouseOver 
		HelpLabel.Text = "Settings"
		HelpLabel.Visible = true	
	End Sub
    Public Sub BottoneSettingsMouseHover(sender As Object, e As EventArgs)
		dim stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.SettingsHover.png")
		dim BottoneSettingsMouseOver = New Bitmap(stream)
        BottoneSettings.BackgroundImage = BottoneSettingsMouseOver 
		HelpLabel.Text = "Settings"
    End Sub
    Public Sub BottoneSettingsMouseLeave(sender As Object, e As EventArgs)
		dim stream = Me.GetType().Assembly.GetManifestResourceStream("ValleDor.SettingsNormale.png")
		dim BottoneSettingsMouseLeave = New Bitmap(stream)
		BottoneSettings.BackgroundImage = BottoneSettingsMouseLeave 
		HelpLabel.Visible = false
    End Sub
    Public Sub BottoneSettingsClick(sender As Object, e As EventArgs)
		' Fix_Flickering and DoEvents run before the default instance of the settings form is
		' shown.
		Fix_Flickering()
		Application.DoEvents
        My.Forms.PelleraSettings.Show
    End Sub
	' Only the account that uses the program gets the rights, so other users cannot change the
	' files that an administrator later runs from the folder.
	Private Sub GrantFullControlToUser(ByVal Folder As String, ByVal User As String)
		' Adds an Allow full-control rule to the folder's existing ACL. ContainerInherit or
		' ObjectInherit with PropagationFlags.None applies the rule to the folder, its subfolders
		' and its files. Any failure, such as an unknown account, is swallowed, so MainFormLoad
		' confirms access afterwards with CheckPermission.
		Try
			Dim DirInfo As DirectorySecurity = Directory.GetAccessControl(Folder)
			Dim Rule As New FileSystemAccessRule(New NTAccount(User), FileSystemRights.FullControl, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.None, AccessControlType.Allow)
			DirInfo.AddAccessRule(Rule)
			Directory.SetAccessControl(Folder,DirInfo)
		Catch
		End Try
	End Sub
End Class
