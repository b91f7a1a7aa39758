' Stand-in for the Windows COM object Shell.Application (with its Folder, FolderItem and
' FolderItemVerb objects), written for the stand-in host (Mono); it is not the real thing.
' The only verbs are the taskbar ones: pinning copies the link into the taskbar pin folder,
' unpinning deletes it from there.

Imports System.Runtime.InteropServices

<ComVisible(True), ProgId("Shell.Application")>
Public Class ShellApplication

    Public Sub New()
    End Sub

    ' The folder, or Nothing when it does not exist.
    Public Function [Namespace](folderPath As String) As Folder
        Dim dir As String = HostPath.Resolve(folderPath)
        If String.IsNullOrEmpty(dir) OrElse Not Directory.Exists(dir) Then Return Nothing
        Dim trimmed As String = dir.TrimEnd("/"c, "\"c)
        Return New Folder(If(trimmed = "", dir, trimmed))
    End Function

End Class

<ComVisible(True)>
Public Class Folder

    Private ReadOnly _path As String

    Friend Sub New(dir As String)
        _path = dir
    End Sub

    Public ReadOnly Property Title As String
        Get
            Return LastName(_path)
        End Get
    End Property

    Public ReadOnly Property Self As FolderItem
        Get
            Return New FolderItem(_path, Title)
        End Get
    End Property

    ' The item of that name in this folder, or Nothing when there is none.
    Public Function ParseName(name As String) As FolderItem
        If String.IsNullOrEmpty(name) Then Return Nothing
        Dim item As String = HostPath.Resolve(_path.TrimEnd("/"c, "\"c) & "/" & name)
        If Not File.Exists(item) AndAlso Not Directory.Exists(item) Then Return Nothing
        Return New FolderItem(item, LastName(name))
    End Function

    Friend Shared Function LastName(p As String) As String
        Dim trimmed As String = p.TrimEnd("/"c, "\"c)
        Return trimmed.Substring(trimmed.LastIndexOfAny({"/"c, "\"c}) + 1)
    End Function

End Class

<ComVisible(True)>
Public Class FolderItem

    Private ReadOnly _path As String
    Private ReadOnly _name As String

    Friend Sub New(itemPath As String, name As String)
        _path = itemPath
        _name = name
    End Sub

    Public ReadOnly Property Path As String
        Get
            Return _path
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return _name
        End Get
    End Property

    ' For a link: "Unpin from Tas&kbar" when it (or a link of the same name) is in the
    ' taskbar pin folder, else "Pin to Tas&kbar". Nothing for other items.
    Public Function Verbs() As List(Of FolderItemVerb)
        Dim list As New List(Of FolderItemVerb)()
        If Not File.Exists(_path) OrElse Not _name.EndsWith(".lnk", StringComparison.OrdinalIgnoreCase) Then Return list
        Dim pinned As String = IO.Path.Combine(FolderItemVerb.PinFolder, _name)
        Dim folder As String = _path.Substring(0, _path.Length - _name.Length)
        If File.Exists(pinned) OrElse SameFolder(folder, FolderItemVerb.PinFolder) Then
            list.Add(New FolderItemVerb("Unpin from Tas&kbar", _path, _name, False))
        Else
            list.Add(New FolderItemVerb("Pin to Tas&kbar", _path, _name, True))
        End If
        Return list
    End Function

    Private Shared Function SameFolder(a As String, b As String) As Boolean
        If IO.Path.DirectorySeparatorChar = "/"c Then a = a.Replace("\"c, "/"c)
        Dim sep As Char = IO.Path.DirectorySeparatorChar
        Return String.Equals(IO.Path.GetFullPath(a).TrimEnd(sep), IO.Path.GetFullPath(b).TrimEnd(sep),
                             StringComparison.OrdinalIgnoreCase)
    End Function

End Class

<ComVisible(True)>
Public Class FolderItemVerb

    Private ReadOnly _name As String
    Private ReadOnly _item As String
    Private ReadOnly _itemName As String
    Private ReadOnly _pin As Boolean

    Friend Sub New(name As String, item As String, itemName As String, pin As Boolean)
        _name = name
        _item = item
        _itemName = itemName
        _pin = pin
    End Sub

    Friend Shared ReadOnly Property PinFolder As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
                                "Microsoft", "Internet Explorer", "Quick Launch", "User Pinned", "TaskBar")
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return _name
        End Get
    End Property

    Public Sub DoIt()
        Dim pinned As String = Path.Combine(PinFolder, _itemName)
        If _pin Then
            Directory.CreateDirectory(PinFolder)
            File.Copy(_item, pinned, True)
        ElseIf File.Exists(pinned) Then
            File.Delete(pinned)
        End If
    End Sub

End Class
