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

    Public ReadOnly Property Path As String
    Public ReadOnly Property Name As String

    Friend Sub New(itemPath As String, name As String)
        Path = itemPath
        Me.Name = name
    End Sub

    ' For a link: "Unpin from Tas&kbar" when it (or a link of the same name) is in the
    ' taskbar pin folder, else "Pin to Tas&kbar". Nothing for other items.
    Public Function Verbs() As List(Of FolderItemVerb)
        Dim list As New List(Of FolderItemVerb)()
        If Not File.Exists(Path) OrElse Not Name.EndsWith(".lnk", StringComparison.OrdinalIgnoreCase) Then Return list
        Dim pinned As String = IO.Path.Combine(FolderItemVerb.PinFolder, Name)
        Dim folder As String = Path.Substring(0, Path.Length - Name.Length)
        If File.Exists(pinned) OrElse SameFolder(folder, FolderItemVerb.PinFolder) Then
            list.Add(New FolderItemVerb("Unpin from Tas&kbar", Path, Name, False))
        Else
            list.Add(New FolderItemVerb("Pin to Tas&kbar", Path, Name, True))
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

    Public ReadOnly Property Name As String
    Private ReadOnly _item As String
    Private ReadOnly _itemName As String
    Private ReadOnly _pin As Boolean

    Friend Sub New(name As String, item As String, itemName As String, pin As Boolean)
        Me.Name = name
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
