Imports System.IO

''' <summary>
''' Appends time-stamped lines to log.txt beside the program. The lock lets the UI thread and
''' the send worker write at the same time.
''' </summary>
Public Class Logger
    Private Shared ReadOnly bloqueo As New Object()

    Public Shared Sub LogError(ByVal mensaje As String)
        SyncLock bloqueo
            File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "log.txt"), $"{DateTime.Now:yyyy-MM-dd HH:mm:ss} {mensaje}{Environment.NewLine}")
        End SyncLock
    End Sub
End Class
