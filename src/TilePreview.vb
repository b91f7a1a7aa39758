' Renders tile previews on mainform. Each preview's image comes from a file path, an embedded
' resource or another control's background image, and its caption takes its text and colours from
' other controls. TileUpdatePreview reads the form's text boxes, chooses a source for each of six
' picture boxes, resizes with GDI+ and assigns the result. ScalePic handles small files by filling
' a box while keeping aspect ratio. The square preview is built first because the tiny and wide
' previews can fall back to copying its finished image. Each section has its own Try, so one bad
' source leaves only that preview empty.
Imports System.IO
Imports System.Reflection
Imports System.Drawing.Drawing2D

Public Module TilePreview
''' <summary>
''' Fills the whole box while keeping the image's aspect ratio and cropping whatever overflows. The
''' drawing goes into a new box-sized bitmap that replaces pBox.Image. imgTarget is disposed at the
''' end, so the caller hands over ownership; when the image came from Image.FromFile this also
''' releases the lock on the file.
''' </summary>
Public Sub ScalePic(pBox As PictureBox, imgTarget As Image)
    Dim bmpDest As New Bitmap(pBox.Width, pBox.Height)
    Dim grDest As Graphics = Graphics.FromImage(bmpDest)
    ' VB's / is floating division, so a 200x100 image gives 2.0, not an integer quotient.
    Dim fRatio As Double = imgTarget.Width / imgTarget.Height

    Dim fScale, fWidth, fX, fY As Double

    ' The image is narrower than the box, so its width is pinned to the box and its height, held
    ' in fScale, overflows vertically. fX is therefore always 0 in this branch.
    If fRatio < pBox.Width / pBox.Height Then
        fWidth = pBox.Width
        fScale = fWidth / fRatio
        fX = (pBox.Width - fWidth) / 2
        fY = (pBox.Height - fScale) / 2
        ' The negative vertical offset is cut to 67% so more of the top survives than the bottom.
        ' For a 100x200 image in a 100x100 box, fScale is 200 and fY is -50, which becomes -33.5
        ' and then -34 after CInt's round-to-even. That trims 34 rows from the top and 66 from the
        ' bottom.
        fY = fY / 100 * 67
    Else
        ' For an image as wide as or wider than the box, the height is pinned and the overflow is
        ' centred horizontally. A 200x100 image in a 100x100 box draws 200 wide at fX -50, cutting
        ' 50 pixels from each side.
        fScale = pBox.Height
        fWidth = fScale * fRatio
        fX = (pBox.Width - fWidth) / 2
        fY = (pBox.Height - fScale) / 2
    End If

    ' Only the wide preview copies source pixels, alpha included, without blending. The other
    ' previews keep normal blending but use bicubic resampling.
    If pBox.Name = "WideTile_Preview" Then
        grDest.CompositingMode = Drawing2D.CompositingMode.SourceCopy
    Else
        grDest.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
    End If

    grDest.DrawImage(imgTarget, CInt(fX), CInt(fY), CInt(fWidth), CInt(fScale))
    grDest.Dispose()

    pBox.Image = bmpDest
    ' Callers must not touch imgTarget after this call.
    imgTarget.Dispose()
End Sub

