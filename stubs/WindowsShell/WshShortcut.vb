' Stand-in for the Windows COM shortcut object (WshShortcut) that WScript.Shell's
' CreateShortcut returns, written for the stand-in host (Mono); it is not the real thing.
' It reads and writes real shell link (.lnk) files as the MS-SHLLINK specification lays out.

Imports System.Runtime.InteropServices

''' <summary>
''' Reads an existing link file when the object is built and writes one back on Save, keeping only
''' the target, arguments, working directory, description, window style and icon. Unlike the Windows
''' object, it has no Hotkey or RelativePath property, and Save writes no target ID list and leaves
''' the file attributes, the three file times, the file size and the hot key at zero, where the
''' Windows object fills in what it finds for the target.
''' </summary>
<ComVisible(True)>
Public Class WshShortcut

    Private ReadOnly _fullName As String

    Public Property TargetPath As String = ""
    Public Property Arguments As String = ""
    Public Property WorkingDirectory As String = ""
    Public Property Description As String = ""
    Public Property WindowStyle As Integer = 1
    Public Property IconLocation As String = ""

    Public ReadOnly Property FullName As String
        Get
            Return _fullName
        End Get
    End Property

    ''' <summary>
    ''' Any path is accepted whatever its extension; the Windows CreateShortcut raises an error
    ''' unless the name ends in .lnk or .url.
    ''' </summary>
    Friend Sub New(pathName As String)
        _fullName = If(pathName, "")
        Dim file As String = HostPath.Resolve(_fullName)
        If file <> "" AndAlso IO.File.Exists(file) Then Read(IO.File.ReadAllBytes(file))
    End Sub

    Public Sub Save()
        IO.File.WriteAllBytes(HostPath.Resolve(_fullName), Write())
    End Sub

    ' ---- MS-SHLLINK ----

    Private Shared ReadOnly LinkClsid As New Guid("00021401-0000-0000-C000-000000000046")
    Private Const HasLinkInfo As Integer = &H2, HasName As Integer = &H4, HasRelativePath As Integer = &H8,
        HasWorkingDir As Integer = &H10, HasArguments As Integer = &H20, HasIconLocation As Integer = &H40,
        IsUnicode As Integer = &H80, HasLinkTargetIDList As Integer = &H1
    Private Const EnvironmentVariableBlock As Long = &HA0000001L

    Private Shared ReadOnly Ansi As Encoding = Encoding.GetEncoding(28591)

    Private Function Write() As Byte()
        Dim iconPath As String = "", iconIndex As Integer = 0
        SplitIcon(If(IconLocation, ""), iconPath, iconIndex)
        Dim target As String = If(TargetPath, "")
        ' The shell stores a canonical path: doubled backslashes after a leading "\\" become one.
        If target.Length > 2 Then target = target.Substring(0, 2) & Text.RegularExpressions.Regex.Replace(target.Substring(2), "\\{2,}", "\")

        Dim flags As Integer = IsUnicode
        If target <> "" Then flags = flags Or HasLinkInfo
        If Description <> "" Then flags = flags Or HasName
        If WorkingDirectory <> "" Then flags = flags Or HasWorkingDir
        If Arguments <> "" Then flags = flags Or HasArguments
        If iconPath <> "" Then flags = flags Or HasIconLocation

        Dim ms As New MemoryStream()
        Dim w As New BinaryWriter(ms)
        ' ShellLinkHeader
        w.Write(&H4C)
        w.Write(LinkClsid.ToByteArray())
        w.Write(flags)
        w.Write(0)                              ' FileAttributes
        w.Write(0L) : w.Write(0L) : w.Write(0L) ' CreationTime, AccessTime, WriteTime
        w.Write(0)                              ' FileSize
        w.Write(iconIndex)
        w.Write(If(WindowStyle = 3 OrElse WindowStyle = 7, WindowStyle, 1)) ' ShowCommand
        w.Write(CShort(0))                      ' HotKey
        w.Write(CShort(0)) : w.Write(0) : w.Write(0) ' Reserved1..3

        If target <> "" Then w.Write(LinkInfo(target))

        ' StringData, in the order the specification gives
        If Description <> "" Then WriteString(w, Description)
        If WorkingDirectory <> "" Then WriteString(w, WorkingDirectory)
        If Arguments <> "" Then WriteString(w, Arguments)
        If iconPath <> "" Then WriteString(w, iconPath)

        w.Write(0) ' TerminalBlock
        w.Flush()
        Return ms.ToArray()
    End Function

    ' LinkInfo with VolumeIDAndLocalBasePath; the header is 0x24 bytes so that
    ' LocalBasePathUnicode can carry the target exactly.
    Private Shared Function LinkInfo(target As String) As Byte()
        Dim baseAnsi As Byte() = Ansi.GetBytes(target & ChrW(0))
        Dim baseUnicode As Byte() = Encoding.Unicode.GetBytes(target & ChrW(0))
        Const headerSize As Integer = &H24, volumeIdSize As Integer = &H11
        Dim baseOffset As Integer = headerSize + volumeIdSize
        Dim suffixOffset As Integer = baseOffset + baseAnsi.Length
        Dim baseUnicodeOffset As Integer = suffixOffset + 1
        Dim suffixUnicodeOffset As Integer = baseUnicodeOffset + baseUnicode.Length
        Dim size As Integer = suffixUnicodeOffset + 2

        Dim ms As New MemoryStream()
        Dim w As New BinaryWriter(ms)
        w.Write(size)
        w.Write(headerSize)
        w.Write(1)                   ' LinkInfoFlags: VolumeIDAndLocalBasePath
        w.Write(headerSize)          ' VolumeIDOffset
        w.Write(baseOffset)          ' LocalBasePathOffset
        w.Write(0)                   ' CommonNetworkRelativeLinkOffset
        w.Write(suffixOffset)        ' CommonPathSuffixOffset
        w.Write(baseUnicodeOffset)   ' LocalBasePathOffsetUnicode
        w.Write(suffixUnicodeOffset) ' CommonPathSuffixOffsetUnicode
        ' VolumeID: size, DRIVE_FIXED, serial number, label offset, empty label
        w.Write(volumeIdSize) : w.Write(3) : w.Write(0) : w.Write(&H10) : w.Write(CByte(0))
        w.Write(baseAnsi)
        w.Write(CByte(0))            ' CommonPathSuffix (empty)
        w.Write(baseUnicode)
        w.Write(CShort(0))           ' CommonPathSuffixUnicode (empty)
        w.Flush()
        Return ms.ToArray()
    End Function

    Private Shared Sub WriteString(w As BinaryWriter, text As String)
        If text.Length > UShort.MaxValue Then text = text.Substring(0, UShort.MaxValue)
        w.Write(CUShort(text.Length))
        w.Write(Encoding.Unicode.GetBytes(text))
    End Sub

    ' "path,index" -> path and index; without a numeric index the whole text is the path.
    Private Shared Sub SplitIcon(location As String, ByRef iconPath As String, ByRef iconIndex As Integer)
        Dim comma As Integer = location.LastIndexOf(","c)
        If comma >= 0 AndAlso Integer.TryParse(location.Substring(comma + 1).Trim(), iconIndex) Then
            iconPath = location.Substring(0, comma)
        Else
            iconPath = location
            iconIndex = 0
        End If
    End Sub

    ' Fills the properties from a link file. Anything short or odd leaves them all empty.
    Private Sub Read(data As Byte())
        Try
            If data.Length < &H4C OrElse U32(data, 0) <> &H4C Then Return
            Dim clsid(15) As Byte
            Array.Copy(data, 4, clsid, 0, 16)
            If New Guid(clsid) <> LinkClsid Then Return

            Dim flags As Long = U32(data, &H14)
            Dim iconIndex As Integer = BitConverter.ToInt32(data, &H38)
            Dim show As Long = U32(data, &H3C)
            Dim pos As Integer = &H4C

            If (flags And HasLinkTargetIDList) <> 0 Then pos += 2 + U16(data, pos)

            Dim target As String = ""
            If (flags And HasLinkInfo) <> 0 Then
                Dim size As Integer = CInt(U32(data, pos))
                target = LocalBasePath(data, pos)
                pos += size
            End If

            Dim unicode As Boolean = (flags And IsUnicode) <> 0
            Dim name As String = "", relative As String = "", workDir As String = "", args As String = "", icon As String = ""
            If (flags And HasName) <> 0 Then name = ReadString(data, pos, unicode)
            If (flags And HasRelativePath) <> 0 Then relative = ReadString(data, pos, unicode)
            If (flags And HasWorkingDir) <> 0 Then workDir = ReadString(data, pos, unicode)
            If (flags And HasArguments) <> 0 Then args = ReadString(data, pos, unicode)
            If (flags And HasIconLocation) <> 0 Then icon = ReadString(data, pos, unicode)

            ' ExtraData: look for the EnvironmentVariableDataBlock, skip the rest by size.
            Dim envTarget As String = ""
            Do While pos + 8 <= data.Length
                Dim blockSize As Long = U32(data, pos)
                If blockSize < 8 OrElse pos + blockSize > data.Length Then Exit Do
                If U32(data, pos + 4) = EnvironmentVariableBlock AndAlso blockSize >= &H314 Then
                    envTarget = CString(data, pos + 268, pos + 788, True)
                    If envTarget = "" Then envTarget = CString(data, pos + 8, pos + 268, False)
                End If
                pos += CInt(blockSize)
            Loop

            If target = "" Then target = envTarget
            If target = "" Then target = relative

            TargetPath = target
            Arguments = args
            WorkingDirectory = workDir
            Description = name
            WindowStyle = If(show = 3 OrElse show = 7, CInt(show), 1)
            IconLocation = If(icon = "" AndAlso iconIndex = 0, "", icon & "," & iconIndex)
        Catch ex As Exception
            ' not a readable link: the properties stay empty
        End Try
    End Sub

    ' LocalBasePath(Unicode) joined to CommonPathSuffix(Unicode) of the LinkInfo at start, or "".
    Private Shared Function LocalBasePath(data As Byte(), start As Integer) As String
        Dim size As Integer = CInt(U32(data, start))
        Dim headerSize As Integer = CInt(U32(data, start + 4))
        If (U32(data, start + 8) And 1) = 0 Then Return ""
        Dim limit As Integer = Math.Min(start + size, data.Length)
        Dim basePath As String, suffix As String
        If headerSize >= &H24 AndAlso U32(data, start + &H1C) <> 0 Then
            basePath = CString(data, start + CInt(U32(data, start + &H1C)), limit, True)
            suffix = If(U32(data, start + &H20) = 0, "", CString(data, start + CInt(U32(data, start + &H20)), limit, True))
        Else
            basePath = CString(data, start + CInt(U32(data, start + &H10)), limit, False)
            suffix = CString(data, start + CInt(U32(data, start + &H18)), limit, False)
        End If
        If suffix = "" OrElse basePath = "" OrElse basePath.EndsWith("\") OrElse basePath.EndsWith("/") Then Return basePath & suffix
        Return basePath & "\" & suffix
    End Function

    ' A StringData entry: a 16-bit character count, then the characters.
    Private Shared Function ReadString(data As Byte(), ByRef pos As Integer, unicode As Boolean) As String
        Dim count As Integer = U16(data, pos)
        Dim bytes As Integer = If(unicode, count * 2, count)
        If pos + 2 + bytes > data.Length Then Throw New InvalidDataException()
        Dim text As String = If(unicode, Encoding.Unicode, Ansi).GetString(data, pos + 2, bytes)
        pos += 2 + bytes
        Return text
    End Function

    ' A NUL-terminated string starting at offset, read no further than limit.
    Private Shared Function CString(data As Byte(), offset As Integer, limit As Integer, unicode As Boolean) As String
        limit = Math.Min(limit, data.Length)
        If offset < 0 OrElse offset >= limit Then Return ""
        Dim step_ As Integer = If(unicode, 2, 1)
        Dim e As Integer = offset
        Do While e + step_ <= limit
            If data(e) = 0 AndAlso (Not unicode OrElse data(e + 1) = 0) Then Exit Do
            e += step_
        Loop
        Return If(unicode, Encoding.Unicode, Ansi).GetString(data, offset, e - offset)
    End Function

    Private Shared Function U16(data As Byte(), pos As Integer) As Integer
        If pos < 0 OrElse pos + 2 > data.Length Then Throw New InvalidDataException()
        Return BitConverter.ToUInt16(data, pos)
    End Function

    Private Shared Function U32(data As Byte(), pos As Integer) As Long
        If pos < 0 OrElse pos + 4 > data.Length Then Throw New InvalidDataException()
        Return BitConverter.ToUInt32(data, pos)
    End Function

End Class
