' Stand-in for the Windows COM objects WScript.Shell and Shell.Application, written for the
' stand-in host (Mono); it is not the real thing. Path helper shared by the other files.

Friend Module HostPath

    ' The path as given when it exists (or on Windows); otherwise, on Unix, with "\" made "/".
    ' Under MONO_IOMAP=all the path as given already works; this covers running without it.
    Friend Function Resolve(p As String) As String
        If String.IsNullOrEmpty(p) OrElse Path.DirectorySeparatorChar <> "/"c Then Return p
        If File.Exists(p) OrElse Directory.Exists(p) Then Return p
        Return p.Replace("\"c, "/"c)
    End Function

End Module
