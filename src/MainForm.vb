' Holds MainForm's form-wide state as fields, plus Win32 functions declared for the form and three
' file system watchers. Most fields are strings, so each starts as Nothing until assigned, while
' numeric and Boolean fields start at 0 or False. The Declare statements bind kernel32, user32 and
' Shell32 functions by name when they are first called.
Imports System.IO
Imports System.Media

Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Partial Public Class MainForm
    
    ''' <summary>
    ''' With no As clause these two fields are typed Object, so any value assigned is stored boxed
    ''' and arithmetic on them is late bound.
    ''' </summary>
    Public Pellera_DpiX
    Public Pellera_DpiY

    Private drag As Boolean
    Private mousex As Integer
    Private mousey As Integer
    Private charactersAllowed As String
    Private lastText As String

    Private HardCodedTile As String
    Public HardCodedTilev2 As String
    Private NomeVuoto As String
    Private NomePrincipaleStandard As String
    Private NomeStandard As String
    Public NomeStandardv2 As String
    Public IDStandard As String
    Public IDStandardHex As String
    Public PosizioneStandard As String
    Public PosizioneStandardHex As String
    Public ColoreTileHex As String
    Public ColoreTileTextHex As String
    Public SizeTileHex As String
    ''' <summary>
    ''' The folder number of the tile that Button1Click is writing, as eight digits.
    ''' </summary>
    Public OblivionTeamID As String
    Public ValleDorPath As String
    Public PelleraStartMenu As String
    Private Nome As String
    Private Percorso As String
    Private ProgrammaScelto As String
    Private TileScelto As String
    Private SmallTileScelto As String
    Private BrowserPredefinito As String
    Private AppUserModelIdPredefinito As String
    Private BrowserFix As String
    Private _isCommandLine As String
    Public TaskAttuale As String
    Public _isAdmin As String
    Public PreviewAttivo As String
    Private ReqAdmin As String
    Public ToastText As String
    Public OsVersion As String
    Public Architecture As String
    Public BackupFunc As String
    Public BackupFolder As String
    Private Permission As String

    Public _W8SmallTileFixReq As Integer

    Public TileImagesLastPath As String
    Public ProgramLastPath As String
    Public TileSize As Integer

    ''' <summary>
    ''' An array declared with empty parentheses is Nothing until it is assigned or ReDim'd, so
    ''' reading its Length first throws.
    ''' </summary>
    Private Search_Index() As Integer

    Public S_List As ListBox

    Public AutoColor As String
    Public CustomColor As String
    Public CustomColorValue As String
    Public RandomColor As String

    Public LastColor As String
    Public LastColorValue As String
    Public UserTileFolder As String
    Public UserTileFolderTemp As String
    Private Ricorda As String
    Public Tile_Choose As Boolean
    Private ValoreTrovatoReg As String
    Private _Updatelist As String

    Private Declare Function GetThreadLocale Lib "kernel32" Alias "GetThreadLocale" () As Integer
    Private Declare Function SHChangeNotify Lib "Shell32.dll" Alias "SHChangeNotify" (ByVal wEventID As Integer, ByVal uFlags As Integer, ByVal dwItem1 As Integer, ByVal dwItem2 As Integer) As Integer
    ''' <summary>
    ''' Returns a module handle, or IntPtr.Zero on failure. Each successful load adds a reference
    ''' that FreeLibrary must release.
    ''' </summary>
    Private Declare Auto Function LoadLibrary Lib "kernel32.dll" Alias "LoadLibrary" (ByVal lpLibFileName As String) As IntPtr
    Private Declare Function FreeLibrary Lib "kernel32.dll" (ByVal hLibModule As IntPtr) As Boolean
    ''' <summary>
    ''' Copies at most nBufferMax characters of string resource uID from module hInstance and
    ''' returns the count copied, or 0 when the resource is absent.
    ''' </summary>
    Private Declare Auto Function LoadString Lib "user32.dll" Alias "LoadString" (ByVal hInstance As IntPtr, ByVal uID As Integer, ByVal lpBuffer As String, ByVal nBufferMax As Integer) As Integer

    ''' <summary>
    ''' Being Shared, this one handle serves every MainForm instance.
    ''' </summary>
    Private Shared m_hShell32 As IntPtr

    ''' <summary>
    ''' Each watcher raises its events on thread-pool threads unless its SynchronizingObject is set.
    ''' </summary>
    Public watchfolder As FileSystemWatcher
    Public watchfolder2 As FileSystemWatcher
    Public watchfolder3 As FileSystemWatcher

    Public WatchfolderResult As String
    Public ImageBit As Int32
    Private objRandom As Random

End Class
