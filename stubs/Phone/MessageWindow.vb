' Stand-in for Microsoft.WindowsCE.Forms (MessageWindow, Message), the phone's hidden message window, which
' this machine lacks. Other processes reach a MessageWindow by its Text: here a FIFO of that name in the
' temporary folder (/tmp), where each line "msg wparam lparam" (decimal) is one posted message, and a hidden
' window with that text in the coredll stand-in's table, where FindWindow finds it. WndProc gets each
' message on the thread that made the window; in one process the newest window with a text gets them.
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms

Namespace Microsoft.WindowsCE.Forms

    Public Structure Message
        Public Msg As Integer
        Public WParam As IntPtr
        Public LParam As IntPtr
    End Structure

    Public Class MessageWindow
        Private Declare Function mkfifo Lib "libc" (ByVal path As String, ByVal mode As Integer) As Integer
        Private Declare Function AddWindow Lib "coredll" (ByVal cls As String, ByVal text As String, ByVal visible As Integer) As IntPtr
        Private Shared ReadOnly Newest As New Dictionary(Of String, MessageWindow)

        Private ReadOnly _context As New WindowsFormsSynchronizationContext
        Private _text As String

        Public Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
                SyncLock Newest
                    If Not Newest.ContainsKey(value) Then
                        Dim fifo As String = Path.Combine(Path.GetTempPath, value)
                        mkfifo(fifo, &O600)
                        ' Open for writing too, so a sender always finds a reader and its end does not end the reading.
                        Dim reader As New StreamReader(New FileStream(fifo, FileMode.Open, FileAccess.ReadWrite))
                        Dim listener As New Thread(Sub() Listen(value, reader))
                        listener.IsBackground = True
                        listener.Start()
                    End If
                    Newest(value) = Me
                End SyncLock
                AddWindow("MessageWindow", value, 0)
            End Set
        End Property

        Private Shared Sub Listen(ByVal text As String, ByVal reader As StreamReader)
            Do
                Dim parts() As String = reader.ReadLine.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim msg, wparam, lparam As Integer
                If parts.Length = 3 AndAlso Integer.TryParse(parts(0), msg) AndAlso _
                   Integer.TryParse(parts(1), wparam) AndAlso Integer.TryParse(parts(2), lparam) Then
                    Dim window As MessageWindow
                    SyncLock Newest
                        window = Newest(text)
                    End SyncLock
                    window._context.Post(AddressOf window.Deliver, New Message With {.Msg = msg, .WParam = New IntPtr(wparam), .LParam = New IntPtr(lparam)})
                End If
            Loop
        End Sub

        Private Sub Deliver(ByVal message As Object)
            WndProc(CType(message, Message))
        End Sub

        Protected Overridable Sub WndProc(ByRef m As Message)
        End Sub
    End Class

End Namespace
