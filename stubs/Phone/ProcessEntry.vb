' Stand-in for OpenNETCF.ToolHelp (ProcessEntry), the phone's process list, which this machine lacks. It
' lists this machine's real processes from /proc; ExeFile is the file name that a process was started as.
Imports System.IO

Namespace OpenNETCF.ToolHelp

    Public Class ProcessEntry
        Public Property ProcessID As UInt32
        Public Property ExeFile As String

        Public Shared Function GetProcesses() As ProcessEntry()
            Dim entries As New List(Of ProcessEntry)
            For Each folder As String In Directory.GetDirectories("/proc")
                Dim id As UInt32
                If UInt32.TryParse(Path.GetFileName(folder), id) Then
                    Try
                        Dim command As String = File.ReadAllText(folder & "/cmdline").Split(ChrW(0))(0)
                        entries.Add(New ProcessEntry With {.ProcessID = id, .ExeFile = Path.GetFileName(command)})
                    Catch ex As IOException
                        ' The process ended while the list was read.
                    End Try
                End If
            Next
            Return entries.ToArray
        End Function

        Public Sub Kill()
            Process.GetProcessById(CInt(ProcessID)).Kill()
        End Sub
    End Class

End Namespace
