Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared: one instance for every form, kept reachable until the program ends.
    ''' </summary>
    Private Shared Finalizer As New SharedFinalizer

    ''' <summary>
    ''' Frees the shell32 handle that LoadString and OTLoadLibrary keep in m_hShell32 when the
    ''' program ends and this object is finalized.
    ''' </summary>
    Private NotInheritable Class SharedFinalizer
        Protected Overrides Sub Finalize()
            If Not m_hShell32.Equals(IntPtr.Zero) Then FreeLibrary(m_hShell32)
            MyBase.Finalize()
        End Sub
    End Class

End Class
