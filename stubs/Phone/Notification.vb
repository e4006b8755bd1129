' Stand-in for OpenNETCF.WindowsCE.Notification, the phone's notification queue, which this machine lacks.
' The queue is a plain text file, one queued notification a line: the application that it runs. The file
' is $TFD_NOTIFICATIONS, else notifications.txt in the user's local application data folder. A handle is
' the entry's line number; a cleared entry leaves an empty line, so the other handles stay as they were.
Imports System.IO

Namespace OpenNETCF.WindowsCE.Notification

    Public Class UserNotificationTrigger
        Public Property Application As String
    End Class

    Public Class UserNotificationInfoHeader
        Public Property UserNotificationTrigger As UserNotificationTrigger
    End Class

    Public Class Notify
        Private Shared Function QueueLines() As String()
            Dim queue As String = QueueFile()
            If Not File.Exists(queue) Then Return New String() {}
            Return File.ReadAllLines(queue)
        End Function

        Private Shared Function QueueFile() As String
            Dim queue As String = Environment.GetEnvironmentVariable("TFD_NOTIFICATIONS")
            If String.IsNullOrEmpty(queue) Then
                queue = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "notifications.txt")
            End If
            Return queue
        End Function

        ''' <summary>The application queued under handle, or "" where that entry is cleared or missing.</summary>
        Private Shared Function Entry(ByVal lines() As String, ByVal handle As Integer) As String
            If handle < 1 OrElse handle > lines.Length Then Return ""
            Return lines(handle - 1).Trim
        End Function

        Public Shared Function GetUserNotificationHandles() As Integer()
            Dim lines() As String = QueueLines()
            Dim found As New List(Of Integer)
            For handle As Integer = 1 To lines.Length
                If Entry(lines, handle) <> "" Then found.Add(handle)
            Next
            Return found.ToArray
        End Function

        Public Shared Function GetUserNotification(ByVal handle As Integer) As UserNotificationInfoHeader
            Dim application As String = Entry(QueueLines(), handle)
            If application = "" Then Return Nothing
            Dim trigger As New UserNotificationTrigger With {.Application = application}
            Return New UserNotificationInfoHeader With {.UserNotificationTrigger = trigger}
        End Function

        Public Shared Function ClearUserNotification(ByVal handle As Integer) As Boolean
            Dim lines() As String = QueueLines()
            If Entry(lines, handle) = "" Then Return False
            lines(handle - 1) = ""
            File.WriteAllLines(QueueFile, lines)
            Return True
        End Function
    End Class

End Namespace
