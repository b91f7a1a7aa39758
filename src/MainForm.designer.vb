Partial Class MainForm
    Inherits System.Windows.Forms.Form
    
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (Not (components) Is Nothing) Then
                components.Dispose
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend button9 As System.Windows.Forms.Button
    Friend button6 As System.Windows.Forms.Button
    Friend Search_Button As System.Windows.Forms.Button
    Private Search_Listbox As System.Windows.Forms.ListBox
    Private Search_TBox As System.Windows.Forms.TextBox
    Friend VLabel As System.Windows.Forms.Label
    Public SquareTileLabel As System.Windows.Forms.Label
    Public WideTileLabel As System.Windows.Forms.Label
    Public LargeTileLabel As System.Windows.Forms.Label
    Public pictureBox1 As System.Windows.Forms.PictureBox
    Friend label22 As System.Windows.Forms.Label
    Friend TinyTileImageBrowse As System.Windows.Forms.PictureBox
    Friend WideTileImageBrowse As System.Windows.Forms.PictureBox
    Friend LargeTileImageBrowse As System.Windows.Forms.PictureBox
    Friend label21 As System.Windows.Forms.Label
    Public pictureBox4 As System.Windows.Forms.PictureBox
    Public textBox9 As System.Windows.Forms.TextBox
    Friend label20 As System.Windows.Forms.Label
    Friend label19 As System.Windows.Forms.Label
    Public textBox8 As System.Windows.Forms.TextBox
    Friend label18 As System.Windows.Forms.Label
    Friend label17 As System.Windows.Forms.Label
    Public textBox7 As System.Windows.Forms.TextBox
    Friend label16 As System.Windows.Forms.Label
    Friend label10 As System.Windows.Forms.Label
    Public pictureBox21 As System.Windows.Forms.PictureBox
    Public WideTile_Preview As System.Windows.Forms.PictureBox
    Public TinyTile_Preview As System.Windows.Forms.PictureBox
    Public SquareTile_Preview As System.Windows.Forms.PictureBox
    Public pictureBox20 As System.Windows.Forms.PictureBox
    Public pictureBox19 As System.Windows.Forms.PictureBox
    Private AutoRefresh As System.Windows.Forms.Timer
    Friend CreateTaskBarApp As System.Windows.Forms.Button
    Public backgroundWorker1 As System.ComponentModel.BackgroundWorker
    Private ARM_LauncherRES As System.Windows.Forms.TextBox
    Private AfterLoad As System.Windows.Forms.Timer
    Friend BottoneBackUp As System.Windows.Forms.PictureBox
    Friend BottoneSettings As System.Windows.Forms.PictureBox
    Private HideProgram1 As System.Windows.Forms.TextBox
    Friend checkBox5 As System.Windows.Forms.CheckBox
    Private SingleInstance3 As System.Windows.Forms.TextBox
    Private RunAsAdmin3 As System.Windows.Forms.TextBox
    Private BackToStart1 As System.Windows.Forms.TextBox
    Private SingleInstance2 As System.Windows.Forms.TextBox
    Private SingleInstance1 As System.Windows.Forms.TextBox
    Private RunAsAdmin2 As System.Windows.Forms.TextBox
    Private RunAsAdmin1 As System.Windows.Forms.TextBox
    Private LauncherResources As System.Windows.Forms.TextBox
    Private PelleraSingleInstanceResources As System.Windows.Forms.TextBox
    Private WinAppDefault As System.Windows.Forms.TextBox
    Public Virgoletta As System.Windows.Forms.TextBox
    Private button5 As System.Windows.Forms.Button
    Friend checkBox4 As System.Windows.Forms.CheckBox
    Private textBox12 As System.Windows.Forms.TextBox
    Private WindowsAppListTemp As System.Windows.Forms.ListBox
    Friend CreateShortcutWinApp As System.Windows.Forms.Button
    Private WindowsAppList As System.Windows.Forms.ListBox
    Friend BottoneWinApp As System.Windows.Forms.PictureBox
    Friend DonateButton As System.Windows.Forms.PictureBox
    Private SpecialItemsListTemp As System.Windows.Forms.ListBox
    Private SpecialItemsList As System.Windows.Forms.ListBox
    Friend BtnElimina As System.Windows.Forms.PictureBox
    Friend QuickListManager As System.Windows.Forms.PictureBox
    Friend PelleraMMenu As System.Windows.Forms.Label
    Friend BConvShort As System.Windows.Forms.PictureBox
    Friend BEditTile As System.Windows.Forms.PictureBox
    Friend PelleraCPVariable As System.Windows.Forms.Label
    Friend label15 As System.Windows.Forms.Label
    Friend button4 As System.Windows.Forms.Button
    Friend label14 As System.Windows.Forms.Label
    Friend label13 As System.Windows.Forms.Label
    Friend SmallTileImageBrowse As System.Windows.Forms.PictureBox
    Friend TileImageBrowse As System.Windows.Forms.PictureBox
    Friend BrowsePath As System.Windows.Forms.PictureBox
    Friend HelpLabel As System.Windows.Forms.Label
    Public button8 As System.Windows.Forms.Button
    Public button7 As System.Windows.Forms.Button
    Private label12 As System.Windows.Forms.Label
    Private DeleteCheckbox As System.Windows.Forms.CheckBox
    Private ShortcutListTemp As System.Windows.Forms.ListBox
    Private ShortcutList As System.Windows.Forms.ListBox
    Friend TileListTemp As System.Windows.Forms.ListBox
    Public panel1 As System.Windows.Forms.Panel
    Private Delimitatore As System.Windows.Forms.TextBox
    Public TileList As System.Windows.Forms.ListBox
    Friend checkBox3 As System.Windows.Forms.CheckBox
    Friend BottoneRefresh As System.Windows.Forms.PictureBox
    Friend BottoneNuovo As System.Windows.Forms.PictureBox
    Friend checkBox2 As System.Windows.Forms.CheckBox
    Friend label11 As System.Windows.Forms.Label
    Friend label9 As System.Windows.Forms.Label
    Friend label6 As System.Windows.Forms.Label
    Friend button3 As System.Windows.Forms.Button
    Friend checkBox1 As System.Windows.Forms.CheckBox
    Friend label2 As System.Windows.Forms.Label
    Private FadeOut As System.Windows.Forms.Timer
    Private Fade As System.Windows.Forms.Timer
    Friend button2 As System.Windows.Forms.Button
    Private textBox1 As System.Windows.Forms.TextBox
    Friend label1 As System.Windows.Forms.Label
    Friend label8 As System.Windows.Forms.Label
    Friend textBox6 As System.Windows.Forms.TextBox
    Friend label7 As System.Windows.Forms.Label
    Friend textBox5 As System.Windows.Forms.TextBox
    Friend label5 As System.Windows.Forms.Label
    Friend textBox4 As System.Windows.Forms.TextBox
    Friend label4 As System.Windows.Forms.Label
    Friend textBox3 As System.Windows.Forms.TextBox
    Friend textBox2 As System.Windows.Forms.TextBox
    Friend label3 As System.Windows.Forms.Label
    Friend button1 As System.Windows.Forms.Button
End Class