''' <summary>
''' Rebuilds every preview image and caption from the current form state. All failures are
''' swallowed, and the constant returned carries no success information.
''' </summary>
Public Function TileUpdatePreview() As Object
    Try
        mainform.pictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
        ' Clearing first means a section that throws leaves an empty box showing the background
        ' colour instead of a stale image.
        mainform.SquareTile_Preview.Image = Nothing
        mainform.TinyTile_Preview.Image = Nothing
        mainform.pictureBox1.Image = Nothing
        mainform.WideTile_Preview.Image = Nothing
        mainform.pictureBox21.Image = Nothing
        mainform.pictureBox4.Image = Nothing
        ' label9's text is parsed as an HTML colour; unparsable text throws here and the outer
        ' Catch abandons the entire refresh.
        mainform.SquareTile_Preview.BackColor = ColorTranslator.FromHtml(mainform.label9.Text)
        mainform.TinyTile_Preview.BackColor = ColorTranslator.FromHtml(mainform.label9.Text)
        mainform.pictureBox1.BackColor = ColorTranslator.FromHtml(mainform.label9.Text)
        mainform.pictureBox4.BackColor = ColorTranslator.FromHtml(mainform.label9.Text)
        mainform.WideTile_Preview.BackColor = ColorTranslator.FromHtml(mainform.label9.Text)
        mainform.pictureBox21.BackColor = ColorTranslator.FromHtml(mainform.label9.Text)

        ' The Windows 8 checks further down can make the wide and large captions visible again
        ' after this hides them.
        If mainform.checkBox1.Checked = True Then
            mainform.SquareTileLabel.Visible = False
            mainform.WideTileLabel.Visible = False
            mainform.LargeTileLabel.Visible = False
        Else
            mainform.SquareTileLabel.Visible = True
            mainform.WideTileLabel.Visible = True
            mainform.LargeTileLabel.Visible = True
        End If

        ' START "TEMPLATE ICON" BUTTON FUNCTION
        Try
            ' Entries with this prefix name a built-in icon, so "ValleDor: x.png" is read as
            ' resource "ValleDor.x.png" from the form's assembly. An unknown name gives no stream,
            ' the Bitmap constructor throws and the catch leaves the preview empty.
            If (mainform.textBox4.Text.Contains("ValleDor: ")) Then
                Dim NewString As String = mainform.textBox4.Text
                NewString = NewString.Replace("ValleDor: ", "")
                Dim _assembly1 As Assembly = mainform.GetType().Assembly
                Dim _imageStream1 As Stream = _assembly1.GetManifestResourceStream("ValleDor." + NewString)
                Dim myImage1 As New Bitmap(_imageStream1)

                Dim NewWidth1 As Integer = 100
                Dim NewHeight1 As Integer = 100
                Dim newBitmap1 As New Bitmap(NewWidth1, NewHeight1)
                Dim newGraphics1 As Graphics = Graphics.FromImage(newBitmap1)
                newGraphics1.InterpolationMode = InterpolationMode.HighQualityBicubic

                ' The full source rectangle is stretched to 100x100 with no aspect correction.
                ' Disposing myImage1 releases the stream-backed source once the copy is drawn.
                newGraphics1.DrawImage(myImage1, New Rectangle(0, 0, NewWidth1, NewHeight1), New Rectangle(0, 0, myImage1.Width, myImage1.Height), GraphicsUnit.Pixel)

                newGraphics1.Dispose()
                myImage1.Dispose()

                mainform.SquareTile_Preview.Image = newBitmap1
            Else
                ' ToLower makes the keyword match case-insensitive, unlike the prefix test above.
                If (mainform.textBox4.Text.ToLower().Contains("associated icon")) Then
                    Try
                        ' Constructing a Bitmap from pictureBox19's background draws a copy, so
                        ' disposing myImage1 leaves that control's image intact. A missing
                        ' background throws, and the inner Catch leaves the preview empty.
                        Dim myImage1 As New Bitmap(mainform.pictureBox19.BackgroundImage)

                        Dim NewWidth1 As Integer = 100
                        Dim NewHeight1 As Integer = 100
                        Dim newBitmap1 As New Bitmap(NewWidth1, NewHeight1)
                        Dim newGraphics1 As Graphics = Graphics.FromImage(newBitmap1)
                        newGraphics1.InterpolationMode = InterpolationMode.HighQualityBicubic

                        newGraphics1.DrawImage(myImage1, New Rectangle(0, 0, NewWidth1, NewHeight1), New Rectangle(0, 0, myImage1.Width, myImage1.Height), GraphicsUnit.Pixel)

                        newGraphics1.Dispose()
                        myImage1.Dispose()

                        mainform.SquareTile_Preview.Image = newBitmap1
                    Catch
                    End Try
                Else
                    ' A missing file makes Length throw, which skips to this section's Catch.
                    Dim fInfo As New FileInfo(mainform.textBox4.Text)
                    Dim numBytes As Long = fInfo.Length
                    ' The limit is 400*512 = 204,800 bytes. A 150,000-byte file goes through
                    ' ScalePic and is cropped to fill the box; a 300,000-byte file is stretched to
                    ' 100x100 instead.
                    If numBytes < (400 * 512) Then
                        ScalePic(mainform.SquareTile_Preview, Image.FromFile(mainform.textBox4.Text))
                    Else
                        Dim myImage1 As New Bitmap(mainform.textBox4.Text)

                        Dim NewWidth1 As Integer = 100
                        Dim NewHeight1 As Integer = 100
                        Dim newBitmap1 As New Bitmap(NewWidth1, NewHeight1)
                        Dim newGraphics1 As Graphics = Graphics.FromImage(newBitmap1)
                        newGraphics1.InterpolationMode = InterpolationMode.HighQualityBicubic

                        newGraphics1.DrawImage(myImage1, New Rectangle(0, 0, NewWidth1, NewHeight1), New Rectangle(0, 0, myImage1.Width, myImage1.Height), GraphicsUnit.Pixel)

                        newGraphics1.Dispose()
                        myImage1.Dispose()

                        mainform.SquareTile_Preview.Image = newBitmap1
                    End If
                End If
            End If
        Catch
        End Try
        'END "TEMPLATE ICON" BUTTON FUNCTION

        'START TEXT
        mainform.SquareTileLabel.Parent = mainform.SquareTile_Preview
        ' Text containing a space gets a two-line caption box. Both layouts end at y 95 (71+24 and
        ' 83+12), so the caption grows upward.
        If (mainform.textBox2.Text.Contains(" ")) Then
            mainform.SquareTileLabel.Location = New Point(11, 71)
            mainform.SquareTileLabel.Size = New Size(84, 24)
        Else
            mainform.SquareTileLabel.Location = New Point(11, 83)
            mainform.SquareTileLabel.Size = New Size(84, 12)
        End If
        mainform.SquareTileLabel.BackColor = Color.Transparent
        mainform.SquareTileLabel.ForeColor = ColorTranslator.FromHtml(mainform.label14.Text)
        mainform.SquareTileLabel.Text = mainform.textBox2.Text
        'END TEXT

        'START "TEMPLATE ICON" BUTTON FUNCTION
        Try
            ' The 30x30 preview follows textBox5 with the same three source modes as the square
            ' preview, but it has no file-size split.
            If (mainform.textBox5.Text.Contains("ValleDor: ")) Then
                Dim NewString As String = mainform.textBox5.Text
                NewString = NewString.Replace("ValleDor: ", "")
                Dim _assembly1 As Assembly = mainform.GetType().Assembly
                Dim _imageStream1 As Stream = _assembly1.GetManifestResourceStream("ValleDor." + NewString)
                Dim myImage1 As New Bitmap(_imageStream1)

                Dim NewWidth1 As Integer = 30
                Dim NewHeight1 As Integer = 30
                Dim newBitmap1 As New Bitmap(NewWidth1, NewHeight1)
                Dim newGraphics1 As Graphics = Graphics.FromImage(newBitmap1)
                newGraphics1.InterpolationMode = InterpolationMode.HighQualityBicubic

                newGraphics1.DrawImage(myImage1, New Rectangle(0, 0, NewWidth1, NewHeight1), New Rectangle(0, 0, myImage1.Width, myImage1.Height), GraphicsUnit.Pixel)

                newGraphics1.Dispose()
                myImage1.Dispose()

                mainform.pictureBox1.Image = newBitmap1
            Else
                If (mainform.textBox5.Text.ToLower().Contains("associated icon")) Then
                    Try
                        ' This assigns the same Image object rather than a copy, so both controls
                        ' hold one instance.
                        mainform.pictureBox1.Image = mainform.pictureBox20.BackgroundImage
                    Catch
                    End Try
                Else
                    ' An empty textBox5 throws here, leaving pictureBox1 empty for the fallback
                    ' block below.
                    Dim myImage1 As New Bitmap(mainform.textBox5.Text)

                    Dim NewWidth1 As Integer = 30
                    Dim NewHeight1 As Integer = 30
                    Dim newBitmap1 As New Bitmap(NewWidth1, NewHeight1)
                    Dim newGraphics1 As Graphics = Graphics.FromImage(newBitmap1)
                    newGraphics1.InterpolationMode = InterpolationMode.HighQualityBicubic

                    newGraphics1.DrawImage(myImage1, New Rectangle(0, 0, NewWidth1, NewHeight1), New Rectangle(0, 0, myImage1.Width, myImage1.Height), GraphicsUnit.Pixel)

                    newGraphics1.Dispose()
                    myImage1.Dispose()

                    mainform.pictureBox1.Image = newBitmap1
                End If
            End If
        Catch
        End Try
        Try
            ' The fallback treats textBox4 purely as a file path. A resource or associated-icon
            ' entry there makes the constructor throw, so pictureBox1 stays empty. A file is
            ' always stretched, whatever its size.
            If (mainform.textBox5.Text = "") Then
                Dim myImage1 As New Bitmap(mainform.textBox4.Text)

                Dim NewWidth1 As Integer = 30
                Dim NewHeight1 As Integer = 30
                Dim newBitmap1 As New Bitmap(NewWidth1, NewHeight1)
                Dim newGraphics1 As Graphics = Graphics.FromImage(newBitmap1)
                newGraphics1.InterpolationMode = InterpolationMode.HighQualityBicubic

                newGraphics1.DrawImage(myImage1, New Rectangle(0, 0, NewWidth1, NewHeight1), New Rectangle(0, 0, myImage1.Width, myImage1.Height), GraphicsUnit.Pixel)

                newGraphics1.Dispose()
                myImage1.Dispose()

                mainform.pictureBox1.Image = newBitmap1
            End If
        Catch
        End Try
        'END "TEMPLATE ICON" BUTTON FUNCTION

        'TINY
        Try
            ' The 48x48 preview takes textBox7 as a file path and is always stretched; an empty or
            ' bad path throws and is ignored.
            Dim myImage1 As New Bitmap(mainform.textBox7.Text)

            Dim NewWidth1 As Integer = 48
            Dim NewHeight1 As Integer = 48
            Dim newBitmap1 As New Bitmap(NewWidth1, NewHeight1)
            Dim newGraphics1 As Graphics = Graphics.FromImage(newBitmap1)
            newGraphics1.InterpolationMode = InterpolationMode.HighQualityBicubic

            newGraphics1.DrawImage(myImage1, New Rectangle(0, 0, NewWidth1, NewHeight1), New Rectangle(0, 0, myImage1.Width, myImage1.Height), GraphicsUnit.Pixel)

            newGraphics1.Dispose()
            myImage1.Dispose()

            mainform.TinyTile_Preview.Image = newBitmap1
        Catch
        End Try

        Try
            ' This copies the already-rendered square preview, so it must run after the square
            ' section. If that preview is empty, New Bitmap(Nothing) throws and this one stays
            ' empty too.
            If (mainform.textBox7.Text = "") Then
                Dim myImage1 As New Bitmap(mainform.SquareTile_Preview.Image)

                Dim NewWidth1 As Integer = 48
                Dim NewHeight1 As Integer = 48
                Dim newBitmap1 As New Bitmap(NewWidth1, NewHeight1)
                Dim newGraphics1 As Graphics = Graphics.FromImage(newBitmap1)
                newGraphics1.InterpolationMode = InterpolationMode.HighQualityBicubic

                newGraphics1.DrawImage(myImage1, New Rectangle(0, 0, NewWidth1, NewHeight1), New Rectangle(0, 0, myImage1.Width, myImage1.Height), GraphicsUnit.Pixel)

                newGraphics1.Dispose()
                myImage1.Dispose()

                mainform.TinyTile_Preview.Image = newBitmap1
            End If
        Catch
        End Try
        'END TINY

        'START WIDE
        Try
            ' The 207x100 wide preview uses the same 204,800-byte split as the square one. Small
            ' files go through ScalePic, which applies SourceCopy for this box.
            Dim fInfo As New FileInfo(mainform.textBox8.Text)
            Dim numBytes As Long = fInfo.Length
            If numBytes < 400 * 512 Then
                ScalePic(mainform.WideTile_Preview, Image.FromFile(mainform.textBox8.Text))
            Else
                Dim myImage1 As New Bitmap(mainform.textBox8.Text)

                Dim NewWidth1 As Integer = 207
                Dim NewHeight1 As Integer = 100
                Dim newBitmap1 As New Bitmap(NewWidth1, NewHeight1)
                Dim newGraphics1 As Graphics = Graphics.FromImage(newBitmap1)
                newGraphics1.InterpolationMode = InterpolationMode.HighQualityBicubic

                newGraphics1.DrawImage(myImage1, New Rectangle(0, 0, NewWidth1, NewHeight1), New Rectangle(0, 0, myImage1.Width, myImage1.Height), GraphicsUnit.Pixel)

                newGraphics1.Dispose()
                myImage1.Dispose()

                mainform.WideTile_Preview.Image = newBitmap1
            End If
        Catch
        End Try

        Try
            ' With no wide source, the square image is placed inside a blank wide canvas instead
            ' of being stretched.
            If (mainform.textBox8.Text = "") Then
                Dim myImage1 As New Bitmap(mainform.SquareTile_Preview.Image)

                Dim NewWidth1 As Integer = 207
                Dim NewHeight1 As Integer = 100
                Dim newBitmap1 As New Bitmap(NewWidth1, NewHeight1)
                Dim newGraphics1 As Graphics = Graphics.FromImage(newBitmap1)
                newGraphics1.InterpolationMode = InterpolationMode.HighQualityBicubic

                ' The 100x100 square sits at x 54 of 207, which is (207-100)/2 = 53.5 rounded up.
                ' That leaves 54 pixels to the left and 53 to the right.
                newGraphics1.DrawImage(myImage1, New Rectangle(54, 0, 100, 100), New Rectangle(0, 0, myImage1.Width, myImage1.Height), GraphicsUnit.Pixel)

                newGraphics1.Dispose()
                myImage1.Dispose()

                mainform.WideTile_Preview.Image = newBitmap1
            End If
        Catch
        End Try
        mainform.WideTileLabel.Parent = mainform.WideTile_Preview
        mainform.WideTileLabel.Location = New Point(11, 83)
        mainform.WideTileLabel.BackColor = Color.Transparent
        mainform.WideTileLabel.ForeColor = ColorTranslator.FromHtml(mainform.label14.Text)
        ' On Windows 8 the caption is forced visible, overriding checkBox1, and shows a fixed
        ' notice. For any other OsVersion value apart from Windows 8.1, the caption keeps whatever
        ' text it had.
        If (mainform.OsVersion = "Windows 8") Then
            mainform.WideTileLabel.Visible = True
            mainform.WideTileLabel.Text = "Windows 8.1 Only"
        End If
        If (mainform.OsVersion = "Windows 8.1") Then
            mainform.WideTileLabel.Text = mainform.textBox2.Text
        End If
        'START LARGE
        Try
            ' START "TEMPLATE ICON" BUTTON FUNCTION
            If (mainform.textBox4.Text.Contains("ValleDor: ")) Then
                Dim NewString As String = mainform.textBox4.Text
                NewString = NewString.Replace("ValleDor: ", "")
                Dim _assembly1 As Assembly = mainform.GetType().Assembly
                Dim _imageStream1 As Stream = _assembly1.GetManifestResourceStream("ValleDor." + NewString)
                ' This is the resource branch for the 207x207 large preview, which reuses
                ' textBox4, the square preview's source.
                Dim myImage1 As New Bitmap(_imageStream1)

                Dim NewWidth1 As Integer = 207
                Dim NewHeight1 As Integer = 207
                Dim newBitmap1 As New Bitmap(NewWidth1, NewHeight1)
                Dim newGraphics1 As Graphics = Graphics.FromImage(newBitmap1)
                newGraphics1.InterpolationMode = InterpolationMode.HighQualityBicubic

                newGraphics1.DrawImage(myImage1, New Rectangle(0, 0, NewWidth1, NewHeight1), New Rectangle(0, 0, myImage1.Width, myImage1.Height), GraphicsUnit.Pixel)

                newGraphics1.Dispose()
                myImage1.Dispose()

                mainform.pictureBox21.Image = newBitmap1
            End If
            'END "TEMPLATE ICON" BUTTON FUNCTION

            If (mainform.textBox4.Text.ToLower().Contains("associated icon")) Then
                ' The nested Try keeps a missing pictureBox19 background from skipping the
                ' textBox9 block below.
                Try
                    Dim myImage1 As New Bitmap(mainform.pictureBox19.BackgroundImage)

                    Dim NewWidth1 As Integer = 207
                    Dim NewHeight1 As Integer = 207
                    Dim newBitmap1 As New Bitmap(NewWidth1, NewHeight1)
                    Dim newGraphics1 As Graphics = Graphics.FromImage(newBitmap1)
                    newGraphics1.InterpolationMode = InterpolationMode.HighQualityBicubic

                    newGraphics1.DrawImage(myImage1, New Rectangle(0, 0, NewWidth1, NewHeight1), New Rectangle(0, 0, myImage1.Width, myImage1.Height), GraphicsUnit.Pixel)

                    newGraphics1.Dispose()
                    myImage1.Dispose()

                    mainform.pictureBox21.Image = newBitmap1
                Catch
                End Try
            End If


            ' A non-empty textBox9 overrides whatever the two blocks above drew. Any exception
            ' earlier in this Try, such as an unknown resource name, skips this block entirely.
            If mainform.textBox9.Text.Length > 0 Then
                Dim fInfo As New FileInfo(mainform.textBox9.Text)
                Dim numBytes As Long = fInfo.Length
                If numBytes < 400 * 512 Then
                    ScalePic(mainform.pictureBox21, Image.FromFile(mainform.textBox9.Text))
                Else
                    Dim myImage1 As New Bitmap(mainform.textBox9.Text)

                    Dim NewWidth1 As Integer = 207
                    Dim NewHeight1 As Integer = 207
                    Dim newBitmap1 As New Bitmap(NewWidth1, NewHeight1)
                    Dim newGraphics1 As Graphics = Graphics.FromImage(newBitmap1)
                    newGraphics1.InterpolationMode = InterpolationMode.HighQualityBicubic

                    newGraphics1.DrawImage(myImage1, New Rectangle(0, 0, NewWidth1, NewHeight1), New Rectangle(0, 0, myImage1.Width, myImage1.Height), GraphicsUnit.Pixel)

                    newGraphics1.Dispose()
                    myImage1.Dispose()

                    mainform.pictureBox21.Image = newBitmap1
                End If
            End If
        Catch

        End Try

        Try
            ' Like the small fallback, this reads textBox4 only as a file path. With a resource
            ' entry the constructor throws, so the resource image drawn above survives; running
            ' this after that block is what keeps it.
            If (mainform.textBox9.Text = "") Then
                Dim myImage1 As New Bitmap(mainform.textBox4.Text)

                Dim NewWidth1 As Integer = 207
                Dim NewHeight1 As Integer = 207
                Dim newBitmap1 As New Bitmap(NewWidth1, NewHeight1)
                Dim newGraphics1 As Graphics = Graphics.FromImage(newBitmap1)
                newGraphics1.InterpolationMode = InterpolationMode.HighQualityBicubic

                newGraphics1.DrawImage(myImage1, New Rectangle(0, 0, NewWidth1, NewHeight1), New Rectangle(0, 0, myImage1.Width, myImage1.Height), GraphicsUnit.Pixel)

                newGraphics1.Dispose()
                myImage1.Dispose()

                mainform.pictureBox21.Image = newBitmap1
            End If
        Catch
        End Try
        mainform.LargeTileLabel.Parent = mainform.pictureBox21
        ' y 190 puts the caption near the bottom edge of the 207-pixel-high large preview.
        mainform.LargeTileLabel.Location = New Point(11, 190)
        mainform.LargeTileLabel.BackColor = Color.Transparent
        mainform.LargeTileLabel.ForeColor = ColorTranslator.FromHtml(mainform.label14.Text)

        ' As with the wide caption, Windows 8 forces this caption visible regardless of checkBox1.
        If (mainform.OsVersion = "Windows 8") Then
            mainform.LargeTileLabel.Visible = True
            mainform.LargeTileLabel.Text = "Windows 8.1 Only"
        End If
        If (mainform.OsVersion = "Windows 8.1") Then
            mainform.LargeTileLabel.Text = mainform.textBox2.Text
        End If
        'END LARGE
    Catch
    End Try

    ' The function always returns "K", even after a swallowed failure, so callers cannot tell
    ' whether any preview was built.
    Return "K"
End Function

End Module
