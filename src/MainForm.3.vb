Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared: one instance for every form, kept reachable until the program ends.
    ''' </summary>
    Private Shared Finalizer As New SharedFinalizer

End Class
