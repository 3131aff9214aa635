Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each download gets its own WebClient because one instance can run only one asynchronous
    ''' operation at a time.
    ''' </summary>
    Private WithEvents ddownlaod As System.Net.WebClient
    Private WithEvents mdownlaod As System.Net.WebClient
    Private WithEvents hdownlaod As System.Net.WebClient
    Private WithEvents wdownlaod As System.Net.WebClient
    Private WithEvents wdownlaod2 As System.Net.WebClient
    Private WithEvents regdownlaod As System.Net.WebClient
    Private WithEvents vendordownlaod As System.Net.WebClient

    ''' <summary>
    ''' Closing the window only hides it, so the timers, folder watcher and downloads keep running.
    ''' Only Windows shutdown and Application.Exit let the form actually close.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        ElseIf e.CloseReason = CloseReason.WindowsShutDown Then
            ' Allowing this close keeps the app from blocking logoff or shutdown.
            e.Cancel = False
        ElseIf e.CloseReason = CloseReason.ApplicationExitCall Then
            e.Cancel = False
        Else
            ' Any other close reason, such as Task Manager or an owner form closing, is also
            ' cancelled and the window hidden. A new reason that should really exit needs its own
            ' branch above this one.
            e.Cancel = True
            Hide()
        End If
    End Sub
End Class
