' Stand-in for the Windows COM object WScript.Shell, written for the stand-in host (Mono);
' it is not the real thing. CreateObject("WScript.Shell") finds this class by its ProgId.

Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

<ComVisible(True), ProgId("WScript.Shell")>
Public Class WshShell

    Public Sub New()
    End Sub

    Public Function SpecialFolders(name As String) As String
        Select Case If(name, "").ToLowerInvariant()
            Case "desktop" : Return Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            Case Else : Return ""
        End Select
    End Function

    ' %NAME% is replaced by the environment variable; unknown names stay as written.
    Public Function ExpandEnvironmentStrings(text As String) As String
        If text Is Nothing Then Return ""
        Return Regex.Replace(text, "%([^%]+)%",
            Function(m As Match)
                Dim value As String = LookUp(m.Groups(1).Value)
                Return If(value, m.Value)
            End Function)
    End Function

    Public Function CreateShortcut(pathName As String) As WshShortcut
        Return New WshShortcut(pathName)
    End Function

    ' Windows names are case-insensitive; try the exact name first.
    Private Shared Function LookUp(name As String) As String
        Dim value As String = Environment.GetEnvironmentVariable(name)
        If value IsNot Nothing Then Return value
        For Each key As String In Environment.GetEnvironmentVariables().Keys
            If String.Equals(key, name, StringComparison.OrdinalIgnoreCase) Then
                Return Environment.GetEnvironmentVariable(key)
            End If
        Next
        Return Nothing
    End Function

End Class
