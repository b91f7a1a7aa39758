' Drives the tile and shortcut pages of the main form. Selecting an entry in TileList or
' ShortcutList splits the matching record of a parallel hidden list on ".._ValleDor.._" and fills
' the editor's text boxes, check boxes and color labels. Each selection handler then sets
' button1's caption and TaskAttuale, which record whether the editor is editing an existing tile
' or converting a shortcut. The three section buttons share PelleraMMenu.Text ("1", "2", "3") as
' the selected-section marker, and their hover handlers leave the selected button's highlighted
' image alone. Deleting tiles pauses three folder watchers, removes each selected tile, waits on
' the cache and rebuilds the list before the watchers resume.
Imports System.IO
Imports System.Drawing.Imaging
Imports System.IO.Compression
Imports System.Reflection

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Opens the existing .lnk through late-bound WScript.Shell and joins target and arguments with
	''' ".._ValleDorArgs_..", so callers must split on that marker. A shortcut without arguments
	''' still ends with the marker.
	''' </summary>
	Function GetTargetPath(ByVal FileName As String) ' Function GetTargetPath is created to return the target path of the shortcut
		' The variables are untyped, so every member access is late bound. Save is never called,
		' so CreateShortcut only reads the existing link.
		Dim shell, fileLink
		shell = CreateObject("WScript.Shell")
		fileLink = shell.CreateShortcut(FileName)
		Return (fileLink.TargetPath & ".._ValleDorArgs_.." & fileLink.arguments)
	End Function
	
	
	''' <summary>
	''' Fills the editor from one tile record. Any error inside either branch is swallowed.
	''' </summary>
	Sub TileListSelectedValueChanged(sender As Object, e As EventArgs)

		' With nothing selected, SelectedItem is Nothing, which compares equal to "" here, so the
		' handler does nothing.
		If TileList.SelectedItem <> "" Then
			
			' With several tiles selected, no record is shown. NuovaTileClean runs instead, and
			' any error from it is ignored.
			If TileList.SelectedItems.Count > 1 Then
				
				Try
					NuovaTileClean
				Catch
				End Try
				
			Else
				Try
				
				' TileListTemp runs parallel to TileList by index, and each record is split on
				' ".._ValleDor.._". At least 13 fields are read here; a shorter record throws and
				' is swallowed, leaving the fields set before the failing index in the form.
				Dim SplitStr = Split(TileListTemp.Items(TileList.SelectedIndex).ToString, ".._ValleDor.._")
				' Fields 3 and 8 are not read here; BtnEliminaClick passes them to RemoveTile.
				' Field 9 is the folder prefix for the image paths below.
				textBox2.Text = SplitStr(0)
				textBox3.Text = SplitStr(1)
				
					textBox6.Text = SplitStr(2)
					label9.Text = SplitStr(4)
					label14.Text = SplitStr(10)
					
					If SplitStr(5) = "Yes" Then
					checkBox2.Checked = True
				Else
					checkBox2.Checked = False
				End If
				
				' This field is inverted: "Yes" clears checkBox1, and any other value checks it.
				If SplitStr(6) = "Yes" Then
					checkBox1.Checked = False
				Else
					checkBox1.Checked = True
				End If
				
				If SplitStr(7) = "Yes" Then
					checkBox3.Checked = True
				Else
					checkBox3.Checked = False
				End If
				
				If SplitStr(11) = "Yes" Then
					checkBox4.Checked = True
				Else
					checkBox4.Checked = False
				End If
				
				If SplitStr(12) = "Yes" Then
					checkBox5.Checked = True
				Else
					checkBox5.Checked = False
				End If
				
				' On Windows 8 only textBox4 and textBox5 are set, and textBox7 to textBox9 keep
				' their earlier text. For example, a prefix "C:\Tiles\" makes textBox5
				' "C:\Tiles\EvnoZa00000000000000000.png".
				If OsVersion = "Windows 8" Then
					
					textBox4.Text = SplitStr(9) & "00000000000000000000000000000000000.png"
						textBox5.Text = SplitStr(9) & "EvnoZa00000000000000000.png"
						
					End If
					
					' Windows 8.1 starts from the same two names as Windows 8, with no tiny, wide or
					' large image. It switches to the five-size set only when the SquareTile file
					' exists; the other four files are not checked.
					If OsVersion = "Windows 8.1" Then
						
						textBox4.Text = SplitStr(9) & "00000000000000000000000000000000000.png"
						textBox5.Text = SplitStr(9) & "EvnoZa00000000000000000.png"
						textBox7.Text = ""
						textBox8.Text = ""
						textBox9.Text = ""
						
						If IO.File.Exists(SplitStr(9) & "EvnoZa0000000000000000000SquareTile.png") Then
							
							textBox4.Text = SplitStr(9) & "EvnoZa0000000000000000000SquareTile.png"
							textBox5.Text = SplitStr(9) & "EvnoZa00000000000000000SmallTile.png"
							textBox7.Text = SplitStr(9) & "EvnoZa0000000000000000000TinyTile.png"
							textBox8.Text = SplitStr(9) & "EvnoZa0000000000000000000WideTile.png"
							textBox9.Text = SplitStr(9) & "EvnoZa0000000000000000000LargeTile.png"
						End If
						
					End If
					
					
				' These two lines run only if every field read above succeeded. When a short
				' record throws, the caption and TaskAttuale keep their earlier values.
				button1.Text = "Save Tile"
					
					TaskAttuale = "Modifica Tile"
					
				Catch
				End Try
			
			End If
			
		End If
		
	End Sub
	
	
	''' <summary>
	''' Loads a shortcut record into the editor as a new tile. The whole body sits in one Try, so a
	''' missing field quietly stops the fill partway.
	''' </summary>
	Sub ShortcutListSelectedValueChanged(sender As Object, e As EventArgs)
		If ShortcutList.SelectedItem <> "" Then
			
			Try
			
			Dim SplitStr = Split(ShortcutListTemp.Items(ShortcutList.SelectedIndex).ToString, ".._ValleDor.._")
			
				' Each version's name truncation has its own Try, so a failure there does not stop
				' the rest of the fill.
				Try
				If OsVersion = "Windows 8" Then
					
					' On Windows 8 the name is capped at 20 characters; a 25-character name
					' becomes its first 20.
					If SplitStr(0).ToString.Length > 20 Then
						textBox2.Text = SplitStr(0).ToString.Substring(0,20)
					Else
						textBox2.Text = SplitStr(0)
					End If
					
				End If
				Catch
				
				End Try
				
				Try
					
					If OsVersion = "Windows 8.1" Then
						
						' The test uses 51 but the cut keeps 50. A 51-character name stays whole,
						' while a 52-character name becomes 50.
						If SplitStr(0).ToString.Length > 51 Then
							textBox2.Text = SplitStr(0).ToString.Substring(0,50)
						Else
							textBox2.Text = SplitStr(0)
						End If
						
					End If
					
				Catch
					
				End Try
				
				
				textBox3.Text = SplitStr(1)
				textBox6.Text = SplitStr(2)
				
				' A shortcut has no tile images or options yet, so the image paths and all five
				' check boxes are reset.
				textBox4.Text = ""
				textBox5.Text = ""
				textBox7.Text = ""
				textBox8.Text = ""
				textBox9.Text = ""
				
				checkBox1.Checked = False
				checkBox2.Checked = False
				checkBox3.Checked = False
				checkBox4.Checked = False
				checkBox5.Checked = False
				
				' The color flags are strings compared with "True" and checked in order, so the
				' last one set wins. If AutoColor and RandomColor are both "True", label9 gets
				' ColoriCasuali. If none is set, label9 keeps its previous color.
				If AutoColor = "True" Then	
					label9.Text = "#2D8AEF"
				End If
				
				If CustomColor = "True"	Then	
					label9.Text = "#" & CustomColorValue
				End If
				
				If RandomColor = "True" Then
					label9.Text = ColoriCasuali
				End If
				
				If LastColor = "True" Then
					
					label9.Text = "#" & LastColorValue
					
				End If
				
				
				' The second color label always starts as white for a converted shortcut.
				label14.Text = "#FFFFFF"
				
				
					Try
					' Removes every occurrence of Virgoletta.Text from the target before looking
					' up its icon. A failure here leaves the caption and mode below still set.
					Dim ProgramFile As String = textBox3.Text.Replace(Virgoletta.Text, "")
					GetFileIcon(ProgramFile)
				
				
				Catch
				End Try
				
				button1.Text = "Convert to Tile"
				
				TaskAttuale = "Convert to Tile"
				
				Catch
			End Try
			
		End If
	
	End Sub
	
	''' <summary>
	''' Puts all four menu buttons back on their normal image. A new Bitmap is built from an
	''' embedded resource on every call.
	''' </summary>
	Sub PelleraMMenuTextChanged(sender As Object, e As EventArgs)

		' Resource names carry the "ValleDor." prefix, so a renamed image makes
		' GetManifestResourceStream fail here.
		Dim Temporanea As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.ModificaNormale.png"))
		BEditTile.BackgroundImage = Temporanea
		
		Dim Temporanea2 As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.ConvertiNormale.png"))
		BConvShort.BackgroundImage = Temporanea2
		
		Dim Temporanea3 As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.QuickListNormale.png"))
		QuickListManager.BackgroundImage = Temporanea3
		
		Dim Temporanea4 As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.WinAppNormale.png"))
		BottoneWinApp.BackgroundImage = Temporanea4
		

	End Sub
	
	''' <summary>
	''' The help text appears even for the selected section. Only the image swap is skipped, so the
	''' selected button keeps its highlight.
	''' </summary>
	Sub BEditTileMouseEnter(sender As Object, e As EventArgs)
		
		HelpLabel.Text = "Edit tiles"
		HelpLabel.Visible = True
		
		If PelleraMMenu.Text = "1" Then
			Exit Sub
		End If
		
		Dim Temporanea As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.ModificaHover.png"))
		BEditTile.BackgroundImage = Temporanea
		
	End Sub
	
	''' <summary>
	''' Repeats the enter logic for hover events, with the same marker check.
	''' </summary>
	Sub BEditTileMouseHover(sender As Object, e As EventArgs)
		
		If PelleraMMenu.Text = "1" Then
			Exit Sub
		End If
		
		Dim Temporanea As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.ModificaHover.png"))
		BEditTile.BackgroundImage = Temporanea
		
	End Sub
	
	''' <summary>
	''' The help label is hidden before the marker check, so it also hides when leaving the selected
	''' section.
	''' </summary>
	Sub BEditTileMouseLeave(sender As Object, e As EventArgs)
		
		HelpLabel.Visible = False
		
		If PelleraMMenu.Text = "1" Then
			Exit Sub
		End If
		
		Dim Temporanea As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.ModificaNormale.png"))
		BEditTile.BackgroundImage = Temporanea
		
	End Sub
	
	''' <summary>
	''' The marker is set before the hover image. If that change runs PelleraMMenuTextChanged, its
	''' reset to normal images comes first and cannot overwrite the highlight.
	''' </summary>
	Sub BEditTileClick(sender As Object, e As EventArgs)
		
		PelleraMMenu.Text = "1"
		
		Dim Temporanea As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.ModificaHover.png"))
		BEditTile.BackgroundImage = Temporanea
		
		Clear_SearchInfos
		
		' This section shows TileList and the delete button and hides the other sections' lists
		' and controls.
		TileList.Visible = True
		BtnElimina.Visible = True
		ShortcutList.Visible = False
		DeleteCheckbox.Visible = False
		WindowsAppList.Visible = False
		CreateShortcutWinApp.Visible = False
		CreateTaskBarApp.Visible = False
		SpecialItemsList.Visible = False
		
		label22.Text = "Created Tiles"
		
	End Sub
	
	''' <summary>
	''' There is no marker check here, because only BEditTileClick makes BtnElimina visible.
	''' </summary>
	Sub PictureBox19MouseEnter(sender As Object, e As EventArgs)
		Dim Temporanea As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.EliminaHover.png"))
		BtnElimina.BackgroundImage = Temporanea
		HelpLabel.Text = "Delete the selected tile"
		HelpLabel.Visible = True
	End Sub	
	
	Sub PictureBox19MouseHover(sender As Object, e As EventArgs)
		Dim Temporanea As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.EliminaHover.png"))
		BtnElimina.BackgroundImage = Temporanea
	End Sub	
	
	Sub PictureBox19MouseLeave(sender As Object, e As EventArgs)
		Dim Temporanea As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.EliminaNormale.png"))
		BtnElimina.BackgroundImage = Temporanea
		HelpLabel.Visible = False
	End Sub
	
	''' <summary>
	''' Deletes every selected tile after one confirmation. Each failing step is ignored.
	''' </summary>
	Sub BtnEliminaClick(sender As Object, e As EventArgs)
		
		If TileList.SelectedItem <> "" Then
				
				Try
					' SelectedIndex is the lowest selected index. This early exit therefore checks
					' only the first selected entry; the loop checks the rest one by one.
					Dim ControlSplitString = Split(TileList.Items(TileList.SelectedIndex).ToString, ".._ValleDor.._")
					
					If ControlSplitString(0).ToString.Contains(" (All Users)") And _isAdmin = False Then
						PelleraMSG("This task requires administrator privileges", "Ok")
						Exit Sub
					End If
					
				Catch
				End Try
				
				Try
					If PelleraMSG("Are you sure you want to delete the selected tile(s)?", "YesNo") Then
						
						Try
							' The watchers are paused so the deletions do not raise their events
							' mid-loop. All three assignments share one Try, so an error on the
							' first skips the other two.
							watchfolder.EnableRaisingEvents = False
							watchfolder2.EnableRaisingEvents = False
							watchfolder3.EnableRaisingEvents = False
						Catch
						End Try
						
						' Items are not removed from TileList during the loop, so the selected
						' indices stay valid until ManageTileList rebuilds the list.
						For Each RimozioneElemento As Integer In TileList.SelectedIndices
							
							' TileListTemp supplies the arguments for RemoveTile, while TileList's
							' display text supplies the " (All Users)" test.
							Dim SplitString = Split(TileListTemp.Items(RimozioneElemento).ToString, ".._ValleDor.._")
							Dim SplitString1 = Split(TileList.Items(RimozioneElemento).ToString, ".._ValleDor.._")
							
							If SplitString1(0).ToString.Contains(" (All Users)") And _isAdmin = False Then
								'nothin', this is a "trick" to pass all users version to administrator cache
							Else
							
							Try
								RemoveTile(SplitString(3), SplitString(8))
							Catch
							End Try
						
						End If
						Next
						' The DoEvents calls let panel1 paint before Wait_Cache, and let the
						' rebuilt list paint afterwards.
						Clear_SearchInfos
						
						panel1.Visible = True
						
						Application.DoEvents
						Wait_Cache
						Application.DoEvents
						ManageTileList
						NuovaTileClean
						Application.DoEvents
					
						' The watchers resume only after the rebuild. An exception earlier in this
						' block jumps to the outer Catch and leaves them off.
						Try
							watchfolder.EnableRaisingEvents = True
							watchfolder2.EnableRaisingEvents = True
							watchfolder3.EnableRaisingEvents = True
						Catch
						End Try
						
					End If
				Catch
				End Try
			
		Else
			
			' This branch runs when nothing is selected.
			PelleraMSG("Please select the tile(s) you want to delete.", "Ok")
			
		End If
		
	End Sub
	
	''' <summary>
	''' Section "2" uses the same enter, hover and leave pattern as section "1", with its own images
	''' and help text.
	''' </summary>
	Sub BConvShortMouseEnter(sender As Object, e As EventArgs)
		
		HelpLabel.Text = "Convert shortcuts to tiles"
		HelpLabel.Visible = True
		
		If PelleraMMenu.Text = "2" Then
			Exit Sub
		End If
		
		Dim Temporanea As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.ConvertiHover.png"))
		BConvShort.BackgroundImage = Temporanea
		
	End Sub
	
	Sub BConvShortMouseHover(sender As Object, e As EventArgs)
		
		If PelleraMMenu.Text = "2" Then
			Exit Sub
		End If
		
		Dim Temporanea As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.ConvertiHover.png"))
		BConvShort.BackgroundImage = Temporanea
		
	End Sub
	
	Sub BConvShortMouseLeave(sender As Object, e As EventArgs)
		
		HelpLabel.Visible = False
		
		If PelleraMMenu.Text = "2" Then
			Exit Sub
		End If
		
		Dim Temporanea As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.ConvertiNormale.png"))
		BConvShort.BackgroundImage = Temporanea
		
	End Sub
	
	''' <summary>
	''' Shows ShortcutList and DeleteCheckbox and hides the tile and delete controls. The marker is
	''' set before the highlight image, as in BEditTileClick.
	''' </summary>
	Sub BConvShortClick(sender As Object, e As EventArgs)
		
		PelleraMMenu.Text = "2"
		
		Dim Temporanea As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.ConvertiHover.png"))
		BConvShort.BackgroundImage = Temporanea
		
		Clear_SearchInfos
		
		TileList.Visible = False
		BtnElimina.Visible = False
		ShortcutList.Visible = True
		DeleteCheckbox.Visible = True
		
		SpecialItemsList.Visible = False
		WindowsAppList.Visible = False
		CreateShortcutWinApp.Visible = False
		CreateTaskBarApp.Visible = False
		
		label22.Text = "Shortcut List"
		
	End Sub
	
	''' <summary>
	''' Section "3" mirrors the other two sections with the Quick List images.
	''' </summary>
	Sub QuickListManagerMouseEnter(sender As Object, e As EventArgs)
		
		HelpLabel.Text = "Quick List"
		HelpLabel.Visible = True
		
		If PelleraMMenu.Text = "3" Then
			Exit Sub
		End If
		
		Dim Temporanea As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.QuickListHover.png"))
		QuickListManager.BackgroundImage = Temporanea
		
	End Sub
	
	Sub QuickListManagerMouseHover(sender As Object, e As EventArgs)
		
		If PelleraMMenu.Text = "3" Then
			Exit Sub
		End If
		
		Dim Temporanea As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.QuickListHover.png"))
		QuickListManager.BackgroundImage = Temporanea
		
	End Sub
	
	Sub QuickListManagerMouseLeave(sender As Object, e As EventArgs)
		
		HelpLabel.Visible = False
		
		If PelleraMMenu.Text = "3" Then
			Exit Sub
		End If
		
		Dim Temporanea As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.QuickListNormale.png"))
		QuickListManager.BackgroundImage = Temporanea
		
	End Sub
	
	''' <summary>
	''' Only SpecialItemsList stays visible in this section; every other list and action control
	''' listed here is hidden.
	''' </summary>
	Sub QuickListManagerClick(sender As Object, e As EventArgs)
		
		PelleraMMenu.Text = "3"
		
		Dim Temporanea As New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor.QuickListHover.png"))
		QuickListManager.BackgroundImage = Temporanea
		
		Clear_SearchInfos
		
		TileList.Visible = False
		BtnElimina.Visible = False
		ShortcutList.Visible = False
		DeleteCheckbox.Visible = False
		
		WindowsAppList.Visible = False
		CreateShortcutWinApp.Visible = False
		CreateTaskBarApp.Visible = False
		SpecialItemsList.Visible = True
		
		label22.Text = "Quick List"
		
	End Sub
	
End Class
