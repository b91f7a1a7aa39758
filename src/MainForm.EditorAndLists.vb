Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The menu that PelleraCM shows: the tile sizes or the backup tasks.
    ''' </summary>
    Public PelleraMenu As ContextMenuStrip

    Public Sub New()
        InitializeComponent()

        ' The option flags are kept as the strings "yes"/"no" and "True"/"False", not Booleans, so
        ' every test elsewhere compares text. ColoreNuovaTile, for instance, checks AutoColor,
        ' CustomColor, RandomColor and LastColor each against "True".
        _isCommandLine = "no"
        Ricorda = "ok"
        ' TaskAttuale starts at the same value NuovaTileClean writes, so the editor begins in
        ' new-tile mode before any list item is chosen.
        TaskAttuale = "Nuova Tile"
        UserTileFolder = "currentuser"
        AutoColor = "True"
        CustomColor = "False"
        ' Colour values are stored as six hex digits without "#". ColoreNuovaTile prepends the
        ' "#", and ImpostaColore strips it again when it saves LastColorValue.
        CustomColorValue = "2D8AEF"
        RandomColor = "False"
        LastColor = "False"
        LastColorValue = "2D8AEF"
        ' A single Random serves both ColoriCasuali and GenerateRandomID, so successive calls draw
        ' from one sequence instead of each building a new generator.
        objRandom = New Random()

        ' The Windows 8.1 tile shortcut as dash-separated hex. Button1Click and FixW8SmallTile fill
        ' it in by replacing the placeholder runs below; the launcher folder follows the terminal
        ' block, so its length may differ from the template's.
        HardCodedTilev2 = "4C-00-00-00-01-14-02-00-00-00-00-00-C0-00-00-00-00-00-00-46-84-02-" & _
            Replace(Space(38), " ", "00-") & _
            "01-" & _
            Replace(Space(15), " ", "00-") & _
            "32-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-" & _
            "61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-" & _
            "61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-" & _
            "61-00-61-00-61-00-14-03-00-00-01-00-00-A0-25-53-79-73-74-65-6D-44-72-69-76-65-25-5C-50-72-6F-67-" & _
            "72-61-6D-20-46-69-6C-65-73-5C-56-61-6C-6C-65-44-6F-72-5C-30-30-30-30-30-30-30-31-5C-4C-61-75-6E-" & _
            "63-68-65-72-2E-76-62-73-" & _
            Replace(Space(202), " ", "00-") & _
            "25-00-53-00-79-00-73-00-74-00-65-00-6D-00-44-00-72-00-69-00-76-00-65-00-25-00-5C-00-50-00-72-00-" & _
            "6F-00-67-00-72-00-61-00-6D-00-20-00-46-00-69-00-6C-00-65-00-73-00-5C-00-56-00-61-00-6C-00-6C-00-" & _
            "65-00-44-00-6F-00-72-00-5C-00-30-00-30-00-30-00-30-00-30-00-30-00-30-00-31-00-5C-00-4C-00-61-00-" & _
            "75-00-6E-00-63-00-68-00-65-00-72-00-2E-00-76-00-62-00-73-" & _
            Replace(Space(405), " ", "00-") & _
            "A3-01-00-00-09-00-00-A0-45-00-00-00-31-53-50-53-55-28-4C-9F-79-9F-39-4B-A8-D0-E1-D4-2D-E1-D5-F3-" & _
            "29-00-00-00-05-00-00-00-00-1F-00-00-00-0C-00-00-00-4F-00-42-00-4C-00-30-00-30-00-30-00-30-00-30-" & _
            "00-30-00-30-00-31-00-00-00-00-00-00-00-52-01-00-00-31-53-50-53-E2-F0-A7-C4-39-5B-1A-4D-9E-62-3F-" & _
            "8D-0B-7A-1C-55-19-00-00-00-04-00-00-00-00-41-00-00-00-06-00-00-00-00-00-00-02-1C-5C-00-00-19-00-" & _
            "00-00-05-00-00-00-00-41-00-00-00-06-00-00-00-00-00-00-FF-FF-FF-00-00-11-00-00-00-0E-00-00-00-00-" & _
            "13-00-00-00-E3-00-00-00-CD-00-00-00-0F-00-00-00-00-41-00-00-00-BC-" & _
            Replace(Space(191), " ", "00-") & _
            "11-00-00-00-10-00-00-00-00-13-00-00-00-00-00-00-00-15-00-00-00-11-00-00-00-00-15-" & _
            Replace(Space(23), " ", "00-") & _
            "43-3A-5C-50-72-6F-67-72-61-6D-20-46-69-6C-65-73-5C-4F-62-6C-79-54-69-6C-65-5C-00-43-00-3A-00-2F-" & _
            "00-50-00-72-00-6F-00-67-00-72-00-61-00-6D-00-20-00-46-00-69-00-6C-00-65-00-73-00-2F-00-4F-00-62-" & _
            "00-6C-00-79-00-54-00-69-00-6C-00-65-00-2F-00-00-00"

        ' The Windows 8 tile shortcut, with the same layout and no size or small-tile id.
        HardCodedTile = "4C-00-00-00-01-14-02-00-00-00-00-00-C0-00-00-00-00-00-00-46-84-02-" & _
            Replace(Space(38), " ", "00-") & _
            "01-" & _
            Replace(Space(15), " ", "00-") & _
            "14-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-61-00-" & _
            "61-00-61-00-61-00-61-00-61-00-14-03-00-00-01-00-00-A0-25-53-79-73-74-65-6D-44-72-69-76-65-25-5C-" & _
            "50-72-6F-67-72-61-6D-20-46-69-6C-65-73-5C-56-61-6C-6C-65-44-6F-72-5C-30-30-30-30-30-30-30-31-5C-" & _
            "4C-61-75-6E-63-68-65-72-2E-76-62-73-" & _
            Replace(Space(202), " ", "00-") & _
            "25-00-53-00-79-00-73-00-74-00-65-00-6D-00-44-00-72-00-69-00-76-00-65-00-25-00-5C-00-50-00-72-00-" & _
            "6F-00-67-00-72-00-61-00-6D-00-20-00-46-00-69-00-6C-00-65-00-73-00-5C-00-56-00-61-00-6C-00-6C-00-" & _
            "65-00-44-00-6F-00-72-00-5C-00-30-00-30-00-30-00-30-00-30-00-30-00-30-00-31-00-5C-00-4C-00-61-00-" & _
            "75-00-6E-00-63-00-68-00-65-00-72-00-2E-00-76-00-62-00-73-" & _
            Replace(Space(405), " ", "00-") & _
            "97-00-00-00-09-00-00-A0-8B-00-00-00-31-53-50-53-E2-F0-A7-C4-39-5B-1A-4D-9E-62-3F-8D-0B-7A-1C-55-" & _
            "3D-00-00-00-02-00-00-00-00-1F-00-00-00-15-00-00-00-62-00-62-00-62-00-62-00-62-00-62-00-62-00-62-" & _
            "00-62-00-62-00-62-00-62-00-62-00-62-00-62-00-62-00-62-00-62-00-62-00-62-00-00-00-00-00-19-00-00-" & _
            "00-04-00-00-00-00-41-00-00-00-06-00-00-00-00-00-00-02-1C-5C-00-00-19-00-00-00-05-00-00-00-00-41-" & _
            "00-00-00-06-00-00-00-00-00-00-FF-FF-FF-" & _
            Replace(Space(14), " ", "00-") & _
            "43-3A-5C-50-72-6F-67-72-61-6D-20-46-69-6C-65-73-5C-4F-62-6C-79-54-69-6C-65-5C-00-43-00-3A-00-2F-" & _
            "00-50-00-72-00-6F-00-67-00-72-00-61-00-6D-00-20-00-46-00-69-00-6C-00-65-00-73-00-2F-00-4F-00-62-" & _
            "00-6C-00-79-00-54-00-69-00-6C-00-65-00-2F-00-00-00"

        ' "aaa…" (50 and 20 characters) and "bbb…" (20) in UTF-16 without the last zero byte.
        NomeStandardv2 = Replace(Space(49), " ", "61-00-") & "61"
        ' Space(19) expanded with "61-00-" gives 19 full two-byte pairs, then a bare "61" is
        ' added. The result holds 39 bytes with no trailing dash; NomeStandardv2 does the same
        ' with 49 pairs.
        NomeStandard = Replace(Space(19), " ", "61-00-") & "61"
        NomePrincipaleStandard = Replace(Space(19), " ", "62-00-") & "62"
        NomeVuoto = Replace(Space(19), " ", "20-00-") & "20"
        ' Each Hex twin below puts a 00 after every byte of the single-byte run above it and drops
        ' the last one, the same shape the name runs have.
        IDStandard = "30-30-30-30-30-30-30-31"
        IDStandardHex = "30-00-30-00-30-00-30-00-30-00-30-00-30-00-31"
        PosizioneStandard = "43-3A-5C-50-72-6F-67-72-61-6D-20-46-69-6C-65-73-5C-4F-62-6C-79-54-69-6C-65-5C"
        PosizioneStandardHex = "43-00-3A-00-2F-00-50-00-72-00-6F-00-67-00-72-00-61-00-6D-00-20-00-46-00-69-00-6C-00-65-00-73-00-2F-00-4F-00-62-00-6C-00-79-00-54-00-69-00-6C-00-65-00-2F"
        ColoreTileHex = "00-00-00-02-1C-5C"
        ColoreTileTextHex = "00-00-00-FF-FF-FF"
        SizeTileHex = "13-00-00-00-00-00-00-00-15"
    End Sub

    ''' <summary>
    ''' Scales every control's font back to 96 DPI, as BackUpDialog.FixDpi does.
    ''' </summary>
    Private Sub FixDpi()
        ' The form's own Graphics gives the screen DPI. It is stored in Pellera_DpiX and
        ' Pellera_DpiY before the early exit, so other code can read it even at 96 DPI.
        Dim g As Graphics = Me.CreateGraphics
        Pellera_DpiX = g.DpiX
        Pellera_DpiY = g.DpiY
        g.Dispose()
        If Pellera_DpiX = 96 Then Exit Sub
        ' Only the form's direct children are rescaled, because Me.Controls does not reach
        ' controls nested inside panels.
        For Each ctrl As Control In Me.Controls
            Try
                ' The size is divided by the DPI ratio. For example, at 120 DPI a 9-point font
                ' becomes 9 / 120 * 96 = 7.2 points. The empty Catch skips any control whose font
                ' cannot be rebuilt and moves on to the next.
                ctrl.Font = New System.Drawing.Font(ctrl.Font.Name, ctrl.Font.Size / Pellera_DpiX * 96)
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' The program's own message box: "YesNo" gives Yes and No buttons, "Ok" or "" an OK button.
    ''' Returns True on OK or Yes.
    ''' </summary>
    Public Function PelleraMSG(ByVal Testo As String, ByVal Pulsanti As String) As Boolean
        ' The box is built fresh on every call at a fixed 380 x 130 size, so a long Testo wraps
        ' inside the 356 x 70 label and is cut off when it runs past it.
        Dim Messaggio As New Form With {.FormBorderStyle = FormBorderStyle.FixedToolWindow, .Text = "ValleDor", .ShowInTaskbar = False,
            .StartPosition = FormStartPosition.CenterScreen, .ClientSize = New Size(380, 130), .BackColor = ColorTranslator.FromHtml("#222222"), .TopMost = True}
        Messaggio.Controls.Add(New Label With {.Text = Testo, .ForeColor = Color.White, .Location = New Point(12, 12), .Size = New Size(356, 70)})
        Dim Nomi As String() = If(Pulsanti = "YesNo", {"Yes", "No"}, {"Ok"})
        For i As Integer = 0 To Nomi.Length - 1
            ' Buttons are right-aligned from x = 288 in steps of 90. With "YesNo", Yes sits at 198
            ' and No at 288; a single Ok sits at 288.
            Dim Pulsante As New Button With {.Text = Nomi(i), .BackColor = SystemColors.ButtonFace, .Location = New Point(288 - 90 * (Nomi.Length - 1 - i), 92), .Size = New Size(80, 26)}
            ' Only No maps to DialogResult.No. Both Yes and Ok map to OK, which is why the
            ' function returns True for either. Closing the window with its frame gives Cancel,
            ' which returns False.
            Pulsante.DialogResult = If(Nomi(i) = "No", DialogResult.No, DialogResult.OK)
            Messaggio.Controls.Add(Pulsante)
            ' The first button becomes the AcceptButton, so pressing Enter answers Yes or Ok.
            If i = 0 Then Messaggio.AcceptButton = Pulsante
        Next
        Return Messaggio.ShowDialog() = DialogResult.OK
    End Function

    ''' <summary>
    ''' Shows one of the program's menus below its button: 2 the tile sizes for Button1Click, which
    ''' waits on Tile_Choose; 1 the backup tasks. AtCursor shows it at the mouse pointer instead.
    ''' </summary>
    Public Function PelleraCM(ByVal Menu As Integer, ByVal AtCursor As Boolean)
        ' Scelto is captured by both the click lambdas and the Closed lambda. It is the state they
        ' share, telling the close handler whether a choice was made.
        Dim Scelto As Boolean = False
        ' Any Menu value other than 2 gives the backup list. For the size menu, the item index
        ' becomes TileSize: 0 Square, 1 Wide, 2 Large, 3 Tiny.
        Dim Voci As String() = If(Menu = 2, {"Square", "Wide", "Large", "Tiny"}, {"Export", "Import", "Remove"})
        Dim Sotto As Control = If(Menu = 2, CType(button1, Control), BottoneBackUp)
        ' Every call builds a new strip and replaces PelleraMenu, so handlers from an earlier menu
        ' stay on the old strip.
        PelleraMenu = New ContextMenuStrip
        For Each Voce As String In Voci
            AddHandler PelleraMenu.Items.Add(Voce).Click, Sub(s, e)
                                                            Scelto = True
                                                            If Menu = 2 Then
                                                                TileSize = PelleraMenu.Items.IndexOf(s)
                                                                Tile_Choose = True
                                                            Else
                                                                BackupFunc = CType(s, ToolStripItem).Text
                                                                ' The main form goes fully transparent while
                                                                ' BackUpDialog, owned by it, is open.
                                                                Me.Opacity = 0
                                                                BackUpDialog.Show(Me)
                                                            End If
                                                        End Sub
        Next
        ' Closing without a choice cancels the size choice; it is checked once a click, which may
        ' come after the close, has been handled.
        AddHandler PelleraMenu.Closed, Sub(s, e) BeginInvoke(New MethodInvoker(Sub()
                                                                                  ' If the size menu closes with no item clicked,
                                                                                  ' TileSize becomes -1 and Tile_Choose is still set.
                                                                                  ' This releases Button1Click's wait, and the -1
                                                                                  ' tells it no size was chosen.
                                                                                  If Menu = 2 And Not Scelto Then
                                                                                      TileSize = -1
                                                                                      Tile_Choose = True
                                                                                  End If
                                                                              End Sub))
        ' The menu opens at the pointer, or under the button that belongs to its menu type, lined
        ' up with that button's left edge.
        If AtCursor Then
            PelleraMenu.Show(Cursor.Position)
        Else
            PelleraMenu.Show(Sotto, New Point(0, Sotto.Height))
        End If
    End Function

    ''' <summary>
    ''' The fade-in rises 0.07 per tick and stops at 0.91. Starting from 0 it reaches 0.91 after
    ''' about 13 ticks, and the next tick turns the timer off.
    ''' </summary>
    Sub FadeTick(ByVal sender As Object, ByVal e As EventArgs)
        If Me.Opacity < 0.91 Then
            Me.Opacity = Math.Min(0.91, Me.Opacity + 0.07)
        Else
            Fade.Enabled = False
        End If
        ' PelleraBottom is scaled so it reaches full opacity exactly when the form reaches 0.91.
        ' The empty Catch lets the fade continue if that window is missing or already closed.
        Try : PelleraBottom.Opacity = Me.Opacity / 0.91 : Catch : End Try
    End Sub

    Sub FadeOutTick(ByVal sender As Object, ByVal e As EventArgs)
        ' The fade-out runs 0.07 per tick down to 0, about 13 ticks from 0.91. Only then does it
        ' stop the timer and close the form, which runs MainFormFormClosing.
        If Me.Opacity > 0 Then
            Me.Opacity = Math.Max(0, Me.Opacity - 0.07)
            Try : PelleraBottom.Opacity = Me.Opacity / 0.91 : Catch : End Try
        Else
            FadeOut.Enabled = False
            Me.Close()
        End If
    End Sub

    Sub Button2Click(ByVal sender As Object, ByVal e As EventArgs) 'Exit
        ' The fade-in is stopped first so the two timers do not push opacity in opposite
        ' directions.
        Fade.Enabled = False
        FadeOut.Enabled = True
    End Sub

    Sub MainFormFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        ' Any of the three watchers may never have been created, hence the Nothing test. Disposing
        ' them stops change events from arriving after the form has gone.
        For Each Osservatore As FileSystemWatcher In {watchfolder, watchfolder2, watchfolder3}
            If Osservatore IsNot Nothing Then Osservatore.Dispose()
        Next
        ' The refresh timer is stopped so AutoRefreshTick cannot rebuild the lists on a closing
        ' form.
        AutoRefresh.Enabled = False
        Try : PelleraBottom.Close() : Catch : End Try
    End Sub

    ''' <summary>
    ''' The window has no border of its own, so a thin frame is drawn around it.
    ''' </summary>
    Sub MainFormPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Using Bordo As New Pen(ColorTranslator.FromHtml("#2D8AEF"))
            ' The width and height are reduced by 1 so the right and bottom edges of the frame
            ' fall inside the client area and are drawn.
            e.Graphics.DrawRectangle(Bordo, 0, 0, Me.ClientSize.Width - 1, Me.ClientSize.Height - 1)
        End Using
    End Sub

    Sub TextBox2TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        TilePreview.TileUpdatePreview()
    End Sub

    Sub Label9TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The label's text is applied as its own colour. If the text is not a valid colour, the
        ' Catch leaves the old colour in place, and the preview is refreshed either way.
        Try : label9.ForeColor = ColorTranslator.FromHtml(label9.Text) : Catch : End Try
        TilePreview.TileUpdatePreview()
    End Sub

    Sub Label14TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try : label14.ForeColor = ColorTranslator.FromHtml(label14.Text) : Catch : End Try
        TilePreview.TileUpdatePreview()
    End Sub

    ''' <summary>
    ''' The hidden button under the window gives the credits back to the help line.
    ''' </summary>
    Sub Button5Click(ByVal sender As Object, ByVal e As EventArgs)
        HelpLabel.Text = "ValleDor By Peldenex-OT"
        HelpLabel.Visible = True
    End Sub

    ''' <summary>
    ''' Enter and Hover both call this, so the help line comes back if something hides it while the
    ''' pointer stays on the button.
    ''' </summary>
    Private Sub MostraAiuto(ByVal Testo As String)
        HelpLabel.Text = Testo
        HelpLabel.Visible = True
    End Sub

    Sub BottoneNuovoMouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        MostraAiuto("New tile")
    End Sub
    Sub BottoneNuovoMouseHover(ByVal sender As Object, ByVal e As EventArgs)
        MostraAiuto("New tile")
    End Sub
    Sub BottoneNuovoMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        HelpLabel.Visible = False
    End Sub
    Sub BottoneRefreshMouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        MostraAiuto("Refresh the lists")
    End Sub
    Sub BottoneRefreshMouseHover(ByVal sender As Object, ByVal e As EventArgs)
        MostraAiuto("Refresh the lists")
    End Sub
    Sub BottoneRefreshMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        HelpLabel.Visible = False
    End Sub
    Sub BottoneDebugMouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        MostraAiuto("Export, import or remove tiles")
    End Sub
    Sub BottoneDebugMouseHover(ByVal sender As Object, ByVal e As EventArgs)
        MostraAiuto("Export, import or remove tiles")
    End Sub
    Sub BottoneDebugMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        HelpLabel.Visible = False
    End Sub

    Private Sub ImmagineSfoglia(ByVal Bottone As PictureBox, ByVal Nome As String)
        ' The image is loaded from an embedded resource named "ValleDor.<Nome>.png". A wrong name
        ' gives no stream, and building the Bitmap then throws.
        Bottone.BackgroundImage = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor." & Nome & ".png"))
    End Sub

    Sub BrowsePathMouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        ImmagineSfoglia(BrowsePath, "BrowseHover")
    End Sub
    Sub BrowsePathMouseHover(ByVal sender As Object, ByVal e As EventArgs)
        ImmagineSfoglia(BrowsePath, "BrowseHover")
    End Sub
    Sub BrowsePathMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        ImmagineSfoglia(BrowsePath, "BrowseNormale")
    End Sub
    Sub TileImageBrowseMouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        ImmagineSfoglia(TileImageBrowse, "BrowseHover")
    End Sub
    Sub TileImageBrowseMouseHover(ByVal sender As Object, ByVal e As EventArgs)
        ImmagineSfoglia(TileImageBrowse, "BrowseHover")
    End Sub
    Sub TileImageBrowseMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        ImmagineSfoglia(TileImageBrowse, "BrowseNormale")
    End Sub
    Sub SmallTileImageBrowseMouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        ImmagineSfoglia(SmallTileImageBrowse, "BrowseHover")
    End Sub
    Sub SmallTileImageBrowseMouseHover(ByVal sender As Object, ByVal e As EventArgs)
        ImmagineSfoglia(SmallTileImageBrowse, "BrowseHover")
    End Sub
    Sub SmallTileImageBrowseMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        ImmagineSfoglia(SmallTileImageBrowse, "BrowseNormale")
    End Sub
    Sub TinyTileImageBrowseMouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        ImmagineSfoglia(TinyTileImageBrowse, "BrowseHover")
    End Sub

    ''' <summary>
    ''' Asks for a file or folder, keeps its folder in ProgramLastPath and puts it in Target.
    ''' </summary>
    Private Sub ScegliPercorso(ByVal Target As TextBox, ByVal Cartella As Boolean)
        ' Pending window messages are processed before the modal dialog opens, so the form
        ' finishes repainting first.
        Fix_Flickering()
        Application.DoEvents()
        Dim Scelto As String = ""
        If Cartella Then
            Dim Dialogo As New FolderBrowserDialog With {.Description = "Choose a folder", .SelectedPath = ProgramLastPath}
            If Dialogo.ShowDialog() = DialogResult.OK Then Scelto = Dialogo.SelectedPath
        Else
            Dim Dialogo As New OpenFileDialog With {.Title = "Choose a program", .InitialDirectory = ProgramLastPath, .RestoreDirectory = True,
                .Filter = "Programs|*.exe;*.bat;*.cmd;*.vbs;*.lnk|All Files|*.*"}
            If Dialogo.ShowDialog() = DialogResult.OK Then Scelto = Dialogo.FileName
        End If
        ' Cancelling either dialog leaves Scelto empty. The sub then returns without touching
        ' Target or the remembered folder.
        If Scelto = "" Then Exit Sub
        Try
            ' For a file, only its folder is remembered. A failure in GetDirectoryName or
            ' SaveSettings is swallowed, and Target is still filled.
            ProgramLastPath = If(Cartella, Scelto, Path.GetDirectoryName(Scelto))
            SaveSettings()
        Catch
        End Try
        Target.Text = Scelto
    End Sub

    Sub BrowsePathClick(ByVal sender As Object, ByVal e As EventArgs)
        ScegliPercorso(textBox3, False)
    End Sub
    Sub Button7Click(ByVal sender As Object, ByVal e As EventArgs) 'Open File Browser
        ' This gives the same file dialog as BrowsePathClick. Button8Click is the folder variant.
        ScegliPercorso(textBox3, False)
    End Sub
    Sub Button8Click(ByVal sender As Object, ByVal e As EventArgs) 'Open Folder Browser
        ScegliPercorso(textBox3, True)
    End Sub

    ''' <summary>
    ''' The square and small image twins of TinyTileImageBrowseClick.
    ''' </summary>
    Private Sub ScegliImmagine(ByVal Target As TextBox, ByVal Titolo As String)
        Fix_Flickering()
        Application.DoEvents()
        Dim openFileDialog1 As New OpenFileDialog With {.Title = Titolo, .InitialDirectory = TileImagesLastPath, .FilterIndex = 1, .RestoreDirectory = True,
            .Filter = "Image Files|*.jpg;*.bmp;*.png;*.jpeg|PNG|*.png|JPEG|*.jpeg|JPG|*.jpg|BMP|*.bmp"}
        ' As in ScegliPercorso, the folder is saved before the path is written to Target, and a
        ' failed save does not stop the path from being set.
        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            Try
                TileImagesLastPath = Path.GetDirectoryName(openFileDialog1.FileName)
                SaveSettings()
            Catch
            End Try
            Target.Text = openFileDialog1.FileName
        End If
    End Sub

    Sub TileImageBrowseClick(ByVal sender As Object, ByVal e As EventArgs)
        ScegliImmagine(textBox4, "Choose image (Suggested 120 x 120)")
    End Sub
    Sub SmallTileImageBrowseClick(ByVal sender As Object, ByVal e As EventArgs)
        ScegliImmagine(textBox5, "Choose image (Suggested 30 x 30)")
    End Sub

    ''' <summary>
    ''' Puts a chosen colour in Etichetta; a tile colour is kept as the last used one.
    ''' </summary>
    Private Sub ImpostaColore(ByVal Etichetta As Label, ByVal Colore As Color)
        ' For example, Color (45, 138, 239) gives "#2D8AEF".
        Etichetta.Text = ConvertRGBToHTMLColor(Colore.R, Colore.G, Colore.B)
        ' Is compares references, so only the tile-colour label updates LastColorValue, and only
        ' when the last-colour mode is on. The value is stored without "#", for instance "2D8AEF".
        If Etichetta Is label9 And LastColor = "True" Then
            LastColorValue = label9.Text.Replace("#", "")
            SaveSettings()
        End If
    End Sub

    Private Sub ScegliColore(ByVal Etichetta As Label)
        Fix_Flickering()
        Dim Dialogo As New ColorDialog With {.FullOpen = True}
        ' The dialog opens on the label's current colour. If the label text does not parse, the
        ' dialog keeps its default colour. Cancelling leaves the label unchanged.
        Try : Dialogo.Color = ColorTranslator.FromHtml(Etichetta.Text) : Catch : End Try
        If Dialogo.ShowDialog() = DialogResult.OK Then ImpostaColore(Etichetta, Dialogo.Color)
    End Sub

    Sub Button3Click(ByVal sender As Object, ByVal e As EventArgs) 'Tile colour
        ScegliColore(label9)
    End Sub
    Sub Button4Click(ByVal sender As Object, ByVal e As EventArgs) 'Text colour
        ScegliColore(label14)
    End Sub
    Sub Button9Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The preset colour is taken from the button's own BackColor, so recolouring the button in
        ' the designer changes the preset.
        ImpostaColore(label9, button9.BackColor)
    End Sub
    Sub Button6Click(ByVal sender As Object, ByVal e As EventArgs)
        ImpostaColore(label14, button6.BackColor)
    End Sub

    Public Function ConvertRGBToHTMLColor(ByVal R As Integer, ByVal G As Integer, ByVal B As Integer) As String
        ' X2 pads to two uppercase digits, so inputs from 0 to 255 always give seven characters.
        ' For example, (5, 0, 255) gives "#0500FF".
        Return "#" & R.ToString("X2") & G.ToString("X2") & B.ToString("X2")
    End Function

    Public Function ColoriCasuali() As String
        ' Next(256) returns 0 to 255 for each channel, so every possible colour can come out.
        Return ConvertRGBToHTMLColor(objRandom.Next(256), objRandom.Next(256), objRandom.Next(256))
    End Function

    ''' <summary>
    ''' As BackUpDialog.StringToHex: the bytes of the text as uppercase hex joined by dashes, one
    ''' digit for bytes below 0x10.
    ''' </summary>
    Function StringToHex(ByVal str As String) As String
        ' Encoding.Default is the system's ANSI code page, so characters outside it do not
        ' round-trip. For example, "Hi" gives "48-69", and a byte of 10 gives "A" rather than
        ' "0A".
        Return String.Join("-", System.Text.Encoding.Default.GetBytes(str).Select(Function(b) b.ToString("X")))
    End Function

    ''' <summary>
    ''' The small-tile id that follows "OBL" in the tile shortcut: eight random digits.
    ''' </summary>
    Function GenerateRandomID() As String
        ' Next(100000000) returns 0 to 99,999,999, and D8 pads with zeros. For example, 4321
        ' becomes "00004321", so the id is always eight digits.
        Return objRandom.Next(100000000).ToString("D8")
    End Function

    Public Sub ConvertBytesToImageFile(ByVal Bytes As Byte(), ByVal Percorso As String)
        ' WriteAllBytes creates the file or overwrites an existing one with the same name.
        File.WriteAllBytes(Percorso, Bytes)
    End Sub

    ''' <summary>
    ''' Saves the tile's small image as its 32 x 32 icon, in the BMP form CreateWinAppIcon writes.
    ''' </summary>
    Function CreateTileIcon(ByVal Immagine As TextBox, ByVal ID As String)
        Dim Origine As Bitmap
        ' A text starting with "ValleDor: " names an embedded resource, and the rest of the text
        ' is its resource name. Any other text is treated as a file path.
        If Immagine.Text.Contains("ValleDor: ") Then
            Origine = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("ValleDor." & Immagine.Text.Replace("ValleDor: ", "")))
        Else
            Origine = New Bitmap(Immagine.Text.Replace("\", "/"))
        End If
        ' The image is stretched to 32 x 32 whatever its aspect ratio, using bicubic scaling to
        ' limit blur.
        Using Icona As New Bitmap(32, 32), g As Graphics = Graphics.FromImage(Icona)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(Origine, 0, 0, 32, 32)
            ' The images folder under ValleDorPath & ID must already exist, or Save throws.
            ' Backslashes are turned into forward slashes before saving.
            Icona.Save((ValleDorPath & ID & "\images\Tile.ico").Replace("\", "/"), Imaging.ImageFormat.Bmp)
        End Using
        Origine.Dispose()
    End Function

    ''' <summary>
    ''' Puts the icon that the system associates with the file into pictureBox19 (large) and
    ''' pictureBox20 (small) and selects it as the tile's images.
    ''' </summary>
    Public Sub GetFileIcon(ByVal Percorso As String)
        ' ExtractAssociatedIcon returns the icon the shell shows for the file, which works for
        ' files that carry no icon of their own.
        Dim Icona As Bitmap = Icon.ExtractAssociatedIcon(Percorso.Replace("\", "/")).ToBitmap()
        ' The two copies match the 120 x 120 and 30 x 30 sizes suggested by the image dialogs.
        pictureBox19.BackgroundImage = New Bitmap(Icona, 120, 120)
        pictureBox20.BackgroundImage = New Bitmap(Icona, 30, 30)
        ' Both boxes hold a marker text instead of a path, to show that the images come from the
        ' file's icon.
        textBox4.Text = "Associated Icon"
        textBox5.Text = "Associated Icon"
    End Sub

    ''' <summary>
    ''' Empties the editor for a new tile, with the tile colour of the chosen colour mode.
    ''' </summary>
    Public Sub NuovaTileClean()
        For Each Casella As TextBox In {textBox2, textBox3, textBox4, textBox5, textBox6, textBox7, textBox8, textBox9}
            Casella.Text = ""
        Next
        For Each Opzione As CheckBox In {checkBox1, checkBox2, checkBox3, checkBox4, checkBox5}
            Opzione.Checked = False
        Next
        ' The colour comes from the chosen colour mode, while the text colour always resets to
        ' white.
        ColoreNuovaTile()
        label14.Text = "#FFFFFF"
        button1.Text = "Create Tile"
        TaskAttuale = "Nuova Tile"
    End Sub

    ''' <summary>
    ''' Puts the colour of the chosen mode into the editor, for a new tile.
    ''' </summary>
    Public Sub ColoreNuovaTile()
        ' The four modes are checked in order and the last true one wins. If both CustomColor and
        ' LastColor are "True", LastColorValue is used. If none is "True", label9 keeps its
        ' current text.
        If AutoColor = "True" Then label9.Text = "#2D8AEF"
        If CustomColor = "True" Then label9.Text = "#" & CustomColorValue
        If RandomColor = "True" Then label9.Text = ColoriCasuali()
        If LastColor = "True" Then label9.Text = "#" & LastColorValue
    End Sub

    Sub BottoneNuovoClick(ByVal sender As Object, ByVal e As EventArgs)
        ' The search is cleared first so that no stale Search_Index can point into the list.
        ' Clearing TileList's selection detaches the editor from the tile it showed.
        Clear_SearchInfos()
        TileList.ClearSelected()
        NuovaTileClean()
    End Sub

    Sub BottoneRefreshClick(ByVal sender As Object, ByVal e As EventArgs)
        Clear_SearchInfos()
        ' The panel is shown and DoEvents lets it paint before ManageTileList blocks the UI
        ' thread. ManageTileList hides the panel again when it ends.
        panel1.Visible = True
        Application.DoEvents()
        ManageTileList()
        NuovaTileClean()
    End Sub

    ''' <summary>
    ''' The backup button: the user picks Export, Import or Remove, then BackUpDialog does it.
    ''' </summary>
    Sub BottoneDebugClick(ByVal sender As Object, ByVal e As EventArgs)
        PelleraCM(1, False)
    End Sub

    ''' <summary>
    ''' Deletes a tile: its shortcut and its folder under ValleDorPath.
    ''' </summary>
    Public Sub RemoveTile(ByVal ID As String, ByVal Collegamento As String)
        If File.Exists(Collegamento) Then File.Delete(Collegamento)
        ' The empty-ID test matters because ValleDorPath & "" is ValleDorPath itself. Without it,
        ' the recursive delete would remove every tile's folder.
        If ID <> "" And Directory.Exists(ValleDorPath & ID) Then Directory.Delete(ValleDorPath & ID, True)
    End Sub

    ''' <summary>
    ''' Lets the shell drop the removed tiles from its cache before the list is read again.
    ''' </summary>
    Public Sub Wait_Cache()
        RefreshExplorer()
        Dim Attesa As Stopwatch = Stopwatch.StartNew()
        ' Messages are processed every 10 ms for about 500 ms, roughly 50 rounds, so the window
        ' keeps painting during the wait.
        Do While Attesa.ElapsedMilliseconds < 500
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Private Sub logrename(ByVal source As Object, ByVal e As RenamedEventArgs)
        ' The watcher handler only sets a flag. AutoRefreshTick on the timer does the actual
        ' rebuild.
        WatchfolderResult = "stop"
    End Sub

    ''' <summary>
    ''' A watched Start Menu folder changed: the lists are read again.
    ''' </summary>
    Sub AutoRefreshTick(ByVal sender As Object, ByVal e As EventArgs)
        ' The flag is cleared before the rebuild, so a change that arrives during ManageTileList
        ' sets it again and triggers another refresh.
        If WatchfolderResult <> "stop" Then Exit Sub
        WatchfolderResult = ""
        Clear_SearchInfos()
        panel1.Visible = True
        ManageTileList()
    End Sub

    ''' <summary>
    ''' Reads the lists again: the tiles made with ValleDor, the Start Menu shortcuts, the quick list
    ''' and the installed Windows Store apps. Each visible list has its records, split on
    ''' ".._ValleDor.._", at the same index in its Temp list.
    ''' </summary>
    Public Sub ManageTileList()
        Const Sep As String = ".._ValleDor.._"
        ' This is the all-users Start Menu, built from the system drive. Tiles found there are
        ' marked " (All Users)".
        Dim StartMenuTutti As String = Environment.GetEnvironmentVariable("SystemDrive") & "\ProgramData\Microsoft\Windows\Start Menu\"

        TileList.Items.Clear()
        TileListTemp.Items.Clear()
        For Each Cartella As String In {PelleraStartMenu, StartMenuTutti}
            Try
                ' Each folder has its own Try, so a missing or unreadable folder skips only that
                ' folder. Shortcuts that LeggiTile cannot read return "" and are left out.
                For Each Collegamento As String In Directory.GetFiles(Cartella, "* (ValleDor)*.lnk")
                    Dim Tile As String = LeggiTile(Collegamento)
                    If Tile <> "" Then
                        TileListTemp.Items.Add(Tile)
                        ' Only the visible text gets the " (All Users)" suffix. The record in
                        ' TileListTemp is unchanged, so the two lists stay aligned by index.
                        TileList.Items.Add(Split(Tile, Sep)(0) & If(Cartella = StartMenuTutti, " (All Users)", ""))
                    End If
                Next
            Catch
            End Try
        Next

        ShortcutList.Items.Clear()
        ShortcutListTemp.Items.Clear()
        For Each Cartella As String In {Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Windows\Start Menu\Programs\", StartMenuTutti & "Programs\"}
            Try
                For Each Collegamento As String In Directory.GetFiles(Cartella, "*.lnk", SearchOption.AllDirectories)
                    ' Tiles made by this program are skipped here so they appear only in TileList.
                    If Not Collegamento.Contains(" (ValleDor)") Then
                        Dim Destinazione As String() = Split(GetTargetPath(Collegamento), ".._ValleDorArgs_..")
                        ' Each shortcut record holds four fields: name, target, arguments and the
                        ' shortcut path. Target and arguments come from GetTargetPath's result,
                        ' split on ".._ValleDorArgs_..".
                        ShortcutListTemp.Items.Add(Path.GetFileNameWithoutExtension(Collegamento) & Sep & Destinazione(0) & Sep & Destinazione(1) & Sep & Collegamento)
                        ShortcutList.Items.Add(Path.GetFileNameWithoutExtension(Collegamento))
                    End If
                Next
            Catch
            End Try
        Next

        ' The quick list comes with the form; the default browser and the sleep of the power
        ' options are added once.
        If Not SpecialItemsList.Items.Contains("Web Browser") Then
            ' The Contains test keeps repeated refreshes from adding these items twice. Their Temp
            ' records are six fields: name, program, arguments, tile colour, an image name and
            ' text colour.
            SpecialItemsList.Items.AddRange({"Web Browser", "Power - Sleep (Admin Only)"})
            SpecialItemsListTemp.Items.Add("Web Browser" & Sep & "WEBBROWSER" & Sep & "shell:AppsFolder\Microsoft.InternetExplorer.Default" & Sep & "#2D8AEF" & Sep & "WebBrowser" & Sep & "#FFFFFF")
            SpecialItemsListTemp.Items.Add("Sleep" & Sep & "Special:Sleep" & Sep & "" & Sep & "#4C09A6" & Sep & "Sleep" & Sep & "#FFFFFF")
        End If

        ' Windows 8.1 lists the installed Store packages in the user's classes, each with the folder
        ' that holds its manifest.
        WindowsAppList.Items.Clear()
        WindowsAppListTemp.Items.Clear()
        Try
            Dim Pacchetti As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Classes\Local Settings\Software\Microsoft\Windows\CurrentVersion\AppModel\Repository\Packages")
            ' If the key is missing, Pacchetti is Nothing and the outer Try skips the whole Store
            ' list. The inner Try skips only a package whose folder or manifest cannot be read.
            For Each Pacchetto As String In Pacchetti.GetSubKeyNames()
                Try
                    Dim Radice As String = Pacchetti.OpenSubKey(Pacchetto).GetValue("PackageRootFolder")
                    Dim Parti As String() = Pacchetto.Split("_"c)
                    Dim Manifesto As New Xml.XmlDocument
                    Manifesto.Load(Path.Combine(Radice, "AppxManifest.xml"))
                    ' Elements are matched by LocalName, so they are found whatever namespace
                    ' prefix the manifest uses.
                    For Each App As Xml.XmlElement In Manifesto.GetElementsByTagName("*")
                        If App.LocalName <> "Application" Then Continue For
                        For Each Aspetto As Xml.XmlElement In App.GetElementsByTagName("*")
                            If Aspetto.LocalName <> "VisualElements" Then Continue For
                            ' The Square150x150Logo is used when present. Otherwise the code falls
                            ' back to Logo.
                            Dim Logo As String = If(Aspetto.GetAttribute("Square150x150Logo") <> "", Aspetto.GetAttribute("Square150x150Logo"), Aspetto.GetAttribute("Logo"))
                            WindowsAppList.Items.Add(Aspetto.GetAttribute("DisplayName"))
                            ' The launch id joins the first and last "_" parts of the package name
                            ' with the Application Id. For example, package "Foo_1.0_x64__abc"
                            ' with Id "App" gives "Foo_abc!App"; the double underscore leaves an
                            ' empty part, so the last part is "abc".
                            WindowsAppListTemp.Items.Add(Aspetto.GetAttribute("DisplayName") & Sep & Path.Combine(Radice, Logo.Replace("\", Path.DirectorySeparatorChar)) & Sep & Parti(0) & "_" & Parti(Parti.Length - 1) & "!" & App.GetAttribute("Id"))
                        Next
                    Next
                Catch
                End Try
            Next
        Catch
        End Try

        panel1.Visible = False
    End Sub

    ''' <summary>
    ''' Reads one tile back from the shortcut that Button1Click wrote and from its Launcher.vbs, as a
    ''' TileListTemp record: 0 name, 1 program, 2 arguments, 3 tile id, 4 colour, 5 run as
    ''' administrator, 6 show name, 7 single instance, 8 shortcut, 9 images folder, 10 text colour,
    ''' 11 back to start, 12 hide program, 13 the small-tile id run. "" when it is not such a tile.
    ''' </summary>
    Private Function LeggiTile(ByVal Collegamento As String) As String
        Try
            Dim b As Byte() = File.ReadAllBytes(Collegamento)
            ' The link flags sit at offset 20 of the 76-byte shell link header, and parsing starts
            ' right after that header.
            Dim Flags As Integer = BitConverter.ToInt32(b, 20)
            Dim p As Integer = 76
            ' Bit 1 means an item ID list follows, whose two-byte size does not count itself. For
            ' example, a size of 320 moves p from 76 to 398. Bit 2 means a LinkInfo block follows,
            ' whose four-byte size includes itself.
            If (Flags And 1) <> 0 Then p += 2 + BitConverter.ToUInt16(b, p)
            If (Flags And 2) <> 0 Then p += BitConverter.ToInt32(b, p)
            Dim Nome As String = ""
            For Each Stringa As Integer In {4, 8, 16, 32, 64}
                If (Flags And Stringa) <> 0 Then
                    ' Each string holds a two-byte character count followed by UTF-16 text, so its
                    ' byte length is twice the count. Only the first string, bit 4, is kept as the
                    ' tile name; the others are stepped over.
                    Dim Lunghezza As Integer = BitConverter.ToUInt16(b, p) * 2
                    If Stringa = 4 Then Nome = System.Text.Encoding.Unicode.GetString(b, p + 2, Lunghezza).TrimEnd()
                    p += 2 + Lunghezza
                End If
            Next

            Dim ID As String = "", Colore As String = "", ColoreTesto As String = "", Mostra As String = "Yes", Piccolo As String = ""
            ' Extra data blocks follow one after another, each starting with its own size and
            ' signature. A size below 8 ends the chain, which is also how the terminal block stops
            ' the loop.
            Do While p + 8 <= b.Length AndAlso BitConverter.ToInt32(b, p) >= 8
                Dim Blocco As Integer = BitConverter.ToInt32(b, p)
                Dim Firma As UInteger = BitConverter.ToUInt32(b, p + 4)
                If Firma = &HA0000001UI Then
                    ' The wide target path is read from its fixed 520-byte field 268 bytes into
                    ' the block, cut at the first null and split on "\". The second-to-last part
                    ' becomes the tile id; for example, "X:\A\B\Launcher.vbs" gives "B".
                    Dim Destinazione As String() = System.Text.Encoding.Unicode.GetString(b, p + 268, 520).Split(ChrW(0))(0).Split("\"c)
                    ID = Destinazione(Destinazione.Length - 2)
                End If
                If Firma = &HA0000009UI Then
                    ' A property store holds storages, each with a size, version and 16-byte
                    ' format GUID, which puts the values at s + 24. Each value has a size and an
                    ' id, and its data starts at v + 13.
                    Dim s As Integer = p + 8
                    Do While BitConverter.ToInt32(b, s) > 0
                        Dim Formato As Guid = New Guid(b.Skip(s + 8).Take(16).ToArray())
                        Dim v As Integer = s + 24
                        Do While BitConverter.ToInt32(b, v) > 0
                            Dim Dato As Integer = v + 13
                            Select Case BitConverter.ToInt32(b, v + 4)
                                ' A name property that is only spaces, 20 characters read from
                                ' Dato + 4, switches Mostra to "No". So does a value other than
                                ' &HE3 in property 14.
                                Case 2 : If System.Text.Encoding.Unicode.GetString(b, Dato + 4, 40).Trim() = "" Then Mostra = "No"
                                ' Both colours are taken as three bytes from Dato + 7, joined into
                                ' hex digits in file order behind a "#".
                                Case 4 : Colore = "#" & BitConverter.ToString(b, Dato + 7, 3).Replace("-", "")
                                Case 5
                                    If Formato = New Guid("9F4C2855-9F79-4B39-A8D0-E1D42DE1D5F3") Then
                                        ' The 21 bytes from Dato + 4 are kept as spaced hex, so
                                        ' this field holds raw bytes rather than text.
                                        Piccolo = BitConverter.ToString(b, Dato + 4, 21).Replace("-", " ")
                                    Else
                                        ColoreTesto = "#" & BitConverter.ToString(b, Dato + 7, 3).Replace("-", "")
                                    End If
                                Case 14 : If b(Dato) <> &HE3 Then Mostra = "No"
                            End Select
                            v += BitConverter.ToInt32(b, v)
                        Loop
                        s += BitConverter.ToInt32(b, s)
                    Loop
                End If
                p += Blocco
            Loop
            ' Without an A0000001 block there is no id and no launcher to read, so the shortcut is
            ' not treated as a tile.
            If ID = "" Then Return ""

            Dim Programma As String = "", Argomenti As String = ""
            Dim Launcher As String = File.ReadAllText(ValleDorPath & ID & "\Launcher.vbs")
            For Each Riga As String In Launcher.Split({vbCrLf}, StringSplitOptions.None)
                ' Substring(10, Length - 11) drops the 10-character prefix strApp = " and the
                ' closing quote. The same is done for strArgs with 11 characters, whose doubled
                ' quotes are then turned back into single quotes.
                If Riga.StartsWith("strApp = """) Then Programma = Riga.Substring(10, Riga.Length - 11)
                If Riga.StartsWith("strArgs = """) Then Argomenti = Riga.Substring(11, Riga.Length - 12).Replace("""""", """")
            Next
            Dim Si = Function(c As Boolean) If(c, "Yes", "No")
            ' The Yes/No fields come from searching the launcher text for the lines each option
            ' writes. Any exception anywhere in parsing returns "", so ManageTileList simply skips
            ' the shortcut.
            Return String.Join(".._ValleDor.._", {Nome, Programma, Argomenti, ID, Colore, Si(Launcher.Contains("""runas""")), Mostra,
                Si(Launcher.Contains("Win32_Process")), Collegamento, (ValleDorPath & ID & "\images\").Replace("\", "/"), ColoreTesto,
                Si(Launcher.Contains("^{ESCAPE}")), Si(Launcher.Contains(HideProgram1.Text)), Piccolo})
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Empties and hides the search; every section switch calls it.
    ''' </summary>
    Public Sub Clear_SearchInfos()
        Search_TBox.Text = ""
        Search_Listbox.Items.Clear()
        Search_Listbox.Visible = False
        ' Clearing S_List makes Search_ListboxSelectedIndexChanged ignore any late selection from
        ' the old results.
        S_List = Nothing
        Search_Index = Nothing
    End Sub

    ''' <summary>
    ''' Looks for the typed text in the list that is shown; the matches go to Search_Listbox, under
    ''' the search box, and Search_Index keeps their place in that list.
    ''' </summary>
    Sub Search_ButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Search_Listbox.Items.Clear()
        Search_Listbox.Visible = False
        S_List = Nothing
        For Each Lista As ListBox In {TileList, ShortcutList, SpecialItemsList, WindowsAppList}
            ' The lists are checked in order and the last visible one is used. If none is visible,
            ' the search does nothing.
            If Lista.Visible Then S_List = Lista
        Next
        If Search_TBox.Text = "" Or S_List Is Nothing Then Exit Sub
        Dim Trovati As New List(Of Integer)
        For i As Integer = 0 To S_List.Items.Count - 1
            ' Matching is case-insensitive. For example, "ma" in Mail, Maps, Notes gives
            ' Search_Index {0, 1}, and choosing the second match selects index 1 in the list.
            If S_List.Items(i).ToString.ToLower.Contains(Search_TBox.Text.ToLower) Then
                Trovati.Add(i)
                Search_Listbox.Items.Add(S_List.Items(i).ToString)
            End If
        Next
        Search_Index = Trovati.ToArray()
        Search_Listbox.Location = New Point(Search_TBox.Left, Search_TBox.Bottom)
        Search_Listbox.Visible = Trovati.Count > 0
        If Trovati.Count > 0 Then Search_Listbox.BringToFront()
    End Sub

    Sub Search_TBoxKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key press keeps the Enter from also reaching the text box.
            e.SuppressKeyPress = True
            Search_ButtonClick(sender, e)
        End If
    End Sub

    Sub Search_TBoxTextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Emptying the box hides the old results straight away; a new search runs only on Enter or
        ' the button.
        If Search_TBox.Text = "" Then
            Search_Listbox.Items.Clear()
            Search_Listbox.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Selects the chosen match in the shown list, so that its editor fills as on a direct click.
    ''' </summary>
    Sub Search_ListboxSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The guard catches the -1 that comes when Search_Listbox is cleared, and any selection
        ' made after Clear_SearchInfos.
        If Search_Listbox.SelectedIndex < 0 Or S_List Is Nothing Then Exit Sub
        S_List.ClearSelected()
        ' Setting SelectedIndex raises the list's own selection event, so the editor fills through
        ' the same path as a click on the list.
        S_List.SelectedIndex = Search_Index(Search_Listbox.SelectedIndex)
        Search_Listbox.Visible = False
    End Sub

End Class
