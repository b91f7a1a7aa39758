' Shows a preview built from entries on the main form: on load it copies a colour, a caption, a
' main image and a 30x30 icon from MainForm controls into a label and three picture boxes, then
' opens at the mouse cursor. A Fade timer raises opacity once the form shows, and deactivation
' closes it. Image stages have their own empty Catch blocks, so a bad path or resource name leaves
' only that picture unset.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Reflection


Public Partial Class PelleraPreview
	Public Sub New()
		InitializeComponent()
	End Sub
	
	''' <summary>
	''' Adds 0.055 per tick and stops the timer at 1.0; starting from 0 this takes 19 ticks, since
	''' 18 steps reach only 0.99.
	''' </summary>
	Public Sub FadeTick(ByVal sender As Object, ByVal e As EventArgs)

    If Opacity < 1.0 Then
           Opacity += 0.055
        
        Else
            Fade.Enabled = False
        End If
    End Sub

	Public Sub PelleraPreviewDeactivate(ByVal sender As Object, ByVal e As EventArgs)

            Try
                Me.Close()
            Catch
            End Try
	End Sub
	
	''' <summary>
	''' Scales the image at fileName against a side of adapt pixels using its height-to-width ratio
	''' and shows the result in pictureBox1.
	''' </summary>
	Private Sub ResizeImageWithAspect(fileName As String, outputFileName As String, adapt As Integer)
        Dim imageBitmap As Bitmap

        Dim newWidth As Integer = adapt

        Dim newHeigth As Integer = adapt

        Dim adaptFactor As Single = 0F

        Dim image As Image = image.FromFile(fileName)

        Dim graphic As Graphics

        adaptFactor = CSng(image.Height) / CSng(image.Width)

        ' For a 400-wide, 200-high image the factor is 0.5, so the Else branch sets newHeigth to
        ' Fix(120 / 0.5) = 240 while newWidth stays 120.
        If image.Height > image.Width Then
            newWidth = Fix(newHeigth * adaptFactor)
        Else
            newHeigth = Fix(newWidth / adaptFactor)
        End If

        ' Bitmap and DrawImage take width before height, so newHeigth is the horizontal size here.
        imageBitmap = New Bitmap(newHeigth, newWidth, image.PixelFormat)

        graphic = Graphics.FromImage(imageBitmap)
		
		graphic.DrawImage(image, 0, 0, newHeigth, newWidth)
		graphic.Dispose()
		image.Dispose()
        pictureBox1.Image = imageBitmap

    End Sub
	
	Public Sub PelleraPreviewLoad(ByVal sender As Object, ByVal e As EventArgs)
		Try
		
			' Label9's text is read as an HTML colour string; if it can't be parsed, the outer
			' Catch skips everything below, including positioning.
			pictureBox1.BackColor = System.Drawing.ColorTranslator.FromHtml(My.Forms.MainForm.Label9.Text)
			pictureBox2.BackColor = System.Drawing.ColorTranslator.FromHtml(My.Forms.MainForm.Label9.Text)
			pictureBox3.BackColor = System.Drawing.ColorTranslator.FromHtml(My.Forms.MainForm.Label9.Text)
			
			
			Dim namespaceName As String
			Dim imagePath As String
			Dim imageName As String
			Dim resourceStream As Stream
			Dim bmp1 As Bitmap
			
			
			
			' Text with a space gets a label 37 high at y 77 instead of 15 high at y 98, so both
			' bottoms sit near y 113 to 114 inside pictureBox1.
			If My.Forms.MainForm.TextBox2.Text.Contains(" ") Then
				
				label1.Location = new Point(13, 77)
				label1.Size = new Size(100, 37)
				
				label1.ForeColor = System.Drawing.ColorTranslator.FromHtml(My.Forms.MainForm.label14.Text)
				label1.Parent = pictureBox1
				label1.Text = My.Forms.MainForm.TextBox2.Text
				Else 
				
				label1.Location = new Point(13, 98)
				label1.Size = new Size(100, 15)
				
				label1.ForeColor = System.Drawing.ColorTranslator.FromHtml(My.Forms.MainForm.label14.Text)
				label1.Parent = pictureBox1
				label1.Text = My.Forms.MainForm.TextBox2.Text
			End If
			
			
			
			Try
			
				' "ValleDor: name.png" maps to the embedded resource "ValleDor.name.png".
				If My.Forms.MainForm.textBox4.Text.Contains("ValleDor: ") Then
			
					namespaceName = "ValleDor."
					imagePath = My.Forms.MainForm.textBox4.Text
					
					
					imagePath = imagePath.Replace("ValleDor: ", "")
					imageName = namespaceName & imagePath
					' An unknown resource name yields Nothing, so New Bitmap throws and the empty
					' Catch leaves pictureBox1 without an image.
					resourceStream = Me.GetType().Assembly.GetManifestResourceStream(imageName)
			    	bmp1 = New Bitmap(resourceStream)
					pictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
			    	pictureBox1.Image = bmp1
				
				Else
				
					ResizeImageWithAspect(My.Forms.MainForm.textBox4.Text, "", 120)
					
				End If
				
			Catch

			End Try
			

			
			Try
			 If My.Forms.MainForm.textBox5.Text.Contains("ValleDor: ") Then
				   namespaceName = "ValleDor."
						imagePath = My.Forms.MainForm.textBox5.Text
						imagePath = imagePath.Replace("ValleDor: ", "")
					   imageName = namespaceName & imagePath
	                   resourceStream = Me.GetType().Assembly.GetManifestResourceStream(imageName)
				       Dim bmp As Bitmap = New Bitmap(resourceStream)
	       Dim width As Integer=30
     Dim height As Integer=30
     ' The whole source bitmap is redrawn into a fixed 30x30 bitmap with bicubic filtering,
     ' ignoring aspect ratio.
     Dim compressed As Bitmap= New Bitmap(width, height)      
     Dim G As Graphics= Graphics.FromImage(compressed)
     G.InterpolationMode = InterpolationMode.HighQualityBicubic
     G.DrawImage(bmp, New Rectangle(0,0,width,height), New Rectangle(0,0,bmp.Width,bmp.Height), GraphicsUnit.Pixel)
      G.Dispose()
      bmp.Dispose()
      resourceStream.Dispose()
      pictureBox2.Image=compressed
			 
			 Else
			  Dim bmp As Bitmap = New Bitmap(My.Forms.MainForm.textBox5.Text)
			
	       
	       Dim width As Integer=30
     Dim height As Integer=30
     Dim compressed As Bitmap= New Bitmap(width, height)      
     Dim G As Graphics= Graphics.FromImage(compressed)
     G.InterpolationMode = InterpolationMode.HighQualityBicubic
     G.DrawImage(bmp, New Rectangle(0,0,width,height), New Rectangle(0,0,bmp.Width,bmp.Height), GraphicsUnit.Pixel)
      G.Dispose()
      bmp.Dispose()
      pictureBox2.Image=compressed
			  End If
			Catch
			End Try
			
			
			
			
			
			Try
				' An empty textBox5 makes the bitmap load above fail, so this falls back to
				' showing the main image in pictureBox2 as well.
				If My.Forms.MainForm.textBox5.Text = ""  Then
					pictureBox2.Image = pictureBox1.Image
				End If
			Catch
			End Try

			
			Me.SetStyle(ControlStyles.UserPaint, True)
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
			StartPosition = FormStartPosition.Manual
            Location = Cursor.Position
			
			Catch
			End Try			
	End Sub
	

End Class
