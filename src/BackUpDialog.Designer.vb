Partial Class BackUpDialog
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Designer variable used to keep track of non-visual components.
	''' </summary>
	Private components As System.ComponentModel.IContainer
	
	''' <summary>
	''' Disposes resources used by the form.
	''' </summary>
	''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If components IsNot Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	
	Private Contenitore As System.Windows.Forms.TextBox
	Friend label1 As System.Windows.Forms.Label
	Friend label7 As System.Windows.Forms.Label
	Private Fade As System.Windows.Forms.Timer
	Private progressBar1 As System.Windows.Forms.ProgressBar
	Friend button1 As System.Windows.Forms.Button
	
	''' <summary>
	''' This method is required for Windows Forms designer support.
	''' Do not change the method contents inside the source code editor. The Forms designer might
	''' not be able to load this method if it was changed manually.
	''' </summary>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BackUpDialog))
		Me.button1 = New System.Windows.Forms.Button()
		Me.progressBar1 = New System.Windows.Forms.ProgressBar()
		Me.Fade = New System.Windows.Forms.Timer(Me.components)
		Me.label7 = New System.Windows.Forms.Label()
		Me.label1 = New System.Windows.Forms.Label()
		Me.Contenitore = New System.Windows.Forms.TextBox()
		Me.SuspendLayout
		'
		'button1
		'
		Me.button1.BackColor = System.Drawing.SystemColors.ButtonFace
		Me.button1.BackgroundImage = CType(resources.GetObject("button1.BackgroundImage"),System.Drawing.Image)
		Me.button1.Enabled = false
		Me.button1.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.button1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.button1.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.button1.Location = New System.Drawing.Point(308, 135)
		Me.button1.Name = "button1"
		Me.button1.Size = New System.Drawing.Size(76, 26)
		Me.button1.TabIndex = 86
		Me.button1.Text = "Wait ..."
		Me.button1.UseVisualStyleBackColor = false
		AddHandler Me.button1.Click, AddressOf Me.Button1Click
		'
		'progressBar1
		'
		Me.progressBar1.Location = New System.Drawing.Point(12, 137)
		Me.progressBar1.Name = "progressBar1"
		Me.progressBar1.Size = New System.Drawing.Size(290, 23)
		Me.progressBar1.TabIndex = 87
		'
		'Fade
		'
		Me.Fade.Interval = 1
		AddHandler Me.Fade.Tick, AddressOf Me.FadeTick
		'
		'label7
		'
		Me.label7.BackColor = System.Drawing.Color.Transparent
		Me.label7.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label7.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label7.Image = CType(resources.GetObject("label7.Image"),System.Drawing.Image)
		Me.label7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label7.Location = New System.Drawing.Point(12, 73)
		Me.label7.Name = "label7"
		Me.label7.Size = New System.Drawing.Size(372, 59)
		Me.label7.TabIndex = 88
		Me.label7.Text = "Program Path:"
		'
		'label1
		'
		Me.label1.BackColor = System.Drawing.Color.Transparent
		Me.label1.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.label1.ForeColor = System.Drawing.SystemColors.ButtonShadow
		Me.label1.Image = CType(resources.GetObject("label1.Image"),System.Drawing.Image)
		Me.label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.label1.Location = New System.Drawing.Point(197, 32)
		Me.label1.Name = "label1"
		Me.label1.Size = New System.Drawing.Size(155, 20)
		Me.label1.TabIndex = 89
		Me.label1.Text = "Import tiles"
		'
		'Contenitore
		'
		Me.Contenitore.Location = New System.Drawing.Point(409, 12)
		Me.Contenitore.Multiline = true
		Me.Contenitore.Name = "Contenitore"
		Me.Contenitore.ReadOnly = true
		Me.Contenitore.Size = New System.Drawing.Size(180, 96)
		Me.Contenitore.TabIndex = 90
		'
		'BackUpDialog
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
		Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"),System.Drawing.Image)
		Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.ClientSize = New System.Drawing.Size(396, 173)
		Me.Controls.Add(Me.Contenitore)
		Me.Controls.Add(Me.label1)
		Me.Controls.Add(Me.label7)
		Me.Controls.Add(Me.progressBar1)
		Me.Controls.Add(Me.button1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.KeyPreview = true
		Me.MinimumSize = New System.Drawing.Size(396, 173)
		Me.Name = "BackUpDialog"
		Me.Opacity = 0R
		Me.ShowInTaskbar = false
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "ValleDor"
		AddHandler FormClosing, AddressOf Me.BackUpDialogFormClosing
		AddHandler Load, AddressOf Me.BackUpDialogLoad
		AddHandler KeyDown, AddressOf Me.BackUpDialogKeyDown
		Me.ResumeLayout(false)
		Me.PerformLayout
	End Sub
End Class
